' Saves and loads the shared Settingsm instance held in mysettings, and defines Settingsm itself.
' streamtofile and streamfromfile use XmlSerializer. löstreamtofile stores the object in
' My.Settings.xxobj and also writes a BinaryFormatter file. löstreamfromfile only checks that the
' file opens and takes the object back from My.Settings.xxobj. streamfromfile starts from a fresh
' Settingsm, seeds a missing file from a default under the application's base directory, then
' deserializes and calls checkversion. Settingsm keeps one element per button across many parallel
' arrays, plus enums and structures for watermark, margin and general settings.
Option Strict On
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Module serialize
    Public mysettings As Settingsm
    ''' <summary>
    ''' Must refer to a logvalues instance before any function here runs, since their paths call
    ''' AddLogData on it.
    ''' </summary>
    Public mylog As logvalues
    ''' <summary>
    ''' Writes mysettings as XML and overwrites filename. It returns True only when both
    ''' serialization and Close finish; otherwise the error is logged and the unassigned result
    ''' stays False.
    ''' </summary>
    Function streamtofile(ByVal filename As String) As Boolean
        Try
            Dim mystream As New IO.StreamWriter(filename)
            Dim serializer As XmlSerializer
            serializer = New XmlSerializer(mysettings.GetType)
            serializer.Serialize(mystream, mysettings)
            mystream.Close()
            mylog.AddLogData("StreamToFile:", filename, False)
            streamtofile = True
        Catch ex As Exception
            mylog.AddLogData("StreamToFile:", ex.Message, True)
        End Try
    End Function
    ''' <summary>
    ''' Persists mysettings twice: into the application setting xxobj, saved before the Try, and as
    ''' a binary file. The returned flag reflects only the file write, and a failure in Save is
    ''' outside the Try, so it reaches the caller.
    ''' </summary>
    Function löstreamtofile(ByVal filename As String) As Boolean
        My.Settings.xxobj = mysettings

        My.Settings.Save()
        Try
            Dim strx As New IO.FileStream(filename, IO.FileMode.Create)
            Dim b As New BinaryFormatter
            b.Serialize(strx, mysettings)
            strx.Close()
            mylog.AddLogData("StreamToFile:", filename, False)
            löstreamtofile = True
        Catch ex As Exception
            mylog.AddLogData("StreamToFile:", ex.Message, True)
        End Try
    End Function
    ''' <summary>
    ''' Loads mysettings from XML and returns True both on success and when it falls back to
    ''' defaults. It returns False only when the deserialization step fails.
    ''' </summary>
    Function streamfromfile(ByVal filename As String) As Boolean
        Dim filename_default As String
        Dim mystream As IO.StreamReader
        Dim deserializer As XmlSerializer
        ' Set before any exit, so each early return leaves a fresh default Settingsm in place.
        mysettings = New Settingsm
        Try
            If Not System.IO.File.Exists(filename) Then
                'beim start oder nach versionswechsel

                filename_default = System.AppDomain.CurrentDomain.BaseDirectory
                filename_default = System.IO.Path.Combine(filename_default, "dotnetplugins\view\default.wpb")
                If System.IO.File.Exists(filename_default) Then
                    Try
                        mylog.AddLogData("StreamFromFile:", "File not found, load default settings", False)
                        ' Copying the default into place lets the deserialization below read it as
                        ' the user's file. File.Copy here does not overwrite, and the target was
                        ' just found missing.
                        System.IO.File.Copy(filename_default, filename)
                        ' If the copy left no file, or threw, the function returns True with the
                        ' defaults instead of trying to parse.
                        If Not System.IO.File.Exists(filename) Then
                            mylog.AddLogData("StreamFromFile:", "File not found, load default settings", False)
                            streamfromfile = True
                            Exit Function
                        End If
                    Catch ex As Exception
                        mylog.AddLogData("StreamFromFile:", "File not found, load default settings", False)
                        streamfromfile = True
                        Exit Function
                    End Try
                Else
                    'nach start und kein alter file da.
                    'keine fehlerausgabe
                    mylog.AddLogData("StreamFromFile:", "File not found, load default settings", False)
                    streamfromfile = True
                    Exit Function
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            deserializer = New XmlSerializer(mysettings.GetType)
            mystream = New IO.StreamReader(filename)
            ' Replaces the default instance only after a complete parse.
            mysettings = CType(deserializer.Deserialize(mystream), Settingsm)
            mystream.Close()
            mylog.AddLogData("StreamFromFile:", "Loaded " & filename, False)
            ' checkversion runs only on a loaded instance; the early default returns skip it.
            mysettings.checkversion()
            streamfromfile = True
        Catch ex As Exception
            ' On failure the result stays False and mysettings keeps the defaults, because the
            ' assignment never ran. The file is closed so that a later save can write it.
            If mystream IsNot Nothing Then mystream.Close()
            mylog.AddLogData("StreamFromFile:", ex.Message, True)
        End Try
    End Function
    ''' <summary>
    ''' Counterpart to löstreamtofile. The file only has to exist and open, because the settings
    ''' object itself comes from My.Settings.xxobj.
    ''' </summary>
    Function löstreamfromfile(ByVal filename As String) As Boolean
        Dim ausgang As Boolean
        mysettings = New Settingsm

        Try
            ' A missing file counts as success and leaves the fresh defaults.
            If Not System.IO.File.Exists(filename) Then
                mylog.AddLogData("StreamFromFile:", "File not found, load default settings", False)
                Return True
            End If
        Catch ex As Exception

        End Try

        Try
            ' FileMode.Open throws if the file is absent or locked. The catch then logs the error,
            ' and ausgang stays False with the defaults from the start of the function.
            Dim strx As New IO.FileStream(filename, IO.FileMode.Open)

            ' The step messages show only in debug mode, as print's do.
            If debugmode Then MsgBox("6b")
            If debugmode Then MsgBox("6c")
            If debugmode Then MsgBox("6^d")
            strx.Close()
            mylog.AddLogData("StreamFromFile:", "Loaded " & filename, False)
            If debugmode Then MsgBox("6")
            ' This is the object stored by löstreamtofile, cast under Option Strict. If xxobj
            ' holds Nothing, mysettings becomes Nothing.
            mysettings = CType(My.Settings.xxobj, Settingsm)
            ausgang = True
        Catch ex As Exception
            mylog.AddLogData("StreamFromFile:", ex.Message, True)

        End Try
        Return (ausgang)
    End Function
End Module
<Serializable()> _
Partial Public Class Settingsm
    'stuktur der config file
    Public Const maxbuttons As Integer = 20
    'Note: For values used in Tables use always negative range starting at -2
    '-1 to -2 not used
    <Serializable()> _
    Public Enum printaktion
        notused = -1 'do not correct order.. first one is graphic for Spacer
        notdefined = 0
        Show_Printdialog = 1 'spooler handles even filetype
        Directprint = 2
        Show_Printpreviesilent = 3
        Show_Printpreviewithdialog = 4
    End Enum

    ''' <summary>
    ''' Private, so XmlSerializer leaves it out; only the BinaryFormatter path writes it.
    ''' </summary>
    Private fileversion As Integer

    <Serializable()> _
    Public Enum languages
        notused = -1
        xenglish = 0
        xgerman = 1
    End Enum
    ''' <summary>
    ''' NonSerialized keeps it out of the binary file, and as a private field XmlSerializer ignores
    ''' it too.
    ''' </summary>
    <NonSerialized()> Private pathcreated As Boolean
    ''' <summary>
    ''' Backed by the application setting loadfrompathv1a rather than a field. Being public
    ''' read/write, it is written by XmlSerializer on save, and on load its setter runs, which saves
    ''' My.Settings.
    ''' </summary>
    Public Property loadavepathb As String
        Get
            ' A blank or whitespace-only setting is replaced by the default path, which may create
            ' the folder; the getter itself does not call Save.
            If Trim(My.Settings.loadfrompathv1a) = "" Then
                My.Settings.loadfrompathv1a = getdefaultpath()
            End If
            loadavepathb = My.Settings.loadfrompathv1a
        End Get
        Set(ByVal Value As String)
            My.Settings.loadfrompathv1a = Value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' Builds the path of pdfpbsettingsv20.wpb inside a PDFPrintButtons folder under My Documents,
    ''' creating the folder when it is missing. A creation failure is logged and the path is
    ''' returned anyway.
    ''' </summary>
    Private Function getdefaultpath() As String
        Dim dy As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "PDFPrintButtons")
        Try
            If Not IO.Directory.Exists(dy) Then
                mylog.AddLogData("GetDefaultPath", "Create dir " & dy, False)
                IO.Directory.CreateDirectory(dy)
            End If
        Catch ex As Exception
            mylog.AddLogData("GetDefaultPath", ex.Message, True)
        End Try
        Return System.IO.Path.Combine(dy, "pdfpbsettingsv20.wpb")
    End Function

    <Serializable()> _
    Public Structure generalsettings
        Public loadavepatho As String
        Public myuniqueId As String
        Public myregcodeuniqueId As String
        Public daysleft As Integer
        Public IsTestversion As Boolean
        Public Stampallowed As Boolean
        Public UILanguage As languages
    End Structure

    Public mygeneralsett As generalsettings
    'button array button(aktiv), spacer==aktiv, not spacer 
    Public PName_Butt() As String  '3
    Public PAction() As printaktion '4
    <Serializable()> _
    Public Enum duplexmode
        notused = -1
        None = 0
        DUPLEXFLIPLONGEDGE = 1
        DUPLEXFLIPSHORTEDGE = 2
        SIMPLEX = 3
    End Enum
    Public PDuplex() As duplexmode  '8

    Public PNextButt() As Integer  '12

    Public FPTrayNum_Butt() As String ' 13 as string to allow to display name --merge with Ftraycode
    '16 more before end
    'Additional button properties 
    'all (n)

    Public ButtonIconIndex() As Short
    'Ftray stuff
    Public FPTrayCode_Butt() As Short

    Public OCaption_Butt() As String
    Public Otoolt_Butt() As String
    Public OCopies_Butt() As String
    Public OPagesvon_Butt() As String
    Public OPagesbis_Butt() As String
    Public OVisible_Butt() As Boolean
    Public Osorting_Butt() As Boolean
    Public OReverse_Butt() As Boolean

    <Serializable()> _
    Enum colormode
        notused = -1
        notset = 0
        monochrom = 1
        color = 2
    End Enum
    Public ONoColorPrint_Butt() As colormode

    <Serializable()> _
    Public Enum oddoreven
        notused = -1
        All = 0
        Odd = 1
        Even = 2
    End Enum
    Public OOddOrEven() As oddoreven
    Public OPapersize() As String
    <Serializable()> _
    Public Enum BookletBinding
        notused = -1
        Left = 0
        Right = 1
        LeftTall = 2
        RightTal = 3
    End Enum
    Public OBookletBinding() As BookletBinding

    <Serializable()> _
    Public Enum BookletDuplexMode
        notused = -1
        BothSides = 0
        FrontSideOnly = 1
        BackSideOnly = 2
    End Enum
    Public OBookletDuplexMode() As BookletDuplexMode
    Public OBookletSubsetFrom() As Integer
    Public OBookletSubsetTo() As Integer

    Public OBookletNuPRotate() As Boolean

    Public OnUpNumPagesH() As Integer
    Public OnUpNumPagesV() As Integer
    <Serializable()> _
    Public Enum nUpPageOrder
        notused = -1
        Horizontal = 0
        HorizontalReversed = 1
        Vertical = 2
        VerticalReversed = 3
    End Enum
    Public OnUpPageOrder() As nUpPageOrder
    Public OnUpPageBorder() As Boolean
    <Serializable()> _
    Public Enum textalign
        ''' <summary>
        ''' Declared out of numeric order. left is 0, so a zero-filled WatermarkSettings aligns
        ''' left, while the constructor below sets center.
        ''' </summary>
        center = 1
        left = 0
        right = 2
    End Enum
    <Serializable()> _
    Public Enum textposhor
        undefined = 0
        left = 1
        center_left = 2
        center = 3
        center_right = 4
        right = 5
    End Enum
    <Serializable()> _
    Public Enum textposvert
        undefined = 0
        top = 1
        center_top = 2
        center = 3
        center_bottom = 4
        bottom = 5
    End Enum
    <Serializable()> _
    Public Structure WatermarkSettings
        Public Text As String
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
        ''' Defaults a watermark to empty text, blue at 0.3 opacity, Rotation 45 and centred both
        ''' ways. It shows on no page until a Visible flag is set.
        ''' </summary>
        Public Sub New(ByVal NewFontsize As Single)
            align = Settingsm.textalign.center
            FontColor = System.Drawing.Color.Blue
            FontOpacity = 0.3F
            FontSize = NewFontsize
            PosX = Settingsm.textposhor.center
            PosY = Settingsm.textposvert.center
            Rotation = 45
            Text = ""
            Visible_OnEvenPage = False
            Visible_OnFirstPage = False
            Visible_OnLastPage = False
            Visible_OnOddPage = False
        End Sub
    End Structure
    <Serializable()> _
    Public Enum Printcontent
        notused = -1
        doc = 0
        docAndComments = 1
        formFieldsOnly = 2
    End Enum
    Public OPrint_Waht_Butt() As Printcontent

    <Serializable()> _
    Enum scalehandling
        notused = -1
        none = 0
        fit = 1
        shrink = 2
        nUp = 3
        booklet = 4
    End Enum
    Public OScaleHandling_Butt() As scalehandling
    Public ORotateAndCenter_Butt() As Boolean
    Public OPICKTRAYBYPDFSIZE_Butt() As Boolean
    Public OPRINTSCALING_Butt() As Boolean
    <Serializable()> _
    Public Enum MarginUnits
        point = 0
        MM = 1
    End Enum
    <Serializable()> _
    Public Structure marginsettings
        Public Active As Boolean
        Public Unit As MarginUnits
        Public left As Integer
        Public right As Integer
        Public top As Integer
        Public bottom As Integer
        ''' <summary>
        ''' Sets every margin to 0 with Unit MM. A structure made without this constructor has Unit
        ''' point, because point is 0.
        ''' </summary>
        Public Sub New(ByVal isActive As Boolean)
            Active = isActive
            bottom = 0
            left = 0
            right = 0
            top = 0
            Unit = MarginUnits.MM
        End Sub
    End Structure
    Public P_Margins() As marginsettings
    Public P_watermark() As WatermarkSettings
    ''' <summary>
    ''' Default property, so settings(i) reads it. A button is active when its name is not blank;
    ''' for example, a name of only spaces gives False. PName_Butt(index) must exist and not be
    ''' Nothing, or Trim throws.
    ''' </summary>
    Default Public Property IsAktiv(ByVal index As Integer) As Boolean
        Get
            If PName_Butt(index).Trim <> "" Then
                IsAktiv = True
            Else
                IsAktiv = False
            End If
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    <Serializable()> _
    Public Structure DEVMODE
        Dim dmDeviceName As String
        Dim dmSpecVersion As Int16
        Dim dmDriverVersion As Int16
        Dim dmSize As Int16
        Dim dmDriverExtra As Int16
        Dim dmFields As Integer
        Dim dmOrientation As Int16
        Dim dmPaperSize As Int16
        Dim dmPaperLength As Int16
        Dim dmPaperWidth As Int16
        Dim dmScale As Int16
        Dim dmCopies As Int16
        Dim dmDefaultSource As Int16
        Dim dmPrintQuality As Int16
        Dim dmColor As Int16
        Dim dmDuplex As Int16
        Dim dmYResolution As Int16
        Dim dmTTOption As Int16
        Dim dmCollate As Int16
        Dim dmFormName As String
        Dim dmUnusedPadding As Int16
        Dim dmBitsPerPel As Int16
        Dim dmPelsWidth As Int32
        Dim dmPelsHeight As Int32
        Dim dmDisplayFlags As Int32
        Dim dmDisplayFrequency As Int32
    End Structure
End Class
