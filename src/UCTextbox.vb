Namespace FileSync
''' <summary>A labelled text box.</summary>
Public Class UCTextbox

    ''' <summary>Raised when the user leaves the box with a value other than before.</summary>
    Public Event Changed(ByVal sender As Object)

    Private m_value As String = String.Empty

    Public Property Label() As String
        Get
            Return lblLabel.Text
        End Get
        Set(ByVal value As String)
            lblLabel.Text = value
        End Set
    End Property

    Public Property LabelWidth() As Integer
        Get
            Return lblLabel.Width
        End Get
        Set(ByVal value As Integer)
            lblLabel.Width = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return txtValue.Text
        End Get
        Set(ByVal value As String)
            m_value = value
            txtValue.Text = value
        End Set
    End Property

    ''' <summary>Masks the text, for a configured key or secret.</summary>
    Public Sub HideValue()
        txtValue.PasswordChar = "*"c
    End Sub

    Private Sub txtValue_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.Leave
        If (txtValue.Text = m_value) Then Return
        m_value = txtValue.Text
        RaiseEvent Changed(Me)
    End Sub
End Class
End Namespace
