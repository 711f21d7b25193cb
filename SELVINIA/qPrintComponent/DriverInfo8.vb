' Exposes one level-8 printer-driver record as read-only properties, built like the level-4 reader
' but passing level 8 to qSafeDriverInfo. Indexes 0 to 10 match the level-4 record; after them
' come 64-bit values read with GetLongField, each filling two indexes, mixed with further strings
' and one more integer. The two dates and the minimum version are turned into display text here,
' with 0 shown as "Unknown", while Fileversion is handed back as the raw 64-bit number.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace qPrintComponent

    Friend NotInheritable Class DriverInfo8
        Inherits qSafeDriverInfo
        ''' <summary>
        ''' A printer handle makes qSafeDriverInfo.RefreshInfo call GetPrinterDriver at level 8,
        ''' first to learn the size and then into the allocated buffer.
        ''' </summary>
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            MyBase.New(PrinterHandle, 8)
        End Sub
        ''' <summary>
        ''' qSafeDriverInfos walks only levels 1 to 6, so it never builds objects of this class from
        ''' its buffer.
        ''' </summary>
        Friend Sub New(ByVal MemoryHandle As IntPtr)
            MyBase.New(MemoryHandle, 8)
        End Sub
        Public Overrides Function ToString() As String
            ' Labels the record by provider rather than by Name, so two drivers from one provider
            ' show the same text.
            Return Me.Provider
        End Function
        <ComponentModel.Description("Specifies the operating system version for which the driver was written. Currently it can be the following. Value Meaning 3 Driver for Windows 2000/XP.")> _
        Friend ReadOnly Property Version() As Integer
            Get
                ' Indexes 0 to 10 hold the same version and ten strings as the level-4 record, so
                ' these eleven readers match those of DriverInfo4.
                Return Me.GetIntField(0)
            End Get
        End Property
        <ComponentModel.Description("The name of the driver (for example, QMS 810).")> _
        Friend ReadOnly Property Name() As String
            Get
                Return Me.GetStringField(1)
            End Get
        End Property
        <ComponentModel.Description("The environment for which the driver was written (for example, Windows NT x86, Windows IA64, Windows x64, Windows NT R4000, Windows NT Alpha_AXP, Windows 4.0, or Windows NT PowerPC).")> _
        Friend ReadOnly Property Environment() As String
            Get
                Return Me.GetStringField(2)
            End Get
        End Property
        <ComponentModel.Description("The file that contains the device driver (for example, C:\DRIVERS\Pscript.dll).")> _
        Friend ReadOnly Property DriverPath() As String
            Get
                Return Me.GetStringField(3)
            End Get
        End Property
        <ComponentModel.Description("The file that contains driver data (for example, C:\DRIVERS\Qms810.ppd).")> _
        Friend ReadOnly Property DataFile() As String
            Get
                Return Me.GetStringField(4)
            End Get
        End Property
        <ComponentModel.Description("Tthe device driver's configuration dynamic-link library (for example, C:\DRIVERS\Pscrptui.dll).")> _
        Friend ReadOnly Property ConfigFile() As String
            Get
                Return Me.GetStringField(5)
            End Get
        End Property
        <ComponentModel.Description("The device driver's help file (for example, C:\DRIVERS\Pscrptui.hlp).")> _
        Friend ReadOnly Property HelpFile() As String
            Get
                Return Me.GetStringField(6)
            End Get
        End Property
        <ComponentModel.Description("The files the driver depends on. Each file name is separated by a backslash and a null character (for example, Pscript.dll\0QMS810.ppd\0Pscriptui.dll\0Pscriptui.hlp\0Pstest.txt\0\0).")> _
        Friend ReadOnly Property DependentFiles() As String
            Get
                Return Me.GetStringField(7)
            End Get
        End Property
        <ComponentModel.Description("A language monitor (for example, 'PJL monitor'). This member can be NULL and should be specified only for printers capable of bidirectional communication.")> _
        Friend ReadOnly Property MonitorName() As String
            Get
                Return Me.GetStringField(8)
            End Get
        End Property
        <ComponentModel.Description("The default data type of the print job (for example, 'EMF').")> _
        Friend ReadOnly Property DefaultDataType() As String
            Get
                Return Me.GetStringField(9)
            End Get
        End Property
        <ComponentModel.Description("Any previous printer driver names that are compatible with this driver (for example, OldName1\0OldName2\0\0).")> _
        Friend ReadOnly Property PreviousNames() As String
            Get
                Return Me.GetStringField(10)
            End Get
        End Property
        <ComponentModel.Description("The date of the driver package, as coded in the driver files.")> _
        Friend ReadOnly Property FileTime() As String
            Get
                ' The driver date fills indexes 11 and 12 as a FILETIME, a count of 100-nanosecond
                ' ticks since 1 January 1601 UTC.
                Dim value As Long = Me.GetLongField(11)
                ' Zero is caught before FromFileTimeUtc, so an unset field shows "Unknown" rather
                ' than a date in 1601.
                If value = 0L Then
                    Return "Unknown"
                Else
                    ' For example 116444736000000000 gives 1 January 1970; the UTC date is not
                    ' moved to local time, the time of day is dropped, and ToShortDateString
                    ' writes it in the current culture's short date pattern.
                    Return DateTime.FromFileTimeUtc(value).ToShortDateString()
                End If
            End Get
        End Property
        <ComponentModel.Description("Version number of the driver. This comes out of the version structure of the driver.")> _
        Friend ReadOnly Property Fileversion() As Long
            Get
                ' Index 13 is left unread and this value fills 14 and 15, so the manufacturer name
                ' below starts at 16. Unlike MinInboxDriverVerVersion, the packed number is
                ' returned as is, not split into parts.
                Return Me.GetLongField(14)
            End Get
        End Property
        <ComponentModel.Description("The manufacturer's name.")> _
        Friend ReadOnly Property ManufacterName() As String
            Get
                ' Strings resume here and run without a gap through index 23, the INF path.
                Return Me.GetStringField(16)
            End Get
        End Property
        <ComponentModel.Description("The URL for the manufacturer.")> _
        Friend ReadOnly Property ManufacterUrl() As String
            Get
                Return Me.GetStringField(17)
            End Get
        End Property
        <ComponentModel.Description("The hardware ID for the printer driver.")> _
        Friend ReadOnly Property ManufacterHardWareId() As String
            Get
                Return Me.GetStringField(18)
            End Get
        End Property
        <ComponentModel.Description("The provider of the printer driver (for example, 'Microsoft Windows 2000').")> _
        Friend ReadOnly Property Provider() As String
            Get
                Return Me.GetStringField(19)
            End Get
        End Property
        <ComponentModel.Description("The PrintProcessor of the printer driver (for example, '').")> _
        Friend ReadOnly Property PrintProcessor() As String
            Get
                Return Me.GetStringField(20)
            End Get
        End Property
        <ComponentModel.Description("The VendorSetup of the printer driver (for example, '').")> _
        Friend ReadOnly Property VendorSetup() As String
            Get
                Return Me.GetStringField(21)
            End Get
        End Property
        <ComponentModel.Description("The ColorProfiles of the printer driver (for example, '').")> _
        Friend ReadOnly Property ColorProfiles() As String
            Get
                Return Me.GetStringField(22)
            End Get
        End Property
        <ComponentModel.Description("The InfPath of the printer driver (for example, '').")> _
        Friend ReadOnly Property InfPath() As String
            Get
                Return Me.GetStringField(23)
            End Get
        End Property
        <ComponentModel.Description("")> _
        Friend ReadOnly Property PrinterDriverAttributes() As Integer
            Get
                ' Index 24 is the one integer between the later strings; it is returned raw, with
                ' no decoding, and the last string follows at 25.
                Return Me.GetIntField(24)
            End Get
        End Property
        <ComponentModel.Description("The CoreDriverDependencies of the printer driver (for example, '').")> _
        Friend ReadOnly Property ZCoreDriverDependencies() As String
            Get
                Return Me.GetStringField(25)
            End Get
        End Property
        <ComponentModel.Description("")> _
        Friend ReadOnly Property MinInboxDriverVerDate() As String
            Get
                ' This is another FILETIME, read at 26, with the same "Unknown" rule for 0. It
                ' fills 26 and 27, so the version that follows starts at 28.
                Dim value As Long = Me.GetLongField(26)
                If value = 0L Then
                    Return "Unknown"
                Else
                    Return DateTime.FromFileTimeUtc(value).ToShortDateString()
                End If
            End Get
        End Property
        <ComponentModel.Description("")> _
        Friend ReadOnly Property MinInboxDriverVerVersion() As String
            Get
                ' Right shifts of a Long keep the sign, so a value with its top bit set would give
                ' a negative top part on its own; each And &HFFFF keeps just 16 bits, so every
                ' part lands between 0 and 65535.
                Dim value As Long = Me.GetLongField(28)
                If value = 0L Then
                    Return "Unknown"
                Else
                    ' A version number of four 16-bit parts, highest first: 10.0.19041.1.
                    Return String.Join(".", (value >> 48) And &HFFFF, (value >> 32) And &HFFFF, (value >> 16) And &HFFFF, value And &HFFFF)
                End If
            End Get
        End Property
    End Class
End Namespace
