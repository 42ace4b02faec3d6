#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

'''<summary>
''' Indicates a received command.
'''</summary>
Public Class ReceivedCommandExecutionEventArgs
    Inherits CommandExecutionEventArgsBase

#Region " Private Instance Fields "

    Private myPrefix As String      '<see cref="Prefix" />
    Private myCommand As String     '<see cref="Command" />

#End Region

#Region " Constructors "

    '''<summary>
    ''' Creates a new <see cref="ReceivedCommandExecutionEventArgs" /> instance.
    '''</summary>
    Public Sub New( _
        ByVal client As IIrcClient, _
        ByVal prefix As String, _
        ByVal command As String, _
        ByVal parameters As String, _
        ByVal text As String)

        ' MyBase.New must be the first statement, so the prefix and command checks below run
        ' after the base constructor.
        MyBase.New(client, parameters, text)

        ' The prefix may be empty (the receive loop blanks it for server lines) but not
        ' Nothing. The command must be non-empty.
        If prefix Is Nothing Then Throw New ArgumentNullException("prefix")
        If String.IsNullOrEmpty(command) Then Throw New ArgumentNullException("command")

        Me.myPrefix = prefix
        Me.myCommand = command

    End Sub

#End Region

#Region " Public Instance Properties "

    '''<summary>
    ''' The message's prefix.
    '''</summary>
    Public ReadOnly Property Prefix() As String
        Get
            Return myPrefix
        End Get
    End Property

    '''<summary>
    ''' The name of the received message.
    '''</summary>
    Public ReadOnly Property Command() As String

        Get
            Return myCommand
        End Get

    End Property

#End Region

End Class
