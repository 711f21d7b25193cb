Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
''' <summary>
''' Einstellungen der Druckbuttons: every per-button setting that fprint and print.vb read, the
''' UI language and the licence text. Changes go to a copy; OK makes it mysettings and saves
''' it, Abbrechen drops it.
''' </summary>
Public Class fOptionb
    ''' <summary>
    ''' Filled in Load by serializing mysettings to memory and deserializing it, so every control
    ''' reads and writes this separate copy. If the copy throws, edit stays Nothing and the Catch in
    ''' Load skips all the list filling that follows.
    ''' </summary>
    Private edit As Settingsm
    ''' <summary>
    ''' Number of the button now shown in the controls, from 1 to MaxPrintButtons. It is 0 until the
    ''' first selection, so nothing is stored before any button has been shown.
    ''' </summary>
    Private current As Integer = 0

    Private Sub fOptionb_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim copy As New MemoryStream
            Dim formatter As New BinaryFormatter
            formatter.Serialize(copy, mysettings)
            ' Without rewinding the stream, Deserialize would start reading at the end of the data
            ' just written.
            copy.Position = 0
            edit = CType(formatter.Deserialize(copy), Settingsm)

            cboLanguage.Items.AddRange(New Object() {"English", "Deutsch"})
            ' storebutton casts each SelectedIndex straight to its enum, and showbutton assigns
            ' the enum back as the index. The item order in these lists must therefore follow the
            ' numeric values of each enum.
            cboAction.Items.AddRange(New Object() {"Nicht festgelegt", "Druckdialog", "Direktdruck", "Vorschau, still drucken", "Vorschau, mit Dialog drucken"})
            cboDuplex.Items.AddRange(New Object() {"--", "Lange Kante", "Kurze Kante", "Einseitig"})
            cboColor.Items.AddRange(New Object() {"--", "Monochrom", "Farbe"})
            cboOddEven.Items.AddRange(New Object() {"Alle", "Ungerade Seiten", "Gerade Seiten"})
            cboContent.Items.AddRange(New Object() {"Dokument", "Dokument und Markierungen", "Dokument und Stempel"})
            cboScale.Items.AddRange(New Object() {"Keine", "In Druckbereich anpassen", "Auf Druckbereich verkleinern", "Mehrere Seiten pro Blatt", "Broschürendruck"})
            cboBookletBinding.Items.AddRange(New Object() {"Links", "Rechts", "Links (groß)", "Rechts (groß)"})
            cboBookletDuplex.Items.AddRange(New Object() {"Beide Seiten", "Nur Vorderseite", "Nur Rückseite"})
            cboNupOrder.Items.AddRange(New Object() {"Horizontal", "Horizontal-seitenverkehrt", "Vertikal", "Vertikal-seitenverkehrt"})
            ' A blank printer leaves the button inactive.
            cboPrinter.Items.Add("")
            For Each printer As String In PrinterSettings.InstalledPrinters
                cboPrinter.Items.Add(printer)
            Next
            ' List index 0 stands for button 1. Button 0, which the settings arrays also hold, is
            ' never offered here.
            For i As Integer = 1 To print.MaxPrintButtons
                cboButton.Items.Add(i)
            Next
            ' The language enum value is used directly as the list index, so English and Deutsch
            ' must stay in the enum's order.
            cboLanguage.SelectedIndex = edit.mygeneralsett.UILanguage
            lblLicence.Text = registrier.licenceinfo
            ' This assignment raises cboButton_SelectedIndexChanged, which shows button 1. Because
            ' current is still 0, nothing is stored first.
            cboButton.SelectedIndex = 0
        Catch ex As Exception
            mylog.AddLogData("fOptionb_Load", ex.Message, True)
        End Try
    End Sub

    Private Sub cboButton_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboButton.SelectedIndexChanged
        ' Saves the edits of the button being left before loading the next one. For example, going
        ' from button 2 to list index 4 stores button 2, sets current to 5 and shows button 5.
        If current > 0 Then storebutton(current)
        current = cboButton.SelectedIndex + 1
        showbutton(current)
    End Sub

    ''' <summary>
    ''' Lists the printer's trays by their PaperSources names, as fprintdialog lists them.
    ''' </summary>
    Private Sub cboPrinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrinter.SelectedIndexChanged
        Try
            cboTray.Items.Clear()
            cboTray.Items.Add("")
            ' A blank printer gets only the blank tray entry.
            If CStr(cboPrinter.SelectedItem) = "" Then Exit Sub
            Dim printerdoc As New PrintDocument
            printerdoc.PrinterSettings.PrinterName = CStr(cboPrinter.SelectedItem)
            ' The tray names saved in FPTrayNum_Butt are these SourceName strings.
            For Each papersrc As PaperSource In printerdoc.PrinterSettings.PaperSources
                cboTray.Items.Add(papersrc.SourceName)
            Next
        Catch ex As Exception
            mylog.AddLogData("fOptionb_ListTrays", ex.Message, True)
        End Try
    End Sub

    Private Sub showbutton(ByVal i As Integer)
        Try
            ' A stored printer that is not installed stays in the list, so it is not lost.
            If Not cboPrinter.Items.Contains(edit.PName_Butt(i)) Then cboPrinter.Items.Add(edit.PName_Butt(i))
            cboPrinter.SelectedItem = edit.PName_Butt(i)
            If Not cboTray.Items.Contains(edit.FPTrayNum_Butt(i)) Then cboTray.Items.Add(edit.FPTrayNum_Butt(i))
            cboTray.SelectedItem = edit.FPTrayNum_Butt(i)
            cboAction.SelectedIndex = edit.PAction(i)
            cboDuplex.SelectedIndex = edit.PDuplex(i)
            nudNext.Value = edit.PNextButt(i)
            nudIcon.Value = edit.ButtonIconIndex(i)
            txtCaption.Text = edit.OCaption_Butt(i)
            txtTooltip.Text = edit.Otoolt_Butt(i)
            chkVisible.Checked = edit.OVisible_Butt(i)
            ' Copies are stored as text. Val gives 0 for text that is not a number, and the result
            ' is clamped to 1 to 999, so "" shows 1 and "2500" shows 999.
            nudCopies.Value = Math.Max(1, Math.Min(999, CInt(Val(edit.OCopies_Butt(i)))))
            txtFrom.Text = edit.OPagesvon_Butt(i)
            txtTo.Text = edit.OPagesbis_Butt(i)
            chkSort.Checked = edit.Osorting_Butt(i)
            chkReverse.Checked = edit.OReverse_Butt(i)
            cboColor.SelectedIndex = edit.ONoColorPrint_Butt(i)
            cboOddEven.SelectedIndex = edit.OOddOrEven(i)
            txtPapersize.Text = edit.OPapersize(i)
            cboContent.SelectedIndex = edit.OPrint_Waht_Butt(i)
            cboScale.SelectedIndex = edit.OScaleHandling_Butt(i)
            chkRotateCenter.Checked = edit.ORotateAndCenter_Butt(i)
            chkPickTray.Checked = edit.OPICKTRAYBYPDFSIZE_Butt(i)
            chkPrintScaling.Checked = edit.OPRINTSCALING_Butt(i)
            cboBookletBinding.SelectedIndex = edit.OBookletBinding(i)
            cboBookletDuplex.SelectedIndex = edit.OBookletDuplexMode(i)
            ' A value outside a NumericUpDown's range throws here. The Catch logs it, and the
            ' controls below keep the values of the button shown before.
            nudBookletFrom.Value = edit.OBookletSubsetFrom(i)
            nudBookletTo.Value = edit.OBookletSubsetTo(i)
            chkBookletRotate.Checked = edit.OBookletNuPRotate(i)
            ' N-up page counts below 1 are shown as 1.
            nudNupH.Value = Math.Max(1, edit.OnUpNumPagesH(i))
            nudNupV.Value = Math.Max(1, edit.OnUpNumPagesV(i))
            cboNupOrder.SelectedIndex = edit.OnUpPageOrder(i)
            chkNupBorder.Checked = edit.OnUpPageBorder(i)
            chkMargin.Checked = edit.P_Margins(i).Active
            nudLeft.Value = edit.P_Margins(i).left
            nudRight.Value = edit.P_Margins(i).right
            nudTop.Value = edit.P_Margins(i).top
            nudBottom.Value = edit.P_Margins(i).bottom
            txtWatermark.Text = edit.P_watermark(i).Text
        Catch ex As Exception
            mylog.AddLogData("fOptionb_ShowButton", ex.Message, True)
        End Try
    End Sub

    Private Sub storebutton(ByVal i As Integer)
        ' This method has no Try of its own. When it is called from cmdOK_Click, that method's
        ' Catch logs any failure.
        edit.PName_Butt(i) = CStr(cboPrinter.SelectedItem)
        ' No selected tray gives Nothing, which is stored as "".
        edit.FPTrayNum_Butt(i) = If(CStr(cboTray.SelectedItem), "")
        edit.PAction(i) = CType(cboAction.SelectedIndex, Settingsm.printaktion)
        edit.PDuplex(i) = CType(cboDuplex.SelectedIndex, Settingsm.duplexmode)
        edit.PNextButt(i) = CInt(nudNext.Value)
        edit.ButtonIconIndex(i) = CShort(nudIcon.Value)
        edit.OCaption_Butt(i) = txtCaption.Text
        edit.Otoolt_Butt(i) = txtTooltip.Text
        edit.OVisible_Butt(i) = chkVisible.Checked
        ' The decimal count is turned back into text, so 3 becomes "3".
        edit.OCopies_Butt(i) = nudCopies.Value.ToString
        edit.OPagesvon_Butt(i) = txtFrom.Text
        edit.OPagesbis_Butt(i) = txtTo.Text
        edit.Osorting_Butt(i) = chkSort.Checked
        edit.OReverse_Butt(i) = chkReverse.Checked
        edit.ONoColorPrint_Butt(i) = CType(cboColor.SelectedIndex, Settingsm.colormode)
        edit.OOddOrEven(i) = CType(cboOddEven.SelectedIndex, Settingsm.oddoreven)
        edit.OPapersize(i) = txtPapersize.Text
        edit.OPrint_Waht_Butt(i) = CType(cboContent.SelectedIndex, Settingsm.Printcontent)
        edit.OScaleHandling_Butt(i) = CType(cboScale.SelectedIndex, Settingsm.scalehandling)
        edit.ORotateAndCenter_Butt(i) = chkRotateCenter.Checked
        edit.OPICKTRAYBYPDFSIZE_Butt(i) = chkPickTray.Checked
        edit.OPRINTSCALING_Butt(i) = chkPrintScaling.Checked
        edit.OBookletBinding(i) = CType(cboBookletBinding.SelectedIndex, Settingsm.BookletBinding)
        edit.OBookletDuplexMode(i) = CType(cboBookletDuplex.SelectedIndex, Settingsm.BookletDuplexMode)
        edit.OBookletSubsetFrom(i) = CInt(nudBookletFrom.Value)
        edit.OBookletSubsetTo(i) = CInt(nudBookletTo.Value)
        edit.OBookletNuPRotate(i) = chkBookletRotate.Checked
        edit.OnUpNumPagesH(i) = CInt(nudNupH.Value)
        edit.OnUpNumPagesV(i) = CInt(nudNupV.Value)
        edit.OnUpPageOrder(i) = CType(cboNupOrder.SelectedIndex, Settingsm.nUpPageOrder)
        edit.OnUpPageBorder(i) = chkNupBorder.Checked
        edit.P_Margins(i).Active = chkMargin.Checked
        edit.P_Margins(i).left = CInt(nudLeft.Value)
        edit.P_Margins(i).right = CInt(nudRight.Value)
        edit.P_Margins(i).top = CInt(nudTop.Value)
        edit.P_Margins(i).bottom = CInt(nudBottom.Value)
        edit.P_watermark(i).Text = txtWatermark.Text
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' Edits reach edit only when the shown button changes, so the button on screen must be
            ' stored before saving.
            storebutton(current)
            edit.mygeneralsett.UILanguage = CType(cboLanguage.SelectedIndex, Settingsm.languages)
            ' From this point the copy is the settings that the rest of the program reads, and
            ' savesettings writes them out.
            mysettings = edit
            print.savesettings()
        Catch ex As Exception
            mylog.AddLogData("fOptionb_OK", ex.Message, True)
        End Try
        ' Set after the Catch, so the dialog returns OK even when storing or saving failed and was
        ' only logged.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
        ' The copy is dropped and mysettings keeps the state it had when the dialog opened.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
