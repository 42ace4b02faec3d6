' Shows the saved chat connection settings for editing and writes them back when the user
' confirms. On load, the nickname, channel, server, port and encoding are copied from My.Settings
' into the controls. Each text or port change re-checks whether OK may be pressed. OK stores the
' trimmed values and saves the settings, while Cancel only closes the form.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DranoFen.Utilities
Imports DranoFen.MilaTra.Client

Public Class ConnectionDialog
    Inherits Form

#Region "Not Closing Form"
    Private Sub EnableControls()
        ' OK stays disabled unless nickname, channel and server are non-blank after trimming and
        ' the port is from 1 to 65535, so an entry of "  " counts as empty.
        Me.COK.Enabled = CNickname.Text.Trim.Length > 0 _
                        AndAlso Me.CChannelName.Text.Trim.Length > 0 _
                        AndAlso Me.CServer.Text.Trim.Length > 0 _
                        AndAlso Me.CPort.Value > 0 _
                        AndAlso Me.CPort.Value < 65536
    End Sub
#End Region

#Region "Load Form"
    Private Sub ConnectionDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        CNickname.Text = My.Settings.Nickname
        CChannelName.Text = My.Settings.ChannelName()
        CServer.Text = My.Settings.ServerName()
        CPort.Value = My.Settings.Port()
        ' The stored encoding is cast straight to a combo index, and OK casts the index back, so
        ' the combo items must stay in the same order as the ChatEncoding values.
        CChatEncoding.SelectedIndex = CInt(My.Settings.ChatEncoding)
    End Sub
#End Region

#Region "Textboxes"

    Private Sub CNickname_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CNickname.TextChanged
        EnableControls()
    End Sub
    Private Sub CChannelName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CChannelName.TextChanged
        EnableControls()
    End Sub
    Private Sub CServer_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CServer.TextChanged
        EnableControls()
    End Sub
    Private Sub CPort_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CPort.ValueChanged
        EnableControls()
    End Sub
#End Region

#Region "Buttons"
    Private Sub CCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CCancel.Click
        ' Closes without writing to My.Settings, so any edits are lost.
        Me.Close()
    End Sub
    Private Sub COK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles COK.Click
        My.Settings.Nickname = CNickname.Text.Trim()
        My.Settings.ChannelName = CChannelName.Text.Trim()
        My.Settings.ServerName = CServer.Text.Trim()
        My.Settings.Port = CInt(CPort.Value)
        My.Settings.ChatEncoding = CType(CChatEncoding.SelectedIndex, ChatEncoding)
        ' Without this Save call, the new values would last only for the current run.
        My.Settings.Save()
        Me.Close()
    End Sub
#End Region

End Class
