' A user control that keeps a sorted list of reusable text snippets in a list box. Users add, edit
' and delete snippets through a modal editor dialog. The control raises events so a host can
' either append a snippet or append and send it. Every change goes through SortText, which
' rebuilds the collection, reassigns it through AutoTextList (rebinding the list box and
' refreshing button states) and saves it to application settings. AutoTextEventArgs carries the
' chosen snippet.
Imports System.Collections.Specialized

Public Class AutoTextControl

    Public Event AppendAndSendAutoText As EventHandler(Of AutoTextEventArgs)
    Protected Sub OnAppendAndSendAutoText(ByVal e As AutoTextEventArgs)
        If e Is Nothing Then
            Throw New ArgumentNullException("e")
        End If
        RaiseEvent AppendAndSendAutoText(Me, e)
    End Sub

    Public Event AppendAutoText As EventHandler(Of AutoTextEventArgs)
    Protected Sub OnAppendAutoText(ByVal e As AutoTextEventArgs)
        If e Is Nothing Then
            Throw New ArgumentNullException("e")
        End If
        RaiseEvent AppendAutoText(Me, e)
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected or the list is empty, which disables every
    ''' action that needs a selection.
    ''' </summary>
    Private Sub EnableControls()
        Dim ControlsEnabled As Boolean = CAutoTextList.SelectedIndex >= 0

        Me.CEdit.Enabled = ControlsEnabled
        Me.CDelete.Enabled = ControlsEnabled
        Me.CAppend.Enabled = ControlsEnabled
        Me.CSend.Enabled = ControlsEnabled
    End Sub

    ''' <summary>
    ''' Callers need a selected item, since SelectedItem is Nothing otherwise; the buttons reaching
    ''' this are enabled only with a selection.
    ''' </summary>
    Private Function GetSelectedAutoText() As String
        Return Me.CAutoTextList.SelectedItem.ToString
    End Function

    Private Sub SortText(ByVal selectedText As String)
        ' An empty collection gives a zero-length array here, so sorting an empty list still
        ' works.
        Dim autoTextStorage(Me.AutoTextList.Count - 1) As String
        Me.AutoTextList.CopyTo(autoTextStorage, 0)
        Array.Sort(autoTextStorage)

        Dim autoTextCollection As New StringCollection
        autoTextCollection.AddRange(autoTextStorage)
        ' Assigning a new collection through the property is what rebinds the list box to the
        ' sorted order.
        Me.AutoTextList = autoTextCollection

        ' Rebinding moves the selection, so the given text is selected again; an empty string
        ' keeps whatever the rebind selected.
        If Not String.IsNullOrEmpty(selectedText) AndAlso Me.AutoTextList.Contains(selectedText) Then
            Me.CAutoTextList.SelectedItem = selectedText
        End If

        My.Settings.AutoText = Me.AutoTextList
        My.Settings.Save()
    End Sub

    Private Sub AddText(ByVal text As String)
        ' A duplicate is not added twice, but it is still sorted and selected.
        If Not Me.AutoTextList.Contains(text) Then
            Me.AutoTextList.Add(text)
        End If

        SortText(text)
    End Sub

    Private Sub AddNewText()
        Using aTextEditor As New AutoTextEditor
            If aTextEditor.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                AddText(aTextEditor.AutoText)
            End If
        End Using
    End Sub

    Private Sub EditText()
        Using aTextEditor As New AutoTextEditor
            aTextEditor.AutoText = GetSelectedAutoText()
            If aTextEditor.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' The old text is removed before the edited text is added. If the edited text
                ' matches another entry, the two collapse into one.
                Me.AutoTextList.Remove(GetSelectedAutoText)
                AddText(aTextEditor.AutoText)
            End If
        End Using
    End Sub

    Private Sub DeleteText()
        If MessageBox.Show(Me, String.Format("Soll der Eintrag '{0}' gelöscht werden?", GetSelectedAutoText),
                           "AutoText", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK Then

            ' The list box index matches the collection index because the box is bound directly to
            ' this collection.
            Me.AutoTextList.RemoveAt(Me.CAutoTextList.SelectedIndex)
            SortText(String.Empty)
        End If
    End Sub

    Private Sub AppendText()
        OnAppendAutoText(New AutoTextEventArgs(GetSelectedAutoText()))
    End Sub

    Private Sub AppendAndSendText()
        OnAppendAndSendAutoText(New AutoTextEventArgs(GetSelectedAutoText()))
    End Sub

    Private Sub CAutoTextList_DoubleClick(sender As Object, e As EventArgs) Handles CAutoTextList.DoubleClick
        If Me.CAutoTextList.SelectedIndex < 0 Then
            Return
        End If

        ' "Hallo " (trailing space) is only appended; "Danke" is appended and sent.
        If GetSelectedAutoText.EndsWith(" ") Then
            AppendText()
        Else
            AppendAndSendText()
        End If
    End Sub

    Private Sub CAutoTextList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CAutoTextList.SelectedIndexChanged
        EnableControls()
    End Sub

    Private Sub CAdd_Click(sender As Object, e As EventArgs) Handles CAdd.Click
        AddNewText()
    End Sub

    Private Sub CSend_Click(sender As Object, e As EventArgs) Handles CSend.Click
        AppendAndSendText()
    End Sub

    Private Sub CAppend_Click(sender As Object, e As EventArgs) Handles CAppend.Click
        AppendText()
    End Sub

    Private Sub CDelete_Click(sender As Object, e As EventArgs) Handles CDelete.Click
        DeleteText()
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2227:CollectionPropertiesShouldBeReadOnly")>
    Public Property AutoTextList As StringCollection
        Get
            Return myAutoTextList
        End Get
        Set(value As StringCollection)
            myAutoTextList = value

            ' Clearing DataSource first forces a rebind even when the same collection instance is
            ' assigned again.
            Me.CAutoTextList.DataSource = Nothing
            Me.CAutoTextList.DataSource = value
            EnableControls()
        End Set
    End Property
    Private myAutoTextList As StringCollection

    Private Sub CEdit_Click(sender As Object, e As EventArgs) Handles CEdit.Click
        EditText()
    End Sub
End Class

Public Class AutoTextEventArgs
    Inherits EventArgs

    Public Sub New(ByVal text As String)
        ' Empty text is rejected with the same exception as null.
        If String.IsNullOrEmpty(text) Then
            Throw New ArgumentNullException("text")
        End If

        myText = text
    End Sub

    Public ReadOnly Property Text As String
        Get
            Return Me.myText
        End Get
    End Property
    Private myText As String
End Class
