' Stand-in for DranoFen.WinForms.Controls.MdiManagerToolStrip from the maker's own library, which
' no registry serves: one button per visible MDI child window of ManagedMdiParent, showing its
' title; a click activates that window.
Namespace WinForms.Controls
    Public Class MdiManagerToolStrip
        Inherits ToolStrip

        Private WithEvents myManagedMdiParent As Form

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property ManagedMdiParent() As Form
            Get
                Return myManagedMdiParent
            End Get
            Set(ByVal value As Form)
                myManagedMdiParent = value
                RefreshItems()
            End Set
        End Property

        Public Sub RefreshItems()
            RefreshItems(Nothing)
        End Sub

        ' A closing window is still among MdiChildren while its FormClosed runs, so it is skipped.
        Private Sub RefreshItems(ByVal closingChild As Form)
            Items.Clear()
            If myManagedMdiParent Is Nothing Then Return
            For Each child As Form In myManagedMdiParent.MdiChildren
                RemoveHandler child.FormClosed, AddressOf Child_FormClosed
                If child IsNot closingChild AndAlso child.Visible Then
                    AddHandler child.FormClosed, AddressOf Child_FormClosed
                    Dim button As New ToolStripButton(child.Text)
                    button.Tag = child
                    button.Checked = child Is myManagedMdiParent.ActiveMdiChild
                    AddHandler button.Click, AddressOf Button_Click
                    Items.Add(button)
                End If
            Next
        End Sub

        Private Sub Child_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            RefreshItems(CType(sender, Form))
        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
            CType(CType(sender, ToolStripItem).Tag, Form).Activate()
        End Sub

        Private Sub myManagedMdiParent_MdiChildActivate(ByVal sender As Object, ByVal e As EventArgs) Handles myManagedMdiParent.MdiChildActivate
            RefreshItems()
        End Sub
    End Class
End Namespace
