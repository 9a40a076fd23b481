Imports System.IO
Imports Amazon.S3
Imports Amazon.S3.Model

Namespace FileSync
Public Class CAmazonS3

  Public Shared Function Buckets( _
    ByVal client As AmazonS3Client) As List(Of S3Bucket)
    Return client.ListBuckets.Buckets
  End Function

  Public Shared Sub CreateBucket( _
    ByVal client As AmazonS3Client, _
    ByVal bucketName As String)

    Dim input As New PutBucketRequest

    input.BucketName = bucketName
    ' Every bucket created here goes to the US region; callers cannot choose another.
    input.BucketRegion = S3Region.US

    client.PutBucket(input)
  End Sub

  Public Shared Function Objects( _
    ByVal client As AmazonS3Client, _
    ByVal bucket As String) As List(Of S3Object)

    Dim list As New List(Of S3Object)

    Dim request As New ListObjectsRequest
    request.BucketName = bucket

    Dim response As ListObjectsResponse = client.ListObjects(request)
    list.AddRange(response.S3Objects)

    ' One call returns a single page of keys; while the reply says it was cut short, ask again
    ' starting after the marker it gave.
    While response.IsTruncated
      request.Marker = response.NextMarker
      response = client.ListObjects(request)
      list.AddRange(response.S3Objects)
    End While

    Return list
  End Function

  Public Shared Function PutObject( _
    ByVal client As AmazonS3Client, _
    ByVal bucket As String, _
    ByVal filePath As String, _
    ByVal key As String) As String

    Dim request As New PutObjectRequest

    request.BucketName = bucket
    request.FilePath = filePath
    request.Key = key

    ' Large files take a long time to get on to S3.
    ' Set the timeout so that files up to a couple of gigabytes work.
    request.Timeout = TimeSpan.FromHours(1)

    ' Add metadata so that I know who uploaded the file,
    ' from which computer, and when (so that I can resolve
    ' versioning conflicts).
    Dim m As MetadataCollection = request.Metadata
    m.Add("MACHINENAME", My.Computer.Name)
    m.Add("USERNAME", Environment.UserName)
    ' The write time is local time, turned to text in the current culture's date format.
    m.Add("LASTMODIFIED", CStr(File.GetLastWriteTime(filePath)))
    Dim response As PutObjectResponse = client.PutObject(request)

    Return response.ETag
  End Function

  Public Shared Sub GetObject( _
  ByVal client As AmazonS3Client, _
  ByVal bucket As String, _
  ByVal key As String, _
  ByVal filePath As String)
    Dim request As New GetObjectRequest
    request.BucketName = bucket
    request.Key = key

    Dim response As GetObjectResponse = client.GetObject(request)
    ' False means an existing file at filePath is overwritten, not appended to.
    response.WriteResponseStreamToFile(filePath, False)
  End Sub
End Class
End Namespace
