Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace qPrintComponent

    '''<summary>
    '''The PRINTER_INFO_1 structure provides the most general printer information. 
    '''This structure contains general information about a printer, such as whether it is a local printer or a remote print provider printer, its description name, its comment, and its name.
    '''<para/>
    '''To retrieve the PRINTER_INFO_1 structure, use the EnumPrinters library function.
    '''</summary>
    <ComponentModel.Description("Contains general information about a printer, such as whether it is a local printer or a remote print provider printer, its description name, its comment, and its name.")> _
    Friend NotInheritable Class PrinterInfo1
        Inherits qSafePrinterInfo
        ''' <summary>
        ''' Level 1 asks the base class for a PRINTER_INFO_1 record of the printer behind the
        ''' handle. The field indices below are positions in that record.
        ''' </summary>
        Friend Sub New(ByVal PrinterHandle As SafeHandle)
            MyBase.New(PrinterHandle, 1)
        End Sub
        ''' <summary>
        ''' Returns the printer name, so a list or a property grid shows the same text as Name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function
        <ComponentModel.Description("Specifies information about the returned data.")> _
        Friend ReadOnly Property Flags() As Integer
            Get
                ' Field 0 is the only integer in the record. Fields 1 to 3 are strings in the
                ' order description, name, comment, and the getters depend on that order.
                Return Me.GetIntField(0)
            End Get
        End Property
        <ComponentModel.Description("A string that describes the printer. The string contains the pPrinterName, pDriverName, and pComment members of the PRINTER_INFO_2 structure concatenated and separated by commas. Specifies information about the returned data.")> _
        Friend ReadOnly Property Description() As String
            Get
                Return Me.GetStringField(1)
            End Get
        End Property
        <ComponentModel.Description("A string that specifies the name of the printer.")> _
        Friend ReadOnly Property Name() As String
            Get
                Return Me.GetStringField(2)
            End Get
        End Property
        <ComponentModel.Description("A brief description of the printer.")> _
        Friend ReadOnly Property Comment() As String
            Get
                Return Me.GetStringField(3)
            End Get
        End Property
    End Class
End Namespace
