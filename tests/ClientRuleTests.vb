Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' A line client that hands received lines in by hand and keeps what is sent.
''' </summary>
Friend Class FakeLineClient
    Implements ITextLineClient

    ''' <summary>
    ''' Every line handed to Send is recorded here in call order, and Close adds the marker
    ''' "(closed)". The tests read this list to see exactly what IrcClient would have put on the
    ''' wire.
    ''' </summary>
    Public ReadOnly Sent As New List(Of String)
    ''' <summary>
    ''' Only Receive raises ReceivedLine, and only CheckInput raises Idle. SentLine and Closed are
    ''' declared for the interface but never raised by this class.
    ''' </summary>
    Public Event ReceivedLine As EventHandler(Of TransferredLineEventArgs) Implements ITextLineClient.ReceivedLine
    Public Event SentLine As EventHandler(Of TransferredLineEventArgs) Implements ITextLineClient.SentLine
    Public Event Idle As EventHandler Implements ITextLineClient.Idle
    Public Event Closed As EventHandler Implements ITextLineClient.Closed

    Public ReadOnly Property HostName() As String Implements ITextLineClient.HostName
        Get
            ' The registration test expects this fixed host name as the server part of the USER
            ' line, "USER me <machine name> srv :me".
            Return "srv"
        End Get
    End Property

    ''' <summary>
    ''' Nothing is read here. Raising Idle is what lets IrcClient hand over queued lines. The
    ''' registration test sees nothing sent until this is called.
    ''' </summary>
    Public Sub CheckInput() Implements ITextLineClient.CheckInput
        RaiseEvent Idle(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Send only records the line. No SentLine event is raised, so nothing in these tests sees one.
    ''' </summary>
    Public Sub Send(ByVal line As String) Implements ITextLineClient.Send
        Sent.Add(line)
    End Sub

    Public Sub Close() Implements ITextLineClient.Close
        ' The connection is not actually closed. Instead a marker is appended, so that
        ' Close("bye") can be checked as "QUIT :bye" followed by "(closed)".
        Sent.Add("(closed)")
    End Sub

    Public Sub Receive(ByVal line As String)
        ' The event is raised synchronously, so the IrcClient has handled the line before this
        ' call returns, and the assertions right after it can see the result.
        RaiseEvent ReceivedLine(Me, New TransferredLineEventArgs(line))
    End Sub
End Class

''' <summary>
''' The rules of the client library that the jobs rest on, through IrcClient on a fake line client.
''' </summary>
Public Class ClientRuleTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test starts with an empty
    ''' Sent list and a client that has no nicknames, no topic and no join. The client is for
    ''' channel "#chan" under the nickname "me".
    ''' </summary>
    Private ReadOnly myLine As New FakeLineClient()
    Private ReadOnly myClient As New IrcClient(myLine, "#chan", "me")
    Private ReadOnly myLogged As New List(Of String)

    Public Sub New()
        ' Each targeted line is logged as "sender|recipient|text|style", the format of every
        ' expected string in these tests. An empty field shows as nothing between two bars, as in
        ' "||hi|MessageFromServer".
        AddHandler myClient.ReceivedTargetedLine, Sub(sender, e) myLogged.Add(e.SenderName & "|" & e.RecipientName & "|" & e.Text & "|" & e.Style.ToString())
    End Sub

    ''' <summary>Hands in a line and returns what it logged.</summary>
    Private Function Receive(ByVal line As String) As String
        ' Clearing first means the result holds only what this one line produced. It is "" when
        ' the line logged nothing, and lines are joined by LF when there are several.
        myLogged.Clear()
        myLine.Receive(line)
        Return String.Join(vbLf, myLogged)
    End Function

    Private Sub AddNicknames(ByVal ParamArray nicknames() As String)
        For Each nickname As String In nicknames
            ' The names go straight into the collection without a NAMES reply, which gives the
            ' rename, kick and completion tests a known list.
            myClient.Nicknames.Add(nickname)
        Next
    End Sub

    <Fact()>
    Public Sub ReceiveLoopSplitsPrefixCommandParametersAndText()
        ' The sender is the prefix up to "!". The recipient is the first parameter. The text is
        ' everything after the first " :", so the colon inside "hi: there" is kept. A prefix
        ' without "!", such as "srv", is used whole as the sender.
        Assert.Equal("bob|#chan|hi: there|MessageFromForeignPartner", Receive(":bob!u@h PRIVMSG #chan :hi: there"))
        Assert.Equal("srv|me|Welcome|MessageFromForeignPartner", Receive(":srv 001 me :Welcome"))
        ' A NOTICE from the server host leaves sender and recipient empty. A NOTICE from a user
        ' puts "(geflüstert)" after the sender's name. Both get the MessageFromServer style.
        Assert.Equal("||hi|MessageFromServer", Receive(":localhost NOTICE me :hi"))
        Assert.Equal("bob (geflüstert)||psst|MessageFromServer", Receive(":bob!u@h NOTICE me :psst"))
        ' A line with no prefix and an unknown command has an empty sender and "bar" as its
        ' recipient, and its text names the whole line. A lone prefix, or PING with no argument,
        ' logs nothing.
        Assert.Equal("|bar|Unbekanntes Kommando erhalten: FOO bar|MessageFromForeignPartner", Receive("FOO bar"))
        Assert.Equal("", Receive(":srv"))
        Assert.Equal("", Receive("PING"))
    End Sub

    <Fact()>
    Public Sub RegistrationPingAndJoinGoOutOnIdle()
        myClient.RegisterWithServer()
        Assert.Equal("", Receive("PING :abc"))
        Assert.Empty(myLine.Sent)
        myLine.CheckInput()
        ' After the idle, the order is USER, then NICK, then the PONG that was queued behind them.
        Assert.Equal(New String() {"USER me " & Environment.MachineName & " srv :me", "NICK me", "PONG abc"}, myLine.Sent)
        ' A PING argument without the leading colon is answered in the same way, giving "PONG
        ' def".
        Receive("PING def")
        myLine.CheckInput()
        Assert.Equal("PONG def", myLine.Sent.Last())
        Assert.Equal("#chan||1 - Current global users|MessageFromServer", Receive(":srv 266 me 1 1 :Current global users"))
        Assert.True(myClient.IsJoined)
        Receive(":srv 266 me 1 1 :again")
        myLine.CheckInput()
        ' A second 266 after joining queues no second JOIN, so "JOIN #chan" appears exactly once
        ' among everything sent.
        Assert.Equal(1, myLine.Sent.Where(Function(line) line = "JOIN #chan").Count())
    End Sub

    <Fact()>
    Public Sub JoinPartQuitKickAndNameListKeepTheNicknames()
        ' The mode prefixes @, ~ and + are stripped. The double space before "anna" adds no empty
        ' name. The result comes back sorted.
        Receive(":srv 353 me = #chan :@me ~bob  anna")
        Assert.Equal(New String() {"anna", "bob", "me"}, myClient.GetSortedNicknames())
        ' A 353 arriving before the 366 end marker adds to the current list instead of replacing
        ' it.
        Receive(":srv 353 me = #chan :+carl")
        Assert.Equal(New String() {"anna", "bob", "carl", "me"}, myClient.GetSortedNicknames())
        Receive(":srv 366 me #chan :End of NAMES list")
        ' After the 366, the next 353 starts a new list. Only "bert" and "me" remain, and carl and
        ' anna are gone.
        Receive(":srv 353 me = #chan :me bert")
        Assert.Equal(New String() {"bert", "me"}, myClient.GetSortedNicknames())
        ' Another user's JOIN sets both LastJoinedNickname and LastUsedNickname to that user.
        Assert.Equal("||carl kommt in den Chat.|MessageFromServer", Receive(":carl!u@h JOIN :#chan"))
        Assert.Equal("carl", myClient.LastJoinedNickname)
        Assert.Equal("carl", myClient.LastUsedNickname)
        Assert.Equal("", Receive(":me!u@h JOIN :#chan"))
        Assert.Equal("carl", myClient.LastJoinedNickname)
        Assert.Equal("|#chan|carl verlässt den Chat.|MessageFromServer", Receive(":carl!u@h PART #chan"))
        Assert.Equal("|#chan|bert verlässt den Chat (bye).|MessageFromServer", Receive(":bert!u@h QUIT :bye"))
        Assert.Equal(New String() {"me", "me"}, myClient.GetSortedNicknames())
        AddNicknames("dora")
        ' A KICK without a nickname is treated as an unknown command. Its sender is still taken
        ' from the prefix ("op").
        Assert.Equal("op|#chan|Unbekanntes Kommando erhalten: :op!u@h KICK #chan|MessageFromForeignPartner", Receive(":op!u@h KICK #chan"))
        ' The double space before "dora" is tolerated. The reason after " :" goes into
        ' parentheses, and dora is removed from the list.
        Assert.Equal("|#chan|op kickt dora aus dem Chat (spam).|MessageFromServer", Receive(":op!u@h KICK #chan  dora :spam"))
        Assert.DoesNotContain("dora", myClient.Nicknames)
    End Sub

    <Fact()>
    Public Sub ModeSignsAndLetters()
        ' Signs apply to the letter that follows them. The letter is compared without regard to
        ' case, so "-O" revokes just as "-o" would.
        Assert.Equal("op|#chan|erteilt bob Operatorrechte.|ActionFromForeignPartner", Receive(":op!u@h MODE #chan +o bob"))
        Assert.Equal("op|#chan|entzieht bob Operatorrechte.|ActionFromForeignPartner", Receive(":op!u@h MODE #chan -O bob"))
        ' The wording is inverted for t: "-t" logs that non-operators gain the right to change the
        ' topic, and "+t" logs that they lose it.
        Assert.Equal("op|#chan|erteilt Nicht-Operatoren das Recht, das Thema zu ändern.|ActionFromForeignPartner", Receive(":op!u@h MODE #chan -t"))
        Assert.Equal("op|#chan|entzieht Nicht-Operatoren das Recht, das Thema zu ändern.|ActionFromForeignPartner", Receive(":op!u@h MODE #chan +t"))
        ' Several letters after one sign are not split. "+ot" is reported as one unknown
        ' attribute, "ot", with the ActionFromSelf style.
        Assert.Equal("op|#chan|erhält das unbekannte Attribut 'ot'.|ActionFromSelf", Receive(":op!u@h MODE #chan +ot"))
        ' Without a sign, or with a sign and no letter, the MODE line counts as an unknown
        ' command. Everything after the prefix's nickname is joined into the recipient field.
        Assert.Equal("op|#chan o bob|Unbekanntes Kommando erhalten: :op!u@h MODE #chan o bob|MessageFromForeignPartner", Receive(":op!u@h MODE #chan o bob"))
        Assert.Equal("op|#chan +|Unbekanntes Kommando erhalten: :op!u@h MODE #chan +|MessageFromForeignPartner", Receive(":op!u@h MODE #chan +"))
    End Sub

    <Fact()>
    Public Sub NickChangesOfUnknownOtherAndOwnUsers()
        AddNicknames("me", "bob")
        Dim changes As New List(Of String)
        AddHandler myClient.OneNicknameChanged, Sub(sender, e) changes.Add(e.OldNickname & ">" & e.NewNickname)
        AddHandler myClient.NicknameChanged, Sub(sender, e) changes.Add("own " & myClient.Nickname)
        ' A NICK from a user who is not in the list is logged as a plain message from that user,
        ' and it raises neither nickname event.
        Assert.Equal("ghost||spook|MessageFromForeignPartner", Receive(":ghost!u@h NICK :spook"))
        Assert.Empty(changes)
        Assert.Equal("|#chan|bob heißt jetzt rob.|MessageFromServer", Receive(":bob!u@h NICK rob"))
        Assert.Equal("|#chan|Du heißt jetzt neu.|MessageFromServer", Receive(":me!u@h NICK :neu"))
        ' The order here shows that renaming the client itself raises NicknameChanged (with
        ' Nickname already "neu") before OneNicknameChanged "me>neu". A renamed stranger raises
        ' only OneNicknameChanged.
        Assert.Equal(New String() {"bob>rob", "own neu", "me>neu"}, changes)
        Assert.Equal(New String() {"neu", "rob"}, myClient.GetSortedNicknames())
    End Sub

    <Fact()>
    Public Sub TopicAwayIdleAndOtherNumerics()
        Dim topics As New List(Of String)
        ' The handler reads Topic, so the recorded values show that the property already holds the
        ' new topic when TopicChanged is raised.
        AddHandler myClient.TopicChanged, Sub(sender, e) topics.Add(myClient.Topic)
        Assert.Equal("|me #chan|Thema: old topic|MessageFromServer", Receive(":localhost 332 me #chan :old topic"))
        Assert.Equal("bob|#chan|ändert das Thema: new topic|ActionFromForeignPartner", Receive(":bob!u@h TOPIC #chan :new topic"))
        Assert.Equal(New String() {"old topic", "new topic"}, topics)
        ' The time in a 333 reply is in seconds since 1970-01-01 UTC and is shown in local time.
        ' For example, 86400 is 1970-01-02 00:00 UTC.
        Assert.Equal("||Das Thema wurde von bob am " & New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(86400).ToLocalTime().ToString() & " gesetzt.|MessageFromServer", Receive(":srv 333 me #chan bob 86400"))
        Assert.Equal("#chan||bob soon|MessageFromServer", Receive(":srv 333 me #chan bob soon"))
        Assert.Equal("bob||ist abwesend (brb)|ActionFromForeignPartner", Receive(":srv 301 me bob :brb"))
        Assert.Equal("bob||ist abwesend|ActionFromForeignPartner", Receive(":srv 301 me bob"))
        Assert.Equal("#chan||bob x - brb|MessageFromServer", Receive(":srv 301 me you bob x :brb"))
        ' 3725 idle seconds are 1 hour, 2 minutes and 5 seconds, shown as "1:02:05". The sign-on
        ' time 86400 is shown in the long "F" format. Here the recipient field holds all of the
        ' parameters.
        Assert.Equal("srv|me bob 3725 86400|Zuletzt geschrieben vor 1:02:05, angemeldet seit " & New Date(1970, 1, 2, 0, 0, 0, DateTimeKind.Utc).ToLocalTime().ToString("F") & "|MessageFromServer", Receive(":srv 317 me bob 3725 86400 :seconds idle"))
        Assert.Equal("#chan||bob x|MessageFromServer", Receive(":srv 317 me you bob x"))
        ' The general numeric format: the sender is the channel, the first parameter after the own
        ' nickname is skipped, the rest are joined by spaces, and " - " plus the trailing text
        ' follow if there is one. So "#chan 42 x :t" gives "42 x - t".
        Assert.Equal("#chan||42 x - t|MessageFromServer", Receive(":srv 999 me #chan 42 x :t"))
        Assert.Equal("#chan||only text|MessageFromServer", Receive(":srv 999 me :only text"))
    End Sub

    <Fact()>
    Public Sub PrivateMessagesActionsAndOtherClientToClientMessages()
        ' A CTCP ACTION between two ChrW(1) marks becomes an action. The "ACTION " word and the
        ' marks are removed.
        Assert.Equal("bob|#chan|waves|ActionFromForeignPartner", Receive(":bob!u@h PRIVMSG #chan :" & ChrW(1) & "ACTION waves" & ChrW(1)))
        ' Any other CTCP request, or an ACTION that lacks its closing mark, is shown as a plain
        ' message without the marks.
        Assert.Equal("anna|me|VERSION|MessageFromForeignPartner", Receive(":anna!u@h PRIVMSG me :" & ChrW(1) & "VERSION" & ChrW(1)))
        Assert.Equal("anna|me|ACTION|MessageFromForeignPartner", Receive(":anna!u@h PRIVMSG me :" & ChrW(1) & "ACTION"))
        ' A private message from a user makes that user the LastUsedNickname.
        Assert.Equal("anna", myClient.LastUsedNickname)
    End Sub

    <Fact()>
    Public Sub SendMessageSlashCommandsAndChunks()
        ' "/me" becomes a CTCP ACTION line. Because the third argument is True, it is also logged
        ' as ActionFromSelf from "me".
        myClient.SendMessage("#chan", "/me waves", True)
        Assert.Equal("PRIVMSG #chan :" & ChrW(1) & "ACTION waves" & ChrW(1), myLine.Sent.Last())
        Assert.Equal("me|#chan|waves|ActionFromSelf", String.Join(vbLf, myLogged))
        myLogged.Clear()
        ' "/notice nick text" becomes "NOTICE nick :text" and is logged with "(geflüstert an bob)"
        ' in front of the text.
        myClient.SendMessage("#chan", "/notice bob hi there", True)
        Assert.Equal("NOTICE bob :hi there", myLine.Sent.Last())
        Assert.Equal("||(geflüstert an bob) hi there|MessageFromServer", String.Join(vbLf, myLogged))
        ' A slash command that cannot be read as a complete notice is sent as it stands, without
        ' the slash.
        myClient.SendMessage("#chan", "/notice bob", True)
        Assert.Equal("notice bob", myLine.Sent.Last())
        ' The text is trimmed before the command is read. The unknown command "away" goes out raw,
        ' and the inner double space is kept.
        myClient.SendMessage("#chan", " /away  gone ", False)
        Assert.Equal("away  gone", myLine.Sent.Last())
        myLine.Sent.Clear()
        myClient.SendMessage("#chan", "", True)
        myClient.SendMessage("#chan", "/", True)
        ' Neither an empty text nor a lone "/" sends anything.
        Assert.Empty(myLine.Sent)
        myClient.SendMessage("#chan", "a" & vbCrLf & "b" & vbLf & "c", False)
        ' CRLF and LF are each replaced by one space, so three lines go out as one PRIVMSG.
        Assert.Equal("PRIVMSG #chan :a b c", myLine.Sent.Single())
        myLine.Sent.Clear()
        myLogged.Clear()
        ' The text is 430 x, a space and 100 y, 531 characters in all. It is split at the space
        ' into two PRIVMSG lines, and each of them is logged.
        Dim words As String = New String("x"c, 430) & " " & New String("y"c, 100)
        myClient.SendMessage("#chan", words, True)
        Assert.Equal(New String() {"PRIVMSG #chan :" & New String("x"c, 430), "PRIVMSG #chan :" & New String("y"c, 100)}, myLine.Sent)
        Assert.Equal(2, myLogged.Count)
        myLine.Sent.Clear()
        myClient.SendMessage("#chan", New String("z"c, 500), False)
        ' Text with no space is cut by length. "PRIVMSG #chan :" has 15 characters, so 435 z fill
        ' a 450-character line and the other 65 z make a line of 80.
        Assert.Equal(New Integer() {450, 80}, myLine.Sent.Select(Function(line) line.Length))
    End Sub

    <Fact()>
    Public Sub TopicAndQuitGoOutAsCommands()
        ' A blank topic is refused with ArgumentNullException.
        Assert.Throws(Of ArgumentNullException)(Sub() myClient.SendTopicSetByUser("  "))
        myClient.SendTopicSetByUser("new: topic")
        ' The colon inside the topic survives because the whole topic goes after " :".
        Assert.Equal("TOPIC #chan :new: topic", myLine.Sent.Single())
        myClient.Close("bye")
        ' Skip(1) passes over the TOPIC line sent above. Close sends QUIT with the reason before
        ' it closes the line client.
        Assert.Equal(New String() {"QUIT :bye", "(closed)"}, myLine.Sent.Skip(1))
        myLine.Sent.Clear()
        myClient.Close(" ")
        ' A blank reason gives a bare QUIT with no parameter.
        Assert.Equal("QUIT", myLine.Sent.First())
    End Sub

    <Fact()>
    Public Sub CompleteNicknameWildcardsAndAmbiguity()
        AddNicknames("Bob", "Bert", "anna")
        ' The last word is matched as a case-insensitive prefix and replaced by the full nickname,
        ' so "bo" becomes "Bob".
        Assert.Equal("hallo Bob", myClient.CompleteNickname("hallo bo"))
        ' "b" matches both Bob and Bert, so the text is left unchanged.
        Assert.Equal("hallo b", myClient.CompleteNickname("hallo b"))
        ' "*" and "?" in the last word act as wildcards: "b*t" matches only Bert and "?nna"
        ' matches only anna.
        Assert.Equal("hallo Bert", myClient.CompleteNickname("hallo b*t"))
        Assert.Equal("anna", myClient.CompleteNickname("?nna"))
        ' A trailing space or an empty text leaves nothing to complete, and the input comes back
        ' as it was.
        Assert.Equal("hallo ", myClient.CompleteNickname("hallo "))
        Assert.Equal("", myClient.CompleteNickname(""))
        Assert.True(myClient.CanCompleteNickname("hi an"))
        Assert.False(myClient.CanCompleteNickname("hi x"))
    End Sub

    <Fact()>
    Public Sub NicknameCollectionEvents()
        Dim events As New List(Of String)
        Dim nicknames As New NicknameCollection()
        AddHandler nicknames.ListChanged, Sub(sender, e) events.Add("list")
        AddHandler nicknames.NicknameChanged, Sub(sender, e) events.Add(e.OldNickname & ">" & e.NewNickname)
        ' Adding raises ListChanged once while the event is enabled.
        nicknames.Add("bob")
        nicknames.EnableListChangedEvent = False
        nicknames.Add("anna")
        nicknames.Remove("anna")
        ' While the event is disabled, adds and removes raise nothing. Setting the flag to False
        ' again also raises nothing.
        nicknames.EnableListChangedEvent = False
        Assert.Equal(New String() {"list"}, events)
        nicknames.EnableListChangedEvent = True
        ' Replacing an item raises NicknameChanged "bob>rob" first, then ListChanged.
        nicknames(0) = "rob"
        Assert.Equal(New String() {"list", "list", "bob>rob", "list"}, events)
        ' An empty nickname is refused with ArgumentNullException.
        Assert.Throws(Of ArgumentNullException)(Sub() nicknames(0) = "")
        nicknames.Clear()
        ' Clear adds one ListChanged, bringing the total to five.
        Assert.Equal(5, events.Count)
    End Sub

    <Fact()>
    Public Sub SettersRefuseNothing()
        ' ParamName holds the property's name, as given to the exception's constructor.
        Assert.Equal("Nickname", Assert.Throws(Of DranoFen.Utilities.PropertyNullException)(Sub() myClient.Nickname = Nothing).ParamName)
        Assert.Equal("Topic", Assert.Throws(Of DranoFen.Utilities.PropertyNullException)(Sub() myClient.Topic = Nothing).ParamName)
        ' The ChatWindow setters refuse Nothing in the same way.
        Using window As New ChatWindow()
            Assert.Throws(Of DranoFen.Utilities.PropertyNullException)(Sub() window.IrcClient = Nothing)
            Assert.Throws(Of DranoFen.Utilities.PropertyNullException)(Sub() window.SenderName = Nothing)
            Assert.Throws(Of DranoFen.Utilities.PropertyNullException)(Sub() window.RecipientName = Nothing)
            Assert.Throws(Of DranoFen.Utilities.PropertyNullException)(Sub() window.LogFont = Nothing)
        End Using
    End Sub

    <Fact()>
    Public Sub ChatEncodingErrorPaths()
        ' The value 2 is not a member of ChatEncoding, so GetEncoding throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() ChatEncodingHelper.GetEncoding(CType(2, ChatEncoding)))
        Assert.Throws(Of ArgumentNullException)(Sub() ChatEncodingHelper.ConvertText(Nothing))
        ' Text that needs no conversion, tab included, comes back unchanged.
        Assert.Equal("a" & vbTab & "b", ChatEncodingHelper.ConvertText("a" & vbTab & "b"))
        ' Four bytes give three characters. As the expected string shows, the first two bytes each
        ' yield a letter rather than a replacement character, and the last two form one character.
        Assert.Equal("ÄÖü", ChatEncodingHelper.GetEncoding(ChatEncoding.Utf8).GetString(New Byte() {&HC4, &HD6, &HC3, &HBC}))
    End Sub

    <Fact()>
    Public Sub TcpTextLineClientJoinsLinesAcrossReads()
        ' Port 0 lets the system pick a free port, which is read back from LocalEndpoint.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using client As New TcpTextLineClient("localhost", CType(listener.LocalEndpoint, IPEndPoint).Port, Encoding.UTF8)
            Dim received As New List(Of String)
            Dim sent As New List(Of String)
            Dim closed As Integer = 0
            AddHandler client.Closed, Sub(sender, e) closed += 1
            AddHandler client.ReceivedLine, Sub(sender, e) received.Add(e.Text)
            AddHandler client.SentLine, Sub(sender, e) sent.Add(e.Text)
            Using server As TcpClient = listener.AcceptTcpClient()
                Dim stream As NetworkStream = server.GetStream()
                ' The parts split "PRIVMSG" and a CR LF pair across separate writes, and include
                ' an empty line between "b" and "c". The expected result shows that pieces are
                ' joined across reads and empty lines are dropped.
                For Each part As String In New String() {"PRIV", "MSG", " a" & vbCr, vbLf & "b" & vbCrLf & vbCrLf & "c", vbLf}
                    Dim bytes() As Byte = Encoding.UTF8.GetBytes(part)
                    stream.Write(bytes, 0, bytes.Length)
                    Dim before As Integer = received.Count
                    ' WaitFor returns False after 200 ms when a part completes no line (as after
                    ' "PRIV"). That is ignored here; it only gives the client time to read.
                    WaitFor(Function() received.Count > before, 200)
                Next
                Assert.Equal(New String() {"PRIVMSG a", "b", "c"}, received)
                client.Send("NICK me")
                ' The list is checked right after Send returns, so SentLine is expected to be
                ' raised synchronously.
                Assert.Equal(New String() {"NICK me"}, sent)
                Dim buffer(99) As Byte
                ' The line goes out terminated by Environment.NewLine.
                Assert.Equal("NICK me" & Environment.NewLine, Encoding.UTF8.GetString(buffer, 0, stream.Read(buffer, 0, 100)))
                Assert.Equal(0, closed)
            End Using
            ' Disposing the server side of the connection must raise Closed. Pumping afterwards
            ' shows it is raised exactly once.
            Assert.True(WaitFor(Function() closed > 0))
            Pump(300)
            Assert.Equal(1, closed)
        End Using
        listener.Stop()
    End Sub
End Class
