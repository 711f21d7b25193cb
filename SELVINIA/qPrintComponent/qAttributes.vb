Namespace qPrintComponent
    ''' <summary>
    ''' ExpandableObjectConverter lets a PropertyGrid open this object into its Boolean properties,
    ''' with the Description attributes as help text, and shows the ToString text on the collapsed
    ''' line.
    ''' </summary>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.None)> _
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    <System.ComponentModel.Browsable(True)> _
    Friend NotInheritable Class qAttributes
        ''' <summary>
        ''' Each value is a single bit with the same value as the matching Win32 PRINTER_ATTRIBUTE_
        ''' constant, so one Integer holds any mix of them and Flags lets Enum.Format name each set
        ''' bit.
        ''' </summary>
        <Flags()> _
        Private Enum PrinterAttributes
            ''' <summary>
            ''' With no bit set, ToString gives "None".
            ''' </summary>
            None = &H0
            Queued = &H1
            Direct = &H2
            [Default] = &H4
            [Shared] = &H8
            NetWork = &H10
            Hidden = &H20
            Local = &H40
            EnableDevQuery = &H80
            KeepPrintedJobs = &H100
            ScheduleCompletedJobsFirst = &H200
            WorkOffline = &H400
            EnableBidi = &H800
            RawOnly = &H1000
            Published = &H2000
            Fax = &H4000
        End Enum

        ''' <summary>
        ''' The info holder the setters write the changed mask into; its Level picks the field
        ''' index, and IsDefault reads the printer name from it.
        ''' </summary>
        Private _printerinfo As qSafePrinterInfo
        ''' <summary>
        ''' The working copy of the mask: every getter tests this value, not the buffer, so a change
        ''' to the buffer's field made elsewhere is not seen here.
        ''' </summary>
        Private _attributes As Integer


        ''' <summary>
        ''' The attributes value starts as given and each setter updates it, so the getters report
        ''' what the setters wrote.
        ''' </summary>
        Friend Sub New(ByVal printerinfo As qSafePrinterInfo, ByVal attributes As Integer)
            _printerinfo = printerinfo
            _attributes = attributes
        End Sub

        ''' <summary>
        ''' Bits above &amp;H4000 have no name, and then Enum.Format gives the whole value as a
        ''' decimal number instead of names, for example &amp;H8000 gives "32768".
        ''' </summary>
        Public Overrides Function ToString() As String
            ' Lists the set flags by name; for example &H44 gives "Default, Local".
            Return [Enum].Format(GetType(qAttributes.PrinterAttributes), _attributes, "g")
        End Function

        <System.ComponentModel.Description("Indicates the printer is the default printer in the system.")> _
        Friend Property IsDefault() As Boolean
            Get
                ' Unlike the other properties, this one ignores the Default bit of the mask and
                ' asks the spooler for the default printer's name on each read.
                Dim printer As String
                ' The printer name is field 1 of the level 2 structure and field 0 at the other
                ' levels.
                If _printerinfo.Level = 2 Then
                    printer = _printerinfo.GetStringField(1)
                Else
                    printer = _printerinfo.GetStringField(0)
                End If
                ' The comparison with the system default printer name is exact and case-sensitive.
                Return (printer.Equals(qStatic.GetDefaultPrinter))
            End Get
            Set(ByVal value As Boolean)
                Dim printer As String
                ' Same name lookup as in the getter; the two must change together if the field
                ' indexes do.
                If _printerinfo.Level = 2 Then
                    printer = _printerinfo.GetStringField(1)
                Else
                    printer = _printerinfo.GetStringField(0)
                End If
                ' True makes this printer the default; False has no direct call, so another
                ' installed printer is made default instead.
                If (value) Then
                    qStatic.SetDefaultprinter(printer)
                Else
                    ' The first installed printer whose name differs from this one wins, so the
                    ' order of InstalledPrinters decides which; where this is the only printer,
                    ' the loop finds none and the default stays as it was.
                    For Each p As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                        If p <> printer Then
                            qStatic.SetDefaultprinter(p)
                            ' The message box blocks until the user closes it, and Exit For ends
                            ' the search after the first change.
                            MessageBox.Show(p & " is now the Default Printer")
                            Exit For
                        End If
                    Next
                End If
            End Set
        End Property

        <System.ComponentModel.Description("Job is sent directly to printer (it is not spooled). ")> _
        Friend Property IsDirectPrinting() As Boolean
            Get
                ' Each getter passes a single bit, so GetPrinterAttributes reduces to testing that
                ' bit in the stored mask.
                Return GetPrinterAttributes(PrinterAttributes.Direct)
            End Get
            Set(ByVal value As Boolean)
                ' The setter sets or clears the bit as assigned; see SetPrinterAttributes.
                SetPrinterAttributes(PrinterAttributes.Direct, value)
            End Set
        End Property

        <System.ComponentModel.Description("If set and printer is set for print-while-spooling, any jobs that have completed spooling are " & _
                                            "scheduled to print before jobs that have not completed spooling.")> _
        Friend Property IsDoCompleteFirst() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.ScheduleCompletedJobsFirst)
            End Get
            Set(ByVal value As Boolean)
                SetPrinterAttributes(PrinterAttributes.ScheduleCompletedJobsFirst, value)
            End Set
        End Property


        ''' <summary>
        ''' EnableBidi has no setter here; like Shared, Published, NetWork, Local, RawOnly, Fax and
        ''' Hidden below, this class only reads it, as SetPrinterAttributes is called for six bits
        ''' alone.
        ''' </summary>
        <System.ComponentModel.Description("Windows 95/98/Me: Indicates whether bidirectional communications are enabled for the printer.")> _
        Friend ReadOnly Property IsBiDirectional() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.EnableBidi)
            End Get
        End Property

        <System.ComponentModel.Description("Indicates whether mismatched documents to be held in the queue.")> _
        Friend Property IsHoldingMismatched() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.EnableDevQuery)
            End Get
            Set(ByVal value As Boolean)
                SetPrinterAttributes(PrinterAttributes.EnableDevQuery, value)
            End Set
        End Property

        <System.ComponentModel.Description("If set, jobs are kept after they have printed. If unset, jobs are deleted.")> _
        Friend Property IsKeepingPrintedJobs() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.KeepPrintedJobs)
            End Get
            Set(ByVal value As Boolean)
                SetPrinterAttributes(PrinterAttributes.KeepPrintedJobs, value)
            End Set
        End Property

        <System.ComponentModel.Description("If set, the printer spools and starts printing after the last page is spooled. If not set and " & _
                                            "PRINTER_ATTRIBUTE_DIRECT is not set, the printer spools and prints while spooling.")> _
        Friend Property IsQueued() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.Queued)
            End Get
            Set(ByVal value As Boolean)
                ' Queued and Direct are separate bits: setting one here leaves the other as it
                ' was, so a caller that wants only one must clear the other itself.
                SetPrinterAttributes(PrinterAttributes.Queued, value)
            End Set
        End Property

        <System.ComponentModel.Description("Printer is shared. ")> _
        Friend ReadOnly Property IsShared() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.Shared)
            End Get
        End Property

        <System.ComponentModel.Description("Windows 95/98/Me: Indicates whether the printer is currently connected. If the printer is not " & _
                                            "currently connected, print jobs will continue to spool.")> _
        Friend Property IsWorkOffline() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.WorkOffline)
            End Get
            Set(ByVal value As Boolean)
                SetPrinterAttributes(PrinterAttributes.WorkOffline, value)
            End Set
        End Property

        <System.ComponentModel.Description("Windows 2000/XP: Indicates whether the printer is published in the directory service.")> _
        Friend ReadOnly Property IsPublished() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.Published)
            End Get
        End Property

        <System.ComponentModel.Description("Printer is a network printer connection.")> _
        Friend ReadOnly Property IsNetwork() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.NetWork)
            End Get
        End Property

        <System.ComponentModel.Description("Printer is a local printer.")> _
        Friend ReadOnly Property IsLocal() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.Local)
            End Get
        End Property

        <System.ComponentModel.Description("Indicates that only RAW data type print jobs can be spooled. ")> _
        Friend ReadOnly Property IsRawOnly() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.RawOnly)
            End Get
        End Property

        <System.ComponentModel.Description("Printer is a Fax")> _
        Friend ReadOnly Property IsFax() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.Fax)
            End Get
        End Property

        <System.ComponentModel.Description("Printer is hidden")> _
        Friend ReadOnly Property IsHidden() As Boolean
            Get
                Return GetPrinterAttributes(PrinterAttributes.Hidden)
            End Get
        End Property


        ''' <summary>
        ''' True only when every bit of the mask is set in the stored value.
        ''' </summary>
        Private Function GetPrinterAttributes(ByVal attribute As PrinterAttributes) As Boolean
            ' For example with a mask of &H44, Local (&H40) gives &H44 And &H40 = &H40, which
            ' equals the mask, so True; Direct (&H2) gives 0, so False.
            Dim [set] As Integer = CInt(attribute)
            Return (Attributes And [set]) = [set]
        End Function

        ''' <summary>
        ''' Sets the bit for True and clears it for False in the stored value, which keeps every
        ''' earlier change. For example &amp;H44 with Direct (&amp;H2) and True gives &amp;H46,
        ''' and &amp;H46 with False gives &amp;H44.
        ''' </summary>
        Private Sub SetPrinterAttributes(ByVal attribute As PrinterAttributes, ByVal value As Boolean)
            Dim [set] As Integer = CInt(attribute)
            ' Starting from the stored copy rather than the buffer means any other change to the
            ' buffer's attributes field is overwritten by the next setter call.
            Dim local As Integer = Attributes
            If value = False Then
                ' And Not clears just this bit and leaves the others, so clearing a bit that is
                ' already clear changes nothing.
                local = local And Not [set]
            Else
                local = local Or [set]
            End If
            ' The copy is updated before the buffer, so the getters report the new value at once,
            ' even before the holder is written back.
            _attributes = local
            ' The attributes field is 13 in the level 2 structure and 2 otherwise. Nothing here
            ' calls Update, so the printer only sees the change once the holder is written back.
            If _printerinfo.Level = 2 Then
                _printerinfo.SetIntField(13, local)
            Else
                _printerinfo.SetIntField(2, local)
            End If
        End Sub

        ''' <summary>
        ''' The raw mask as last set, the same value that ToString formats and every getter tests.
        ''' </summary>
        Friend ReadOnly Property Attributes() As Integer
            Get
                Return _attributes
            End Get
        End Property
    End Class
End Namespace
