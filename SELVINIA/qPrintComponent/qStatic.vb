Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Text

Namespace qPrintComponent
    ''' <summary>
    ''' The spooler functions of winspool.drv that the info holders call.
    ''' </summary>
    Friend NotInheritable Class qStatic
        ''' <summary>
        ''' Win32 access rights for OpenPrinter's DesiredAccess: PRINTER_ACCESS_USE allows reading
        ''' and printing, while changing the printer with SetPrinter needs administer rights, which
        ''' PRINTER_ALL_ACCESS includes.
        ''' </summary>
        Friend Const PRINTER_ACCESS_USE As Integer = &H8
        Friend Const PRINTER_ALL_ACCESS As Integer = &HF000C

        ''' <summary>
        ''' Laid out as the Win32 PRINTER_DEFAULTS, with two pointers and then the access mask; zero
        ''' pointers take the printer's own data type and device mode.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure PRINTER_DEFAULTS
            Public pDatatype As IntPtr
            Public pDevMode As IntPtr
            Public DesiredAccess As Integer
        End Structure

        ''' <summary>
        ''' The handle written to phPrinter stays open until ClosePrinter is called with it.
        ''' </summary>
        Friend Declare Unicode Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByRef pDefault As PRINTER_DEFAULTS) As Boolean
        Friend Declare Unicode Function ClosePrinter Lib "winspool.drv" Alias "ClosePrinter" (ByVal hPrinter As IntPtr) As Boolean
        ''' <summary>
        ''' When cbBuf is too small, GetPrinter, GetPrinterDriver and EnumPrinterDrivers return
        ''' False and write the size they need in bytes to pcbNeeded, so a first call with no buffer
        ''' gives the size to allocate.
        ''' </summary>
        Friend Declare Unicode Function GetPrinter Lib "winspool.drv" Alias "GetPrinterW" (ByVal hPrinter As IntPtr, ByVal Level As Integer, ByVal pPrinter As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer) As Boolean
        Friend Declare Unicode Function SetPrinter Lib "winspool.drv" Alias "SetPrinterW" (ByVal hPrinter As IntPtr, ByVal Level As Integer, ByVal pPrinter As IntPtr, ByVal Command As PrinterControl) As Boolean
        ''' <summary>
        ''' Returns the count of entries for the capability, or -1 on error; a zero pOutput asks for
        ''' the count alone.
        ''' </summary>
        Friend Declare Unicode Function DeviceCapabilitiesW Lib "winspool.drv" Alias "DeviceCapabilitiesW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal pDevice As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal pPort As String, ByVal fwCapability As UShort, ByVal pOutput As IntPtr, ByVal pDevMode As IntPtr) As Integer
        Friend Declare Unicode Function GetPrinterDriver Lib "winspool.drv" Alias "GetPrinterDriverW" (ByVal hPrinter As IntPtr, ByVal pEnvironment As IntPtr, ByVal Level As Integer, ByVal pDriverInfo As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer) As Boolean
        Friend Declare Unicode Function EnumPrinterDrivers Lib "winspool.drv" Alias "EnumPrinterDriversW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal pName As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal pEnvironment As String, ByVal Level As Integer, ByVal pDriverInfo As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Boolean
        Friend Declare Unicode Function SetDefaultprinter Lib "winspool.drv" Alias "SetDefaultPrinterW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal pszPrinter As String) As Boolean
        Private Declare Unicode Function GetDefaultPrinterW Lib "winspool.drv" Alias "GetDefaultPrinterW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal pszBuffer As StringBuilder, ByRef pcchBuffer As Integer) As Boolean

        ''' <summary>
        ''' The name of the default printer, or "" where there is none.
        ''' </summary>
        Friend Shared Function GetDefaultPrinter() As String
            Dim size As Integer = 0
            ' The first call has no buffer, so it fails and writes the length the name needs to
            ' size, in characters and counting the closing null; for example a name of five
            ' letters gives 6.
            GetDefaultPrinterW(Nothing, size)
            ' Where that call reports no length, there is nothing to fetch.
            If size <= 0 Then Return ""
            Dim sb As New StringBuilder(size)
            If GetDefaultPrinterW(sb, size) = False Then Return ""
            Return sb.ToString
        End Function
    End Class
End Namespace
