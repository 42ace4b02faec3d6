#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region


Namespace ReceivedCommandHandlers

    '''<summary>
    ''' See <see cref="IReceivedCommandHandler" /> for more information.
    '''</summary>
    Public Class NameListHandler

        Implements IReceivedCommandHandler

        '''<summary>
        ''' True until a 353 line starts a name list, and again after its closing 366 line.
        '''</summary>
        Private myIsListComplete As Boolean = True

#Region " Constructors "

        '''<summary>
        ''' Creates a new <see cref="NameListHandler" /> instance.
        '''</summary>
        Public Sub New()

        End Sub

#End Region

#Region " Public Instance Methods "

        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.CanHandle" /> for more information.
        '''</summary>
        Public Function CanHandle(ByVal commandName As String) As Boolean Implements IReceivedCommandHandler.CanHandle

            ' 353 is the IRC name-list reply and 366 ends it; the command name must match exactly.
            Return (commandName = "353") Or (commandName = "366")

        End Function

        '''<summary>
        ''' See <see cref="IReceivedCommandHandler.Execute" /> for more information.
        '''</summary>
        Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean Implements IReceivedCommandHandler.Execute

            If args Is Nothing Then Throw New ArgumentNullException("args")

            ' The end of the list is only noted and not handled, so it is still logged.
            If args.Command = "366" Then
                myIsListComplete = True
                Return False
            End If

            Dim nickname As String
            Dim nicknames As NicknameCollection = args.Client.Nicknames

            nicknames.EnableListChangedEvent = False

            ' The first 353 line of a list replaces the whole list, and the next ones of the same
            ' list add to it.
            If myIsListComplete Then
                nicknames.Clear()
                myIsListComplete = False
            End If

            For Each nickname In args.Text.Replace("  ", " ").Split(New Char() {" "c})
                ' Removes every "@", "~" and "+" in the name, not only a leading one. For example,
                ' "@bob" is stored as "bob".
                nicknames.Add(nickname.Replace("@", String.Empty).Replace("~", String.Empty).Replace("+", String.Empty))
            Next nickname

            nicknames.EnableListChangedEvent = True

            Return True

        End Function

#End Region

    End Class

End Namespace
