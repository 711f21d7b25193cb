Option Explicit On
Option Strict On


Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Security.Permissions


Namespace qPrintComponent
    '' http://msdn.microsoft.com/en-us/library/windows/desktop/dd144947(v=vs.85).aspx
    ''<para>PrinterHandle</para>
    ''<para>[in] Handle to the printer object on which to retrieve information.</para>
    '' 
    ''<para>Level</para>
    ''<para>[in] Specifies the type of structure that the function returns in the information buffer. 
    '' If the requested level is not supported, the function fails, and GetLastError returns ERROR_INVALID_LEVEL.</para>
    ''This parameter can be one of the following values. 
    '' 
    ''<para>Value Meaning</para> 
    ''<para>1  Return a DRIVER_INFO_1 structure.</para>
    ''<para>2  Return a DRIVER_INFO_2 structure.</para>
    ''<para>3  Return a DRIVER_INFO_3 structure.</para> 
    ''<para>4  Return a DRIVER_INFO_4 structure.</para>
    ''<para>5  Return a DRIVER_INFO_5 structure.</para> 
    ''<para>6  Return a DRIVER_INFO_6 structure.</para> 
    ''<para>8  Return a DRIVER_INFO_8 structure.</para> 
    Friend Class qSafeDriverInfo
        Inherits qSafeInfo

        ''' <summary>
        ''' The handle form asks for the driver of one printer. The IntPtr form wraps a record
        ''' inside an existing buffer, such as one entry of a qSafeDriverInfos list.
        ''' </summary>
        Protected Friend Sub New(ByVal PrinterHandle As SafeHandle, ByVal level As Integer)
            MyBase.New(PrinterHandle, level)
        End Sub
        Friend Sub New(ByVal MemoryHandle As IntPtr, ByVal level As Integer)
            MyBase.New(MemoryHandle, level)
        End Sub

        <PrintingPermission(SecurityAction.Demand, Level:=PrintingPermissionLevel.DefaultPrinting)> _
        Protected Friend Overrides Sub RefreshInfo()
            ' The first call learns the size: it fails with BytesNeeded set when the buffer is too
            ' small. Only then is memory allocated and the call repeated. If the first call
            ' succeeds or BytesNeeded is 0, nothing is allocated and no error is raised.
            If Not qStatic.GetPrinterDriver(Me.PrinterHandle, IntPtr.Zero, Me.Level, Me.handle, Me.Size, Me.BytesNeeded) AndAlso Me.BytesNeeded > 0 Then
                ' *** Allocation HGlobal in reserved Process Memory Space
                Me.AllocMem()

                ' *** Internal RefInfo
                If Not qStatic.GetPrinterDriver(Me.PrinterHandle, IntPtr.Zero, Me.Level, Me.handle, Me.Size, Me.BytesNeeded) AndAlso Me.BytesNeeded > 0 Then
                    ' This is thrown only when the second call still reports a needed size. The
                    ' message carries the level, for example "DriverInfo6 Error", with invariant
                    ' digits.
                    Throw New Win32Exception("DriverInfo" & Me.Level.ToString(System.Globalization.CultureInfo.InvariantCulture) & " Error")
                End If
            End If
        End Sub

    End Class
End Namespace
