''' <summary>
''' Event args for a line received from a sender and aimed at a recipient. They add both names and
''' an IrcMessageStyle to the message held by TransferredLineEventArgs. The base constructor runs
''' first with the message. Sender and recipient must then be non-null, though empty strings pass,
''' and style is stored without a check.
''' </summary>
Public Class ReceivedTargetedLineEventArgs
    Inherits TransferredLineEventArgs

    Private mySenderName As String
    Private myRecipientName As String
    Private myStyle As IrcMessageStyle

    Public Sub New(ByVal senderName As String, ByVal recipientName As String, _
        ByVal message As String, ByVal style As IrcMessageStyle)

        MyBase.New(message)
        If senderName Is Nothing Then Throw New ArgumentNullException( _
            "senderName")
        If recipientName Is Nothing Then Throw New ArgumentNullException( _
            "recipientName")
        mySenderName = senderName
        myRecipientName = recipientName
        myStyle = style
    End Sub

    Public ReadOnly Property RecipientName() As String
        Get
            Return myRecipientName
        End Get
    End Property

    Public ReadOnly Property SenderName() As String
        Get
            Return mySenderName
        End Get
    End Property

    Public ReadOnly Property Style() As IrcMessageStyle
        Get
            Return myStyle
        End Get
    End Property

End Class
