Namespace FileSync
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCComboBox
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLabel = New System.Windows.Forms.Label
        Me.cboValues = New System.Windows.Forms.ComboBox
        Me.btnCreate = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblLabel
        '
        Me.lblLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboValues
        '
        Me.cboValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboValues.Name = "cboValues"
        Me.cboValues.TabIndex = 0
        '
        'btnCreate
        '
        Me.btnCreate.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(75, 23)
        Me.btnCreate.TabIndex = 1
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'UCComboBox
        '
        Me.Controls.Add(Me.cboValues)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.lblLabel)
        Me.Name = "UCComboBox"
        Me.Size = New System.Drawing.Size(495, 25)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents cboValues As System.Windows.Forms.ComboBox
    Friend WithEvents btnCreate As System.Windows.Forms.Button

End Class
End Namespace
