Imports SELVINIA

''' <summary>
''' Drives the SELVINIA print dialog, fprintdialog, through GetSettingsFromDialog, which returns
''' True on OK and writes the choices into the PDFPrinterSettings passed in.
''' </summary>
Public Class DialogTests
    ''' <summary>
    ''' xUnit makes a new instance per test, so each test gets its own shown viewer.
    ''' </summary>
    Private ReadOnly viewer As PDFViewer = ShowViewer()
    ''' <summary>
    ''' The preview file the dialog restamps when its layout changes.
    ''' </summary>
    Private ReadOnly preview As String = Path.Combine(Tmp, "pdfvpriprevjr.pdf")

    ''' <summary>
    ''' Pumps the message loop for ms milliseconds, so the dialog's own events run while a test
    ''' waits inside a timer tick.
    ''' </summary>
    Private Shared Sub Settle(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub OK_WritesTheChoicesBackAndAMarginChangeStampsThePreview()
        Dim ps As New PDFViewer.PDFPrinterSettings With {.Copies = 1}
        ' WhenIdle's timer fires inside the modal loop the dialog runs, so its body drives the
        ' open dialog.
        WhenIdle(Sub()
                     Dim d As fprintdialog = CType(OpenDialog(), fprintdialog)
                     d.TextBox1.Text = "2-3"
                     d.NudCopies.Value = 3
                     d.chksorta.Checked = True
                     ' The enum value serves as the list index, so the list is in enum order.
                     d.cboscalehandl.SelectedIndex = PDFViewer.scalehandling.NUp
                     d.nudnuphor.Value = 2
                     d.nudnupvert.Value = 3
                     ' Index 2 of the order list is read back below as Vertical.
                     d.cbonupanord.SelectedIndex = 2
                     d.chkmarginon.Checked = True
                     d.NUpleft.Value = 10
                     Settle(1500)
                     ' The left margin of 10 shifts the content by 10 and narrows the 595-wide A4
                     ' page to 585, a scale of 585/595 = 0.98319.
                     Assert.Contains("0.98319 0 0 1 10 0 cm", Qdf(preview))
                     d.cmdOK.PerformClick()
                 End Sub)
        Assert.True(viewer.GetSettingsFromDialog(MakePdf("dialog.pdf", 3), ps))
        Assert.Equal(2, ps.FromPage)
        Assert.Equal(3, ps.ToPage)
        Assert.Equal(3, ps.Copies)
        Assert.Equal(PDFViewer.collate.SortON, ps.Sort)
        Assert.Equal(PDFViewer.scalehandling.NUp, ps.Scalehandling)
        Assert.Equal(2, ps.nUpNumPagesH)
        Assert.Equal(3, ps.nUpNumPagesV)
        Assert.Equal(PDFViewer.nUpPageOrder.Vertical, ps.nUpPageOrder)
        Assert.True(ps.Margins.Active)
        Assert.Equal(10, ps.Margins.left)
    End Sub

    <Fact>
    Public Sub Abbrechen_LeavesTheSettings()
        Dim ps As New PDFViewer.PDFPrinterSettings With {.Copies = 2, .FromPage = 1, .ToPage = 1}
        WhenIdle(Sub()
                     Dim d As fprintdialog = CType(OpenDialog(), fprintdialog)
                     ' The dialog starts from the Copies value passed in.
                     Assert.Equal(2D, d.NudCopies.Value)
                     d.NudCopies.Value = 5
                     d.TextBox1.Text = "4-5"
                     d.cmdAbort.PerformClick()
                 End Sub)
        Assert.False(viewer.GetSettingsFromDialog(MakePdf("dialog.pdf", 3), ps))
        Assert.Equal(2, ps.Copies)
        ' Abbrechen returns False and leaves the passed settings as they were.
        Assert.Equal(1, ps.ToPage)
    End Sub

    <Fact>
    Public Sub ChoosingAPrinterSetsDuplexColourAndTrays()
        Dim ps As New PDFViewer.PDFPrinterSettings("StubColor")
        WhenIdle(Sub()
                     Dim d As fprintdialog = CType(OpenDialog(), fprintdialog)
                     Assert.Contains("StubColor", d.cboprinter.Items.Cast(Of String))
                     Assert.Contains("StubMono", d.cboprinter.Items.Cast(Of String))
                     Assert.True(d.cboduplex.Enabled)
                     Assert.True(d.cbocolor.Enabled)
                     ' StubColor offers duplex, colour and three trays; StubMono below offers
                     ' neither option and one tray, shown as "--".
                     Assert.Equal(3, d.cboSchacht.Items.Count)
                     d.cboduplex.SelectedIndex = 1
                     d.cbocolor.SelectedIndex = 2
                     d.cboprinter.SelectedItem = "StubMono"
                     Assert.False(d.cboduplex.Enabled)
                     Assert.False(d.cbocolor.Enabled)
                     Assert.Equal("--", d.cboduplex.Text)
                     Assert.Equal("--", d.cbocolor.Text)
                     Assert.Equal(1, d.cboSchacht.Items.Count)
                     d.cmdOK.PerformClick()
                 End Sub)
        Assert.True(viewer.GetSettingsFromDialog(MakePdf("dialog.pdf", 1), ps))
        Assert.Equal("StubMono", ps.Printername)
        ' The earlier duplex choice is dropped once StubMono is picked.
        Assert.Equal(PDFViewer.duplexmode.None, ps.Duplex)
    End Sub

    <Fact>
    Public Sub OK_WithAPageRangeWithoutNumbersPrintsAllPages()
        Dim ps As New PDFViewer.PDFPrinterSettings With {.FromPage = 2, .ToPage = 2}
        WhenIdle(Sub()
                     Dim d As fprintdialog = CType(OpenDialog(), fprintdialog)
                     ' "x" holds no page numbers; OK still returns True, and both pages become 0
                     ' in place of the 2 passed in.
                     d.TextBox1.Text = "x"
                     Try
                         d.cmdOK.PerformClick()
                     Catch ex As Exception
                         d.cmdAbort.PerformClick()
                     End Try
                 End Sub)
        Assert.True(viewer.GetSettingsFromDialog(MakePdf("dialog.pdf", 1), ps))
        Assert.Equal(0, ps.FromPage)
        Assert.Equal(0, ps.ToPage)
    End Sub
End Class
