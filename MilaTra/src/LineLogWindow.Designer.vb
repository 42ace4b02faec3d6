<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineLogWindow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineLogWindow))
        Me.CListBox = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'CListBox
        '
        Me.CListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CListBox.FormattingEnabled = True
        Me.CListBox.HorizontalScrollbar = True
        Me.CListBox.IntegralHeight = False
        Me.CListBox.ItemHeight = 16
        Me.CListBox.Location = New System.Drawing.Point(0, 0)
        Me.CListBox.Name = "CListBox"
        Me.CListBox.Size = New System.Drawing.Size(419, 100)
        Me.CListBox.TabIndex = 0
        '
        'LineLogWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 100)
        Me.Controls.Add(Me.CListBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LineLogWindow"
        Me.Text = "Protokollierung"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CListBox As System.Windows.Forms.ListBox
End Class
