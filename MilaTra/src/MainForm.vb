' Runs the chat program's MDI main window. It opens a TCP text-line connection, wraps it in an IRC
' client for one channel and sends each received line to a chat child window. Lines go either to
' the main channel window or to a private window. Private windows are kept in a dictionary keyed
' "name<Tab>name", created on first use and rekeyed when a nickname changes. Connect calls
' Disconnect first, and Disconnect closes windows, the IRC client, the log window and the line
' client in that order, with a flag that stops re-entry from child-close events; settings drive
' auto-connect, fonts, layout and auto-text and are saved on closing.
Imports System.Text
Imports DranoFen.MilaTra.Client
Imports DranoFen.Utilities.ArrayConverters
Imports DranoFen.WinForms.StandardForms

Public Class MainForm
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whatever client is assigned;
    ''' setting it to Nothing in Disconnect detaches them, so no IRC events are handled after
    ''' disconnecting.
    ''' </summary>
    Private WithEvents myIrcClient As IIrcClient
    ''' <summary>
    ''' Channel window opened by AutoConnect; lines with no private partner go here, and closing it
    ''' ends the whole session through MdiChildClosedHandler.
    ''' </summary>
    Private myMainChatWindow As ChatWindow
    ''' <summary>
    ''' Private chat windows keyed by two nicknames joined with a Tab; a pair may be stored in
    ''' either order, so every lookup and removal tries both orders.
    ''' </summary>
    Private myTargetedChatWindows As New Dictionary(Of String, ChatWindow)
    Private WithEvents myLineLog As LineLogWindow
    ''' <summary>
    ''' True while Disconnect runs; Disconnect returns early and EnsureChatWindow returns Nothing
    ''' while it is set, so children closing during teardown neither recurse nor reopen windows.
    ''' </summary>
    Private isDisconnecting As Boolean
    ''' <summary>
    ''' Line transport created by Connect and handed to both the IRC client and the log window.
    ''' </summary>
    Private myTextLineClient As ITextLineClient

#Region " Helpers "

    ''' <summary>
    ''' Filters the MDI children down to chat windows, skipping the log window and any other child
    ''' type.
    ''' </summary>
    Private Function GetChatWindows() As List(Of ChatWindow)
        Dim aChatWindows As New List(Of ChatWindow)
        For Each aMdiChild As Form In Me.MdiChildren
            If TypeOf aMdiChild Is ChatWindow Then
                aChatWindows.Add(CType(aMdiChild, ChatWindow))
            End If
        Next
        Return aChatWindows
    End Function

    <Diagnostics.CodeAnalysis.SuppressMessage( _
        "Microsoft.Design", _
        "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Private Sub Disconnect()
        ' Re-entry happens when closing the children below raises MdiChildClosedHandler, which can
        ' call Disconnect again.
        If isDisconnecting Then
            Return
        End If

        isDisconnecting = True
        ' With no client nothing is torn down, so calling this while not connected only toggles
        ' the flag.
        If Not myIrcClient Is Nothing Then
            Try
                Try
                    'Fenster schließen
                    myMainChatWindow = Nothing
                    CNicknames.DataSource = Nothing
                    CNicknames.Enabled = False
                    CTopicControl.Topic = String.Empty
                    CTopicControl.Enabled = False
                    ' Emptied first so the key removals triggered by each closing child find
                    ' nothing to do.
                    myTargetedChatWindows.Clear()
                    For Each aMdiChild As Form In Me.MdiChildren
                        ' Each Close raises FormClosed: chat windows run MdiChildClosedHandler,
                        ' and the log window runs myLineLog_FormClosed, which sets myLineLog to
                        ' Nothing.
                        aMdiChild.Close()
                    Next
                Finally
                    'IRC Client abmelden 
                    Try
                        ' Runs even if closing windows threw; the inner Finally then clears every
                        ' reference even if Close throws, and any exception ends up in the outer
                        ' Catch and is shown to the user.
                        myIrcClient.Close("SF Chat")
                    Finally
                        ' The log window may already be Nothing here, because its own close
                        ' handler ran during the loop above.
                        If Not myLineLog Is Nothing Then
                            myLineLog.Client = Nothing
                            myLineLog = Nothing
                        End If
                        myIrcClient = Nothing
                        myTextLineClient = Nothing
                        Text = "SF Chat"
                    End Try
                End Try
            Catch ex As Exception
                MessageBox.Show(Me, "Fehler beim Trennen: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Reset after the Catch, so a failed teardown still lets the next Disconnect run.
        isDisconnecting = False
    End Sub

    ''' <summary>
    ''' Creates the log child only once and always hands it the current line client; at load that
    ''' client is Nothing until Connect calls this again.
    ''' </summary>
    Private Sub EnsureLog()
        If myLineLog Is Nothing Then
            myLineLog = New LineLogWindow()
            myLineLog.MdiParent = Me
        End If
        myLineLog.Client = myTextLineClient
    End Sub

    <Diagnostics.CodeAnalysis.SuppressMessage( _
        "Microsoft.Reliability", _
        "CA2000:Dispose objects before losing scope")> _
    <Diagnostics.CodeAnalysis.SuppressMessage( _
        "Microsoft.Design", _
        "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Private Sub Connect(ByVal server As String, ByVal channelName As String, ByVal nickname As String, ByVal port As Integer, ByVal encoding As Encoding)
        ' Drops any earlier connection and its windows before building a new one.
        Disconnect()

        Cursor = Cursors.WaitCursor
        Try
            myTextLineClient = New TcpTextLineClient(server, port, encoding)

            Try
                EnsureLog()

                myIrcClient = New IrcClient(myTextLineClient, channelName, nickname)

                myIrcClient.RegisterWithServer()

                Me.Text = server & " - SF Chat"
                CTopicControl.Enabled = True
                CSearchText.Text = nickname
                EnableDisableSearching()
            Catch
                ' Disposes the new transport when a later step fails, then rethrows to the outer
                ' handler, which reports the error.
                CType(myTextLineClient, TcpTextLineClient).Dispose()
                Throw
            End Try
        Catch ex As Exception
            ' Reset before the message box so the dialog does not show the wait cursor; Finally
            ' resets it again on success.
            Cursor = Cursors.Default
            ' Clears a half-built IRC client if construction got that far; otherwise it only
            ' resets the flag.
            Disconnect()
            MessageBox.Show(Me, "Fehler beim Verbinden: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Connects only when the stored settings look usable: non-empty nickname, channel and server
    ''' and a port from 1 to 65535. A port of 0 or 70000 skips silently. The channel window is
    ''' opened only if Connect left a client, and it is named after the client's ChannelName.
    ''' </summary>
    Private Sub AutoConnect()
        If My.Settings.Nickname.Length > 0 AndAlso _
           My.Settings.ChannelName.Length > 0 AndAlso _
           My.Settings.ServerName.Length > 0 AndAlso _
           My.Settings.Port > 0 AndAlso _
           My.Settings.Port < 65536 Then
            Connect(My.Settings.ServerName, My.Settings.ChannelName, My.Settings.Nickname, My.Settings.Port, ChatEncodingHelper.GetEncoding(My.Settings.ChatEncoding))
            If Not myIrcClient Is Nothing Then
                myMainChatWindow = OpenChatWindow(String.Empty, myIrcClient.ChannelName)
                Me.LayoutMdi(MdiLayout.TileHorizontal)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates and shows a chat child bound to the current IRC client, then reactivates the
    ''' previously active child so a newly opened private chat does not take focus. A recipient
    ''' other than the channel name marks the window private. If any setup step throws, the window
    ''' is disposed and the exception passes on.
    ''' </summary>
    Private Function OpenChatWindow(ByVal sender As String, ByVal recipient As String) As ChatWindow
        'Herausfinden, welches das aktive Fenster ist
        Dim aActiveForm As Form = ActiveMdiChild

        'Neuen Chat öffnen
        Dim aChatWindow As New ChatWindow

        Try
            aChatWindow.IrcClient = myIrcClient
            aChatWindow.SenderName = sender
            aChatWindow.RecipientName = recipient
            aChatWindow.LogFont = My.Settings.LogFont
            aChatWindow.LogFontColor = My.Settings.LogFontColor
            aChatWindow.MdiParent = Me
            aChatWindow.IsPrivateChat = recipient <> myIrcClient.ChannelName
            aChatWindow.Show()

            If Not aActiveForm Is Nothing Then
                ActivateMdiChild(aActiveForm)
            End If

            ' These handlers are removed again in MdiChildClosedHandler.
            AddHandler aChatWindow.FormClosed, AddressOf MdiChildClosedHandler
            AddHandler aChatWindow.CanCopyChanged, AddressOf MdiChildCanCopyChangedHandler

            'Den ToolStrip aktualisieren
            CMdiManagerToolStrip.RefreshItems()
            CSearchPanel.Enabled = True
            EnableDisableSearching()

            Return aChatWindow
        Catch
            aChatWindow.Dispose()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Picks the window for a line from sender to recipient, returning Nothing while Disconnect
    ''' runs.
    ''' </summary>
    Private Function EnsureChatWindow(ByVal senderName As String, ByVal recipientName As String) As ChatWindow
        If isDisconnecting Then
            Return Nothing
        End If

        Dim aChatWindow As ChatWindow
        Dim aKey As String = senderName & vbTab & recipientName

        ' These Or and And operators evaluate every operand, and And binds tighter than Or, so the
        ' last clause means both names equal the own nickname. Any match yields myMainChatWindow,
        ' which is Nothing until AutoConnect opens it.
        If senderName.Length = 0 Or _
           recipientName.Length = 0 Or _
           recipientName = myIrcClient.ChannelName Or _
           recipientName = myIrcClient.HostName Or _
           senderName = myIrcClient.HostName Or _
           senderName = myIrcClient.Nickname And recipientName = myIrcClient.Nickname Then
            aChatWindow = myMainChatWindow
        ElseIf myTargetedChatWindows.ContainsKey(aKey) Then
            aChatWindow = myTargetedChatWindows.Item(aKey)
        Else
            ' Neither order found: the new window is stored under recipient<Tab>sender, so a line
            ' from bob to own nickname me creates key "me<Tab>bob".
            aKey = recipientName & vbTab & senderName
            If myTargetedChatWindows.ContainsKey(aKey) Then
                aChatWindow = myTargetedChatWindows.Item(aKey)
            Else
                aChatWindow = OpenChatWindow(senderName, recipientName)
                myTargetedChatWindows.Add(aKey, aChatWindow)
            End If
        End If

        CMdiManagerToolStrip.RefreshItems()
        Return aChatWindow
    End Function

    ''' <summary>
    ''' Removes the pair under both key orders, since EnsureChatWindow may have stored either;
    ''' missing keys are ignored.
    ''' </summary>
    Private Sub RemoveChatWindow(ByVal senderName As String, ByVal recipientName As String)
        Dim aKey As String = senderName & vbTab & recipientName
        If myTargetedChatWindows.ContainsKey(aKey) Then
            myTargetedChatWindows.Remove(aKey)
        End If
        aKey = recipientName & vbTab & senderName
        If myTargetedChatWindows.ContainsKey(aKey) Then
            myTargetedChatWindows.Remove(aKey)
        End If
    End Sub

    ''' <summary>
    ''' Passes the partner as sender and the own nickname as recipient, so a new window gets key
    ''' own&lt;Tab&gt;partner, the same key an incoming line from that partner produces.
    ''' </summary>
    Private Sub EnterPrivateChat(ByVal partnerName As String)
        Dim aChatWindow As ChatWindow
        aChatWindow = EnsureChatWindow(partnerName, myIrcClient.Nickname)
        If Not aChatWindow Is Nothing Then
            ActivateMdiChild(aChatWindow)
        End If
    End Sub

    ''' <summary>
    ''' Stores the font in settings and applies it to each open chat window, then saves at once;
    ''' windows opened later read it from settings in OpenChatWindow.
    ''' </summary>
    Private Sub SetFont(ByVal font As Font, ByVal color As Color)
        My.Settings.LogFont = font
        My.Settings.LogFontColor = color
        For Each aChatWindow As ChatWindow In GetChatWindows()
            aChatWindow.LogFont = font
            aChatWindow.LogFontColor = color
        Next
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The dialog starts from the stored font and color; Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub ChooseFont()
        CFontDialog.Font = My.Settings.LogFont
        CFontDialog.Color = My.Settings.LogFontColor
        If CFontDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            SetFont(CFontDialog.Font, CFontDialog.Color)
        End If
    End Sub

    ''' <summary>
    ''' Nothing when no child is active or when the active child is the log window.
    ''' </summary>
    Private Function GetActiveChatWindow() As ChatWindow
        Return TryCast(ActiveMdiChild, ChatWindow)
    End Function

    Private Sub CopySelection()
        Dim aChatWindow As ChatWindow = GetActiveChatWindow()
        If Not aChatWindow Is Nothing Then
            If aChatWindow.CanCopy Then
                aChatWindow.Copy()
            End If
        End If
    End Sub

    Private Sub SelectAll()
        Dim aChatWindow As ChatWindow = GetActiveChatWindow()
        If Not aChatWindow Is Nothing Then
            aChatWindow.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' SearchUp passes True and SearchDown passes False as FindText's second argument; the search
    ''' text is the box content, which Connect and NicknameChanged preset to the own nickname.
    ''' </summary>
    Private Sub SearchUp()
        Dim aChatWindow As ChatWindow = GetActiveChatWindow()
        If Not aChatWindow Is Nothing Then
            aChatWindow.FindText(CSearchText.Text, True)
        End If
    End Sub

    Private Sub SearchDown()
        Dim aChatWindow As ChatWindow = GetActiveChatWindow()
        If Not aChatWindow Is Nothing Then
            aChatWindow.FindText(CSearchText.Text, False)
        End If
    End Sub

    ''' <summary>
    ''' Search buttons are enabled only with an active chat window and non-empty search text; this
    ''' is called after either one changes.
    ''' </summary>
    Private Sub EnableDisableSearching()
        CSearchUp.Enabled = Not GetActiveChatWindow() Is Nothing AndAlso CSearchText.Text.Length > 0
        CSearchDown.Enabled = CSearchUp.Enabled
    End Sub

#End Region

#Region " Event handlers "

    ''' <summary>
    ''' Settings are upgraded first so later reads see the migrated values. The MDI toolstrip is
    ''' bound before any child opens, and the log is created before AutoConnect, so Connect's
    ''' EnsureLog reuses it. The cleared upgrade flag is stored on the next save.
    ''' </summary>
    <Diagnostics.CodeAnalysis.SuppressMessage( _
        "Microsoft.Reliability", _
        "CA2000:Dispose objects before losing scope")> _
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If My.Settings.UpgradeSettings Then
            My.Settings.Upgrade()
            My.Settings.UpgradeSettings = False
        End If

        AutoConnectToolStripMenuItem.Checked = My.Settings.AutoConnect
        SoundOnOwnNickToolStripMenuItem.Checked = My.Settings.SoundOnOwnNickname
        ' With no stored font, 8-point Arial in black is used, and SetFont saves it right away.
        If Not My.Settings.LogFont Is Nothing Then
            SetFont(My.Settings.LogFont, My.Settings.LogFontColor)
        Else
            SetFont(New Font("Arial", 8), Color.Black)
        End If

        CMdiManagerToolStrip.ManagedMdiParent = Me

        EnsureLog()

        CAutoTextControl.AutoTextList = My.Settings.AutoText

        ' Layout is restored only if an earlier close recorded it; splitter values of zero or less
        ' are ignored, keeping the designer positions.
        If My.Settings.MainWindowRestoreAppearance Then
            If My.Settings.MainWindowMaximized Then
                WindowState = FormWindowState.Maximized
            Else
                Location = My.Settings.MainWindowLocation
                ClientSize = My.Settings.MainWindowClientSize
            End If
            If My.Settings.MainWindowTopSplitterPosition > 0 Then
                CSplitterTopic.SplitPosition = My.Settings.MainWindowTopSplitterPosition
            End If
            If My.Settings.MainWindowRightSplitterLocation > 0 Then
                CRightSplitter.SplitPosition = My.Settings.MainWindowRightSplitterLocation
            End If
            If My.Settings.MainWindowNicknamesSplitterLocation > 0 Then
                CNicksAutoTextSplitterPanel.SplitterDistance = My.Settings.MainWindowNicknamesSplitterLocation
            End If
        End If

        If My.Settings.AutoConnect Then
            AutoConnect()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the user closes while joined; any other close reason, or no
    ''' client, goes ahead. Layout is recorded only when not minimized, and bounds only in Normal
    ''' state, so a maximized window keeps its last normal bounds. The values are saved in
    ''' FormClosed.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If (Not myIrcClient Is Nothing) AndAlso _
           myIrcClient.IsJoined AndAlso _
           e.CloseReason = CloseReason.UserClosing AndAlso _
           MessageBox.Show(Me, "Soll die Verbindung geschlossen werden?", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then

            e.Cancel = True
        ElseIf Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.MainWindowMaximized = Me.WindowState = FormWindowState.Maximized
            If Me.WindowState = FormWindowState.Normal Then
                My.Settings.MainWindowLocation = Me.Location
                My.Settings.MainWindowClientSize = Me.ClientSize
            End If
            My.Settings.MainWindowTopSplitterPosition = CSplitterTopic.SplitPosition
            My.Settings.MainWindowRightSplitterLocation = CRightSplitter.SplitPosition
            My.Settings.MainWindowNicknamesSplitterLocation = CNicksAutoTextSplitterPanel.SplitterDistance
            My.Settings.MainWindowRestoreAppearance = True
        End If
    End Sub

    ''' <summary>
    ''' Settings, including the layout recorded in FormClosing, are saved before Disconnect closes
    ''' the remaining children and the client.
    ''' </summary>
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        My.Settings.AutoText = CAutoTextControl.AutoTextList
        My.Settings.Save()
        Disconnect()
    End Sub

    ''' <summary>
    ''' Closing the main channel window ends the session through Disconnect. Closing a private
    ''' window only drops its dictionary entries, so a later line from that partner opens a new one.
    ''' During Disconnect the main reference is already Nothing and the dictionary empty, so only
    ''' the search panel is updated.
    ''' </summary>
    Private Sub MdiChildClosedHandler(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim aChatWindow As ChatWindow = TryCast(sender, ChatWindow)
        If Not aChatWindow Is Nothing Then
            RemoveHandler aChatWindow.FormClosed, AddressOf MdiChildClosedHandler
            RemoveHandler aChatWindow.CanCopyChanged, AddressOf MdiChildCanCopyChangedHandler
            If aChatWindow Is myMainChatWindow Then
                Disconnect()
            Else
                RemoveChatWindow(aChatWindow.SenderName, aChatWindow.RecipientName)
            End If
        End If
        CSearchPanel.Enabled = Not GetActiveChatWindow() Is Nothing
    End Sub

    ''' <summary>
    ''' Follows the active window's CanCopy, whichever child raised the event.
    ''' </summary>
    Private Sub MdiChildCanCopyChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim aChatWindow As ChatWindow = GetActiveChatWindow()
        If aChatWindow Is Nothing Then
            CopyToolStripMenuItem.Enabled = False
        Else
            CopyToolStripMenuItem.Enabled = aChatWindow.CanCopy
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking another user's nickname opens or focuses the private window with them; the
    ''' own nickname is ignored.
    ''' </summary>
    Private Sub CNicknames_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles CNicknames.DoubleClick
        If Not myIrcClient Is Nothing AndAlso _
           CNicknames.SelectedIndex >= 0 AndAlso _
           CNicknames.SelectedItem.ToString <> myIrcClient.Nickname Then
            EnterPrivateChat(CNicknames.SelectedItem.ToString)
        End If
    End Sub

    Private Sub CAutoTextControl_AppendAutoText(ByVal sender As Object, ByVal e As AutoTextEventArgs) Handles CAutoTextControl.AppendAutoText
        Dim aChatWindow As ChatWindow = GetActiveChatWindow()
        If Not aChatWindow Is Nothing Then
            aChatWindow.AppendText(e.Text)
        End If
    End Sub

    Private Sub CAutoTextControl_AppendAndSendAutoText(ByVal sender As Object, ByVal e As AutoTextEventArgs) Handles CAutoTextControl.AppendAndSendAutoText
        Dim aChatWindow As ChatWindow = GetActiveChatWindow()
        If Not aChatWindow Is Nothing Then
            aChatWindow.AppendAndSendText(e.Text)
        End If
    End Sub

    ''' <summary>
    ''' Resets the search box to the new own nickname, replacing any text the user typed.
    ''' </summary>
    Private Sub myIrcClient_NicknameChanged(ByVal sender As Object, ByVal e As EventArgs) Handles myIrcClient.NicknameChanged
        CSearchText.Text = myIrcClient.Nickname
        EnableDisableSearching()
    End Sub

    ''' <summary>
    ''' Empty lines and lines arriving after disconnect are ignored. Before the channel is joined
    ''' every line goes to the main window, and is dropped if that is still Nothing. After joining,
    ''' EnsureChatWindow picks or opens the window.
    ''' </summary>
    Private Sub myIrcClient_ReceivedTargetedLine(ByVal sender As Object, ByVal e As ReceivedTargetedLineEventArgs) Handles myIrcClient.ReceivedTargetedLine
        If (Not myIrcClient Is Nothing) AndAlso _
           (Not myTextLineClient Is Nothing) AndAlso _
           e.Text.Length > 0 Then

            'ChatWindow aussuchen
            Dim aChatWindow As ChatWindow
            If myIrcClient.IsJoined Then
                aChatWindow = EnsureChatWindow(e.SenderName, e.RecipientName)
            Else
                aChatWindow = myMainChatWindow
            End If

            'Text einfügen
            If Not aChatWindow Is Nothing Then
                If My.Settings.SoundOnOwnNickname Then
                    ' Beeps for a named sender when the text contains the own nickname, ignoring
                    ' case, and the line comes from someone else or is addressed to self. With own
                    ' nickname Foo, "hi foo" from another user beeps, while the user's own channel
                    ' message does not.
                    If e.SenderName.Length > 0 AndAlso _
                       (e.SenderName <> myIrcClient.Nickname Or _
                        e.RecipientName = myIrcClient.Nickname) AndAlso _
                       e.Text.ToLower.IndexOf(myIrcClient.Nickname.ToLower) >= 0 Then

                        Beep()
                    End If
                End If
                aChatWindow.AppendTargetedMessage(e.SenderName, e.Text, e.Style)
            End If
        End If
    End Sub

    Private Sub myIrcClient_TopicChanged(ByVal sender As Object, ByVal e As EventArgs) Handles myIrcClient.TopicChanged
        CTopicControl.Topic = myIrcClient.Topic
    End Sub

    ''' <summary>
    ''' Runs when any user's nickname changes: first moves a private window's entry from the old
    ''' name to the new one, then renames sender and recipient on each open chat window, moving any
    ''' entry still keyed by its current names.
    ''' </summary>
    Private Sub myIrcClient_OneNicknameChanged(ByVal sender As Object, ByVal e As OneNicknameChangedEventArgs) Handles myIrcClient.OneNicknameChanged
        'Hauptfenster updaten, wenn dieser Nickname dort angemeldet ist
        Dim aKey As String = e.OldNickname & vbTab & myIrcClient.Nickname
        Dim aChatWindow As ChatWindow
        ' A private window may be keyed with the partner first or with the own nickname first.
        ' Both cases are rekeyed to "new<Tab>own". A window still stored under that key, from a
        ' partner who left under the new name, loses its entry to the renamed one.
        If myTargetedChatWindows.ContainsKey(aKey) Then
            aChatWindow = myTargetedChatWindows.Item(aKey)
            RemoveChatWindow(e.OldNickname, myIrcClient.Nickname)
            myTargetedChatWindows.Item(e.NewNickname & vbTab & myIrcClient.Nickname) = aChatWindow
        End If
        aKey = myIrcClient.Nickname & vbTab & e.OldNickname
        If myTargetedChatWindows.ContainsKey(aKey) Then
            aChatWindow = myTargetedChatWindows.Item(aKey)
            RemoveChatWindow(e.OldNickname, myIrcClient.Nickname)
            myTargetedChatWindows.Item(e.NewNickname & vbTab & myIrcClient.Nickname) = aChatWindow
        End If

        'Private-Chat-Fenster updaten, wer dort drinsteckt
        For Each aChatWindow In GetChatWindows()
            ' A window whose entry was already moved above is not found under its old names here,
            ' so it is only renamed.
            If aChatWindow.SenderName = e.OldNickname Then
                aKey = aChatWindow.SenderName & vbTab & aChatWindow.RecipientName
                If myTargetedChatWindows.ContainsKey(aKey) Then
                    Dim aTempChatWindow As ChatWindow = myTargetedChatWindows.Item(aKey)
                    RemoveChatWindow(aChatWindow.SenderName, aChatWindow.RecipientName)
                    myTargetedChatWindows.Item(e.NewNickname & vbTab & aChatWindow.RecipientName) = aTempChatWindow
                End If
                aChatWindow.SenderName = e.NewNickname
            End If
            If aChatWindow.RecipientName = e.OldNickname Then
                aKey = aChatWindow.SenderName & vbTab & aChatWindow.RecipientName
                If myTargetedChatWindows.ContainsKey(aKey) Then
                    Dim aTempChatWindow As ChatWindow = myTargetedChatWindows.Item(aKey)
                    RemoveChatWindow(aChatWindow.SenderName, aChatWindow.RecipientName)
                    myTargetedChatWindows.Item(aChatWindow.SenderName & vbTab & e.NewNickname) = aTempChatWindow
                End If
                aChatWindow.RecipientName = e.NewNickname
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebinds the list to GetSortedNicknames on each change and disables it while empty.
    ''' </summary>
    Private Sub myIrcClient_NicknamesChanged(ByVal sender As Object, ByVal e As EventArgs) Handles myIrcClient.NicknamesChanged
        CNicknames.DataSource = myIrcClient.GetSortedNicknames
        CNicknames.Enabled = myIrcClient.Nicknames.Count > 0
    End Sub

    ''' <summary>
    ''' Sends the edited topic, then returns focus to the active child so typing continues there.
    ''' </summary>
    Private Sub CTopicControl_TopicChangedByUser(ByVal sender As Object, ByVal e As EventArgs) Handles CTopicControl.TopicChangedByUser
        myIrcClient.SendTopicSetByUser(CTopicControl.Topic)
        If Not ActiveMdiChild Is Nothing Then
            ActiveMdiChild.Activate()
            ActiveMdiChild.Focus()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' On OK, connects through AutoConnect, which reads server, channel, nickname, port and
    ''' encoding from settings and does nothing if any is invalid.
    ''' </summary>
    Private Sub ConnectToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ConnectToolStripMenuItem.Click
        Using aForm As New ConnectionDialog
            If aForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                AutoConnect()
            End If
        End Using
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisconnectToolStripMenuItem.Click
        Disconnect()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub EditToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles EditToolStripMenuItem.DropDownOpening
        SelectAllToolStripMenuItem.Enabled = Not GetActiveChatWindow() Is Nothing
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripMenuItem.Click
        CopySelection()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        SelectAll()
    End Sub

    ''' <summary>
    ''' Flips the beep setting without saving; it is written with the other settings on close, while
    ''' auto-connect below saves right away.
    ''' </summary>
    Private Sub SoundOnOwnNickToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SoundOnOwnNickToolStripMenuItem.Click
        My.Settings.SoundOnOwnNickname = Not My.Settings.SoundOnOwnNickname
        SoundOnOwnNickToolStripMenuItem.Checked = My.Settings.SoundOnOwnNickname
    End Sub

    Private Sub AutoConnectToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AutoConnectToolStripMenuItem.Click
        My.Settings.AutoConnect = Not My.Settings.AutoConnect
        AutoConnectToolStripMenuItem.Checked = My.Settings.AutoConnect
        My.Settings.Save()
    End Sub

    Private Sub FontToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FontToolStripMenuItem.Click
        ChooseFont()
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileVerticalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CascadeToolStripMenuItem.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InfoToolStripMenuItem.Click
        InfoDialog.ShowInfoDialog(Application.ProductName, Application.ProductVersion, Me.Icon, Me)
    End Sub

    ''' <summary>
    ''' Shows or hides the log window, creating it first if it was closed; the menu check follows
    ''' its visibility.
    ''' </summary>
    Private Sub LoggingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LoggingToolStripMenuItem.Click
        EnsureLog()
        myLineLog.Visible = Not myLineLog.Visible
        LoggingToolStripMenuItem.Checked = myLineLog.Visible
    End Sub

    ''' <summary>
    ''' Drops the reference, which also detaches these handlers, so the next EnsureLog creates a
    ''' fresh log window.
    ''' </summary>
    Private Sub myLineLog_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles myLineLog.FormClosed
        myLineLog = Nothing
        LoggingToolStripMenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' Keeps the menu check in step however the log is shown or hidden, and passes it the current
    ''' line client through EnsureLog.
    ''' </summary>
    Private Sub myLineLog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles myLineLog.VisibleChanged
        EnsureLog()
        LoggingToolStripMenuItem.Checked = myLineLog.Visible
    End Sub

    Private Sub CSearchText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CSearchText.TextChanged
        EnableDisableSearching()
    End Sub

    Private Sub CSearchUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CSearchUp.Click
        SearchUp()
    End Sub

    Private Sub CSearchDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CSearchDown.Click
        SearchDown()
    End Sub
End Class
