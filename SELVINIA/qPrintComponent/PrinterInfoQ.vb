' Queries one printer's driver capabilities, identified by printer name and port, and exposes them
' as properties for a property grid. Each property forwards a capability code to one of a few
' helpers that call qStatic.DeviceCapabilitiesW and return a Boolean, a plain integer, a list of
' numbers or points, or a list of strings read from fixed-width slots. The list helpers call the
' driver twice: first with null buffers to learn the entry count, then with a buffer sized from
' that count. Nothing is cached, so every property read queries the driver again.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Collections.ObjectModel
Imports System.Globalization
Namespace qPrintComponent
    Friend NotInheritable Class PrinterInfoQ
        ''' <summary>
        ''' Printer name and port go into every capability query; only the constructors set them.
        ''' </summary>
        Private _PrinterName As String
        Private _PortName As String

        Friend Sub New(ByVal PrinterName As String, ByVal PortName As String)
            _PrinterName = PrinterName
            _PortName = PortName
        End Sub

        ''' <summary>
        ''' Copies the name and port out of the PrinterInfo5, so later queries read only these two
        ''' fields.
        ''' </summary>
        Friend Sub New(ByVal info As PrinterInfo5)
            _PrinterName = info.PrinterName
            _PortName = info.PortName
        End Sub

        ''' <summary>
        ''' Returns the printer memory figure as text, which runs a fresh driver query on each call.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.PrinterMemory
        End Function

#Region " Capabilities "

#Region " One string "
        ''' <summary>
        ''' Capability codes are sent to the driver as UShort; members without a value count up from
        ''' FIELDS = 1, so PAPERS is 2, PAPERSIZE 3 and MEDIATYPES 35, and inserting or reordering a
        ''' member shifts every code after it.
        ''' </summary>
        Friend Enum DeviceCapabilities As UShort
            FIELDS = 1
            [PAPERS]
            [PAPERSIZE]
            MINEXTENT
            MAXEXTENT
            BINS
            DUPLEX
            [SIZE]
            [EXTRA]
            [VERSION]
            DRIVER
            [BINNAMES]
            ENUMRESOLUTIONS
            [FILEDEPENDENCIES]
            [TRUETYPE]
            [PAPERNAMES]
            [ORIENTATION]
            [COPIES]
            BINADJUST
            EMF_COMPLIANT
            DATATYPE_PRODUCED
            COLLATE
            MANUFACTURER
            [MODEL]
            PERSONALITY
            PRINTRATE
            PRINTRATEUNIT
            PRINTERMEM
            MEDIAREADY
            [STAPLE]
            PRINTRATEPPM
            COLORDEVICE
            [NUP]
            MEDIATYPENAMES
            MEDIATYPES
        End Enum

#End Region

#Region " BinNames "
        ''' <summary>
        ''' Description supplies the help text a property grid shows; this string form joins the bin
        ''' names and yields "Unknown" when the driver reports none.
        ''' </summary>
        <Description("Retrieves a list of available paper bins.")> _
        Friend ReadOnly Property BinNames() As String
            Get
                Return JoinString(Me.sBinNames)
            End Get
        End Property

        ''' <summary>
        ''' Browsable(False) hides it from property grids; the bare integer 48 binds to the string
        ''' overload, so each name is read from a 48-byte slot with room for 24 UTF-16 characters.
        ''' </summary>
        <Browsable(False)> _
        Friend ReadOnly Property sBinNames() As Collections.Specialized.StringCollection
            Get
                Return GetDeviceCapabilities(DeviceCapabilities.BINNAMES, 48)
            End Get
        End Property

        ''' <summary>
        ''' PtrType.SHORT selects the numeric overload and reads each bin value as a 16-bit integer;
        ''' passing a plain number here would select the string overload instead.
        ''' </summary>
        <Browsable(False)> _
        Friend ReadOnly Property iBinNames() As Collection(Of Integer)
            Get
                Return GetDeviceCapabilities(DeviceCapabilities.BINS, PtrType.SHORT)
            End Get
        End Property
#End Region

#Region " Can Collate "
        <Description("Indicates if the printer supports collating.")> _
        Friend ReadOnly Property CanCollate() As Boolean
            Get
                ' True only when the query returns exactly 1; zero, any other count or a negative
                ' result all give False.
                Return GetDeviceCapabilities(DeviceCapabilities.COLLATE)
            End Get
        End Property
#End Region

#Region " CanProcessColor "
        <Description("Gets a value indicating whether this printer is a color device.")> _
        Friend ReadOnly Property CanProcessColor() As Boolean
            Get
                Return GetDeviceCapabilities(DeviceCapabilities.COLORDEVICE)
            End Get
        End Property
#End Region

#Region " Copies "
        <Description("The number of copies the device can print.")> _
        Friend ReadOnly Property Copies() As Integer
            Get
                ' The driver's raw result is returned as is, so a negative result from the call
                ' arrives unchanged rather than as an exception.
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.COPIES)
            End Get
        End Property
#End Region

#Region " Driver Version "
        <Description("The version number of the printer driver.")> _
        Friend ReadOnly Property DriverVersion() As Integer
            Get
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.DRIVER)
            End Get
        End Property
#End Region

#Region " CanDuplex "
        <Description("A value indicating whether the printer supports double-sided printing.")> _
        Friend ReadOnly Property CanDuplex() As Boolean
            Get
                Return GetDeviceCapabilities(DeviceCapabilities.DUPLEX)
            End Get
        End Property
#End Region

#Region " supported resolutions "
        <Browsable(False)> _
        Friend ReadOnly Property Resolutions() As Collection(Of Integer)
            Get
                ' PtrType.LONG makes each entry 8 bytes wide, and the numeric helper keeps one
                ' value per entry.
                Return GetDeviceCapabilities(DeviceCapabilities.ENUMRESOLUTIONS, PtrType.LONG)
            End Get
        End Property
#End Region

        Friend ReadOnly Property Fields() As Integer
            Get
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.FIELDS)
            End Get
        End Property

        <Browsable(False)> _
        Friend ReadOnly Property Extra() As Integer
            Get
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.EXTRA)
            End Get
        End Property

#Region " File Dependencies "
        <Description("Retrieves the names of any additional files that need to be loaded when a driver is installed.")> _
        Friend ReadOnly Property PrinterFileDependencies() As String
            Get
                ' Names come from 128-byte slots, up to 64 UTF-16 characters each, joined with
                ' commas.
                Return JoinString(GetDeviceCapabilities(DeviceCapabilities.FILEDEPENDENCIES, 128))
            End Get
        End Property
#End Region

#Region " MediaReady "
        <Description("Retrieves the names of the paper forms that are currently available for use.")> _
        Friend ReadOnly Property MediaReady() As String
            Get
                Return JoinString(GetDeviceCapabilities(DeviceCapabilities.MEDIAREADY, 128))
            End Get
        End Property
#End Region

#Region " MediaTypeNames "
        <Description("Retrieves the names of the supported media types.")> _
        Friend ReadOnly Property MediaTypeNames() As String
            Get
                Return JoinString(GetDeviceCapabilities(DeviceCapabilities.MEDIATYPENAMES, 128))
            End Get
        End Property
#End Region

#Region " MediaNames "
        <Browsable(False)> _
        Friend ReadOnly Property MediaNames() As Collections.Specialized.StringCollection
            Get
                ' Same query as MediaTypeNames, but returned as the raw list instead of joined
                ' text.
                Return GetDeviceCapabilities(DeviceCapabilities.MEDIATYPENAMES, 128)
            End Get
        End Property
#End Region

#Region "MediaTypes values"
        <Browsable(False)> _
        Friend ReadOnly Property MediaTypes() As Collection(Of Integer)
            Get
                ' Each media type is read as a 32-bit value from 4-byte entries.
                Return GetDeviceCapabilities(DeviceCapabilities.MEDIATYPES, PrinterInfoQ.PtrType.INTEGER)
            End Get

        End Property
#End Region

#Region " Multiple Pages Per Sheet "
        <Browsable(False)> _
        Friend ReadOnly Property NuMup() As Collection(Of Integer)
            Get
                Return GetDeviceCapabilities(DeviceCapabilities.NUP, PtrType.INTEGER)
            End Get
        End Property
#End Region

#Region " PaperNames "
        Friend ReadOnly Property PaperNames() As String
            Get
                Return JoinString(Me.sPaperNames)
            End Get
        End Property

        <Browsable(False)> _
        Friend ReadOnly Property sPaperNames() As Collections.Specialized.StringCollection
            Get
                ' 128-byte slots hold names of up to 64 UTF-16 characters.
                Return GetDeviceCapabilities(DeviceCapabilities.PAPERNAMES, 128)
            End Get
        End Property

#Region "papers value"
        <Browsable(False)> _
        Friend ReadOnly Property Papers() As Collection(Of Integer)
            Get
                ' Paper codes are read as 16-bit values, two bytes per entry.
                Return GetDeviceCapabilities(DeviceCapabilities.PAPERS, PtrType.SHORT)
            End Get
        End Property
#End Region

#Region "papersize value"
        <Browsable(False)> _
        Friend ReadOnly Property PaperSizes() As Collection(Of Point)
            Get
                ' Each entry is an X,Y pair of 32-bit integers, read by the point helper.
                Return GetDeviceCapabilitiesPoint(DeviceCapabilities.PAPERSIZE)
            End Get
        End Property
#End Region

#End Region

#Region "PrinterLanguage"
        <Description("A list of printer description languages supported by the printer.")> _
        Friend ReadOnly Property PrinterLanguages() As String
            Get
                ' Slots here are only 64 bytes, room for 32 UTF-16 characters per language name.
                Return JoinString(GetDeviceCapabilities(DeviceCapabilities.PERSONALITY, 64))
            End Get
        End Property
#End Region

#Region " printer memory "
        <Description("Indicates the amount of available printer memory, in kilobytes.")> _
        Friend ReadOnly Property PrinterMemory() As String
            Get
                ' The invariant culture keeps the text independent of the current culture; a
                ' negative query result is formatted as is.
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.PRINTERMEM).ToString(CultureInfo.InvariantCulture)
            End Get
        End Property
#End Region

#Region " printrate "
        <Description("Indicates the printrate per minute the device can print.")> _
        Friend ReadOnly Property PrintRate() As String
            Get
                ' Uses the pages-per-minute code, not the separate PRINTRATE code.
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.PRINTRATEPPM).ToString(CultureInfo.InvariantCulture)
            End Get
        End Property
#End Region

        <Browsable(False)> _
        Friend ReadOnly Property Size() As Integer
            Get
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.SIZE)
            End Get
        End Property

#Region " CanStaple "
        <Description("A value indicating whether the printer supports stappling.")> _
        Friend ReadOnly Property CanStaple() As Boolean
            Get
                Return GetDeviceCapabilities(DeviceCapabilities.STAPLE)
            End Get
        End Property
#End Region

#Region " Version "
        <Description("The specification version to which the printer driver conforms.")> _
        Friend ReadOnly Property Version() As Integer
            Get
                Return GetDeviceCapabilitiesInt(DeviceCapabilities.VERSION)
            End Get
        End Property
#End Region

#End Region

#Region " support functions "
        ''' <summary>
        ''' Returns "Unknown" for an empty list, otherwise the items separated by ", ".
        ''' </summary>
        Private Shared Function JoinString(ByVal col As Collections.Specialized.StringCollection) As String
            If col.Count = 0 Then Return "Unknown"
            Dim sb As New System.Text.StringBuilder
            For Each text As String In col
                sb.Append(text)
                sb.Append(", ")
            Next text
            ' Cuts the trailing ", " left by the last item: A4 and Letter build "A4, Letter, " (12
            ' characters), trimmed to 10.
            If sb.Length > 1 Then sb.Length -= 2
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Sets the entry width for the numeric helper: SHORT 2 bytes, LONG 8, INTEGER and any
        ''' other value 4.
        ''' </summary>
        Friend Enum PtrType As Integer
            [SHORT] = 1
            [INTEGER] = 2
            [LONG] = 3
        End Enum

        Friend Function GetDeviceCapabilities(ByVal dc As DeviceCapabilities) As Boolean
            Return (qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), IntPtr.Zero, IntPtr.Zero) = 1)
        End Function

        Friend Function GetDeviceCapabilitiesInt(ByVal dc As DeviceCapabilities) As Integer
            Return qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), IntPtr.Zero, IntPtr.Zero)
        End Function


        ''' <summary>
        ''' Two-pass read: a first call with null buffers gives the entry count, then a buffer of
        ''' width times count is filled and each entry is copied into the list.
        ''' </summary>
        Friend Function GetDeviceCapabilities(ByVal dc As DeviceCapabilities, ByVal type As PtrType) As Collection(Of Integer)
            Dim col As New Collections.ObjectModel.Collection(Of Integer)
            Dim num As Integer = qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), IntPtr.Zero, IntPtr.Zero)
            ' Zero entries and a negative result both yield an empty list before any memory is
            ' allocated.
            If num <= 0 Then Return col
            Dim size As Integer
            Select Case type
                Case PtrType.SHORT
                    size = 2
                Case PtrType.LONG
                    size = 8
                Case Else
                    size = 4
            End Select
            ' For example, 5 SHORT entries need 10 bytes; the Finally block frees the buffer even
            ' if a read throws.
            Dim mem As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(size * num)
            Try
                ' The second call's return is ignored, so the loop reads as many entries as the
                ' first call reported.
                qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), mem, IntPtr.Zero)
                For i As Integer = 0 To num - 1
                    Select Case type
                        Case PtrType.SHORT
                            ' The offset is width times index, so SHORT entry 3 starts at byte 6;
                            ' the 16-bit value widens to Integer when added.
                            col.Add(System.Runtime.InteropServices.Marshal.ReadInt16(mem, size * i))
                        Case PtrType.INTEGER
                            col.Add(System.Runtime.InteropServices.Marshal.ReadInt32(mem, size * i))
                        Case PtrType.LONG
                            ' An 8-byte entry is a pair of 32-bit values, such as the X and Y of
                            ' a resolution; the first of the two is read.
                            col.Add(System.Runtime.InteropServices.Marshal.ReadInt32(mem, size * i))
                    End Select
                Next i
            Finally
                System.Runtime.InteropServices.Marshal.FreeCoTaskMem(mem)
            End Try
            Return col
        End Function

        ''' <summary>
        ''' Here length is the byte width of each fixed string slot, and the buffer holds count
        ''' times length bytes.
        ''' </summary>
        Friend Function GetDeviceCapabilities(ByVal dc As DeviceCapabilities, ByVal length As Integer) As Collections.Specialized.StringCollection
            Dim col As New Collections.Specialized.StringCollection
            Dim num As Integer = qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), IntPtr.Zero, IntPtr.Zero)
            ' Zero entries or a negative result give an empty collection, which JoinString turns
            ' into "Unknown".
            If num <= 0 Then Return col
            Dim mem As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(length * num)
            Try
                qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), mem, IntPtr.Zero)
                For i As Integer = 0 To num - 1
                    ' Slot i starts length*i bytes in; with 128-byte slots, entry 3 starts at byte
                    ' 384.
                    ' The slots hold UTF-16 text, and the address is 64-bit where the process is.
                    Dim ofs As Long = mem.ToInt64 + length * i
                    Dim memup As New IntPtr(ofs)
                    ' PtrToStringUni reads up to the first null character in the slot.
                    col.Add(System.Runtime.InteropServices.Marshal.PtrToStringUni(memup))
                Next i
            Finally
                System.Runtime.InteropServices.Marshal.FreeCoTaskMem(mem)
            End Try
            Return col
        End Function

        ''' <summary>
        ''' Reads the entry count, then fills an 8-byte-per-entry buffer and splits each entry into
        ''' a Point.
        ''' </summary>
        Friend Function GetDeviceCapabilitiesPoint(ByVal dc As DeviceCapabilities) As Collection(Of Point)
            Dim col As New Collections.ObjectModel.Collection(Of Point)
            Dim num As Integer = qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), IntPtr.Zero, IntPtr.Zero)
            ' An empty list comes back for zero entries or a negative result, before any
            ' allocation.
            If num <= 0 Then Return col
            Dim mem As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(8 * num)
            qStatic.DeviceCapabilitiesW(_PrinterName, _PortName, CUShort(dc), mem, IntPtr.Zero)
            For i As Integer = 0 To num - 1
                Dim p As Point = New Point()
                ' X sits at i*8 and Y four bytes later, so entry 2 has X at byte 16 and Y at byte
                ' 20.
                Dim memup As New IntPtr(mem.ToInt64 + i * 8)
                p.X = System.Runtime.InteropServices.Marshal.ReadInt32(memup)
                memup = New IntPtr(mem.ToInt64 + i * 8 + 4)
                p.Y = System.Runtime.InteropServices.Marshal.ReadInt32(memup)
                col.Add(p)
            Next i
            ' The buffer is released once every entry has been copied into the list.
            System.Runtime.InteropServices.Marshal.FreeCoTaskMem(mem)
            Return col
        End Function
#End Region


    End Class

End Namespace
