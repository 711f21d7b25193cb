<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fprintdialog
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdAbort As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdAbort = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboSchacht = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbocolor = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboduplex = New System.Windows.Forms.ComboBox
        Me.lblduplex = New System.Windows.Forms.Label
        Me.cboDokument = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboprinter = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbooddeven = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkseitenumkehr = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.rbseiten = New System.Windows.Forms.RadioButton
        Me.rballes = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.pnlnup = New System.Windows.Forms.Panel
        Me.chknupseiteautorot = New System.Windows.Forms.CheckBox
        Me.chknupdruckebegr = New System.Windows.Forms.CheckBox
        Me.cbonupanord = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.nudnupvert = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.nudnuphor = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlbookl = New System.Windows.Forms.Panel
        Me.cbobooklbind = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.chkbooklseiterotate = New System.Windows.Forms.CheckBox
        Me.nudbooklto = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.nudbooklfrom = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbobooklseitenausw = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.pnlstandopt = New System.Windows.Forms.Panel
        Me.chkpaperf = New System.Windows.Forms.CheckBox
        Me.chkchoosetray = New System.Windows.Forms.CheckBox
        Me.chkrotandcenter = New System.Windows.Forms.CheckBox
        Me.cboscalehandl = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.chksorta = New System.Windows.Forms.CheckBox
        Me.NudCopies = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.NUpbottom = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.NUptop = New System.Windows.Forms.NumericUpDown
        Me.Label18 = New System.Windows.Forms.Label
        Me.chkmarginon = New System.Windows.Forms.CheckBox
        Me.NUpright = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.NUpleft = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlnup.SuspendLayout()
        CType(Me.nudnupvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudnuphor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlbookl.SuspendLayout()
        CType(Me.nudbooklto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudbooklfrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlstandopt.SuspendLayout()
        CType(Me.NudCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.NUpbottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUptop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUpright, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUpleft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAbort
        '
        Me.cmdAbort.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAbort.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAbort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbort.Location = New System.Drawing.Point(497, 458)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAbort.Size = New System.Drawing.Size(83, 23)
        Me.cmdAbort.TabIndex = 1
        Me.cmdAbort.Tag = "109"
        Me.cmdAbort.Text = "&Abbrechen"
        Me.cmdAbort.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(393, 458)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(83, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Tag = "108"
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboSchacht)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cbocolor)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboduplex)
        Me.GroupBox1.Controls.Add(Me.lblduplex)
        Me.GroupBox1.Controls.Add(Me.cboDokument)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboprinter)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 128)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "700"
        Me.GroupBox1.Text = "Drucker"
        '
        'cboSchacht
        '
        Me.cboSchacht.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboSchacht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSchacht.FormattingEnabled = True
        Me.cboSchacht.Location = New System.Drawing.Point(99, 44)
        Me.cboSchacht.Name = "cboSchacht"
        Me.cboSchacht.Size = New System.Drawing.Size(160, 21)
        Me.cboSchacht.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(49, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Schacht:"
        '
        'cbocolor
        '
        Me.cbocolor.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbocolor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbocolor.FormattingEnabled = True
        Me.cbocolor.Location = New System.Drawing.Point(361, 44)
        Me.cbocolor.Name = "cbocolor"
        Me.cbocolor.Size = New System.Drawing.Size(115, 21)
        Me.cbocolor.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(281, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Farboption:"
        '
        'cboduplex
        '
        Me.cboduplex.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboduplex.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboduplex.FormattingEnabled = True
        Me.cboduplex.Location = New System.Drawing.Point(361, 17)
        Me.cboduplex.Name = "cboduplex"
        Me.cboduplex.Size = New System.Drawing.Size(115, 21)
        Me.cboduplex.TabIndex = 8
        '
        'lblduplex
        '
        Me.lblduplex.AutoSize = True
        Me.lblduplex.Location = New System.Drawing.Point(281, 22)
        Me.lblduplex.Name = "lblduplex"
        Me.lblduplex.Size = New System.Drawing.Size(74, 13)
        Me.lblduplex.TabIndex = 7
        Me.lblduplex.Text = "Duplexoption:"
        '
        'cboDokument
        '
        Me.cboDokument.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboDokument.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboDokument.FormattingEnabled = True
        Me.cboDokument.Location = New System.Drawing.Point(361, 101)
        Me.cboDokument.Name = "cboDokument"
        Me.cboDokument.Size = New System.Drawing.Size(207, 21)
        Me.cboDokument.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(358, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Kommentare und Formulare:"
        '
        'cboprinter
        '
        Me.cboprinter.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboprinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboprinter.FormattingEnabled = True
        Me.cboprinter.Location = New System.Drawing.Point(52, 17)
        Me.cboprinter.Name = "cboprinter"
        Me.cboprinter.Size = New System.Drawing.Size(207, 21)
        Me.cboprinter.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbooddeven)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.chkseitenumkehr)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.rbseiten)
        Me.GroupBox2.Controls.Add(Me.rballes)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 146)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(362, 103)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = "700"
        Me.GroupBox2.Text = "Druckbereich"
        '
        'cbooddeven
        '
        Me.cbooddeven.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbooddeven.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbooddeven.FormattingEnabled = True
        Me.cbooddeven.Location = New System.Drawing.Point(72, 65)
        Me.cbooddeven.Name = "cbooddeven"
        Me.cbooddeven.Size = New System.Drawing.Size(170, 21)
        Me.cbooddeven.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Drucken:"
        '
        'chkseitenumkehr
        '
        Me.chkseitenumkehr.AutoSize = True
        Me.chkseitenumkehr.Location = New System.Drawing.Point(249, 67)
        Me.chkseitenumkehr.Name = "chkseitenumkehr"
        Me.chkseitenumkehr.Size = New System.Drawing.Size(106, 17)
        Me.chkseitenumkehr.TabIndex = 3
        Me.chkseitenumkehr.Text = "Seiten umkehren"
        Me.chkseitenumkehr.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Location = New System.Drawing.Point(72, 38)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(170, 21)
        Me.TextBox1.TabIndex = 2
        '
        'rbseiten
        '
        Me.rbseiten.AutoSize = True
        Me.rbseiten.Location = New System.Drawing.Point(11, 42)
        Me.rbseiten.Name = "rbseiten"
        Me.rbseiten.Size = New System.Drawing.Size(55, 17)
        Me.rbseiten.TabIndex = 1
        Me.rbseiten.TabStop = True
        Me.rbseiten.Text = "Seiten"
        Me.rbseiten.UseVisualStyleBackColor = True
        '
        'rballes
        '
        Me.rballes.AutoSize = True
        Me.rballes.Location = New System.Drawing.Point(11, 19)
        Me.rballes.Name = "rballes"
        Me.rballes.Size = New System.Drawing.Size(47, 17)
        Me.rballes.TabIndex = 0
        Me.rballes.TabStop = True
        Me.rballes.Text = "Alles"
        Me.rballes.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pnlnup)
        Me.GroupBox3.Controls.Add(Me.pnlbookl)
        Me.GroupBox3.Controls.Add(Me.pnlstandopt)
        Me.GroupBox3.Controls.Add(Me.cboscalehandl)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.chksorta)
        Me.GroupBox3.Controls.Add(Me.NudCopies)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 255)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(362, 200)
        Me.GroupBox3.TabIndex = 28
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = "700"
        Me.GroupBox3.Text = "Seiteneinstellungen"
        '
        'pnlnup
        '
        Me.pnlnup.Controls.Add(Me.chknupseiteautorot)
        Me.pnlnup.Controls.Add(Me.chknupdruckebegr)
        Me.pnlnup.Controls.Add(Me.cbonupanord)
        Me.pnlnup.Controls.Add(Me.Label12)
        Me.pnlnup.Controls.Add(Me.nudnupvert)
        Me.pnlnup.Controls.Add(Me.Label11)
        Me.pnlnup.Controls.Add(Me.nudnuphor)
        Me.pnlnup.Controls.Add(Me.Label10)
        Me.pnlnup.Location = New System.Drawing.Point(6, 92)
        Me.pnlnup.Name = "pnlnup"
        Me.pnlnup.Size = New System.Drawing.Size(333, 83)
        Me.pnlnup.TabIndex = 14
        Me.pnlnup.Visible = False
        '
        'chknupseiteautorot
        '
        Me.chknupseiteautorot.AutoSize = True
        Me.chknupseiteautorot.Location = New System.Drawing.Point(136, 61)
        Me.chknupseiteautorot.Name = "chknupseiteautorot"
        Me.chknupseiteautorot.Size = New System.Drawing.Size(130, 17)
        Me.chknupseiteautorot.TabIndex = 10
        Me.chknupseiteautorot.Text = "Seiten autom. drehen"
        Me.chknupseiteautorot.UseVisualStyleBackColor = True
        '
        'chknupdruckebegr
        '
        Me.chknupdruckebegr.AutoSize = True
        Me.chknupdruckebegr.Location = New System.Drawing.Point(11, 61)
        Me.chknupdruckebegr.Name = "chknupdruckebegr"
        Me.chknupdruckebegr.Size = New System.Drawing.Size(123, 17)
        Me.chknupdruckebegr.TabIndex = 9
        Me.chknupdruckebegr.Text = "Seitenbegr. drucken"
        Me.chknupdruckebegr.UseVisualStyleBackColor = True
        '
        'cbonupanord
        '
        Me.cbonupanord.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbonupanord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbonupanord.FormattingEnabled = True
        Me.cbonupanord.Location = New System.Drawing.Point(99, 32)
        Me.cbonupanord.Name = "cbonupanord"
        Me.cbonupanord.Size = New System.Drawing.Size(157, 21)
        Me.cbonupanord.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 35)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Seitenanordnung:"
        '
        'nudnupvert
        '
        Me.nudnupvert.Location = New System.Drawing.Point(214, 5)
        Me.nudnupvert.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudnupvert.Name = "nudnupvert"
        Me.nudnupvert.Size = New System.Drawing.Size(42, 21)
        Me.nudnupvert.TabIndex = 6
        Me.nudnupvert.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(195, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "x"
        '
        'nudnuphor
        '
        Me.nudnuphor.Location = New System.Drawing.Point(146, 5)
        Me.nudnuphor.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudnuphor.Name = "nudnuphor"
        Me.nudnuphor.Size = New System.Drawing.Size(42, 21)
        Me.nudnuphor.TabIndex = 4
        Me.nudnuphor.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Seiten pro Blatt:"
        '
        'pnlbookl
        '
        Me.pnlbookl.Controls.Add(Me.cbobooklbind)
        Me.pnlbookl.Controls.Add(Me.Label16)
        Me.pnlbookl.Controls.Add(Me.chkbooklseiterotate)
        Me.pnlbookl.Controls.Add(Me.nudbooklto)
        Me.pnlbookl.Controls.Add(Me.Label15)
        Me.pnlbookl.Controls.Add(Me.nudbooklfrom)
        Me.pnlbookl.Controls.Add(Me.Label14)
        Me.pnlbookl.Controls.Add(Me.cbobooklseitenausw)
        Me.pnlbookl.Controls.Add(Me.Label13)
        Me.pnlbookl.Location = New System.Drawing.Point(6, 91)
        Me.pnlbookl.Name = "pnlbookl"
        Me.pnlbookl.Size = New System.Drawing.Size(333, 103)
        Me.pnlbookl.TabIndex = 13
        Me.pnlbookl.Visible = False
        '
        'cbobooklbind
        '
        Me.cbobooklbind.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbobooklbind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbobooklbind.FormattingEnabled = True
        Me.cbobooklbind.Location = New System.Drawing.Point(53, 81)
        Me.cbobooklbind.Name = "cbobooklbind"
        Me.cbobooklbind.Size = New System.Drawing.Size(93, 21)
        Me.cbobooklbind.TabIndex = 16
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 84)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 13)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Bindung:"
        '
        'chkbooklseiterotate
        '
        Me.chkbooklseiterotate.AutoSize = True
        Me.chkbooklseiterotate.Location = New System.Drawing.Point(6, 59)
        Me.chkbooklseiterotate.Name = "chkbooklseiterotate"
        Me.chkbooklseiterotate.Size = New System.Drawing.Size(130, 17)
        Me.chkbooklseiterotate.TabIndex = 14
        Me.chkbooklseiterotate.Text = "Seiten autom. drehen"
        Me.chkbooklseiterotate.UseVisualStyleBackColor = True
        '
        'nudbooklto
        '
        Me.nudbooklto.Location = New System.Drawing.Point(167, 28)
        Me.nudbooklto.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudbooklto.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudbooklto.Name = "nudbooklto"
        Me.nudbooklto.Size = New System.Drawing.Size(66, 21)
        Me.nudbooklto.TabIndex = 13
        Me.nudbooklto.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(141, 34)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(20, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "bis"
        '
        'nudbooklfrom
        '
        Me.nudbooklfrom.Location = New System.Drawing.Point(69, 28)
        Me.nudbooklfrom.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudbooklfrom.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudbooklfrom.Name = "nudbooklfrom"
        Me.nudbooklfrom.Size = New System.Drawing.Size(66, 21)
        Me.nudbooklfrom.TabIndex = 11
        Me.nudbooklfrom.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Blätter von"
        '
        'cbobooklseitenausw
        '
        Me.cbobooklseitenausw.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbobooklseitenausw.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbobooklseitenausw.FormattingEnabled = True
        Me.cbobooklseitenausw.Location = New System.Drawing.Point(141, 3)
        Me.cbobooklseitenausw.Name = "cbobooklseitenausw"
        Me.cbobooklseitenausw.Size = New System.Drawing.Size(93, 21)
        Me.cbobooklseitenausw.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(132, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Broschüre-Seitenauswahl:"
        '
        'pnlstandopt
        '
        Me.pnlstandopt.Controls.Add(Me.chkpaperf)
        Me.pnlstandopt.Controls.Add(Me.chkchoosetray)
        Me.pnlstandopt.Controls.Add(Me.chkrotandcenter)
        Me.pnlstandopt.Location = New System.Drawing.Point(6, 92)
        Me.pnlstandopt.Name = "pnlstandopt"
        Me.pnlstandopt.Size = New System.Drawing.Size(333, 70)
        Me.pnlstandopt.TabIndex = 11
        '
        'chkpaperf
        '
        Me.chkpaperf.AutoSize = True
        Me.chkpaperf.Location = New System.Drawing.Point(28, 50)
        Me.chkpaperf.Name = "chkpaperf"
        Me.chkpaperf.Size = New System.Drawing.Size(253, 17)
        Me.chkpaperf.TabIndex = 10
        Me.chkpaperf.Text = "Bei Bedarf benutzerd. Papierformat verwenden"
        Me.chkpaperf.UseVisualStyleBackColor = True
        Me.chkpaperf.Visible = False
        '
        'chkchoosetray
        '
        Me.chkchoosetray.AutoSize = True
        Me.chkchoosetray.Location = New System.Drawing.Point(9, 28)
        Me.chkchoosetray.Name = "chkchoosetray"
        Me.chkchoosetray.Size = New System.Drawing.Size(257, 17)
        Me.chkchoosetray.TabIndex = 9
        Me.chkchoosetray.Text = "Papierquelle gemäß PDF-Seitengröße auswählen"
        Me.chkchoosetray.UseVisualStyleBackColor = True
        '
        'chkrotandcenter
        '
        Me.chkrotandcenter.AutoSize = True
        Me.chkrotandcenter.Location = New System.Drawing.Point(9, 7)
        Me.chkrotandcenter.Name = "chkrotandcenter"
        Me.chkrotandcenter.Size = New System.Drawing.Size(195, 17)
        Me.chkrotandcenter.TabIndex = 8
        Me.chkrotandcenter.Text = "Automatisch drehen und zentrieren"
        Me.chkrotandcenter.UseVisualStyleBackColor = True
        '
        'cboscalehandl
        '
        Me.cboscalehandl.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboscalehandl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboscalehandl.FormattingEnabled = True
        Me.cboscalehandl.Location = New System.Drawing.Point(11, 65)
        Me.cboscalehandl.Name = "cboscalehandl"
        Me.cboscalehandl.Size = New System.Drawing.Size(207, 21)
        Me.cboscalehandl.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(138, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Anpassen der Seitengröße:"
        '
        'chksorta
        '
        Me.chksorta.AutoSize = True
        Me.chksorta.Location = New System.Drawing.Point(175, 20)
        Me.chksorta.Name = "chksorta"
        Me.chksorta.Size = New System.Drawing.Size(70, 17)
        Me.chksorta.TabIndex = 4
        Me.chksorta.Text = "Sortieren"
        Me.chksorta.UseVisualStyleBackColor = True
        '
        'NudCopies
        '
        Me.NudCopies.Location = New System.Drawing.Point(75, 15)
        Me.NudCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudCopies.Name = "NudCopies"
        Me.NudCopies.Size = New System.Drawing.Size(77, 21)
        Me.NudCopies.TabIndex = 3
        Me.NudCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Exemplare:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.NUpbottom)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.NUptop)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.chkmarginon)
        Me.GroupBox4.Controls.Add(Me.NUpright)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.NUpleft)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.CheckBox1)
        Me.GroupBox4.Location = New System.Drawing.Point(380, 146)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(209, 103)
        Me.GroupBox4.TabIndex = 30
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = "700"
        Me.GroupBox4.Text = "Seitenränder in mm"
        '
        'NUpbottom
        '
        Me.NUpbottom.Location = New System.Drawing.Point(144, 70)
        Me.NUpbottom.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUpbottom.Name = "NUpbottom"
        Me.NUpbottom.Size = New System.Drawing.Size(42, 21)
        Me.NUpbottom.TabIndex = 12
        Me.NUpbottom.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(100, 72)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "unten:"
        '
        'NUptop
        '
        Me.NUptop.Location = New System.Drawing.Point(52, 70)
        Me.NUptop.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUptop.Name = "NUptop"
        Me.NUptop.Size = New System.Drawing.Size(42, 21)
        Me.NUptop.TabIndex = 10
        Me.NUptop.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(17, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "oben: "
        '
        'chkmarginon
        '
        Me.chkmarginon.AutoSize = True
        Me.chkmarginon.Location = New System.Drawing.Point(13, 19)
        Me.chkmarginon.Name = "chkmarginon"
        Me.chkmarginon.Size = New System.Drawing.Size(71, 17)
        Me.chkmarginon.TabIndex = 8
        Me.chkmarginon.Text = "Einstellen"
        Me.chkmarginon.UseVisualStyleBackColor = True
        '
        'NUpright
        '
        Me.NUpright.Location = New System.Drawing.Point(144, 43)
        Me.NUpright.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUpright.Name = "NUpright"
        Me.NUpright.Size = New System.Drawing.Size(42, 21)
        Me.NUpright.TabIndex = 7
        Me.NUpright.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(100, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "rechts:"
        '
        'NUpleft
        '
        Me.NUpleft.Location = New System.Drawing.Point(52, 43)
        Me.NUpleft.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUpleft.Name = "NUpleft"
        Me.NUpleft.Size = New System.Drawing.Size(42, 21)
        Me.NUpleft.TabIndex = 5
        Me.NUpleft.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "links:"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(249, 67)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(106, 17)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Seiten umkehren"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'fprintdialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(601, 483)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdAbort)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fprintdialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drucken"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.pnlnup.ResumeLayout(False)
        Me.pnlnup.PerformLayout()
        CType(Me.nudnupvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudnuphor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlbookl.ResumeLayout(False)
        Me.pnlbookl.PerformLayout()
        CType(Me.nudbooklto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudbooklfrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlstandopt.ResumeLayout(False)
        Me.pnlstandopt.PerformLayout()
        CType(Me.NudCopies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.NUpbottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUptop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUpright, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUpleft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboprinter As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboduplex As System.Windows.Forms.ComboBox
    Friend WithEvents lblduplex As System.Windows.Forms.Label
    Friend WithEvents cboDokument As System.Windows.Forms.ComboBox
    Friend WithEvents cbocolor As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbseiten As System.Windows.Forms.RadioButton
    Friend WithEvents rballes As System.Windows.Forms.RadioButton
    Friend WithEvents chkseitenumkehr As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cbooddeven As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chksorta As System.Windows.Forms.CheckBox
    Friend WithEvents NudCopies As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboscalehandl As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboSchacht As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlstandopt As System.Windows.Forms.Panel
    Friend WithEvents chkpaperf As System.Windows.Forms.CheckBox
    Friend WithEvents chkchoosetray As System.Windows.Forms.CheckBox
    Friend WithEvents chkrotandcenter As System.Windows.Forms.CheckBox
    Friend WithEvents pnlnup As System.Windows.Forms.Panel
    Friend WithEvents chknupseiteautorot As System.Windows.Forms.CheckBox
    Friend WithEvents chknupdruckebegr As System.Windows.Forms.CheckBox
    Friend WithEvents cbonupanord As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nudnupvert As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents nudnuphor As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlbookl As System.Windows.Forms.Panel
    Friend WithEvents cbobooklbind As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkbooklseiterotate As System.Windows.Forms.CheckBox
    Friend WithEvents nudbooklto As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nudbooklfrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbobooklseitenausw As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents NUpleft As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkmarginon As System.Windows.Forms.CheckBox
    Friend WithEvents NUpright As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NUpbottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents NUptop As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
#End Region
End Class
