' Holds a list of nicknames and raises ListChanged after each clear, insert, remove or replace. A
' replace also raises NicknameChanged, with the old and new value, before ListChanged.
' EnableListChangedEvent can mute ListChanged during a batch of changes, and turning it back on
' raises one ListChanged for the whole batch.
Imports System.Collections.ObjectModel

Public Class NicknameCollection
    Inherits Collection(Of String)

    Public Event ListChanged As EventHandler
    Protected Sub OnListChanged()
        If myEnableListChangedEvent Then
            RaiseEvent ListChanged(Me, EventArgs.Empty)
        End If
    End Sub

    Public Event NicknameChanged As EventHandler(Of OneNicknameChangedEventArgs)
    Protected Sub OnNicknameChanged(ByVal e As OneNicknameChangedEventArgs)
        If e Is Nothing Then Throw New ArgumentNullException("e")
        RaiseEvent NicknameChanged(Me, e)
    End Sub

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        OnListChanged()
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, _
        ByVal item As String)

        MyBase.InsertItem(index, item)
        OnListChanged()
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        MyBase.RemoveItem(index)
        OnListChanged()
    End Sub

    Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As String)
        ' The old value is read before the base replaces it, so the args can carry both nicknames.
        Dim oldItem As String = Me(index)
        MyBase.SetItem(index, item)
        ' The args reject null or empty names, and the item is already stored by then. Replacing
        ' an empty entry, or writing an empty one, throws here and ListChanged is not raised.
        OnNicknameChanged(New OneNicknameChangedEventArgs(oldItem, item))
        OnListChanged()
    End Sub

    Private myEnableListChangedEvent As Boolean = True
    Public Property EnableListChangedEvent() As Boolean
        Get
            Return myEnableListChangedEvent
        End Get
        Set(ByVal value As Boolean)
            ' Setting the current value again does nothing and raises nothing.
            If value = myEnableListChangedEvent Then Exit Property
            myEnableListChangedEvent = value
            If myEnableListChangedEvent Then OnListChanged()
        End Set
    End Property

End Class
Public Class OneNicknameChangedEventArgs
    Inherits EventArgs

    Private myOldNickname As String
    Private myNewNickname As String

    Public Sub New(ByVal oldNickname As String, ByVal newNickname As String)
        ' An empty name is also rejected with ArgumentNullException, not only Nothing.
        If String.IsNullOrEmpty(oldNickname) Then
            Throw New ArgumentNullException("oldNickname")
        End If
        If String.IsNullOrEmpty(newNickname) Then
            Throw New ArgumentNullException("newNickname")
        End If
        myOldNickname = oldNickname
        myNewNickname = newNickname
    End Sub

    Public ReadOnly Property OldNickname() As String
        Get
            Return myOldNickname
        End Get
    End Property

    Public ReadOnly Property NewNickname() As String
        Get
            Return myNewNickname
        End Get
    End Property

End Class
