#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

'''<summary>
''' Holds information during transferring a line.
'''</summary>
Public Class TransferredLineEventArgs
    Inherits EventArgs

#Region " Private Instance Fields "

    Private myText As String    '<see cref="Text" />

#End Region

#Region " Constructors "

    '''<summary>
    ''' Creates a new <see cref="TransferredLineEventArgs" /> instance.
    '''</summary>
    '''<param name="text">Contains the text to send resp. just sent.</param>
    Public Sub New(ByVal text As String)

        ' Empty text is allowed and only Nothing is rejected. IrcClient's receive loop calls
        ' string methods on Text without its own null check.
        If text Is Nothing Then Throw New ArgumentNullException("text")

        myText = text

    End Sub

#End Region

#Region " Public Instance Properties "

    '''<summary>
    ''' Gets the text transferred (to send resp. just sent).
    '''</summary>
    Public ReadOnly Property Text() As String
        Get
            Return myText
        End Get
    End Property

#End Region

End Class
