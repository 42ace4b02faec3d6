#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "


#End Region

Namespace ReceivedCommandHandlers
''' <summary>
''' Counterpart to IgnoreCommandHandler: claims one command name and leaves its display to the
''' caller by setting LogToUser.
''' </summary>
Public Class SimpleLogCommandHandler
    Implements IReceivedCommandHandler

#Region " Private Fields "

    Private myCommandName As String

#End Region

#Region " Public Constructors "

    ''' <summary>
    ''' Initializes a handler for the command with the given name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to handle.</param>
    ''' <exception cref="ArgumentNullException">
    ''' commandName is Nothing or has zero length.
    ''' </exception>
    Public Sub New(ByVal commandName As String)
        ' An empty name is also rejected with ArgumentNullException.
        If String.IsNullOrEmpty(commandName) Then
            Throw New ArgumentNullException("commandName")
        End If

        Me.myCommandName = commandName
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Returns a value which indicates whether this handler can handle a received command
    ''' with the given command name.
    ''' </summary>
    ''' <param name="commandName">The name of the command to test.</param>
    ''' <returns>True if the handler can handle the command with the given name, False otherwise.</returns>
    Public Function CanHandle(ByVal commandName As String) As Boolean _
            Implements IReceivedCommandHandler.CanHandle

        Return commandName = Me.myCommandName

    End Function

    ''' <summary>
    ''' Executes the command handler.
    ''' </summary>
    ''' <param name="args">Arguments containing the information necessary to execute the received command.</param>
    ''' <returns>True if the command was recognized and executed, False if it was not recognized and not executed.</returns>
    Public Function Execute(ByVal args As ReceivedCommandExecutionEventArgs) As Boolean _
            Implements IReceivedCommandHandler.Execute

        If args Is Nothing Then
            Throw New ArgumentNullException("args")
        End If
        ' True here, unlike the other handlers, which clear it after logging their own message.
        args.LogToUser = True
        Return True

    End Function

#End Region

End Class
End Namespace
