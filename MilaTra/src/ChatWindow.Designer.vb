<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChatWindow
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                If Not (myFontBold Is Nothing) Then
                    myFontBold.Dispose()
                    myFontBold = Nothing
                End If
                If Not (myFontItalic Is Nothing) Then
                    myFontItalic.Dispose()
                    myFontItalic = Nothing
                End If
                If Not (myFontBoldItalic Is Nothing) Then
                    myFontBoldItalic.Dispose()
                    myFontBoldItalic = Nothing
                End If
                If Not (myFontDistance Is Nothing) Then
                    myFontDistance.Dispose()
                    myFontDistance = Nothing
                End If
                If Not (myFontTimeStamp Is Nothing) Then
                    myFontTimeStamp.Dispose()
                    myFontTimeStamp = Nothing
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChatWindow))
        Me.CLog = New System.Windows.Forms.RichTextBox
        Me.CMessage = New System.Windows.Forms.TextBox
        Me.CSend = New System.Windows.Forms.Button
        Me.CCompleteNickname = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CLog
        '
        Me.CLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CLog.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CLog.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CLog.HideSelection = False
        Me.CLog.Location = New System.Drawing.Point(0, 0)
        Me.CLog.Name = "CLog"
        Me.CLog.ReadOnly = True
        Me.CLog.Size = New System.Drawing.Size(482, 262)
        Me.CLog.TabIndex = 3
        Me.CLog.Text = ""
        '
        'CMessage
        '
        Me.CMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMessage.Location = New System.Drawing.Point(3, 266)
        Me.CMessage.Multiline = True
        Me.CMessage.Name = "CMessage"
        Me.CMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CMessage.Size = New System.Drawing.Size(390, 48)
        Me.CMessage.TabIndex = 0
        '
        'CSend
        '
        Me.CSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSend.Enabled = False
        Me.CSend.Location = New System.Drawing.Point(399, 266)
        Me.CSend.Name = "CSend"
        Me.CSend.Size = New System.Drawing.Size(80, 23)
        Me.CSend.TabIndex = 1
        Me.CSend.Text = "&Senden"
        Me.CSend.UseVisualStyleBackColor = True
        '
        'CCompleteNickname
        '
        Me.CCompleteNickname.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCompleteNickname.Enabled = False
        Me.CCompleteNickname.Location = New System.Drawing.Point(399, 291)
        Me.CCompleteNickname.Name = "CCompleteNickname"
        Me.CCompleteNickname.Size = New System.Drawing.Size(80, 23)
        Me.CCompleteNickname.TabIndex = 2
        Me.CCompleteNickname.Text = "&Name"
        Me.CCompleteNickname.UseVisualStyleBackColor = True
        '
        'ChatWindow
        '
        Me.AcceptButton = Me.CSend
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 317)
        Me.Controls.Add(Me.CCompleteNickname)
        Me.Controls.Add(Me.CLog)
        Me.Controls.Add(Me.CMessage)
        Me.Controls.Add(Me.CSend)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ChatWindow"
        Me.Text = "Chat"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CLog As System.Windows.Forms.RichTextBox
    Friend WithEvents CMessage As System.Windows.Forms.TextBox
    Friend WithEvents CSend As System.Windows.Forms.Button
    Friend WithEvents CCompleteNickname As System.Windows.Forms.Button

End Class
