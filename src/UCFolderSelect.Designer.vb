Namespace FileSync
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCFolderSelect
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'txtFolder
        '
        Me.txtFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.TabIndex = 0
        '
        'btnBrowse
        '
        Me.btnBrowse.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 21)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'UCFolderSelect
        '
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.btnBrowse)
        Me.Name = "UCFolderSelect"
        Me.Size = New System.Drawing.Size(495, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

End Class
End Namespace
