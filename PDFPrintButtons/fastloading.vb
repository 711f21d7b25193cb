' Loads a PDF viewer into a temporary preview window and keeps that window alive until told to
' stop. DoWork points the shared print.filetoprint at temp.pdf under the application directory and
' creates the shared PDF printer if absent. When no container exists yet, it hosts the printer's
' viewer control in a new CoolPrintPreviewDialog and shows it. It then pumps Windows messages
' until the shared container becomes Nothing or RequestStop is called, and finally closes and
' disposes the container and the printer.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Windows.Forms

Public Class fastloading
''' <summary>
''' Set by RequestStop and polled by the wait loop in DoWork every 100 ms or so.
''' </summary>
Private _StopRequested As Boolean = False
Public Sub RequestStop()
_StopRequested = True
End Sub
Public Sub DoWork()
         Try
            print.filetoprint = "c:"

            Dim temppdf = System.AppDomain.CurrentDomain.BaseDirectory
            temppdf = System.IO.Path.Combine(temppdf, "dotnetplugins\view\temp.pdf")
            print.filetoprint = temppdf
            Try
                ' An existing container is reused as is, so nothing new is built and DoWork goes
                ' straight to waiting.
                If (print.fastload_mytempcontainer Is Nothing) = False Then
                Else
                    Try
                        If (print.fastload_mypdfprinter Is Nothing) Then
                            print.fastload_mypdfprinter = New PDFPrintButtons.PDFprintera("")
                        Else



                        End If

                    Catch ex As Exception
                        serialize.mylog.AddLogData("IniControl", ex.Message, True)
                    End Try

                    If (IsNothing(print.fastload_mypdfprinter.PDFViewerInstance) = False) Then

                        print.fastload_mytempcontainer = New PDFPrintButtons.CoolPrintPreviewDialog
                        print.fastload_mytempcontainer.Controls.Add(print.fastload_mypdfprinter.PDFViewerInstance)
                        print.fastload_mytempcontainer.StartPosition = FormStartPosition.Manual
                        print.fastload_mytempcontainer.inicontrol(PDFPrintButtons.CoolPrintPreviewDialog.CoolWindowType.FastLoadTemp,PDFPrintButtons.Settingsm.printaktion.notdefined)
                        print.fastload_mytempcontainer.Show()
                        print.fastload_mytempcontainer.CurrentViewedFile = print.filetoprint

                        ' 30 passes of 10 ms give the newly shown window about 300 ms of message
                        ' pumping to open the file.
                        For i As Long = 1 To 30
                            System.Windows.Forms.Application.DoEvents()
                            System.Threading.Thread.Sleep(10)
                        Next i

                    End If

                End If

            Catch ex As Exception
                serialize.mylog.AddLogData("PDFPrintInit_Timer", ex.Message, True)
            End Try
            ' Ends when other code clears the shared container or a stop is requested.
            Do Until (print.fastload_mytempcontainer Is Nothing)
                If _StopRequested Then

                    Exit Do

                Else
                    System.Windows.Forms.Application.DoEvents()

                    Threading.Thread.Sleep(100)
                End If
            Loop

            ' Each cleanup step has its own Try, so a failure in one still lets the later ones
            ' run.
            Try
                print.fastload_mytempcontainer.Close()
            Catch ex As Exception
            End Try
            Try
                print.fastload_mytempcontainer.Dispose()
            Catch ex As Exception
            End Try
            Try
                print.fastload_mypdfprinter.dispose()

            Catch ex As Exception
            End Try
        Catch ex As Exception
            serialize.mylog.AddLogData("PDFPrintInit_Timer", ex.Message, True)
        End Try



    End Sub
End Class
