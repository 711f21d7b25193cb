' Reads and writes printer data at a given information level through a memory block held by the
' qSafeInfo base. RefreshInfo fills that block with qStatic.GetPrinter, calling AllocMem and
' retrying when the first call reports more bytes are needed. The update methods pass either the
' block or a bare control command to qStatic.SetPrinter and then refresh, so the block follows the
' printer's current state.
Imports System.Globalization
Namespace qPrintComponent
    ''' <summary>
    ''' This is the base class for printer info holders. It holds a memory chunk where
    ''' the info is kept. The handle is exposed to subclasses so they can read and write
    ''' the memory.
    ''' </summary>
    Friend MustInherit Class qSafePrinterInfo
        Inherits qSafeInfo

        Protected Friend Sub New(ByVal PrinterHandle As System.Runtime.InteropServices.SafeHandle, ByVal level As Integer)
            MyBase.New(PrinterHandle, level)
        End Sub

        <Printing.PrintingPermission(Security.Permissions.SecurityAction.Demand, Level:=Printing.PrintingPermissionLevel.DefaultPrinting)> _
        Protected Friend Overrides Sub RefreshInfo()
            ' A failing first call with BytesNeeded above zero leads to AllocMem and one retry,
            ' and only a second such failure throws; a failure that reports zero needed bytes
            ' raises nothing.
            If qStatic.GetPrinter(Me.PrinterHandle, Me.Level, handle, Size, BytesNeeded) = False AndAlso BytesNeeded > 0 Then
                AllocMem()
                If qStatic.GetPrinter(Me.PrinterHandle, Me.Level, handle, Size, BytesNeeded) = False AndAlso BytesNeeded > 0 Then
                    Throw New System.ComponentModel.Win32Exception(Me.GetType().FullName & Me.Level.ToString(CultureInfo.InvariantCulture) & " Error")
                End If
            End If
        End Sub

        <Printing.PrintingPermission(Security.Permissions.SecurityAction.Demand, Level:=Printing.PrintingPermissionLevel.AllPrinting)> _
        Private Function UpdatePrinter(ByVal printerLevel As Integer, ByVal memhandle As IntPtr, ByVal pc As PrinterControl) As Boolean
            ' When updates are not allowed, a message box is shown and False is returned instead
            ' of throwing.
            If PrintComponent.SafePrinterHandle.CanUpdate = False Then
                MessageBox.Show("Can not Update")
                Return False
            End If
            If Me.IsInvalid Then
                Throw New InvalidOperationException("Invalid memoryhandle")
            End If
            If PrinterSafeHandle.IsInvalid Then
                Throw New InvalidOperationException("Printer SafeHandle Invalid")
            End If

            Dim result As Boolean = qStatic.SetPrinter(PrinterHandle, printerLevel, memhandle, pc)
            If (result = False) Then
                ' The last Win32 error code is put into the message text as an invariant-culture
                ' number.
                Throw New ComponentModel.Win32Exception("Printer NOT Updated. Reason:" & System.Runtime.InteropServices.Marshal.GetLastWin32Error().ToString(CultureInfo.InvariantCulture))
            End If
            ' Re-reading after a successful write keeps the held block in step with what the
            ' printer now reports.
            RefreshInfo()
            Return result
        End Function

        Friend Function PausePrinter() As Boolean
            ' Level 0 with a null buffer sends only the control command and no printer data.
            Return UpdatePrinter(0, IntPtr.Zero, PrinterControl.Pause)
        End Function

        Friend Function ResumePrinter() As Boolean
            Return UpdatePrinter(0, IntPtr.Zero, PrinterControl.Resume)
        End Function

        Friend Function PurgePrinter() As Boolean
            Return UpdatePrinter(0, IntPtr.Zero, PrinterControl.Purge)
        End Function

        Protected Friend Overrides Function Update() As Boolean
            ' Writes the held block back at its own level, with PrinterControl.Nul instead of a
            ' pause, resume or purge command.
            Return UpdatePrinter(Level, handle, PrinterControl.Nul)
        End Function
    End Class
End Namespace
