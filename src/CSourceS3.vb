Namespace FileSync
''' <summary>An Amazon S3 bucket; the client is for the US East (N. Virginia) region.</summary>
Public Class CSourceS3
  Inherits CSourceAbstract

  ''' <summary>
  ''' One client per instance, passed to every CAmazonS3 call.
  ''' </summary>
  Private m_client As AmazonS3Client
  Private m_bucketName As String

  Public Sub New(ByVal awsKeyId As String, ByVal awsKeySecret As String, ByVal bucketName As String)
    m_client = New AmazonS3Client(awsKeyId, awsKeySecret, RegionEndpoint.USEast1)
    ' bucketName may be Nothing when the instance is used only for Buckets or CreateBucket, which
    ' don't read it.
    m_bucketName = bucketName
  End Sub

  Public Overrides Function ToString() As String
    Return "Amazon S3 bucket " & m_bucketName
  End Function

  Public ReadOnly Property Buckets() As List(Of String)
    Get
      Dim names As New List(Of String)
      ' CAmazonS3.Buckets is given only the client, so the list doesn't depend on m_bucketName.
      For Each bucket As Model.S3Bucket In CAmazonS3.Buckets(m_client)
        names.Add(bucket.BucketName)
      Next
      Return names
    End Get
  End Property

  Public Sub CreateBucket(ByVal name As String)
    CAmazonS3.CreateBucket(m_client, name)
  End Sub

  Public Overrides Function Files() As CKeysAndSizes
    Dim list As New CKeysAndSizes
    For Each item As Model.S3Object In CAmazonS3.Objects(m_client, m_bucketName)
      ' Object keys already use "/" between folder names, so they match the keys CSourceFolder
      ' builds, and CSync can compare the two lists directly.
      list.Add(item.Key, item.Size)
    Next
    Return list
  End Function

  Public Overrides Sub PutFile(ByVal filePath As String, ByVal key As String)
    CAmazonS3.PutObject(m_client, m_bucketName, filePath, key)
  End Sub

  ''' <summary>The object is fetched into a temporary file, which target then stores.</summary>
  Protected Overrides Sub CopyFile(ByVal key As String, ByVal target As CSourceAbstract)
    ' GetTempFileName creates an empty file. The Finally deletes it whether the fetch or the store
    ' fails, and the exception still reaches CopyTo, which raises CopyFailed for this key.
    Dim temp As String = Path.GetTempFileName()
    Try
      CAmazonS3.GetObject(m_client, m_bucketName, key, temp)
      target.PutFile(temp, key)
    Finally
      File.Delete(temp)
    End Try
  End Sub

End Class
End Namespace
