Namespace FileSync
Public Class SyncTests

    ' A new folder holding a file for each key, its text the key.
    Private Shared Function NewFolder(ByVal ParamArray keys() As String) As String
        ' Each call gets a new folder with a random name, so tests never share files.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each key As String In keys
            Dim filePath As String = Path.Combine(folder, key)
            ' A key with "/", such as sub/b.txt, needs its subfolder made before the file can be
            ' written.
            Directory.CreateDirectory(Path.GetDirectoryName(filePath))
            ' With the key as its text, a file's size equals the key's length: a.txt is 5 bytes
            ' and sub/b.txt is 9.
            File.WriteAllText(filePath, key)
        Next
        Return folder
    End Function

    ' Runs a sync with each side's events logged, as Form1.btnSync_Click wires them.
    Private Shared Function Sync(ByVal source As CSourceAbstract, ByVal target As CSourceAbstract, ByVal direction As ESync) As List(Of String)
        Dim log As New List(Of String)
        For Each side As CSourceAbstract In New CSourceAbstract() {source, target}
            ' Handlers go on both sides: the target raises its own listing Notify, and in two-way
            ' it also raises the copy events for files going back.
            AddHandler side.Notify, Sub(msg) log.Add(msg)
            AddHandler side.CopyStart, Sub(key, fileNumber, totalFiles, fileSize) log.Add("start " & key & " " & fileNumber & "/" & totalFiles)
            AddHandler side.CopyFinish, Sub(key, copiedBytes, totalBytes, startDate) log.Add("finish " & key & " " & copiedBytes & "/" & totalBytes)
            AddHandler side.CopyFailed, Sub(key, ex) log.Add("FAILED " & key)
        Next
        ' SyncFiles runs on this thread here, so the log is complete when it returns.
        CSync.SyncFiles(source, target, direction)
        Return log
    End Function

    <Fact>
    Public Sub UploadOnlyCopiesWhatTheDestinationLacks()
        Dim local As String = NewFolder("a.txt", "sub/b.txt", "both.txt")
        Dim remote As String = NewFolder("both.txt", "remote.txt")
        ' The remote both.txt is rewritten to "kept", so an overwrite would show up.
        File.WriteAllText(Path.Combine(remote, "both.txt"), "kept")

        Dim log As List(Of String) = Sync(New CSourceFolder(local), New CSourceFolder(remote), ESync.OneWay_Inserts)

        Assert.Equal("sub/b.txt", File.ReadAllText(Path.Combine(remote, "sub", "b.txt")))
        Assert.True(File.Exists(Path.Combine(remote, "a.txt")))
        Assert.Equal("kept", File.ReadAllText(Path.Combine(remote, "both.txt")))
        ' One-way never copies back from the destination.
        Assert.False(File.Exists(Path.Combine(local, "remote.txt")))
        ' 14/14 is a.txt (5 bytes) plus sub/b.txt (9 bytes). both.txt is not counted because the
        ' destination already has it.
        Assert.Contains("finish sub/b.txt 14/14", log)
        ' "Sync finished." as the last entry means no error stopped the run.
        Assert.Equal("Sync finished.", log.Last())
    End Sub

    <Fact>
    Public Sub UploadAndDownloadAlsoCopiesBack()
        Dim local As String = NewFolder("a.txt", "both.txt")
        Dim remote As String = NewFolder("both.txt", "sub/remote.txt")
        File.WriteAllText(Path.Combine(remote, "both.txt"), "kept")

        Sync(New CSourceFolder(local), New CSourceFolder(remote), ESync.TwoWay_Inserts)

        Assert.Equal("sub/remote.txt", File.ReadAllText(Path.Combine(local, "sub", "remote.txt")))
        Assert.True(File.Exists(Path.Combine(remote, "a.txt")))
        ' Each side keeps its own both.txt, so neither side is overwritten.
        Assert.Equal("both.txt", File.ReadAllText(Path.Combine(local, "both.txt")))
        Assert.Equal("kept", File.ReadAllText(Path.Combine(remote, "both.txt")))
    End Sub

    <Fact>
    Public Sub BucketSyncUploadsWithMetadataAndDownloads()
        Dim bucket As String = "sync-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim s3 As New CSourceS3("key", "secret", bucket)
        s3.CreateBucket(bucket)

        Dim log As List(Of String) = Sync(New CSourceFolder(NewFolder("a.txt", "sub/b.txt")), s3, ESync.OneWay_Inserts)
        ' The keys are sorted because the test doesn't rely on the bucket's listing order.
        Assert.Equal(New String() {"a.txt", "sub/b.txt"}, s3.Files().Keys.OrderBy(Function(key) key))
        ' 2/2 because the new bucket lacks both files.
        Assert.Contains("start sub/b.txt 2/2", log)
        Dim client As New AmazonS3Client("key", "secret", Amazon.RegionEndpoint.USEast1)
        ' A separate client reads the metadata the upload stored with the object: the user name, a
        ' machine name and a last-modified value.
        Dim metadata As Model.MetadataCollection = client.GetObjectMetadata(bucket, "sub/b.txt").Metadata
        Assert.Equal(Environment.UserName, metadata("USERNAME"))
        Assert.NotEmpty(metadata("MACHINENAME"))
        Assert.NotEmpty(metadata("LASTMODIFIED"))

        Dim other As String = NewFolder("c.txt")
        ' Two-way against the bucket: a.txt and sub/b.txt come down to the folder, and c.txt goes
        ' up.
        Sync(New CSourceFolder(other), s3, ESync.TwoWay_Inserts)
        Assert.Equal("sub/b.txt", File.ReadAllText(Path.Combine(other, "sub", "b.txt")))
        Assert.Contains("c.txt", s3.Files().Keys)
    End Sub

    <Fact>
    Public Sub FailedCopyIsLoggedAndTheRestGoOn()
        ' A file named sub on the destination leaves no room for the folder sub.
        Dim remote As String = NewFolder("sub")
        ' a.txt is in the same run as the failing keys, so it shows that one failure doesn't stop
        ' the rest.
        Dim log As List(Of String) = Sync(New CSourceFolder(NewFolder("a.txt", "sub/b.txt", "sub/c.txt")), New CSourceFolder(remote), ESync.OneWay_Inserts)
        ' Both keys under sub fail, each on its own, because CopyTo catches errors per file. The
        ' subfolder sub can't be created where a file named sub exists.
        Assert.Contains("FAILED sub/b.txt", log)
        Assert.Contains("FAILED sub/c.txt", log)
        Assert.True(File.Exists(Path.Combine(remote, "a.txt")))
    End Sub

    <Fact>
    Public Sub MissingFolderIsToldNotLost()
        ' The source root lies inside an empty new folder and does not exist, so listing throws
        ' and SyncFiles catches it.
        Dim log As List(Of String) = Sync(New CSourceFolder(Path.Combine(NewFolder(), "missing")), New CSourceFolder(NewFolder()), ESync.OneWay_Inserts)
        ' The error ends up as the last log entry rather than escaping from SyncFiles.
        Assert.StartsWith("Sync stopped: ", log.Last())
    End Sub

    <Theory>
    <InlineData(512L, "512 bytes")>
    <InlineData(1536L, "1.5 KB")>
    <InlineData(3355443L, "3.2 MB")>
    <InlineData(1181116006L, "1.1 GB")>
    Public Sub FileSizeInReadableUnits(ByVal bytes As Long, ByVal expected As String)
        ' 3355443/1024/1024 = 3.19999 MB, which shows as 3.2. 1181116006 bytes is 1.09999 GB,
        ' which shows as 1.1.
        Assert.Equal(expected, CUtilities.FileSize(bytes))
    End Sub

    <Theory>
    <InlineData(30.0, "30 seconds")>
    <InlineData(360.0, "6 minutes")>
    <InlineData(7200.0, "2 hours")>
    <InlineData(90000.0, "1 day")>
    <InlineData(-60.0, "0 seconds")>
    Public Sub TimespanInWords(ByVal seconds As Double, ByVal expected As String)
        ' Timespan reads Date.Now again a moment later, so 30 s becomes just under 30 and still
        ' rounds to 30. -60 is clamped to 0.
        Assert.Equal("about " & expected & " remaining", CUtilities.Timespan(Date.Now.AddSeconds(seconds), "about ", " remaining"))
    End Sub

End Class
End Namespace
