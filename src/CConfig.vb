Namespace FileSync
''' <summary>
''' Values preset in the appSettings of the program's configuration file; a missing key reads as an
''' empty string, which means not configured.
''' </summary>
Public Class CConfig

  Public Shared ReadOnly Property AwsKeyId() As String
    Get
      Return Value("AwsKeyId")
    End Get
  End Property

  Public Shared ReadOnly Property AwsKeySecret() As String
    Get
      Return Value("AwsKeySecret")
    End Get
  End Property

  Public Shared ReadOnly Property AwsBucketName() As String
    Get
      Return Value("AwsBucketName")
    End Get
  End Property

  Public Shared ReadOnly Property LocalFolder() As String
    Get
      Return Value("LocalFolder")
    End Get
  End Property

  Public Shared ReadOnly Property RemoteFolder() As String
    Get
      Return Value("RemoteFolder")
    End Get
  End Property

  Public Shared ReadOnly Property TwoWay() As String
    Get
      Return Value("TwoWay")
    End Get
  End Property

  Public Shared ReadOnly Property TwoWayValue() As Boolean
    Get
      Return CBool(TwoWay)
    End Get
  End Property

  Private Shared Function Value(ByVal key As String) As String
    Dim text As String = ConfigurationManager.AppSettings(key)
    If (IsNothing(text)) Then Return String.Empty
    Return text
  End Function

End Class
End Namespace
