Imports PDFPrintButtons

''' <summary>
''' Drives the plug-in's fOptionb settings dialog through PDFPrintSettings and checks the in-memory
''' settings, the saved XML file and what later prints do with them.
''' </summary>
Public Class SettingsDialogTests
    Private Shared Sub Choose(ByVal d As fOptionb, ByVal button As Integer, ByVal printer As String, ByVal tray As Integer)
        ' The button is selected first because the dialog's other fields then edit that button.
        d.cboButton.SelectedIndex = button - 1
        d.cboPrinter.SelectedItem = printer
        d.cboTray.SelectedIndex = tray
        d.txtCaption.Text = "Knopf " & button
        d.chkVisible.Checked = True
    End Sub

    <Fact>
    Public Sub OK_StoresTheButtonsAndTheyPrint()
        FreshSettings()
        Dim file As String = serialize.mysettings.loadavepathb
        WhenShown(Of fOptionb)(Sub(d)
                                   Choose(d, 1, "StubColor", 2)
                                   ' Tray index 2 is shown to the user as "Fach 2".
                                   Assert.Equal("Fach 2", d.cboTray.Text)
                                   d.cboDuplex.SelectedIndex = 1
                                   d.nudCopies.Value = 2
                                   d.txtFrom.Text = "1"
                                   d.txtTo.Text = "2"
                                   d.txtWatermark.Text = "Entwurf"
                                   d.nudNext.Value = 2
                                   Choose(d, 2, "StubMono", 1)
                                   ' Button 3 gets no printer, so the toolbar below lists only
                                   ' Knopf 1 and Knopf 2.
                                   Choose(d, 3, "", 0)
                                   d.cmdOK.PerformClick()
                               End Sub)
        Assert.Equal(0, CallFm("PDFPrintSettings", "1"))
        Check()
        Dim saved As String = IO.File.ReadAllText(file)
        Assert.Contains("<string>StubColor</string>", saved)
        Assert.Contains("<string>Fach 2</string>", saved)
        Assert.Contains("<Text>Entwurf</Text>", saved)
        ' Duplex index 1 is saved as long-edge flipping.
        Assert.Contains("<duplexmode>DUPLEXFLIPLONGEDGE</duplexmode>", saved)
        Assert.Equal("StubMono", serialize.mysettings.PName_Butt(2))
        Assert.Equal(2, serialize.mysettings.PNextButt(1))

        Dim shown As String = ""
        WhenShown(Of fprint)(Sub(f)
                                 For Each item As ToolStripItem In f.ToolStrip1.Items
                                     If item.Visible Then shown &= item.Text & ";"
                                 Next
                                 f.ToolStripButton6.PerformClick()
                             End Sub)
        Assert.Equal(0, CallFm("PDFPrint", TestPdf(), "1"))
        Assert.Equal("Vorschau;Knopf 1;Knopf 2;Einstellungen;Abbrechen;", shown)

        ' Resets StubColor so the next two prints show which options they leave as defaults.
        Run("lpoptions", "-p StubColor -o Duplex=None -o InputSlot=Upper")
        Assert.Equal(1, CallFm("PDFPrintOut", TestPdf(), "1", "1"))
        ' Button 1's nudNext of 2 made the print chain on to button 2, whose stamp is StubMono's,
        ' and StubColor's defaults stay unchanged.
        Assert.Contains("Messg('StubMono',0,0,'0',1,", Qdf(Stamped))
        Assert.Contains("*None", Run("lpoptions", "-p StubColor -l"))
        serialize.mysettings.PNextButt(1) = 0
        Assert.Equal(1, CallFm("PDFPrintOut", TestPdf(), "1", "1"))
        Dim defaults As String = Run("lpoptions", "-p StubColor -l")
        ' With the chain cleared, button 1 prints alone and leaves its duplex and tray (Lower) as
        ' StubColor's defaults.
        Assert.Contains("*DuplexNoTumble", defaults)
        Assert.Contains("*Lower", defaults)
    End Sub

    <Fact>
    Public Sub Abbrechen_LeavesTheSettingsAndTheFile()
        Dim s As Settingsm = FreshSettings()
        SetButton(s, 1, "StubColor", "Eins")
        print.savesettings()
        Dim file As String = s.loadavepathb
        Dim before As String = IO.File.ReadAllText(file)
        WhenShown(Of fOptionb)(Sub(d)
                                   ' The registration string passed in is rejected, and the
                                   ' dialog's licence label says so.
                                   Assert.Contains("Fehlerhafter Lizenzschlüssel", d.lblLicence.Text)
                                   Choose(d, 1, "StubMono", 1)
                                   d.cmdAbort.PerformClick()
                               End Sub)
        CallFm("PDFPrintSettings", "33505271999 X Y")
        Check()
        ' Abbrechen keeps the very same settings object, its printer and the saved file byte for
        ' byte.
        Assert.Same(s, serialize.mysettings)
        Assert.Equal("StubColor", s.PName_Butt(1))
        Assert.Equal(before, IO.File.ReadAllText(file))
    End Sub

    ''' <summary>
    ''' Switching between buttons reloads each button's own fields; picking a new printer for button
    ''' 2 must not carry over button 1's tray or next button.
    ''' </summary>
    <Fact>
    Public Sub NewPrinterWithoutTray_KeepsTheButtonsOwnValues()
        Dim s As Settingsm = FreshSettings()
        SetButton(s, 1, "StubColor", "Rechnung")
        s.FPTrayNum_Butt(1) = "Fach 2"
        s.PNextButt(1) = 2
        SetButton(s, 2, "StubMono", "Kopie")
        WhenShown(Of fOptionb)(Sub(d)
                                   d.cboButton.SelectedIndex = 1
                                   d.cboPrinter.SelectedItem = "StubColor"
                                   d.cboButton.SelectedIndex = 0
                                   ' Going to button 1 and back shows button 2's caption again,
                                   ' not button 1's.
                                   d.cboButton.SelectedIndex = 1
                                   Assert.Equal("Kopie", d.txtCaption.Text)
                                   d.cmdOK.PerformClick()
                               End Sub)
        CallFm("PDFPrintSettings", "1")
        Check()
        Assert.Equal("StubColor", serialize.mysettings.PName_Butt(2))
        Assert.Equal("", serialize.mysettings.FPTrayNum_Butt(2))
        ' Button 2 ends with StubColor but an empty tray and no next button, not button 1's "Fach
        ' 2" and 2.
        Assert.Equal(0, serialize.mysettings.PNextButt(2))
    End Sub
End Class
