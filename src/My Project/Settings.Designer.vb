Namespace My

    ' The user-scoped settings Form1 reads and writes, kept in the user's user.config.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)
        Private Shared addedHandler As Boolean

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then My.Settings.Save()
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                    addedHandler = True
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LocalFolder() As String
            Get
                Return CType(Me("LocalFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("LocalFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property RemoteFolder() As String
            Get
                Return CType(Me("RemoteFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("RemoteFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property AwsKeyId() As String
            Get
                Return CType(Me("AwsKeyId"), String)
            End Get
            Set(ByVal value As String)
                Me("AwsKeyId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property AwsKeySecret() As String
            Get
                Return CType(Me("AwsKeySecret"), String)
            End Get
            Set(ByVal value As String)
                Me("AwsKeySecret") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property AwsBucketName() As String
            Get
                Return CType(Me("AwsBucketName"), String)
            End Get
            Set(ByVal value As String)
                Me("AwsBucketName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property UseAmazon() As Boolean
            Get
                Return CType(Me("UseAmazon"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UseAmazon") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TwoWay() As Boolean
            Get
                Return CType(Me("TwoWay"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("TwoWay") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
