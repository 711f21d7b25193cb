' Exposes one level-4 printer-driver record as read-only properties: a version number at index 0
' and ten string fields at indexes 1 to 10, each read through the base class's field readers. The
' record comes either from a printer handle, which qSafeDriverInfo.RefreshInfo fills by calling
' GetPrinterDriver once to learn the size and again after allocating, or from a pointer into a
' buffer already filled elsewhere, such as the EnumPrinterDrivers buffer that qSafeDriverInfos
' walks. No value is cached in this class, so every property goes back to the buffer on each call.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace qPrintComponent

    Friend NotInheritable Class DriverInfo4
        Inherits qSafeDriverInfo
        ''' <summary>
        ''' Passes level 4 up the chain, so RefreshInfo asks GetPrinterDriver for a level-4 record
        ''' of this printer and throws a Win32Exception if the second call still fails while
        ''' reporting bytes needed.
        ''' </summary>
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            MyBase.New(PrinterHandle, 4)
        End Sub
        ''' <summary>
        ''' Wraps a record already in memory; qSafeDriverInfos steps 11 pointer-sized slots between
        ''' level-4 records (the version slot plus the ten strings), which is 44 bytes when
        ''' IntPtrSize is 4.
        ''' </summary>
        Friend Sub New(ByVal MemoryHandle As IntPtr)
            MyBase.New(MemoryHandle, 4)
        End Sub
        Public Overrides Function ToString() As String
            Dim result As String = String.Empty
            ' Path.GetFileName strips the folder, so C:\DRIVERS\Pscrptui.dll shows as
            ' Pscrptui.dll; if it throws, for example on characters it rejects in a path, the full
            ' ConfigFile string is shown instead.
            Try
                result = System.IO.Path.GetFileName(Me.ConfigFile)
            Catch ex As Exception
                result = Me.ConfigFile
            End Try
            Return result
        End Function
        <ComponentModel.Description("Specifies the operating system version for which the driver was written. Currently it can be the following. Value Meaning 3 Driver for Windows 2000/XP.")> _
        Friend ReadOnly Property Version() As Integer
            Get
                ' Index 0 is the only integer field of this record; every other index read below
                ' is a string.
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
    End Class
End Namespace
