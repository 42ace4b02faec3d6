#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

'''<summary>
''' Provides the data for executing a command to send.
'''</summary>
Public Class SendCommandExecutionEventArgs
    Inherits CommandExecutionEventArgsBase

#Region " Private Instance Fields "

    Private myRecipientName As String
    Private myFullParametersText As String

#End Region

#Region " Private Shared Methods "

    '''<summary>
    ''' Extracts the parameters from the <paramref name="fullParametersText" /> text.
    '''</summary>
    Private Shared Function GetParameters(ByVal fullParametersText As String) As String

        ' Splits at the first colon. For example, "#chan :new topic" gives "#chan", and text
        ' without a colon is returned whole and trimmed.
        Dim posCommand As Integer = fullParametersText.IndexOf(":"c)

        If posCommand < 0 Then

            Return fullParametersText.Trim()

        End If

        Return fullParametersText.Substring(0, posCommand).Trim()

    End Function

    '''<summary>
    ''' Extracts the text from the <paramref name="fullParametersText" /> text.
    '''</summary>
    Private Shared Function GetText(ByVal fullParametersText As String) As String

        ' Returns the text after the first colon, or empty if there is none. For example, "#c
        ' :hi" gives "hi" and "waves" gives "".
        Dim posCommand As Integer = fullParametersText.IndexOf(":"c)

        If posCommand < 0 Then

            Return String.Empty

        End If

        Return fullParametersText.Substring(posCommand + 1).Trim()

    End Function

#End Region

#Region " Constructors "

    '''<summary>
    ''' Creates a new  <see cref="SendCommandExecutionEventArgs" /> instance.
    '''</summary>
    Public Sub New(ByVal client As IIrcClient, ByVal recipientName As String, ByVal fullParametersText As String)

        ' The helpers run before the recipient check because MyBase.New must come first. A
        ' Nothing fullParametersText makes IndexOf throw NullReferenceException.
        MyBase.New(client, GetParameters(fullParametersText), GetText(fullParametersText))

        If String.IsNullOrEmpty(recipientName) Then Throw New ArgumentNullException("recipientName")

        myRecipientName = recipientName
        ' Kept as given, before the colon split, so a handler can read the unsplit text.
        myFullParametersText = fullParametersText

    End Sub

#End Region

#Region " Public Instance Properties "

    '''<summary>
    ''' The name of message's recipient.
    '''</summary>
    Public ReadOnly Property RecipientName() As String

        Get
            Return myRecipientName
        End Get

    End Property

    '''<summary>
    ''' The text from the beginning of the command.
    '''</summary>
    Public ReadOnly Property FullParametersText() As String

        Get
            Return myFullParametersText
        End Get

    End Property

#End Region

End Class
