<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fprint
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fprint))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.PrintPreviewDialoga = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDocumenta = New System.Drawing.Printing.PrintDocument
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = False
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton11, Me.ToolStripButton12, Me.ToolStripButton13, Me.ToolStripButton14, Me.ToolStripButton15, Me.ToolStripButton16, Me.ToolStripButton17, Me.ToolStripButton18, Me.ToolStripButton2, Me.ToolStripButton6})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Margin = New System.Windows.Forms.Padding(10)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(10, 20, 10, 500)
        Me.ToolStrip1.Size = New System.Drawing.Size(757, 572)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(64, 49)
        Me.ToolStripButton3.Tag = "3"
        Me.ToolStripButton3.Text = "Vorschau"
        Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton11.Tag = "11"
        Me.ToolStripButton11.Text = "DrBu1"
        Me.ToolStripButton11.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton12.Tag = "12"
        Me.ToolStripButton12.Text = "DrBu2"
        Me.ToolStripButton12.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton13.Tag = "13"
        Me.ToolStripButton13.Text = "DrBu3"
        Me.ToolStripButton13.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton14.Tag = "14"
        Me.ToolStripButton14.Text = "DrBu4"
        Me.ToolStripButton14.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton15.Tag = "15"
        Me.ToolStripButton15.Text = "DrBu5"
        Me.ToolStripButton15.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.Image = CType(resources.GetObject("ToolStripButton16.Image"), System.Drawing.Image)
        Me.ToolStripButton16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton16.Tag = "16"
        Me.ToolStripButton16.Text = "DrBu6"
        Me.ToolStripButton16.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.Image = CType(resources.GetObject("ToolStripButton17.Image"), System.Drawing.Image)
        Me.ToolStripButton17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton17.Tag = "17"
        Me.ToolStripButton17.Text = "DrBu7"
        Me.ToolStripButton17.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.Image = CType(resources.GetObject("ToolStripButton18.Image"), System.Drawing.Image)
        Me.ToolStripButton18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton18.Name = "ToolStripButton18"
        Me.ToolStripButton18.Size = New System.Drawing.Size(47, 49)
        Me.ToolStripButton18.Tag = "18"
        Me.ToolStripButton18.Text = "DrBu8"
        Me.ToolStripButton18.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(57, 49)
        Me.ToolStripButton2.Tag = "2"
        Me.ToolStripButton2.Text = "Settings"
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(72, 49)
        Me.ToolStripButton6.Tag = "6"
        Me.ToolStripButton6.Text = "Abbrechen"
        Me.ToolStripButton6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PrintPreviewDialoga
        '
        Me.PrintPreviewDialoga.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialoga.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialoga.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialoga.Document = Me.PrintDocumenta
        Me.PrintPreviewDialoga.Enabled = True
        Me.PrintPreviewDialoga.Icon = CType(resources.GetObject("PrintPreviewDialoga.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialoga.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialoga.Visible = False
        '
        'PrintDocumenta
        '
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "00_einst.ico")
        Me.ImageList3.Images.SetKeyName(1, "00_reserve1.ico")
        Me.ImageList3.Images.SetKeyName(2, "00_reserve2.ico")
        Me.ImageList3.Images.SetKeyName(3, "00_reserve3.ico")
        Me.ImageList3.Images.SetKeyName(4, "00_reserve4.ico")
        Me.ImageList3.Images.SetKeyName(5, "00_reserve5.ico")
        Me.ImageList3.Images.SetKeyName(6, "00_reserve6.ico")
        Me.ImageList3.Images.SetKeyName(7, "00_reserve7.ico")
        Me.ImageList3.Images.SetKeyName(8, "00_stamp.ico")
        Me.ImageList3.Images.SetKeyName(9, "00_sysprint.ico")
        Me.ImageList3.Images.SetKeyName(10, "1_170.ico")
        Me.ImageList3.Images.SetKeyName(11, "3_4_64.ico")
        Me.ImageList3.Images.SetKeyName(12, "4_140.ico")
        Me.ImageList3.Images.SetKeyName(13, "5_141.ico")
        Me.ImageList3.Images.SetKeyName(14, "6_168.ico")
        Me.ImageList3.Images.SetKeyName(15, "7_169.ico")
        Me.ImageList3.Images.SetKeyName(16, "8_252.ico")
        Me.ImageList3.Images.SetKeyName(17, "9_272.ico")
        Me.ImageList3.Images.SetKeyName(18, "10_311.ico")
        Me.ImageList3.Images.SetKeyName(19, "11_network printer.ico")
        Me.ImageList3.Images.SetKeyName(20, "12_print to disk.ico")
        Me.ImageList3.Images.SetKeyName(21, "13_printer.ico")
        Me.ImageList3.Images.SetKeyName(22, "14_17.ico")
        Me.ImageList3.Images.SetKeyName(23, "15_61.ico")
        Me.ImageList3.Images.SetKeyName(24, "16_62.ico")
        Me.ImageList3.Images.SetKeyName(25, "17_82.ico")
        Me.ImageList3.Images.SetKeyName(26, "18_83.ico")
        Me.ImageList3.Images.SetKeyName(27, "19_84.ico")
        Me.ImageList3.Images.SetKeyName(28, "20_eject media.ico")
        Me.ImageList3.Images.SetKeyName(29, "24_4.ico")
        Me.ImageList3.Images.SetKeyName(30, "25_5.ico")
        Me.ImageList3.Images.SetKeyName(31, "27_7.ico")
        Me.ImageList3.Images.SetKeyName(32, "28_22.ico")
        Me.ImageList3.Images.SetKeyName(33, "29_71.ico")
        Me.ImageList3.Images.SetKeyName(34, "30_70.ico")
        Me.ImageList3.Images.SetKeyName(35, "32_SIGNL.ICO")
        Me.ImageList3.Images.SetKeyName(36, "33_RESENDL.ICO")
        Me.ImageList3.Images.SetKeyName(37, "34_REMOTEL.ICO")
        Me.ImageList3.Images.SetKeyName(38, "35_mail.ico")
        Me.ImageList3.Images.SetKeyName(39, "36_open mail.ico")
        Me.ImageList3.Images.SetKeyName(40, "37_send receive.ico")
        Me.ImageList3.Images.SetKeyName(41, "40_world doc.ico")
        Me.ImageList3.Images.SetKeyName(42, "41_ACTIVITL.ICO")
        Me.ImageList3.Images.SetKeyName(43, "2.ico")
        Me.ImageList3.Images.SetKeyName(44, "tick.ico")
        Me.ImageList3.Images.SetKeyName(45, "cancel.png")
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'fprint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 76)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1700, 1700)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(50, 50)
        Me.Name = "fprint"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF-Print"
        Me.TopMost = True
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewDialoga As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocumenta As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
