<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoTextControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutoTextControl))
        Me.CAutoTextList = New System.Windows.Forms.ListBox()
        Me.CDelete = New System.Windows.Forms.Button()
        Me.CSend = New System.Windows.Forms.Button()
        Me.CAppend = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CAdd = New System.Windows.Forms.Button()
        Me.CEdit = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CAutoTextList
        '
        Me.CAutoTextList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CAutoTextList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CAutoTextList.FormattingEnabled = True
        Me.CAutoTextList.ItemHeight = 16
        Me.CAutoTextList.Location = New System.Drawing.Point(0, 23)
        Me.CAutoTextList.Name = "CAutoTextList"
        Me.CAutoTextList.Size = New System.Drawing.Size(150, 176)
        Me.CAutoTextList.TabIndex = 1
        Me.CToolTip.SetToolTip(Me.CAutoTextList, "AutoText; Doppelklick zum Senden")
        '
        'CDelete
        '
        Me.CDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.CDelete, 2)
        Me.CDelete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDelete.Enabled = False
        Me.CDelete.Image = CType(resources.GetObject("CDelete.Image"), System.Drawing.Image)
        Me.CDelete.Location = New System.Drawing.Point(99, 3)
        Me.CDelete.Name = "CDelete"
        Me.CDelete.Size = New System.Drawing.Size(48, 26)
        Me.CDelete.TabIndex = 2
        Me.CToolTip.SetToolTip(Me.CDelete, "Löschen")
        Me.CDelete.UseVisualStyleBackColor = True
        '
        'CSend
        '
        Me.CSend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.CSend, 3)
        Me.CSend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CSend.Enabled = False
        Me.CSend.Image = CType(resources.GetObject("CSend.Image"), System.Drawing.Image)
        Me.CSend.Location = New System.Drawing.Point(75, 35)
        Me.CSend.Name = "CSend"
        Me.CSend.Size = New System.Drawing.Size(72, 26)
        Me.CSend.TabIndex = 4
        Me.CToolTip.SetToolTip(Me.CSend, "Anfügen und Senden")
        Me.CSend.UseVisualStyleBackColor = True
        '
        'CAppend
        '
        Me.CAppend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.CAppend, 3)
        Me.CAppend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CAppend.Enabled = False
        Me.CAppend.Image = CType(resources.GetObject("CAppend.Image"), System.Drawing.Image)
        Me.CAppend.Location = New System.Drawing.Point(3, 35)
        Me.CAppend.Name = "CAppend"
        Me.CAppend.Size = New System.Drawing.Size(66, 26)
        Me.CAppend.TabIndex = 3
        Me.CToolTip.SetToolTip(Me.CAppend, "Anfügen")
        Me.CAppend.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "AutoText"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CAdd
        '
        Me.CAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.CAdd, 2)
        Me.CAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CAdd.Image = CType(resources.GetObject("CAdd.Image"), System.Drawing.Image)
        Me.CAdd.Location = New System.Drawing.Point(3, 3)
        Me.CAdd.Name = "CAdd"
        Me.CAdd.Size = New System.Drawing.Size(42, 26)
        Me.CAdd.TabIndex = 0
        Me.CToolTip.SetToolTip(Me.CAdd, "Hinzufügen")
        Me.CAdd.UseVisualStyleBackColor = True
        '
        'CEdit
        '
        Me.CEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.CEdit, 2)
        Me.CEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CEdit.Enabled = False
        Me.CEdit.Image = CType(resources.GetObject("CEdit.Image"), System.Drawing.Image)
        Me.CEdit.Location = New System.Drawing.Point(51, 3)
        Me.CEdit.Name = "CEdit"
        Me.CEdit.Size = New System.Drawing.Size(42, 26)
        Me.CEdit.TabIndex = 1
        Me.CToolTip.SetToolTip(Me.CEdit, "Bearbeiten")
        Me.CEdit.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Controls.Add(Me.CAdd, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CEdit, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CAppend, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CDelete, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CSend, 3, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 204)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(150, 64)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'AutoTextControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CAutoTextList)
        Me.Name = "AutoTextControl"
        Me.Size = New System.Drawing.Size(150, 271)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CAutoTextList As System.Windows.Forms.ListBox
    Friend WithEvents CDelete As System.Windows.Forms.Button
    Friend WithEvents CSend As System.Windows.Forms.Button
    Friend WithEvents CAppend As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CAdd As System.Windows.Forms.Button
    Friend WithEvents CEdit As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CToolTip As System.Windows.Forms.ToolTip
End Class
