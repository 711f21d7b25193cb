' Sends a PDF to the printer through the PDF viewer held in mypdfprinter and then runs a chain of
' configured print buttons. Printfrompreview picks between the dialog and the silent path from the
' button id and its stored action, and hands that choice to Printwithnetdialog. printoutnew
' follows each button's PNextButt link and calls printout once per button, and printout checks the
' configured printer against the default printer. The module-level fields hold the shared state:
' the file to print, the current button, the settings-load guard and the per-run done flags.
Imports Fendevo_se
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Module print    'Modul das die unterprogramme enthält, die am meisten zentral benötigt werden um zb Ausdrucke anzufangen        
    Public filetoprint As String = "C:\Users\Admin\Documents\Druckvorschau.pdf"

    ''' <summary>
    ''' Set to 1 once the file has been passed to PrintPDf; a cancelled dialog leaves it unchanged.
    ''' </summary>
    Public printresult As Byte
    Public IsDemoVersion As Boolean = True
    Public debugmode As Boolean = False
    Public useapi As Boolean = True

    Public MaxPrintButtons As Int16

    ''' <summary>
    ''' Printfrompreview treats -1 as a silent print and -2 as a dialog print; other values index
    ''' the per-button settings.
    ''' </summary>
    Friend currentprintbutton As Integer    'will hold the pintbutton id


    Public Enum languages
        xenglish = 1
        xgerman = 2
    End Enum


    ''' <summary>
    ''' The list box displays strText because ToString returns it, while strValue carries the linked
    ''' data.
    ''' </summary>
    Public Class liboxItem
        Public strText As String           ' The text contained by the item
        Public strValue As String          ' The code or other data linked to the item
        Public Overrides Function ToString() As String
            ToString = Me.strText
        End Function
    End Class

    Public mypdfprinter As PDFprintera  'container zur verwaltung der druckereinstellungen
    Public scriptischecked As Boolean

    Public mytempcontainer As CoolPrintPreviewDialog

    Public fastload_mypdfprinter As PDFprintera  'container zur verwaltung der druckereinstellungen
    Public fastload_mytempcontainer As CoolPrintPreviewDialog

    Public fstlthread As Threading.Thread

    Public fstl As fastloading

    ''' <summary>
    ''' Makes loadsettings read the settings file only once per process.
    ''' </summary>
    Public iniisok As Boolean = False

    ''' <summary>
    ''' Set only after a print job has been handed to the viewer, so a cancelled dialog leaves it
    ''' unchanged.
    ''' </summary>
    Public doprintfromdialog As Boolean


    Friend Sub Printfrompreview(ByVal Do_overwrite_Action As Settingsm.printaktion)
        Dim useaction As Settingsm.printaktion

        Select Case currentprintbutton
            Case -1
                Printwithnetdialog(False, False)
            Case -2
                Printwithnetdialog(True, False)
            Case Else
                ' An explicit override action wins; notdefined falls back to the stored action for
                ' the current button.
                useaction = Do_overwrite_Action
                If useaction = Settingsm.printaktion.notdefined Then useaction = mysettings.PAction(currentprintbutton)
                Select Case useaction
                    Case Settingsm.printaktion.Show_Printdialog, Settingsm.printaktion.Show_Printpreviewithdialog
                        Printwithnetdialog(True, False)
                    Case Settingsm.printaktion.Directprint, Settingsm.printaktion.Show_Printpreviesilent
                        Printwithnetdialog(False, False)
                    ' Any unrecognised action falls back to printing with the dialog.
                    Case Else
                        Printwithnetdialog(True, False)
                End Select
        End Select
    End Sub

    Public Sub Printwithnetdialog(ByVal vbnetdialog As Boolean, ByVal pdfdialog As Boolean)
        Dim waitloops As Integer
        Dim i As Long

        Try
            If vbnetdialog Then
                ' A cancelled dialog returns False, and the sub then exits without printing or
                ' waiting.
                If mypdfprinter.PDFViewerInstance.GetSettingsFromDialog(filetoprint, mypdfprinter.PrinterSettingsInstance) Then
                    ' The dialog has already collected the settings, so the viewer must print
                    ' silently rather than ask again.
                    mypdfprinter.PrinterSettingsInstance.Action = pdfviewerenums.PrintAction.silent
                    mypdfprinter.PDFViewerInstance.PrintPDf(filetoprint, mypdfprinter.PrinterSettingsInstance)
                    printresult = 1
                Else
                    Exit Sub
                End If
            Else
                If Not pdfdialog Then
                    mypdfprinter.PrinterSettingsInstance.Action = pdfviewerenums.PrintAction.silent
                Else
                    mypdfprinter.PrinterSettingsInstance.Action = pdfviewerenums.PrintAction.withdialog
                End If
                mypdfprinter.PDFViewerInstance.PrintPDf(filetoprint, mypdfprinter.PrinterSettingsInstance)
                printresult = 1
            End If

            doprintfromdialog = True

            'warten bis der druck beim drucker angekommen ist
            waitloops = mypdfprinter.PDFViewerInstance.PageCount * 20 + 100
            For i = 1 To waitloops
                Application.DoEvents()
                System.Threading.Thread.Sleep(10)
            Next i

        Catch ex As Exception
            mylog.AddLogData("Printwithnetdialog", ex.Message, True)
        End Try
    End Sub

    Public Sub getregistr()
        loadsettings()
        mysettings.mygeneralsett.IsTestversion = False
        ' printout only waits when IsTestversion is True and daysleft is negative, so with these
        ' values no wait takes place.
        mysettings.mygeneralsett.daysleft = 30  'die mal 1000 als sek zu warten bis pdfdruck zu ende ist
        mysettings.mygeneralsett.Stampallowed = True

    End Sub

    Public Sub printoutnew(ByVal xindex As Integer)
        ' ReDim without Preserve clears every flag to False on each call; xindex and every linked
        ' button must be between 0 and MaxPrintButtons, or the index error is caught and logged
        ' below.
        ReDim printjobdone(MaxPrintButtons)

        Try
            printout(xindex)    'print again the first time

            printjobdone(xindex) = True
            ' Follows the PNextButt chain until a link is 0 or below or points at a button already
            ' printed; for a chain 2→5→2 it prints 2 and 5, then stops at the repeated 2, so
            ' cycles end.
            Do
                If mysettings.PNextButt(xindex) > 0 Then
                    xindex = mysettings.PNextButt(xindex)
                    If printjobdone(xindex) = False Then
                        printout(xindex)
                        printjobdone(xindex) = True
                    Else
                        xindex = 0
                    End If
                Else
                    xindex = 0
                End If

            Loop While xindex > 0

        Catch ex As Exception
            mylog.AddLogData("PrintOutNew", ex.Message, True)
        End Try
    End Sub

    'läuft nachdem der liboxitem mit index x weiter und druckt alle mit automatik
    Private Function printout(ByVal xindex As Integer)

        Dim activeprinter As String
        Dim start As Long
        Dim printername As String
        Dim useduplexmode As Boolean
        Dim usef As Boolean
        Static daysleftisshown As Boolean

        Try

            If debugmode Then MsgBox("1 - Ini Print OK")

            ' With daysleft = -5 the message shows 5, only once per process because of the static
            ' flag, and every print then sleeps 5000 ms.
            If mysettings.mygeneralsett.IsTestversion = True Then
                If mysettings.mygeneralsett.daysleft < 0 Then
                    If debugmode Then MsgBox("500 - Out of time")
                    start = mysettings.mygeneralsett.daysleft * -1
                    If daysleftisshown = False Then
                        MsgBox(language.Getlangtext(175) & Str(start) & language.Getlangtext(176))   'Ihre Testzeit ist abgelaufen. bitte warten sie..." & Str (start) & " sekunden."
                        daysleftisshown = True
                    End If
                    start = start * 1000
                    System.Threading.Thread.Sleep(start)

                    If debugmode Then MsgBox("501 - end of sleep")
                End If

            End If

            ' Stops printing this button when the settings' default member returns False for this
            ' index.
            If mysettings(xindex) = False Then
                Exit Function
            End If

            If debugmode Then MsgBox("2 - button enable")


            Try
                If debugmode Then MsgBox("3 - set active printer" & mysettings.PName_Butt(xindex))
                ' The active printer is the default printer.
                activeprinter = New PrinterSettings().PrinterName
                ' For "Printer on Server", InStr gives 9, and Left plus Trim yields "Printer".
                start = InStr(1, activeprinter, " on ", CompareMethod.Text)
                If start > 0 Then
                    printername = Trim(Left(activeprinter, start))
                Else
                    printername = Trim(activeprinter)
                End If

                If printername <> mysettings.PName_Butt(xindex) Then
                End If
            Catch ex As Exception
                MsgBox(ex.Message & vbLf & mysettings.PName_Butt(xindex))
                Exit Function
            End Try

            If debugmode Then MsgBox("4 - active printer set OK " & mysettings.PName_Butt(xindex))

            If debugmode Then MsgBox("5 - get printername result " & printername)

            If start > 0 Then

            Else

            End If

            ' The check is a case-insensitive substring test, so the configured name only has to
            ' contain the default printer's name, not equal it.
            If InStr(1, mysettings.PName_Butt(xindex), printername, CompareMethod.Text) = 0 Then
                MsgBox(language.Getlangtext(151) & "'" & mysettings.PName_Butt(xindex) & "'") 'wrong printer enabled, needs
                Exit Function
            End If

            If debugmode Then MsgBox("6 - beginn set document page")         ' reset the inital state of document page


            usef = True

            If mysettings.OReverse_Butt(xindex) Then

            Else

            End If



            If debugmode Then MsgBox("14 - open printer ")

            showusermessage(xindex)

            If Val(mysettings.OCopies_Butt(xindex)) > 0 Then

            Else

            End If

            If debugmode Then MsgBox("17 - restore page settings ")
            Try

            Catch ex As Exception

            End Try

            If useduplexmode Then

            End If
            If usef Then

            End If

            If debugmode Then MsgBox("18 - restore duplex settings ")
        Catch ex As Exception
            mylog.AddLogData("PrintOut", ex.Message, True)
        End Try
    End Function

    Private Sub showusermessage(ByVal butindex As Integer)


    End Sub

    Public Sub pShell(ByVal sWhat As String)
        Try
            ' sWhat is handed to the shell, so it may be a document or URL as well as a program;
            ' on failure the message shows both the path and the exception text.
            System.Diagnostics.Process.Start(sWhat)
        Catch ex As Exception
            MsgBox(language.Getlangtext(150) & "'" & sWhat & "'" & vbCrLf & vbCrLf & "[" & ex.Message & "]")
        End Try
    End Sub


    Public Function savesettings() As Boolean
        streamtofile(mysettings.loadavepathb)
    End Function

    Public Function loadsettings() As Boolean
        If iniisok = False Then
            streamfromfile(mysettings.loadavepathb)
            iniisok = True
        End If
    End Function

    ''' <summary>
    ''' One flag per button index, filled by printoutnew to stop a chained button from printing
    ''' twice in one run.
    ''' </summary>
    Private printjobdone() As Boolean

End Module
