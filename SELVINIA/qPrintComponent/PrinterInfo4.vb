' Reads the level-4 printer record, which holds just two strings: the printer name at index 0 and
' the server name at index 1.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace qPrintComponent

    Friend NotInheritable Class PrinterInfo4
        Inherits qSafePrinterInfo
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            MyBase.New(PrinterHandle, 4)
        End Sub
        Public Overrides Function ToString() As String
            ' Labels the object by server name rather than printer name, so printers on one server
            ' show the same text.
            Return Me.ServerName
        End Function
        <ComponentModel.DisplayName("Printer Name")> _
        <ComponentModel.Description("The name of the printer (local or remote).")> _
         Friend ReadOnly Property PrinterName() As String
            Get
                Return Me.GetStringField(0)
            End Get
        End Property
        <ComponentModel.DisplayName("Server Name")> _
        <ComponentModel.Description("The name of the server.")> _
                Friend ReadOnly Property ServerName() As String
            Get
                Return Me.GetStringField(1)
            End Get
        End Property
    End Class
End Namespace
