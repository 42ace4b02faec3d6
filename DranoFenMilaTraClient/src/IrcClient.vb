#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports directives "

Imports DranoFen.Utilities

#End Region

'''<summary>
''' Exchanges information between two clients.
'''</summary>
Public Class IrcClient
    Implements IIrcClient

#Region " Public Events "

    '''<summary>
    ''' Invoked after a line has been targeted by the client.
    '''</summary>
    Public Event ReceivedTargetedLine As EventHandler(Of ReceivedTargetedLineEventArgs) Implements IIrcClient.ReceivedTargetedLine

    '''<summary>
    ''' Raises the <see cref="ReceivedTargetedLine" /> event.
    '''</summary>
    '''<param name="e">A <see cref="ReceivedTargetedLineEventArgs" /> instance containing the event data.</param>
    Protected Sub OnReceivedTargetedLine(ByVal e As ReceivedTargetedLineEventArgs)

        If e Is Nothing Then Throw New ArgumentNullException("e")

        RaiseEvent ReceivedTargetedLine(Me, e)

    End Sub

    '''<summary>
    ''' Invoked after the list of nicknames has changed.
    '''</summary>
    Public Event NicknamesChanged As EventHandler Implements IIrcClient.NicknamesChanged

    '''<summary>
    ''' Raises the <see cref="NicknamesChanged" /> event.
    '''</summary>
    Protected Sub OnNicknamesChanged()

        RaiseEvent NicknamesChanged(Me, EventArgs.Empty)

    End Sub

    '''<summary>
    ''' Invoked after one nickname has been changed.
    '''</summary>
    Public Event OneNicknameChanged As EventHandler(Of OneNicknameChangedEventArgs) Implements IIrcClient.OneNicknameChanged

    '''<summary>
    ''' Invoked after a nickname has been changed.
    '''</summary>
    Public Event NicknameChanged As EventHandler Implements IIrcClient.NicknameChanged

    '''<summary>
    ''' Raises the <see cref="NicknameChanged" /> event.
    '''</summary>
    Protected Sub OnNicknameChanged()

        RaiseEvent NicknameChanged(Me, EventArgs.Empty)

    End Sub

    '''<summary>
    ''' Raises the <see cref="OneNicknameChanged" /> event.
    '''</summary>
    '''<param name="e">A <see cref="OneNicknameChangedEventArgs" /> instance containing the event data.</param>
    Protected Sub OnOneNicknameChanged(ByVal e As OneNicknameChangedEventArgs)

        If e Is Nothing Then Throw New ArgumentNullException("e")

        RaiseEvent OneNicknameChanged(Me, e)

    End Sub

    '''<summary>
    ''' Invoked after the topic has been changed.
    '''</summary>
    Public Event TopicChanged As EventHandler Implements IIrcClient.TopicChanged

    '''<summary>
    ''' Raises the <see cref="TopicChanged" /> event.
    '''</summary>
    Protected Sub OnTopicChanged()

        RaiseEvent TopicChanged(Me, EventArgs.Empty)

    End Sub

#End Region

#Region " Private Instance Fields "

    Private WithEvents myTextClient As ITextLineClient
    Private WithEvents myNicknames As New NicknameCollection      '<see cref="Nicknames" />
    Private myNickname As String = String.Empty                   '<see cref="Nickname" />
    Private myChannelName As String                               '<see cref="ChannelName" />
    Private myTopic As String = String.Empty                      '<see cref="Topic" />
    Private myReceivedCommandHandlers As New List(Of IReceivedCommandHandler)
    Private mySendCommandHandlers As New List(Of ISendCommandHandler)
    ''' <summary>
    ''' Commands queued by PostCommand. They are sent only from PostCommands, which runs on the
    ''' text client's Idle event.
    ''' </summary>
    Private myPostedCommands As New List(Of String)
    ''' <summary>
    ''' Guards against a nested PostCommands call while the queue is being drained.
    ''' </summary>
    Private myIsPosting As Boolean
    Private myLastUsedNickname As String = String.Empty           '<see cref="LastUsedNickname" />

#End Region

#Region " Constructors "

    '''<summary>
    ''' Creates a new <see cref="IrcClient" /> instance.
    '''</summary>
    '''<param name="textClient">A <see cref="ITextLineClient" /> implementation used to communicate between both clients.</param>
    '''<param name="channelName">A <see cref="String" /> naming the channel.</param>
    '''<param name="nickname">A <see cref="String" /> naming this client' initial nickname.</param>
    Public Sub New(ByVal textClient As ITextLineClient, ByVal channelName As String, ByVal nickname As String)

        'die Ausnahmen, wenn Parameter == null etc...
        If textClient Is Nothing Then Throw New ArgumentNullException("textClient")
        ' An empty channel name is rejected too, with the same exception as Nothing.
        If String.IsNullOrEmpty(channelName) Then Throw New ArgumentNullException("channelName")
        ' An empty nickname is rejected too, with the same exception as Nothing.
        If String.IsNullOrEmpty(nickname) Then Throw New ArgumentNullException("nickname")


        myChannelName = channelName
        myNickname = nickname


        ' Assigning the WithEvents field attaches the Handles methods for Idle and
        ' ReceivedLine.
        Me.myTextClient = textClient

        RegisterCommandHandlers()

    End Sub

#End Region

#Region " Private Instance Methods "

    '''<summary>
    ''' Registers the needed command handlers.
    '''</summary>
    Private Sub RegisterCommandHandlers()

        ' The receive loop stops at the first handler whose CanHandle and Execute both return
        ' True. So where several handlers accept a command name, the one added earlier wins.
        With myReceivedCommandHandlers

            .Add(New ReceivedCommandHandlers.NoticeHandler())
            .Add(New ReceivedCommandHandlers.PrivMsgHandler())
            .Add(New ReceivedCommandHandlers.NameListHandler())
            .Add(New ReceivedCommandHandlers.PingHandler())
            .Add(New ReceivedCommandHandlers.NickHandler())
            .Add(New ReceivedCommandHandlers.JoinHandler())
            .Add(New ReceivedCommandHandlers.QuitHandler())
            .Add(New ReceivedCommandHandlers.PartHandler())
            .Add(New ReceivedCommandHandlers.TopicSetHandler())
            .Add(New ReceivedCommandHandlers.TopicChangedHandler())
            .Add(New ReceivedCommandHandlers.ModeCommandHandler())
            .Add(New ReceivedCommandHandlers.KickHandler())
            .Add(New ReceivedCommandHandlers.SimpleLogCommandHandler("001"))
            .Add(New ReceivedCommandHandlers.SimpleLogCommandHandler("002"))
            .Add(New ReceivedCommandHandlers.SimpleLogCommandHandler("003"))
            .Add(New ReceivedCommandHandlers.AwayCommandHandler())
            .Add(New ReceivedCommandHandlers.TopicChangeInfoHandler())
            .Add(New ReceivedCommandHandlers.EnableJoinCommandHandler())
            .Add(New ReceivedCommandHandlers.LastSpokeHandler())
            .Add(New ReceivedCommandHandlers.LogNumericCommandsHandler())

        End With

        ' Send handlers are matched by CommandName against the typed slash command in upper
        ' case.
        With mySendCommandHandlers

            .Add(New SendCommandHandlers.MeHandler())
            .Add(New SendCommandHandlers.NoticeHandler())

        End With

    End Sub

    '''<summary>
    ''' Sends a line to the remote partner.
    '''</summary>
    '''<param name="line">The line to send.</param>
    '''<param name="logToUser">Indicates whether to log the send line to the user.</param>
    Private Sub Send(ByVal line As String, ByVal logToUser As Boolean)

        myTextClient.Send(line)

        ' The raw line is logged with an empty sender, as typed, including any command
        ' keyword.
        If logToUser Then
            LogMessage(String.Empty, String.Empty, line, IrcMessageStyle.MessageFromSelf)
        End If

    End Sub

    '''<summary>
    ''' Sends all posted commands.
    '''</summary>
    Private Sub PostCommands()

        ' Commands are sent front-first, and each is removed only after its Send returns.
        ' Commands posted during the loop go out in the same pass because Count is re-read.
        If myIsPosting = False Then

            Me.myIsPosting = True

            Try
                While myPostedCommands.Count > 0
                    Send(myPostedCommands(0), False)
                    myPostedCommands.RemoveAt(0)
                End While
            Finally
                Me.myIsPosting = False
            End Try
        End If

    End Sub

#Region " Event Handlers "

    '''<summary>
    ''' Raises a <see cref="NicknamesChanged" /> event when the nicknames list has been changed.
    '''</summary>
    Private Sub myNicknames_ListChanged(ByVal sender As Object, ByVal e As EventArgs) Handles myNicknames.ListChanged

        OnNicknamesChanged()

    End Sub

    ''' <summary>
    ''' Keeps the client's own Nickname in step when its list entry is renamed. NicknameChanged
    ''' is raised before OneNicknameChanged.
    ''' </summary>
    Private Sub myNicknames_NicknameChanged(ByVal sender As Object, ByVal e As OneNicknameChangedEventArgs) Handles myNicknames.NicknameChanged

        If (Nickname = e.OldNickname) Then
            Nickname = e.NewNickname
        End If

        OnOneNicknameChanged(e)

    End Sub

    '''<summary>
    ''' Sends a posted command after the client has been idle.
    '''</summary>
    Private Sub myTextClient_Idle(ByVal sender As Object, ByVal e As EventArgs) Handles myTextClient.Idle

        PostCommands()

    End Sub

    '''<summary>
    ''' Processes the <see cref="ITextLineClient.ReceivedLine" /> event.
    '''</summary>
    Private Sub myTextClient_ReceivedLine(ByVal sender As Object, ByVal e As TransferredLineEventArgs) Handles myTextClient.ReceivedLine

        Dim command As String
        Dim text As String = e.Text
        Dim posWhiteSpace As Integer
        Dim parameters As String
        Dim prefix As String

        ' Example: ":bob!u@h PRIVMSG #chan :hi there" gives prefix "bob", command "PRIVMSG",
        ' parameters "#chan" and text "hi there".
        If text.StartsWith(":") Then

            posWhiteSpace = text.IndexOf(" "c)

            If posWhiteSpace < 0 Then

                ' A line that is only a prefix leaves nothing for the command, so it is
                ' dropped without logging.
                prefix = text.Substring(1)
                text = String.Empty

            Else
                prefix = text.Substring(1, posWhiteSpace - 1)
                text = text.Substring(posWhiteSpace + 1).Trim()
            End If

            ' Only the nickname part before "!" is kept, e.g. "bob!u@h" becomes "bob".
            posWhiteSpace = prefix.IndexOf("!"c)

            If posWhiteSpace >= 0 Then
                prefix = prefix.Substring(0, posWhiteSpace)
            End If

            'nicht von mir entfernen
            If (prefix = "localhost") Or _
                (prefix.StartsWith(myNickname & " ")) Then
                ' A blank prefix makes handlers such as NoticeHandler log the line without a
                ' sender.
                prefix = String.Empty
            End If

        Else
            prefix = String.Empty
        End If

        ' With no space left there is no command. For example, a bare "PING" without an
        ' argument is ignored and not logged.
        posWhiteSpace = text.IndexOf(" "c)

        If posWhiteSpace < 0 Then
            command = String.Empty
        Else
            command = text.Substring(0, posWhiteSpace)
            text = text.Substring(posWhiteSpace + 1).Trim()
        End If

        ' The first colon anywhere splits parameters from text, and later colons stay in the
        ' text. For example, "#chan :hi: there" gives "#chan" and "hi: there".
        posWhiteSpace = text.IndexOf(":")

        Dim messageText As String

        ' Without a colon everything goes to parameters. For example, "NICK rob" leaves
        ' parameters "rob" and an empty text.
        If posWhiteSpace < 0 Then
            messageText = String.Empty
            parameters = text
        Else
            messageText = text.Substring(posWhiteSpace + 1).Trim()
            parameters = text.Substring(0, posWhiteSpace).Trim()
        End If

        If command.Length > 0 Then

            For Each commandHandler As IReceivedCommandHandler In myReceivedCommandHandlers

                ' Fresh args for each handler, so one handler's LogToUser change does not
                ' reach the next.
                Dim args As New ReceivedCommandExecutionEventArgs(Me, prefix, command, parameters, messageText)

                ' A handler that accepts the name but returns False from Execute lets later
                ' handlers try.
                If commandHandler.CanHandle(args.Command) AndAlso _
                      commandHandler.Execute(args) Then

                    If args.LogToUser Then
                        LogMessage(prefix, parameters, messageText, IrcMessageStyle.MessageFromForeignPartner)
                    End If

                    Exit Sub

                End If

            Next

            ' Unhandled commands are logged with the full original line, prefix included.
            LogMessage(prefix, parameters, "Unbekanntes Kommando erhalten: " & e.Text, IrcMessageStyle.MessageFromForeignPartner)

        End If

    End Sub

#End Region

#End Region

#Region " Public Instance Properties "

    '''<summary>
    ''' See <see cref="IIrcClient.ChannelName" /> for more information.
    '''</summary>
    Public ReadOnly Property ChannelName() As String Implements IIrcClient.ChannelName

        Get
            Return myChannelName
        End Get

    End Property

    '''<summary>
    ''' Returns the current hostname.
    '''</summary>
    Public ReadOnly Property HostName() As String Implements IIrcClient.HostName

        Get
            Return myTextClient.HostName
        End Get

    End Property

    '''<summary>
    ''' See <see cref="IIrcClient.Nickname" /> for more information
    '''</summary>
    Public Property Nickname() As String Implements IIrcClient.Nickname

        Get
            Return myNickname
        End Get
        Set(ByVal Value As String)

            ' An empty string is allowed and only Nothing is rejected. NicknameChanged is
            ' raised only when the value really differs.
            If Value Is Nothing Then Throw New PropertyNullException("Nickname")

            If (Value <> myNickname) Then
                myNickname = Value

                OnNicknameChanged()
            End If

        End Set

    End Property

    '''<summary>
    ''' Registers the connection with the remote partner.
    '''</summary>
    '''<remarks>
    ''' This method needs to be called AFTER the server has been connected, 
    ''' but BEFORE joining the channel (s. <see cref="JoinChannel" />).
    '''</remarks>
    Public Sub RegisterWithServer() Implements IIrcClient.RegisterWithServer

        ' Both lines are only queued and go out on the next Idle, USER before NICK. Example:
        ' nickname "bob" on computer "PC1" with host "srv" gives "USER bob PC1 srv :bob".
        PostCommand(String.Format("USER {0} {1} {2} :{0}", Nickname, My.Computer.Name, HostName))

        PostCommand(String.Format("NICK {0}", Nickname))

    End Sub


    Private myIsJoined As Boolean

    '''<summary>
    ''' See <see cref="IIrcClient.IsJoined" /> for more information.
    '''</summary>
    Public ReadOnly Property IsJoined() As Boolean Implements IIrcClient.IsJoined

        Get
            Return myIsJoined
        End Get

    End Property

    '''<summary>
    ''' See <see cref="IIrcClient.JoinChannel" /> for more information.
    '''</summary>
    Public Sub JoinChannel() Implements IIrcClient.JoinChannel

        ' Set as soon as JOIN is queued, before it is sent or answered.
        myIsJoined = True

        PostCommand(String.Format("JOIN {0}", ChannelName))

    End Sub

    '''<summary>
    ''' See <see cref="IIrcClient.Nicknames" /> for more information
    '''</summary>
    Public ReadOnly Property Nicknames() As NicknameCollection Implements IIrcClient.Nicknames
        Get
            Return Me.myNicknames
        End Get

    End Property

    '''<summary>
    ''' Returns a sorted array of strings consisting of the items in the <see cref="Nicknames" /> collection.
    '''</summary>
    '''<returns>An array containing the sorted items in the <see cref="Nicknames" /> collection.</returns>
    Public Function GetSortedNicknames() As String() Implements IIrcClient.GetSortedNicknames

        ' With an empty list the upper bound is -1, which gives a zero-length array.
        Dim tempArray As String() = New String(Nicknames.Count - 1) {}

        Nicknames.CopyTo(tempArray, 0)

        Array.Sort(tempArray)

        Return tempArray

    End Function

    '''<summary>
    ''' See <see cref="IIrcClient.PostCommand" /> for more information.
    '''</summary>
    Public Sub PostCommand(ByVal command As String) Implements IIrcClient.PostCommand

        ' Only queued, not sent. Nothing goes out until the text client raises Idle.
        If String.IsNullOrEmpty(command) Then Throw New ArgumentNullException("command")

        myPostedCommands.Add(command)

    End Sub

    '''<summary>
    ''' Sends a command to the remote partner.
    '''</summary>
    '''<param name="command">The command to send, e. g. "AWAY",</param>
    '''<remarks>
    ''' This method is only used for sending command which will not cause 
    ''' a repsonse from the remote partner.
    '''</remarks>
    Public Sub SendCommand(ByVal command As String) Implements IIrcClient.SendCommand

        If String.IsNullOrEmpty(command) Then Throw New ArgumentNullException("command")

        ' Sent at once, bypassing the posted-command queue, and never logged.
        Send(command, False)

    End Sub

    '''<summary>
    ''' See <see cref="IIrcClient.SendMessage" /> for more information
    '''</summary>
    '''<param name="recipientName">See <see cref="SendCommandExecutionEventArgs.RecipientName" /> for more information.</param>
    '''<param name="message">See <see cref="CommandExecutionEventArgsBase.Text" /> for more information.</param>
    '''<param name="logToUser">See <see cref="CommandExecutionEventArgsBase.LogToUser" /> for more information.</param>
    Public Sub SendMessage(ByVal recipientName As String, ByVal message As String, ByVal logToUser As Boolean) Implements IIrcClient.SendMessage

        If String.IsNullOrEmpty(recipientName) Then Throw New ArgumentNullException("recipientName")
        If message Is Nothing Then Throw New ArgumentNullException("message")

        Dim command As String
        Dim text As String
        Dim parameters As String
        Dim posWhiteSpace As Integer

        ' An empty message sends and logs nothing.
        If (message.Length > 0) Then

            'replace all newlines with spaces and trim whitespaces
            message = message. _
                Replace(ControlChars.CrLf, ControlChars.Cr). _
                Replace(ControlChars.Lf, ControlChars.Cr). _
                Replace(ControlChars.Cr, " "c). _
                Trim()

            ' Checked after newline folding and trimming, so leading whitespace before "/"
            ' still makes a command.
            If (message.StartsWith("/")) Then

                text = message.Substring(1).Trim()
                posWhiteSpace = text.IndexOf(" "c)

                If posWhiteSpace < 0 Then

                    command = text
                    parameters = String.Empty

                Else

                    command = text.Substring(0, posWhiteSpace)
                    parameters = text.Substring(posWhiteSpace + 1).Trim()

                End If

                If command.Length > 0 Then

                    Dim notExecuted As Boolean = True

                    For Each commandHandler As ISendCommandHandler In mySendCommandHandlers

                        ' The typed name is upper-cased, while CommandName is compared exactly
                        ' as the handler returns it.
                        If commandHandler.CommandName = command.ToUpper() Then

                            Dim args As New SendCommandExecutionEventArgs(Me, recipientName, parameters)

                            ' A matching handler that returns False lets later handlers with
                            ' the same name try. If none succeeds, the raw line is sent.
                            If commandHandler.Execute(args) Then

                                If logToUser AndAlso args.LogToUser Then
                                    LogMessage(Nickname, recipientName, message, IrcMessageStyle.MessageFromSelf)
                                End If

                                notExecuted = False

                                Exit Sub

                            End If

                        End If

                    Next                                      'handler bekommt den ganzen restlichen text

                    ' An unknown slash command is sent at once as typed, minus the slash. For
                    ' example, "/away gone" goes out as "away gone".
                    If notExecuted Then

                        If logToUser Then
                            LogMessage(Nickname, recipientName, message, IrcMessageStyle.MessageFromSelf)
                        End If

                        SendCommand(message.Substring(1).Trim())

                    End If

                End If

            Else

                Dim commandName As String = String.Format("PRIVMSG {0} :", recipientName)

                ' Room left for the text after the PRIVMSG prefix. For example, recipient
                ' "#chan" gives a 15-character prefix, so chunkSize is 450 - 15 = 435.
                Dim chunkSize As Integer = 450 - commandName.Length
                Dim chunkStart As Integer

                While message.Length > chunkSize

                    ' Searches backward from the last character that fits for whitespace to
                    ' break at.
                    chunkStart = chunkSize - 1

                    While (chunkStart >= 0) AndAlso (Char.IsWhiteSpace(message.Chars(chunkStart)) = False)
                        chunkStart -= 1
                    End While

                    ' A word longer than a chunk is cut hard. For example, a 500-character
                    ' word with chunkSize 435 goes out as 435 and then 65 characters.
                    If (chunkStart < 0) Then

                        chunkStart = chunkSize

                    End If

                    ' Each chunk fits within chunkSize, so the nested call reaches only the
                    ' final send branch. Each chunk is logged as its own line.
                    SendMessage(recipientName, message.Substring(0, chunkStart).Trim(), logToUser)
                    message = message.Substring(chunkStart).Trim()

                End While

                If message.Length > 0 Then

                    If logToUser Then
                        LogMessage(Nickname, recipientName, message, IrcMessageStyle.MessageFromSelf)
                    End If

                    ' Sent directly, not queued, so chunks keep their order relative to each
                    ' other.
                    Send(commandName & message, False)

                End If

            End If

        End If

    End Sub

    '''<summary>
    ''' Sends a client-to-client message to the remote partner.
    '''</summary>
    '''<param name="recipientName">The nickname of the message's recipient.</param>
    '''<param name="command">The command to send, e. g. "ACTION".</param>
    '''<param name="message">The message to send.</param>
    Public Sub SendClientToClientMessage(ByVal recipientName As String, ByVal command As String, ByVal message As String) Implements IIrcClient.SendClientToClientMessage

        If String.IsNullOrEmpty(recipientName) Then Throw New ArgumentNullException("recipientName")
        If String.IsNullOrEmpty(command) Then Throw New ArgumentNullException("command")
        If String.IsNullOrEmpty(message) Then Throw New ArgumentNullException("message")

        ' Framed with ChrW(1) on both ends. For example, command "ACTION" and message "waves"
        ' give ChrW(1) & "ACTION waves" & ChrW(1). Never logged here.
        SendMessage(recipientName, String.Format( _
            "{0}{1} {2}{0}", _
            ChrW(1), _
            command, _
            message), _
            False)

    End Sub

    '''<summary>
    ''' See <see cref="IIrcClient.LogMessage" /> for more information.
    '''</summary>
    Public Sub LogMessage(ByVal senderName As String, ByVal recipientName As String, ByVal message As String, ByVal style As IrcMessageStyle) Implements IIrcClient.LogMessage

        ' All user-visible output, including the user's own sent lines, goes through
        ' ReceivedTargetedLine.
        OnReceivedTargetedLine(New ReceivedTargetedLineEventArgs(senderName, recipientName, message, style))

    End Sub

    '''<summary>
    ''' The current topic.
    '''</summary>
    Public Property Topic() As String Implements IIrcClient.Topic

        Get
            Return myTopic
        End Get
        Set(ByVal Value As String)

            If Value Is Nothing Then Throw New PropertyNullException("Topic")

            If (Value <> myTopic) Then

                myTopic = Value

                OnTopicChanged()

            End If

        End Set

    End Property

    '''<summary>
    ''' Sends a new topic by the user.
    '''</summary>
    Public Sub SendTopicSetByUser(ByVal newTopic As String) Implements IIrcClient.SendTopicSetByUser

        ' Whitespace-only topics are rejected too, with the same exception as Nothing.
        If String.IsNullOrEmpty(newTopic) OrElse (newTopic.Trim().Length = 0) Then Throw New ArgumentNullException("newTopic")

        ' Takes SendMessage's slash-command path. Unless a send handler claims TOPIC, it goes
        ' out as "TOPIC #chan :text".
        SendMessage(ChannelName, String.Format("/TOPIC {0} :{1}", ChannelName, newTopic), False)

    End Sub

    '''<summary>
    ''' Closes the connection. If the <paramref name="quitMessage" /> parameter
    ''' is given, it is sent along with the QUIT command.
    '''</summary>
    Public Sub Close(ByVal quitMessage As String) Implements IIrcClient.Close

        ' QUIT is sent directly rather than queued, because the queue drains only on Idle.
        Try

            If String.IsNullOrEmpty(quitMessage) OrElse (quitMessage.Trim().Length = 0) Then
                SendCommand("QUIT")
            Else
                SendCommand("QUIT :" & quitMessage)
            End If

        Finally

            ' Runs even if sending QUIT throws, so the connection is always closed.
            myTextClient.Close()

        End Try

    End Sub

#End Region

#Region " Public Instance Methods "

    '''<summary>
    ''' See <see cref="IIrcClient.CanCompleteNickname" /> for more information.
    '''</summary>
    Public Function CanCompleteNickname(ByVal message As String) As Boolean _
        Implements IIrcClient.CanCompleteNickname

        ' Runs a full completion and reports whether it changed the text.
        Return (CompleteNickname(message) <> message)

    End Function

    '''<summary>
    ''' See <see cref="IIrcClient.CompleteNickname" /> for more information.
    '''</summary>
    Public Function CompleteNickname(ByVal message As String) As String _
        Implements IIrcClient.CompleteNickname

        If (String.IsNullOrEmpty(message) = False) Then

            ' Scans back over letters, digits and "-", "_", "?", "*" to find where the last
            ' word starts.
            Dim posWhiteSpace As Integer = message.Length

            While (posWhiteSpace > 0) AndAlso
                  (((Char.IsLetterOrDigit(message.Chars(posWhiteSpace - 1)) = True) Or
                  (message.Chars(posWhiteSpace - 1) = "-"c) Or
                  (message.Chars(posWhiteSpace - 1) = "_"c) Or
                  (message.Chars(posWhiteSpace - 1) = "?"c) Or
                  (message.Chars(posWhiteSpace - 1) = "*"c)))

                posWhiteSpace -= 1

            End While

            If (posWhiteSpace > 0) OrElse
                (message.Chars(0) <> "/"c) Then

                ' A message ending in a character outside that set (e.g. a space) has no word
                ' to complete and is returned unchanged.
                If posWhiteSpace < message.Length Then

                    Dim prefix As String = message.Substring(posWhiteSpace).ToLower()
                    Dim newNickname As String = Nothing

                    ' A typed "?" or "*" works as a Like wildcard. Otherwise "*" is appended
                    ' for a prefix match. Both sides are lower-cased, so "hallo bo" becomes
                    ' "hallo Bob".
                    If (prefix.IndexOf("*") < 0) AndAlso (prefix.IndexOf("?") < 0) Then
                        prefix &= "*"
                    End If

                    For Each candidate As String In Nicknames

                        If candidate.ToLower() Like prefix Then

                            If (newNickname Is Nothing) Then
                                newNickname = candidate
                            Else
                                ' Two or more matches leave the message unchanged. There is no
                                ' common-prefix completion.
                                Return message
                            End If

                        End If

                    Next candidate

                    If (newNickname Is Nothing) Then
                        Return message
                    Else
                        ' The typed word is replaced with the nickname as stored in the list.
                        Return message.Substring(0, posWhiteSpace) & newNickname
                    End If

                End If

            End If

        End If

        Return message

    End Function

#End Region

#Region " Internal Instance Properties "

    '''<summary>
    ''' Gets or sets the nickname used last.
    ''' if the last used nickname is not known, this property is an empty string.
    '''</summary>
    Public Property LastUsedNickname() As String Implements IIrcClient.LastUsedNickname
        Get
            Return myLastUsedNickname

        End Get
        Set(ByVal value As String)

            ' Nothing is stored as an empty string, so the getter never returns Nothing.
            If (value Is Nothing) Then
                myLastUsedNickname = String.Empty
            Else
                myLastUsedNickname = value
            End If

        End Set
    End Property

    Private myLastJoinedNickname As String = String.Empty

    Public Property LastJoinedNickname() As String Implements IIrcClient.LastJoinedNickname
        Get
            Return myLastJoinedNickname
        End Get
        Set(ByVal value As String)

            ' Nothing clears only LastJoinedNickname. Any other value also becomes
            ' LastUsedNickname.
            If (value Is Nothing) Then
                myLastJoinedNickname = String.Empty
            Else
                myLastJoinedNickname = value
                myLastUsedNickname = value
            End If

        End Set
    End Property

#End Region

End Class
