Namespace FileSync
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.radAmazon = New System.Windows.Forms.RadioButton
        Me.radFolder = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnSync = New System.Windows.Forms.Button
        Me.rad2Way = New System.Windows.Forms.RadioButton
        Me.rad1Way = New System.Windows.Forms.RadioButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.SignUpForAmazonCloudServicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ctrlBucket = New FileSync.UCComboBox
        Me.ctrlAwsSecret = New FileSync.UCTextbox
        Me.ctrlAwsKey = New FileSync.UCTextbox
        Me.ctrlFolderRemote = New FileSync.UCFolderSelect
        Me.ctrlFolderLocal = New FileSync.UCFolderSelect
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ctrlFolderLocal)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(501, 40)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Local Folder"
        '
        'GroupBox3
        '
        Me.GroupBox3.AutoSize = True
        Me.GroupBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox3.Controls.Add(Me.ctrlBucket)
        Me.GroupBox3.Controls.Add(Me.ctrlAwsSecret)
        Me.GroupBox3.Controls.Add(Me.ctrlAwsKey)
        Me.GroupBox3.Controls.Add(Me.ctrlFolderRemote)
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(0, 64)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(501, 139)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Destination"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radAmazon)
        Me.Panel1.Controls.Add(Me.radFolder)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 25)
        Me.Panel1.TabIndex = 4
        '
        'radAmazon
        '
        Me.radAmazon.AutoSize = True
        Me.radAmazon.Dock = System.Windows.Forms.DockStyle.Left
        Me.radAmazon.Location = New System.Drawing.Point(123, 0)
        Me.radAmazon.Name = "radAmazon"
        Me.radAmazon.Size = New System.Drawing.Size(116, 25)
        Me.radAmazon.TabIndex = 3
        Me.radAmazon.Text = "Amazon S3 Bucket"
        Me.radAmazon.UseVisualStyleBackColor = True
        '
        'radFolder
        '
        Me.radFolder.AutoSize = True
        Me.radFolder.Checked = True
        Me.radFolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.radFolder.Location = New System.Drawing.Point(0, 0)
        Me.radFolder.Name = "radFolder"
        Me.radFolder.Size = New System.Drawing.Size(123, 25)
        Me.radFolder.TabIndex = 2
        Me.radFolder.TabStop = True
        Me.radFolder.Text = "Another Local Folder"
        Me.radFolder.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSize = True
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 203)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(501, 42)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Syncronise"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnSync)
        Me.Panel2.Controls.Add(Me.rad2Way)
        Me.Panel2.Controls.Add(Me.rad1Way)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(495, 23)
        Me.Panel2.TabIndex = 5
        '
        'btnSync
        '
        Me.btnSync.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnSync.Location = New System.Drawing.Point(377, 0)
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(118, 23)
        Me.btnSync.TabIndex = 4
        Me.btnSync.Text = "Sync Files Now..."
        Me.btnSync.UseVisualStyleBackColor = True
        '
        'rad2Way
        '
        Me.rad2Way.AutoSize = True
        Me.rad2Way.Dock = System.Windows.Forms.DockStyle.Left
        Me.rad2Way.Enabled = False
        Me.rad2Way.Location = New System.Drawing.Point(83, 0)
        Me.rad2Way.Name = "rad2Way"
        Me.rad2Way.Size = New System.Drawing.Size(119, 23)
        Me.rad2Way.TabIndex = 3
        Me.rad2Way.Text = "Upload && Download"
        Me.rad2Way.UseVisualStyleBackColor = True
        '
        'rad1Way
        '
        Me.rad1Way.AutoSize = True
        Me.rad1Way.CausesValidation = False
        Me.rad1Way.Checked = True
        Me.rad1Way.Dock = System.Windows.Forms.DockStyle.Left
        Me.rad1Way.Location = New System.Drawing.Point(0, 0)
        Me.rad1Way.Name = "rad1Way"
        Me.rad1Way.Size = New System.Drawing.Size(83, 23)
        Me.rad1Way.TabIndex = 2
        Me.rad1Way.TabStop = True
        Me.rad1Way.Text = "Upload Only"
        Me.rad1Way.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 245)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(501, 128)
        Me.ListBox1.TabIndex = 4
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SignUpForAmazonCloudServicesToolStripMenuItem, Me.DonateToolStripMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(501, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SignUpForAmazonCloudServicesToolStripMenuItem
        '
        Me.SignUpForAmazonCloudServicesToolStripMenuItem.Name = "SignUpForAmazonCloudServicesToolStripMenuItem"
        Me.SignUpForAmazonCloudServicesToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.SignUpForAmazonCloudServicesToolStripMenuItem.Size = New System.Drawing.Size(156, 20)
        Me.SignUpForAmazonCloudServicesToolStripMenuItem.Text = "Sign up with Amazon S3..."
        '
        'DonateToolStripMenuItem
        '
        Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
        Me.DonateToolStripMenuItem.Size = New System.Drawing.Size(118, 20)
        Me.DonateToolStripMenuItem.Text = "Make a Donation..."
        '
        'ctrlBucket
        '
        Me.ctrlBucket.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctrlBucket.Label = "Bucket Name"
        Me.ctrlBucket.LabelWidth = 100
        Me.ctrlBucket.Location = New System.Drawing.Point(3, 111)
        Me.ctrlBucket.Name = "ctrlBucket"
        Me.ctrlBucket.SelectedText = ""
        Me.ctrlBucket.SelectedValue = Nothing
        Me.ctrlBucket.Size = New System.Drawing.Size(495, 25)
        Me.ctrlBucket.TabIndex = 8
        '
        'ctrlAwsSecret
        '
        Me.ctrlAwsSecret.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctrlAwsSecret.Label = "Aws Secret"
        Me.ctrlAwsSecret.LabelWidth = 100
        Me.ctrlAwsSecret.Location = New System.Drawing.Point(3, 88)
        Me.ctrlAwsSecret.Name = "ctrlAwsSecret"
        Me.ctrlAwsSecret.Size = New System.Drawing.Size(495, 23)
        Me.ctrlAwsSecret.TabIndex = 6
        Me.ctrlAwsSecret.Value = ""
        '
        'ctrlAwsKey
        '
        Me.ctrlAwsKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctrlAwsKey.Label = "Aws KeyId"
        Me.ctrlAwsKey.LabelWidth = 100
        Me.ctrlAwsKey.Location = New System.Drawing.Point(3, 65)
        Me.ctrlAwsKey.Name = "ctrlAwsKey"
        Me.ctrlAwsKey.Size = New System.Drawing.Size(495, 23)
        Me.ctrlAwsKey.TabIndex = 5
        Me.ctrlAwsKey.Value = ""
        '
        'ctrlFolderRemote
        '
        Me.ctrlFolderRemote.Dock = System.Windows.Forms.DockStyle.Top
        Me.ctrlFolderRemote.Location = New System.Drawing.Point(3, 41)
        Me.ctrlFolderRemote.Name = "ctrlFolderRemote"
        Me.ctrlFolderRemote.SelectedFolder = ""
        Me.ctrlFolderRemote.Size = New System.Drawing.Size(495, 24)
        Me.ctrlFolderRemote.TabIndex = 0
        '
        'ctrlFolderLocal
        '
        Me.ctrlFolderLocal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrlFolderLocal.Location = New System.Drawing.Point(3, 16)
        Me.ctrlFolderLocal.Name = "ctrlFolderLocal"
        Me.ctrlFolderLocal.SelectedFolder = ""
        Me.ctrlFolderLocal.Size = New System.Drawing.Size(495, 21)
        Me.ctrlFolderLocal.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 373)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "File Sync"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlFolderLocal As FileSync.UCFolderSelect
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlFolderRemote As FileSync.UCFolderSelect
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radAmazon As System.Windows.Forms.RadioButton
    Friend WithEvents radFolder As System.Windows.Forms.RadioButton
    Friend WithEvents ctrlAwsSecret As FileSync.UCTextbox
    Friend WithEvents ctrlAwsKey As FileSync.UCTextbox
    Friend WithEvents ctrlBucket As FileSync.UCComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rad2Way As System.Windows.Forms.RadioButton
    Friend WithEvents rad1Way As System.Windows.Forms.RadioButton
    Friend WithEvents btnSync As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DonateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SignUpForAmazonCloudServicesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
