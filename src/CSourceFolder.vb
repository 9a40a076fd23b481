Namespace FileSync
''' <summary>A local folder, files in subfolders included.</summary>
Public Class CSourceFolder
  Inherits CSourceAbstract

  ''' <summary>
  ''' The root exactly as given to the constructor, which may be relative. Files turns it into a
  ''' full path, while PathOf combines with it as given.
  ''' </summary>
  Private m_folder As String

  Public Sub New(ByVal folder As String)
    m_folder = folder
  End Sub

  Public Overrides Function ToString() As String
    Return m_folder
  End Function

  Private Function PathOf(ByVal key As String) As String
    ' Turns a key back into a path: under root r, the key sub/b.txt becomes r, sub, b.txt joined
    ' with the platform's separator.
    Return Path.Combine(m_folder, key.Replace("/", Path.DirectorySeparatorChar))
  End Function

  Public Overrides Function Files() As CKeysAndSizes
    ' The root gets exactly one trailing separator, so Substring(root.Length) leaves only the key:
    ' root /tmp/x/ and file /tmp/x/sub/b.txt give sub/b.txt.
    Dim root As String = Path.GetFullPath(m_folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
    Dim list As New CKeysAndSizes
    ' A missing root throws here, and SyncFiles reports that as "Sync stopped".
    For Each filePath As String In Directory.GetFiles(root, "*", SearchOption.AllDirectories)
      list.Add(filePath.Substring(root.Length).Replace(Path.DirectorySeparatorChar, "/"), New FileInfo(filePath).Length)
    Next
    Return list
  End Function

  Public Overrides Sub PutFile(ByVal filePath As String, ByVal key As String)
    Dim target As String = PathOf(key)
    ' The key's subfolders are made first, because File.Copy without overwrite creates no folders
    ' and throws if the target file exists.
    Directory.CreateDirectory(Path.GetDirectoryName(target))
    File.Copy(filePath, target)
  End Sub

  Protected Overrides Sub CopyFile(ByVal key As String, ByVal target As CSourceAbstract)
    target.PutFile(PathOf(key), key)
  End Sub

End Class
End Namespace
