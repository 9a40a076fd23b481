Namespace FileSync
Public Class CUtilities

  ''' <summary>A size in readable units: "512 bytes", "1.5 KB", "3.2 MB", "1.1 GB".</summary>
  Public Shared Function FileSize(ByVal bytes As Long) As String
    ' Below 1024 the count is exact and has no decimal.
    If (bytes < 1024) Then Return bytes.ToString() & " bytes"
    Dim units() As String = {"KB", "MB", "GB"}
    ' Dividing once before the loop makes KB the smallest unit. The loop stops at GB, however
    ' large the size: 2 TB reads 2048.0 GB.
    Dim size As Double = bytes / 1024
    Dim unit As Integer = 0
    While (size >= 1024 AndAlso unit < units.Length - 1)
      size /= 1024
      unit += 1
    End While
    ' One decimal, rounded, in the current culture's format: 1536 bytes is 1536/1024 = 1.5 KB.
    Return size.ToString("0.0") & " " & units(unit)
  End Function

  ''' <summary>The time from now to endDate in words ("6 minutes"), between prefix and suffix.</summary>
  Public Shared Function Timespan(ByVal endDate As Date, ByVal prefix As String, ByVal suffix As String) As String
    ' A past endDate is clamped to 0, so it reads "0 seconds".
    Dim seconds As Double = Math.Max(0, endDate.Subtract(Date.Now).TotalSeconds)
    Dim text As String
    ' The largest unit the time reaches is used: 90000 s is over 86400, and 90000/86400 = 1.04
    ' rounds to 1 day.
    If (seconds >= 86400) Then
      text = Count(seconds / 86400, "day")
    ElseIf (seconds >= 3600) Then
      text = Count(seconds / 3600, "hour")
    ElseIf (seconds >= 60) Then
      text = Count(seconds / 60, "minute")
    Else
      text = Count(seconds, "second")
    End If
    Return prefix & text & suffix
  End Function

  Private Shared Function Count(ByVal amount As Double, ByVal unit As String) As String
    ' Math.Round rounds halves to even, so 150 s (2.5 minutes) reads "2 minutes". Every count but
    ' exactly 1 takes the plural, so 0 reads "0 seconds".
    Dim rounded As Long = CLng(Math.Round(amount))
    If (rounded = 1) Then Return "1 " & unit
    Return rounded.ToString() & " " & unit & "s"
  End Function

End Class
End Namespace
