Imports System.ComponentModel
Namespace qPrintComponent
Friend NotInheritable Class qDefaultSourceConverter
    Inherits TypeConverter

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New StandardValuesCollection(PrintComponent.SafePrinterHandle.PrinterInfoQ.sBinNames)
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

Friend NotInheritable Class qPaperSizeConverter
    Inherits TypeConverter

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New StandardValuesCollection(PrintComponent.SafePrinterHandle.PrinterInfoQ.sPaperNames)
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

Friend NotInheritable Class qPrintQualityConverter
    Inherits TypeConverter

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Dim sList As New System.Collections.Specialized.StringCollection
        Dim intObj As Integer
        For Each intObj In PrintComponent.SafePrinterHandle.PrinterInfoQ.Resolutions
            If intObj > 0 Then
                sList.Add(intObj.ToString & " DPI")
            End If
        Next
        Return New StandardValuesCollection(sList)
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
    Friend NotInheritable Class DriverInfo1
    Inherits qSafeDriverInfo

    Friend Sub New(ByVal PrinterHandle As Runtime.InteropServices.SafeHandle)
        MyBase.New(PrinterHandle, 1)
    End Sub

    Friend Sub New(ByVal MemoryHandle As IntPtr)
        MyBase.New(MemoryHandle, 1)
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function

    <System.ComponentModel.Description("The name of the driver (for example, QMS 810).")> _
    Friend ReadOnly Property Name() As String
        Get
            Return GetStringField(0)
        End Get
    End Property
End Class


''' <summary>
''' Printer driver information at level 2
''' </summary>
Friend NotInheritable Class DriverInfo2
    Inherits qSafeDriverInfo

    ''' <summary>
    ''' Initializes a new instance of the class using data from a SafeHandle to an unmanaged printer handle
    ''' </summary>
    Friend Sub New(ByVal PrinterHandle As Runtime.InteropServices.SafeHandle)
        MyBase.New(PrinterHandle, 2)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the class from the data in an unmanaged memory block
    ''' </summary>
    Friend Sub New(ByVal MemoryHandle As IntPtr)
        MyBase.New(MemoryHandle, 2)
    End Sub

    ''' <summary>
    ''' Returns the environment for which the driver was written
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Environment
    End Function

    ''' <summary>
    ''' Specifies the operating system version for which the driver was written. Currently 
    ''' it can be the following. Value Meaning  3 Driver for Windows 2000.
    ''' </summary>
    <Description("Specifies the operating system version for which the driver was written. " & _
      "Currently it can be the following. Value Meaning 3 Driver for Windows 2000/XP.")> _
      Public ReadOnly Property Version() As Integer
        Get
            Return GetIntField(0)
        End Get
    End Property


    ''' <summary>
    ''' The name of the driver (for example, QMS 810).
    ''' </summary>
    <Description("The name of the driver (for example, QMS 810).")> _
    Friend ReadOnly Property Name() As String
        Get
            Return GetStringField(1)
        End Get
    End Property

    ''' <summary>
    ''' The environment for which the driver was written (for example, Windows NT x86, 
    ''' Windows IA64, Windows x64, Windows NT R4000, Windows NT Alpha_AXP, Windows 4.0, or 
    ''' Windows NT PowerPC).
    ''' </summary>
    <Description("The environment for which the driver was written (for example, Windows NT x86, " & _
      "Windows IA64, Windows x64, Windows NT R4000, Windows NT Alpha_AXP, Windows 4.0, " & _
      "or Windows NT PowerPC).")> _
      Friend ReadOnly Property Environment() As String
        Get
            Return GetStringField(2)
        End Get
    End Property

    ''' <summary>
    ''' The file that contains the device driver (for example, C:\DRIVERS\Pscript.dll).
    ''' </summary>
    <Description("The file that contains the device driver (for example, " & _
      "C:\DRIVERS\Pscript.dll).")> _
    Friend ReadOnly Property DriverPath() As String
        Get
            Return GetStringField(3)
        End Get
    End Property

    ''' <summary>
    ''' The file that contains driver data (for example, C:\DRIVERS\Qms810.ppd).
    ''' </summary>
    <Description("The file that contains driver data (for example, C:\DRIVERS\Qms810.ppd).")> _
    Friend ReadOnly Property DataFile() As String
        Get
            Return GetStringField(4)
        End Get
    End Property

    ''' <summary>
    ''' Tthe device driver's configuration dynamic-link library (for example, C:\DRIVERS\Pscrptui.dll). 
    ''' </summary>
    <Description("Tthe device driver's configuration dynamic-link library " & _
    "(for example, C:\DRIVERS\Pscrptui.dll).")> _
    Friend ReadOnly Property ConfigFile() As String
        Get
            Return GetStringField(5)
        End Get
    End Property
End Class

''' <summary>
''' Printer driver information at level 3
''' </summary>
Friend NotInheritable Class DriverInfo3
    Inherits qSafeDriverInfo

    ''' <summary>
    ''' Initializes a new instance of the class using data from a SafeHandle to an unmanaged printer handle
    ''' </summary>
    Friend Sub New(ByVal PrinterHandle As Runtime.InteropServices.SafeHandle)
        MyBase.New(PrinterHandle, 3)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the class from the data in an unmanaged memory block
    ''' </summary>
    Friend Sub New(ByVal MemoryHandle As IntPtr)
        MyBase.New(MemoryHandle, 3)
    End Sub

    ''' <summary>
    ''' Returns the driver filename if available
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim tResult As String = String.Empty
        Try
            tResult = System.IO.Path.GetFileName(Me.DriverPath)
        Catch
            tResult = Me.DriverPath
        End Try
        Return tResult
    End Function


    ''' <summary>
    ''' Specifies the operating system version for which the driver was written. Currently 
    ''' it can be the following. Value Meaning  3 Driver for Windows 2000.
    ''' </summary>
    <System.ComponentModel.Description("Specifies the operating system version for which the driver was written. " & _
      "Currently it can be the following. Value Meaning 3 Driver for Windows 2000/XP.")> _
      Friend ReadOnly Property Version() As Integer
        Get
            Return GetIntField(0)
        End Get
    End Property

    ''' <summary>
    ''' The name of the driver (for example, QMS 810).
    ''' </summary>
    <Description("The name of the driver (for example, QMS 810).")> _
    Friend ReadOnly Property Name() As String
        Get
            Return GetStringField(1)
        End Get
    End Property

    ''' <summary>
    ''' The environment for which the driver was written (for example, Windows NT x86, 
    ''' Windows IA64, Windows x64, Windows NT R4000, Windows NT Alpha_AXP, Windows 4.0, or 
    ''' Windows NT PowerPC).
    ''' </summary>
    <Description("The environment for which the driver was written (for example, Windows NT x86, " & _
      "Windows IA64, Windows x64, Windows NT R4000, Windows NT Alpha_AXP, Windows 4.0, " & _
      "or Windows NT PowerPC).")> _
      Friend ReadOnly Property Environment() As String
        Get
            Return GetStringField(2)
        End Get
    End Property

    ''' <summary>
    ''' The file that contains the device driver (for example, C:\DRIVERS\Pscript.dll).
    ''' </summary>
    <Description("The file that contains the device driver (for example, " & _
      "C:\DRIVERS\Pscript.dll).")> _
    Friend ReadOnly Property DriverPath() As String
        Get
            Return GetStringField(3)
        End Get
    End Property

    ''' <summary>
    ''' The file that contains driver data (for example, C:\DRIVERS\Qms810.ppd).
    ''' </summary>
    <Description("The file that contains driver data (for example, C:\DRIVERS\Qms810.ppd).")> _
    Friend ReadOnly Property DataFile() As String
        Get
            Return GetStringField(4)
        End Get
    End Property

    ''' <summary>
    ''' Tthe device driver's configuration dynamic-link library (for example, C:\DRIVERS\Pscrptui.dll). 
    ''' </summary>
    <Description("Tthe device driver's configuration dynamic-link library " & _
    "(for example, C:\DRIVERS\Pscrptui.dll).")> _
    Friend ReadOnly Property ConfigFile() As String
        Get
            Return GetStringField(5)
        End Get
    End Property

    ''' <summary>
    ''' The device driver's help file (for example, C:\DRIVERS\Pscrptui.hlp).
    ''' </summary>
    <Description("The device driver's help file (for example, " & _
      "C:\DRIVERS\Pscrptui.hlp).")> _
      Friend ReadOnly Property HelpFile() As String
        Get
            Return GetStringField(6)
        End Get
    End Property

    ''' <summary>
    ''' The files the driver depends on. Each file name is separated by a backslash and a 
    ''' null character (for example, Pscript.dll\0QMS810.ppd\0Pscriptui.dll\0Pscriptui.hlp\0Pstest.txt\0\0).
    ''' </summary>
    <Description("The files the driver depends on. Each file name is separated by a backslash " & _
      "and a null character (for example, Pscript.dll\0QMS810.ppd\0Pscriptui.dll\0Pscriptui.hlp\0Pstest.txt\0\0).")> _
      Friend ReadOnly Property DependentFiles() As String
        Get
            Return GetStringField(7)
        End Get
    End Property

    ''' <summary>
    ''' A language monitor (for example, 'PJL monitor'). This member can be NULL and should 
    ''' be specified only for printers capable of bidirectional communication.
    ''' </summary>
    <Description("A language monitor (for example, 'PJL monitor'). This member can be NULL " & _
      "and should be specified only for printers capable of bidirectional communication.")> _
      Friend ReadOnly Property MonitorName() As String
        Get
            Return GetStringField(8)
        End Get
    End Property

    ''' <summary>
    ''' The default data type of the print job (for example, 'EMF').
    ''' </summary>
    <Description("The default data type of the print job (for example, 'EMF').")> _
    Friend ReadOnly Property DefaultDataType() As String
        Get
            Return GetStringField(9)
        End Get
    End Property

End Class

End Namespace
