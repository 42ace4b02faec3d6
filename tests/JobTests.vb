Imports System.IO
Imports System.Reflection

''' <summary>
''' One test for each job in JOBS.md, through the program's own windows against ngircd.
''' </summary>
Public Class JobTests

    <Fact()>
    Public Sub Job01_StartShowsTheMainWindowAndReadsTheSettings()
        ' The values are saved before MainForm is created, so the assertions show what the form
        ' reads on construction.
        Settings.Reset()
        Settings.MainWindowRestoreAppearance = True
        Settings.MainWindowClientSize = New Size(800, 600)
        Settings.MainWindowRightSplitterLocation = 180
        Settings.MainWindowTopSplitterPosition = 120
        Settings.MainWindowNicknamesSplitterLocation = 200
        Settings.Save()
        Dim form As New MainForm()
        form.Show()
        Try
            Assert.Equal("SF Chat", form.Text)
            Assert.Equal(5, form.MenuStrip1.Items.Count)
            Assert.NotNull(form.Icon)
            Assert.NotNull(form.CSearchUp.Image)
            ' After the start, UpgradeSettings is False. The reset gives LogFont its 8-point
            ' default.
            Assert.False(Settings.UpgradeSettings)
            Assert.Equal(8.0F, Settings.LogFont.Size)
            Assert.Equal(New Size(800, 600), form.ClientSize)
            ' The three splitter values are put into one string so that a failure shows all of
            ' them. Expected: 180, 120, 200.
            Assert.Equal("180 120 200", form.CRightSplitter.SplitPosition & " " & form.CSplitterTopic.SplitPosition & " " & form.CNicksAutoTextSplitterPanel.SplitterDistance)
            Assert.NotNull(form.CAutoTextControl.AutoTextList)
            Assert.False(form.CTopicControl.Enabled)
        Finally
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub Job02_ConnectThroughTheDialog()
        Dim form As MainForm = StartMainForm()
        Dim nickname As String = Unique("n")
        Dim channelName As String = Unique("#c")
        Dim okAtFirst As Boolean = True
        Try
            Using peer As New Peer(Unique("p"), channelName)
                ' The handler is registered before the menu click because ShowDialog blocks. The
                ' timer in OnDialog reaches the dialog while it waits, fills it and clicks OK.
                OnDialog(Of ConnectionDialog)(Sub(dialog)
                                                  ' COK.Enabled is read before any field is filled, so
                                                  ' okAtFirst records whether OK starts disabled.
                                                  okAtFirst = dialog.COK.Enabled
                                                  dialog.CNickname.Text = nickname
                                                  dialog.CChannelName.Text = channelName
                                                  dialog.CServer.Text = Server
                                                  dialog.CPort.Value = Port
                                                  dialog.COK.PerformClick()
                                              End Sub)
                form.ConnectToolStripMenuItem.PerformClick()
                Assert.False(okAtFirst)
                ' Reload reads the stored settings, which shows that the values from the dialog
                ' were saved, not only kept in memory.
                Settings.Reload()
                Assert.Equal(nickname, Settings.Nickname)
                Assert.Equal(Port, Settings.Port)
                ' The peer sees the new user's JOIN to the channel under the nickname typed into
                ' the dialog.
                Assert.True(WaitFor(Function() peer.Has(":" & nickname & "!") AndAlso peer.Has(" JOIN :" & channelName)))
                ' While connected, the title is "server - SF Chat".
                Assert.Equal(Server & " - SF Chat", form.Text)
                Dim main As ChatWindow = ChatWindow(form, channelName)
                Assert.True(WaitFor(Function() main.CLog.Text.Contains("Welcome to the Internet Relay Network")))
                Assert.True(form.CTopicControl.Enabled)
            End Using
        Finally
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub Job03_AutoConnectIsSavedAndConnectsAtTheNextStart()
        Dim form As MainForm = StartMainForm()
        ' The menu click toggles AutoConnect. The connection values are then set in memory.
        form.AutoConnectToolStripMenuItem.PerformClick()
        Assert.True(form.AutoConnectToolStripMenuItem.Checked)
        Dim nickname As String = Unique("n")
        Settings.Nickname = nickname
        Settings.ChannelName = Unique("#c")
        Settings.ServerName = Server
        Settings.Port = Port
        CloseMainForm(form)
        Settings.Reload()
        Assert.True(Settings.AutoConnect)
        form = New MainForm()
        form.Show()
        Try
            Assert.True(WaitFor(Function() form.CNicknames.Items.Contains(nickname)))
        Finally
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub Job04_ChannelTrafficIsShown()
        InChannel(Sub(form, peer, nickname, channelName)
            Dim log As RichTextBox = ChatWindow(form, channelName).CLog
            ' The peer joined first and is already in the channel's nickname list.
            Assert.Contains(peer.Nickname, form.CNicknames.Items.Cast(Of String)())
            peer.Client.Send("PRIVMSG " & channelName & " :hello all")
            peer.Client.Send("PRIVMSG " & channelName & " :" & ChrW(1) & "ACTION waves" & ChrW(1))
            ' The peer created the new channel, so the server lets it give the main window's user
            ' operator rights.
            peer.Client.Send("MODE " & channelName & " +o " & nickname)
            Using other As New Peer(Unique("q"), channelName)
                Assert.True(WaitFor(Function() form.CNicknames.Items.Contains(other.Nickname)))
                other.Client.Send("NICK " & other.Nickname & "r")
                Assert.True(WaitFor(Function() form.CNicknames.Items.Contains(other.Nickname & "r")))
                other.Client.Send("PART " & channelName & " :bye")
                ' The list follows the second peer through its join, rename and part.
                Assert.True(WaitFor(Function() Not form.CNicknames.Items.Contains(other.Nickname & "r")))
                Assert.Contains(other.Nickname & " kommt in den Chat.", log.Text)
                Assert.Contains(other.Nickname & " heißt jetzt " & other.Nickname & "r.", log.Text)
                ' A PART with a reason shows the reason in parentheses.
                Assert.Contains(other.Nickname & "r verlässt den Chat (bye).", log.Text)
            End Using
            Assert.Contains(peer.Nickname & ": hello all", log.Text)
            Assert.Contains(peer.Nickname & " waves", log.Text)
            Assert.Contains(peer.Nickname & " erteilt " & nickname & " Operatorrechte.", log.Text)
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job05_SendMessagesActionsNoticesAndCommands()
        InChannel(Sub(form, peer, nickname, channelName)
            Dim window As ChatWindow = ChatWindow(form, channelName)
            ' Fills the message box and clicks Send, as the user would.
            Dim send As Action(Of String) = Sub(text)
                                                window.CMessage.Text = text
                                                window.CSend.PerformClick()
                                            End Sub
            send("hello peer")
            Assert.True(WaitFor(Function() peer.Has("PRIVMSG " & channelName & " :hello peer")))
            Assert.Contains(nickname & ": hello peer", window.CLog.Text)
            send("/me waves")
            Assert.True(WaitFor(Function() peer.Has(":" & ChrW(1) & "ACTION waves" & ChrW(1))))
            send("/notice " & peer.Nickname & " psst")
            Assert.True(WaitFor(Function() peer.Has("NOTICE " & peer.Nickname & " :psst")))
            send("/privmsg " & peer.Nickname & " :raw line")
            Assert.True(WaitFor(Function() peer.Has("PRIVMSG " & peer.Nickname & " :raw line")))
            ' 120 "word"s joined by spaces make 599 characters, too long for one line. The peer
            ' gets exactly two PRIVMSG lines containing ":word word".
            send(String.Join(" ", Enumerable.Repeat("word", 120)))
            Assert.True(WaitFor(Function() peer.Lines.Where(Function(line) line.Contains(":word word")).Count() = 2))
            Dim question As String = Nothing
            ' The answer is prepared before sending because the message box blocks. Four lines
            ' make the window ask first.
            OnMessageBox(DialogResult.Cancel, Sub(text) question = text)
            send("one" & vbCrLf & "two" & vbCrLf & "three" & vbCrLf & "four")
            Assert.Equal("Sollen diese 4 Zeilen tatsächlich gesendet werden?", question)
            ' After Cancel, the pause shows that nothing reaches the peer, and the text stays in
            ' the message box.
            Pump(300)
            Assert.False(peer.Has(":one"))
            Assert.Contains("four", window.CMessage.Text)
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job06_PrivateChatOpensFollowsAndIsReused()
        InChannel(Sub(form, peer, nickname, channelName)
            peer.Client.Send("PRIVMSG " & nickname & " :private hi")
            ' A private message opens a window titled with the sender's nickname.
            Assert.True(WaitFor(Function() ChatWindow(form, peer.Nickname) IsNot Nothing))
            Dim privateWindow As ChatWindow = ChatWindow(form, peer.Nickname)
            Assert.True(WaitFor(Function() privateWindow.CLog.Text.Contains("private hi")))
            form.CNicknames.SelectedItem = peer.Nickname
            ' Calling the protected OnDoubleClick through reflection acts like a double-click on
            ' the selected nickname. No third window opens; the existing private window is
            ' activated instead.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.CNicknames, New Object() {EventArgs.Empty})
            Assert.Equal(2, ChatWindows(form).Count)
            Assert.Same(privateWindow, form.ActiveMdiChild)
            privateWindow.CMessage.Text = "answer"
            privateWindow.CSend.PerformClick()
            Assert.True(WaitFor(Function() peer.Has("PRIVMSG " & peer.Nickname & " :answer")))
            peer.Client.Send("NICK " & peer.Nickname & "z")
            Assert.True(WaitFor(Function() privateWindow.Text = peer.Nickname & "z"))
            peer.Client.Send("PRIVMSG " & nickname & " :renamed")
            Assert.True(WaitFor(Function() privateWindow.CLog.Text.Contains("renamed")))
            Assert.Equal(2, ChatWindows(form).Count)
            ' Another user takes the name of the partner who left, while both windows are open.
            Using other As New Peer(Unique("q"), channelName)
                other.Client.Send("PRIVMSG " & nickname & " :other hi")
                Assert.True(WaitFor(Function() ChatWindow(form, other.Nickname) IsNot Nothing))
                Dim otherWindow As ChatWindow = ChatWindow(form, other.Nickname)
                ' After the first peer quits, the other user takes the same name. The other's
                ' window follows the rename, and its next message arrives in that window.
                peer.Client.Send("QUIT")
                Assert.True(WaitFor(Function() Not form.CNicknames.Items.Contains(peer.Nickname & "z")))
                other.Client.Send("NICK " & peer.Nickname & "z")
                Assert.True(WaitFor(Function() otherWindow.Text = peer.Nickname & "z"))
                other.Client.Send("PRIVMSG " & nickname & " :same name")
                Assert.True(WaitFor(Function() otherWindow.CLog.Text.Contains("same name")))
            End Using
            ' A private window whose sender is the own nickname sends to its recipient.
            Dim line As New FakeLineClient()
            Using window As New ChatWindow()
                window.IrcClient = New IrcClient(line, "#chan", "me")
                window.SenderName = "me"
                window.RecipientName = "anna"
                window.Show()
                window.CMessage.Text = "to anna"
                window.CSend.PerformClick()
            End Using
            ' The window is disposed by now. Exactly one line was recorded, addressed to the
            ' recipient rather than the channel.
            Assert.Equal("PRIVMSG anna :to anna", line.Sent.Single())
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job07_TopicIsShownAndSetByTheUser()
        Dim channelName As String = Unique("#c")
        Using peer As New Peer(Unique("p"), channelName)
            ' The topic and -t are set before the main window joins, so the topic arrives with the
            ' join. With -t, a user without operator rights may set it.
            peer.Client.Send("TOPIC " & channelName & " :first topic")
            peer.Client.Send("MODE " & channelName & " -t")
            Dim form As MainForm = StartMainForm(Unique("n"), channelName)
            Try
                Assert.True(WaitFor(Function() form.CTopicControl.Topic = "first topic"))
                form.CTopicControl.CTopic.Text = "user topic"
                ' Typing and clicking the button must reach the server as a TOPIC line for the
                ' channel.
                form.CTopicControl.CSetTopic.PerformClick()
                Assert.True(WaitFor(Function() peer.Has("TOPIC " & channelName & " :user topic")))
            Finally
                CloseMainForm(form)
            End Try
        End Using
    End Sub

    <Fact()>
    Public Sub Job08_NicknameCompletion()
        InChannel(Sub(form, peer, nickname, channelName)
            Dim window As ChatWindow = ChatWindow(form, channelName)
            window.CMessage.Text = "hi xyz"
            ' The button is enabled only when the last word can be completed. "xyz" matches no
            ' one.
            Assert.False(window.CCompleteNickname.Enabled)
            ' The own nickname starts with "n" and the peer's with "p", so the peer's first three
            ' characters match only the peer.
            window.CMessage.Text = "hi " & peer.Nickname.Substring(0, 3)
            Assert.True(window.CCompleteNickname.Enabled)
            window.CCompleteNickname.PerformClick()
            Assert.Equal("hi " & peer.Nickname, window.CMessage.Text)
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job09_AutoTextIsAddedEditedDeletedAndSent()
        InChannel(Sub(form, peer, nickname, channelName)
            Dim autoText As AutoTextControl = form.CAutoTextControl
            Dim window As ChatWindow = ChatWindow(form, channelName)
            OnDialog(Of AutoTextEditor)(Sub(editor)
                                            editor.CText.Text = "Hallo "
                                            ' CAppendLastJoin adds the placeholder "{LastJoin}" to
                                            ' the text. Clicking OK saves the entry at once, as
                                            ' the Reload shows.
                                            editor.CAppendLastJoin.PerformClick()
                                            editor.COK.PerformClick()
                                        End Sub)
            autoText.CAdd.PerformClick()
            Settings.Reload()
            Assert.Equal(New String() {"Hallo {LastJoin}"}, Settings.AutoText.Cast(Of String)())
            Using other As New Peer(Unique("q"), channelName)
                Assert.True(WaitFor(Function() form.CNicknames.Items.Contains(other.Nickname)))
                autoText.CAutoTextList.SelectedIndex = 0
                autoText.CAppend.PerformClick()
                ' Appending replaces the placeholder with the nickname that joined last, here the
                ' second peer.
                Assert.Equal("Hallo " & other.Nickname, window.CMessage.Text)
                window.CMessage.Text = String.Empty
                autoText.CSend.PerformClick()
                ' CSend sends the selected entry, expanded, even though the message box is empty.
                Assert.True(WaitFor(Function() peer.Has("PRIVMSG " & channelName & " :Hallo " & other.Nickname)))
            End Using
            OnDialog(Of AutoTextEditor)(Sub(editor)
                                            editor.CText.Text = "Tschüss"
                                            editor.COK.PerformClick()
                                        End Sub)
            autoText.CEdit.PerformClick()
            ' Editing replaces the entry. It is checked on the settings in memory, without Reload.
            Assert.Equal(New String() {"Tschüss"}, Settings.AutoText.Cast(Of String)())
            autoText.CAutoTextList.SelectedIndex = 0
            ' Deleting asks first, and the prepared OK answer lets it go ahead.
            OnMessageBox(DialogResult.OK, Sub(text) Return)
            autoText.CDelete.PerformClick()
            Assert.Empty(Settings.AutoText)
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job10_SearchSelectsTheMatch()
        Dim channelName As String = Unique("#c")
        Dim form As MainForm = StartMainForm(Unique("n"), channelName)
        Try
            Dim log As RichTextBox = ChatWindow(form, channelName).CLog
            Assert.True(WaitFor(Function() log.Text.Contains("Relay Network")))
            form.CSearchText.Text = "Relay"
            ' The search buttons become enabled once there is search text.
            Assert.True(form.CSearchUp.Enabled)
            form.CSearchUp.PerformClick()
            ' Searching up selects the match in the log.
            Assert.Equal("Relay", log.SelectedText)
            Dim found As Integer = log.SelectionStart
            form.CSearchText.Text = "not in the log"
            form.CSearchDown.PerformClick()
            ' A failed search leaves the earlier selection where it was.
            Assert.Equal(found, log.SelectionStart)
        Finally
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub Job11_SelectAllAndCopy()
        Dim channelName As String = Unique("#c")
        Dim form As MainForm = StartMainForm(Unique("n"), channelName)
        Try
            Dim log As RichTextBox = ChatWindow(form, channelName).CLog
            ' Copy is disabled while nothing is selected.
            Assert.False(form.CopyToolStripMenuItem.Enabled)
            ' The menu is opened before checking, so the Enabled states are the ones shown to the
            ' user.
            form.EditToolStripMenuItem.ShowDropDown()
            Assert.True(form.SelectAllToolStripMenuItem.Enabled)
            form.SelectAllToolStripMenuItem.PerformClick()
            Assert.Equal(log.Text, log.SelectedText)
            Assert.True(form.CopyToolStripMenuItem.Enabled)
            form.CopyToolStripMenuItem.PerformClick()
            ' Copy puts the selection on the clipboard.
            Assert.Equal(log.SelectedText, Clipboard.GetText())
        Finally
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub Job12_SoundOptionFontAndColour()
        InChannel(Sub(form, peer, nickname, channelName)
            form.SoundOnOwnNickToolStripMenuItem.PerformClick()
            Assert.True(Settings.SoundOnOwnNickname)
            ' The message uses the nickname in upper case. The test only checks that the line
            ' appears in the log.
            peer.Client.Send("PRIVMSG " & channelName & " :hi " & nickname.ToUpper())
            Dim window As ChatWindow = ChatWindow(form, channelName)
            Assert.True(WaitFor(Function() window.CLog.Text.Contains("hi " & nickname.ToUpper())))
            ' The form whose type is named "DialogForm" is taken as the font dialog's window. The
            ' handler sets the font and colour on CFontDialog and closes it with OK.
            OnDialog(Of Form)(Sub(dialog)
                                  form.CFontDialog.Font = New Font("Arial", 12)
                                  form.CFontDialog.Color = Color.Blue
                                  dialog.DialogResult = DialogResult.OK
                              End Sub, "DialogForm")
            form.FontToolStripMenuItem.PerformClick()
            ' The new font and colour reach the open window and are saved to the settings.
            Assert.Equal(12.0F, window.LogFont.Size)
            Assert.Equal(Color.Blue.ToArgb(), window.LogFontColor.ToArgb())
            Settings.Reload()
            Assert.Equal(12.0F, Settings.LogFont.Size)
            Assert.Equal(Color.Blue.ToArgb(), Settings.LogFontColor.ToArgb())
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job13_ArrangeWindowsAndTheWindowStrip()
        InChannel(Sub(form, peer, nickname, channelName)
            ' A private message adds a second chat window.
            peer.Client.Send("PRIVMSG " & nickname & " :private")
            Assert.True(WaitFor(Function() ChatWindows(form).Count = 2))
            Dim strip As ToolStrip = form.CMdiManagerToolStrip
            ' The strip has one button per chat window, with the window's title as its text. The
            ' order is not checked.
            Assert.Equal(New String() {channelName, peer.Nickname}.OrderBy(Function(text) text), strip.Items.Cast(Of ToolStripItem)().Select(Function(item) item.Text).OrderBy(Function(text) text))
            ' The items are copied to a list first, so the loop does not depend on the strip's
            ' items staying the same while the clicks activate windows.
            For Each item As ToolStripItem In strip.Items.Cast(Of ToolStripItem)().ToList()
                item.PerformClick()
                Assert.Equal(item.Text, form.ActiveMdiChild.Text)
            Next
            form.WindowToolStripMenuItem.ShowDropDown()
            ' The Window menu lists the chat windows, and its last item names the private window.
            Assert.Contains(peer.Nickname, form.WindowToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem)().Select(Function(item) item.Text).Last())
            form.WindowToolStripMenuItem.HideDropDown()
            form.TileVerticalToolStripMenuItem.PerformClick()
            Dim windows As List(Of ChatWindow) = ChatWindows(form)
            ' Tiling vertically puts the windows side by side: same Top, different Left. Tiling
            ' horizontally stacks them the other way.
            Assert.Equal(windows(0).Top, windows(1).Top)
            Assert.NotEqual(windows(0).Left, windows(1).Left)
            form.TileHorizontalToolStripMenuItem.PerformClick()
            Assert.Equal(windows(0).Left, windows(1).Left)
            Assert.NotEqual(windows(0).Top, windows(1).Top)
            ChatWindow(form, peer.Nickname).Close()
            ' Closing the private window leaves one button on the strip.
            Assert.True(WaitFor(Function() strip.Items.Count = 1))
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job14_ProtocolLogShowsEveryLine()
        Dim nickname As String = Unique("n")
        Dim form As MainForm = StartMainForm(nickname)
        Try
            ' The menu opens the protocol log as an MDI child and checks the menu item.
            form.LoggingToolStripMenuItem.PerformClick()
            Dim log As LineLogWindow = form.MdiChildren.OfType(Of LineLogWindow)().Single()
            Assert.True(log.Visible)
            Assert.True(form.LoggingToolStripMenuItem.Checked)
            Dim lines As List(Of String) = log.CListBox.Items.Cast(Of String)().ToList()
            ' Each line starts with the time as hh:mm:ss. "<" marks a sent line and ">" a received
            ' one.
            Assert.Contains(lines, Function(line) Text.RegularExpressions.Regex.IsMatch(line, "^\d\d:\d\d:\d\d < NICK " & nickname & "$"))
            Assert.Contains(lines, Function(line) Text.RegularExpressions.Regex.IsMatch(line, "^\d\d:\d\d:\d\d > :127\.0\.0\.1 001 " & nickname & " :"))
        Finally
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub Job15_DisconnectSendsQuitAndClosesTheChatWindows()
        InChannel(Sub(form, peer, nickname, channelName)
            form.DisconnectToolStripMenuItem.PerformClick()
            ' Disconnecting sends QUIT with the reason "SF Chat" in quotes. On failure, the peer's
            ' lines are shown.
            Assert.True(WaitFor(Function() peer.Has(":" & nickname & "!") AndAlso peer.Has(" QUIT :""SF Chat""")), String.Join(vbLf, peer.Lines))
            ' After disconnecting, the chat windows are closed and the title loses the server
            ' name.
            Assert.Empty(ChatWindows(form))
            Assert.Equal("SF Chat", form.Text)
        End Sub)
    End Sub

    <Fact()>
    Public Sub Job16_ClosingAsksFirstSavesAndDisconnects()
        Dim channelName As String = Unique("#c")
        Using peer As New Peer(Unique("p"), channelName)
            Dim nickname As String = Unique("n")
            Dim form As MainForm = StartMainForm(nickname, channelName)
            Dim question As String = Nothing
            ' The answer is prepared before the click because the question blocks. With OK, the
            ' window closes and disconnects.
            OnMessageBox(DialogResult.OK, Sub(text) question = text)
            form.CloseToolStripMenuItem.PerformClick()
            Assert.Equal("Soll die Verbindung geschlossen werden?", question)
            Assert.True(form.IsDisposed OrElse Not form.Visible)
            Assert.True(WaitFor(Function() peer.Has(" QUIT :""SF Chat""")))
            Settings.Reload()
            ' Closing saves the window's appearance, including a positive splitter position.
            Assert.True(Settings.MainWindowRestoreAppearance)
            Assert.True(Settings.MainWindowNicknamesSplitterLocation > 0)
        End Using
    End Sub

    <Fact()>
    Public Sub Job17_InfoDialogShowsNameAndVersion()
        Dim form As MainForm = StartMainForm()
        Dim shown As String = Nothing
        Dim fits As Boolean
        Try
            ' The dialog is read and closed from the timer while ShowDialog waits.
            OnDialog(Of DranoFen.WinForms.StandardForms.InfoDialog)(Sub(dialog)
                                                                         Dim label As Label = dialog.Controls.OfType(Of Label)().Single()
                                                                         shown = label.Text
                                                                         ' The label fits when its preferred height at its
                                                                         ' current width is no greater than its height, so
                                                                         ' both lines show in full.
                                                                         fits = label.GetPreferredSize(New Size(label.Width, 0)).Height <= label.Height
                                                                         dialog.Close()
                                                                     End Sub)
            form.InfoToolStripMenuItem.PerformClick()
            ' The dialog shows the program's name and version on two lines.
            Assert.Equal("MilaTra" & Environment.NewLine & "Version 1.0.0", shown)
            Assert.True(fits, "the version is cut off")
        Finally
            CloseMainForm(form)
        End Try
    End Sub

    <Fact()>
    Public Sub Job18_WebLinksGoToTheShell()
        ' Mono's shell start runs a file of the link's name in the current folder, so the script
        ' of that name sees each link that reaches Process.Start.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Unique("links"))
        Dim started As String = Path.Combine(folder, "started")
        ' Six links are clicked, each with a different scheme.
        Dim links() As String = {"file:///etc/passwd", "http://example.org/a", "https://example.org/b", "ftp://example.org/c", "mailto:a@example.org", "gopher://example.org/d"}
        For Each link As String In links
            Dim script As String = Path.Combine(folder, link.Replace("///", "/").Replace("//", "/"))
            Directory.CreateDirectory(Path.GetDirectoryName(script))
            ' Each script appends its own link to the file "started", which shows which links
            ' reached the shell.
            File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo " & link & " >> " & started & vbLf)
        Next
        ' The scripts must be executable for the shell start to run them.
        Process.Start("chmod", "-R +x " & folder).WaitForExit()
        Dim previousFolder As String = Environment.CurrentDirectory
        ' The shell start looks in the current folder, so it is changed for the test and restored
        ' in Finally.
        Environment.CurrentDirectory = folder
        Try
            Using window As New ChatWindow()
                For Each link As String In links
                    ' Calling the protected OnLinkClicked through reflection raises LinkClicked as
                    ' a click in the log would.
                    GetType(RichTextBox).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window.CLog, New Object() {New LinkClickedEventArgs(link)})
                Next
                Assert.True(WaitFor(Function() File.Exists(started) AndAlso File.ReadAllLines(started).Length = 4))
                Pump(300)
                ' Skip(1).Take(4) are the http, https, ftp and mailto links. Only these four are
                ' started; the file and gopher links are not. The pause first shows that no
                ' further link arrives late.
                Assert.Equal(links.Skip(1).Take(4).OrderBy(Function(link) link), File.ReadAllLines(started).OrderBy(Function(link) link))
            End Using
        Finally
            Environment.CurrentDirectory = previousFolder
        End Try
    End Sub

    <Fact()>
    Public Sub Job19_ChatEncodings()
        ' In ISO-8859-15 the euro sign is a single byte.
        Assert.Equal(New Byte() {&HA4}, ChatEncodingHelper.GetEncoding(ChatEncoding.Iso885915).GetBytes("€"))
        Dim utf8 As Encoding = ChatEncodingHelper.GetEncoding(ChatEncoding.Utf8)
        ' As the expected string shows, the helper's UTF-8 encoding reads the two-byte sequences
        ' as letters and turns the last lone byte into a letter rather than a replacement
        ' character.
        Assert.Equal("Grüße ä", utf8.GetString(New Byte() {&H47, &H72, &HC3, &HBC, &HC3, &H9F, &H65, &H20, &HE4}))
        Assert.Equal("plain text", ChatEncodingHelper.ConvertText("plain text"))
        ' UTF-8 bytes read as ISO-8859-15 give garbled text. ConvertText turns it back into the
        ' original, keeping the LF.
        Dim misread As String = ChatEncodingHelper.GetEncoding(ChatEncoding.Iso885915).GetString(Encoding.UTF8.GetBytes("Kä Öl ü ß"))
        Assert.Equal("Kä Öl ü ß" & vbLf, ChatEncodingHelper.ConvertText(misread & vbLf))
        ' Text that already contains a replacement character is left as it is.
        Assert.Equal("K" & ChrW(&HFFFD) & vbLf, ChatEncodingHelper.ConvertText("K" & ChrW(&HFFFD) & vbLf))
    End Sub
End Class
