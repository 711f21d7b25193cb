<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CoolPrintPreviewDialog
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
        Me.pnlprint = New System.Windows.Forms.Panel
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.pnlprint.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlprint
        '
        Me.pnlprint.Controls.Add(Me.cmdPrint)
        Me.pnlprint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlprint.Location = New System.Drawing.Point(0, 522)
        Me.pnlprint.Name = "pnlprint"
        Me.pnlprint.Size = New System.Drawing.Size(600, 40)
        Me.pnlprint.TabIndex = 0
        Me.pnlprint.Visible = False
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.Location = New System.Drawing.Point(495, 8)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(93, 24)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Text = "&Drucken"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'CoolPrintPreviewDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 562)
        Me.Controls.Add(Me.pnlprint)
        Me.KeyPreview = True
        Me.Name = "CoolPrintPreviewDialog"
        Me.ShowIcon = False
        Me.Text = "Druckvorschau"
        Me.pnlprint.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlprint As System.Windows.Forms.Panel
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
End Class
