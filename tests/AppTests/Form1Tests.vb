Namespace FileSync
''' <summary>Form1 as a user drives it, under Xvfb and against the S3 stand-in that stubs/run starts.</summary>
Public Class Form1Tests

    Public Sub New()
        ' xUnit creates a new instance for each test, so each test starts from default settings
        ' and doesn't see choices saved by another test.
        My.MySettings.Default.Reset()
    End Sub

    Private Shared Function Shown() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ' Types into a box and moves on, as a user does.
    Private Shared Sub Type(ByVal form As Form1, ByVal box As UCTextbox, ByVal text As String)
        ' Giving the box focus and then moving focus away makes txtValue raise Leave. UCTextbox
        ' raises Changed only from Leave, so setting the text alone would not reach the form.
        form.ActiveControl = box.txtValue
        box.txtValue.Text = text
        form.ActiveControl = form.ctrlFolderLocal.txtFolder
    End Sub

    Private Shared Function NewBucket() As String
        ' A random suffix of 12 hex characters keeps bucket names apart across tests and runs.
        Dim name As String = "bucket-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' The bucket name is Nothing because CreateBucket takes the name as its own argument.
        Call New CSourceS3("key", "secret", Nothing).CreateBucket(name)
        Return name
    End Function

    <Fact>
    Public Sub ProgramStartsAndStaysUp()
        ' Passes only if the program is still running after 5 seconds. An exit within that time
        ' fails the test, and Kill ends a program that is still running so it doesn't outlive the
        ' test.
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.exe")
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Dim exited As Boolean = program.WaitForExit(5000)
            If (Not exited) Then program.Kill()
            Assert.False(exited)
        End Using
    End Sub

    <Fact>
    Public Sub ChoicesComeBackInTheNextRun()
        ' The bucket must already exist: SelectedValue selects the index of a matching item in the
        ' list, and -1 when there is none, and the list is filled from the account once both keys
        ' are typed.
        Dim bucket As String = NewBucket()
        Using form As Form1 = Shown()
            form.ctrlFolderLocal.SelectedFolder = "/data/local"
            form.ctrlFolderRemote.SelectedFolder = "/data/remote"
            form.radAmazon.Checked = True
            form.rad2Way.Checked = True
            Type(form, form.ctrlAwsKey, "key")
            Type(form, form.ctrlAwsSecret, "secret")
            form.ctrlBucket.SelectedValue = bucket
        End Using
        ' Save writes the settings and Reload reads them back, as a new run would. The second form
        ' must then show every choice made in the first.
        My.MySettings.Default.Save()
        My.MySettings.Default.Reload()

        Using form As Form1 = Shown()
            Assert.Equal("/data/local", form.ctrlFolderLocal.SelectedFolder)
            Assert.Equal("/data/remote", form.ctrlFolderRemote.SelectedFolder)
            Assert.True(form.radAmazon.Checked)
            Assert.True(form.rad2Way.Checked)
            Assert.Equal("key", form.ctrlAwsKey.Value)
            Assert.Equal("secret", form.ctrlAwsSecret.Value)
            Assert.Equal(bucket, form.ctrlBucket.SelectedValue)
        End Using
    End Sub

    <Fact>
    Public Sub DestinationChoiceSwapsTheControls()
        Using form As Form1 = Shown()
            form.radAmazon.Checked = True
            ' The layout must change with the choice, and ListBox1 must stay inside the client
            ' area at either form height.
            Assert.True(form.ctrlBucket.Visible AndAlso form.ctrlAwsKey.Visible AndAlso Not form.ctrlFolderRemote.Visible)
            Assert.Equal(Form1.AmazonHeight, form.Height)
            Assert.InRange(form.ListBox1.Top, 0, form.ClientSize.Height - 1)
            form.radFolder.Checked = True
            Assert.True(form.ctrlFolderRemote.Visible AndAlso Not form.ctrlAwsSecret.Visible)
            Assert.Equal(Form1.FolderHeight, form.Height)
            Assert.InRange(form.ListBox1.Top, 0, form.ClientSize.Height - 1)
        End Using
    End Sub

    <Fact>
    Public Sub TypedKeysListTheBuckets()
        Dim bucket As String = NewBucket()
        Using form As Form1 = Shown()
            form.radAmazon.Checked = True
            Type(form, form.ctrlAwsKey, "key")
            Type(form, form.ctrlAwsSecret, "secret")
            ' Typing both keys and leaving each box enables the bucket list and fills it from the
            ' account.
            Assert.True(form.ctrlBucket.Enabled)
            Assert.Contains(bucket, form.ctrlBucket.cboValues.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub CreateButtonMakesAndSelectsTheBucket()
        ' Set before the form is shown, so it opens on the Amazon side with keys already in.
        My.MySettings.Default.UseAmazon = True
        My.MySettings.Default.AwsKeyId = "key"
        My.MySettings.Default.AwsKeySecret = "secret"
        Dim name As String = "created-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Using form As Form1 = Shown()
            ' The name is typed into the box, not chosen from it. PerformClick raises CreateClick
            ' with cboValues.Text, and the new bucket must then be selected and saved.
            form.ctrlBucket.SelectedText = name
            form.ctrlBucket.btnCreate.PerformClick()
            Assert.Equal(name, form.ctrlBucket.SelectedValue)
            Assert.Equal(name, My.MySettings.Default.AwsBucketName)
        End Using
        ' A separate instance confirms that the bucket exists outside the form.
        Assert.Contains(name, New CSourceS3("key", "secret", Nothing).Buckets)
    End Sub

    <Fact>
    Public Sub ConfiguredValuesOverrideAndLock()
        ' The test domain's own configuration has no AwsBucketName, so it reads as empty.
        Assert.Equal(String.Empty, CConfig.AwsBucketName)
        ' A program run with a configuration file of its own: an application domain with that file.
        Dim setup As New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = Path.GetTempFileName()}
        File.WriteAllText(setup.ConfigurationFile, "<configuration><appSettings><add key='AwsKeyId' value='key'/><add key='AwsKeySecret' value='secret'/>" &
                          "<add key='AwsBucketName' value='preset'/><add key='TwoWay' value='true'/><add key='LocalFolder' value='/config/local'/><add key='RemoteFolder' value='/config/remote'/></appSettings></configuration>")
        Dim domain As AppDomain = AppDomain.CreateDomain("configured", Nothing, setup)
        Try
            ' The callback is Shared, so no test instance has to cross into the other domain. The
            ' result comes back as a single string through SetData and GetData.
            domain.DoCallBack(AddressOf ShowConfigured)
            ' Configured key and secret lock both boxes and mask the key. The preset bucket is
            ' shown and locked. TwoWay true checks two-way and locks both pairs of radios. The
            ' configured secret is saved to settings, and configured values win over the saved key
            ' and folders.
            Assert.Equal("key locked hidden, bucket preset locked, folder two-way locked, secret saved, shown key /config/local /config/remote", domain.GetData("state"))
        Finally
            AppDomain.Unload(domain)
        End Try
    End Sub

    Private Shared Sub ShowConfigured()
        ' These saved values differ from the configured ones, so the shown values tell which side
        ' wins.
        My.MySettings.Default.AwsKeyId = "saved"
        My.MySettings.Default.LocalFolder = "/saved"
        My.MySettings.Default.RemoteFolder = "/saved"
        Using form As Form1 = Shown()
            ' Each If turns a control's state into a word, so one string comparison checks them
            ' all.
            AppDomain.CurrentDomain.SetData("state", String.Format("key {0} {1}, bucket {2} {3}, {4} {5} {6}, secret {7}, shown {8} {9} {10}",
                If(form.ctrlAwsKey.Enabled OrElse form.ctrlAwsSecret.Enabled, "open", "locked"), If(form.ctrlAwsKey.txtValue.PasswordChar = "*"c, "hidden", "shown"),
                form.ctrlBucket.SelectedText, If(form.ctrlBucket.Enabled, "open", "locked"),
                If(form.radAmazon.Checked, "amazon", "folder"), If(form.rad2Way.Checked, "two-way", "one-way"), If(form.radFolder.Enabled OrElse form.rad1Way.Enabled, "open", "locked"),
                If(My.MySettings.Default.AwsKeySecret = "secret", "saved", "not saved"),
                form.ctrlAwsKey.Value, form.ctrlFolderLocal.SelectedFolder, form.ctrlFolderRemote.SelectedFolder))
        End Using
    End Sub

End Class
End Namespace
