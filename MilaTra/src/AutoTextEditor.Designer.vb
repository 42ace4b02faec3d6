<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoTextEditor
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CAppendLastNick = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CAppendLastJoin = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.COK = New System.Windows.Forms.Button()
        Me.CCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&AutoText:"
        '
        'CText
        '
        Me.CText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CText.Location = New System.Drawing.Point(12, 29)
        Me.CText.Name = "CText"
        Me.CText.Size = New System.Drawing.Size(482, 22)
        Me.CText.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(12, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Anfügen:"
        '
        'CAppendLastNick
        '
        Me.CAppendLastNick.AutoSize = true
        Me.CAppendLastNick.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CAppendLastNick.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CAppendLastNick.Location = New System.Drawing.Point(3, 3)
        Me.CAppendLastNick.Name = "CAppendLastNick"
        Me.CAppendLastNick.Size = New System.Drawing.Size(139, 27)
        Me.CAppendLastNick.TabIndex = 0
        Me.CAppendLastNick.Text = "&Letzter Nickname"
        Me.CAppendLastNick.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSize = true
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.CAppendLastNick, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CAppendLastJoin, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 144)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(145, 66)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'CAppendLastJoin
        '
        Me.CAppendLastJoin.AutoSize = true
        Me.CAppendLastJoin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CAppendLastJoin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CAppendLastJoin.Location = New System.Drawing.Point(3, 36)
        Me.CAppendLastJoin.Name = "CAppendLastJoin"
        Me.CAppendLastJoin.Size = New System.Drawing.Size(139, 27)
        Me.CAppendLastJoin.TabIndex = 1
        Me.CAppendLastJoin.Text = "Letzter &Neuzugang"
        Me.CAppendLastJoin.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = true
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel2.Controls.Add(Me.COK, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.CCancel, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(308, 177)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(186, 33)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'COK
        '
        Me.COK.AutoSize = true
        Me.COK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.COK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.COK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COK.Enabled = false
        Me.COK.Location = New System.Drawing.Point(3, 3)
        Me.COK.Name = "COK"
        Me.COK.Size = New System.Drawing.Size(87, 27)
        Me.COK.TabIndex = 0
        Me.COK.Text = "OK"
        Me.COK.UseVisualStyleBackColor = true
        '
        'CCancel
        '
        Me.CCancel.AutoSize = true
        Me.CCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CCancel.Location = New System.Drawing.Point(96, 3)
        Me.CCancel.Name = "CCancel"
        Me.CCancel.Size = New System.Drawing.Size(87, 27)
        Me.CCancel.TabIndex = 1
        Me.CCancel.Text = "Abbrechen"
        Me.CCancel.UseVisualStyleBackColor = true
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(482, 60)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "AutoTexte, die mit einem Leerschritt enden, werden bei Doppelklick nur angefügt a"& _ 
    "nstatt gleich gesendet."
        '
        'AutoTextEditor
        '
        Me.AcceptButton = Me.COK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.CCancel
        Me.ClientSize = New System.Drawing.Size(506, 222)
        Me.ControlBox = false
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CText)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "AutoTextEditor"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AutoText"
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CAppendLastNick As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CAppendLastJoin As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents COK As System.Windows.Forms.Button
    Friend WithEvents CCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
