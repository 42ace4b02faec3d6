Namespace ReceivedCommandHandlers
Public Class ModeCommandHandler
    Implements IReceivedCommandHandler

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle
        Return commandName = "MODE"
    End Function

    ''' <summary>
    ''' Executes the command handler.
    ''' </summary>
    ''' <param name="args">Arguments containing the information necessary to execute the received command.</param>
    ''' <returns>True if the command was recognized and executed, False if it was not recognized and not executed.</returns>
    Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute
        If args Is Nothing Then
            Throw New ArgumentNullException("args")
        End If
        Dim message As String = args.Parameters.Trim.Replace("  ", " ")
        Dim parts() As String = message.Split(" "c)
        ' Accepts "target flags" or "target flags nick", where flags is a sign plus at least one
        ' letter; anything else is not handled.
        If (parts.Length = 2 Or parts.Length = 3) AndAlso parts(1).Length > 1 Then
            Dim result As String
            ' The verb depends on the sign and on whether a third word names a user. Example:
            ' "#chan +o nick" gives "erteilt nick Operatorrechte."
            Select Case parts(1)(0)
                Case "-"c
                    If parts.Length = 3 Then
                        result = "entzieht"
                    Else
                        result = "verliert"
                    End If
                Case "+"c
                    If parts.Length = 3 Then
                        result = "erteilt"
                    Else
                        result = "erhält"
                    End If
                Case Else
                    Return False
            End Select
            Dim whatText As String
            Dim who As String
            ' Letter case is ignored. Several letters, as in "+ot", fall through to the
            ' unknown-attribute text.
            Select Case parts(1).Substring(1).ToLower
                Case "o"
                    whatText = "Operatorrechte"
                    If parts.Length > 2 Then
                        who = parts(2)
                    Else
                        who = String.Empty
                    End If
                Case "t"
                    whatText = "das Recht, das Thema zu ändern"
                    ' Because who is fixed here, "t" is always logged in the foreign-partner
                    ' style. Setting "t" takes the right from non-operators.
                    who = "Nicht-Operatoren"
                    If parts(1)(0) = "+"c Then
                        result = "entzieht"
                    Else
                        result = "erteilt"
                    End If
                Case Else
                    whatText = "das unbekannte Attribut '" & parts(1).Substring(1) & "'"
                    If parts.Length > 2 Then
                        who = parts(2)
                    Else
                        who = String.Empty
                    End If
            End Select
            ' Without a named user, the line is logged as the prefix's own action.
            If String.IsNullOrWhiteSpace(who) Then
                args.Client.LogMessage(args.Prefix, parts(0), result & " " & whatText & ".", IrcMessageStyle.ActionFromSelf)
            Else
                args.Client.LogMessage(args.Prefix, parts(0), result & " " & who & " " & whatText & ".", IrcMessageStyle.ActionFromForeignPartner)
            End If
            args.LogToUser = False
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace
