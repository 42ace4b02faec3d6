<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TopicControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CTopic = New System.Windows.Forms.TextBox()
        Me.CSetTopic = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Thema:"
        '
        'CTopic
        '
        Me.CTopic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTopic.Location = New System.Drawing.Point(57, 3)
        Me.CTopic.Multiline = True
        Me.CTopic.Name = "CTopic"
        Me.CTopic.Size = New System.Drawing.Size(550, 48)
        Me.CTopic.TabIndex = 1
        '
        'CSetTopic
        '
        Me.CSetTopic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSetTopic.Enabled = False
        Me.CSetTopic.Location = New System.Drawing.Point(613, 3)
        Me.CSetTopic.Name = "CSetTopic"
        Me.CSetTopic.Size = New System.Drawing.Size(80, 27)
        Me.CSetTopic.TabIndex = 2
        Me.CSetTopic.Text = "Ä&ndern"
        Me.CSetTopic.UseVisualStyleBackColor = True
        '
        'TopicControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CSetTopic)
        Me.Controls.Add(Me.CTopic)
        Me.Controls.Add(Me.Label1)
        Me.Name = "TopicControl"
        Me.Size = New System.Drawing.Size(696, 54)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CTopic As System.Windows.Forms.TextBox
    Friend WithEvents CSetTopic As System.Windows.Forms.Button
End Class
