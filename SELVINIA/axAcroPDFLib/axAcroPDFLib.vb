' Wraps the Adobe PDF ActiveX control as a Windows Forms control, so a form can load, show,
' navigate and print PDF files. AxAcroPDF passes each property and method call to the COM
' interface held in ocx, which AttachInterfaces fills from GetOcx once AxHost has created the
' control. Until then, or if that cast failed, every forwarding member throws
' InvalidActiveXStateException. CreateSink then connects AxAcroPDFEventMulticaster to the
' control's event interface, and the multicaster turns each COM OnError or OnMessage callback into
' the matching .NET event on AxAcroPDF. DetachSink ends that connection.
Option Strict Off
Option Explicit On

Namespace axAcroPDFLib

    ''' <summary>
    ''' The GUID in ClsidAttribute and the one passed to MyBase.New name the same COM class, so they
    ''' must change together; DefaultEvent makes OnError the event the designer wires up on
    ''' double-click.
    ''' </summary>
    <System.Windows.Forms.AxHost.ClsidAttribute("{ca8a9780-280d-11cf-a24d-444553540000}"), _
     System.ComponentModel.DesignTimeVisible(True), _
     System.ComponentModel.DefaultEvent("OnError")> _
    Friend Class AxAcroPDF
        Inherits System.Windows.Forms.AxHost

Private ocx As AcroPDFLib.IAcroAXDocShim
Private eventMulticaster As AxAcroPDFEventMulticaster

        Friend Sub New()

            ' AxHost uses this CLSID, given without braces, to create the ActiveX instance.
            MyBase.New("ca8a9780-280d-11cf-a24d-444553540000")

        End Sub
        ''' <summary>
        ''' Hidden keeps the form designer from writing src into generated code, where reading it
        ''' before ocx is attached would throw; DispId(1) is the dispatch id the COM control uses
        ''' for this property.
        ''' </summary>
        <System.ComponentModel.DesignerSerializationVisibility( _
        System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.Runtime.InteropServices.DispId(1)> _
        Friend Overridable Property src() As String
            Get
                ' Every member repeats this guard, and the exception names the member and the kind
                ' of access that found no interface.
                If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("src", AxHost.ActiveXInvokeKind.PropertyGet)
                Return Me.ocx.src
            End Get
            Set(ByVal value As String)
                If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("src", AxHost.ActiveXInvokeKind.PropertySet)
                Me.ocx.src = value
            End Set
        End Property

        ''' <summary>
        ''' messageHandler passes an Object straight through, so whatever the control accepts or
        ''' returns is not checked on this side.
        ''' </summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.Runtime.InteropServices.DispId(30)> _
        Friend Overridable Property messageHandler() As Object
            Get
                If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("messageHandler", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet)
                Return Me.ocx.messageHandler
            End Get
            Set(ByVal value As Object)
                If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("messageHandler", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet)
                Me.ocx.messageHandler = value
            End Set
        End Property

        ''' <summary>
        ''' Raised only through RaiseOnOnError, which the multicaster calls; the sender is this
        ''' control and the EventArgs carry no data.
        ''' </summary>
        Friend Event OnError As System.EventHandler

        Friend Event OnMessage As System.EventHandler

        ''' <summary>
        ''' Returns the control's own Boolean unchanged, and no check of the file happens in the
        ''' wrapper.
        ''' </summary>
        Friend Overridable Function LoadFile(ByVal fileName As String) As Boolean
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadFile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            LoadFile = Me.ocx.LoadFile(fileName)
        End Function

        Friend Overridable Sub setShowToolbar(ByVal [on] As Boolean)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setShowToolbar", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setShowToolbar([on])
        End Sub

        Friend Overridable Sub gotoFirstPage()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("gotoFirstPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.gotoFirstPage()
        End Sub

        Friend Overridable Sub gotoLastPage()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("gotoLastPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.gotoLastPage()
        End Sub

        Friend Overridable Sub gotoNextPage()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("gotoNextPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.gotoNextPage()
        End Sub

        Friend Overridable Sub gotoPreviousPage()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("gotoPreviousPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.gotoPreviousPage()
        End Sub

        ''' <summary>
        ''' n goes to the control as it is, with no range check against the page count.
        ''' </summary>
        Friend Overridable Sub setCurrentPage(ByVal n As Integer)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setCurrentPage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setCurrentPage(n)
        End Sub

        Friend Overridable Sub goForwardStack()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("goForwardStack", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.goForwardStack()
        End Sub

        Friend Overridable Sub goBackwardStack()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("goBackwardStack", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.goBackwardStack()
        End Sub

        Friend Overridable Sub setPageMode(ByVal pageMode As String)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setPageMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setPageMode(pageMode)
        End Sub

        Friend Overridable Sub setLayoutMode(ByVal layoutMode As String)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setLayoutMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setLayoutMode(layoutMode)
        End Sub

        Friend Overridable Sub setNamedDest(ByVal namedDest As String)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setNamedDest", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setNamedDest(namedDest)
        End Sub

        ''' <summary>
        ''' Each print member here only forwards its arguments and returns nothing; whether and how
        ''' printing happens is up to the control.
        ''' </summary>
        Friend Overridable Sub Print()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("Print", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.Print()
        End Sub

        Friend Overridable Sub printWithDialog()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("printWithDialog", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.printWithDialog()
        End Sub

        Friend Overridable Sub setZoom(ByVal percent As Single)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setZoom", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setZoom(percent)
        End Sub

        Friend Overridable Sub setZoomScroll(ByVal percent As Single, ByVal left As Single, ByVal top As Single)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setZoomScroll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setZoomScroll(percent, left, top)
        End Sub

        Friend Overridable Sub setView(ByVal viewMode As String)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setView(viewMode)
        End Sub

        Friend Overridable Sub setViewScroll(ByVal viewMode As String, ByVal [offset] As Single)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setViewScroll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setViewScroll(viewMode, [offset])
        End Sub

        Friend Overridable Sub setViewRect(ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setViewRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setViewRect(left, top, width, height)
        End Sub

        ''' <summary>
        ''' The brackets let VB keywords such as to and on serve as parameter names, and from and to
        ''' reach the control in that order.
        ''' </summary>
        Friend Overridable Sub printPages(ByVal from As Integer, ByVal [to] As Integer)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("printPages", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.printPages(from, [to])
        End Sub

        Friend Overridable Sub printPagesFit(ByVal from As Integer, ByVal [to] As Integer, ByVal shrinkToFit As Boolean)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("printPagesFit", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.printPagesFit(from, [to], shrinkToFit)
        End Sub

        Friend Overridable Sub printAll()
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("printAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.printAll()
        End Sub

        Friend Overridable Sub printAllFit(ByVal shrinkToFit As Boolean)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("printAllFit", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.printAllFit(shrinkToFit)
        End Sub

        Friend Overridable Sub setShowScrollbars(ByVal [on] As Boolean)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setShowScrollbars", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setShowScrollbars([on])
        End Sub

        ''' <summary>
        ''' Returns whatever Object the control gives back, without conversion.
        ''' </summary>
        Friend Overridable Function GetVersions() As Object
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("GetVersions", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            GetVersions = Me.ocx.GetVersions
        End Function

        ''' <summary>
        ''' Both spellings, setCurrentHightlight and setCurrentHighlight, exist on IAcroAXDocShim,
        ''' and each wrapper calls its own member.
        ''' </summary>
        Friend Overridable Sub setCurrentHightlight(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setCurrentHightlight", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setCurrentHightlight(a, b, c, d)
        End Sub

        Friend Overridable Sub setCurrentHighlight(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("setCurrentHighlight", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.setCurrentHighlight(a, b, c, d)
        End Sub

        ''' <summary>
        ''' strArray is typed Object, so an array reaches the COM call unchanged and is never
        ''' inspected here.
        ''' </summary>
        Friend Overridable Sub postMessage(ByVal strArray As Object)
            If (Me.ocx Is Nothing) Then Throw New System.Windows.Forms.AxHost.InvalidActiveXStateException("postMessage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke)
            Me.ocx.postMessage(strArray)
        End Sub

        ''' <summary>
        ''' Holds the connection made in CreateSink, which DetachSink needs in order to disconnect
        ''' the multicaster.
        ''' </summary>
        Private cookie As AxHost.ConnectionPointCookie

        ''' <summary>
        ''' The empty Catch means that if the connection cannot be made, the control still works but
        ''' OnError and OnMessage are never raised.
        ''' </summary>
        Protected Overrides Sub CreateSink()
            Try

                ' Create the connection point for [default source via shim] (_IAcroAXDocShimEvents) and attach the event handlers.
                Me.eventMulticaster = New AxAcroPDFEventMulticaster(Me)
                ' This reads ocx, so it depends on AttachInterfaces having run first; the cookie
                ' ties the control's event interface to the multicaster until Disconnect.
                Me.cookie = New AxHost.ConnectionPointCookie(Me.ocx, Me.eventMulticaster, GetType(AcroPDFLib._IAcroAXDocShimEvents))

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' If CreateSink never stored a cookie, calling Disconnect on Nothing throws and the empty
        ''' Catch hides it.
        ''' </summary>
        Protected Overrides Sub DetachSink()
            Try
                ' Release the connection point for [default source via shim] (_IAcroAXDocShimEvents).
                Me.cookie.Disconnect()

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' A failed cast leaves ocx as Nothing, and the error then appears later, when a forwarding
        ''' member throws InvalidActiveXStateException.
        ''' </summary>
        Protected Overrides Sub AttachInterfaces()
            Try

                ' Attach [default source via shim] (IAcroAXDocShim) to the underlying control.
                Me.ocx = CType(Me.GetOcx, AcroPDFLib.IAcroAXDocShim)

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' This is Friend so the multicaster can raise the event, which VB allows only inside the
        ''' declaring class; with no handlers attached, RaiseEvent does nothing.
        ''' </summary>
        Friend Sub RaiseOnOnError(ByVal sender As Object, ByVal e As System.EventArgs)
            RaiseEvent OnError(sender, e)
        End Sub

        Friend Sub RaiseOnOnMessage(ByVal sender As Object, ByVal e As System.EventArgs)
            RaiseEvent OnMessage(sender, e)
        End Sub

    End Class

    ''' <summary>
    ''' ClassInterfaceType.None exposes no generated class interface, so COM sees this object only
    ''' through _IAcroAXDocShimEvents.
    ''' </summary>
    <System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
    Friend Class AxAcroPDFEventMulticaster
        Implements AcroPDFLib._IAcroAXDocShimEvents
        ''' <summary>
        ''' Set once in the constructor; every callback raises its event on this control.
        ''' </summary>
        Private parent As AxAcroPDF

        Friend Sub New(ByVal parent As AxAcroPDF)
            MyBase.New()
            Me.parent = parent
        End Sub

        ''' <summary>
        ''' COM calls this with no arguments, so a new empty EventArgs is built for each call and
        ''' the parent is passed as sender.
        ''' </summary>
        Friend Overridable Sub OnError() Implements AcroPDFLib._IAcroAXDocShimEvents.OnError
            Dim e As EventArgs = New System.EventArgs()
            Me.parent.RaiseOnOnError(Me.parent, e)
        End Sub

        Friend Overridable Sub OnMessage() Implements AcroPDFLib._IAcroAXDocShimEvents.OnMessage
            Dim e As EventArgs = New System.EventArgs()
            Me.parent.RaiseOnOnMessage(Me.parent, e)
        End Sub

    End Class
End Namespace
