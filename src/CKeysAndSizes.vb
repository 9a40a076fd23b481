' Maps string keys to Long sizes, records its creation time, and sums the sizes into a cached
' total.
Namespace FileSync
Public Class CKeysAndSizes
  Inherits Dictionary(Of String, Long)

  Public Created As Date = Date.Now

  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal capacity As Integer)
    MyBase.New(capacity)
  End Sub

  ''' <summary>
  ''' Long.MinValue means not yet summed; the first Total read caches the sum, so later changes to
  ''' entries are not reflected.
  ''' </summary>
  Private m_total As Long = Long.MinValue
  Public ReadOnly Property Total() As Long
    Get
      If m_total = Long.MinValue Then
        m_total = 0
        For Each size As Long In MyBase.Values()
          m_total += size
        Next
      End If
      Return m_total
    End Get
  End Property

End Class
End Namespace
