Namespace FileSync
''' <summary>A labelled list that can be typed in, with a button to create the value typed.</summary>
Public Class UCComboBox

    ''' <summary>Raised when the selection changes while the control is enabled.</summary>
    Public Event Changed()
    Public Event CreateClick(ByVal name As String)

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

    Public WriteOnly Property Values() As List(Of String)
        Set(ByVal value As List(Of String))
            cboValues.Items.Clear()
            cboValues.Items.AddRange(value.ToArray())
        End Set
    End Property

    ''' <summary>The selected item; Nothing when none is selected.</summary>
    Public Property SelectedValue() As String
        Get
            Return CStr(cboValues.SelectedItem)
        End Get
        Set(ByVal value As String)
            If (IsNothing(value)) Then
                cboValues.SelectedIndex = -1
            Else
                cboValues.SelectedIndex = cboValues.Items.IndexOf(value)
            End If
        End Set
    End Property

    ''' <summary>The text shown in the box.</summary>
    Public Property SelectedText() As String
        Get
            Return cboValues.Text
        End Get
        Set(ByVal value As String)
            cboValues.Text = value
        End Set
    End Property

    Private Sub cboValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboValues.SelectedIndexChanged
        If (Me.Enabled) Then RaiseEvent Changed()
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        RaiseEvent CreateClick(cboValues.Text)
    End Sub
End Class
End Namespace
