''' <summary>
''' Shows the channel's topic and lets the user edit and confirm a new one.
''' </summary>
Public Class TopicControl

    Public Event TopicChangedByUser As EventHandler
    Protected Sub OnTopicChangedByUser()
        RaiseEvent TopicChangedByUser(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Setting the topic from code only shows it and raises nothing.
    ''' </summary>
    Public Property Topic() As String
        Get
            Return CTopic.Text
        End Get
        Set(ByVal value As String)
            CTopic.Text = value
        End Set
    End Property

    ''' <summary>
    ''' An empty or blank topic is refused by IIrcClient.SendTopicSetByUser, so it can't be
    ''' confirmed.
    ''' </summary>
    Private Sub ConfirmTopic()
        If CTopic.Text.Trim.Length > 0 Then
            OnTopicChangedByUser()
        End If
    End Sub

    Private Sub CTopic_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CTopic.TextChanged
        CSetTopic.Enabled = CTopic.Text.Trim.Length > 0
    End Sub

    Private Sub CTopic_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CTopic.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            ConfirmTopic()
        End If
    End Sub

    Private Sub CSetTopic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CSetTopic.Click
        ConfirmTopic()
    End Sub
End Class
