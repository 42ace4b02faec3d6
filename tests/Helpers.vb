Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Waits with a running message loop, talks to ngircd as a second user and answers modal dialogs.
''' </summary>
Friend Module Helpers
    ''' <summary>ngircd from tests/ngircd.conf, started by tests/run.</summary>
    Public Const Server As String = "127.0.0.1"
    Public Const Port As Integer = 16667
    Private myCount As Integer

    ''' <summary>A name not used before in this run, for nicknames and channels.</summary>
    Public Function Unique(ByVal prefix As String) As String
        myCount += 1
        Return prefix & myCount & "x" & (Environment.TickCount Mod 10000)
    End Function

    ''' <summary>Runs the message loop until the condition holds, for five seconds at most.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        Loop While watch.ElapsedMilliseconds < milliseconds
        Return False
    End Function

    ''' <summary>Runs the message loop for a while, to show that something does not happen.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        WaitFor(Function() False, milliseconds)
    End Sub

    Public ReadOnly Property Settings() As Global.MilaTra.My.MySettings
        Get
            Return Global.MilaTra.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Opens the main window on fresh settings. Given a nickname, it connects at start and joins a
    ''' new channel.
    ''' </summary>
    Public Function StartMainForm(Optional ByVal nickname As String = Nothing, Optional ByVal channelName As String = Nothing) As MainForm
        Settings.Reset()
        If nickname IsNot Nothing Then
            Settings.Nickname = nickname
            Settings.ChannelName = If(channelName, Unique("#c"))
            Settings.ServerName = Server
            Settings.Port = Port
            Settings.AutoConnect = True
        End If
        Settings.Save()
        Dim form As New MainForm()
        form.Show()
        If nickname IsNot Nothing Then Assert.True(WaitFor(Function() form.CNicknames.Items.Contains(nickname)))
        Return form
    End Function

    ''' <summary>
    ''' Runs the body on a main window that connected at start and joined a new channel, where
    ''' a peer waits; the window is closed afterwards.
    ''' </summary>
    Public Sub InChannel(ByVal body As Action(Of MainForm, Peer, String, String))
        Dim channelName As String = Unique("#c")
        Using peer As New Peer(Unique("p"), channelName)
            Dim nickname As String = Unique("n")
            Dim form As MainForm = StartMainForm(nickname, channelName)
            Try
                body(form, peer, nickname, channelName)
            Finally
                CloseMainForm(form)
            End Try
        End Using
    End Sub

    ''' <summary>Disconnects without the question and closes the main window.</summary>
    Public Sub CloseMainForm(ByVal form As MainForm)
        form.DisconnectToolStripMenuItem.PerformClick()
        form.Close()
        form.Dispose()
    End Sub

    Public Function ChatWindows(ByVal form As MainForm) As List(Of ChatWindow)
        Return form.MdiChildren.OfType(Of ChatWindow)().ToList()
    End Function

    Public Function ChatWindow(ByVal form As MainForm, ByVal title As String) As ChatWindow
        Return ChatWindows(form).FirstOrDefault(Function(window) window.Text = title)
    End Function

    ''' <summary>
    ''' Calls the action from a timer on the first visible form of type T, so that it also reaches
    ''' a modal dialog while ShowDialog waits.
    ''' </summary>
    Public Sub OnDialog(Of T As Form)(ByVal action As Action(Of T), Optional ByVal typeName As String = Nothing)
        Dim timer As New System.Windows.Forms.Timer()
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   For Each aForm As Form In Application.OpenForms
                                       Dim found As T = TryCast(aForm, T)
                                       If found IsNot Nothing AndAlso found.Visible AndAlso (typeName Is Nothing OrElse aForm.GetType().Name = typeName) Then
                                           timer.Dispose()
                                           action(found)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Answers the next message box and hands on its text.</summary>
    Public Sub OnMessageBox(ByVal answer As DialogResult, ByVal seen As Action(Of String))
        OnDialog(Of Form)(Sub(box)
                              seen(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                              box.DialogResult = answer
                          End Sub, "MessageBoxForm")
    End Sub

    ''' <summary>
    ''' A second user on the server, through the library's own line client.
    ''' </summary>
    Public Class Peer
        Implements IDisposable

        Public ReadOnly Client As TcpTextLineClient
        Public ReadOnly Lines As New List(Of String)
        Public ReadOnly Nickname As String

        Public Sub New(ByVal nickname As String, Optional ByVal channelName As String = Nothing)
            Me.Nickname = nickname
            Client = New TcpTextLineClient(Server, Port, Encoding.UTF8)
            AddHandler Client.ReceivedLine, Sub(sender, e) Lines.Add(e.Text)
            Client.Send("USER " & nickname & " x x :" & nickname)
            Client.Send("NICK " & nickname)
            Assert.True(WaitFor(Function() Has(" 001 ")))
            If channelName IsNot Nothing Then
                Client.Send("JOIN " & channelName)
                Assert.True(WaitFor(Function() Has(" 366 ")))
            End If
        End Sub

        Public Function Has(ByVal part As String) As Boolean
            Return Lines.Exists(Function(line) line.Contains(part))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Client.Close()
        End Sub
    End Class
End Module
