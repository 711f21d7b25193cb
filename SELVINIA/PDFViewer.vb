' Hosts an embedded PDF ActiveX viewer in a user control and rewrites the files it opens and
' prints with iTextSharp before handing them to that viewer. OpenPDf, PrintPDf, AddWatermark, the
' print dialog's preview event and a change of viewer settings all go through AddWatermarkImage.
' That method may first shrink pages into margins via AddMargin, then writes viewer preferences,
' permission flags and a document-level script call carrying the print options. It also stamps
' text watermarks through AddWatermarkTexta and an optional image, and writes a temp file that a
' viewer control then loads. Driver options that the script does not carry are changed by
' SetAdvancedPrinterOptions, whose saved values are put back before the next change and on
' dispose. Currentinput and Currentoutput remember the last successful rewrite so that new viewer
' settings can redo it.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports SELVINIA.qPrintComponent

''' <summary>
''' User control whose public members mostly wrap calls on the viewer control, each wrapper logging
''' any exception to xGlobal.mylog and swallowing it instead of raising it to the caller.
''' </summary>
Public Class PDFViewer

    ''' <summary>
    ''' Page count of the last file opened by AddWatermarkImage; it is set before the stamper writes
    ''' anything, so a rewrite that fails later still leaves the new count here.
    ''' </summary>
    Public PageCount As Long = 0
    ''' <summary>
    ''' axpdf1 is the visible viewer made by iniacrolatebinding; axpdfprint is a second control made
    ''' on the first PrintPDf, so printing never replaces the document shown on screen.
    ''' </summary>
    Private WithEvents axpdf1 As axAcroPDFLib.AxAcroPDF
    Private axpdfprint As axAcroPDFLib.AxAcroPDF
    ''' <summary>
    ''' Component for the printer named in the last print request; once it exists, later code treats
    ''' its saved driver values as needing a restore (before the next apply and on dispose).
    ''' </summary>
    Private setprinteroption As qPrintComponent.PrintComponent
    Private setprinteroptio As System.Drawing.Printing.PrinterSettings
    ''' <summary>
    ''' Switches read by SetAdvancedPrinterOptions; a False switch leaves that driver property
    ''' untouched. PrintPDf sets the duplex switch back to True on every call.
    ''' </summary>
    Public SetCollatebyapi As Boolean = True
    Public SetColormodebyapi As Boolean = True
    Public SetTraybyapi As Boolean = True
    Public SetDuplexbyapi As Boolean = True
    ''' <summary>
    ''' Set after the first AddWatermarkImage call whatever checkscript found, so the script check
    ''' runs at most once per control instance.
    ''' </summary>
    Dim scriptischecked As Boolean

    ''' <summary>
    ''' One text watermark. AddWatermarkTexta stamps it only on pages its four Visible flags select,
    ''' and Font left Nothing becomes Helvetica there. Being a structure, it is copied on
    ''' assignment, so changing a field of a copy leaves the settings object's field as it was.
    ''' </summary>
    Public Structure WatermarkSettings
        Public Text As String
        Friend Font As iTextSharp.text.pdf.BaseFont
        Public FontSize As Single
        Public FontColor As Color
        Public FontOpacity As Single
        Public Rotation As Single
        Public align As textalign
        Public PosX As textposhor
        Public PosY As textposvert
        Public Visible_OnFirstPage As Boolean
        Public Visible_OnLastPage As Boolean
        Public Visible_OnOddPage As Boolean
        Public Visible_OnEvenPage As Boolean
        ''' <summary>
        ''' The four visibility flags start False, so a watermark built with this constructor stays
        ''' hidden until a flag is set. A default value made without it has Text Nothing and
        ''' FontSize 0 instead.
        ''' </summary>
        Public Sub New(ByVal NewFontsize As Single)
            align = textalign.center
            Font = Nothing
            FontColor = Color.Blue
            FontOpacity = 0.3
            FontSize = NewFontsize
            PosX = textposhor.center
            PosY = textposvert.center
            Rotation = 45
            Text = "Watermark"
            Visible_OnEvenPage = False
            Visible_OnFirstPage = False
            Visible_OnLastPage = False
            Visible_OnOddPage = False
        End Sub
    End Structure
    ''' <summary>
    ''' Margins used by AddMargin when Active is True. With Unit MM each width is multiplied by
    ''' 2.8346 to get points; with point it is used as given.
    ''' </summary>
    Public Structure marginsettings
        Public Active As Boolean
        Public Unit As MarginUnits
        Public left, right, top, bottom As Integer
        Public Sub New(ByVal isActive As Boolean)
            Active = isActive
            bottom = 0
            left = 0
            right = 0
            top = 0
            Unit = MarginUnits.MM
        End Sub
    End Structure
    ''' <summary>
    ''' The numeric value is passed straight as the alignment argument of ShowTextAligned, so 0, 1
    ''' and 2 must stay equal to iTextSharp's left, center and right alignment constants.
    ''' </summary>
    Public Enum textalign
        left = 0
        center = 1
        right = 2
    End Enum
    ''' <summary>
    ''' AddWatermarkTexta maps each anchor to an x coordinate measured on the first page's width;
    ''' textposvert below does the same for y and the height.
    ''' </summary>
    Public Enum textposhor
        left = 1
        center_left = 2
        center = 3
        center_right = 4
        right = 5
    End Enum
    Public Enum textposvert
        top = 1
        center_top = 2
        center = 3
        center_bottom = 4
        bottom = 5
    End Enum
    ''' <summary>
    ''' Like BookletDuplexMode, oddoreven, scalehandling, Printcontent, ZoomMode, VPageLayout and
    ''' nUpPageOrder, this enum only travels as its integer text in the script call, so its numbers
    ''' are part of that call's contract.
    ''' </summary>
    Public Enum BookletBinding As Integer
        Left = 0
        Right = 1
        LeftTall = 2
        RightTal = 3
    End Enum
    Public Enum BookletDuplexMode As Integer
        BothSides = 0
        FrontSideOnly = 1
        BackSideOnly = 2
    End Enum
    Private WithEvents myprintdiag As SELVINIA.fprintdialog
    ''' <summary>
    ''' None writes neither a document duplex preference nor a driver duplex change. The other three
    ''' values set both, but only when a print action is requested.
    ''' </summary>
    Public Enum duplexmode
        None = 0
        DUPLEXFLIPLONGEDGE = 1
        DUPLEXFLIPSHORTEDGE = 2
        SIMPLEX = 3
    End Enum
    Public Enum oddoreven As Integer
        All = 0
        Odd = 1
        Even = 2
    End Enum
    Public Enum scalehandling As Integer
        None = 0
        Fit = 1
        Shrink = 2
        NUp = 3
        Booklet = 4
    End Enum
    Public Enum Printcontent As Integer
        Doc = 0
        DocAndComments = 1
        FormFieldsOnly = 2
    End Enum
    ''' <summary>
    ''' Only the integer value is used, as the layout argument of the Messg or Viewx script call.
    ''' </summary>
    Public Enum VPageLayout As Integer
        NotSet = 0
        SinglePage = 1
        OneColumn = 2
        TwoColumnLeft = 3
        TwoColumnRight = 4

        TwoPageLeft = 5
        TwoPageRight = 6
    End Enum
    ''' <summary>
    ''' The values are single bit flags. AddWatermarkImage adds one VPageMode and one
    ''' VPageModeFullScreen value to form the viewer preference mask; for example, UseOutlines 128
    ''' plus FSUseThumbs 1048576 gives 1048704.
    ''' </summary>
    Public Enum VPageMode As Integer
        UseNone = 64
        UseOutlines = 128
        UseThumbs = 256
        FullScreen = 512
    End Enum
    Public Enum VPageModeFullScreen As Integer
        FSUseNone = 262144
        FSUseOutlines = 524288
        FSUseThumbs = 1048576
    End Enum
    Public Enum ZoomMode
        DoNotSet = 0
        None = 1
        FitPage = 2
        FitWidth = 3
        FitHeight = 4
        FitVisibleWidth = 5
        Preferred = 6
        ReflowWidth = 7
    End Enum
    ''' <summary>
    ''' NotSet leaves the driver collate setting untouched. SortON and SortOff are applied only when
    ''' SetCollatebyapi is True and the printer reports it can collate.
    ''' </summary>
    Public Enum collate
        NotSet = 0
        SortON = 1
        SortOff = 2
    End Enum
    ''' <summary>
    ''' Monochrom sends '1' as the monochrome flag of the Messg call, while Color and NotSet both
    ''' send '0'. The driver colour changes only for Monochrom or Color on a colour-capable printer.
    ''' </summary>
    Public Enum colormode
        NotSet = 0
        Monochrom = 1
        Color = 2
    End Enum
    Public Enum MarginUnits
        point = 0
        MM = 1
    End Enum
    ''' <summary>
    ''' NotSet means no print step: no duplex preference, driver change or Messg call is written,
    ''' and viewer settings lead to a Viewx call instead. AddWatermarkImage resets Action to NotSet
    ''' after each use, so a request prints once per time it is set.
    ''' </summary>
    Public Enum PrintAction
        NotSet = 0
        WithDialog = 1
        Silent = 2
    End Enum

    ''' <summary>
    ''' Source path given to the last successful AddWatermarkImage, and the file it wrote. Both stay
    ''' empty until then, which makes ReloadViewerIfIni return at once.
    ''' </summary>
    Public Currentoutput As String = ""
    Public Currentinput As String = ""
    ''' <summary>
    ''' Settings applied when a file is rewritten for viewing: permission flags, viewer preferences,
    ''' margins, two watermarks, and zoom and layout values sent in the Viewx or Messg script call.
    ''' </summary>
    Public Class PDFViewerSettings
        'View Settings
        Public AllowPrint As Boolean
        Public AllowCopy As Boolean
        Public AllowDegradedPrinting As Boolean
        Public AllowFillIn As Boolean
        Public AllowModifyAnnotations As Boolean
        Public AllowScreenReaders As Boolean
        Public AllowModifyContents As Boolean
        Public AllowAssembly As Boolean
        Public PageLayout As VPageLayout
        Public PageMode As VPageMode
        Public FSPageMode As VPageModeFullScreen
        Public HideToolbar As Boolean
        Public HideMenubar As Boolean

        Public HideWindowUI As Boolean

        Public FitWindow As Boolean
        Public CenterWindow As Boolean
        Public WatermarkA As WatermarkSettings
        Public WatermarkB As WatermarkSettings
        Public Margins As marginsettings
        Public Zoom As Long
        Public ZoomMode As ZoomMode
        ''' <summary>
        ''' Adds one bit per permission to build the value passed to SetEncryption. For example,
        ''' AllowPrint and AllowCopy with AllowDegradedPrinting False give 4 + 16 + 2048 = 2068, and
        ''' with every flag False the result is 0.
        ''' </summary>
        Public Function GetAllowval() As Integer
            Try
                Dim i As Integer = 0

                ' PDF_ENABLE_PRINT 4
                'PDF_ENABLE_MODIFY 8
                'PDF_ENABLE_COPY 16
                'PDF_ENABLE_MODIFY_ANNOTS 32
                'PDF_ENABLE_FILL_IN 256
                'PDF_ENABLE_SCREENREADERS 512
                'PDF_ENABLE_ASSEMBLY 1024
                'PDF_ENABLE_PRINT_HIGH_RES 2048

                If AllowPrint = True Then i = i + 4
                If AllowCopy = True Then i = i + 16
                ' Degraded printing has no bit of its own; it is expressed by leaving out the
                ' high-resolution bit, which is added only when printing is allowed.
                If AllowPrint = True And AllowDegradedPrinting = False Then i = i + 2048
                If AllowFillIn = True Then i = i + 256
                If AllowModifyAnnotations = True Then i = i + 32
                If AllowScreenReaders = True Then i = i + 512
                If AllowModifyContents = True Then i = i + 8
                If AllowAssembly = True Then i = i + 1024
                Return i
            Catch ex As Exception
                ' Any failure yields 0, a value with none of the permission bits set.
                xGlobal.mylog.AddLogData("GetAllowval:", ex.Message, True)
                Return 0
            End Try
        End Function

    End Class
    ''' <summary>
    ''' Print request handed to AddWatermarkImage. Action decides whether a print step is written at
    ''' all, and most fields go into the Messg script call as text. Printername, Duplex, Sort,
    ''' PrintMonochrom and Binnum also drive the driver changes in SetAdvancedPrinterOptions.
    ''' </summary>
    Public Class PDFPrinterSettings
        Public Printername As String
        Public Binnum As String
        Public FromPage As Long
        Public ToPage As Long
        ''' <summary>
        ''' Zero and negative page bounds both reach the script call as 0; for example, FromPage -3
        ''' is sent as 0 and FromPage 5 as 5.
        ''' </summary>
        Public Function Getfrompage() As Long
            If FromPage > 0 Then Return FromPage Else Return 0
        End Function
        Public Function Gettopage() As Long
            If ToPage > 0 Then Return ToPage Else Return 0
        End Function
        Public Duplex As duplexmode
        Public PICKTRAYBYPDFSIZE As Boolean
        Public PRINTSCALING As Boolean
        ''' <summary>
        ''' Copies goes into the script call as a bare number, with no lower bound applied here.
        ''' </summary>
        Public Copies As Long
        Public Action As PrintAction
        Public PrintReverse As Boolean
        Public Sort As collate
        Public PrintMonochrom As colormode
        Public OddOrEven As oddoreven
        Public Scalehandling As scalehandling
        Public RotateAndCenter As Boolean
        Public PrintContent As Printcontent
        Public Papersize As String

        Public BookletBinding As BookletBinding
        Public BookletDuplexMode As BookletDuplexMode
        Public BookletSubsetFrom As Integer
        Public BookletSubsetTo As Integer
        Public BookletNuPRotate As Boolean
        Public nUpNumPagesH As Integer
        Public nUpNumPagesV As Integer
        Public nUpPageBorder As Boolean
        Public nUpPageOrder As nUpPageOrder

        Public WatermarkA As WatermarkSettings
        Public WatermarkB As WatermarkSettings
        Public Margins As marginsettings

        ''' <summary>
        ''' One page across and down, as fprintdialog's n-up controls start at 1.
        ''' </summary>
        Public Sub New()
            nUpNumPagesH = 1
            nUpNumPagesV = 1
        End Sub
        ''' <summary>
        ''' Made late-bound by the plug-in with the printer's name.
        ''' </summary>
        Public Sub New(ByVal NewPrintername As String)
            Me.New()
            Printername = NewPrintername
        End Sub
    End Class
    Public Enum nUpPageOrder As Integer
        Horizontal = 0
        HorizontalReversed = 1
        Vertical = 2
        VerticalReversed = 3
    End Enum




    ''' <summary>
    ''' Both are replaced with fresh defaults in PDFViewer_Load. SetAdvancedPrinterOptions reads
    ''' m_printersettings, not the object passed to AddWatermarkImage, so that field must hold the
    ''' current request before a driver change.
    ''' </summary>
    Private m_viewersettings As PDFViewerSettings
    Private m_printersettings As PDFPrinterSettings
    ''' <summary>
    ''' Setting this property reruns the last rewrite with the new viewer settings, so the displayed
    ''' file reflects them at once; setting CurrentPrinterSettings only stores the value.
    ''' </summary>
    Public Property CurrentViewerSettings() As PDFViewerSettings
        Get
            Return m_viewersettings
        End Get
        Set(ByVal Value As PDFViewerSettings)
            Try
                m_viewersettings = Value
                ReloadViewerIfIni()
            Catch ex As Exception
                xGlobal.mylog.AddLogData("CurrentViewerSettings:", ex.Message, True)
            End Try
        End Set
    End Property
    Public Property CurrentPrinterSettings() As PDFPrinterSettings
        Get
            Return m_printersettings
        End Get
        Set(ByVal Value As PDFPrinterSettings)
            m_printersettings = Value
        End Set
    End Property


    ''' <summary>
    ''' Rewrites filename into the fixed temp file pdfvjr.pdf and points the viewer at it through
    ''' src. A Nothing argument keeps the stored field but is still passed on as Nothing, so that
    ''' part of the rewrite is skipped. PrintPDf writes the same temp path, so each call replaces
    ''' the other's output.
    ''' </summary>
    Public Sub OpenPDf(ByVal filename As String, ByVal MyViewerSettings As PDFViewerSettings, ByVal MyPrinterSettings As PDFPrinterSettings)
        Try
            Dim tmpname As String = System.IO.Path.GetTempPath
            tmpname = System.IO.Path.Combine(tmpname, "pdfvjr.pdf")
            If IsNothing(MyViewerSettings) = False Then m_viewersettings = MyViewerSettings
            If IsNothing(MyPrinterSettings) = False Then m_printersettings = MyPrinterSettings
            If AddWatermarkImage(filename, tmpname, "", MyViewerSettings, MyPrinterSettings) = True Then
                ' When the rewrite fails, the viewer keeps whatever it showed before.
                axpdf1.src = tmpname
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("OpenPDf:", ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the control itself so further calls can follow the open.
    ''' </summary>
    Public Function OpenPDf(ByVal filename As String) As PDFViewer
        Try
            OpenPDf(filename, Nothing, Nothing)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("OpenPDf:", ex.Message, True)
        End Try
        Return Me
    End Function
    Public Function GetLogInfos() As String
        Return xGlobal.mylog.GetAllMessageAsString
    End Function


    ''' <summary>
    ''' Exchanges settings with fprintdialog through the shared xGlobal.xsett: the caller's object
    ''' goes in before IniForm, and on OK the caller's variable is replaced by whatever
    ''' xGlobal.xsett then holds. On Cancel the variable is left alone. Unlike most members here, an
    ''' exception is not caught.
    ''' </summary>
    Public Function GetSettingsFromDialog(ByVal filename As String, ByRef MyPrinterSett As PDFPrinterSettings) As Boolean
        ' The dialog of the last call is closed by now and is released before it is replaced.
        If IsNothing(myprintdiag) = False Then myprintdiag.Dispose()
        myprintdiag = New fprintdialog()
        xGlobal.xsett = MyPrinterSett
        myprintdiag.IniForm(filename)
        If myprintdiag.ShowDialog() = DialogResult.OK Then
            MyPrinterSett = xGlobal.xsett
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rewrites the file with the print settings only, into pdfvjr.pdf, and loads the result into
    ''' the separate print control. The print options travel inside that file as a script call, and
    ''' driver changes happen during the rewrite, so nothing else is sent to the control.
    ''' </summary>
    Public Sub PrintPDf(ByVal filename As String, ByVal MyPrinterSett As PDFPrinterSettings)
        Try
            Dim tmpname As String = System.IO.Path.GetTempPath
            tmpname = System.IO.Path.Combine(tmpname, "pdfvjr.pdf")
            SetDuplexbyapi = True
            ' Stored before the rewrite because SetAdvancedPrinterOptions, called inside it, reads
            ' m_printersettings rather than the argument.
            m_printersettings = MyPrinterSett
            If AddWatermarkImage(filename, tmpname, "", Nothing, MyPrinterSett) = True Then
                If IsNothing(axpdfprint) = True Then
                    axpdfprint = New axAcroPDFLib.AxAcroPDF()
                    axpdfprint.Name = "axCtrlpr1"
                    Me.Controls.Add(axpdfprint)
                    ' Pumps pending window messages after the new control is added, so it can
                    ' finish creating before LoadFile is called. This happens only once, when the
                    ' print control is first made.
                    For ni As Long = 1 To 2000
                        System.Windows.Forms.Application.DoEvents()
                    Next
                End If
                axpdfprint.LoadFile(tmpname)
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("PrintPDf:", ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Stamps the image under every page and loads the result into the viewer, with no viewer or
    ''' printer settings applied. An empty value in any of the three paths shows a message box and
    ''' returns before any file is touched.
    ''' </summary>
    Public Sub AddWatermark(ByVal SourcePathPDF As String, ByVal DestPathPDF As String, ByVal WatermarkImagePath As String)
        Try
            If SourcePathPDF = "" Or WatermarkImagePath = "" Or DestPathPDF = "" Then
                MsgBox("Please Enter Required Data", MsgBoxStyle.OkOnly, "Required Data Missing")
                Exit Sub
            End If
            If AddWatermarkImage(SourcePathPDF, DestPathPDF, WatermarkImagePath, Nothing, Nothing) = True Then
                axpdf1.LoadFile(DestPathPDF)
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("AddWatermark:", ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the last successful rewrite from the original input to the same output with the
    ''' stored settings. Each rewrite resets the printer settings' Action to NotSet, so a reload
    ''' writes no print step unless Action was set again on that object.
    ''' </summary>
    Private Sub ReloadViewerIfIni()
        Try
            If Currentinput = "" Or Currentoutput = "" Then Exit Sub
            If AddWatermarkImage(Currentinput, Currentoutput, "", m_viewersettings, m_printersettings) = True Then
                axpdf1.LoadFile(Currentoutput)
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("ReloadViewerIfIni:", ex.Message, True)
        End Try
    End Sub
    Private Sub speedupitext()

    End Sub
    ''' <summary>
    ''' Places JRPDFPRINT.js in the javascripts folder, under the user's application data, that
    ''' matches the viewer version. The version text is tested against each tag in array order, and
    ''' the first match picks the folder. With no match, nothing is installed.
    ''' </summary>
    Private Sub checkscript()

        If IsNothing(axpdf1) = True Then Exit Sub
        Dim myfilename As String = "JRPDFPRINT.js"
        Dim myver As String = ""
        Try
            ' If the control cannot report its versions, the check ends silently.
            myver = CStr(axpdf1.GetVersions())
        Catch ex As Exception
            Exit Sub
        End Try
        ' The three arrays run in parallel: entry n of xsearchver selects entry n of xinstall and
        ' xtarget. All three must keep the same order and the length that verscount gives.
        Dim verscount As Integer = 10
        Dim xsearchver(9) As String
        Dim xinstall(9) As String
        Dim xtarget(9) As String

        xsearchver(0) = "=15"
        xsearchver(1) = "=14"
        xsearchver(2) = "=13"
        xsearchver(3) = "=12"
        xsearchver(4) = "=11"
        xsearchver(5) = "=10"
        xsearchver(6) = "=9"
        xsearchver(7) = "=8"
        xsearchver(8) = "=7"
        xsearchver(9) = "=6"

        xinstall(0) = "Adobe\Acrobat\15.0"
        xinstall(1) = "Adobe\Acrobat\14.0"
        xinstall(2) = "Adobe\Acrobat\13.0"
        xinstall(3) = "Adobe\Acrobat\12.0"
        xinstall(4) = "Adobe\Acrobat\11.0"
        xinstall(5) = "Adobe\Acrobat\10.0"
        xinstall(6) = "Adobe\Acrobat\9.0"
        xinstall(7) = "Adobe\Acrobat\8.0"
        xinstall(8) = "Adobe\Acrobat\7.0"
        xinstall(9) = "Adobe\Acrobat\6.0"

        xtarget(0) = "\javascripts"
        xtarget(1) = "\javascripts"
        xtarget(2) = "\javascripts"
        xtarget(3) = "\javascripts"
        xtarget(4) = "\javascripts"
        xtarget(5) = "\javascripts"
        xtarget(6) = "\javascripts"
        xtarget(7) = "\javascripts"
        xtarget(8) = "\javascripts"
        xtarget(9) = "\javascripts"

        Dim xinstalled As Boolean = False
        Dim xtargetfull As String = ""
        Dim xpseudoinsname As String = ""
        For xverswitcher As Long = 0 To verscount - 1
            xGlobal.mylog.AddLogData("Checkscript:", xsearchver(xverswitcher), False)
            ' Tags are tried from the first entry on, so when the version text holds several tags,
            ' the earliest one in the array wins.
            If myver.Contains(xsearchver(xverswitcher)) Then
                xtargetfull = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), xinstall(xverswitcher) + xtarget(xverswitcher) + "\" + myfilename)
                Dim storedversion As Integer = My.Settings.currentjsver
                Dim scriptversion As Integer = 2
                ' Installs when the script file is absent or the recorded version is older; for
                ' example, a stored 1 against scriptversion 2 recopies even when the file exists.
                If System.IO.File.Exists(xtargetfull) = False Or storedversion < scriptversion Then
                    xGlobal.mylog.AddLogData("Checkscript:", "install for version" + xsearchver(xverswitcher), False)
                    xtargetfull = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), xinstall(xverswitcher) + xtarget(xverswitcher))
                    Dim ydir As New System.IO.DirectoryInfo(xtargetfull)
                    ' A failure to create the folder is only logged; the copy below then fails,
                    ' which leads to the message for the user.
                    If ydir.Exists = False Then
                        Try
                            System.IO.Directory.CreateDirectory(xtargetfull)
                        Catch ex As Exception
                            xGlobal.mylog.AddLogData("Checkscript:", "can not create dir " + ex.Message, True)
                        End Try
                    End If
                    Try
                        xpseudoinsname = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
                        xpseudoinsname = System.IO.Path.Combine(xpseudoinsname, myfilename)
                        xtargetfull = System.IO.Path.Combine(xtargetfull, myfilename)
                        ' The True argument overwrites an older copy already in place.
                        If System.IO.File.Exists(xtargetfull) = False Or storedversion < scriptversion Then System.IO.File.Copy(xpseudoinsname, xtargetfull, True)
                        xinstalled = True
                    Catch ex As Exception
                        xGlobal.mylog.AddLogData("Checkscript:", "copy error " + ex.Message, True)
                    End Try
                    ' When the copy failed, the user gets a message asking to copy the file by
                    ' hand, and Explorer windows open on the program folder and the target folder.
                    If xinstalled = False Then
                        MsgBox("Das für die erweiterten Druckfunktionen benötigte script konnte vermutlich wegen fehlender Berechtigung nicht ins Zielverzeichnis von Adobe Reader kopiert werden. Kopieren Sie bitte die Datei " + myfilename + " nach " + xtarget(xverswitcher))
                        Process.Start("explorer.exe", System.Windows.Forms.Application.StartupPath)
                        Process.Start("explorer.exe", System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), xinstall(xverswitcher) + xtarget(xverswitcher)))
                    End If
                    ' The stored version is written after either outcome of the copy, so later
                    ' starts only check whether the file exists.
                    Try
                        My.Settings.currentjsver = scriptversion
                        My.Settings.Save()
                    Catch ex As Exception
                        xGlobal.mylog.AddLogData("Checkscript:", " can not update version Info ", True)
                    End Try
                Else
                    xGlobal.mylog.AddLogData("Checkscript:", " found script ", False)
                End If
                ' Returns after the first matching tag, whatever happened during the install.
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes a copy of fileName with every page scaled down and shifted so the margins stay empty.
    ''' The new document takes page 1's rotated size and uses zero margins of its own. Returns False
    ''' if anything throws, and the caller then keeps the unmodified file.
    ''' </summary>
    Private Function AddMargin(ByVal fileName As String, ByVal outputPath As String, ByVal Currentmargin As marginsettings) As Boolean
        Dim retval As Boolean = False
        Dim pcb As iTextSharp.text.pdf.PdfContentByte = Nothing
        Dim newPage As iTextSharp.text.pdf.PdfImportedPage = Nothing
        Dim padding_topA As Integer = 0
        Dim padding_left, padding_bottom, padding_right, padding_top As Integer
        Dim newWidthpc As Double = 0
        Dim newHeightpc As Double = 0
        Dim oldwidth As Integer = 0
        Dim oldheight As Integer = 0
        Dim marginReader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim numberOfPages As Integer = 0
        Dim marginDocument As iTextSharp.text.Document = Nothing
        Dim marginWriter As iTextSharp.text.pdf.PdfWriter = Nothing
        Dim marginStream As FileStream = Nothing
        Dim rotation1 As Integer = 0

        padding_left = Currentmargin.left
        padding_right = Currentmargin.right
        padding_top = Currentmargin.top
        padding_bottom = Currentmargin.bottom

        ' Converts millimetres to points at 72 / 25.4 ≈ 2.8346 per mm, rounded by CInt; for
        ' example, 10 mm becomes 28 points.
        If Currentmargin.Unit = MarginUnits.MM Then
            padding_left = CInt(2.8346 * Currentmargin.left)
            padding_right = CInt(2.8346 * Currentmargin.right)
            padding_top = CInt(2.8346 * Currentmargin.top)
            padding_bottom = CInt(2.8346 * Currentmargin.bottom)

        End If
        Try
            marginReader = New iTextSharp.text.pdf.PdfReader(fileName)
            numberOfPages = marginReader.NumberOfPages
            marginDocument = New iTextSharp.text.Document(marginReader.GetPageSizeWithRotation(1), padding_topA, padding_topA, padding_topA, padding_topA)
            ' iTextSharp.LGPLv2.Core leaves the output stream open on Close, and Mono will not open
            ' the file again while it is, so the stream and the reader are closed on every exit.
            marginStream = New FileStream(outputPath, FileMode.Create)
            marginWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(marginDocument, marginStream)
            marginDocument.Open()
            pcb = marginWriter.DirectContent
            For pageInt As Integer = 1 To numberOfPages
                marginDocument.NewPage()
                newPage = marginWriter.GetImportedPage(marginReader, pageInt)
                rotation1 = marginReader.GetPageRotation(pageInt)
                oldwidth = CInt(newPage.PdfWriter.PageSize.Width)
                oldheight = CInt(newPage.PdfWriter.PageSize.Height)
                ' The expression /(x/100)*0.01 cancels to (old - margins) / old; for example,
                ' width 595 with 28 + 28 points gives 539 / 595 ≈ 0.906. The old size is read from
                ' the writer, whose page size came from page 1, so every page is scaled against
                ' that size.
                newWidthpc = ((oldwidth) - (padding_left + padding_right)) / (oldwidth / 100) * 0.01
                newHeightpc = ((oldheight) - (padding_top + padding_bottom)) / (oldheight / 100) * 0.01
                ' For pages rotated 90 or 270 degrees the matrix swaps x and y with a sign
                ' flip to match the page rotation, which is why the offsets use the rotated
                ' height or width: 90 starts at the left and top margins, 270 at the right and
                ' bottom ones. Every other rotation, 180 included, takes the plain scaled
                ' placement.
                If rotation1 = 90 Then
                    pcb.AddTemplate(newPage, 0, CSng(newHeightpc * -1), CSng(newWidthpc), 0, padding_left, marginReader.GetPageSizeWithRotation(pageInt).Height - padding_top)
                ElseIf rotation1 = 270 Then
                    pcb.AddTemplate(newPage, 0, CSng(newHeightpc), CSng(newWidthpc * -1), 0, marginReader.GetPageSizeWithRotation(pageInt).Width - padding_right, padding_bottom)
                Else
                    ' For unrotated pages, the factors scale x and y and the origin moves to the
                    ' left and bottom margins; for example, 0.906 of the width drawn from x = 28.
                    pcb.AddTemplate(newPage, CSng(newWidthpc), 0, 0, CSng(newHeightpc), padding_left, padding_bottom)
                End If
            Next pageInt
            marginDocument.Close()
            marginWriter.Close()
            ' The result becomes True only after both closes succeed.
            retval = True
        Catch ex As Exception
            xGlobal.mylog.AddLogData("AddMargin:", ex.Message, True)
        Finally
            If IsNothing(marginStream) = False Then marginStream.Close()
            If IsNothing(marginReader) = False Then marginReader.Close()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Reads sourceFile, possibly through margin copies, and writes outputFile with viewer
    ''' preferences, permissions, a print or view script call, text watermarks and an optional
    ''' image. Returns True only when the stamper closed without error, and only then updates
    ''' Currentinput and Currentoutput. Any non-Nothing printer settings object leaves with Action
    ''' set to NotSet.
    ''' </summary>
    Private Function AddWatermarkImage(ByVal sourceFile As String, ByVal outputFile As String, ByVal watermarkImage As String, ByVal MyViewerSettings As PDFViewerSettings, ByVal MyPrinterSett As PDFPrinterSettings) As Boolean
        Dim retval As Boolean = False
        Dim watermark As iTextSharp.text.Image = Nothing
        Dim reader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim firstpagesize As iTextSharp.text.Rectangle

        Dim stamper As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim outputStream As FileStream = Nothing
        Dim inputFile As String = sourceFile
        Dim cb As iTextSharp.text.pdf.PdfContentByte = Nothing
        watermark = Nothing
        cb = Nothing
        firstpagesize = Nothing
        ' The script check runs on the control's first rewrite, before any file work.
        If scriptischecked = False Then checkscript()
        scriptischecked = True

        ' A missing source is replaced by a notice PDF in the temp folder that names the path, so
        ' the viewer shows why nothing loaded. inputFile still keeps the missing path.
        If File.Exists(sourceFile) = False Then
            Try
                Dim pdfDoc As iTextSharp.text.Document = New iTextSharp.text.Document()
                Dim filename As String = System.IO.Path.GetTempPath
                filename = System.IO.Path.Combine(filename, "jrpdfempty.pdf")
                Dim pdfStream As New FileStream(filename, FileMode.Create)
                PdfWriter.GetInstance(pdfDoc, pdfStream)
                pdfDoc.Open()
                pdfDoc.Add(New Paragraph("Path: " + sourceFile))
                pdfDoc.Add(New Paragraph("Can not load pdf file"))
                pdfDoc.Close()
                pdfStream.Close()
                sourceFile = filename
            Catch ex As Exception
                xGlobal.mylog.AddLogData("AddWatermarkImage: create path warning ", ex.Message, True)
            End Try
        End If

        Try

            ' This check still fails only when the notice file could not be written either.
            If File.Exists(sourceFile) Then
                ' Viewer margins are applied first and printer margins to that result. With both
                ' active the empty borders roughly add up, since the second shrink works on pages
                ' that are already shrunk.
                If IsNothing(MyViewerSettings) = False Then
                    If MyViewerSettings.Margins.Active = True Then
                        Dim filename As String = System.IO.Path.GetTempPath
                        filename = System.IO.Path.Combine(filename, "pdtempmarg.pdf")
                        If AddMargin(sourceFile, filename, MyViewerSettings.Margins) = True Then sourceFile = filename
                    End If
                End If
                If IsNothing(MyPrinterSett) = False Then
                    If MyPrinterSett.Margins.Active = True Then
                        Dim filename As String = System.IO.Path.GetTempPath
                        ' Its own name, as the viewer margin copy may be the source here.
                        filename = System.IO.Path.Combine(filename, "pdtempmargp.pdf")
                        If AddMargin(sourceFile, filename, MyPrinterSett.Margins) = True Then sourceFile = filename
                    End If
                End If

                ' firstpagesize, read with rotation, is the frame the image watermark is fitted to
                ' on every page.
                reader = New PdfReader(sourceFile)
                PageCount = reader.NumberOfPages
                firstpagesize = reader.GetPageSizeWithRotation(1)
                outputStream = New FileStream(outputFile, FileMode.Create)
                stamper = New PdfStamper(reader, outputStream)

                Dim Zoom As Long = 0
                Dim Zoomvalmode As Integer = 0
                Dim Tolayout As Integer = 0
                Dim Makeviewersettings As Boolean = False
                ' Viewer settings write the preferences and permissions and ask for a Viewx call.
                ' A print action below cancels that call in favour of Messg, which carries the
                ' same zoom and layout values.
                If IsNothing(MyViewerSettings) = False Then
                    Zoom = MyViewerSettings.Zoom
                    Zoomvalmode = MyViewerSettings.ZoomMode
                    Tolayout = MyViewerSettings.PageLayout
                    Makeviewersettings = True
                    ' ViewerPreferences sets the page mode bits in one step; each
                    ' AddViewerPreference after it writes a boolean entry explicitly as true or
                    ' false.
                    stamper.ViewerPreferences = MyViewerSettings.PageMode + MyViewerSettings.FSPageMode
                    If MyViewerSettings.HideToolbar = True Then
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.HIDETOOLBAR, PdfBoolean.PDFTRUE)
                    Else
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.HIDETOOLBAR, PdfBoolean.PDFFALSE)
                    End If
                    If MyViewerSettings.HideMenubar = True Then
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.HIDEMENUBAR, PdfBoolean.PDFTRUE)
                    Else
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.HIDEMENUBAR, PdfBoolean.PDFFALSE)
                    End If
                    If MyViewerSettings.HideWindowUI = True Then
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.HIDEWINDOWUI, PdfBoolean.PDFTRUE)
                    Else
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.HIDEWINDOWUI, PdfBoolean.PDFFALSE)
                    End If
                    If MyViewerSettings.FitWindow = True Then
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.FITWINDOW, PdfBoolean.PDFTRUE)
                    Else
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.FITWINDOW, PdfBoolean.PDFFALSE)
                    End If
                    If MyViewerSettings.CenterWindow = True Then
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.CENTERWINDOW, PdfBoolean.PDFTRUE)
                    Else
                        stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.CENTERWINDOW, PdfBoolean.PDFFALSE)
                    End If
                    Dim zempty(-1) As Byte
                    ' SetEncryption receives this permission value, so every rewrite with viewer
                    ' settings writes an encrypted file carrying these flags.
                    Dim avval As Integer = MyViewerSettings.GetAllowval
                    stamper.SetEncryption(zempty, zempty, avval, False)
                End If
                If IsNothing(MyPrinterSett) = False Then
                    ' The printer-name branch needs a name as well as an action. The duplex
                    ' preference is written for any print action, and duplexmode.None writes none.
                    If MyPrinterSett.Action <> PrintAction.NotSet Then
                        If MyPrinterSett.Printername <> "" Then
                            ' The printer changed for the last print gets its own values back first.
                            If IsNothing(setprinteroption) = False Then SetAdvancedPrinterOptions(True)
                            ' A fresh component for the new name; driver values change during this
                            ' rewrite, before any viewer loads the file.
                            setprinteroption = New qPrintComponent.PrintComponent
                            setprinteroption.printername = MyPrinterSett.Printername
                            SetAdvancedPrinterOptions(False)
                        End If
                        Select Case MyPrinterSett.Duplex
                            Case duplexmode.None
                            Case duplexmode.SIMPLEX
                                stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.DUPLEX, iTextSharp.text.pdf.PdfName.SIMPLEX)
                            Case duplexmode.DUPLEXFLIPLONGEDGE
                                stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.DUPLEX, iTextSharp.text.pdf.PdfName.DUPLEXFLIPLONGEDGE)
                            Case duplexmode.DUPLEXFLIPSHORTEDGE
                                stamper.AddViewerPreference(iTextSharp.text.pdf.PdfName.DUPLEX, iTextSharp.text.pdf.PdfName.DUPLEXFLIPSHORTEDGE)
                        End Select
                    End If
                End If
                If IsNothing(MyPrinterSett) = False Then
                    If MyPrinterSett.Action <> PrintAction.NotSet Then
                        Makeviewersettings = False
                        'set Printername, FromPage, ToPage, Silent, Copycount, Reverse, Monochrom, Oddeven, PageScaling, FickAndCenter,
                        'PrintContent,  hPickTrayByPDFSize, BookletBinding, BookletDuplex, BookletSubsetFrom, BookletSubsetTo, BookletNuP, NumPagesH, NumPagesV, nUpPageBorder 
                        Dim drucker_dialog As String
                        Dim drucker_copies As String
                        Dim drucker_reverse As String
                        Dim drucker_monoc As String
                        Dim drucker_oddeve As String
                        Dim drucker_scalin As String
                        Dim drucker_rotate As String
                        Dim drucker_picktr As String
                        Dim drucker_bookle As String
                        Dim drucker_nupbor As String
                        Dim drucker_nupord As String
                        Dim drucker_bookletbinding As String
                        Dim drucker_bookletDuplexMode As String
                        Dim drucker_BookletDuplexSubsetfrom As String
                        Dim drucker_BookletDuplexSubsetTo As String
                        Dim drucker_Nupnumh As String
                        Dim drucker_Nupnumv As String
                        Dim drucker_Fromp As String
                        Dim drucker_Top As String
                        ' Every value becomes text here; enums go out as their integer values, for
                        ' example BookletBinding.RightTal as 3 and nUpPageOrder.Vertical as 2.
                        drucker_bookletbinding = CStr(MyPrinterSett.BookletBinding)
                        drucker_bookletDuplexMode = CStr(MyPrinterSett.BookletDuplexMode)
                        drucker_BookletDuplexSubsetfrom = CStr(MyPrinterSett.BookletSubsetFrom)
                        drucker_BookletDuplexSubsetTo = CStr(MyPrinterSett.BookletSubsetTo)

                        drucker_Nupnumh = CStr(MyPrinterSett.nUpNumPagesH)
                        drucker_Nupnumv = CStr(MyPrinterSett.nUpNumPagesV)
                        drucker_nupord = CStr(MyPrinterSett.nUpPageOrder)
                        drucker_Fromp = CStr(MyPrinterSett.Getfrompage)
                        drucker_Top = CStr(MyPrinterSett.Gettopage)
                        Dim drucker_startcontent As Integer
                        ' Only WithDialog and Silent reach this point, and Silent sends '0'.
                        If MyPrinterSett.Action = PrintAction.WithDialog Then
                            drucker_dialog = "1"
                        Else
                            drucker_dialog = "0"
                        End If
                        drucker_copies = CStr(MyPrinterSett.Copies)
                        If MyPrinterSett.PrintReverse = True Then
                            drucker_reverse = "1"
                        Else
                            drucker_reverse = "0"
                        End If
                        ' Only Monochrom sends '1'; NotSet and Color both send '0'.
                        If MyPrinterSett.PrintMonochrom = colormode.Monochrom Then

                            drucker_monoc = "1"
                        Else
                            drucker_monoc = "0"
                        End If
                        If MyPrinterSett.RotateAndCenter = True Then
                            drucker_rotate = "1"
                        Else
                            drucker_rotate = "0"
                        End If
                        If MyPrinterSett.PICKTRAYBYPDFSIZE = True Then
                            drucker_picktr = "1"
                        Else
                            drucker_picktr = "0"
                        End If
                        If MyPrinterSett.BookletNuPRotate = True Then
                            drucker_bookle = "1"
                        Else
                            drucker_bookle = "0"
                        End If
                        If MyPrinterSett.nUpPageBorder = True Then
                            drucker_nupbor = "1"
                        Else
                            drucker_nupbor = "0"
                        End If
                        drucker_oddeve = CStr(MyPrinterSett.OddOrEven)
                        drucker_scalin = CStr(MyPrinterSett.Scalehandling)
                        ' PrintContent stays an Integer here and is turned into text where the
                        ' call string is built.
                        drucker_startcontent = CInt(MyPrinterSett.PrintContent)
                        ' The string fixes the argument order and quoting of the Messg call:
                        ' printer name in quotes, from page, to page and copies as bare
                        ' numbers, every other value in single quotes, ending with zoom, zoom
                        ' mode and layout. Example start: Messg('P1',0,0,'1',2,'0',... Adding,
                        ' removing or moving a value changes every later position, so the
                        ' receiving script must change with it. The printer name has its \ and '
                        ' escaped, so a name such as \\server\Bob's stays one script string.
                        stamper.JavaScript = "Messg('" + Replace(Replace(MyPrinterSett.Printername, "\", "\\"), "'", "\'") + "'," + drucker_Fromp + "," + _
                            drucker_Top + ",'" + drucker_dialog + "'," + _
                            drucker_copies + ",'" + drucker_reverse + "','" + drucker_monoc + "','" + _
                            drucker_oddeve + "','" + drucker_scalin + "','" + drucker_rotate + "','" + _
                            drucker_startcontent.ToString + "','" + drucker_picktr + "','" + drucker_bookletbinding + "','" + drucker_bookletDuplexMode + "','" + drucker_BookletDuplexSubsetfrom + "','" + drucker_BookletDuplexSubsetTo + "','" + drucker_bookle + "','" + _
                            drucker_Nupnumh + "','" + drucker_Nupnumv + "','" + drucker_nupbor + "','" + drucker_nupord + "','" + _
                            Zoom.ToString + "','" + Zoomvalmode.ToString + "','" + Tolayout.ToString + "');"
                    End If
                End If
                ' Viewx is written only with viewer settings and no print action. Both assignments
                ' target the same document script, and at most one of them runs per rewrite.
                If Makeviewersettings = True Then
                    stamper.JavaScript = "Viewx('" + Zoom.ToString + "','" + Zoomvalmode.ToString + "','" + Tolayout.ToString + "')"
                End If
                If IsNothing(MyViewerSettings) = False Then
                    ' A watermark is stamped only when at least one of its four flags is set, so
                    ' constructor defaults stamp nothing. Viewer watermarks go first, so printer
                    ' watermark text is drawn above them.
                    If MyViewerSettings.WatermarkA.Visible_OnEvenPage Or MyViewerSettings.WatermarkA.Visible_OnFirstPage Or MyViewerSettings.WatermarkA.Visible_OnLastPage Or MyViewerSettings.WatermarkA.Visible_OnOddPage Then AddWatermarkTexta(reader, stamper, MyViewerSettings.WatermarkA)
                    If MyViewerSettings.WatermarkB.Visible_OnEvenPage Or MyViewerSettings.WatermarkB.Visible_OnFirstPage Or MyViewerSettings.WatermarkB.Visible_OnLastPage Or MyViewerSettings.WatermarkB.Visible_OnOddPage Then AddWatermarkTexta(reader, stamper, MyViewerSettings.WatermarkB)
                End If
                If IsNothing(MyPrinterSett) = False Then
                    If MyPrinterSett.WatermarkA.Visible_OnEvenPage Or MyPrinterSett.WatermarkA.Visible_OnFirstPage Or MyPrinterSett.WatermarkA.Visible_OnLastPage Or MyPrinterSett.WatermarkA.Visible_OnOddPage Then AddWatermarkTexta(reader, stamper, MyPrinterSett.WatermarkA)
                    If MyPrinterSett.WatermarkB.Visible_OnEvenPage Or MyPrinterSett.WatermarkB.Visible_OnFirstPage Or MyPrinterSett.WatermarkB.Visible_OnLastPage Or MyPrinterSett.WatermarkB.Visible_OnOddPage Then AddWatermarkTexta(reader, stamper, MyPrinterSett.WatermarkB)
                End If
                ' Unless registr.istvollversion is True, a fixed 48-point notice is stamped
                ' diagonally and centred on every page, above all other text watermarks.
                If registr.istvollversion = False Then AddWatermarkTexta(reader, stamper, New WatermarkSettings(48) With {.FontSize = 48, .PosX = textposhor.center, .PosY = textposvert.center, .Visible_OnEvenPage = True, .Visible_OnFirstPage = True, .Visible_OnLastPage = True, .Visible_OnOddPage = True, .align = textalign.center, .Text = "VALLAREN PDF is not licensed", .Rotation = 45})
                If watermarkImage <> "" Then

                    watermark = iTextSharp.text.Image.GetInstance(watermarkImage)

                    ' Images larger than page 1 in either direction are scaled to fit, keeping
                    ' aspect, and centred; smaller ones keep their size and are centred. For
                    ' example, 1000 x 500 on a 595 x 842 page becomes 595 x 297.5 at x 0, y
                    ' 272.25.
                    If watermark.Width > firstpagesize.Width OrElse watermark.Height > firstpagesize.Height Then
                        watermark.ScaleToFit(firstpagesize.Width, firstpagesize.Height)
                        Dim wmleft = (firstpagesize.Width - watermark.ScaledWidth) / 2
                        Dim wmtop = (firstpagesize.Height - watermark.ScaledHeight) / 2
                        watermark.SetAbsolutePosition(wmleft, wmtop)
                    Else
                        Dim wmleft = (firstpagesize.Width - watermark.Width) / 2
                        Dim wmtop = (firstpagesize.Height - watermark.Height) / 2
                        watermark.SetAbsolutePosition(wmleft, wmtop)
                    End If

                    PageCount = reader.NumberOfPages
                    For watermarkOnPage As Integer = 1 To CInt(PageCount)
                        ' Under content puts the image beneath the page's own content, while text
                        ' watermarks use over content and sit above it.
                        cb = stamper.GetUnderContent(watermarkOnPage)
                        cb.AddImage(watermark)
                    Next
                End If
                stamper.Close()
                ' Currentinput records the caller's path, not the margin copy, so a reload
                ' applies the margins to the original pages once.
                Currentinput = inputFile
                Currentoutput = outputFile
                retval = True
            Else
                xGlobal.mylog.AddLogData("AddWatermarkImage:", "File not found " + sourceFile, True)
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("AddWatermarkImage:", ex.Message, True)
        Finally
            ' A failed stamp would otherwise keep the output file open and locked.
            If IsNothing(outputStream) = False Then outputStream.Close()
            If IsNothing(reader) = False Then reader.Close()
        End Try
        ' This runs on failure too, so a print request never carries over to a later rewrite with
        ' the same settings object.
        If IsNothing(MyPrinterSett) = False Then MyPrinterSett.Action = PrintAction.NotSet
        Return retval
    End Function
    ''' <summary>
    ''' Draws one text watermark on the pages its flags select. Positions come from the first page's
    ''' size only, so other page sizes get the same coordinates. The Font fallback changes only the
    ''' local copy of the structure, so the caller's Font stays Nothing.
    ''' </summary>
    Private Shared Sub AddWatermarkTexta(ByRef reader As iTextSharp.text.pdf.PdfReader, ByRef stamper As iTextSharp.text.pdf.PdfStamper, ByVal CurrentWatermark As WatermarkSettings)
        Dim gState As iTextSharp.text.pdf.PdfGState = Nothing
        Dim pageRectangle As iTextSharp.text.Rectangle = Nothing
        Dim overContent As iTextSharp.text.pdf.PdfContentByte = Nothing
        Dim numberOfPages As Integer = 0
        Dim documentPageCanBeAdded As Boolean
        Dim xpos As Single
        Dim ypos As Single
        Try
            pageRectangle = reader.GetPageSizeWithRotation(1)
            If CurrentWatermark.Font Is Nothing Then
                CurrentWatermark.Font = BaseFont.CreateFont("Helvetica", BaseFont.CP1252, False)
            End If
            gState = New iTextSharp.text.pdf.PdfGState()
            ' One opacity serves fill and stroke; for example, 0.3 draws the text at 30% opacity.
            gState.FillOpacity = CurrentWatermark.FontOpacity
            gState.StrokeOpacity = CurrentWatermark.FontOpacity
            numberOfPages = reader.NumberOfPages
            For currentPageIndex As Integer = 1 To numberOfPages Step 1
                overContent = stamper.GetOverContent(currentPageIndex)
                'Zuerst ermitteln, ob das Wasserzeichen auf dieser Seite gesetzt werden kann
                documentPageCanBeAdded = True
                ' Page 1 obeys only the first-page flag and the last page only the last-page flag;
                ' other pages follow parity. With 5 pages and only the odd flag, just page 3 is
                ' stamped, and a one-page file matches Case 1.
                Select Case currentPageIndex
                    Case 1
                        If CurrentWatermark.Visible_OnFirstPage = False Then documentPageCanBeAdded = False
                    Case numberOfPages
                        If CurrentWatermark.Visible_OnLastPage = False Then documentPageCanBeAdded = False
                    Case Else
                        If currentPageIndex Mod 2 = 1 Then
                            If CurrentWatermark.Visible_OnOddPage = False Then documentPageCanBeAdded = False
                        Else
                            If CurrentWatermark.Visible_OnEvenPage = False Then documentPageCanBeAdded = False
                        End If
                End Select

                ' For a 595-point-wide page: left 20, center_left 198.3, center 297.5,
                ' center_right 457.7, right 575. Any other value keeps 20.
                xpos = 20
                Select Case CurrentWatermark.PosX
                    Case textposhor.center : xpos = pageRectangle.Width / 2
                    Case textposhor.center_left : xpos = pageRectangle.Width / 3
                    Case textposhor.left : xpos = 20
                    Case textposhor.center_right : xpos = pageRectangle.Width / 1.3
                    Case textposhor.right : xpos = pageRectangle.Width - 20
                End Select
                ' For an 842-point-tall page: bottom 50, center_bottom 280.7, center 421,
                ' center_top 601.4, top 792. Any other value keeps 20.
                ypos = 20
                Select Case CurrentWatermark.PosY
                    Case textposvert.center : ypos = pageRectangle.Height / 2
                    Case textposvert.center_top : ypos = pageRectangle.Height / 1.4
                    Case textposvert.top : ypos = pageRectangle.Height - 50
                    Case textposvert.center_bottom : ypos = pageRectangle.Height / 3
                    Case textposvert.bottom : ypos = 50
                End Select

                ' SaveState and RestoreState keep the opacity and colour set here from reaching
                ' content drawn later on the page.
                If documentPageCanBeAdded = True Then
                    With overContent
                        .SaveState()
                        .SetGState(gState)
                        .SetColorFill(New iTextSharp.text.BaseColor(CurrentWatermark.FontColor))
                        .BeginText()
                        .SetFontAndSize(CurrentWatermark.Font, CurrentWatermark.FontSize)
                        .SetTextMatrix(30, 30)

                        .ShowTextAligned(CurrentWatermark.align, CurrentWatermark.Text, xpos, ypos, CurrentWatermark.Rotation)
                        .EndText()
                        .RestoreState()

                    End With
                End If
            Next
        Catch ex As Exception
            xGlobal.mylog.AddLogData("AddWatermarkTexta:", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Static locals keep the printer's previous colour, duplex, collate and tray values
    ''' between an apply call (dorestore False) and a restore call (True), which comes before
    ''' the next apply and when the control is disposed. A value stays NoChange when no change
    ''' was requested, so restoring leaves it alone.
    ''' </summary>
    Private Sub SetAdvancedPrinterOptions(ByVal dorestore As Boolean)
        Static parkbinnum As String
        Static doset As Boolean = False
        Static setintern_Color As Print_Color
        Static setintern_Duplex As Page_Duplex
        Static setintern_collate As Printer_Collate
        Try
            ' On the apply path, each requested value starts at NoChange and is later compared
            ' with it to decide whether the driver is touched at all.
            If dorestore = False Then
                setintern_Color = Print_Color.NoChange
                setintern_Duplex = Page_Duplex.NoChange
                setintern_collate = Printer_Collate.NoChange
                parkbinnum = ""
                Dim setbinnum As String = ""
                parkbinnum = ""
                ' The tray changes only on printers listing more than one bin, and the current
                ' default source is parked for the restore. An empty Binnum requests no tray
                ' change.
                If SetTraybyapi Then
                    If setprinteroption.Information.PrinterInfoQ.iBinNames.Count > 1 Then
                        setbinnum = m_printersettings.Binnum
                        parkbinnum = setprinteroption.Information.PrinterInfo2.DevMode.DefaultSource
                    End If
                End If
                Dim isSetcolormode As Print_Color = Print_Color.NoChange
                setintern_Color = Print_Color.NoChange
                If SetColormodebyapi Then
                    If setprinteroption.Information.PrinterInfoQ.CanProcessColor Then
                        ' The printer's current colour setting is saved before the new one is
                        ' chosen.
                        Select Case m_printersettings.PrintMonochrom
                            Case colormode.Monochrom
                                setintern_Color = setprinteroption.Information.PrinterInfo2.DevMode.Color
                                isSetcolormode = Print_Color.MONOCHROME
                            Case colormode.Color
                                setintern_Color = setprinteroption.Information.PrinterInfo2.DevMode.Color
                                isSetcolormode = Print_Color.COLOR
                            Case colormode.NotSet
                        End Select
                    End If
                End If

                Dim isSetDuplexmode As Page_Duplex = Page_Duplex.NoChange
                setintern_Duplex = Page_Duplex.NoChange
                If SetDuplexbyapi Then
                    If setprinteroption.Information.PrinterInfoQ.CanDuplex Then
                        ' Flip on the long edge is VERTICAL and flip on the short edge is
                        ' HORIZONTAL; None changes nothing.
                        Select Case m_printersettings.Duplex
                            Case duplexmode.DUPLEXFLIPLONGEDGE
                                setintern_Duplex = setprinteroption.Information.PrinterInfo2.DevMode.Duplex
                                isSetDuplexmode = Page_Duplex.VERTICAL
                            Case duplexmode.DUPLEXFLIPSHORTEDGE
                                setintern_Duplex = setprinteroption.Information.PrinterInfo2.DevMode.Duplex
                                isSetDuplexmode = Page_Duplex.HORIZONTAL
                            Case duplexmode.SIMPLEX
                                setintern_Duplex = setprinteroption.Information.PrinterInfo2.DevMode.Duplex
                                isSetDuplexmode = Page_Duplex.SIMPLEX
                            Case duplexmode.None
                        End Select
                    End If
                End If

                Dim isSetCollatemode As Printer_Collate = Printer_Collate.NoChange

                If SetCollatebyapi Then
                    isSetCollatemode = Printer_Collate.NoChange
                    setintern_collate = Printer_Collate.NoChange
                    If setprinteroption.Information.PrinterInfoQ.CanCollate Then
                        Select Case m_printersettings.Sort
                            Case collate.SortON
                                setintern_collate = setprinteroption.Information.PrinterInfo2.DevMode.Collate
                                isSetCollatemode = Printer_Collate.[TRUE]
                            Case collate.SortOff
                                setintern_collate = setprinteroption.Information.PrinterInfo2.DevMode.Collate
                                isSetCollatemode = Printer_Collate.[FALSE]
                            Case collate.NotSet
                        End Select

                    End If
                End If
                ' doset turns True when a bin is named or any requested value differs from
                ' NoChange; only then does the restore path do anything.
                If setbinnum <> "" Or isSetCollatemode <> Printer_Collate.NoChange Or isSetDuplexmode <> Page_Duplex.NoChange Or isSetcolormode <> Print_Color.NoChange Then doset = True
                If doset = True Then
                    ' One call passes the chosen bin, colour, duplex and collate values together,
                    ' and window messages are then pumped 200 times.
                    setprinteroption.Information.PrinterInfo2.DevMode.Copiesall(-1, Page_Orientation.NoChange, "", 0, setbinnum, "", isSetcolormode, isSetDuplexmode, isSetCollatemode)
                    For effskip As Long = 1 To 200
                        System.Windows.Forms.Application.DoEvents()
                    Next
                End If
            Else
                ' Restores the parked bin and the saved colour, duplex and collate values in one
                ' call, then clears doset so a second restore does nothing.
                If doset = True Then
                    setprinteroption.Information.PrinterInfo2.DevMode.Copiesall(-1, Page_Orientation.NoChange, "", 0, parkbinnum, "", setintern_Color, setintern_Duplex, setintern_collate)
                    doset = False
                End If
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("SetAdvancedPrinterOptions:", ex.Message, True)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Creates the shared log when no earlier instance has, sets fresh default settings and creates
    ''' the viewer control. If this fails it is only logged, and Resize retries creating the
    ''' control.
    ''' </summary>
    Private Sub PDFViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If xGlobal.mylog Is Nothing Then
            xGlobal.mylog = New logvalues
        End If
        Try
            ' New printer settings start with n-up 1 x 1 and Action NotSet, so nothing prints
            ' until a caller sets an action.
            m_printersettings = New PDFPrinterSettings()
            m_viewersettings = New PDFViewerSettings
            iniacrolatebinding()
            speedupitext()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("PDFViewer_Load:", ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Puts back the last changed driver values when the control goes away, so the printer does not
    ''' keep this control's changes.
    ''' </summary>
    Private Sub PDFViewer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If IsNothing(setprinteroption) = False Then SetAdvancedPrinterOptions(True)
    End Sub
    ''' <summary>
    ''' Creates the visible viewer once; later calls find axpdf1 set and return, which lets Resize
    ''' call this freely.
    ''' </summary>
    Private Sub iniacrolatebinding()
        Try
            If IsNothing(axpdf1) = True Then
                axpdf1 = New axAcroPDFLib.AxAcroPDF()
                axpdf1.Enabled = True
                axpdf1.Name = "axCtrl"
                axpdf1.TabIndex = 0
                axpdf1.Left = 0
                axpdf1.Top = 0
                axpdf1.Width = 250
                axpdf1.Height = 250
                Me.Controls.Add(axpdf1)
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("IniAcroLateBinding:", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Resize can arrive before Load, so the control is created here if needed and then sized to
    ''' the client area.
    ''' </summary>
    Private Sub PDFViewer_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Dim newsize As New System.Drawing.Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
            iniacrolatebinding()
            axpdf1.Size = newsize
        Catch ex As Exception
            xGlobal.mylog.AddLogData("PDFViewer_Resize:", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the file as it is, without the rewrite, so no settings, watermarks or script calls
    ''' apply; SRC below behaves the same through src.
    ''' </summary>
    Public Sub LoadFile(ByVal Filename As String)
        Try
            axpdf1.Visible = True
            axpdf1.LoadFile(Filename)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("LoadFile:", ex.Message, True)
        End Try
    End Sub
    Public Sub SRC(ByVal Filename As String)
        Try
            axpdf1.Visible = True
            axpdf1.src = Filename
        Catch ex As Exception
            xGlobal.mylog.AddLogData("SRC:", ex.Message, True)
        End Try
    End Sub
    Public Sub gotoPreviousPage()
        Try
            axpdf1.gotoPreviousPage()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("gotoPreviousPage:", ex.Message, True)
        End Try
    End Sub

    Public Sub gotoNextPage()
        Try
            axpdf1.gotoNextPage()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("gotoNextPage:", ex.Message, True)
        End Try
    End Sub

    Public Sub goForwardStack()
        Try
            axpdf1.goForwardStack()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("goForwardStack:", ex.Message, True)
        End Try
    End Sub

    Public Sub goBackwardStack()
        Try
            axpdf1.goBackwardStack()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("goBackwardStack:", ex.Message, True)
        End Try
    End Sub

    Public Sub gotoFirstPage()
        Try
            axpdf1.gotoFirstPage()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("gotoFirstPage:", ex.Message, True)
        End Try
    End Sub

    Public Sub gotoLastPage()
        Try
            axpdf1.gotoLastPage()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("gotoLastPage:", ex.Message, True)
        End Try
    End Sub

    Public Sub setCurrentPage(ByVal Pagenumber As Integer)
        Try
            axpdf1.setCurrentPage(Pagenumber)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("setCurrentPage:", ex.Message, True)
        End Try
    End Sub

    Public Sub printWithDialog()
        Try
            axpdf1.printWithDialog()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("printWithDialog:", ex.Message, True)
        End Try
    End Sub

    Public Sub printAll()
        Try
            axpdf1.printAll()
        Catch ex As Exception
            xGlobal.mylog.AddLogData("printAll:", ex.Message, True)
        End Try
    End Sub

    Public Sub printPages(ByVal frompage As Integer, ByVal topage As Integer)
        Try
            axpdf1.printPages(frompage, topage)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("printPages:", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' The mode name is lowercased first, so callers may pass it in any case.
    ''' </summary>
    Public Sub setPageMode(ByVal PageMode As String)
        Try
            axpdf1.setPageMode(PageMode.ToLower)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("setPageMode:", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' CSng converts the text under the current culture; a non-numeric value throws and is only
    ''' logged.
    ''' </summary>
    Public Sub setZoom(ByVal Zoom As String)
        Try
            axpdf1.setZoom(CSng(Zoom))
        Catch ex As Exception
            xGlobal.mylog.AddLogData("setZoom:", ex.Message, True)
        End Try
    End Sub
    Public Sub setScrollbar(ByVal ScrollOn As Boolean)
        Try
            axpdf1.setShowScrollbars(ScrollOn)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("setScrollbars:", ex.Message, True)
        End Try
    End Sub
    Public Sub setShowToolbar(ByVal Show As Boolean)
        Try
            axpdf1.setShowToolbar(Show)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("setShowToolbar:", ex.Message, True)
        End Try
    End Sub

    Public Sub setLayoutMode(ByVal layout As String)
        Try
            axpdf1.setLayoutMode(layout)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("setLayoutMode:", ex.Message, True)
        End Try
    End Sub

    Public Sub SetView(ByVal viewMode As String)
        Try
            axpdf1.setView(viewMode)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("viewMode:", ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the key to registr.getregistr; registr.istvollversion is what AddWatermarkImage
    ''' checks before stamping its notice watermark.
    ''' </summary>
    Public Sub SetRegInfo(ByVal Regkey As String)
        Try
            registr.getregistr(Regkey)
        Catch ex As Exception
            xGlobal.mylog.AddLogData("setRegInfo:", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the dialog's preview into pdfvpriprevjr.pdf and returns its path through the ByRef
    ''' filename, which stays unchanged on failure. Currentinput and Currentoutput then name the
    ''' preview files, so a later reload rebuilds the preview. Driver values come from
    ''' m_printersettings, while the printer name comes from the dialog's object.
    ''' </summary>
    Private Sub myprintdiag_GetPfFileForPreview(ByRef filename As String, ByVal MyViewerSettings As PDFViewerSettings, ByVal MyPrinterSettings As PDFPrinterSettings) Handles myprintdiag.GetPfFileForPreview
        Try
            Dim tempfile As String = Path.GetTempPath()
            tempfile = Path.Combine(tempfile, "pdfvpriprevjr.pdf")
            If AddWatermarkImage(filename, tempfile, "", MyViewerSettings, MyPrinterSettings) = True Then
                filename = Currentoutput
            End If
        Catch ex As Exception
            xGlobal.mylog.AddLogData("OpenPDf:", ex.Message, True)
        End Try
    End Sub


End Class
