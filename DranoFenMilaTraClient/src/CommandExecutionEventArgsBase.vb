''' <summary>
''' Base for the event args of a command run on an IIrcClient. The constructor requires client,
''' parameters and text to be non-null, though empty strings pass, and exposes them read-only.
''' LogToUser starts True and is the only value a handler can change, so the raiser can read it back
''' after the event.
''' </summary>
<System.Diagnostics.CodeAnalysis.SuppressMessage( _
    "Microsoft.Naming", "CA1710:IdentifiersShouldHaveCorrectSuffix")> _
Public MustInherit Class CommandExecutionEventArgsBase
    Inherits EventArgs

    Private myClient As IIrcClient
    Private myParameters As String
    Private myText As String
    Private myLogToUser As Boolean = True

    Protected Sub New(ByVal client As IIrcClient, _
        ByVal parameters As String, ByVal text As String)

        ' The checks run in this order, so when several arguments are null the exception names
        ' client.
        If client Is Nothing Then Throw New ArgumentNullException("client")
        If parameters Is Nothing Then Throw New ArgumentNullException( _
            "parameters")
        If text Is Nothing Then Throw New ArgumentNullException("text")

        myClient = client
        myParameters = parameters
        myText = text
    End Sub

    Public ReadOnly Property Client() As IIrcClient
        Get
            Return myClient
        End Get
    End Property

    Public ReadOnly Property Parameters() As String
        Get
            Return myParameters
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return myText
        End Get
    End Property

    Public Property LogToUser() As Boolean
        Get
            Return myLogToUser
        End Get
        Set(ByVal value As Boolean)
            myLogToUser = value
        End Set
    End Property

End Class
