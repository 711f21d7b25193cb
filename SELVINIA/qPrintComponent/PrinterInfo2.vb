Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices

Namespace qPrintComponent

    ''' <summary>
    ''' PRINTER_INFO_2: field 1 is the printer name, 3 the port and 7 the DEVMODE.
    ''' </summary>
    Friend NotInheritable Class PrinterInfo2
        Inherits qSafePrinterInfo
        ''' <summary>
        ''' The 2 passed to the base selects the structure level whose layout the field indexes 1, 3
        ''' and 7 in this file depend on.
        ''' </summary>
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            MyBase.New(PrinterHandle, 2)
        End Sub
        Public Overrides Function ToString() As String
            Return Me.GetStringField(1)
        End Function
        Friend ReadOnly Property DevMode() As DevMode
            Get
                ' Each read returns a new DevMode wrapping this same object, with no copy of the
                ' DEVMODE data, so reads and writes through it act on the buffer this object
                ' holds.
                Return New DevMode(Me)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The DEVMODEW that PRINTER_INFO_2 points to. Reads go to the buffer as it is now;
    ''' Copiesall changes it and writes the printer back with SetPrinter.
    ''' </summary>
    Friend NotInheritable Class DevMode
        ''' <summary>
        ''' Each DM_ bit marks in dmFields which member the driver should take from the structure;
        ''' Copiesall sets the bit of every member it writes.
        ''' </summary>
        Private Const DM_ORIENTATION As Integer = &H1
        Private Const DM_PAPERSIZE As Integer = &H2
        Private Const DM_SCALE As Integer = &H10
        Private Const DM_COPIES As Integer = &H100
        Private Const DM_DEFAULTSOURCE As Integer = &H200
        Private Const DM_COLOR As Integer = &H800
        Private Const DM_DUPLEX As Integer = &H1000
        Private Const DM_COLLATE As Integer = &H8000
        Private Const DM_MEDIATYPE As Integer = &H2000000
        ' Byte offsets in DEVMODEW.
        Private Const ofsFields As Integer = 72
        Private Const ofsOrientation As Integer = 76
        Private Const ofsPaperSize As Integer = 78
        Private Const ofsScale As Integer = 84
        Private Const ofsCopies As Integer = 86
        Private Const ofsDefaultSource As Integer = 88
        Private Const ofsColor As Integer = 92
        Private Const ofsDuplex As Integer = 94
        Private Const ofsCollate As Integer = 100
        ''' <summary>
        ''' dmMediaType is 32 bits wide, unlike the 16-bit members above, so Copiesall writes it
        ''' with WriteInt32 rather than SetShort.
        ''' </summary>
        Private Const ofsMediaType As Integer = 196

        ''' <summary>
        ''' The DEVMODE memory belongs to this PrinterInfo2, and Ptr depends on it still holding its
        ''' buffer.
        ''' </summary>
        Private _info As PrinterInfo2

        Friend Sub New(ByVal info As PrinterInfo2)
            _info = info
        End Sub

        ''' <summary>
        ''' Field 7 is read as the seventh pointer-sized slot, so the offset is 7 * IntPtrSize: 56
        ''' bytes in a 64-bit process, 28 in a 32-bit one. The pointer is read again on every
        ''' access.
        ''' </summary>
        Private ReadOnly Property Ptr() As IntPtr
            Get
                Return Marshal.ReadIntPtr(_info.DangerousGetHandle(), 7 * _info.IntPtrSize)
            End Get
        End Property

        Private ReadOnly Property Capabilities() As PrinterInfoQ
            Get
                ' Built from the printer name (field 1) and port (field 3); each access creates a
                ' new PrinterInfoQ, whose list properties query the driver again every time they
                ' are read.
                Return New PrinterInfoQ(_info.GetStringField(1), _info.GetStringField(3))
            End Get
        End Property

        ''' <summary>
        ''' The name of the default tray, or "" where the driver names no bin of that number.
        ''' </summary>
        Friend ReadOnly Property DefaultSource() As String
            Get
                Dim caps As PrinterInfoQ = Capabilities
                ' The names and numbers lists are parallel, so the position of the 16-bit
                ' dmDefaultSource in the numbers picks the name. Example: numbers {1, 4, 7}, names
                ' {"Upper", "Manual", "Auto"} and a stored 4 give index 1, "Manual".
                Dim i As Integer = caps.iBinNames.IndexOf(Marshal.ReadInt16(Ptr, ofsDefaultSource))
                Dim names As Collections.Specialized.StringCollection = caps.sBinNames
                ' Covers a stored number the driver does not list and a names list shorter than
                ' the numbers list.
                If i < 0 OrElse i >= names.Count Then Return ""
                Return names(i)
            End Get
        End Property

        Friend ReadOnly Property Color() As Print_Color
            Get
                ' The raw 16-bit value is cast without checking, so a number matching no member
                ' comes back as that number.
                Return CType(Marshal.ReadInt16(Ptr, ofsColor), Print_Color)
            End Get
        End Property

        Friend ReadOnly Property Duplex() As Page_Duplex
            Get
                Return CType(Marshal.ReadInt16(Ptr, ofsDuplex), Page_Duplex)
            End Get
        End Property

        Friend ReadOnly Property Collate() As Printer_Collate
            Get
                Return CType(Marshal.ReadInt16(Ptr, ofsCollate), Printer_Collate)
            End Get
        End Property

        ''' <summary>
        ''' Sets every value that asks for a change (copies above 0, a known paper, tray or media
        ''' name, a scale above 0, any enum value but NoChange) and writes the printer back.
        ''' </summary>
        Friend Function Copiesall(ByVal Copies As Integer, ByVal Orientation As Page_Orientation, ByVal PaperName As String, ByVal Scale As Integer, ByVal DefaultSource As String, ByVal MediaType As String, ByVal Color As Print_Color, ByVal Duplex As Page_Duplex, ByVal Collate As Printer_Collate) As Boolean
            Dim caps As PrinterInfoQ = Capabilities
            Dim dm As IntPtr = Ptr
            ' Starting from the current dmFields keeps bits already set; this method only ORs bits
            ' in and never clears one.
            Dim fields As Integer = Marshal.ReadInt32(dm, ofsFields)
            ' SetShort writes the value and returns the bit, so one line both changes the member
            ' and flags it. Example: Copies 3 writes 3 at byte 86 and adds &H100.
            If Copies > 0 Then fields = fields Or SetShort(dm, ofsCopies, Copies, DM_COPIES)
            If Orientation <> Page_Orientation.NoChange Then fields = fields Or SetShort(dm, ofsOrientation, Orientation, DM_ORIENTATION)
            If Scale > 0 Then fields = fields Or SetShort(dm, ofsScale, Scale, DM_SCALE)
            Dim value As Integer
            If PaperName <> "" Then
                ' The paper name is turned into the driver's paper number through the parallel
                ' name and number lists; a name the driver does not list returns -1 and the paper
                ' member is left untouched.
                value = Pick(caps.sPaperNames, caps.Papers, PaperName)
                If value >= 0 Then fields = fields Or SetShort(dm, ofsPaperSize, value, DM_PAPERSIZE)
            End If
            If DefaultSource <> "" Then
                value = Pick(caps.sBinNames, caps.iBinNames, DefaultSource)
                If value >= 0 Then fields = fields Or SetShort(dm, ofsDefaultSource, value, DM_DEFAULTSOURCE)
            End If
            If MediaType <> "" Then
                value = Pick(caps.MediaNames, caps.MediaTypes, MediaType)
                If value >= 0 Then
                    ' Written directly as 32 bits, so the DM_MEDIATYPE bit has to be added here by
                    ' hand.
                    Marshal.WriteInt32(dm, ofsMediaType, value)
                    fields = fields Or DM_MEDIATYPE
                End If
            End If
            If Color <> Print_Color.NoChange Then fields = fields Or SetShort(dm, ofsColor, Color, DM_COLOR)
            If Duplex <> Page_Duplex.NoChange Then fields = fields Or SetShort(dm, ofsDuplex, Duplex, DM_DUPLEX)
            If Collate <> Printer_Collate.NoChange Then fields = fields Or SetShort(dm, ofsCollate, Collate, DM_COLLATE)
            ' dmFields is written once, after every member, so it carries the bits for all values
            ' set in this call.
            Marshal.WriteInt32(dm, ofsFields, fields)
            ' The DEVMODE buffer has already been changed at this point, whatever Update returns.
            Return _info.Update()
        End Function

        ''' <summary>
        ''' The driver's number for name, from its lists of names and numbers; -1 where it has none.
        ''' Each list is asked for once.
        ''' </summary>
        Private Shared Function Pick(ByVal names As Collections.Specialized.StringCollection, ByVal values As Collections.ObjectModel.Collection(Of Integer), ByVal name As String) As Integer
            Dim i As Integer = names.IndexOf(name)
            ' Matching is by exact text through StringCollection.IndexOf. The bounds check also
            ' covers a names list longer than the values list.
            If i < 0 OrElse i >= values.Count Then Return -1
            Return values(i)
        End Function

        Private Shared Function SetShort(ByVal dm As IntPtr, ByVal offset As Integer, ByVal value As Integer, ByVal field As Integer) As Integer
            ' With Visual Basic's default overflow checking, CShort throws for values outside
            ' -32768 to 32767, for example Copies = 40000.
            Marshal.WriteInt16(dm, offset, CShort(value))
            Return field
        End Function
    End Class

    ''' <summary>
    ''' DEVMODE dmColor values; NoChange leaves the printer's value.
    ''' </summary>
    Friend Enum Print_Color As Integer
        ''' <summary>
        ''' NoChange is only a marker that Copiesall tests for and never writes; the other members
        ''' are the numbers that go into the buffer.
        ''' </summary>
        NoChange = -1
        MONOCHROME = 1
        COLOR = 2
    End Enum

    ''' <summary>
    ''' DEVMODE dmDuplex values.
    ''' </summary>
    Friend Enum Page_Duplex As Integer
        NoChange = -1
        SIMPLEX = 1
        VERTICAL = 2
        HORIZONTAL = 3
    End Enum

    ''' <summary>
    ''' DEVMODE dmCollate values.
    ''' </summary>
    Friend Enum Printer_Collate As Integer
        NoChange = -1
        [FALSE] = 0
        [TRUE] = 1
    End Enum

    ''' <summary>
    ''' DEVMODE dmOrientation values.
    ''' </summary>
    Friend Enum Page_Orientation As Integer
        NoChange = -1
        PORTRAIT = 1
        LANDSCAPE = 2
    End Enum

    ''' <summary>
    ''' SetPrinter commands; Nul writes the structure only.
    ''' </summary>
    Friend Enum PrinterControl As Integer
        ''' <summary>
        ''' Zero is the command that changes no state of the printer.
        ''' </summary>
        Nul = 0
        Pause = 1
        [Resume] = 2
        Purge = 3
        SetStatus = 4
    End Enum

    ''' <summary>
    ''' The PRINTER_STATUS_ bits of PRINTER_INFO_6.
    ''' </summary>
    Friend NotInheritable Class qPrinterStatus
        ''' <summary>
        ''' Flags makes Enum.Format with "g" list every set bit by name. Example: &amp;H81 gives
        ''' "Paused, Offline", and 0 gives "Ready".
        ''' </summary>
        <Flags()> _
        Private Enum Status As Integer
            Ready = 0
            Paused = &H1
            [Error] = &H2
            PendingDeletion = &H4
            PaperJam = &H8
            PaperOut = &H10
            ManualFeed = &H20
            PaperProblem = &H40
            Offline = &H80
            IOActive = &H100
            Busy = &H200
            Printing = &H400
            OutputBinFull = &H800
            NotAvailable = &H1000
            Waiting = &H2000
            Processing = &H4000
            Initializing = &H8000
            WarmingUp = &H10000
            TonerLow = &H20000
            NoToner = &H40000
            PagePunt = &H80000
            UserIntervention = &H100000
            OutOfMemory = &H200000
            DoorOpen = &H400000
            ServerUnknown = &H800000
            PowerSave = &H1000000
        End Enum
        Private _status As Integer

        Friend Sub New(ByVal status As Integer)
            _status = status
        End Sub

        Friend ReadOnly Property Paused() As Boolean
            Get
                ' Only the &H1 bit is tested, so a printer that is both paused and in error still
                ' reports True.
                Return (_status And Status.Paused) <> 0
            End Get
        End Property

        Public Overrides Function ToString() As String
            ' If any set bit has no named member, Enum.Format returns the whole value as a decimal
            ' number instead of a list of names.
            Return [Enum].Format(GetType(Status), _status, "g")
        End Function
    End Class
End Namespace
