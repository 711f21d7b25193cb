Imports System.Threading
Imports DotNet2FMInterface
Imports PDFPrintButtons

''' <summary>
''' Calls the plug-in as the FileMaker stand-in does, drives the windows it opens, and reads back
''' what it stamped.
''' </summary>
Friend Module Host
    Friend ReadOnly Plugin As PluginPDFPrintButtons = StartHost()

    Private Function StartHost() As PluginPDFPrintButtons
        FileMakerHost.FileMakerHost.LogThreadExceptions()
        Return New PluginPDFPrintButtons
    End Function
    Friend ReadOnly Stamped As String = Path.Combine(Path.GetTempPath(), "pdfvjr.pdf")

    Friend Function CallFm(ByVal name As String, ParamArray values() As String) As Double
        Cursor.Position = New Drawing.Point(0, 0)
        Dim result As New FileMakerHost.FileMakerHost.Data("")
        FileMakerHost.FileMakerHost.CallFunction(Plugin, name, values, result)
        Return result.AsNumber
    End Function

    ''' <summary>
    ''' Once a dialog of type T is shown, runs act on its thread; a failed assertion closes
    ''' the form and is thrown again by Check. While InvokeRequired is still False, Mono's
    ''' Invoke would run act on this worker, in the middle of the form's Load.
    ''' </summary>
    Friend Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim worker As New Thread(Sub()
                                     For tries As Integer = 1 To 150
                                         Thread.Sleep(100)
                                         For Each f As Form In Application.OpenForms
                                             If TypeOf f Is T AndAlso f.Modal AndAlso f.Visible AndAlso f.IsHandleCreated AndAlso f.InvokeRequired Then
                                                 f.Invoke(Sub()
                                                              Try
                                                                  act(CType(f, T))
                                                              Catch ex As Exception
                                                                  failure = ex
                                                                  f.Close()
                                                              End Try
                                                          End Sub)
                                                 Exit Sub
                                             End If
                                         Next
                                     Next
                                 End Sub)
        worker.IsBackground = True
        worker.Start()
    End Sub
    Private failure As Exception

    Friend Sub Check()
        Dim ex As Exception = failure
        failure = Nothing
        If ex IsNot Nothing Then Throw New Exception("in a window: " & ex.Message, ex)
    End Sub

    Friend Function TestPdf() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "fm.pdf")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "two-pages.pdf"), file, True)
        Return file
    End Function

    ''' <summary>
    ''' The settings as the plug-in holds them after its first call, with every button empty.
    ''' </summary>
    Friend Function FreshSettings() As Settingsm
        If print.MaxPrintButtons = 0 Then
            CallFm("PDFInitialize", "1")
            WaitForFastLoad()
            CallFm("PDFDispose", "1")
            print.fstlthread.Join()
        End If
        serialize.mysettings = New Settingsm
        Return serialize.mysettings
    End Function

    Friend Sub WaitForFastLoad()
        Dim until As Date = Now.AddSeconds(10)
        While (print.fastload_mytempcontainer Is Nothing OrElse Not print.fastload_mytempcontainer.Visible) AndAlso Now < until
            Thread.Sleep(50)
        End While
    End Sub

    Friend Sub SetButton(ByVal s As Settingsm, ByVal i As Integer, ByVal printer As String, ByVal caption As String)
        s.PName_Butt(i) = printer
        s.OCaption_Butt(i) = caption
        s.Otoolt_Butt(i) = "Tip " & caption
        s.PAction(i) = Settingsm.printaktion.Directprint
    End Sub
End Module
