' Stand-in for DranoFen.WinForms.StandardForms.InfoDialog from the maker's own library, which no
' registry serves: a modal dialog with the program's icon, name and version, and OK.
Namespace WinForms.StandardForms
    Public Class InfoDialog
        Inherits Form

        Public Shared Sub ShowInfoDialog(ByVal productName As String, ByVal productVersion As String, ByVal icon As Icon, ByVal owner As IWin32Window)
            Using dialog As New InfoDialog
                dialog.Text = "Info"
                dialog.FormBorderStyle = FormBorderStyle.FixedDialog
                dialog.StartPosition = FormStartPosition.CenterParent
                dialog.MinimizeBox = False
                dialog.MaximizeBox = False
                dialog.ShowInTaskbar = False
                dialog.ClientSize = New Size(300, 100)
                Dim picture As New PictureBox
                picture.Bounds = New Rectangle(12, 12, 32, 32)
                If icon IsNot Nothing Then picture.Image = icon.ToBitmap()
                Dim label As New Label
                label.Bounds = New Rectangle(56, 12, 232, 40)
                label.Text = productName & Environment.NewLine & "Version " & productVersion
                Dim ok As New Button
                ok.Text = "OK"
                ok.DialogResult = DialogResult.OK
                ok.Bounds = New Rectangle(213, 65, 75, 23)
                dialog.Controls.AddRange(New Control() {picture, label, ok})
                dialog.AcceptButton = ok
                dialog.CancelButton = ok
                dialog.ShowDialog(owner)
            End Using
        End Sub
    End Class
End Namespace
