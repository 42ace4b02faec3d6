' Keeps a timestamped list of every line the assigned client sends or receives.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DranoFen.MilaTra.Client

Public Class LineLogWindow
    Inherits Form

#Region "Add Lines"
    Private Sub AddLine(ByVal direction As Char, ByVal line As String)
        ' A received line looks like "14:03:07 > text", and a sent line uses "<" instead of ">".
        CListBox.Items.Add(String.Format("{0:HH:mm:ss} {1} {2}", Now, direction, line))
        ' Selecting the newest entry keeps it scrolled into view.
        CListBox.SelectedIndex = CListBox.Items.Count() - 1
    End Sub
    Private Sub myClient_ReceivedLine(ByVal sender As Object, ByVal e As TransferredLineEventArgs) Handles myClient.ReceivedLine
        AddLine(">"c, e.Text)
    End Sub
    Private Sub myClient_SentLine(ByVal sender As Object, ByVal e As TransferredLineEventArgs) Handles myClient.SentLine
        AddLine("<"c, e.Text)
    End Sub
#End Region

#Region "Client"
    ''' <summary>
    ''' Because the field is declared WithEvents, assigning it moves both handlers to the new
    ''' client.
    ''' </summary>
    Private WithEvents myClient As ITextLineClient

    Public Property Client() As ITextLineClient
        Get
            Return myClient
        End Get
        Set(ByVal aClient As ITextLineClient)
            If aClient IsNot myClient Then
                ' Setting Nothing detaches the events but keeps the old log visible.
                If aClient IsNot Nothing Then CListBox.Items.Clear()
                myClient = aClient
            End If
        End Set
    End Property
#End Region
End Class
