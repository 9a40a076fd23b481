Namespace FileSync
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCTextbox
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLabel = New System.Windows.Forms.Label
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblLabel
        '
        Me.lblLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtValue
        '
        Me.txtValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtValue.Name = "txtValue"
        Me.txtValue.TabIndex = 0
        '
        'UCTextbox
        '
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.lblLabel)
        Me.Name = "UCTextbox"
        Me.Size = New System.Drawing.Size(495, 23)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox

End Class
End Namespace
