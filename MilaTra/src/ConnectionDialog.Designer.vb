<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectionDialog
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
        Me.CNickname = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CServer = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CChannelName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CPort = New System.Windows.Forms.NumericUpDown()
        Me.COK = New System.Windows.Forms.Button()
        Me.CCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CChatEncoding = New System.Windows.Forms.ComboBox()
        CType(Me.CPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Nickname:"
        '
        'CNickname
        '
        Me.CNickname.Location = New System.Drawing.Point(92, 12)
        Me.CNickname.Name = "CNickname"
        Me.CNickname.Size = New System.Drawing.Size(300, 22)
        Me.CNickname.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "&Server:"
        '
        'CServer
        '
        Me.CServer.Location = New System.Drawing.Point(92, 66)
        Me.CServer.Name = "CServer"
        Me.CServer.Size = New System.Drawing.Size(300, 22)
        Me.CServer.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "&Port:"
        '
        'CChannelName
        '
        Me.CChannelName.Location = New System.Drawing.Point(92, 38)
        Me.CChannelName.Name = "CChannelName"
        Me.CChannelName.Size = New System.Drawing.Size(300, 22)
        Me.CChannelName.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "&Channel:"
        '
        'CPort
        '
        Me.CPort.Location = New System.Drawing.Point(92, 94)
        Me.CPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CPort.Name = "CPort"
        Me.CPort.Size = New System.Drawing.Size(80, 22)
        Me.CPort.TabIndex = 7
        Me.CPort.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'COK
        '
        Me.COK.AutoSize = True
        Me.COK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.COK.Enabled = False
        Me.COK.Location = New System.Drawing.Point(418, 12)
        Me.COK.Name = "COK"
        Me.COK.Size = New System.Drawing.Size(87, 27)
        Me.COK.TabIndex = 10
        Me.COK.Text = "OK"
        Me.COK.UseVisualStyleBackColor = True
        '
        'CCancel
        '
        Me.CCancel.AutoSize = True
        Me.CCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CCancel.Location = New System.Drawing.Point(418, 45)
        Me.CCancel.Name = "CCancel"
        Me.CCancel.Size = New System.Drawing.Size(87, 27)
        Me.CCancel.TabIndex = 11
        Me.CCancel.Text = "Abbrechen"
        Me.CCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(178, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 17)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "&Zeichensatz:"
        '
        'CChatEncoding
        '
        Me.CChatEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CChatEncoding.FormattingEnabled = True
        Me.CChatEncoding.Items.AddRange(New Object() {"ISO-8859-15", "UTF-8"})
        Me.CChatEncoding.Location = New System.Drawing.Point(271, 93)
        Me.CChatEncoding.Name = "CChatEncoding"
        Me.CChatEncoding.Size = New System.Drawing.Size(121, 24)
        Me.CChatEncoding.TabIndex = 9
        '
        'ConnectionDialog
        '
        Me.AcceptButton = Me.COK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CCancel
        Me.ClientSize = New System.Drawing.Size(520, 130)
        Me.Controls.Add(Me.CChatEncoding)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CCancel)
        Me.Controls.Add(Me.COK)
        Me.Controls.Add(Me.CPort)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CNickname)
        Me.Controls.Add(Me.CServer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CChannelName)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConnectionDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Verbinden"
        CType(Me.CPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CNickname As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CServer As System.Windows.Forms.TextBox
    Friend WithEvents CChannelName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents COK As System.Windows.Forms.Button
    Friend WithEvents CCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CChatEncoding As System.Windows.Forms.ComboBox
End Class
