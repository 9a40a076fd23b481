Namespace FileSync
''' <summary>
''' Values preset in the appSettings of the program's configuration file; a missing key reads as an
''' empty string, which means not configured.
''' </summary>
Public Class CConfig

  Public Shared ReadOnly AwsKeyId As String = Value("AwsKeyId")
  Public Shared ReadOnly AwsKeySecret As String = Value("AwsKeySecret")
  Public Shared ReadOnly AwsBucketName As String = Value("AwsBucketName")
  Public Shared ReadOnly LocalFolder As String = Value("LocalFolder")
  Public Shared ReadOnly RemoteFolder As String = Value("RemoteFolder")
  Public Shared ReadOnly TwoWay As String = Value("TwoWay")
  Public Shared ReadOnly TwoWayValue As Boolean = (TwoWay.Length > 0) AndAlso CBool(TwoWay)

  Private Shared Function Value(ByVal key As String) As String
    Dim text As String = ConfigurationManager.AppSettings(key)
    If (IsNothing(text)) Then Return String.Empty
    Return text
  End Function

End Class
End Namespace
