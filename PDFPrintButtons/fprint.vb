' Shows a toolbar window of configurable print buttons for one PDF file and runs the job each
' button stands for. A click, or an activation of the window while the cursor is over a button,
' goes through handlebutton. handlebutton opens the options dialog, opens a preview, cancels, or
' starts printoutnew. printoutnew follows the chain of next buttons and calls printfrombuttonnew
' for each one; that loads the button's settings into mypdfprinter through GetPrinterSettings,
' then prints directly, via the print dialog or via a preview. The shared printresult reports the
' outcome, and window bounds persist in My.Settings.printwinrestore between runs.
Imports System.Drawing.Printing
Imports PrintTools
Public Class fprint
    Private currentPage As Integer
    ''' <summary>
    ''' Indexed by button number. It marks the buttons already printed in the current chain, so
    ''' printoutnew prints each button at most once and a chain that loops back stops.
    ''' </summary>
    Private printjobdone() As Boolean
    ''' <summary>
    ''' Click-through state: 0 is idle, 1 is set by fprint_Activated when it handles the button
    ''' under the cursor, and 2 is set once handlebutton has run that button. At 2, handlebutton
    ''' ignores further calls until Timer1_Tick resets the value to 0, so the Click event that
    ''' follows the activating click does not run the same button again.
    ''' </summary>
    Private clicktroughisactive As Integer
    ''' <summary>
    ''' Set by handlebutton for the cancel and print buttons. endme closes the form only when it is
    ''' True, so the settings and preview buttons leave the window open.
    ''' </summary>
    Private Doend As Boolean
    ''' <summary>
    ''' Reentrancy guard held while a button's action runs. The actions open modal dialogs, during
    ''' which further clicks or activations would otherwise start a second action.
    ''' </summary>
    Private isinwork As Boolean
    ''' <summary>
    ''' Once one print button has started, every later print button of this form instance is
    ''' ignored, so a chain is sent at most once per window.
    ''' </summary>
    Private NoMorePrintAction As Boolean

    ''' <summary>
    ''' Builds the toolbar, then restores the saved window bounds from a string of the form
    ''' width#height#x#y; for example "400#120#100#50" gives a 400 by 120 window at (100,50). Size
    ''' is applied only when both values are positive, and position whenever at least four parts
    ''' exist. StartPosition becomes Manual so the restored location is kept. A non-numeric part
    ''' makes CDbl or CInt throw; the error is logged and the remaining restore steps are skipped.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            InitializeComponent()
            Me.doSetButtons()
            NoMorePrintAction = False
            Me.ToolStrip1.ImageList = ImageList3
            ToolStripButton2.ImageIndex = 1
            ToolStripButton3.ImageIndex = 43
            ToolStripButton6.ImageIndex = 45 ' cancel
            Dim s() As String
            s = Split(My.Settings.printwinrestore, "#")
            If s.Length > 3 Then 'windowsize 
                If (CDbl(s(0)) > 0) And (CDbl(s(1)) > 0) Then
                    Me.Height = CInt(s(1))
                    Me.Width = CInt(s(0))
                End If
                Me.Location = New System.Drawing.Point(CInt(s(2)), CInt(s(3)))
                Me.StartPosition = FormStartPosition.Manual
            End If
        Catch ex As Exception
            mylog.AddLogData("fPrint_New", ex.Message, True)
        End Try

    End Sub
    ''' <summary>
    ''' Records the file that every later print or preview path opens. The parameterless constructor
    ''' runs first, so buttons and window bounds are already set up.
    ''' </summary>
    Public Sub New(ByVal pdffilename As String)
        Me.New()
        filetoprint = pdffilename
    End Sub

    ''' <summary>
    ''' Configures only items whose Tag is above 10. Tag minus 10 is the settings index, so Tag 11
    ''' reads index 1 and Tag 18 reads index 8, matching the button numbers handlebutton passes to
    ''' printoutnew. An item shows only when both OVisible_Butt(i) and mysettings(i) are True;
    ''' otherwise it is hidden. Items with Tag 10 or less keep their designer state.
    ''' </summary>
    Private Sub doSetButtons()
        Try
            Dim aitem As System.Windows.Forms.ToolStripItem
            Dim i As Integer
            For Each aitem In ToolStrip1.Items
                If aitem.Tag > 10 Then
                    i = aitem.Tag - 10 ' index 0 steht im Schlüssel 11 - 10 = Index 1 
                    If mysettings.OVisible_Butt(i) And (mysettings(i)) Then
                        ' The configured icon index is shifted by 10 before it selects an image
                        ' from the toolbar's image list.
                        aitem.ImageIndex = mysettings.ButtonIconIndex(i) + 10
                        aitem.Text = mysettings.OCaption_Butt(i)
                        ' The tooltip ends with the settings index, for example " (Button 3)" for
                        ' Tag 13.
                        aitem.ToolTipText = mysettings.Otoolt_Butt(i) + " (Button " + i.ToString + ")"
                        aitem.Visible = True
                    Else
                        aitem.Visible = False
                    End If
                End If
            Next
        Catch ex As Exception
            mylog.AddLogData("DoSetButtons", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the options dialog modally with the application version in its label and disposes it.
    ''' It then rebuilds the toolbar from mysettings, so changes made in the dialog appear at once.
    ''' </summary>
    Private Sub DoSettings()
        Dim optionb As New fOptionb
        ' Major.Minor, then Revision as the build number; version 2.1 with revision 7 reads
        ' "Version 2.1 Build 7".
        optionb._lblVersion_1.Text = "Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " Build " & My.Application.Info.Version.Revision
        optionb.ShowDialog()
        optionb.Dispose()
        Me.doSetButtons()
    End Sub

    ''' <summary>
    ''' Loads fixed defaults before printing through the dialog path: empty printer name, pages from
    ''' 1 to the end, one copy, simplex, fit scaling, and document with comments.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try ' button 1
            mypdfprinter.PrinterSettingsInstance.Printername() = ""
            mypdfprinter.PrinterSettingsInstance.FromPage() = 1
            mypdfprinter.PrinterSettingsInstance.toPage() = -1
            mypdfprinter.PrinterSettingsInstance.PrintMonochrom() = False
            mypdfprinter.PrinterSettingsInstance.PrintReverse() = False
            mypdfprinter.PrinterSettingsInstance.Copies() = 1
            mypdfprinter.PrinterSettingsInstance.duplex() = pdfviewerenums.duplexmode.SIMPLEX
            mypdfprinter.PrinterSettingsInstance.PICKTRAYBYPDFSIZE() = True
            mypdfprinter.PrinterSettingsInstance.PRINTSCALING() = True
            mypdfprinter.PrinterSettingsInstance.RotateAndCenter() = True
            mypdfprinter.PrinterSettingsInstance.Action() = pdfviewerenums.PrintAction.withdialog
            mypdfprinter.PrinterSettingsInstance.OddOrEven() = pdfviewerenums.oddoreven.All
            mypdfprinter.PrinterSettingsInstance.Scalehandling() = pdfviewerenums.scalehandling.fit
            mypdfprinter.PrinterSettingsInstance.PrintContent() = pdfviewerenums.Printcontent.docAndComments
            print.Printwithnetdialog(True, False)
        Catch ex As Exception
            mylog.AddLogData("ToolStripButton1_Click", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Settings button. Here and in the other button handlers the pattern is the same: guard with
    ''' isinwork, run handlebutton, then call endme, which closes the form only if handlebutton set
    ''' Doend.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        ' button 2
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(2)
        Me.endme() ' close this form
        isinwork = False
    End Sub

    ''' <summary>
    ''' Preview button. handlebutton(3) does not set Doend, so the window stays open after the
    ''' preview closes.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(3)
        endme()
        isinwork = False
    End Sub

    ''' <summary>
    ''' Entry point for callers outside the toolbar. It runs the chain starting at buttnumber with
    ''' the given action in place of each button's own. It goes straight to printoutnew, so the
    ''' isinwork, NoMorePrintAction and click-through guards do not apply, and EndMe closes the form
    ''' only if Doend is already True.
    ''' </summary>
    Public sub printbuttondirekt (buttnumber as integer , do_overwrite_action as Settingsm.printaktion)
        printoutnew(buttnumber, Do_overwrite_Action)
        EndMe()
    End sub

    ''' <summary>
    ''' Toolbar buttons 11 to 18 map to print buttons 1 to 8 through handlebutton.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(11)
        Me.endme()
        isinwork = False
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(12)
        Me.endme()
        isinwork = False
    End Sub

    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(13)
        Me.endme()
        isinwork = False
    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(14)
        Me.endme()
        isinwork = False
    End Sub

    Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton15.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(15)
        Me.endme()
        isinwork = False
    End Sub

    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(16)
        Me.endme()
        isinwork = False
    End Sub

    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(17)
        Me.endme()
        isinwork = False
    End Sub

    Private Sub ToolStripButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(18)
        Me.endme()
        isinwork = False
    End Sub


    ''' <summary>
    ''' The cancel button and the Escape key share endprintwin.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        endprintwin()
    End Sub
    ''' <summary>
    ''' Cancel path: handlebutton(6) sets printresult to 0 and sets Doend, so endme closes the
    ''' window.
    ''' </summary>
    Private Sub endprintwin()
        If isinwork Then Exit Sub
        isinwork = True
        handlebutton(6)
        Me.endme()
        isinwork = False
    End Sub

    ''' <summary>
    ''' Dispatches a toolbar Tag value. Numbers 11 to 18 start printoutnew for print buttons 1 to 8.
    ''' Each first sets NoMorePrintAction, so only the first print button pressed in this window
    ''' prints, and then sets Doend so the window closes. Numbers without a Case do nothing, though
    ''' the click-through flag still advances.
    ''' </summary>
    Private Sub handlebutton(ByVal buttnum As Integer)
        ' At 2 the click-through button has already been handled, so this drops the Click event
        ' that arrives right after the activating click.
        If clicktroughisactive > 1 Then Exit Sub
        If clicktroughisactive = 1 Then clicktroughisactive = 2

        Select Case buttnum
            Case 2
                DoSettings()
            Case 3
                ' Set to -1 because no button's settings are loaded here; printpreview receives
                ' bsett 0.
                currentprintbutton = -1
                mypdfprinter.PDFViewerInstance().OpenPDf(filetoprint, mypdfprinter.PDFViewerSettingsInstance, Nothing)
                ' bsett 0 skips GetPrinterSettings, and showprintbutton False hides the preview's
                ' print button.
                printpreview(0, False, Settingsm.printaktion.notdefined)
            Case 6
                printresult = 0
                Doend = True
            Case 11
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(1, Settingsm.printaktion.notdefined)
                Doend = True

            Case 12
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(2, Settingsm.printaktion.notdefined)
                Doend = True

            Case 13
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(3, Settingsm.printaktion.notdefined)
                Doend = True

            Case 14
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(4, Settingsm.printaktion.notdefined)
                Doend = True

            Case 15
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(5, Settingsm.printaktion.notdefined)
                Doend = True

            Case 16
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(6, Settingsm.printaktion.notdefined)
                Doend = True

            Case 17
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(7, Settingsm.printaktion.notdefined)
                Doend = True

            Case 18
                If NoMorePrintAction = True Then Exit Select
                NoMorePrintAction = True
                printoutnew(8, Settingsm.printaktion.notdefined)
                Doend = True
        End Select
    End Sub
    ''' <summary>
    ''' Closes only when Doend is set, and stops the click-through timer before closing.
    ''' </summary>
    Private Function endme()
        If (Doend) Then
            Timer1.Enabled = False
            Me.Close()
        End If
    End Function

    Private Function xxxxlöschenprintmydok(ByVal vonseite As Long, ByVal bisseite As Long, ByVal printername As String, ByVal Anzahlkopien As Long, ByVal sortieren As Boolean) As Boolean
        dim a as string
        a = "" + Chr(34) + "Printer=" + printername.Trim + Chr(34) + "" 'name of printer
        If (vonseite > 0) And ((bisseite >= vonseite)) Then a = "" + ",""FROM=" + vonseite.ToString + """" + ",""TO=" + bisseite.ToString + """" 'from page to page
        If (Anzahlkopien > 1) Then a += "" + ",""Copies=" + Anzahlkopien.ToString + """" 'Anzahlkopien
        If (sortieren) Then a += "" + ",""Collate=1" + """" ' sortieren
    End Function


    ''' <summary>
    ''' Opens the preview dialog for filetoprint, creating mypdfprinter from the file when none
    ''' exists yet. A bsett above 0 loads that button's printer settings before the dialog shows; 0
    ''' keeps the current settings. The dialog is modal with this form as owner and is disposed by
    ''' the Using block when it closes. Errors are logged, not thrown.
    ''' </summary>
    Public sub printpreview(bsett as integer, showprintbutton as boolean, Do_overwrite_Action as Settingsm.printaktion)
        Try
            If mypdfprinter IsNot Nothing Then
            Else
                mypdfprinter = New PDFprintera(filetoprint) 'mit grunddaten
            End If
            If Not IsNothing(mypdfprinter.PDFViewerInstance) Then
                Using mycontainer = New CoolPrintPreviewDialog()
                    mycontainer.StartPosition() = FormStartPosition.Manual
                    ' The override action goes to the dialog together with the viewer window type.
                    mycontainer.inicontrol(CoolPrintPreviewDialog.CoolWindowType.viewerwindow, Do_overwrite_Action)
                    If (bsett > 0) Then
                        GetPrinterSettings(bsett)
                    End If
                    mycontainer.ShowPrintbutton = showprintbutton
                    mycontainer.FormLoadedEndCanResize = True
                    For i As Long = 1 To 5
                    Next i
                    mycontainer.ShowDialog(Me)
                End Using
            End If
        Catch ex As Exception
            mylog.AddLogData("PrintPreview", ex.Message, True)
        End Try
    End Sub


    Public Sub printpreviewoldlöschen(ByVal bsett As Integer)
        Try
            If mypdfprinter IsNot Nothing Then
            Else
                mypdfprinter = New PDFprintera(filetoprint) 'mit grunddaten
            End If
            If Not IsNothing(mypdfprinter.PDFViewerInstance) Then ' is loaded
                mytempcontainer.Close()
                mytempcontainer.inicontrol((-1), Settingsm.printaktion.notdefined)
                If (bsett > 0) Then
                    GetPrinterSettings(bsett)
                    mytempcontainer.ShowPrintbutton = True
                End If
                mytempcontainer.ShowDialog(Me)
                mytempcontainer.Hide()
            End If
        Catch ex As Exception
            mylog.AddLogData("PrintPreview", ex.Message, True)
        End Try
    End Sub

    Private Sub xxxlöschenprintfromdialog(ByVal xsettings As Integer)
        If mypdfprinter IsNot Nothing Then
        Else
            mypdfprinter = New PDFprintera(filetoprint) 'mit grunddaten
        End If
        GetPrinterSettings(xsettings)
        If Not IsNothing(mypdfprinter.PDFViewerInstance) Then
            mypdfprinter.PDFViewerInstance.Print(mypdfprinter.PrinterSettingsInstance) 'mit grunddaten
        Else
            printresult = 0
        End If
    End Sub
    ''' <summary>
    ''' Prints the chain that starts at button xindex. After the first button, PNextButt gives the
    ''' next one, and the loop ends when that is 0 or below or names a button already printed.
    ''' Example: with PNextButt(1)=3 and PNextButt(3)=1, it prints 1, then 3, then stops at 1
    ''' because printjobdone(1) is set. Afterwards printresult holds the starting button number if
    ''' any job in the chain reported success, else 0; in the example, a success on button 3 leaves
    ''' printresult at 1.
    ''' </summary>
    Private Sub printoutnew(ByVal xindex As Integer, ByVal Do_overwrite_Action As Settingsm.printaktion)
        Dim xstart As Byte, badd As Byte
        ' CByte needs xindex within 0 to 255. The starting number is kept so printresult can
        ' report it after xindex has moved along the chain.
        xstart = CByte(xindex)
        badd = 0
        Try
            Try
                ' A fresh array per chain, with indices 0 to MaxPrintButtons, so marks from a
                ' previous call do not suppress buttons. A next-button number above
                ' MaxPrintButtons throws in the loop, is logged there and ends the chain.
                ReDim printjobdone(MaxPrintButtons)
            Catch ex As Exception
                mylog.AddLogData("PrintOutNew:", "RedimJobs " + ex.Message, True)
            End Try

            printfrombuttonnew(xindex, Do_overwrite_Action)
            ' printfrombuttonnew overwrites printresult for each job, so badd collects success
            ' across the whole chain.
            If printresult = 1 Then badd = 1

            Try
                printjobdone(xindex) = True
                Do
                    If mysettings.PNextButt(xindex) > 0 Then
                        xindex = mysettings.PNextButt(xindex)
                        If Not printjobdone(xindex) Then ' nur einmal machen
                            printfrombuttonnew(xindex, Do_overwrite_Action)
                            If printresult = 1 Then badd = 1
                            printjobdone(xindex) = True
                        Else
                            xindex = 0
                        End If
                    Else
                        xindex = 0
                    End If
                Loop Until xindex < 1
            Catch ex As Exception
                mylog.AddLogData("PrintOutNew:", "LoopButtons " + ex.Message, True)
            End Try

        Catch ex As Exception
            mylog.AddLogData("PrintOutNew:", "General " + ex.Message, True)
        End Try

        ' badd is a Byte, so any non-zero value counts as True.
        If badd Then 'sonst eine prüfung rein die besagt 
            printresult = xstart
        Else
            printresult = 0
        End If

    End Sub

    ''' <summary>
    ''' Runs one button's job. It clears printresult, sets currentprintbutton, loads the button's
    ''' settings into mypdfprinter and opens the PDF. An override action other than notdefined
    ''' replaces the button's PAction. Dialog and preview actions count as success only if
    ''' doprintfromdialog becomes True while the dialog is open, since it is cleared right before.
    ''' Any other action prints without a dialog and counts as success whenever a viewer instance
    ''' exists.
    ''' </summary>
    Private Sub printfrombuttonnew(ByVal buttonnumber As Integer, ByVal Do_overwrite_Action As Settingsm.printaktion)

        printresult = 0
        currentprintbutton = buttonnumber
        Try
            If mypdfprinter IsNot Nothing Then
            Else
                mypdfprinter = New PDFprintera(filetoprint) 'mit grunddaten
            End If

            ' OpenPDf below receives PDFViewerSettingsInstance, which this call has just filled
            ' with the button's margins and watermarks.
            Getprintersettings(buttonnumber)
            Dim xAction As Settingsm.printaktion
            xAction = Do_overwrite_Action
            If xAction = Settingsm.printaktion.notdefined Then
                xAction = mysettings.PAction(buttonnumber)
            End If
            mypdfprinter.PDFViewerInstance.OpenPDf(filetoprint, mypdfprinter.PDFViewerSettingsInstance, Nothing)
            Select Case xAction
                Case Settingsm.printaktion.Show_Printdialog
                    doprintfromdialog = False
                    print.Printwithnetdialog(True, False)
                    If doprintfromdialog = False Then ' doprint from dialog macht Ok.
                        Exit Sub
                    Else
                        printresult = 1
                        Exit Sub
                    End If
                Case Settingsm.printaktion.Show_Printpreviesilent, Settingsm.printaktion.Show_Printpreviewithdialog
                    doprintfromdialog = False
                    ' The original override, not xAction, is passed on, so the preview dialog
                    ' still sees notdefined when the button's own action applies.
                    printpreview(buttonnumber, True, Do_overwrite_Action)
                    If doprintfromdialog = False Then ' doprint from dialog macht Ok.
                        Exit Sub
                    Else
                        printresult = 1
                        Exit Sub
                    End If
                Case Else
                    If Not IsNothing(mypdfprinter.PDFViewerInstance) Then
                        print.Printwithnetdialog(False, False)
                        printresult = 1
                    Else
                        printresult = 0
                    End If
            End Select
        Catch ex As Exception
            mylog.AddLogData("PrintFromButton", ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Copies one button's settings from mysettings into mypdfprinter.PrinterSettingsInstance.
    ''' Margins and watermarks also go into PDFViewerSettingsInstance, so preview and print use the
    ''' same values. mypdfprinter must already exist; both callers create it first. A failure is
    ''' logged and leaves the settings partly updated.
    ''' </summary>
    Friend Sub GetPrinterSettings(ByVal buttonnumber As Integer)
        ' Declared as Object, so member access on the margins and watermarks is resolved at run
        ' time.
        Dim PageS As Object
        Dim WatermarkA As Object
        Dim WatermarkB As Object
        Try
            mypdfprinter.PrinterSettingsInstance.Printername() = mysettings.PName_Butt(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.Binnum() = mysettings.FPTrayNum_Butt(buttonnumber)

            ' Val of an empty or non-numeric entry is 0, which gives a start of 0 here and an end
            ' of -1 below; entries "2" and "5" give pages 2 to 5.
            If Val(mysettings.OPagesvon_Butt(buttonnumber)) > 0 Then
                mypdfprinter.PrinterSettingsInstance.FromPage() = mysettings.OPagesvon_Butt(buttonnumber)
            Else
                mypdfprinter.PrinterSettingsInstance.FromPage() = 0
            End If
            If Val(mysettings.OPagesbis_Butt(buttonnumber)) > 0 Then
                mypdfprinter.PrinterSettingsInstance.toPage() = mysettings.OPagesbis_Butt(buttonnumber)
            Else
                mypdfprinter.PrinterSettingsInstance.toPage() = -1
            End If
            mypdfprinter.PrinterSettingsInstance.PrintMonochrom() = mysettings.ONoColorPrint_Butt(buttonnumber)
            If mysettings.Osorting_Butt(buttonnumber) Then
                mypdfprinter.PrinterSettingsInstance.Sort() = pdfviewerenums.collate.SortON
            Else
                mypdfprinter.PrinterSettingsInstance.Sort() = pdfviewerenums.collate.SortOff
            End If
            mypdfprinter.PrinterSettingsInstance.PrintReverse() = mysettings.OReverse_Butt(buttonnumber)
            ' Blank, zero or non-numeric entries fall back to one copy; "3" gives 3.
            If Val(mysettings.OCopies_Butt(buttonnumber)) > 0 Then
                mypdfprinter.PrinterSettingsInstance.Copies() = Val(mysettings.OCopies_Butt(buttonnumber))
            Else
                mypdfprinter.PrinterSettingsInstance.Copies = 1
            End If
            mypdfprinter.PrinterSettingsInstance.duplex() = mysettings.PDuplex(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.PICKTRAYBYPDFSIZE() = mysettings.OPICKTRAYBYPDFSIZE_Butt(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.PRINTSCALING() = mysettings.OPRINTSCALING_Butt(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.RotateAndCenter() = mysettings.ORotateAndCenter_Butt(buttonnumber)
            ' Action is set only for these four values; for any other PAction the previous Action
            ' stays in place.
            Select Case mysettings.PAction(buttonnumber)
                Case Settingsm.printaktion.Show_Printdialog
                    mypdfprinter.PrinterSettingsInstance.Action() = pdfviewerenums.PrintAction.silent
                Case Settingsm.printaktion.Directprint
                    mypdfprinter.PrinterSettingsInstance.Action() = pdfviewerenums.PrintAction.withdialog
                Case Settingsm.printaktion.Show_Printpreviesilent
                    mypdfprinter.PrinterSettingsInstance.Action() = pdfviewerenums.PrintAction.silent
                Case Settingsm.printaktion.Show_Printpreviewithdialog
                    mypdfprinter.PrinterSettingsInstance.Action() = pdfviewerenums.PrintAction.withdialog
            End Select
            mypdfprinter.PrinterSettingsInstance.OddOrEven() = mysettings.OOddOrEven(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.Scalehandling() = mysettings.OScaleHandling_Butt(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.PrintContent() = mysettings.OPrint_Waht_Butt(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.Papersize() = mysettings.OPapersize(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.BookletBinding() = mysettings.OBookletBinding(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.BookletDuplexMode() = mysettings.OBookletDuplexMode(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.BookletSubsetFrom() = mysettings.OBookletSubsetFrom(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.BookletSubsetTo() = mysettings.OBookletSubsetTo(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.BookletNuPRotate() = mysettings.OBookletNuPRotate(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.nUpNumPagesH() = mysettings.OnUpNumPagesH(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.nUpNumPagesV() = mysettings.OnUpNumPagesV(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.nUpPageBorder() = mysettings.OnUpPageBorder(buttonnumber)
            mypdfprinter.PrinterSettingsInstance.nUpPageOrder() = mysettings.OnUpPageOrder(buttonnumber)
            ' The margin object is read, edited and written back into both settings objects,
            ' always in millimetres.
            pageS = mypdfprinter.PrinterSettingsInstance.Margins
            pageS.Active = mysettings.P_Margins(buttonnumber).Active
            pageS.top = mysettings.P_Margins(buttonnumber).top
            pageS.left = mysettings.P_Margins(buttonnumber).left
            pageS.bottom = mysettings.P_Margins(buttonnumber).bottom
            pageS.right = mysettings.P_Margins(buttonnumber).right
            pageS.Unit = Settingsm.MarginUnits.MM
            mypdfprinter.PrinterSettingsInstance.Margins = pageS
            mypdfprinter.PDFViewerSettingsInstance.margins = pageS

            WatermarkA = mypdfprinter.PrinterSettingsInstance.WatermarkA
            WatermarkA.Text = mysettings.P_watermark(buttonnumber).Text
            ' Non-empty text gets a fixed style: black, size 36, 15 percent opacity, centred,
            ' rotated 45 degrees and shown on every page kind. Empty text hides the watermark on
            ' all pages.
            If WatermarkA.Text <> "" Then
                WatermarkA.FontColor = Color.Black
                WatermarkA.fontsize = 36
                WatermarkA.FontOpacity() = 0.15
                WatermarkA.PosY() = Settingsm.textposvert.center
                WatermarkA.PosX() = Settingsm.textposhor.center
                WatermarkA.Rotation() = 45
                WatermarkA.Visible_OnEvenPage = True
                WatermarkA.Visible_OnOddPage = True
                WatermarkA.Visible_OnFirstPage = True
                WatermarkA.Visible_OnLastPage = True
            Else
                WatermarkA.Visible_OnEvenPage = False
                WatermarkA.Visible_OnOddPage = False
                WatermarkA.Visible_OnFirstPage = False
                WatermarkA.Visible_OnLastPage = False
            End If
            mypdfprinter.PrinterSettingsInstance.WatermarkA = WatermarkA
            mypdfprinter.PDFViewerSettingsInstance.WatermarkA = WatermarkA

            ' The demo watermark uses a random colour, 30 percent opacity and the opposite
            ' rotation of -45 degrees. Outside demo mode it is cleared and hidden.
            If IsDemoVersion Then
                WatermarkB = mypdfprinter.PrinterSettingsInstance.WatermarkB
                WatermarkB.Text = "Print Buttons for Filemaker Demo"
                WatermarkB.FontColor = GetRandomColor()
                WatermarkB.fontsize = 36
                WatermarkB.FontOpacity = 0.3
                WatermarkB.PosY() = Settingsm.textposvert.center
                WatermarkB.PosX() = Settingsm.textposhor.center
                WatermarkB.Rotation() = -45
                WatermarkB.Visible_OnEvenPage = True
                WatermarkB.Visible_OnOddPage = True
                WatermarkB.Visible_OnFirstPage = True
                WatermarkB.Visible_OnLastPage = True
                mypdfprinter.PrinterSettingsInstance.WatermarkB = WatermarkB
                mypdfprinter.PDFViewerSettingsInstance.WatermarkB = WatermarkB
            Else
                WatermarkB = mypdfprinter.PrinterSettingsInstance.WatermarkB
                WatermarkB.Text = ""
                WatermarkB.Visible_OnEvenPage = False
                WatermarkB.Visible_OnOddPage = False
                WatermarkB.Visible_OnFirstPage = False
                WatermarkB.Visible_OnLastPage = False

                mypdfprinter.PrinterSettingsInstance.WatermarkB = WatermarkB
                mypdfprinter.PDFViewerSettingsInstance.WatermarkB = WatermarkB


            End If


        Catch ex As Exception
            mylog.AddLogData("GetPrinterSettings", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the printer settings to neutral values for a preview that is tied to no button. These
    ''' are the default printer, all pages, one copy, no margins, collation, duplex or booklet, and
    ''' no watermark A. WithDialog chooses between the dialog and silent actions. WatermarkB is
    ''' written only in demo mode; otherwise it keeps its earlier value.
    ''' </summary>
    Friend Sub GetPreviewPrinterSettings(ByVal WithDialog As Boolean)
        Dim PageS As Object
        Dim WatermarkA As Object
        Dim WatermarkB As Object
        Try

            mypdfprinter.PrinterSettingsInstance.Printername() = ""
            mypdfprinter.PrinterSettingsInstance.Binnum() = 0

            mypdfprinter.PrinterSettingsInstance.FromPage() = 0
            mypdfprinter.PrinterSettingsInstance.toPage() = -1
            mypdfprinter.PrinterSettingsInstance.PrintMonochrom() = False
            mypdfprinter.PrinterSettingsInstance.Sort() = pdfviewerenums.collate.SortOff
            mypdfprinter.PrinterSettingsInstance.PrintReverse() = False
            mypdfprinter.PrinterSettingsInstance.Copies = 1
            mypdfprinter.PrinterSettingsInstance.duplex() = Settingsm.duplexmode.notused
            mypdfprinter.PrinterSettingsInstance.PICKTRAYBYPDFSIZE() = True
            mypdfprinter.PrinterSettingsInstance.PRINTSCALING() = True
            mypdfprinter.PrinterSettingsInstance.RotateAndCenter() = True
            If WithDialog = True Then
                mypdfprinter.PrinterSettingsInstance.Action() = pdfviewerenums.PrintAction.withdialog
            Else
                mypdfprinter.PrinterSettingsInstance.Action() = pdfviewerenums.PrintAction.silent
            End If
            mypdfprinter.PrinterSettingsInstance.OddOrEven() = Settingsm.oddoreven.All
            mypdfprinter.PrinterSettingsInstance.Scalehandling() = Settingsm.scalehandling.fit
            mypdfprinter.PrinterSettingsInstance.PrintContent() = Settingsm.Printcontent.docAndComments
            mypdfprinter.PrinterSettingsInstance.Papersize() = ""
            mypdfprinter.PrinterSettingsInstance.BookletBinding() = Settingsm.BookletBinding.notused
            mypdfprinter.PrinterSettingsInstance.BookletDuplexMode() = Settingsm.BookletDuplexMode.notused

            pageS = mypdfprinter.PrinterSettingsInstance.Margins
            pageS.Active = False
            pageS.top = 0
            pageS.left = 0
            pageS.bottom = 0
            pageS.right = 0
            pageS.Unit = Settingsm.MarginUnits.MM
            mypdfprinter.PrinterSettingsInstance.Margins = pageS
            mypdfprinter.PDFViewerSettingsInstance.margins = pageS


            WatermarkA = mypdfprinter.PrinterSettingsInstance.WatermarkA
            WatermarkA.Text = ""
            WatermarkA.Visible_OnEvenPage = False
            WatermarkA.Visible_OnOddPage = False
            WatermarkA.Visible_OnFirstPage = False
            WatermarkA.Visible_OnLastPage = False
            mypdfprinter.PrinterSettingsInstance.WatermarkA = WatermarkA
            mypdfprinter.PDFViewerSettingsInstance.WatermarkA = WatermarkA

            If IsDemoVersion Then
                WatermarkB = mypdfprinter.PrinterSettingsInstance.WatermarkB
                WatermarkB.Text = "Print Buttons for Filemaker Demo"
                WatermarkB.FontColor = GetRandomColor()
                WatermarkB.fontsize = 36
                WatermarkB.FontOpacity = 0.3
                WatermarkB.PosY() = Settingsm.textposvert.center
                WatermarkB.PosX() = Settingsm.textposhor.center
                WatermarkB.Rotation() = -45
                WatermarkB.Visible_OnEvenPage = True
                WatermarkB.Visible_OnOddPage = True
                WatermarkB.Visible_OnFirstPage = True
                WatermarkB.Visible_OnLastPage = True
                mypdfprinter.PrinterSettingsInstance.WatermarkB = WatermarkB
                mypdfprinter.PDFViewerSettingsInstance.WatermarkB = WatermarkB
            End If
        Catch ex As Exception
            mylog.AddLogData("GetPrinterSettings", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each channel is drawn from 0 to 255, because Next excludes its upper bound. Alpha stays at
    ''' 255 with the three-argument FromArgb. A new Random is created on each call.
    ''' </summary>
    Public Function GetRandomColor() As Color
        Dim RandomClass As New Random()
        Return Color.FromArgb(RandomClass.Next(0, 256), RandomClass.Next(0, 256), RandomClass.Next(0, 256))
    End Function


    ''' <summary>
    ''' When a click on one of the window's visible buttons activates the window, the button under
    ''' the cursor is handled at once, so a single click both activates and triggers it.
    ''' clicktroughisactive is set to 1 and Timer1 is started; handlebutton then blocks the ordinary
    ''' Click event until the timer resets the flag. Item Tag values must be the numbers
    ''' handlebutton dispatches on.
    ''' </summary>
    Private Sub fprint_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If isinwork Then Exit Sub
        
        For Each aitem In ToolStrip1.Items ' im alten system kann nur durch klick 
            If (TypeOf aitem Is ToolStripButton) And (aitem.visible = True) Then
                If aitem.Bounds.Contains(PointToClient(Cursor.Position)) Then
                    isinwork = True
                    clicktroughisactive = 1
                    Timer1.Enabled = True
                    handlebutton(aitem.tag)
                    endme()
                    isinwork = False
                    Exit For
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Stores size and position as width#height#x#y, the format the constructor parses, for example
    ''' "400#120#100#50". Settings are saved only when this string differs from the stored one.
    ''' </summary>
    Private Sub fprint_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim ss As String
            ss = Me.Width.ToString ' save windowsize and position
            ss = ss + "#" + Me.Height.ToString
            ss = ss + "#" + Me.Location.X.ToString
            ss = ss + "#" + Me.Location.Y.ToString
            If My.Settings.printwinrestore.ToLower <> ss.ToLower Then
                My.Settings.printwinrestore = ss
                My.Settings.Save()
            End If
        Catch ex As Exception
            mylog.AddLogData("fprint_FormClosing", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps toolbar images at 20 by 20 pixels. The buttons stack vertically when the window is
    ''' narrower than 200 pixels and flow otherwise; errors are ignored.
    ''' </summary>
    Private Sub fprint_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Dim xsize As System.Drawing.Size = Me.ToolStrip1.ImageScalingSize
            xsize.Height = 20
            xsize.Width = 20
            Me.ToolStrip1.ImageScalingSize = xsize

            If Me.Size.Width < 200 Then
                Me.ToolStrip1.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            Else
                Me.ToolStrip1.LayoutStyle = ToolStripLayoutStyle.Flow
            End If
        Catch ex As Exception
            ' neverminde
        End Try


    End Sub

    ''' <summary>
    ''' One-shot tick that ends the click-through period started in fprint_Activated, so later
    ''' clicks reach handlebutton again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        clicktroughisactive = 0
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Captions of the fixed buttons come from the language table; the configurable buttons get
    ''' theirs in doSetButtons.
    ''' </summary>
    Private Sub fprint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ToolStripButton3.Text = language.Getlangtext(143)
        ToolStripButton2.Text = language.Getlangtext(110)
        ToolStripButton6.Text = language.Getlangtext(710)
    End Sub

    ''' <summary>
    ''' Escape takes the cancel path, including its isinwork check.
    ''' </summary>
    Private Sub fprint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then endprintwin()
    End Sub
End Class
