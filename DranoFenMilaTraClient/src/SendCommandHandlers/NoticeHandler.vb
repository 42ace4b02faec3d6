' Handles a NOTICE command typed as a recipient followed by text. It splits at the first space and
' sends a NOTICE line with the text after a colon. It then logs a whispered-to note in the server
' style instead of the typed command.
Namespace SendCommandHandlers
Public Class NoticeHandler
    Implements ISendCommandHandler

#Region " Public Members "

    Public ReadOnly Property CommandName() As String Implements ISendCommandHandler.CommandName
        Get
            Return "NOTICE"
        End Get
    End Property

    Public Function Execute(ByVal args As SendCommandExecutionEventArgs) As Boolean _
            Implements ISendCommandHandler.Execute

        If args Is Nothing Then
            Throw New ArgumentNullException("args")
        End If
        Dim spacePosition As Integer = args.FullParametersText.IndexOf(" "c)
        ' A position of -1 or 0 means there is no recipient before a space, as in 'bob' or ' hi',
        ' so False is returned and nothing is sent.
        If spacePosition > 0 Then
            Dim recipient As String = args.FullParametersText.Substring(0, spacePosition)
            ' Substring keeps the separating space and Trim removes it, so 'bob  hello ' sends
            ' 'hello'.
            Dim message As String = args.FullParametersText.Substring(spacePosition).Trim
            args.Client.SendCommand(String.Format("NOTICE {0} :{1}", recipient, message))
            args.Client.LogMessage(String.Empty, String.Empty, String.Format("(geflüstert an {0}) {1}", recipient, message), IrcMessageStyle.MessageFromServer)
            args.LogToUser = False
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
End Namespace
