' Wraps the level-6 printer record, a single status integer at index 0, as a qPrinterStatus, and
' lets the paused flag be switched through the base class's pause and resume calls.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace qPrintComponent

    '''<summary>
    '''The PRINTER_INFO_6 structure provides the printer status.
    '''</summary>
    Friend NotInheritable Class PrinterInfo6
        Inherits qSafePrinterInfo
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            MyBase.New(PrinterHandle, 6)
        End Sub
        Public Overrides Function ToString() As String
            Return Me.Status.ToString
        End Function
        <ComponentModel.Description("Printer status.")> _
        Friend ReadOnly Property Status() As qPrinterStatus
            Get
                ' When Size is 0, no field is read and a fixed qPrinterStatus built from &H800000
                ' is returned instead.
                Return If(Me.Size = 0, New qPrinterStatus(&H800000), New qPrinterStatus(Me.GetIntField(0)))
            End Get
        End Property
        <ComponentModel.Description("Printer is Pauzed.")> _
        <NotifyParentProperty(True)> Friend Property IsPauzed() As Boolean
            Get
                Return Me.Status.Paused
            End Get
            Set(ByVal value As Boolean)
                ' PausePrinter or ResumePrinter runs only when the wanted value differs from what
                ' Status reports at that moment.
                If value <> Me.IsPauzed Then
                    If value Then
                        Me.PausePrinter()
                    Else
                        Me.ResumePrinter()
                    End If
                End If
            End Set
        End Property

    End Class



End Namespace
