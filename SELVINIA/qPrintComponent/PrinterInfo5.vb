' Reads the level-5 printer record through qSafePrinterInfo: printer name and port string at
' indexes 0 and 1, an attribute word at 2 wrapped in qAttributes, and two millisecond timeouts at
' 3 and 4. Only the printer name is writable, and its setter decides whether a new name reaches
' SetStringField.
Option Explicit On
Option Strict On

Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Permissions


Namespace qPrintComponent

    Friend NotInheritable Class PrinterInfo5
        Inherits qSafePrinterInfo
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            MyBase.New(PrinterHandle, 5)
        End Sub
        Public Overrides Function ToString() As String
            Return Me.PortName
        End Function

        <ComponentModel.Description("The name of the printer (local or remote).")> _
        <NotifyParentProperty(True)> Friend Property PrinterName() As String
            Get
                Return Me.GetStringField(0)
            End Get
            Set(ByVal value As String)
                ' Nothing happens when the name is unchanged. Otherwise the new value is compared
                ' with every installed printer name and written only when none matches: with
                ' installed printers A and B, setting B is ignored while setting C is written.
                If value <> PrinterName Then
                    Dim found As Boolean = False
                    Dim installedName As String
                    For Each installedName In PrinterSettings.InstalledPrinters
                        If installedName = value Then found = True
                    Next

                    If Not found Then
                        SetStringField(0, value)
                    End If
                End If
            End Set
        End Property


        <ComponentModel.Description("The port(s) used to transmit data to the printer. If a printer is connected to more than one port, the names of each port must be separated by commas (for example, 'LPT1:,LPT2:,LPT3:').")> _
                Friend ReadOnly Property PortName() As String
            Get
                Return Me.GetStringField(1)
            End Get
        End Property
        <ComponentModel.Description("The printer attributes.")> _
        Friend ReadOnly Property Attributes() As qAttributes
            Get
                ' Each read builds a new qAttributes from the current integer at index 2 and also
                ' hands it this record.
                Return New qAttributes(Me, Me.GetIntField(2))
            End Get
        End Property
        <ComponentModel.Description("The maximum time, in milliseconds, allowed to elapse between attempts to select a device.")> _
        Friend ReadOnly Property DeviceNotSelectedTimeout() As Integer
            Get
                Return Me.GetIntField(3)
            End Get
        End Property
        <ComponentModel.Description("The maximum time, in milliseconds, allowed to elapse between transmission retries.")> _
        Friend ReadOnly Property TransmissionRetryTimeout() As Integer
            Get
                Return Me.GetIntField(4)
            End Get
        End Property
    End Class
End Namespace
