Namespace FileSync
''' <summary>A folder, typed in or picked with the browse button.</summary>
Public Class UCFolderSelect

    ''' <summary>
    ''' Raised on every change to the text, whether it was typed, picked with the browse button or
    ''' set through SelectedFolder.
    ''' </summary>
    Public Event Changed()

    Public Property SelectedFolder() As String
        Get
            Return txtFolder.Text
        End Get
        Set(ByVal value As String)
            txtFolder.Text = value
        End Set
    End Property

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' The dialog opens at the current text. On cancel the text is left as it was, and Changed
        ' is not raised.
        FolderBrowserDialog1.SelectedPath = txtFolder.Text
        If (FolderBrowserDialog1.ShowDialog() = DialogResult.OK) Then txtFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub txtFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        RaiseEvent Changed()
    End Sub
End Class
End Namespace
