' Loads a PDF viewer component from a plugin assembly under the application's base directory at
' run time and exposes the viewer and its two settings objects through read-only properties. The
' constructor runs the loader. Because the fields are typed Object, all member calls on them are
' late-bound. If loading throws, the error is logged and some fields may stay Nothing. The viewer
' settings are preset to block printing and copying, hide the toolbar and menu bar, and use a
' single-column layout. Two further loaders build the path by concatenation and report errors in a
' message box.
Imports System.Reflection

Public Class PDFprintera
    ''' <summary>
    ''' Set only by a loader; typed Object so that property and method calls resolve at run time.
    ''' </summary>
    Private PDFViewer As Object
    Private PDFViewerSettings As Object
    Private PDFPrinterSettings As Object

    Public ReadOnly Property PDFViewerInstance() As Object
        Get
            Return PDFViewer
        End Get
    End Property
    Public ReadOnly Property PrinterSettingsInstance() As Object
        Get
            Return PDFPrinterSettings
        End Get
    End Property
    Public ReadOnly Property PDFViewerSettingsInstance() As Object
        Get
            Return PDFViewerSettings
        End Get
    End Property


    Public Sub New(ByVal pdf_filename As String)
        getpdfviewerinstance(pdf_filename)
    End Sub
    ''' <summary>
    ''' Calls the viewer's own dispose late-bound. Any exception is swallowed, including the one
    ''' raised when PDFViewer is Nothing after a failed load.
    ''' </summary>
    Public Sub dispose()
        Try
            Call PDFViewer.dispose()
        Catch ex As Exception
        End Try


    End Sub
    Private Function getpdfviewerinstance(ByVal pdf_filename As String) As Boolean
        Try
            Dim s As String = System.AppDomain.CurrentDomain.BaseDirectory
            ' Combined part by part: loaded from a path with backslashes, Mono would look for
            ' SELVINIA's dependencies and its dllmap config beside the host, not in view.
            s = System.IO.Path.Combine(s, "dotnetplugins", "view", "SELVINIA.dll")
            ' Declared Object, so the CreateInstance overloads below are resolved at run time.
            Dim jrassembly As Object = Assembly.LoadFrom(s)

            ' The '+' in the names below is how reflection names a nested type.
            PDFViewer = jrassembly.CreateInstance("SELVINIA.PDFViewer")
            PDFViewer.setRegInfo("YOUR_REGISTRATION_KEY")

            ' The empty argument array selects a parameterless constructor. The printer settings
            ' call passes one empty-string argument, so it needs a one-parameter constructor.
            ' ignoreCase is True for both.
            PDFViewerSettings = jrassembly.CreateInstance("SELVINIA.PDFViewer+PDFViewerSettings", True, System.Reflection.BindingFlags.CreateInstance, Nothing, New Object() {}, Nothing, Nothing)
            PDFPrinterSettings = jrassembly.CreateInstance("SELVINIA.PDFViewer+PDFPrinterSettings", True, System.Reflection.BindingFlags.CreateInstance, Nothing, New Object() {""}, Nothing, Nothing)

            PDFViewerSettings.AllowPrint = False
            PDFViewerSettings.AllowDegradedPrinting = False
            PDFViewerSettings.AllowCopy = False
            PDFViewerSettings.HideToolbar = True
            PDFViewerSettings.HideMenubar = True
            PDFViewerSettings.HideWindowUI = False
            PDFViewerSettings.FitWindow = False
            PDFViewerSettings.CenterWindow = False
            ' Enum values come from pdfviewerenums and are assigned through late binding.
            PDFViewerSettings.PageLayout = pdfviewerenums.VPageLayout.OneColumn
            PDFViewerSettings.PageMode = pdfviewerenums.VPageMode.UseNone

        Catch ex As Exception

            ' If an exception occurs partway through, the fields assigned before it keep their
            ' values.
            serialize.mylog.AddLogData("GetPdfViewerInstance", ex.Message, True)
        End Try


    End Function
    Private Function getpdfviewerinstanceold(ByVal pdf_filename As String) As Boolean
        Try
            Dim s As String = System.AppDomain.CurrentDomain.BaseDirectory
            ' Plain string concatenation appends the relative path to BaseDirectory.
            s = s + "\dotnetplugins\view\SELVINIA.dll"
            Dim jrassembly As Assembly = Assembly.LoadFrom(s)

            PDFViewer = jrassembly.CreateInstance("SELVINIA.PDFViewer")
            PDFViewerSettings = jrassembly.CreateInstance("SELVINIA.PDFViewer+PDFViewerSettings", True, System.Reflection.BindingFlags.CreateInstance, Nothing, New Object() {}, Nothing, Nothing)
            PDFPrinterSettings = jrassembly.CreateInstance("SELVINIA.PDFViewer+PDFPrinterSettings", True, System.Reflection.BindingFlags.CreateInstance, Nothing, New Object() {""}, Nothing, Nothing)

            PDFViewerSettings.AllowPrint = False
            PDFViewerSettings.AllowDegradedPrinting = False
            PDFViewerSettings.AllowCopy = False
            PDFViewerSettings.HideToolbar = True
            PDFViewerSettings.HideMenubar = True
            PDFViewerSettings.HideWindowUI = False
            PDFViewerSettings.FitWindow = False
            PDFViewerSettings.CenterWindow = False
            PDFViewerSettings.PageLayout = pdfviewerenums.VPageLayout.OneColumn
            PDFViewerSettings.PageMode = pdfviewerenums.VPageMode.UseNone

        Catch ex As Exception
            ' Reports the file name and the exception text instead of writing to the log.
            MsgBox("Fehler beim laden von " + pdf_filename + "   " + ex.Message)
        End Try

    End Function


    Private Function löschengetpdfviewerinstance(ByVal pdf_filename As String) As Boolean
        Try
            Dim s As String = System.AppDomain.CurrentDomain.BaseDirectory
            s = s + "\dotnetplugins\view\SELVINIA.dll"
            Dim jrassembly As Assembly = Assembly.LoadFrom(s)
            Dim ljrpdfassembly, ljrpdfsettingsassembly As Type
            ljrpdfassembly = jrassembly.GetType("SELVINIA.PDFViewer")
            ljrpdfsettingsassembly = jrassembly.GetType("SELVINIA.PDFViewer+PDFViewerSettings")
            ' The viewer is created three times in a row, and each assignment replaces the
            ' previous one. The last replacement is the return value of a static-style OpenPDf
            ' invocation on the type, passing pdf_filename.
            PDFViewer = jrassembly.CreateInstance("SELVINIA.PDFViewer")
            Dim o As Object
            o = New Object


            ' Selects a constructor that takes a single argument, here a fresh plain Object.
            PDFViewer = jrassembly.CreateInstance("SELVINIA.PDFViewer", True, System.Reflection.BindingFlags.CreateInstance, Nothing, New Object() {o}, Nothing, Nothing)

            PDFViewer = ljrpdfassembly.InvokeMember("OpenPDf", System.Reflection.BindingFlags.InvokeMethod, Nothing, ljrpdfassembly, New Object() {pdf_filename})

            ' Looks up a type outside the SELVINIA namespace in the same assembly. CreateInstance
            ' returns Nothing if the type is not found.
            PDFPrinterSettings = jrassembly.CreateInstance("O2S.Components.PDFRender4NET.Printing.PageScaling")

            ' PDFViewerSettings is not assigned in this method, so this check sees whatever an
            ' earlier load left there. When the condition fails, the function falls through to
            ' VB's default Boolean result, False.
            If PDFViewer Is Nothing = False And PDFViewerSettings Is Nothing = False And PDFPrinterSettings Is Nothing = False Then
                Return True
            End If

        Catch ex As Exception
            MsgBox("Fehler beim laden von " + pdf_filename + "   " + ex.Message)
        End Try
    End Function


End Class
