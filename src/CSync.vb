Namespace FileSync
Public Class CSync

  ''' <summary>
  ''' Copies each file of source that target lacks to target and, two-way, each file of target that
  ''' source lacks to source. Files on both sides are left alone.
  ''' </summary>
  Public Shared Sub SyncFiles(ByVal source As CSourceAbstract, ByVal target As CSourceAbstract, ByVal sync As ESync)
    ' This runs on a background thread, so an error that stops the sync is told through Notify.
    Try
      source.RaiseNotify("Listing " & source.ToString() & " ...")
      Dim sourceFiles As CKeysAndSizes = source.Files()
      target.RaiseNotify("Listing " & target.ToString() & " ...")
      Dim targetFiles As CKeysAndSizes = target.Files()

      CopyMissing(source, sourceFiles, target, targetFiles)
      If (sync = ESync.TwoWay_Inserts) Then CopyMissing(target, targetFiles, source, sourceFiles)
      source.RaiseNotify("Sync finished.")
    Catch ex As Exception
      source.RaiseNotify("Sync stopped: " & ex.Message)
    End Try
  End Sub

  Private Shared Sub CopyMissing(ByVal source As CSourceAbstract, ByVal sourceFiles As CKeysAndSizes, ByVal target As CSourceAbstract, ByVal targetFiles As CKeysAndSizes)
    Dim keys As New CKeysAndSizes
    For Each key As String In sourceFiles.Keys
      If (Not targetFiles.ContainsKey(key)) Then keys.Add(key, sourceFiles(key))
    Next
    source.RaiseNotify(keys.Count.ToString("n0") & " files (" & CUtilities.FileSize(keys.Total) & ") to copy from " & source.ToString() & " to " & target.ToString())
    source.CopyTo(keys, target)
  End Sub

End Class
End Namespace
