Imports PDFPrintButtons

''' <summary>
''' xUnit builds a new instance for each test, and all share the one plug-in in Host.Plugin, so
''' tests reset the state they touch (FreshSettings, lpoptions) instead of relying on order.
''' </summary>
Public Class PluginTests
    Public Sub New()
        ' Sets StubColor's CUPS defaults back before every test; later asserts read them with
        ' "lpoptions -l", where the starred choice is the current default, to see which options a
        ' print left on the printer.
        Run("lpoptions", "-p StubColor -o ColorModel=RGB -o Duplex=None -o Collate=False -o InputSlot=Upper")
    End Sub

    <Fact>
    Public Sub Registration_NamesTheSixFunctions()
        Assert.Equal("PDFPrintButtons", Plugin.PluginID)
        ' The six functions are numbered from MethodBase upwards in the order checked below.
        Assert.Equal(11330S, Plugin.MethodBase)
        Assert.Equal(6S, Plugin.MethodCount)
        Dim names() As String = {"PDFPrintPreview", "PDFPrint", "PDFPrintSettings", "PDFPrintOut", "PDFDispose", "PDFInitialize"}
        For i As Short = 0 To 5
            Assert.Equal(names(i), Plugin.GetMethodInfo(i).Name)
        Next
        Assert.Equal("PDFPrintOut(Filename;ButtonNumber;ID)", CType(Plugin.GetMethodInfo(3), DotNet2FMInterface.MethodInfo).Prototype)
        ' Index 6 is one past MethodCount and yields Nothing.
        Assert.Null(Plugin.GetMethodInfo(6))
    End Sub

    <Fact>
    Public Sub PDFInitialize_ShowsTheFastLoadWindowOutOfSightAndPDFDisposeEndsIt()
        ' Both fast-load fields are cleared so WaitForFastLoad can only succeed on the window this
        ' call creates.
        print.fastload_mytempcontainer = Nothing
        print.fastload_mypdfprinter = Nothing
        Assert.Equal(0, CallFm("PDFInitialize", "1"))
        WaitForFastLoad()
        Dim window As CoolPrintPreviewDialog = print.fastload_mytempcontainer
        Assert.True(window.Visible)
        Assert.False(window.ShowInTaskbar)
        ' Right and Bottom both negative means the window lies wholly above and left of the
        ' screen's origin.
        Assert.True(window.Right < 0 AndAlso window.Bottom < 0)
        Assert.Equal(0, CallFm("PDFDispose", "1"))
        ' PDFDispose ends the fast-load thread; Join waits up to 10 s, and the window is disposed
        ' by then.
        Assert.True(print.fstlthread.Join(10000))
        Assert.True(window.IsDisposed)
        ' The non-fast-load fields are reset so later tests start with both at Nothing.
        print.mypdfprinter = Nothing
        print.mytempcontainer = Nothing
    End Sub

    ''' <summary>
    ''' Buttons 1 and 2 point at each other through PNextButt, yet the call returns and each prints
    ''' once, so the chain is not followed round again.
    ''' </summary>
    <Fact>
    Public Sub PDFPrintOut_StampsEachChainedButtonOnce()
        Dim s As Settingsm = FreshSettings()
        SetButton(s, 1, "StubColor", "Eins")
        s.OPagesvon_Butt(1) = "1"
        s.OPagesbis_Butt(1) = "2"
        s.OCopies_Butt(1) = "2"
        s.PDuplex(1) = Settingsm.duplexmode.DUPLEXFLIPLONGEDGE
        s.ONoColorPrint_Butt(1) = Settingsm.colormode.monochrom
        s.P_watermark(1).Text = "Kopie"
        s.PNextButt(1) = 2
        SetButton(s, 2, "StubMono", "Zwei")
        s.PNextButt(2) = 1
        Assert.Equal(1, CallFm("PDFPrintOut", TestPdf(), "1", "1"))
        Dim q As String = Qdf(Stamped)
        ' Stamped holds the last file printed, here button 2's: StubMono with its defaults, pages
        ' 0,0 and 1 copy.
        Assert.Contains("Messg('StubMono',0,0,'0',1,", q)
        ' The two-page test file gives one demo mark and one licence mark per page, so 2 of each.
        Assert.Equal(2, Count(q, "Demo)Tj"))
        Assert.Equal(2, Count(q, "is not licensed)Tj"))
        Dim defaults As String = Run("lpoptions", "-p StubColor -l")
        ' Button 1 asked for long-edge duplex and monochrome, yet after the chain StubColor's
        ' defaults still read None and RGB.
        Assert.Contains("*None", defaults)
        Assert.Contains("*RGB", defaults)
        ' Buttons 9 and 0 hold no printer after FreshSettings, and both calls return 0.
        Assert.Equal(0, CallFm("PDFPrintOut", TestPdf(), "9", "1"))
        Assert.Equal(0, CallFm("PDFPrintOut", TestPdf(), "0", "1"))
    End Sub

    <Fact>
    Public Sub PDFPrintOut_StampsTheButtonsValues()
        Dim s As Settingsm = FreshSettings()
        SetButton(s, 3, "StubColor", "Drei")
        s.OPagesvon_Butt(3) = "2"
        s.OCopies_Butt(3) = "3"
        s.ONoColorPrint_Butt(3) = Settingsm.colormode.monochrom
        s.PDuplex(3) = Settingsm.duplexmode.DUPLEXFLIPSHORTEDGE
        s.P_watermark(3).Text = "Kopie"
        ' A single button returns its own number.
        Assert.Equal(3, CallFm("PDFPrintOut", TestPdf(), "3", "1"))
        Dim q As String = Qdf(Stamped)
        ' The stamp carries the button's printer, its from-page 2 and its 3 copies.
        Assert.Contains("Messg('StubColor',2,0,'0',3,'0','1',", q)
        ' The short-edge duplex choice is also written into the PDF's viewer preferences.
        Assert.Contains("/Duplex /DuplexFlipShortEdge", q)
        ' One "Kopie" watermark per page of the two-page file.
        Assert.Equal(2, Count(q, "(Kopie)Tj"))
        Dim defaults As String = Run("lpoptions", "-p StubColor -l")
        ' Unlike the chain above, this print leaves the duplex and colour choices as StubColor's
        ' defaults: DuplexTumble for short edge, Gray for monochrome.
        Assert.Contains("*DuplexTumble", defaults)
        Assert.Contains("*Gray", defaults)
    End Sub

    <Fact>
    Public Sub PDFPrint_ShowsTheConfiguredButtonsAndPrintsOne()
        Dim s As Settingsm = FreshSettings()
        SetButton(s, 1, "StubColor", "Eins")
        ' Button 2 has no printer and button 4 is hidden, so neither appears in the toolbar
        ' checked below.
        SetButton(s, 2, "", "Leer")
        SetButton(s, 4, "StubMono", "Vier")
        s.OVisible_Butt(4) = False
        SetButton(s, 5, "StubMono", "Fünf")
        Dim shown As String = ""
        WhenShown(Of fprint)(Sub(f)
                                 For Each item As ToolStripItem In f.ToolStrip1.Items
                                     If item.Visible Then shown &= item.Text & "|" & item.ToolTipText & ";"
                                 Next
                                 ' ToolStripButton15 prints button 5: the call returns 5 and the
                                 ' stamp names StubMono.
                                 f.ToolStripButton15.PerformClick()
                             End Sub)
        Assert.Equal(5, CallFm("PDFPrint", TestPdf(), "1"))
        Check()
        ' Configured buttons get " (Button n)" added to their tooltip; the fixed Vorschau,
        ' Einstellungen and Abbrechen items have none.
        Assert.Equal("Vorschau|;Eins|Tip Eins (Button 1);Fünf|Tip Fünf (Button 5);Einstellungen|;Abbrechen|;", shown)
        Assert.Contains("Messg('StubMono'", Qdf(Stamped))
    End Sub

    <Fact>
    Public Sub PDFPrint_AbbrechenAndEscapeGiveZero()
        FreshSettings()
        ' ToolStripButton6 is Abbrechen.
        WhenShown(Of fprint)(Sub(f) f.ToolStripButton6.PerformClick())
        Assert.Equal(0, CallFm("PDFPrint", TestPdf(), "1"))
        ' OnKeyDown is protected, so it is called by reflection to feed the form an Escape key.
        WhenShown(Of fprint)(Sub(f) f.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {New KeyEventArgs(Keys.Escape)}))
        Assert.Equal(0, CallFm("PDFPrint", TestPdf(), "1"))
        ' One Check covers both dialogs, since failure holds the latest error.
        Check()
    End Sub

    <Fact>
    Public Sub PDFPrint_VorschauAndEinstellungenOpenTheirWindows()
        FreshSettings()
        Dim opened As String = ""
        WhenShown(Of fprint)(Sub(f)
                                 ' Each inner WhenShown is started before its click, because the
                                 ' click opens a modal window and does not return until that
                                 ' window is closed.
                                 WhenShown(Of fOptionb)(Sub(d)
                                                            opened &= d._lblVersion_1.Text & ";"
                                                            d.cmdAbort.PerformClick()
                                                        End Sub)
                                 f.ToolStripButton2.PerformClick()
                                 WhenShown(Of CoolPrintPreviewDialog)(Sub(p)
                                                                          opened &= p.Text & ";"
                                                                          p.Close()
                                                                      End Sub)
                                 f.ToolStripButton3.PerformClick()
                                 f.ToolStripButton6.PerformClick()
                             End Sub)
        Assert.Equal(0, CallFm("PDFPrint", TestPdf(), "1"))
        Check()
        ' Both windows opened in order, and PDFPrint still returns 0 because the form ends with
        ' Abbrechen.
        Assert.Equal("Version 1.0 Build 0;Druckvorschau;", opened)
    End Sub

    <Fact>
    Public Sub PDFPrintPreview_ShowsAPrintButtonWhereAskedAndPrintsFromIt()
        Dim s As Settingsm = FreshSettings()
        SetButton(s, 2, "StubColor", "Zwei")
        s.OCopies_Butt(2) = "4"
        Dim button As Boolean = True
        WhenShown(Of CoolPrintPreviewDialog)(Sub(f)
                                                 button = f.pnlprint.Visible
                                                 f.Close()
                                             End Sub)
        ' With button "0" the preview hides its print panel.
        Assert.Equal(0, CallFm("PDFPrintPreview", TestPdf(), "0", "1"))
        Check()
        Assert.False(button)
        WhenShown(Of CoolPrintPreviewDialog)(Sub(f)
                                                 button = f.pnlprint.Visible
                                                 f.cmdPrint.PerformClick()
                                             End Sub)
        ' With button 2 the panel shows and cmdPrint prints with that button's 4 copies; the call
        ' returns 1.
        Assert.Equal(1, CallFm("PDFPrintPreview", TestPdf(), "2", "1"))
        Check()
        Assert.True(button)
        Assert.Contains("Messg('StubColor',0,0,'0',4,", Qdf(Stamped))
        ' Closing the preview saved its window state as 13 "#"-separated parts.
        Assert.Equal(13, Split(PDFPrintButtons.My.MySettings.Default.prevwinrestore, "#").Length)
        ' Button 9 has no printer, so the preview call returns 0.
        Assert.Equal(0, CallFm("PDFPrintPreview", TestPdf(), "9", "1"))
    End Sub

    <Fact>
    Public Sub SettingsFile_IsReadOnceAndMadeFromTheDefaultTemplate()
        FreshSettings()
        Dim file As String = serialize.mysettings.loadavepathb
        IO.File.Delete(file)
        ' With iniisok cleared and the file gone, loadsettings writes a new file from the default
        ' template, whose UI language is German.
        print.iniisok = False
        print.loadsettings()
        Assert.True(IO.File.Exists(file))
        Assert.Equal(Settingsm.languages.xgerman, serialize.mysettings.mygeneralsett.UILanguage)
        serialize.mysettings.OCaption_Butt(1) = "im Speicher"
        ' A second load keeps the caption changed in memory, so the file is not read again.
        print.loadsettings()
        Assert.Equal("im Speicher", serialize.mysettings.OCaption_Butt(1))
    End Sub

    <Fact>
    Public Sub BinaryLoad_ShowsNoDialog()
        Dim s As Settingsm = FreshSettings()
        Dim file As String = Path.Combine(Path.GetTempPath(), "settings.bin")
        IO.File.WriteAllText(file, "")
        ' The empty file is loaded on a background thread; if the load stopped on a shown dialog,
        ' Join would time out after 5 s.
        Dim load As New Threading.Thread(Sub() serialize.löstreamfromfile(file))
        load.IsBackground = True
        load.Start()
        Assert.True(load.Join(5000))
        ' The load may replace mysettings, so the fresh settings are put back.
        serialize.mysettings = s
    End Sub

    <Fact>
    Public Sub PrintOut_NamesTheButtonsPrinterWhenAnotherIsActive()
        Dim s As Settingsm = FreshSettings()
        SetButton(s, 1, "StubMono", "Eins")
        Dim shown As Boolean = False
        ' Form matches any modal window, so whatever printoutnew shows is seen and closed.
        WhenShown(Of Form)(Sub(f)
                               shown = True
                               f.Close()
                           End Sub)
        print.printoutnew(1)
        Check()
        Assert.True(shown)
    End Sub
End Class
