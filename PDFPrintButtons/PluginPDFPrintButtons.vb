' Exposes six PDF printing functions to an FMSQL host through IPlugin: GetMethodInfo describes
' them by index, and InvokeMethod sends each call with the same index to a private handler. The
' handlers share state held in print: the viewer wrapper mypdfprinter, the hidden container window
' mytempcontainer, the fast-load worker fstl and its thread, the current file filetoprint and the
' outcome printresult. The usual order is PDFInitialize, which starts the fast-load thread, then
' the print functions, and finally PDFDispose. Each print function calls opensettings and then
' createtempwin, so settings and the viewer exist before a print form opens. Handlers report
' through result.AsNumber, log exceptions through mylog and still return True.
Imports System.Runtime.InteropServices
Imports System.Text.Encoding
Imports System.Threading
Imports System.Runtime.Serialization.Formatters.Binary

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Reflection

Imports DotNet2FMInterface

Partial Public Class PluginPDFPrintButtons : Implements IPlugin


#Region "PCInterface for FM"


   ''' <summary>
   ''' Plugin name
   ''' </summary>
   Public ReadOnly Property PluginID() As String Implements DotNet2FMInterface.IPlugin.PluginID
      Get
         Return "PDFPrintButtons"
      End Get
    End Property

   ''' <summary>
   ''' Base number of the methods which are going to be offered to FMSQL
   ''' </summary>
   ''' 
   Public ReadOnly Property MethodBase() As Short Implements DotNet2FMInterface.IPlugin.MethodBase
      Get
         Return 11330
      End Get
    End Property
    ''' <summary>
    ''' Set to true if the plugin wants to get idle-calls
    ''' </summary>
    Public ReadOnly Property CanIdle() As Boolean Implements DotNet2FMInterface.IPlugin.CanIdle
        Get
            ' Because this returns False, the empty Idle method below has nothing to do.
            Return False
        End Get
    End Property


    Public ReadOnly Property CanPreferences() As Boolean Implements DotNet2FMInterface.IPlugin.CanPreferences
        Get
            ' Because this returns False, the empty Preferences method below has nothing to do.
            Return False

        End Get
    End Property
    ''' <summary>
    ''' Performs the plugin initialization. You can use all Methods of the IEnvironment interface.
    '''</summary>

    '''<param>The environment interface to the FMSQL Server.</param>

    Sub Init(ByVal environment As IEnvironment) Implements DotNet2FMInterface.IPlugin.Init


    End Sub

    ''' <summary>
    ''' Performs the plugin shutdown. You can use all Methods of the IEnvironment interface.
    ''' </summary>
    ''' <param name="environment">The environment interface to the FMSQL Server.</param>
    Sub Shutdown(environment As IEnvironment) Implements DotNet2FMInterface.IPlugin.Shutdown

      
    End Sub


    Sub Idle(environment As IEnvironment) Implements IPlugin.Idle
        


    End Sub
    Sub Preferences() Implements DotNet2FMInterface.IPlugin.Preferences
       
    End Sub

   ''' <summary>
   ''' Retrieves the number of methods which are going to be offered to FMSQL.
   ''' </summary>
   ''' <returns>The Number of methods.</returns>
   Public ReadOnly Property MethodCount() As Short Implements DotNet2FMInterface.IPlugin.MethodCount
      Get
            ' This must equal the number of Select cases in GetMethodInfo and InvokeMethod, which
            ' is six (0 to 5); a higher count would get Nothing or False for the extra indexes.
            Return 6
        End Get
    End Property


        '<param>The method index.</param>
    Public Function GetMethodInfo(ByVal nMethodIndex As Short) As DotNet2FMInterface.IMethodInfo Implements DotNet2FMInterface.IPlugin.GetMethodInfo
        ' Init does nothing, so the log is created on first use here and again in InvokeMethod,
        ' whichever entry point the host calls first.
        If mylog Is Nothing Then mylog = New logvalues
        Try
            Select Case nMethodIndex
                Case 0
                    ' In each entry, both numbers equal the count of parameters in its prototype
                    ' text; here that is three.
                    Return New DotNet2FMInterface.MethodInfo("PDFPrintPreview", "PDFPrintPreview(Filename;ButtonNumber;ID)", 3, 3, MethodFlags.IsVisible)
                Case 1
                    Return New DotNet2FMInterface.MethodInfo("PDFPrint", "PDFPrint(Filename;ID)", 2, 2, MethodFlags.IsVisible)
                Case 2
                    Return New DotNet2FMInterface.MethodInfo("PDFPrintSettings", "PDFPrintSettings(ID)", 1, 1, MethodFlags.IsVisible)
                Case 3
                    Return New DotNet2FMInterface.MethodInfo("PDFPrintOut", "PDFPrintOut(Filename;ButtonNumber;ID)", 3, 3, MethodFlags.IsVisible)
                Case 4
                    Return New DotNet2FMInterface.MethodInfo("PDFDispose", "PDFDispose(ID)", 1, 1, MethodFlags.IsVisible)
                Case 5
                    Return New DotNet2FMInterface.MethodInfo("PDFInitialize", "PDFInitialize(ID)", 1, 1, MethodFlags.IsVisible)
                Case Else
                    'return null to stop the enumeration
            End Select
        Catch ex As Exception
            mylog.AddLogData("GetMethodInfo", ex.Message, True)
        End Try
        ' Reached for any index outside 0 to 5, or after a logged exception.
        Return Nothing

    End Function


    ''' <param name="nMethodIndex">The method index. This is the same index as the one given with GetMethodInfo.</param>
    Public Function InvokeMethod(ByVal nMethodIndex As Short, ByVal environment As IEnvironment, ByVal parms As IDataVector, ByVal result As IData) As Boolean Implements DotNet2FMInterface.IPlugin.InvokeMethod
        If mylog Is Nothing Then mylog = New logvalues

        Try
            ' These indexes must keep the same order as GetMethodInfo, and parms positions follow
            ' the prototype arguments.
            Select Case nMethodIndex
                Case 0
                    Return PDFPrintPreview(parms(0), parms(1), parms(2), result)
                Case 1
                    Return PDFPrint(parms(0), parms(1), result)
                Case 2
                    Return PDFPrintSettings(parms(0), result)
                Case 3
                    Return PDFPrintOut(parms(0), parms(1), parms(2), result)
                Case 4
                    Return PDFDispose(parms(0), result)
                Case 5
                    Return PDFInitialize(parms(0), result)
                Case Else
            End Select
        Catch ex As Exception
            mylog.AddLogData("InvokeMethod", ex.Message, True)
        End Try
        ' The handlers catch their own errors and return True, so False here means an unknown
        ' index or an exception raised before a handler's Try, such as a missing parms entry.
        Return False

    End Function

    ''' <summary>
    ''' Win32 call that unloads COM libraries no longer in use, used after the viewer is released.
    ''' </summary>
    Private Declare Sub CoFreeUnusedLibraries Lib "ole32.dll" ()

    ''' <summary>
    ''' The ID argument is ignored. Steps run in order: stop the fast-load thread, dispose the
    ''' container window, dispose the printer, then unload COM libraries. Each step has its own Try,
    ''' so a failing step does not skip the later ones; the result is always 0.
    ''' </summary>
    Private Function PDFDispose(ByVal ID As IData, ByVal result As IData) As Boolean
        ' Dispose the Adobe Toolbar...
        endfastloadthread()

        Try
        Catch ex As Exception
        End Try
        Try
        Catch ex As Exception
        End Try
        Try
            print.mytempcontainer.Dispose()
        Catch ex As Exception
        End Try

        Try
            print.mypdfprinter.dispose()
        Catch ex As Exception
        End Try
        Try
            ' Runs after the viewer objects are disposed, so their COM libraries can count as
            ' unused.
            CoFreeUnusedLibraries()
        Catch ex As Exception
        End Try
        result.AsNumber = 0
        Return True

    End Function
    Private Sub endfastloadthread()
        Try
            ' Only signals the worker to stop; it does not wait for the thread to end.
            If print.fstl Is Nothing = False Then
                print.fstl.RequestStop()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Starts the fast-load window on its own STA thread; PDFDispose stops it through fstl.
    ''' </summary>
    Private Function PDFInitialize(ByVal ID As IData, ByVal result As IData) As Boolean
        Try
            ' Loads the settings before the worker starts, so the worker can rely on them.
            opensettings()
            ' Starts a worker only when none exists or the previous one has finished, so repeated
            ' calls never run two at once.
            If print.fstlthread Is Nothing OrElse print.fstlthread.IsAlive = False Then
                print.fstl = New fastloading
                print.fstlthread = New Thread(AddressOf print.fstl.DoWork)
                ' Windows Forms and COM controls need a single-threaded apartment, and this must
                ' be set before Start.
                print.fstlthread.SetApartmentState(ApartmentState.STA)
                ' As a background thread it will not keep the host process alive.
                print.fstlthread.IsBackground = True
                print.fstlthread.Start()
            End If
            result.AsNumber = 0
            Return True
        Catch ex As Exception
            mylog.AddLogData("PDFInitialize", ex.Message, True)
            ' On failure, result keeps whatever value the host supplied.
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Mirrors createtempwin but uses the fastload_ fields and the FastLoadTemp window type, so it
    ''' does not touch the container used for printing.
    ''' </summary>
    Private Sub PDFInitializeDo()
        Try
            print.filetoprint = "c:\"
            opensettings()
            Try
                If print.fastload_mytempcontainer Is Nothing Then
                    Try
                        If Not print.fastload_mypdfprinter Is Nothing Then
                            ' control has already been loaded....
                        Else
                            print.fastload_mypdfprinter = New PDFprintera("")
                        End If
                    Catch ex As Exception
                        mylog.AddLogData("IniControl", ex.Message, True)
                    End Try

                    If Not IsNothing(print.fastload_mypdfprinter.PDFViewerInstance()) Then
                        print.fastload_mytempcontainer = New CoolPrintPreviewDialog
                        print.fastload_mytempcontainer.Controls.Add(print.fastload_mypdfprinter.PDFViewerInstance)
                        print.fastload_mytempcontainer.StartPosition = FormStartPosition.Manual
                        print.fastload_mytempcontainer.inicontrol(CoolPrintPreviewDialog.CoolWindowType.FastLoadTemp, Settingsm.printaktion.notdefined)
                        print.fastload_mytempcontainer.Show()
                        print.fastload_mytempcontainer.CurrentViewedFile = print.filetoprint
                        ' 30 passes of 10 ms pump messages for about 300 ms, so the shown window
                        ' can finish loading.
                        For i As Long = 1 To 30
                            Application.DoEvents()
                            Thread.Sleep(10)
                        Next
                    End If
                Else
                End If
            Catch ex As Exception
            End Try
            ' Holds the calling thread and pumps messages every 100 ms until
            ' fastload_mytempcontainer is set to Nothing.
            Do Until print.fastload_mytempcontainer Is Nothing
                Application.DoEvents()
                Thread.Sleep(100)
            Loop
        Catch ex As Exception
            mylog.AddLogData("PDFPrintInit_Timer", ex.Message, True)
        End Try
    End Sub
    Private Function PDFPrintPreview(ByVal Filename As IData, ByVal ButtonID As IData, ByVal Action As IData, ByVal result As IData) As Boolean
        Dim myprint As fprint = Nothing
        Try
            ' Cleared so a result from an earlier call cannot be returned.
            print.printresult = 0
            ' Accepts 0 to 8 or -1. For example, 9 sets result to 0, and Exit Function then
            ' returns the default False.
            If Not ((ButtonID.AsNumber >= 0 AndAlso ButtonID.AsNumber <= 8) OrElse ButtonID.AsNumber = -1) Then
                ' Wrong Button ID
                result.AsNumber = 0
                Exit Function
            End If
            Dim myaction As Settingsm.printaktion
            myaction = Settingsm.printaktion.notdefined
            ' The host's ID is a print action here: 1 prints directly, 2 shows the print dialog,
            ' and anything else leaves it undefined. PDFPrint and PDFPrintSettings instead pass ID
            ' as text to the registration.
            Select Case Action.AsNumber
                Case 1
                    myaction = settingsm.printaktion.Directprint
                Case 2
                    myaction = settingsm.printaktion.Show_Printdialog
                Case Else
                    ' wrong printaction ?
            End Select
            print.filetoprint = Filename.AsText
            opensettings()
            ' Guarantees that print.mypdfprinter exists before OpenPDf is called on it below.
            createtempwin()
            ' Provisional value: if an exception occurs later, the host sees 1, because the catch
            ' does not change it.
            result.AsNumber = 1
            ' Start Preview
            myprint = New fprint(Filename.AsText)
            Dim useprintsettingsfrombutton As Boolean = False
            ' Button 0 uses preview settings, with currentprintbutton set to -1. Buttons 1 to 8
            ' use that button's settings, with currentprintbutton set to the button number. For
            ' -1, preview settings are loaded with True, ButtonID is rewritten to 0 and
            ' currentprintbutton is set to -2.
            Select Case ButtonID.AsNumber
                Case 0
                    ' global settings from preview dialog
                    myprint.GetPreviewPrinterSettings(False)
                    print.currentprintbutton = -1
                Case 1 To 8 ' 1 bis 8 !!!
                    ' settings from an selected button
                    myprint.GetPrinterSettings(CInt(ButtonID.AsNumber))
                    useprintsettingsfrombutton = True
                    print.currentprintbutton = CInt(ButtonID.AsNumber)
                Case Else ' case -1 
                    'get settings from the global settings or the register-fresh data from a button..will be done at settingsaktion in interface
                    '   but set forst the standard printer...
                    myprint.GetPreviewPrinterSettings(True)
                    ' Writes back into the host's parameter, so printpreview gets button 0, while
                    ' useprintsettingsfrombutton tells this case apart from a real 0.
                    ButtonID.AsNumber = 0
                    useprintsettingsfrombutton = True
                    print.currentprintbutton = -2
            End Select
            ' Loads the file into the shared viewer before the preview is shown, using the
            ' viewer's current settings object.
            print.mypdfprinter.PDFViewerInstance.OpenPDf(print.filetoprint, print.mypdfprinter.PDFViewerSettingsInstance, Nothing)
            myprint.Visible = False
            myprint.printpreview(CInt(ButtonID.AsNumber), useprintsettingsfrombutton, myaction)
            myprint.Dispose()
            ' Each print path clears iniisok after its form finishes.
            print.iniisok = False
            ' printresult is reset at the start and set during printing, so this is the outcome of
            ' this call only.
            result.AsNumber = print.printresult
            Return True

        Catch ex As Exception
            mylog.AddLogData("PDFPrintPreview", ex.Message, True)
            If myprint IsNot Nothing Then myprint.Dispose()
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Registers the ID text, then shows the options dialog modally; the result is always 0.
    ''' </summary>
    Private Function PDFPrintSettings(ByVal ID As IData, ByVal result As IData) As Boolean
        Try
            result.AsNumber = 0
            opensettings()
            registrier.getregistrnew(ID.AsText)

            Dim myo As New fOptionb
            myo.ShowDialog()
            print.iniisok = False
            myo.Dispose()

            result.AsNumber = 0
            Return True

        Catch ex As Exception
            mylog.AddLogData("PDFPrintSettings", ex.Message, True)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' The result starts at 1 and is replaced by printresult only when the modal print dialog
    ''' closes normally; after an exception it stays 1.
    ''' </summary>
    Private Function PDFPrint(ByVal Filename As IData, ByVal ID As IData, ByVal result As IData) As Boolean
        Try
            result.AsNumber = 1
            print.filetoprint = Filename.AsText
            opensettings()
            registrier.getregistrnew(ID.AsText)
            createtempwin()
            ' The ID is used only for registration here, not as a print action.
            Dim fp As New fprint(Filename.AsText)
            fp.ShowDialog()
            fp.Dispose()
            print.iniisok = False
            result.AsNumber = print.printresult
            Return True

        Catch ex As Exception
            mylog.AddLogData("PDFPrint", ex.Message, True)
            Return True
        End Try
    End Function
    Private Function PDFPrintOut(ByVal Filename As IData, ByVal ButtonID As IData, ByVal Action As IData, ByVal result As IData) As Boolean
        Try

            ' Only buttons 1 to 8 are accepted, unlike PDFPrintPreview, so 0 or -1 returns False
            ' with result 0.
            If ButtonID.AsNumber < 1 Or ButtonID.AsNumber > 8 Then
                ' Wrong Button ID
                result.AsNumber = 0
                Exit Function
            End If
            ' Stays 0 if an exception occurs before printresult is read.
            result.AsNumber = 0
            Dim myaction As Settingsm.printaktion
            myaction = Settingsm.printaktion.notdefined
            Select Case Action.AsNumber
                Case 1
                    myaction = settingsm.printaktion.Directprint
                Case 2
                    myaction = settingsm.printaktion.Show_Printdialog
                Case Else
                    ' wrong printaction ?
            End Select
            print.filetoprint = Filename.AsText
            opensettings()
            createtempwin()
            Dim myprint As New fprint(Filename.AsText)
            ' The button's settings and the print action are passed together; no preview form is
            ' shown by this method.
            myprint.printbuttondirekt(CInt(ButtonID.AsNumber), myaction)
            myprint.Dispose()
            print.iniisok = False
            result.AsNumber = print.printresult
            Return True
        Catch ex As Exception
            mylog.AddLogData("PDFPrintOut", ex.Message, True)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Runs its body only while mysettings is Nothing, so the button limit and registry reading
    ''' happen once per plugin lifetime.
    ''' </summary>
    Private Function opensettings()
        If mysettings Is Nothing Then
            mysettings = New Settingsm
            ' 8 matches the 1 to 8 button ranges checked by the print functions.
            print.MaxPrintButtons = 8
            print.getregistr()
        End If
    End Function
    ''' <summary>
    ''' The first call creates the printer wrapper and the container window that hosts its viewer.
    ''' Later calls reuse them, restoring the viewer's layout from saved settings and stopping the
    ''' fast-load thread. Any error is swallowed, so callers go on without notice.
    ''' </summary>
    Private Function createtempwin()
        Try
            If print.mytempcontainer Is Nothing Then
                Try
                    If Not print.mypdfprinter Is Nothing Then
                        ' control has already been loaded....
                    Else
                        print.mypdfprinter = New PDFprintera("")
                    End If
                Catch ex As Exception
                    ' After a logged failure here, mypdfprinter stays Nothing and the next line
                    ' throws; the outer Catch silently hides that.
                    mylog.AddLogData("IniControl", ex.Message, True)
                End Try

                If Not IsNothing(print.mypdfprinter.PDFViewerInstance()) Then
                    print.mytempcontainer = New CoolPrintPreviewDialog

                    print.mytempcontainer.Controls.Add(print.mypdfprinter.PDFViewerInstance)
                    print.mytempcontainer.StartPosition = FormStartPosition.Manual
                    print.mytempcontainer.inicontrol(CoolPrintPreviewDialog.CoolWindowType.Tempwindow, Settingsm.printaktion.notdefined)
                    print.mytempcontainer.Show()
                    print.mytempcontainer.CurrentViewedFile = print.filetoprint
                End If
            Else
                ' prevwinrestore is split on "#", and fields 5, 6, 8, 10, 11 and 12 are read, so
                ' it needs at least 13 fields; fewer raise an exception that skips the remaining
                ' steps, including endfastloadthread.
                Dim e() As String = Split(My.Settings.prevwinrestore, "#")
                print.mytempcontainer.CurrentViewedFile = print.filetoprint
                print.mypdfprinter.PDFViewerSettingsInstance.PageLayout = e(5)
                print.mypdfprinter.PDFViewerSettingsInstance.zoom = e(6)
                print.mypdfprinter.PDFViewerSettingsInstance.zoommode = e(12)
                ' Fields 10 and 11 are width and height; for example "800" and "600" give an 800
                ' by 600 viewer.
                Dim mysize As New Size(CInt(e(10)), CInt(e(11)))
                print.mypdfprinter.PDFViewerInstance.top = e(8)
                print.mypdfprinter.PDFViewerInstance.size = mysize
                ' Only a reused container stops the fast-load thread; the first creation leaves it
                ' running.
                endfastloadthread()

            End If
        Catch ex As Exception
        End Try

    End Function
    Private Function llöcreatetempwinlö()
        Try
            If print.mytempcontainer Is Nothing Then

            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Public but not part of IPlugin; it passes the key to the same registration call that
    ''' PDFPrint and PDFPrintSettings use with their ID, and logs any error.
    ''' </summary>
    Sub SetRegInfo(ByVal Regkey As String)
        Try
            registrier.getregistrnew(Regkey)
        Catch ex As Exception
            mylog.AddLogData("setRegInfo:", ex.Message, True)
        End Try
    End Sub
#End Region

End Class
