' Runs the settings window for a file sync from a local folder to either a second folder or an
' Amazon S3 bucket, and starts that sync. Form1_Load fills the controls from CConfig or
' My.Settings and only then attaches the change handlers, which copy each edit back into
' My.Settings. Any value given by CConfig is also written into settings and its control is locked.
' btnSync_Click reads mode, two-way flag and S3 credentials from My.Settings and runs
' CSync.SyncFiles on a background thread. The progress events of both endpoints come back through
' Notify, which moves them onto the UI thread.
Namespace FileSync
Public Class Form1
    ''' <summary>
    ''' Lets Notify call itself again on the UI thread when an event arrives from the sync thread.
    ''' </summary>
    Private Delegate Sub DNotify(ByVal msg As String)
    ''' <summary>
    ''' Has the same signature as CSync.SyncFiles, so BeginInvoke can run the sync on a thread-pool
    ''' thread.
    ''' </summary>
    Private Delegate Sub DSync(ByVal source As CSourceAbstract, ByVal target As CSourceAbstract, ByVal sync As ESync)

    ''' <summary>
    ''' S3 mode needs the taller height to show the key, secret and bucket controls.
    ''' </summary>
    Public Const FolderHeight As Integer = 300
    Public Const AmazonHeight As Integer = 345

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = FolderHeight

        ' A configured value wins over the saved one, so the controls, which the sync and the bucket
        ' list read, hold it from the start.
        ctrlFolderLocal.SelectedFolder = If(CConfig.LocalFolder.Length > 0, CConfig.LocalFolder, My.Settings.LocalFolder)
        ctrlFolderRemote.SelectedFolder = If(CConfig.RemoteFolder.Length > 0, CConfig.RemoteFolder, My.Settings.RemoteFolder)
        ctrlAwsKey.Value = If(CConfig.AwsKeyId.Length > 0, CConfig.AwsKeyId, My.Settings.AwsKeyId)
        ctrlAwsSecret.Value = If(CConfig.AwsKeySecret.Length > 0, CConfig.AwsKeySecret, My.Settings.AwsKeySecret)

        If My.Settings.UseAmazon Then radAmazon.Checked = True
        ' Enabling rad2Way first lets rad2Way_CheckedChanged, which is wired through Handles and
        ' is already live, store the value as it is checked.
        rad2Way.Enabled = True
        If My.Settings.TwoWay Then rad2Way.Checked = True

        ' A Nothing sender makes this set visibility and height only, without overwriting
        ' UseAmazon.
        rad_CheckedChanged(Nothing, Nothing)
        ' With a Nothing sender the first bucket is auto-selected, and the next line then replaces
        ' it with the saved bucket name.
        ctrlAws_Changed(Nothing)
        ctrlBucket.SelectedValue = My.Settings.AwsBucketName

        ' These handlers are attached only after the initial values are in place, so the
        ' assignments above cannot reach them.
        AddHandler radAmazon.CheckedChanged, AddressOf rad_CheckedChanged
        AddHandler radFolder.CheckedChanged, AddressOf rad_CheckedChanged
        AddHandler ctrlFolderLocal.Changed, AddressOf ctrlFolderLocal_Changed
        AddHandler ctrlFolderRemote.Changed, AddressOf ctrlFolderRemote_Changed
        AddHandler ctrlAwsKey.Changed, AddressOf ctrlAws_Changed
        AddHandler ctrlAwsSecret.Changed, AddressOf ctrlAws_Changed

        ' The radio handlers are live now, so this check also saves UseAmazon as True; a
        ' configured key forces S3 mode and locks the mode choice.
        If (CConfig.AwsKeyId.Length > 0) Then
            My.Settings.AwsKeyId = CConfig.AwsKeyId
            ctrlAwsKey.Enabled = False
            ctrlAwsKey.HideValue()
            radAmazon.Checked = True
            radFolder.Enabled = False
            radAmazon.Enabled = False
        End If

        If (CConfig.AwsKeySecret.Length > 0) Then
            My.Settings.AwsKeySecret = CConfig.AwsKeySecret
            ctrlAwsSecret.Enabled = False
            ctrlAwsSecret.HideValue()
        End If

        If (CConfig.AwsBucketName.Length > 0) Then
            My.Settings.AwsBucketName = CConfig.AwsBucketName
            ctrlBucket.Enabled = False
            ctrlBucket.SelectedText = CConfig.AwsBucketName
        End If

        If (CConfig.LocalFolder.Length > 0) Then
            My.Settings.LocalFolder = CConfig.LocalFolder
            ctrlFolderLocal.Enabled = False
        End If

        ' This block runs after the key block, so when both a key and a remote folder are
        ' configured, folder mode wins and UseAmazon ends up False.
        If (CConfig.RemoteFolder.Length > 0) Then
            My.Settings.RemoteFolder = CConfig.RemoteFolder
            ctrlFolderRemote.Enabled = False
            radFolder.Checked = True
            radFolder.Enabled = False
            radAmazon.Enabled = False
        End If

        ' A non-empty TwoWay means the config decides. The radios are still enabled when one is
        ' checked, so the setting is stored, and only then are they locked.
        If (CConfig.TwoWay.Length > 0) Then
            If (CConfig.TwoWayValue) Then
                rad2Way.Checked = True
            Else
                rad1Way.Checked = True
            End If
            rad1Way.Enabled = False
            rad2Way.Enabled = False
        End If
    End Sub

    Private Sub ctrlFolderLocal_Changed()
        My.Settings.LocalFolder = ctrlFolderLocal.SelectedFolder
    End Sub

    Private Sub ctrlFolderRemote_Changed()
        My.Settings.RemoteFolder = ctrlFolderRemote.SelectedFolder
    End Sub

    Private Sub rad_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ctrlFolderRemote.Visible = radFolder.Checked
        ctrlAwsKey.Visible = radAmazon.Checked
        ctrlAwsSecret.Visible = radAmazon.Checked
        ctrlBucket.Visible = radAmazon.Checked
        If (radAmazon.Checked) Then
            Me.Height = AmazonHeight
        Else
            Me.Height = FolderHeight
        End If

        ' Only the call from Form1_Load passes Nothing, which keeps the load-time layout from
        ' changing the setting.
        If (Not IsNothing(sender)) Then My.Settings.UseAmazon = radAmazon.Checked
    End Sub

    Private Sub rad2Way_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad1Way.CheckedChanged, rad2Way.CheckedChanged
        ' Fires for either radio, and reading rad2Way covers both. While the config keeps the
        ' radios disabled, the setting is left alone.
        If (rad2Way.Enabled) Then My.Settings.TwoWay = rad2Way.Checked
    End Sub

    Private Sub ctrlAws_Changed(ByVal sender As Object)
        My.Settings.AwsKeyId = ctrlAwsKey.Value
        My.Settings.AwsKeySecret = ctrlAwsSecret.Value
        ' Buckets are listed only when both key and secret are non-empty; otherwise the bucket box
        ' stays disabled.
        ctrlBucket.Enabled = ((ctrlAwsKey.Value.Length > 0) AndAlso (ctrlAwsSecret.Value.Length > 0))

        If (ctrlBucket.Enabled) Then
            Try
                'divorce our current bucket to prevent circular changed event
                ctrlBucket.Enabled = False
                ' A Nothing bucket name is enough here, since this instance only lists buckets.
                Dim source As New CSourceS3(ctrlAwsKey.Value, ctrlAwsSecret.Value, Nothing)
                Dim buckets As List(Of String) = source.Buckets
                ctrlBucket.Values = buckets

                ' Only the load-time call picks the first bucket. A credential edit clears the
                ' selection, so the user must choose again.
                If (IsNothing(sender) AndAlso (buckets.Count > 0)) Then
                    ctrlBucket.SelectedValue = buckets(0)
                Else
                    ctrlBucket.SelectedText = String.Empty
                End If
                source = Nothing
                ctrlBucket.Enabled = True
            Catch ex As Exception
                ctrlBucket.SelectedText = ex.Message
                ctrlBucket.Enabled = False
            End Try
        End If
    End Sub

    Private Sub ctrlBucket_Changed() Handles ctrlBucket.Changed
        My.Settings.AwsBucketName = ctrlBucket.SelectedValue
    End Sub

    Private Sub SignUpForAmazonCloudServicesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SignUpForAmazonCloudServicesToolStripMenuItem.Click
        Process.Start("https://aws-portal.amazon.com/gp/aws/developer/registration/index.html")
    End Sub

    Private Sub DonateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DonateToolStripMenuItem.Click
        Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
    End Sub

    ''' <summary>
    ''' After the bucket is created, the list is reloaded and the new name is selected; a failure is
    ''' shown the same way as in ctrlAws_Changed.
    ''' </summary>
    Private Sub ctrlBucket_CreateClick(ByVal name As String) Handles ctrlBucket.CreateClick
        Try
            Dim source As New CSourceS3(ctrlAwsKey.Value, ctrlAwsSecret.Value, Nothing)
            source.CreateBucket(name)
            ctrlBucket.Values = source.Buckets
            ctrlBucket.SelectedValue = name
            source = Nothing
        Catch ex As Exception
            ctrlBucket.SelectedText = ex.Message
            ctrlBucket.Enabled = False
        End Try
    End Sub

    Private Sub btnSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSync.Click
        ' The local folder is always the source side.
        Dim source As New CSourceFolder(ctrlFolderLocal.SelectedFolder)
        Dim dest As CSourceAbstract = Nothing
        Dim sync As ESync

        ' Mode, credentials and bucket come from My.Settings, while the folder paths come straight
        ' from the controls.
        If (My.Settings.UseAmazon) Then
            dest = New CSourceS3(My.Settings.AwsKeyId, My.Settings.AwsKeySecret, My.Settings.AwsBucketName)
        Else : dest = New CSourceFolder(ctrlFolderRemote.SelectedFolder)
        End If

        ' Only the insert variants of ESync are used.
        sync = ESync.OneWay_Inserts
        If (My.Settings.TwoWay) Then sync = ESync.TwoWay_Inserts

        AddHandler source.Notify, AddressOf Notify
        AddHandler source.CopyFinish, AddressOf CopyFinish
        AddHandler source.CopyFailed, AddressOf CopyFailed
        ' The local side reports copy starts only when the destination is S3, while the
        ' destination's CopyStart is always shown.
        If (TypeOf (dest) Is CSourceS3) Then AddHandler source.CopyStart, AddressOf CopyStart
        AddHandler dest.Notify, AddressOf Notify
        AddHandler dest.CopyStart, AddressOf CopyStart
        AddHandler dest.CopyFinish, AddressOf CopyFinish
        AddHandler dest.CopyFailed, AddressOf CopyFailed
        ListBox1.Items.Clear()

        Dim syncer As New DSync(AddressOf CSync.SyncFiles)
        ' The form stays responsive during the sync, but every event handler below then runs on
        ' the worker thread.
        syncer.BeginInvoke(source, dest, sync, Nothing, Nothing)
        syncer = Nothing
    End Sub

    Private Sub Notify(ByVal msg As String)
        ' Invoke blocks the worker until the UI thread has added the line.
        If (ListBox1.InvokeRequired) Then
            ListBox1.Invoke(New DNotify(AddressOf Notify), New Object() {msg})
        Else
            ' Past 5000 entries the whole list is cleared and logging starts over.
            If (ListBox1.Items.Count > 5000) Then ListBox1.Items.Clear()
            ListBox1.Items.Add(msg)
            ListBox1.Refresh()
            ' Selecting the last item keeps the newest line scrolled into view.
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        End If
    End Sub

    Private Sub CopyStart(ByVal key As String, ByVal fileNumber As Integer, ByVal totalFiles As Integer, ByVal fileSize As Long)
        ' With n0 the counts get group separators, e.g. " #1,234 of 5,000:".
        Notify(" #" & fileNumber.ToString("n0") & " of " & totalFiles.ToString("n0") & ":" & vbTab & key & " ..." & vbTab & "(" & CUtilities.FileSize(fileSize) & ")")
    End Sub

    Private Sub CopyFinish(ByVal key As String, ByVal copiedBytes As Long, ByVal totalBytes As Long, ByVal startDate As Date)
        ' With copiedBytes and totalBytes both 0, the Double division gives NaN, the check below
        ' fails, and no time remains.
        Dim percentDone As Double = 100.0 * copiedBytes / totalBytes
        Dim endDate As Date = Date.Now
        ' Projects the finish from elapsed time. For example, 25 of 100 bytes done after 10 s
        ' gives start plus 10 s × 100 / 25, that is start plus 40 s, so 30 s remain.
        If (percentDone > 0) Then endDate = startDate.AddTicks(CLng(Date.Now.Subtract(startDate).Ticks * 100.0 / percentDone))
        Notify(vbTab & percentDone.ToString("n4") & "%" & vbTab & CUtilities.Timespan(endDate, "", " remaining") & vbTab & "(" & CUtilities.FileSize(copiedBytes) & " of " & CUtilities.FileSize(totalBytes) & ")")
    End Sub

    Private Sub CopyFailed(ByVal key As String, ByVal ex As Exception)
        ' A failure is only logged; it does not stop the sync from here.
        Notify(" FAILED: " & key & vbTab & ex.Message)
    End Sub
End Class
End Namespace
