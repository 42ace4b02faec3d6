Imports System.Collections.Specialized
Imports System.Reflection

''' <summary>
''' The rules of the windows that the jobs rest on: the connection dialog, the chat log, the topic
''' and AutoText panels, and the main window's error and closing paths.
''' </summary>
Public Class WindowRuleTests

    ''' <summary>
    ''' Control.OnDoubleClick is protected, so reflection calls it on the given instance to raise
    ''' DoubleClick without a real mouse gesture.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal control As Control)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    <Fact()>
    Public Sub ConnectionDialogOffersOkOnlyWhenFilled()
        ' Settings are reset first so values left by other tests cannot leak in; the port is left
        ' unset, and the dialog is expected to show 6667.
        Settings.Reset()
        Settings.Nickname = "bob"
        Settings.ChannelName = "#chan"
        Settings.ServerName = Server
        Settings.ChatEncoding = ChatEncoding.Utf8
        Using dialog As New ConnectionDialog()
            dialog.Show()
            Assert.Equal("UTF-8", dialog.CChatEncoding.Text)
            Assert.Equal(6667D, dialog.CPort.Value)
            Assert.True(dialog.COK.Enabled)
            ' A nickname of only spaces counts as empty, like the blank server and channel below;
            ' the OK button is enabled only while all three hold visible text.
            dialog.CNickname.Text = "  "
            Assert.False(dialog.COK.Enabled)
            dialog.CNickname.Text = "anna"
            dialog.CServer.Text = ""
            Assert.False(dialog.COK.Enabled)
            dialog.CServer.Text = "irc.example.org"
            dialog.CChannelName.Text = " "
            Assert.False(dialog.COK.Enabled)
            dialog.CChannelName.Text = " #other "
            ' Index 0 of the encoding list is expected to map to Iso885915, as the final assertion
            ' shows.
            dialog.CChatEncoding.SelectedIndex = 0
            dialog.COK.PerformClick()
        End Using
        ' Read after the dialog is disposed, this shows that OK wrote the values back to Settings
        ' with the channel trimmed: " #other " is stored as "#other".
        Assert.Equal("anna #other irc.example.org Iso885915", String.Join(" ", Settings.Nickname, Settings.ChannelName, Settings.ServerName, Settings.ChatEncoding))
    End Sub

    <Fact()>
    Public Sub UnreachableServerIsReported()
        Settings.Reset()
        Settings.Nickname = "bob"
        Settings.ChannelName = "#chan"
        ' Port 1 makes the connection fail, and AutoConnect plus Save makes the new MainForm try
        ' to connect as soon as it is shown.
        Settings.ServerName = Server
        Settings.Port = 1
        Settings.AutoConnect = True
        Settings.Save()
        Dim message As String = Nothing
        ' The message box is answered with OK, and its text is captured for the assertion.
        OnMessageBox(DialogResult.OK, Sub(text) message = text)
        Dim form As New MainForm()
        form.Show()
        Try
            Assert.StartsWith("Fehler beim Verbinden: ", message)
            Assert.Equal("SF Chat", form.Text)
            Assert.Empty(ChatWindows(form))
            Assert.False(form.CTopicControl.Enabled)
        Finally
            ' The form is closed in Finally so that a failed assertion does not leave it open for
            ' later tests.
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub ChatLogStylesAndTimestamp()
        ' The time is taken before and after the appends so that a minute rollover between them
        ' still matches one of the two timestamps.
        Dim before As String = Now.ToString("f")
        Using window As New ChatWindow()
            window.Show()
            window.AppendTargetedMessage("", "server line", IrcMessageStyle.MessageFromForeignPartner)
            window.AppendTargetedMessage("bob", "hello", IrcMessageStyle.MessageFromForeignPartner)
            window.AppendTargetedMessage("me", "mine", IrcMessageStyle.MessageFromSelf)
            window.AppendTargetedMessage("srv", "notice", IrcMessageStyle.MessageFromServer)
            window.AppendTargetedMessage("bob", "waves", IrcMessageStyle.ActionFromForeignPartner)
            window.AppendTargetedMessage("me", "nods", IrcMessageStyle.ActionFromSelf)
            Dim log As RichTextBox = window.CLog
            Dim styleOf As Func(Of String, FontStyle) = Function(part)
                                                            ' Find is case-sensitive here, so "bob" and "Bob"
                                                            ' are not confused; the match is selected so that
                                                            ' SelectionFont reports its style.
                                                            log.Select(log.Find(part, RichTextBoxFinds.MatchCase), part.Length)
                                                            Return log.SelectionFont.Style
                                                        End Function
            Assert.True(log.Text.StartsWith(before) OrElse log.Text.StartsWith(Now.ToString("f")))
            ' Only the nickname's style is checked: Mono's RichTextBox gives the text after it
            ' on the same line the nickname's font.
            Assert.Equal(FontStyle.Italic, styleOf("server line"))
            ' The trailing ": " marks the message form and a single space marks the action form,
            ' so the same nickname can be checked in both.
            Assert.Equal(FontStyle.Bold, styleOf("bob: "))
            Assert.Equal(FontStyle.Regular, styleOf("me: "))
            Assert.Equal(FontStyle.Italic, styleOf("srv: "))
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic, styleOf("bob "))
            Assert.Equal(FontStyle.Italic, styleOf("me "))
            ' Splitting on the year and subtracting one counts its occurrences: one timestamp
            ' gives two parts, so 2 - 1 = 1, showing the six appends wrote the date only once.
            Assert.Equal(1, log.Text.Split(New String() {Now.Year.ToString()}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    <Fact()>
    Public Sub TopicControlRaisesOnlyOnConfirmedUserText()
        Using control As New TopicControl()
            Dim raised As Integer = 0
            AddHandler control.TopicChangedByUser, Sub(sender, e) raised += 1
            ' Setting Topic from code stands for a server update and must raise no event.
            control.Topic = "from the server"
            Assert.Equal(0, raised)
            Assert.Equal("from the server", control.CTopic.Text)
            ' OnKeyDown is protected, so Enter is delivered to the topic text box by reflection.
            Dim pressEnter As Action = Sub() GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control.CTopic, New Object() {New KeyEventArgs(Keys.Enter)})
            control.CTopic.Text = "   "
            Assert.False(control.CSetTopic.Enabled)
            pressEnter()
            Assert.Equal(0, raised)
            control.CTopic.Text = "mine"
            pressEnter()
            control.CSetTopic.PerformClick()
            ' Enter and the button each raise the event once; the earlier Enter on blank text
            ' raised nothing.
            Assert.Equal(2, raised)
            Assert.Equal("mine", control.Topic)
        End Using
    End Sub

    <Fact()>
    Public Sub AutoTextDoubleClickAppendsOrSends()
        Using control As New AutoTextControl()
            Dim events As New List(Of String)
            AddHandler control.AppendAutoText, Sub(sender, e) events.Add("append " & e.Text)
            AddHandler control.AppendAndSendAutoText, Sub(sender, e) events.Add("send " & e.Text)
            Dim texts As New StringCollection()
            texts.AddRange(New String() {"go on ", "done"})
            control.AutoTextList = texts
            control.CAutoTextList.SelectedIndex = 0
            ' The first entry, which ends in a space, is expected to be appended; the second,
            ' "done", is expected to be appended and sent.
            DoubleClick(control.CAutoTextList)
            control.CAutoTextList.SelectedIndex = 1
            DoubleClick(control.CAutoTextList)
            Assert.Equal(New String() {"append go on ", "send done"}, events)
        End Using
    End Sub

    <Fact()>
    Public Sub ClosingTheMainChatWindowDisconnectsAndCancelKeepsTheProgramOpen()
        InChannel(Sub(form, peer, nickname, channelName)
            ' Answering Cancel to the closing prompt must keep the main form open and still
            ' connected, as its server title shows.
            OnMessageBox(DialogResult.Cancel, Sub(text) Return)
            form.Close()
            Assert.True(form.Visible)
            Assert.Equal(Server & " - SF Chat", form.Text)
            ChatWindow(form, channelName).Close()
            ' After the channel window closes, the peer must have received a line prefixed with
            ' the nickname and a QUIT whose reason is the program title.
            Assert.True(WaitFor(Function() peer.Has(":" & nickname & "!") AndAlso peer.Has(" QUIT :""SF Chat""")))
            Assert.Equal("SF Chat", form.Text)
            Assert.Empty(ChatWindows(form))
        End Sub)
    End Sub
End Class
