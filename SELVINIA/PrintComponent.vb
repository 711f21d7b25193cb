Imports System.ComponentModel
Imports System.Runtime.InteropServices
Namespace qPrintComponent
    ''' <summary>
    ''' Setting printername opens that printer. Information reads its PRINTER_INFO_2 and its
    ''' capabilities; the Shared SafePrinterHandle is the printer opened last.
    ''' </summary>
    Friend Partial Class PrintComponent
        ''' <summary>
        ''' Every printername assignment on any instance replaces this field, so it always holds the
        ''' handle of the printer that was named last.
        ''' </summary>
        Friend Shared SafePrinterHandle As qSafePrinterHandle
        Private _printername As String = ""
        Private _information As qSafePrinterHandle

        Friend Property printername() As String
            Get
                Return _printername
            End Get
            Set(ByVal value As String)
                ' The handle is opened before the name and the shared field change. If opening
                ' throws, the old name, Information and SafePrinterHandle stay as they were.
                _information = New qSafePrinterHandle(value)
                _printername = value
                SafePrinterHandle = _information
            End Set
        End Property

        Friend ReadOnly Property Information() As qSafePrinterHandle
            Get
                Return _information
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The spooler handle of one printer. It is opened for administration where the user may
    ''' change the printer (CanUpdate), else for use only, and closed when released.
    ''' </summary>
    Friend NotInheritable Class qSafePrinterHandle
        Inherits Microsoft.Win32.SafeHandles.SafeHandleZeroOrMinusOneIsInvalid
        Private _canupdate As Boolean
        Private _printerinfo2 As PrinterInfo2

        ''' <summary>
        ''' Full access is tried first. If the spooler refuses it, the printer is opened again for
        ''' use only, and CanUpdate stays False. If both attempts fail, the error of the second one
        ''' is thrown and no handle is set.
        ''' </summary>
        Friend Sub New(ByVal PrinterName As String)
            MyBase.New(True)
            Dim hprinter As IntPtr = IntPtr.Zero
            Dim defaults As New qStatic.PRINTER_DEFAULTS
            defaults.DesiredAccess = qStatic.PRINTER_ALL_ACCESS
            If qStatic.OpenPrinter(PrinterName, hprinter, defaults) Then
                _canupdate = True
            Else
                defaults.DesiredAccess = qStatic.PRINTER_ACCESS_USE
                If Not qStatic.OpenPrinter(PrinterName, hprinter, defaults) Then
                    Throw New Win32Exception(Marshal.GetLastWin32Error())
                End If
            End If
            ' From here on the SafeHandle owns hprinter, so ReleaseHandle closes it when the
            ' handle is disposed or finalized.
            SetHandle(hprinter)
        End Sub

        Protected Overrides Function ReleaseHandle() As Boolean
            Return qStatic.ClosePrinter(handle)
        End Function

        Friend ReadOnly Property CanUpdate() As Boolean
            Get
                Return _canupdate
            End Get
        End Property

        Friend ReadOnly Property PrinterInfo2() As PrinterInfo2
            Get
                ' The info is built on the first read and then reused, so later reads return that
                ' same object.
                If _printerinfo2 Is Nothing Then _printerinfo2 = New PrinterInfo2(Me)
                Return _printerinfo2
            End Get
        End Property

        Friend ReadOnly Property PrinterInfoQ() As PrinterInfoQ
            Get
                ' A new PrinterInfo5 and PrinterInfoQ are created on every read, so nothing is
                ' cached here.
                Return New PrinterInfoQ(New PrinterInfo5(Me))
            End Get
        End Property
    End Class
End Namespace
