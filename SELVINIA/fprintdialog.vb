' Lets the user pick a printer, paper bin and print options for the viewer's document, shows a
' small live preview, and writes the choices into the shared xsett settings only when OK is
' pressed. IniForm fills every control from xsett and stores the preview path. Load builds the
' first preview from that path, so IniForm has to run before the form is shown. Selecting a
' printer rebinds the bin list through ListPrinterPaperBins and re-checks duplex and colour
' support. Margin edits restart Timer1, whose tick rebuilds the preview by raising
' GetPfFileForPreview and loading the returned file into an AxAcroPDF control created at load
' time.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
''' <summary>
''' Dieser Dialog wird genutzt um die Seiten direkt über den Viewer zu drucken
''' </summary>
''' <remarks></remarks>
Friend Class fprintdialog
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Raised only by createtemppreviewpdf. The file name is passed ByRef, so the handler can
    ''' return a different path, and that path is what gets loaded. The printer settings argument is
    ''' always Nothing.
    ''' </summary>
    Public Event GetPfFileForPreview(ByRef filename As String, ByVal MyViewerSettings As PDFViewer.PDFViewerSettings, ByVal MyPrinterSettings As PDFViewer.PDFPrinterSettings)
    ''' <summary>
    ''' Created once by iniacrolatebinding. If that fails it stays Nothing, and the src assignment
    ''' in createtemppreviewpdf throws; Load and Timer1_Tick catch and log that error.
    ''' </summary>
    Dim printpreviewaxpdfprint As axAcroPDFLib.AxAcroPDF
    Private holdvalues As Boolean
    'this holds the printers existing printbins
    'of the selected printer
    Dim trays = New KeyValuePair(Of String, Integer)
    ''' <summary>
    ''' Filled by ListPrinterPaperBins with the same pairs as trays.
    ''' </summary>
    Dim traysb = New KeyValuePair(Of String, Integer)
    ''' <summary>
    ''' Set at the end of IniForm and used as the starting file name for every preview request.
    ''' </summary>
    Dim myprintpreviewpath As String
    ''' <summary>
    ''' Replaced with a new instance on each printer selection and given that printer's name.
    ''' </summary>
    Dim PDsetprinteroption As qPrintComponent.PrintComponent
    ''' <summary>
    ''' initialisiert den Dialog damit die aktuellen Einstellungen
    ''' ersichtlich sind
    ''' </summary>
    ''' <param name="previewpath">Ziel zum speichern der Vorschau</param>
    ''' <remarks></remarks>
    Public Sub IniForm(ByVal previewpath As String)
        'create printernames
        Dim drucker As String = ""

        Try
            'printersettings muss durchlaufen werden bis zur Überlappung mit den aktuellen Einstellungen
            With Me.cboprinter
                'print out the list of installed PRINTERS
                Dim Printer As String
                For Each Printer In PrinterSettings.InstalledPrinters
                    .Items.Add(Printer)
                Next
                'wenn kein Printername in den xglobals vorhanden ist, dann
                'wir fuer diese der Default Drucker genommen
                If xsett.Printername = "" Then
                    ' A new PrinterSettings carries the system default printer's name. Binnum is
                    ' cleared with it, so no bin is preselected below.
                    Dim defaultsettings As New PrinterSettings
                    xsett.Printername = defaultsettings.PrinterName
                    xsett.Binnum = ""
                End If
                'und nun schauen welcher  in den Settings enthalten ist
                Dim i As Integer
                ' Names are compared exactly. If the saved printer is no longer installed, nothing
                ' is selected, drucker stays empty and the bin list is emptied below.
                For i = 0 To .Items.Count - 1
                    If xsett.Printername = .Items(i) Then
                        drucker = xsett.Printername
                        ' Setting SelectedIndex raises cboprinter_SelectedIndexChanged, which
                        ' creates PDsetprinteroption and binds the bins before
                        ' setcontrolsvisiblebysettings runs here.
                        .SelectedIndex = i
                        setcontrolsvisiblebysettings()
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            mylog.AddLogData("setprinterlist", ex.Message, True)
        End Try

        Try
            With Me.cboSchacht
                If drucker <> "" Then
                    ' The list is rebound and its selection cleared, so the loop starts with no
                    ' bin chosen. Bins are matched by name (Key), not by RawKind. If no name
                    ' matches, SelectedIndex stays -1 and OK stores an empty Binnum.
                    ListPrinterPaperBins(drucker)
                    .DisplayMember = "Key"
                    .ValueMember = "Value"
                    .DataSource = trays
                    .SelectedIndex = 0
                    .SelectedItem = Nothing
                    Dim i As Integer
                    For i = 0 To .Items.Count - 1
                        Dim rec = New KeyValuePair(Of String, Integer)
                        rec = CType(Me.cboSchacht.Items(i), KeyValuePair(Of String, Integer))
                        If xsett.Binnum = rec.Key Then
                            .SelectedIndex = i
                            Exit For
                        End If
                    Next
                Else
                    ' DataSource has to be removed first, because Items.Clear is not allowed on a
                    ' data-bound ComboBox.
                    .DataSource = Nothing
                    .Items.Clear()
                End If
                .Enabled = True
            End With
        Catch ex As Exception
            mylog.AddLogData("settraylist", ex.Message, True)
        End Try

        'add Items to draw settings
        With Me.cboduplex
            ' The item order must follow PDFViewer.duplexmode, because cmdOK casts the index to
            ' that enum. Index 0 ("--") is also the value setcontrolsvisiblebysettings falls back
            ' to.
            .Items.Add("--")
            .Items.Add([Enum].GetName(GetType(Duplex), Drawing.Printing.Duplex.Vertical))
            .Items.Add([Enum].GetName(GetType(Duplex), Drawing.Printing.Duplex.Horizontal))
            .Items.Add([Enum].GetName(GetType(Duplex), Drawing.Printing.Duplex.Simplex))
            Try
                ' An out-of-range stored value throws here. The error is swallowed and the combo
                ' keeps no selection.
                .SelectedIndex = xsett.Duplex

            Catch ex As Exception

            End Try
        End With

        With Me.cbocolor
            ' The order must match PDFViewer.colormode for the same reason; index 0 is the
            ' fallback when the printer has no colour.
            .Items.Add("--")
            .Items.Add("Monochrom")
            .Items.Add("Color")
            .SelectedIndex = xsett.PrintMonochrom
        End With
        ' Checked again now that both combos hold their items: a mode the printer lacks goes
        ' back to "--" and its combo is disabled.
        setcontrolsvisiblebysettings()
        With Me.cboDokument
            ' The order must match PDFViewer.Printcontent, which cmdOK casts the index to.
            .Items.Add("Dokument")
            .Items.Add("Dokument und Markierungen")
            .Items.Add("Dokument und Stempel")
            .SelectedIndex = xsett.PrintContent
        End With
        'check if pages shall be printed
        Dim spages As String = ""
        ' Builds the text form that cmdOK parses back. FromPage 3 and ToPage 7 give "3-7"; 3 and 0
        ' give "3-"; 0 and 7 give "-7". FromPage 1 with ToPage -1, as stored for "Alles", reopens
        ' as "1-" with Seiten checked.
        If xsett.FromPage > 0 Then
            spages = xsett.FromPage.ToString
            If xsett.ToPage > 0 Then
                spages = spages & "-" & xsett.ToPage.ToString
            Else
                spages = spages & "-"
            End If
        Else
            If xsett.ToPage > 0 Then
                spages = "-" & xsett.ToPage.ToString
            End If
        End If
        ' If both bounds are zero or below, spages stays "", so "Alles" is selected and setting
        ' the empty text raises no TextChanged that would check "Seiten".
        If spages = "" Then
            Me.rballes.Checked = True
        Else
            Me.rbseiten.Checked = True
        End If
        Me.TextBox1.Text = spages

        With Me.cbooddeven
            ' The index is stored as PDFViewer.oddoreven.
            .Items.Add("Alle")
            .Items.Add("Ungerade Seiten")
            .Items.Add("Gerade Seiten")
            .SelectedIndex = xsett.OddOrEven
        End With
        Me.chkseitenumkehr.Checked = xsett.PrintReverse

        'check number of copies
        If xsett.Copies = 0 Then
            ' Zero copies is written back to xsett as one. When the assignment below changes the
            ' value, it raises NudCopies_ValueChanged, which enables collation only above one
            ' copy.
            xsett.Copies = 1
        End If
        Me.NudCopies.Value = xsett.Copies
        If xsett.Sort = PDFViewer.collate.SortON Then
            Me.chksorta.Checked = True
        Else
            Me.chksorta.Checked = False
        End If

        With Me.cboscalehandl
            ' The order must match PDFViewer.scalehandling. Setting SelectedIndex raises
            ' cboscalehandl_SelectedIndexChanged, which already switches the option panels.
            .Items.Add("Keine")
            .Items.Add("In Druckbereich anpassen")
            .Items.Add("Auf Druckbereich verkleinern")
            .Items.Add("Mehrere Seiten pro Blatt")
            .Items.Add("Broschürendruck")
            .SelectedIndex = xsett.Scalehandling

        End With

        Me.chkrotandcenter.Checked = xsett.RotateAndCenter
        Me.chkchoosetray.Checked = xsett.PICKTRAYBYPDFSIZE
        Me.chkpaperf.Checked = xsett.PRINTSCALING
        ' The panels are switched here as well for booklet and n-up; every other mode keeps the
        ' designer's panel visibility until the handler runs.
        If xsett.Scalehandling = PDFViewer.scalehandling.Booklet Then
            Me.pnlnup.Visible = False
            Me.pnlbookl.Visible = True
            Me.pnlstandopt.Visible = False
        End If
        With Me.cbobooklseitenausw
            .Items.Add("Beide Seiten")
            .Items.Add("Nur Vorderseite")
            .Items.Add("Nur Rückseite")
            .SelectedIndex = xsett.BookletDuplexMode
        End With
        With Me.cbobooklbind
            .Items.Add("Links")
            .Items.Add("Rechts")
            .Items.Add("Links (groß)")
            .Items.Add("Rechts (groß)")
            .SelectedIndex = xsett.BookletBinding
        End With
        Me.nudbooklfrom.Value = xsett.BookletSubsetFrom
        Me.nudbooklto.Value = xsett.BookletSubsetTo
        ' The booklet and n-up rotate boxes both show the single BookletNuPRotate value. cmdOK
        ' writes back only the box of the active scale mode.
        Me.chkbooklseiterotate.Checked = xsett.BookletNuPRotate

        If xsett.Scalehandling = PDFViewer.scalehandling.NUp Then
            Me.pnlnup.Visible = True
            Me.pnlbookl.Visible = False
            Me.pnlstandopt.Visible = False

        End If
        With Me.cbonupanord
            .Items.Add("Horizontal")
            .Items.Add("Horizontal-seitenverkehrt")
            .Items.Add("Vertikal")
            .Items.Add("Vertikal-seitenverkehrt")
            .SelectedIndex = xsett.nUpPageOrder
        End With
        Me.nudnuphor.Value = xsett.nUpNumPagesH
        Me.nudnupvert.Value = xsett.nUpNumPagesV
        Me.chknupdruckebegr.Checked = xsett.nUpPageBorder
        Me.chknupseiteautorot.Checked = xsett.BookletNuPRotate

        ' A changed value raises the margin ValueChanged handlers, and a changed check raises
        ' chkmarginon_CheckedChanged. Each of these restarts Timer1, so a preview is rebuilt when
        ' it ticks.
        Me.NUpleft.Value = CDec(xsett.Margins.left)
        Me.NUpright.Value = CDec(xsett.Margins.right)
        Me.NUptop.Value = CDec(xsett.Margins.top)
        Me.NUpbottom.Value = CDec(xsett.Margins.bottom)
        Me.chkmarginon.Checked = xsett.Margins.Active
        ' Stored last. createtemppreviewpdf reads it at load time and on each timer tick.
        myprintpreviewpath = previewpath
    End Sub

    ''' <summary>
    ''' erzeugt eine Vorschaudatei 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub createtemppreviewpdf()
        ' Builds a separate settings object just for the preview: print and copy are blocked, all
        ' Reader UI is hidden and the page fills the control. The watermarks come unchanged from
        ' xsett.
        Dim MyviewerSettings = New PDFViewer.PDFViewerSettings
        MyviewerSettings.AllowPrint = False
        MyviewerSettings.AllowCopy = False
        MyviewerSettings.HideMenubar = True
        MyviewerSettings.HideToolbar = True
        MyviewerSettings.HideWindowUI = True
        MyviewerSettings.PageMode = PDFViewer.VPageMode.FullScreen
        ' The preview takes the margins from the controls into its own settings; xsett gets them
        ' only on OK.
        MyviewerSettings.Margins.left = CInt(Me.NUpleft.Value)
        MyviewerSettings.Margins.right = CInt(Me.NUpright.Value)
        MyviewerSettings.Margins.top = CInt(Me.NUptop.Value)
        MyviewerSettings.Margins.bottom = CInt(Me.NUpbottom.Value)
        MyviewerSettings.Margins.Active = Me.chkmarginon.Checked
        MyviewerSettings.WatermarkA = xsett.WatermarkA
        MyviewerSettings.WatermarkB = xsett.WatermarkB
        ' If no handler is attached, the stored path is loaded as it is.
        Dim tempfile As String = Me.myprintpreviewpath
        RaiseEvent GetPfFileForPreview(tempfile, MyviewerSettings, Nothing)
        printpreviewaxpdfprint.src = tempfile
    End Sub

    ''' <summary>
    ''' handles print options for the selected printer ---------Auswahl des Druckers
    ''' </summary>
    ''' <param name="sender">sender-object</param>
    ''' <param name="e">nothing</param>
    ''' <remarks></remarks>
    Private Sub cboprinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboprinter.SelectedIndexChanged
        Try
            ' A fresh component is made for every selection. The capability check below reads
            ' PrinterInfoQ through the type, not through this instance.
            PDsetprinteroption = New qPrintComponent.PrintComponent
            PDsetprinteroption.printername = CType(Me.cboprinter.SelectedItem, String)

            With Me.cboSchacht
                ListPrinterPaperBins(CType(Me.cboprinter.SelectedItem, String))
                .DisplayMember = "Key"
                .ValueMember = "Value"
                .DataSource = trays
                ' The selection is cleared after rebinding, so a bin must be picked again after a
                ' printer change; otherwise OK stores an empty Binnum.
                .SelectedItem = Nothing

            End With
            Call setcontrolsvisiblebysettings()
        Catch ex As Exception
            mylog.AddLogData("lstname_Click", ex.Message, True)
        End Try


    End Sub

    ''' <summary>
    ''' Enables the duplex and colour combos only when the printer info reports support; otherwise
    ''' it resets them to "--" and disables them. Any error, including setting index 0 on a combo
    ''' that is still empty during IniForm, is logged and the combos keep their current state.
    ''' </summary>
    Private Sub setcontrolsvisiblebysettings()
        Try
            If qPrintComponent.PrintComponent.SafePrinterHandle.PrinterInfoQ.CanDuplex = True Then
                Me.cboduplex.Enabled = True
            Else
                Me.cboduplex.Enabled = False
                Me.cboduplex.SelectedIndex = 0
            End If
            'color options
            If qPrintComponent.PrintComponent.SafePrinterHandle.PrinterInfoQ.CanProcessColor = True Then
                Me.cbocolor.Enabled = True
            Else
                Me.cbocolor.Enabled = False
                Me.cbocolor.SelectedIndex = 0
            End If
        Catch ex As Exception
            mylog.AddLogData("setcontrolsvisiblebysettings", ex.Message, True)
        End Try

    End Sub


    Private Sub cmdAbort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbort.Click
        ' Closes without touching xsett.
        DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every control into xsett, casting combo indexes straight to the PDFViewer enums, so
    ''' each list order must stay in step with its enum.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        'printername
        xsett.Printername = CType(Me.cboprinter.SelectedItem, String)
        Dim sbin As New KeyValuePair(Of String, Integer)
        ' -1 means no bin was chosen. The bin is stored by its name, which IniForm later matches
        ' against.
        If Me.cboSchacht.SelectedIndex >= 0 Then
            sbin = CType(Me.cboSchacht.Items(Me.cboSchacht.SelectedIndex), KeyValuePair(Of String, Integer))
            xsett.Binnum = sbin.Key
        Else
            xsett.Binnum = ""
        End If

        xsett.Duplex = CType(Me.cboduplex.SelectedIndex, PDFViewer.duplexmode)
        xsett.PrintMonochrom = CType(Me.cbocolor.SelectedIndex, PDFViewer.colormode)
        xsett.PrintContent = CType(Me.cboDokument.SelectedIndex, PDFViewer.Printcontent)
        ' Split returns one more part than there are dashes; an empty text gives one empty part,
        ' which Val reads as 0.
        Dim spages() As String = Split(Me.TextBox1.Text, "-")
        If Me.rballes.Checked = True Then
            xsett.FromPage = 1
            xsett.ToPage = -1
        Else
            ' The case number is the count of dashes. "5" gives 5..5, "3-7" gives 3..7, "-7" gives
            ' 0..7, "3-" gives 3..-1, where -1 means up to the last page. Text without a number
            ' reads as 0, so "x" gives 0..0, which prints every page.
            Select Case spages.Length - 1
                Case 0
                    xsett.FromPage = CLng(Val(spages(0)))
                    xsett.ToPage = CLng(Val(spages(0)))
                Case 1
                    If spages(1) <> "" Then
                        If spages(0) <> "" Then
                            xsett.FromPage = CLng(Val(spages(0)))
                        Else
                            xsett.FromPage = 0
                        End If
                        xsett.ToPage = CLng(Val(spages(1)))
                    Else
                        If spages(0) <> "" Then
                            xsett.FromPage = CLng(Val(spages(0)))
                        Else
                            xsett.FromPage = 0
                        End If
                        xsett.ToPage = -1
                    End If
                Case 2
                    ' Two dashes, as in "1-2-3", fall back to page 1 only. Three or more fall back
                    ' to all pages.
                    xsett.ToPage = 1
                    xsett.FromPage = 1
                Case Else
                    xsett.FromPage = 1
                    xsett.ToPage = -1
            End Select
        End If


        xsett.OddOrEven = CType(Me.cbooddeven.SelectedIndex, PDFViewer.oddoreven)
        xsett.PrintReverse = Me.chkseitenumkehr.Checked
        xsett.Copies = CLng(Me.NudCopies.Value)
        If Me.chksorta.Checked = True Then
            xsett.Sort = PDFViewer.collate.SortON
        Else
            xsett.Sort = PDFViewer.collate.SortOff
        End If
        'scalehandling options
        xsett.Scalehandling = CType(Me.cboscalehandl.SelectedIndex, PDFViewer.scalehandling)
        xsett.RotateAndCenter = Me.chkrotandcenter.Checked
        xsett.PICKTRAYBYPDFSIZE = Me.chkchoosetray.Checked
        xsett.PRINTSCALING = Me.chkpaperf.Checked


        ' BookletNuPRotate is shared, so only the rotate box of the active mode is taken; the
        ' booklet and n-up counts are still stored whatever the mode.
        If xsett.Scalehandling = PDFViewer.scalehandling.Booklet Then
            xsett.BookletNuPRotate = Me.chkbooklseiterotate.Checked
        End If
        xsett.BookletDuplexMode = CType(Me.cbobooklseitenausw.SelectedIndex, PDFViewer.BookletDuplexMode)
        xsett.BookletBinding = CType(Me.cbobooklbind.SelectedIndex, PDFViewer.BookletBinding)
        xsett.BookletSubsetFrom = CInt(Me.nudbooklfrom.Value)
        xsett.BookletSubsetTo = CInt(Me.nudbooklto.Value)

        If xsett.Scalehandling = PDFViewer.scalehandling.NUp Then
            xsett.BookletNuPRotate = Me.chknupseiteautorot.Checked
        End If
        xsett.nUpPageOrder = CType(Me.cbonupanord.SelectedIndex, PDFViewer.nUpPageOrder)
        xsett.nUpNumPagesH = CInt(Me.nudnuphor.Value)
        xsett.nUpNumPagesV = CInt(Me.nudnupvert.Value)
        xsett.nUpPageBorder = Me.chknupdruckebegr.Checked

        ' Margins reach xsett only here; the preview took them straight from the controls.
        xsett.Margins.left = CInt(Me.NUpleft.Value)
        xsett.Margins.right = CInt(Me.NUpright.Value)
        xsett.Margins.top = CInt(Me.NUptop.Value)
        xsett.Margins.bottom = CInt(Me.NUpbottom.Value)
        xsett.Margins.Active = Me.chkmarginon.Checked


        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub ListPrinterPaperBins(ByVal PrinterName As String)

        Try
            ' Both arrays are reset first. If reading the printer fails before they are resized,
            ' each holds one empty pair, and the error is shown in a message box instead of being
            ' logged.
            ReDim trays(0)
            ReDim traysb(0)


            'there was an error on win64 with printerpaperbins
            Dim printerdoc As New PrintDocument

            printerdoc.PrinterSettings.PrinterName = PrinterName
            ' A printer with no paper sources gives Count - 1 = -1, which makes both arrays empty.
            ReDim trays(printerdoc.PrinterSettings.PaperSources.Count - 1)
            ReDim traysb(printerdoc.PrinterSettings.PaperSources.Count - 1)
            Dim index As Integer = 0
            For Each papersrc As PaperSource In printerdoc.PrinterSettings.PaperSources
                ' Key is the bin name shown in the combo and stored as Binnum; Value is the
                ' RawKind used as ValueMember.
                trays(index) = BuildPair(Of String, Integer)(papersrc.SourceName, papersrc.RawKind)
                traysb(index) = BuildPair(Of String, Integer)(papersrc.SourceName, papersrc.RawKind)
                index += 1
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' erzeugt ein keyvaluepair kombination aus quellentyp binary und beschreibung
    ''' </summary>
    Private Function BuildPair(Of TKey, TValue)(ByVal Key As TKey, ByVal Value As TValue) As System.Collections.Generic.KeyValuePair(Of TKey, TValue)
        Return New System.Collections.Generic.KeyValuePair(Of TKey, TValue)(Key, Value)
    End Function

    Private Sub NudCopies_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudCopies.ValueChanged
        ' Collation only matters with more than one copy. Disabling the box keeps its checked
        ' state, and cmdOK stores that state anyway.
        If Me.NudCopies.Value > 1 Then
            Me.chksorta.Enabled = True
        Else
            Me.chksorta.Enabled = False
        End If
    End Sub

    Private Sub cboscalehandl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboscalehandl.SelectedIndexChanged
        ' The items added in IniForm follow PDFViewer.scalehandling, so the index is the mode.
        Select Case Me.cboscalehandl.SelectedIndex
            Case PDFViewer.scalehandling.NUp
                Me.pnlnup.Visible = True
                Me.pnlbookl.Visible = False
                Me.pnlstandopt.Visible = False
            Case PDFViewer.scalehandling.Booklet
                Me.pnlbookl.Visible = True
                Me.pnlnup.Visible = False
                Me.pnlstandopt.Visible = False
            Case Else
                Me.pnlstandopt.Visible = True
                Me.pnlnup.Visible = False
                Me.pnlbookl.Visible = False
        End Select
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Typing a page range selects "Seiten" automatically.
        Me.rbseiten.Checked = True
    End Sub

    Private Sub NUpleft_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUpleft.ValueChanged
        ' Disabling and re-enabling restarts the interval, so a run of quick changes causes only
        ' one preview rebuild, after the last change.
        Me.Timer1.Enabled = False
        Me.Timer1.Enabled = True
    End Sub

    Private Sub fprintdialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The catch blocks below log through mylog, so it must exist first.
        If mylog Is Nothing Then
            mylog = New logvalues
        End If
        Try
            ' The control must exist before the preview file is assigned to it.
            iniacrolatebinding()
            createtemppreviewpdf()
        Catch ex As Exception
            mylog.AddLogData("PDFViewer_Load:", ex.Message, True)
        End Try
    End Sub
    Private Sub iniacrolatebinding()
        Try
            If IsNothing(printpreviewaxpdfprint) = True Then
                ' Created only once, at a fixed pixel position and size, and added to the form's
                ' controls.
                printpreviewaxpdfprint = New axAcroPDFLib.AxAcroPDF

                printpreviewaxpdfprint.Enabled = True
                printpreviewaxpdfprint.Name = "axCtrlprintpreview"
                printpreviewaxpdfprint.TabIndex = 0
                printpreviewaxpdfprint.Left = 390
                printpreviewaxpdfprint.Top = 260
                printpreviewaxpdfprint.Width = 120
                printpreviewaxpdfprint.Height = 140
                Me.Controls.Add(printpreviewaxpdfprint)
            End If
        Catch ex As Exception
            mylog.AddLogData("IniAcroLateBinding:", ex.Message, True)
        End Try

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopped at once so the timer fires only once per restart.
        Me.Timer1.Enabled = False
        ' Mono raises timer ticks outside Application.ThreadException, so the Reader's error is
        ' logged here.
        Try
            createtemppreviewpdf()
        Catch ex As Exception
            mylog.AddLogData("Timer1_Tick", ex.Message, True)
        End Try
    End Sub

    Private Sub NUpright_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUpright.ValueChanged
        ' Same restart as for the left margin.
        Me.Timer1.Enabled = False
        Me.Timer1.Enabled = True
    End Sub

    Private Sub NUptop_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUptop.ValueChanged
        ' Same restart as for the left margin.
        Me.Timer1.Enabled = False
        Me.Timer1.Enabled = True
    End Sub

    Private Sub NUpbottom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUpbottom.ValueChanged
        ' Same restart as for the left margin.
        Me.Timer1.Enabled = False
        Me.Timer1.Enabled = True
    End Sub

    Private Sub chkmarginon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmarginon.CheckedChanged
        ' Switching margins on or off also restarts the preview timer.
        Me.Timer1.Enabled = False
        Me.Timer1.Enabled = True
    End Sub
End Class
