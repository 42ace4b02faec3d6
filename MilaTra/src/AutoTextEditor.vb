''' <summary>
''' Edits an auto-text string: placeholder buttons append ChatWindow markers to the text box, OK
''' stays enabled only while the box is non-empty, and the AutoText property reads and writes the
''' box directly.
''' </summary>
Public Class AutoTextEditor

    Private Sub AppendText(ByVal text As String)
        CText.Text &= text
        CText.Focus()
        ' Putting the caret after the appended placeholder lets the user keep typing after it.
        CText.Select(CText.Text.Length, 0)
    End Sub

    Private Sub CText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CText.TextChanged
        COK.Enabled = (CText.Text.Length > 0)
    End Sub

    Private Sub CAppendLastNick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAppendLastNick.Click
        AppendText(ChatWindow.LastNickPlaceholder)
    End Sub

    Private Sub CAppendLastJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAppendLastJoin.Click
        AppendText(ChatWindow.LastJoinPlaceholder)
    End Sub

    Public Property AutoText() As String
        Get
            Return CText.Text
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string.
            If (value Is Nothing) Then
                value = String.Empty
            End If
            CText.Text = value
        End Set
    End Property
End Class
