Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace qPrintComponent

    ''' <summary>
    ''' Instances come from either a printer handle or, in qSafeDriverInfos.Drivers, a pointer to
    ''' one record in the enumeration buffer. There, level-5 records are taken as 9 pointer-sized
    ''' slots apart with 4-byte pointers and 8 with 8-byte pointers. Each property reads one field
    ''' by index through the base getters and does no decoding of its own.
    ''' </summary>
    Friend NotInheritable Class DriverInfo5
        Inherits qSafeDriverInfo
        ''' <summary>
        ''' Reads DRIVER_INFO_5. Unlike level 4, it holds only six leading fields before three
        ''' integers, so its indices do not match DriverInfo4 after 5.
        ''' </summary>
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            ' The field indices below are only right for level 5, so this value and the one in the
            ' other constructor must both stay 5.
            MyBase.New(PrinterHandle, 5)
        End Sub
        Friend Sub New(ByVal MemoryHandle As IntPtr)
            ' The pointer is the start of one record, not of the whole buffer, and
            ' qSafeDriverInfos moves it forward by one stride before creating each next instance.
            MyBase.New(MemoryHandle, 5)
        End Sub
        ''' <summary>
        ''' Shows the full driver path rather than only the file name that DriverInfo4 shows.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.DriverPath
        End Function
        <ComponentModel.Description("Specifies the operating system version for which the driver was written. Currently it can be the following. Value Meaning 3 Driver for Windows 2000/XP.")> _
        Friend ReadOnly Property Version() As Integer
            Get
                ' Index 0 is the sole integer before the string fields at 1 to 5.
                Return Me.GetIntField(0)
            End Get
        End Property
        <ComponentModel.Description("The name of the driver (for example, QMS 810).")> _
        Friend ReadOnly Property Name() As String
            Get
                ' This is the same string that qSafeDriverInfos reads one pointer past the record
                ' start and uses as its dictionary key.
                Return Me.GetStringField(1)
            End Get
        End Property
        <ComponentModel.Description("The environment for which the driver was written (for example, Windows NT x86, Windows IA64, Windows x64, Windows NT R4000, Windows NT Alpha_AXP, Windows 4.0, or Windows NT PowerPC).")> _
        Friend ReadOnly Property Environment() As String
            Get
                ' The environment string is returned as stored, with no comparison or
                ' normalisation done here.
                Return Me.GetStringField(2)
            End Get
        End Property
        <ComponentModel.Description("The file that contains the device driver (for example, C:\DRIVERS\Pscript.dll).")> _
        Friend ReadOnly Property DriverPath() As String
            Get
                ' ToString returns this value as is.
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
        <ComponentModel.Description("Driver attributes, like UMPD (User Mode Printer Driver) / KMPD (K???ompany Mode Printer Driver).")> _
        Friend ReadOnly Property DriverAttributes() As Integer
            Get
                ' Fields 6 to 8 are integers that follow the config file string. They are returned
                ' as raw numbers with no decoding.
                Return Me.GetIntField(6)
            End Get
        End Property
        <ComponentModel.Description("Version number of the configuration file since restart.")> _
        Friend ReadOnly Property ConfigVersion() As Integer
            Get
                Return Me.GetIntField(7)
            End Get
        End Property
        <ComponentModel.Description("Version number of the driver since restart. ")> _
        Friend ReadOnly Property DriverVersion() As Integer
            Get
                Return Me.GetIntField(8)
            End Get
        End Property
    End Class
End Namespace
