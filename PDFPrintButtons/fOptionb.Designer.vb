<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fOptionb
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblButton = New System.Windows.Forms.Label
        Me.cboButton = New System.Windows.Forms.ComboBox
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.cboLanguage = New System.Windows.Forms.ComboBox
        Me._lblVersion_1 = New System.Windows.Forms.Label
        Me.grpDrucker = New System.Windows.Forms.GroupBox
        Me.lblPrinter = New System.Windows.Forms.Label
        Me.cboPrinter = New System.Windows.Forms.ComboBox
        Me.lblTray = New System.Windows.Forms.Label
        Me.cboTray = New System.Windows.Forms.ComboBox
        Me.lblAction = New System.Windows.Forms.Label
        Me.cboAction = New System.Windows.Forms.ComboBox
        Me.lblDuplex = New System.Windows.Forms.Label
        Me.cboDuplex = New System.Windows.Forms.ComboBox
        Me.lblColor = New System.Windows.Forms.Label
        Me.cboColor = New System.Windows.Forms.ComboBox
        Me.lblNext = New System.Windows.Forms.Label
        Me.nudNext = New System.Windows.Forms.NumericUpDown
        Me.grpButton = New System.Windows.Forms.GroupBox
        Me.lblCaption = New System.Windows.Forms.Label
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.lblTooltip = New System.Windows.Forms.Label
        Me.txtTooltip = New System.Windows.Forms.TextBox
        Me.lblIcon = New System.Windows.Forms.Label
        Me.nudIcon = New System.Windows.Forms.NumericUpDown
        Me.chkVisible = New System.Windows.Forms.CheckBox
        Me.grpSeiten = New System.Windows.Forms.GroupBox
        Me.lblCopies = New System.Windows.Forms.Label
        Me.nudCopies = New System.Windows.Forms.NumericUpDown
        Me.chkSort = New System.Windows.Forms.CheckBox
        Me.chkReverse = New System.Windows.Forms.CheckBox
        Me.lblFrom = New System.Windows.Forms.Label
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.lblTo = New System.Windows.Forms.Label
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.lblOddEven = New System.Windows.Forms.Label
        Me.cboOddEven = New System.Windows.Forms.ComboBox
        Me.lblPapersize = New System.Windows.Forms.Label
        Me.txtPapersize = New System.Windows.Forms.TextBox
        Me.lblContent = New System.Windows.Forms.Label
        Me.cboContent = New System.Windows.Forms.ComboBox
        Me.lblScale = New System.Windows.Forms.Label
        Me.cboScale = New System.Windows.Forms.ComboBox
        Me.chkRotateCenter = New System.Windows.Forms.CheckBox
        Me.chkPickTray = New System.Windows.Forms.CheckBox
        Me.chkPrintScaling = New System.Windows.Forms.CheckBox
        Me.grpBooklet = New System.Windows.Forms.GroupBox
        Me.lblBookletBinding = New System.Windows.Forms.Label
        Me.cboBookletBinding = New System.Windows.Forms.ComboBox
        Me.lblBookletDuplex = New System.Windows.Forms.Label
        Me.cboBookletDuplex = New System.Windows.Forms.ComboBox
        Me.lblBookletFrom = New System.Windows.Forms.Label
        Me.nudBookletFrom = New System.Windows.Forms.NumericUpDown
        Me.lblBookletTo = New System.Windows.Forms.Label
        Me.nudBookletTo = New System.Windows.Forms.NumericUpDown
        Me.chkBookletRotate = New System.Windows.Forms.CheckBox
        Me.grpNup = New System.Windows.Forms.GroupBox
        Me.lblNupH = New System.Windows.Forms.Label
        Me.nudNupH = New System.Windows.Forms.NumericUpDown
        Me.lblNupV = New System.Windows.Forms.Label
        Me.nudNupV = New System.Windows.Forms.NumericUpDown
        Me.lblNupOrder = New System.Windows.Forms.Label
        Me.cboNupOrder = New System.Windows.Forms.ComboBox
        Me.chkNupBorder = New System.Windows.Forms.CheckBox
        Me.grpMargins = New System.Windows.Forms.GroupBox
        Me.chkMargin = New System.Windows.Forms.CheckBox
        Me.lblLeft = New System.Windows.Forms.Label
        Me.nudLeft = New System.Windows.Forms.NumericUpDown
        Me.lblRight = New System.Windows.Forms.Label
        Me.nudRight = New System.Windows.Forms.NumericUpDown
        Me.lblTop = New System.Windows.Forms.Label
        Me.nudTop = New System.Windows.Forms.NumericUpDown
        Me.lblBottom = New System.Windows.Forms.Label
        Me.nudBottom = New System.Windows.Forms.NumericUpDown
        Me.lblWatermark = New System.Windows.Forms.Label
        Me.txtWatermark = New System.Windows.Forms.TextBox
        Me.lblLicence = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdAbort = New System.Windows.Forms.Button
        Me.grpDrucker.SuspendLayout()
        Me.grpButton.SuspendLayout()
        Me.grpSeiten.SuspendLayout()
        Me.grpBooklet.SuspendLayout()
        Me.grpNup.SuspendLayout()
        Me.grpMargins.SuspendLayout()
        CType(Me.nudNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBookletFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBookletTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNupH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNupV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblButton
        '
        Me.lblButton.AutoSize = True
        Me.lblButton.Location = New System.Drawing.Point(12, 15)
        Me.lblButton.Name = "lblButton"
        Me.lblButton.Size = New System.Drawing.Size(50, 13)
        Me.lblButton.TabIndex = 0
        Me.lblButton.Text = "Button:"
        '
        'cboButton
        '
        Me.cboButton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboButton.FormattingEnabled = True
        Me.cboButton.Location = New System.Drawing.Point(70, 12)
        Me.cboButton.Name = "cboButton"
        Me.cboButton.Size = New System.Drawing.Size(60, 21)
        Me.cboButton.TabIndex = 1
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(150, 15)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(60, 13)
        Me.lblLanguage.TabIndex = 2
        Me.lblLanguage.Text = "Sprache:"
        '
        'cboLanguage
        '
        Me.cboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguage.FormattingEnabled = True
        Me.cboLanguage.Location = New System.Drawing.Point(215, 12)
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.Size = New System.Drawing.Size(100, 21)
        Me.cboLanguage.TabIndex = 3
        '
        '_lblVersion_1
        '
        Me._lblVersion_1.AutoSize = True
        Me._lblVersion_1.Location = New System.Drawing.Point(330, 15)
        Me._lblVersion_1.Name = "_lblVersion_1"
        Me._lblVersion_1.Size = New System.Drawing.Size(250, 13)
        Me._lblVersion_1.TabIndex = 4
        Me._lblVersion_1.Text = "Version"
        '
        'grpDrucker
        '
        Me.grpDrucker.Controls.Add(Me.lblPrinter)
        Me.grpDrucker.Controls.Add(Me.cboPrinter)
        Me.grpDrucker.Controls.Add(Me.lblTray)
        Me.grpDrucker.Controls.Add(Me.cboTray)
        Me.grpDrucker.Controls.Add(Me.lblAction)
        Me.grpDrucker.Controls.Add(Me.cboAction)
        Me.grpDrucker.Controls.Add(Me.lblDuplex)
        Me.grpDrucker.Controls.Add(Me.cboDuplex)
        Me.grpDrucker.Controls.Add(Me.lblColor)
        Me.grpDrucker.Controls.Add(Me.cboColor)
        Me.grpDrucker.Controls.Add(Me.lblNext)
        Me.grpDrucker.Controls.Add(Me.nudNext)
        Me.grpDrucker.Location = New System.Drawing.Point(12, 42)
        Me.grpDrucker.Name = "grpDrucker"
        Me.grpDrucker.Size = New System.Drawing.Size(570, 100)
        Me.grpDrucker.TabIndex = 5
        Me.grpDrucker.Text = "Drucker"
        '
        'lblPrinter
        '
        Me.lblPrinter.AutoSize = True
        Me.lblPrinter.Location = New System.Drawing.Point(10, 22)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(60, 13)
        Me.lblPrinter.TabIndex = 6
        Me.lblPrinter.Text = "Name:"
        '
        'cboPrinter
        '
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FormattingEnabled = True
        Me.cboPrinter.Location = New System.Drawing.Point(75, 19)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(200, 21)
        Me.cboPrinter.TabIndex = 7
        '
        'lblTray
        '
        Me.lblTray.AutoSize = True
        Me.lblTray.Location = New System.Drawing.Point(10, 49)
        Me.lblTray.Name = "lblTray"
        Me.lblTray.Size = New System.Drawing.Size(60, 13)
        Me.lblTray.TabIndex = 8
        Me.lblTray.Text = "Schacht:"
        '
        'cboTray
        '
        Me.cboTray.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTray.FormattingEnabled = True
        Me.cboTray.Location = New System.Drawing.Point(75, 46)
        Me.cboTray.Name = "cboTray"
        Me.cboTray.Size = New System.Drawing.Size(200, 21)
        Me.cboTray.TabIndex = 9
        '
        'lblAction
        '
        Me.lblAction.AutoSize = True
        Me.lblAction.Location = New System.Drawing.Point(290, 22)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.Size = New System.Drawing.Size(70, 13)
        Me.lblAction.TabIndex = 10
        Me.lblAction.Text = "Aktion:"
        '
        'cboAction
        '
        Me.cboAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAction.FormattingEnabled = True
        Me.cboAction.Location = New System.Drawing.Point(365, 19)
        Me.cboAction.Name = "cboAction"
        Me.cboAction.Size = New System.Drawing.Size(195, 21)
        Me.cboAction.TabIndex = 11
        '
        'lblDuplex
        '
        Me.lblDuplex.AutoSize = True
        Me.lblDuplex.Location = New System.Drawing.Point(290, 49)
        Me.lblDuplex.Name = "lblDuplex"
        Me.lblDuplex.Size = New System.Drawing.Size(70, 13)
        Me.lblDuplex.TabIndex = 12
        Me.lblDuplex.Text = "Duplex:"
        '
        'cboDuplex
        '
        Me.cboDuplex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDuplex.FormattingEnabled = True
        Me.cboDuplex.Location = New System.Drawing.Point(365, 46)
        Me.cboDuplex.Name = "cboDuplex"
        Me.cboDuplex.Size = New System.Drawing.Size(195, 21)
        Me.cboDuplex.TabIndex = 13
        '
        'lblColor
        '
        Me.lblColor.AutoSize = True
        Me.lblColor.Location = New System.Drawing.Point(10, 76)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(60, 13)
        Me.lblColor.TabIndex = 14
        Me.lblColor.Text = "Farbe:"
        '
        'cboColor
        '
        Me.cboColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColor.FormattingEnabled = True
        Me.cboColor.Location = New System.Drawing.Point(75, 73)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(200, 21)
        Me.cboColor.TabIndex = 15
        '
        'lblNext
        '
        Me.lblNext.AutoSize = True
        Me.lblNext.Location = New System.Drawing.Point(290, 76)
        Me.lblNext.Name = "lblNext"
        Me.lblNext.Size = New System.Drawing.Size(120, 13)
        Me.lblNext.TabIndex = 16
        Me.lblNext.Text = "Danach Button:"
        '
        'nudNext
        '
        Me.nudNext.Location = New System.Drawing.Point(415, 74)
        Me.nudNext.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudNext.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudNext.Name = "nudNext"
        Me.nudNext.Size = New System.Drawing.Size(50, 20)
        Me.nudNext.TabIndex = 17
        '
        'grpButton
        '
        Me.grpButton.Controls.Add(Me.lblCaption)
        Me.grpButton.Controls.Add(Me.txtCaption)
        Me.grpButton.Controls.Add(Me.lblTooltip)
        Me.grpButton.Controls.Add(Me.txtTooltip)
        Me.grpButton.Controls.Add(Me.lblIcon)
        Me.grpButton.Controls.Add(Me.nudIcon)
        Me.grpButton.Controls.Add(Me.chkVisible)
        Me.grpButton.Location = New System.Drawing.Point(12, 148)
        Me.grpButton.Name = "grpButton"
        Me.grpButton.Size = New System.Drawing.Size(570, 75)
        Me.grpButton.TabIndex = 18
        Me.grpButton.Text = "Button"
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Location = New System.Drawing.Point(10, 22)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(60, 13)
        Me.lblCaption.TabIndex = 19
        Me.lblCaption.Text = "Text:"
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(75, 19)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(200, 20)
        Me.txtCaption.TabIndex = 20
        '
        'lblTooltip
        '
        Me.lblTooltip.AutoSize = True
        Me.lblTooltip.Location = New System.Drawing.Point(290, 22)
        Me.lblTooltip.Name = "lblTooltip"
        Me.lblTooltip.Size = New System.Drawing.Size(70, 13)
        Me.lblTooltip.TabIndex = 21
        Me.lblTooltip.Text = "Tooltip:"
        '
        'txtTooltip
        '
        Me.txtTooltip.Location = New System.Drawing.Point(365, 19)
        Me.txtTooltip.Name = "txtTooltip"
        Me.txtTooltip.Size = New System.Drawing.Size(195, 20)
        Me.txtTooltip.TabIndex = 22
        '
        'lblIcon
        '
        Me.lblIcon.AutoSize = True
        Me.lblIcon.Location = New System.Drawing.Point(10, 48)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(60, 13)
        Me.lblIcon.TabIndex = 23
        Me.lblIcon.Text = "Symbol:"
        '
        'nudIcon
        '
        Me.nudIcon.Location = New System.Drawing.Point(75, 46)
        Me.nudIcon.Maximum = New Decimal(New Integer() {35, 0, 0, 0})
        Me.nudIcon.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudIcon.Name = "nudIcon"
        Me.nudIcon.Size = New System.Drawing.Size(50, 20)
        Me.nudIcon.TabIndex = 24
        '
        'chkVisible
        '
        Me.chkVisible.AutoSize = True
        Me.chkVisible.Location = New System.Drawing.Point(290, 46)
        Me.chkVisible.Name = "chkVisible"
        Me.chkVisible.Size = New System.Drawing.Size(150, 17)
        Me.chkVisible.TabIndex = 25
        Me.chkVisible.Text = "Sichtbar"
        Me.chkVisible.UseVisualStyleBackColor = True
        '
        'grpSeiten
        '
        Me.grpSeiten.Controls.Add(Me.lblCopies)
        Me.grpSeiten.Controls.Add(Me.nudCopies)
        Me.grpSeiten.Controls.Add(Me.chkSort)
        Me.grpSeiten.Controls.Add(Me.chkReverse)
        Me.grpSeiten.Controls.Add(Me.lblFrom)
        Me.grpSeiten.Controls.Add(Me.txtFrom)
        Me.grpSeiten.Controls.Add(Me.lblTo)
        Me.grpSeiten.Controls.Add(Me.txtTo)
        Me.grpSeiten.Controls.Add(Me.lblOddEven)
        Me.grpSeiten.Controls.Add(Me.cboOddEven)
        Me.grpSeiten.Controls.Add(Me.lblPapersize)
        Me.grpSeiten.Controls.Add(Me.txtPapersize)
        Me.grpSeiten.Controls.Add(Me.lblContent)
        Me.grpSeiten.Controls.Add(Me.cboContent)
        Me.grpSeiten.Controls.Add(Me.lblScale)
        Me.grpSeiten.Controls.Add(Me.cboScale)
        Me.grpSeiten.Controls.Add(Me.chkRotateCenter)
        Me.grpSeiten.Controls.Add(Me.chkPickTray)
        Me.grpSeiten.Controls.Add(Me.chkPrintScaling)
        Me.grpSeiten.Location = New System.Drawing.Point(12, 229)
        Me.grpSeiten.Name = "grpSeiten"
        Me.grpSeiten.Size = New System.Drawing.Size(570, 155)
        Me.grpSeiten.TabIndex = 26
        Me.grpSeiten.Text = "Seiten"
        '
        'lblCopies
        '
        Me.lblCopies.AutoSize = True
        Me.lblCopies.Location = New System.Drawing.Point(10, 22)
        Me.lblCopies.Name = "lblCopies"
        Me.lblCopies.Size = New System.Drawing.Size(60, 13)
        Me.lblCopies.TabIndex = 27
        Me.lblCopies.Text = "Exemplare:"
        '
        'nudCopies
        '
        Me.nudCopies.Location = New System.Drawing.Point(75, 20)
        Me.nudCopies.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCopies.Name = "nudCopies"
        Me.nudCopies.Size = New System.Drawing.Size(50, 20)
        Me.nudCopies.TabIndex = 28
        Me.nudCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkSort
        '
        Me.chkSort.AutoSize = True
        Me.chkSort.Location = New System.Drawing.Point(140, 21)
        Me.chkSort.Name = "chkSort"
        Me.chkSort.Size = New System.Drawing.Size(100, 17)
        Me.chkSort.TabIndex = 29
        Me.chkSort.Text = "Sortieren"
        Me.chkSort.UseVisualStyleBackColor = True
        '
        'chkReverse
        '
        Me.chkReverse.AutoSize = True
        Me.chkReverse.Location = New System.Drawing.Point(290, 21)
        Me.chkReverse.Name = "chkReverse"
        Me.chkReverse.Size = New System.Drawing.Size(200, 17)
        Me.chkReverse.TabIndex = 30
        Me.chkReverse.Text = "Seiten umkehren"
        Me.chkReverse.UseVisualStyleBackColor = True
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(10, 49)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(60, 13)
        Me.lblFrom.TabIndex = 31
        Me.lblFrom.Text = "Von Seite:"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(75, 46)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(50, 20)
        Me.txtFrom.TabIndex = 32
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(140, 49)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(60, 13)
        Me.lblTo.TabIndex = 33
        Me.lblTo.Text = "Bis Seite:"
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(205, 46)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(50, 20)
        Me.txtTo.TabIndex = 34
        '
        'lblOddEven
        '
        Me.lblOddEven.AutoSize = True
        Me.lblOddEven.Location = New System.Drawing.Point(290, 49)
        Me.lblOddEven.Name = "lblOddEven"
        Me.lblOddEven.Size = New System.Drawing.Size(70, 13)
        Me.lblOddEven.TabIndex = 35
        Me.lblOddEven.Text = "Drucken:"
        '
        'cboOddEven
        '
        Me.cboOddEven.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOddEven.FormattingEnabled = True
        Me.cboOddEven.Location = New System.Drawing.Point(365, 46)
        Me.cboOddEven.Name = "cboOddEven"
        Me.cboOddEven.Size = New System.Drawing.Size(195, 21)
        Me.cboOddEven.TabIndex = 36
        '
        'lblPapersize
        '
        Me.lblPapersize.AutoSize = True
        Me.lblPapersize.Location = New System.Drawing.Point(10, 76)
        Me.lblPapersize.Name = "lblPapersize"
        Me.lblPapersize.Size = New System.Drawing.Size(60, 13)
        Me.lblPapersize.TabIndex = 37
        Me.lblPapersize.Text = "Papier:"
        '
        'txtPapersize
        '
        Me.txtPapersize.Location = New System.Drawing.Point(75, 73)
        Me.txtPapersize.Name = "txtPapersize"
        Me.txtPapersize.Size = New System.Drawing.Size(180, 20)
        Me.txtPapersize.TabIndex = 38
        '
        'lblContent
        '
        Me.lblContent.AutoSize = True
        Me.lblContent.Location = New System.Drawing.Point(290, 76)
        Me.lblContent.Name = "lblContent"
        Me.lblContent.Size = New System.Drawing.Size(70, 13)
        Me.lblContent.TabIndex = 39
        Me.lblContent.Text = "Inhalt:"
        '
        'cboContent
        '
        Me.cboContent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContent.FormattingEnabled = True
        Me.cboContent.Location = New System.Drawing.Point(365, 73)
        Me.cboContent.Name = "cboContent"
        Me.cboContent.Size = New System.Drawing.Size(195, 21)
        Me.cboContent.TabIndex = 40
        '
        'lblScale
        '
        Me.lblScale.AutoSize = True
        Me.lblScale.Location = New System.Drawing.Point(10, 103)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(60, 13)
        Me.lblScale.TabIndex = 41
        Me.lblScale.Text = "Anpassen:"
        '
        'cboScale
        '
        Me.cboScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScale.FormattingEnabled = True
        Me.cboScale.Location = New System.Drawing.Point(75, 100)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(180, 21)
        Me.cboScale.TabIndex = 42
        '
        'chkRotateCenter
        '
        Me.chkRotateCenter.AutoSize = True
        Me.chkRotateCenter.Location = New System.Drawing.Point(290, 101)
        Me.chkRotateCenter.Name = "chkRotateCenter"
        Me.chkRotateCenter.Size = New System.Drawing.Size(270, 17)
        Me.chkRotateCenter.TabIndex = 43
        Me.chkRotateCenter.Text = "Automatisch drehen und zentrieren"
        Me.chkRotateCenter.UseVisualStyleBackColor = True
        '
        'chkPickTray
        '
        Me.chkPickTray.AutoSize = True
        Me.chkPickTray.Location = New System.Drawing.Point(10, 128)
        Me.chkPickTray.Name = "chkPickTray"
        Me.chkPickTray.Size = New System.Drawing.Size(270, 17)
        Me.chkPickTray.TabIndex = 44
        Me.chkPickTray.Text = "Papierquelle gemäß PDF-Seitengröße"
        Me.chkPickTray.UseVisualStyleBackColor = True
        '
        'chkPrintScaling
        '
        Me.chkPrintScaling.AutoSize = True
        Me.chkPrintScaling.Location = New System.Drawing.Point(290, 128)
        Me.chkPrintScaling.Name = "chkPrintScaling"
        Me.chkPrintScaling.Size = New System.Drawing.Size(270, 17)
        Me.chkPrintScaling.TabIndex = 45
        Me.chkPrintScaling.Text = "Seitenskalierung des PDF verwenden"
        Me.chkPrintScaling.UseVisualStyleBackColor = True
        '
        'grpBooklet
        '
        Me.grpBooklet.Controls.Add(Me.lblBookletBinding)
        Me.grpBooklet.Controls.Add(Me.cboBookletBinding)
        Me.grpBooklet.Controls.Add(Me.lblBookletDuplex)
        Me.grpBooklet.Controls.Add(Me.cboBookletDuplex)
        Me.grpBooklet.Controls.Add(Me.lblBookletFrom)
        Me.grpBooklet.Controls.Add(Me.nudBookletFrom)
        Me.grpBooklet.Controls.Add(Me.lblBookletTo)
        Me.grpBooklet.Controls.Add(Me.nudBookletTo)
        Me.grpBooklet.Controls.Add(Me.chkBookletRotate)
        Me.grpBooklet.Location = New System.Drawing.Point(12, 390)
        Me.grpBooklet.Name = "grpBooklet"
        Me.grpBooklet.Size = New System.Drawing.Size(280, 130)
        Me.grpBooklet.TabIndex = 46
        Me.grpBooklet.Text = "Broschüre"
        '
        'lblBookletBinding
        '
        Me.lblBookletBinding.AutoSize = True
        Me.lblBookletBinding.Location = New System.Drawing.Point(10, 22)
        Me.lblBookletBinding.Name = "lblBookletBinding"
        Me.lblBookletBinding.Size = New System.Drawing.Size(70, 13)
        Me.lblBookletBinding.TabIndex = 47
        Me.lblBookletBinding.Text = "Bindung:"
        '
        'cboBookletBinding
        '
        Me.cboBookletBinding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBookletBinding.FormattingEnabled = True
        Me.cboBookletBinding.Location = New System.Drawing.Point(85, 19)
        Me.cboBookletBinding.Name = "cboBookletBinding"
        Me.cboBookletBinding.Size = New System.Drawing.Size(180, 21)
        Me.cboBookletBinding.TabIndex = 48
        '
        'lblBookletDuplex
        '
        Me.lblBookletDuplex.AutoSize = True
        Me.lblBookletDuplex.Location = New System.Drawing.Point(10, 49)
        Me.lblBookletDuplex.Name = "lblBookletDuplex"
        Me.lblBookletDuplex.Size = New System.Drawing.Size(70, 13)
        Me.lblBookletDuplex.TabIndex = 49
        Me.lblBookletDuplex.Text = "Seiten:"
        '
        'cboBookletDuplex
        '
        Me.cboBookletDuplex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBookletDuplex.FormattingEnabled = True
        Me.cboBookletDuplex.Location = New System.Drawing.Point(85, 46)
        Me.cboBookletDuplex.Name = "cboBookletDuplex"
        Me.cboBookletDuplex.Size = New System.Drawing.Size(180, 21)
        Me.cboBookletDuplex.TabIndex = 50
        '
        'lblBookletFrom
        '
        Me.lblBookletFrom.AutoSize = True
        Me.lblBookletFrom.Location = New System.Drawing.Point(10, 76)
        Me.lblBookletFrom.Name = "lblBookletFrom"
        Me.lblBookletFrom.Size = New System.Drawing.Size(70, 13)
        Me.lblBookletFrom.TabIndex = 51
        Me.lblBookletFrom.Text = "Blätter von:"
        '
        'nudBookletFrom
        '
        Me.nudBookletFrom.Location = New System.Drawing.Point(85, 74)
        Me.nudBookletFrom.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudBookletFrom.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudBookletFrom.Name = "nudBookletFrom"
        Me.nudBookletFrom.Size = New System.Drawing.Size(60, 20)
        Me.nudBookletFrom.TabIndex = 52
        '
        'lblBookletTo
        '
        Me.lblBookletTo.AutoSize = True
        Me.lblBookletTo.Location = New System.Drawing.Point(150, 76)
        Me.lblBookletTo.Name = "lblBookletTo"
        Me.lblBookletTo.Size = New System.Drawing.Size(30, 13)
        Me.lblBookletTo.TabIndex = 53
        Me.lblBookletTo.Text = "bis:"
        '
        'nudBookletTo
        '
        Me.nudBookletTo.Location = New System.Drawing.Point(185, 74)
        Me.nudBookletTo.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudBookletTo.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudBookletTo.Name = "nudBookletTo"
        Me.nudBookletTo.Size = New System.Drawing.Size(60, 20)
        Me.nudBookletTo.TabIndex = 54
        '
        'chkBookletRotate
        '
        Me.chkBookletRotate.AutoSize = True
        Me.chkBookletRotate.Location = New System.Drawing.Point(10, 102)
        Me.chkBookletRotate.Name = "chkBookletRotate"
        Me.chkBookletRotate.Size = New System.Drawing.Size(250, 17)
        Me.chkBookletRotate.TabIndex = 55
        Me.chkBookletRotate.Text = "Seiten automatisch drehen"
        Me.chkBookletRotate.UseVisualStyleBackColor = True
        '
        'grpNup
        '
        Me.grpNup.Controls.Add(Me.lblNupH)
        Me.grpNup.Controls.Add(Me.nudNupH)
        Me.grpNup.Controls.Add(Me.lblNupV)
        Me.grpNup.Controls.Add(Me.nudNupV)
        Me.grpNup.Controls.Add(Me.lblNupOrder)
        Me.grpNup.Controls.Add(Me.cboNupOrder)
        Me.grpNup.Controls.Add(Me.chkNupBorder)
        Me.grpNup.Location = New System.Drawing.Point(302, 390)
        Me.grpNup.Name = "grpNup"
        Me.grpNup.Size = New System.Drawing.Size(280, 130)
        Me.grpNup.TabIndex = 56
        Me.grpNup.Text = "Mehrere Seiten pro Blatt"
        '
        'lblNupH
        '
        Me.lblNupH.AutoSize = True
        Me.lblNupH.Location = New System.Drawing.Point(10, 22)
        Me.lblNupH.Name = "lblNupH"
        Me.lblNupH.Size = New System.Drawing.Size(70, 13)
        Me.lblNupH.TabIndex = 57
        Me.lblNupH.Text = "Waagerecht:"
        '
        'nudNupH
        '
        Me.nudNupH.Location = New System.Drawing.Point(85, 20)
        Me.nudNupH.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudNupH.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNupH.Name = "nudNupH"
        Me.nudNupH.Size = New System.Drawing.Size(50, 20)
        Me.nudNupH.TabIndex = 58
        Me.nudNupH.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNupV
        '
        Me.lblNupV.AutoSize = True
        Me.lblNupV.Location = New System.Drawing.Point(145, 22)
        Me.lblNupV.Name = "lblNupV"
        Me.lblNupV.Size = New System.Drawing.Size(60, 13)
        Me.lblNupV.TabIndex = 59
        Me.lblNupV.Text = "Senkrecht:"
        '
        'nudNupV
        '
        Me.nudNupV.Location = New System.Drawing.Point(210, 20)
        Me.nudNupV.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudNupV.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNupV.Name = "nudNupV"
        Me.nudNupV.Size = New System.Drawing.Size(50, 20)
        Me.nudNupV.TabIndex = 60
        Me.nudNupV.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNupOrder
        '
        Me.lblNupOrder.AutoSize = True
        Me.lblNupOrder.Location = New System.Drawing.Point(10, 49)
        Me.lblNupOrder.Name = "lblNupOrder"
        Me.lblNupOrder.Size = New System.Drawing.Size(70, 13)
        Me.lblNupOrder.TabIndex = 61
        Me.lblNupOrder.Text = "Anordnung:"
        '
        'cboNupOrder
        '
        Me.cboNupOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNupOrder.FormattingEnabled = True
        Me.cboNupOrder.Location = New System.Drawing.Point(85, 46)
        Me.cboNupOrder.Name = "cboNupOrder"
        Me.cboNupOrder.Size = New System.Drawing.Size(180, 21)
        Me.cboNupOrder.TabIndex = 62
        '
        'chkNupBorder
        '
        Me.chkNupBorder.AutoSize = True
        Me.chkNupBorder.Location = New System.Drawing.Point(10, 76)
        Me.chkNupBorder.Name = "chkNupBorder"
        Me.chkNupBorder.Size = New System.Drawing.Size(250, 17)
        Me.chkNupBorder.TabIndex = 63
        Me.chkNupBorder.Text = "Seitenränder drucken"
        Me.chkNupBorder.UseVisualStyleBackColor = True
        '
        'grpMargins
        '
        Me.grpMargins.Controls.Add(Me.chkMargin)
        Me.grpMargins.Controls.Add(Me.lblLeft)
        Me.grpMargins.Controls.Add(Me.nudLeft)
        Me.grpMargins.Controls.Add(Me.lblRight)
        Me.grpMargins.Controls.Add(Me.nudRight)
        Me.grpMargins.Controls.Add(Me.lblTop)
        Me.grpMargins.Controls.Add(Me.nudTop)
        Me.grpMargins.Controls.Add(Me.lblBottom)
        Me.grpMargins.Controls.Add(Me.nudBottom)
        Me.grpMargins.Location = New System.Drawing.Point(12, 526)
        Me.grpMargins.Name = "grpMargins"
        Me.grpMargins.Size = New System.Drawing.Size(570, 50)
        Me.grpMargins.TabIndex = 64
        Me.grpMargins.Text = "Seitenränder in mm"
        '
        'chkMargin
        '
        Me.chkMargin.AutoSize = True
        Me.chkMargin.Location = New System.Drawing.Point(10, 20)
        Me.chkMargin.Name = "chkMargin"
        Me.chkMargin.Size = New System.Drawing.Size(90, 17)
        Me.chkMargin.TabIndex = 65
        Me.chkMargin.Text = "Einstellen"
        Me.chkMargin.UseVisualStyleBackColor = True
        '
        'lblLeft
        '
        Me.lblLeft.AutoSize = True
        Me.lblLeft.Location = New System.Drawing.Point(105, 22)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(35, 13)
        Me.lblLeft.TabIndex = 66
        Me.lblLeft.Text = "links:"
        '
        'nudLeft
        '
        Me.nudLeft.Location = New System.Drawing.Point(140, 20)
        Me.nudLeft.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudLeft.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudLeft.Name = "nudLeft"
        Me.nudLeft.Size = New System.Drawing.Size(50, 20)
        Me.nudLeft.TabIndex = 67
        '
        'lblRight
        '
        Me.lblRight.AutoSize = True
        Me.lblRight.Location = New System.Drawing.Point(200, 22)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(40, 13)
        Me.lblRight.TabIndex = 68
        Me.lblRight.Text = "rechts:"
        '
        'nudRight
        '
        Me.nudRight.Location = New System.Drawing.Point(240, 20)
        Me.nudRight.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudRight.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudRight.Name = "nudRight"
        Me.nudRight.Size = New System.Drawing.Size(50, 20)
        Me.nudRight.TabIndex = 69
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.Location = New System.Drawing.Point(300, 22)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(35, 13)
        Me.lblTop.TabIndex = 70
        Me.lblTop.Text = "oben:"
        '
        'nudTop
        '
        Me.nudTop.Location = New System.Drawing.Point(335, 20)
        Me.nudTop.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudTop.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudTop.Name = "nudTop"
        Me.nudTop.Size = New System.Drawing.Size(50, 20)
        Me.nudTop.TabIndex = 71
        '
        'lblBottom
        '
        Me.lblBottom.AutoSize = True
        Me.lblBottom.Location = New System.Drawing.Point(395, 22)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(40, 13)
        Me.lblBottom.TabIndex = 72
        Me.lblBottom.Text = "unten:"
        '
        'nudBottom
        '
        Me.nudBottom.Location = New System.Drawing.Point(435, 20)
        Me.nudBottom.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudBottom.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudBottom.Name = "nudBottom"
        Me.nudBottom.Size = New System.Drawing.Size(50, 20)
        Me.nudBottom.TabIndex = 73
        '
        'lblWatermark
        '
        Me.lblWatermark.AutoSize = True
        Me.lblWatermark.Location = New System.Drawing.Point(12, 587)
        Me.lblWatermark.Name = "lblWatermark"
        Me.lblWatermark.Size = New System.Drawing.Size(80, 13)
        Me.lblWatermark.TabIndex = 74
        Me.lblWatermark.Text = "Wasserzeichen:"
        '
        'txtWatermark
        '
        Me.txtWatermark.Location = New System.Drawing.Point(100, 584)
        Me.txtWatermark.Name = "txtWatermark"
        Me.txtWatermark.Size = New System.Drawing.Size(482, 20)
        Me.txtWatermark.TabIndex = 75
        '
        'lblLicence
        '
        Me.lblLicence.AutoSize = False
        Me.lblLicence.Location = New System.Drawing.Point(12, 617)
        Me.lblLicence.Name = "lblLicence"
        Me.lblLicence.Size = New System.Drawing.Size(370, 30)
        Me.lblLicence.TabIndex = 76
        Me.lblLicence.Text = ""
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(395, 617)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 24)
        Me.cmdOK.TabIndex = 77
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdAbort
        '
        Me.cmdAbort.Location = New System.Drawing.Point(492, 617)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.Size = New System.Drawing.Size(90, 24)
        Me.cmdAbort.TabIndex = 78
        Me.cmdAbort.Text = "&Abbrechen"
        Me.cmdAbort.UseVisualStyleBackColor = True
        '
        'fOptionb
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbort
        Me.ClientSize = New System.Drawing.Size(594, 653)
        Me.Controls.Add(Me.lblButton)
        Me.Controls.Add(Me.cboButton)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.cboLanguage)
        Me.Controls.Add(Me._lblVersion_1)
        Me.Controls.Add(Me.grpDrucker)
        Me.Controls.Add(Me.grpButton)
        Me.Controls.Add(Me.grpSeiten)
        Me.Controls.Add(Me.grpBooklet)
        Me.Controls.Add(Me.grpNup)
        Me.Controls.Add(Me.grpMargins)
        Me.Controls.Add(Me.lblWatermark)
        Me.Controls.Add(Me.txtWatermark)
        Me.Controls.Add(Me.lblLicence)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbort)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fOptionb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Einstellungen der Druckbuttons"
        CType(Me.nudNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCopies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBookletFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBookletTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNupH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNupV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDrucker.ResumeLayout(False)
        Me.grpDrucker.PerformLayout()
        Me.grpButton.ResumeLayout(False)
        Me.grpButton.PerformLayout()
        Me.grpSeiten.ResumeLayout(False)
        Me.grpSeiten.PerformLayout()
        Me.grpBooklet.ResumeLayout(False)
        Me.grpBooklet.PerformLayout()
        Me.grpNup.ResumeLayout(False)
        Me.grpNup.PerformLayout()
        Me.grpMargins.ResumeLayout(False)
        Me.grpMargins.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblButton As System.Windows.Forms.Label
    Friend WithEvents cboButton As System.Windows.Forms.ComboBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents cboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents _lblVersion_1 As System.Windows.Forms.Label
    Friend WithEvents grpDrucker As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents lblTray As System.Windows.Forms.Label
    Friend WithEvents cboTray As System.Windows.Forms.ComboBox
    Friend WithEvents lblAction As System.Windows.Forms.Label
    Friend WithEvents cboAction As System.Windows.Forms.ComboBox
    Friend WithEvents lblDuplex As System.Windows.Forms.Label
    Friend WithEvents cboDuplex As System.Windows.Forms.ComboBox
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents cboColor As System.Windows.Forms.ComboBox
    Friend WithEvents lblNext As System.Windows.Forms.Label
    Friend WithEvents nudNext As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpButton As System.Windows.Forms.GroupBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents lblTooltip As System.Windows.Forms.Label
    Friend WithEvents txtTooltip As System.Windows.Forms.TextBox
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents nudIcon As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkVisible As System.Windows.Forms.CheckBox
    Friend WithEvents grpSeiten As System.Windows.Forms.GroupBox
    Friend WithEvents lblCopies As System.Windows.Forms.Label
    Friend WithEvents nudCopies As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkSort As System.Windows.Forms.CheckBox
    Friend WithEvents chkReverse As System.Windows.Forms.CheckBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents lblOddEven As System.Windows.Forms.Label
    Friend WithEvents cboOddEven As System.Windows.Forms.ComboBox
    Friend WithEvents lblPapersize As System.Windows.Forms.Label
    Friend WithEvents txtPapersize As System.Windows.Forms.TextBox
    Friend WithEvents lblContent As System.Windows.Forms.Label
    Friend WithEvents cboContent As System.Windows.Forms.ComboBox
    Friend WithEvents lblScale As System.Windows.Forms.Label
    Friend WithEvents cboScale As System.Windows.Forms.ComboBox
    Friend WithEvents chkRotateCenter As System.Windows.Forms.CheckBox
    Friend WithEvents chkPickTray As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintScaling As System.Windows.Forms.CheckBox
    Friend WithEvents grpBooklet As System.Windows.Forms.GroupBox
    Friend WithEvents lblBookletBinding As System.Windows.Forms.Label
    Friend WithEvents cboBookletBinding As System.Windows.Forms.ComboBox
    Friend WithEvents lblBookletDuplex As System.Windows.Forms.Label
    Friend WithEvents cboBookletDuplex As System.Windows.Forms.ComboBox
    Friend WithEvents lblBookletFrom As System.Windows.Forms.Label
    Friend WithEvents nudBookletFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBookletTo As System.Windows.Forms.Label
    Friend WithEvents nudBookletTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkBookletRotate As System.Windows.Forms.CheckBox
    Friend WithEvents grpNup As System.Windows.Forms.GroupBox
    Friend WithEvents lblNupH As System.Windows.Forms.Label
    Friend WithEvents nudNupH As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNupV As System.Windows.Forms.Label
    Friend WithEvents nudNupV As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNupOrder As System.Windows.Forms.Label
    Friend WithEvents cboNupOrder As System.Windows.Forms.ComboBox
    Friend WithEvents chkNupBorder As System.Windows.Forms.CheckBox
    Friend WithEvents grpMargins As System.Windows.Forms.GroupBox
    Friend WithEvents chkMargin As System.Windows.Forms.CheckBox
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents nudLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents nudRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents nudTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents nudBottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWatermark As System.Windows.Forms.Label
    Friend WithEvents txtWatermark As System.Windows.Forms.TextBox
    Friend WithEvents lblLicence As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdAbort As System.Windows.Forms.Button
End Class
