''' <summary>
''' Defines the chat session that the command handlers work through. They read Nickname, ChannelName
''' and IsJoined, write Topic and LastJoinedNickname, add and remove names in Nicknames, and call
''' JoinChannel. They send lines with SendCommand or as client-to-client messages, and show text to
''' the user through LogMessage with an IrcMessageStyle. Events announce targeted incoming lines and
''' changes to the nickname list, the own nickname and the topic.
''' </summary>
Public Interface IIrcClient
    Event ReceivedTargetedLine As EventHandler(Of ReceivedTargetedLineEventArgs)
    Event NicknamesChanged As EventHandler
    Event OneNicknameChanged As EventHandler(Of OneNicknameChangedEventArgs)
    Event NicknameChanged As EventHandler
    Event TopicChanged As EventHandler
    Property Topic() As String
    Sub SendTopicSetByUser(ByVal newTopic As String)
    Property Nickname() As String
    ReadOnly Property HostName() As String
    ReadOnly Property ChannelName() As String
    Sub RegisterWithServer()
    ReadOnly Property IsJoined() As Boolean
    Sub JoinChannel()
    Sub SendCommand(ByVal command As String)
    Sub PostCommand(ByVal command As String)
    Sub SendMessage(ByVal recipientName As String, ByVal message As String, ByVal logToUser As Boolean)
    Sub SendClientToClientMessage(ByVal recipientName As String, ByVal command As String, ByVal message As String)
    Sub LogMessage(ByVal senderName As String, ByVal recipientName As String, ByVal message As String, ByVal style As IrcMessageStyle)
    ReadOnly Property Nicknames() As NicknameCollection
    Function GetSortedNicknames() As String()
    Sub Close(ByVal quitMessage As String)
    Function CanCompleteNickname(ByVal message As String) As Boolean
    Function CompleteNickname(ByVal message As String) As String
    Property LastUsedNickname() As String
    Property LastJoinedNickname() As String
End Interface
