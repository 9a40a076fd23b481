Namespace FileSync
''' <summary>
''' A place files are kept in. A key is a file's path below the root, with "/" between folder
''' names, the same text as its S3 object key.
''' </summary>
Public MustInherit Class CSourceAbstract

  Public Event Notify(ByVal msg As String)
  Public Event CopyStart(ByVal key As String, ByVal fileNumber As Integer, ByVal totalFiles As Integer, ByVal fileSize As Long)
  Public Event CopyFinish(ByVal key As String, ByVal copiedBytes As Long, ByVal totalBytes As Long, ByVal startDate As Date)
  Public Event CopyFailed(ByVal key As String, ByVal ex As Exception)

  ''' <summary>Every file with its size in bytes.</summary>
  Public MustOverride Function Files() As CKeysAndSizes

  ''' <summary>Stores the local file filePath under key.</summary>
  Public MustOverride Sub PutFile(ByVal filePath As String, ByVal key As String)

  ''' <summary>Copies the file under key from here to target.</summary>
  Protected MustOverride Sub CopyFile(ByVal key As String, ByVal target As CSourceAbstract)

  Public Sub RaiseNotify(ByVal msg As String)
    RaiseEvent Notify(msg)
  End Sub

  ''' <summary>
  ''' Copies each of keys to target. A copy that fails raises CopyFailed and the next goes on.
  ''' </summary>
  Public Sub CopyTo(ByVal keys As CKeysAndSizes, ByVal target As CSourceAbstract)
    Dim fileNumber As Integer = 0
    Dim copiedBytes As Long = 0
    For Each key As String In keys.Keys
      fileNumber += 1
      RaiseEvent CopyStart(key, fileNumber, keys.Count, keys(key))
      Try
        CopyFile(key, target)
        copiedBytes += keys(key)
        RaiseEvent CopyFinish(key, copiedBytes, keys.Total, keys.Created)
      Catch ex As Exception
        RaiseEvent CopyFailed(key, ex)
      End Try
    Next
  End Sub

End Class
End Namespace
