Imports SELVINIA

''' <summary>
''' Each test opens or stamps a file through a shown PDFViewer and reads the written copy back with
''' qpdf, pdftotext or pdfinfo.
''' </summary>
Public Class PDFViewerTests
    Private ReadOnly viewer As PDFViewer = ShowViewer()
    ''' <summary>
    ''' The fixed file OpenPDf writes; each assert reads it after the call.
    ''' </summary>
    Private ReadOnly output As String = Path.Combine(Tmp, "pdfvjr.pdf")

    <Fact>
    Public Sub OpenPDf_StampsMarginsWatermarksPreferencesAndPermissions()
        Dim src As String = MakePdf("open.pdf", 3)
        Dim vs As New PDFViewer.PDFViewerSettings With {.AllowPrint = True, .HideToolbar = True, .Zoom = 150, .ZoomMode = PDFViewer.ZoomMode.FitWidth, .PageLayout = PDFViewer.VPageLayout.TwoColumnLeft}
        vs.WatermarkA = New PDFViewer.WatermarkSettings(30) With {.Text = "MarkA", .Visible_OnFirstPage = True}
        vs.WatermarkB = New PDFViewer.WatermarkSettings(30) With {.Text = "MarkB", .Visible_OnLastPage = True}
        vs.Margins = New PDFViewer.marginsettings(True) With {.left = 50, .bottom = 10}
        viewer.OpenPDf(src, vs, New PDFViewer.PDFPrinterSettings With {.Margins = New PDFViewer.marginsettings(True) With {.bottom = 20}})

        Dim q As String = Qdf(output)
        ' The open script carries zoom 150 and two more values; backslashes escape the parentheses
        ' inside the PDF string.
        Assert.Contains("Viewx\('150','3','3'\)", q)
        Assert.Contains("/HideToolbar true", q)
        ' Margins are millimetres: left 50 mm is about 142 pt and bottom 10 mm about 28 pt, so A4
        ' scales by (595-142)/595 = 0.76134 and (842-28)/842 = 0.96675.
        Assert.Contains("0.76134 0 0 0.96675 142 28 cm", q)
        ' The printer settings' bottom margin of 20 mm (57 pt) gives (842-57)/842 = 0.9323.
        Assert.Contains("1 0 0 0.9323 0 57 cm", q)
        Dim info As String = Run("pdfinfo", output)
        Assert.Contains("print:yes copy:no change:no", info)
        ' MarkA is only on the first page and MarkB only on the last, so each occurs once in three
        ' pages; the licence mark is on all three.
        Assert.Equal(1, Count(q, "(MarkA)Tj"))
        Assert.Equal(1, Count(q, "(MarkB)Tj"))
        Assert.Equal(3, Count(q, "is not licensed)Tj"))
    End Sub

    <Fact>
    Public Sub OpenPDf_MarginsOnAPageTurned270StayOnThePage()
        Dim src As String = Path.Combine(Tmp, "turned.pdf")
        Run("qpdf", """" & MakePdf("upright.pdf", 1) & """ --rotate=270 """ & src & """")
        Dim vs As New PDFViewer.PDFViewerSettings With {.Margins = New PDFViewer.marginsettings(True) With {.left = 10, .right = 20, .bottom = 10}}
        viewer.OpenPDf(src, vs, Nothing)
        ' After the 270-degree turn the shown page is 842 wide: left 28 and right 57 pt leave
        ' 757/842 = 0.89905, bottom 28 leaves 567/595 = 0.95294, and the content is shifted to x =
        ' 842-57 = 785.
        Assert.Contains("0 0.95294 -0.89905 0 785 28 cm", Qdf(output))
    End Sub

    <Fact>
    Public Sub OpenPDf_AProtectedFileLeavesTheMarginCopyFree()
        Dim src As String = Path.Combine(Tmp, "protected.pdf")
        Run("qpdf", "--encrypt """" owner 128 --use-aes=y -- """ & MakePdf("plain.pdf", 1) & """ """ & src & """")
        Dim vs As New PDFViewer.PDFViewerSettings With {.Margins = New PDFViewer.marginsettings(True) With {.left = 50}}
        viewer.OpenPDf(src, vs, Nothing)
        ' A plain file opened after the protected one still gets the full left margin.
        viewer.OpenPDf(MakePdf("open.pdf", 1), vs, Nothing)
        Assert.Contains("0.76134 0 0 1 142 0 cm", Qdf(output))
    End Sub

    <Fact>
    Public Sub OpenPDf_MissingFileShowsTheNotice()
        viewer.OpenPDf(Path.Combine(Tmp, "missing.pdf"))
        Dim txt As String = PdfText(output)
        Assert.Contains("Can not load pdf file", txt)
        Assert.Contains("missing.pdf", txt)
    End Sub

    <Fact>
    Public Sub AddWatermark_PutsTheImageUnderTheContentScaledToFit()
        Dim image As String = Path.Combine(Tmp, "big.png")
        Using b As New Drawing.Bitmap(1200, 1700)
            b.Save(image, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim dest As String = Path.Combine(Tmp, "watermarked.pdf")
        viewer.AddWatermark(MakePdf("wm.pdf", 1), dest, image)
        Dim q As String = Qdf(dest)
        ' The 1200x1700 image is fitted to the page height: 1200*842/1700 = 594.35 wide, centred
        ' by (595-594.35)/2 = 0.32355.
        Dim drawn As Integer = q.IndexOf("594.35 0 0 842 0.32355 0 cm")
        Assert.True(drawn > 0)
        ' The image is drawn before the page text, so it lies under the content.
        Assert.True(drawn < q.IndexOf("Hello page 1"))
    End Sub

    <Fact>
    Public Sub AddWatermark_EmptyFieldShowsItsMessage()
        Dim shown As String = ""
        ' The timer fires inside the message box's modal loop and closes it by its title.
        WhenIdle(Sub()
                     For Each f As Form In Application.OpenForms
                         If f.Text = "Required Data Missing" Then
                             shown = f.Text
                             f.Close()
                             Exit For
                         End If
                     Next
                 End Sub)
        viewer.AddWatermark(MakePdf("wm.pdf", 1), Path.Combine(Tmp, "none.pdf"), "")
        Assert.Equal("Required Data Missing", shown)
        ' With no image given, no output file is written.
        Assert.False(File.Exists(Path.Combine(Tmp, "none.pdf")))
    End Sub

    <Fact>
    Public Sub CurrentViewerSettings_StampsTheLastFileAgain()
        viewer.OpenPDf(MakePdf("again.pdf", 1), New PDFViewer.PDFViewerSettings, Nothing)
        Assert.Equal(0, Count(Qdf(output), "(Again)Tj"))
        Dim vs As New PDFViewer.PDFViewerSettings
        vs.WatermarkA = New PDFViewer.WatermarkSettings(20) With {.Text = "Again", .Visible_OnFirstPage = True}
        ' Setting CurrentViewerSettings restamps the last opened file without opening it again.
        viewer.CurrentViewerSettings = vs
        Assert.Equal(1, Count(Qdf(output), "(Again)Tj"))
        Dim margins As New PDFViewer.marginsettings(True) With {.left = 50}
        viewer.OpenPDf(MakePdf("again.pdf", 1), New PDFViewer.PDFViewerSettings With {.Margins = margins}, Nothing)
        vs.Margins = margins
        viewer.CurrentViewerSettings = vs
        Dim q As String = Qdf(output)
        Assert.Equal(1, Count(q, "(Again)Tj"))
        ' Restamping with margins and watermark yields each exactly once, not added to an earlier
        ' stamp.
        Assert.Equal(1, Count(q, "0.76134 0 0 1 142 0 cm"))
    End Sub

    <Fact>
    Public Sub SetRegInfo_WrongKeyKeepsTheLicenceWatermark()
        viewer.SetRegInfo("20505169 1 A B")
        viewer.OpenPDf(MakePdf("reg.pdf", 1))
        ' With the key rejected, the licence mark stays on the single page.
        Assert.Equal(1, Count(Qdf(output), "is not licensed)Tj"))
    End Sub

    <Fact>
    Public Sub ReaderCallsEndInTheLogNewestFirst()
        viewer.gotoNextPage()
        viewer.setZoom("120")
        Dim log As String = viewer.GetLogInfos()
        ' No ActiveX Reader runs in the test, so setZoom logs AxHost's
        ' InvalidActiveXStateException.
        Assert.Contains("Err.   setZoom: Exception of type 'System.Windows.Forms.AxHost+InvalidActiveXStateException'", log)
        ' The later call comes first in the log.
        Assert.True(log.IndexOf("setZoom:") < log.IndexOf("gotoNextPage:"))
    End Sub
End Class
