<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SoundOnOwnNickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.LoggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CFontDialog = New System.Windows.Forms.FontDialog
        Me.CSplitterTopic = New System.Windows.Forms.Splitter
        Me.CNicksAutoTextSplitterPanel = New System.Windows.Forms.SplitContainer
        Me.CNicknames = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CRightSplitter = New System.Windows.Forms.Splitter
        Me.CMdiManagerToolStrip = New DranoFen.WinForms.Controls.MdiManagerToolStrip
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.CSearchPanel = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.CSearchText = New System.Windows.Forms.TextBox
        Me.CSearchUp = New System.Windows.Forms.Button
        Me.CSearchDown = New System.Windows.Forms.Button
        Me.CAutoTextControl = New MilaTra.AutoTextControl
        Me.CTopicControl = New MilaTra.TopicControl
        Me.MenuStrip1.SuspendLayout()
        Me.CNicksAutoTextSplitterPanel.Panel1.SuspendLayout()
        Me.CNicksAutoTextSplitterPanel.Panel2.SuspendLayout()
        Me.CNicksAutoTextSplitterPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.CSearchPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.WindowToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.MdiWindowListItem = Me.WindowToolStripMenuItem
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(702, 28)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "CMenuStrip"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem, Me.DisconnectToolStripMenuItem, Me.ToolStripSeparator1, Me.CloseToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(57, 24)
        Me.FileToolStripMenuItem.Text = "&Datei"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.ConnectToolStripMenuItem.Text = "&Verbinden..."
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.DisconnectToolStripMenuItem.Text = "&Trennen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(186, 6)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.CloseToolStripMenuItem.Text = "&Beenden"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.CopyToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(93, 24)
        Me.EditToolStripMenuItem.Text = "&Bearbeiten"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Enabled = False
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(232, 24)
        Me.SelectAllToolStripMenuItem.Text = "&Alles markieren"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Enabled = False
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(232, 24)
        Me.CopyToolStripMenuItem.Text = "&Kopieren"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoConnectToolStripMenuItem, Me.SoundOnOwnNickToolStripMenuItem, Me.FontToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(83, 24)
        Me.OptionsToolStripMenuItem.Text = "&Optionen"
        '
        'AutoConnectToolStripMenuItem
        '
        Me.AutoConnectToolStripMenuItem.Name = "AutoConnectToolStripMenuItem"
        Me.AutoConnectToolStripMenuItem.Size = New System.Drawing.Size(299, 24)
        Me.AutoConnectToolStripMenuItem.Text = "&Automatisch verbinden"
        '
        'SoundOnOwnNickToolStripMenuItem
        '
        Me.SoundOnOwnNickToolStripMenuItem.Name = "SoundOnOwnNickToolStripMenuItem"
        Me.SoundOnOwnNickToolStripMenuItem.Size = New System.Drawing.Size(299, 24)
        Me.SoundOnOwnNickToolStripMenuItem.Text = "&Tonsignal bei eigenem Nickname"
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(299, 24)
        Me.FontToolStripMenuItem.Text = "&Schriftart..."
        '
        'WindowToolStripMenuItem
        '
        Me.WindowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TileHorizontalToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem, Me.ToolStripSeparator2, Me.LoggingToolStripMenuItem, Me.ToolStripSeparator3})
        Me.WindowToolStripMenuItem.Name = "WindowToolStripMenuItem"
        Me.WindowToolStripMenuItem.Size = New System.Drawing.Size(68, 24)
        Me.WindowToolStripMenuItem.Text = "&Fenster"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(203, 24)
        Me.TileHorizontalToolStripMenuItem.Text = "&Untereinander"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(203, 24)
        Me.TileVerticalToolStripMenuItem.Text = "&Nebeneinander"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(203, 24)
        Me.CascadeToolStripMenuItem.Text = "&Überlappend"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(203, 24)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Symbole anordnen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(200, 6)
        '
        'LoggingToolStripMenuItem
        '
        Me.LoggingToolStripMenuItem.Name = "LoggingToolStripMenuItem"
        Me.LoggingToolStripMenuItem.Size = New System.Drawing.Size(203, 24)
        Me.LoggingToolStripMenuItem.Text = "&Protokollierung"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(200, 6)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(28, 24)
        Me.HelpToolStripMenuItem.Text = "&?"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(113, 24)
        Me.InfoToolStripMenuItem.Text = "&Info..."
        '
        'CFontDialog
        '
        Me.CFontDialog.FontMustExist = True
        Me.CFontDialog.ShowColor = True
        '
        'CSplitterTopic
        '
        Me.CSplitterTopic.Dock = System.Windows.Forms.DockStyle.Top
        Me.CSplitterTopic.Location = New System.Drawing.Point(0, 128)
        Me.CSplitterTopic.Name = "CSplitterTopic"
        Me.CSplitterTopic.Size = New System.Drawing.Size(702, 3)
        Me.CSplitterTopic.TabIndex = 3
        Me.CSplitterTopic.TabStop = False
        '
        'CNicksAutoTextSplitterPanel
        '
        Me.CNicksAutoTextSplitterPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.CNicksAutoTextSplitterPanel.Location = New System.Drawing.Point(552, 131)
        Me.CNicksAutoTextSplitterPanel.Name = "CNicksAutoTextSplitterPanel"
        Me.CNicksAutoTextSplitterPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'CNicksAutoTextSplitterPanel.Panel1
        '
        Me.CNicksAutoTextSplitterPanel.Panel1.Controls.Add(Me.CNicknames)
        Me.CNicksAutoTextSplitterPanel.Panel1.Controls.Add(Me.Label1)
        '
        'CNicksAutoTextSplitterPanel.Panel2
        '
        Me.CNicksAutoTextSplitterPanel.Panel2.Controls.Add(Me.CAutoTextControl)
        Me.CNicksAutoTextSplitterPanel.Size = New System.Drawing.Size(150, 466)
        Me.CNicksAutoTextSplitterPanel.SplitterDistance = 231
        Me.CNicksAutoTextSplitterPanel.TabIndex = 2
        '
        'CNicknames
        '
        Me.CNicknames.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CNicknames.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CNicknames.Enabled = False
        Me.CNicknames.FormattingEnabled = True
        Me.CNicknames.IntegralHeight = False
        Me.CNicknames.ItemHeight = 16
        Me.CNicknames.Location = New System.Drawing.Point(0, 23)
        Me.CNicknames.Name = "CNicknames"
        Me.CNicknames.Size = New System.Drawing.Size(150, 208)
        Me.CNicknames.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nicks"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CRightSplitter
        '
        Me.CRightSplitter.Dock = System.Windows.Forms.DockStyle.Right
        Me.CRightSplitter.Location = New System.Drawing.Point(549, 131)
        Me.CRightSplitter.Name = "CRightSplitter"
        Me.CRightSplitter.Size = New System.Drawing.Size(3, 466)
        Me.CRightSplitter.TabIndex = 5
        Me.CRightSplitter.TabStop = False
        '
        'CMdiManagerToolStrip
        '
        Me.CMdiManagerToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CMdiManagerToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.CMdiManagerToolStrip.Location = New System.Drawing.Point(0, 28)
        Me.CMdiManagerToolStrip.ManagedMdiParent = Nothing
        Me.CMdiManagerToolStrip.Name = "CMdiManagerToolStrip"
        Me.CMdiManagerToolStrip.Size = New System.Drawing.Size(702, 0)
        Me.CMdiManagerToolStrip.TabIndex = 7
        Me.CMdiManagerToolStrip.Text = "MdiManagerToolStrip1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.CTopicControl, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CSearchPanel, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 28)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(702, 100)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'CSearchPanel
        '
        Me.CSearchPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSearchPanel.Controls.Add(Me.CSearchDown)
        Me.CSearchPanel.Controls.Add(Me.CSearchUp)
        Me.CSearchPanel.Controls.Add(Me.CSearchText)
        Me.CSearchPanel.Controls.Add(Me.Label2)
        Me.CSearchPanel.Enabled = False
        Me.CSearchPanel.Location = New System.Drawing.Point(3, 63)
        Me.CSearchPanel.Name = "CSearchPanel"
        Me.CSearchPanel.Size = New System.Drawing.Size(696, 34)
        Me.CSearchPanel.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Suchen:"
        '
        'CSearchText
        '
        Me.CSearchText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSearchText.Location = New System.Drawing.Point(75, 6)
        Me.CSearchText.Name = "CSearchText"
        Me.CSearchText.Size = New System.Drawing.Size(544, 22)
        Me.CSearchText.TabIndex = 1
        '
        'CSearchUp
        '
        Me.CSearchUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSearchUp.Image = My.Resources.Resources.SearchUp
        Me.CSearchUp.Location = New System.Drawing.Point(625, 3)
        Me.CSearchUp.Name = "CSearchUp"
        Me.CSearchUp.Size = New System.Drawing.Size(28, 28)
        Me.CSearchUp.TabIndex = 2
        Me.CSearchUp.UseVisualStyleBackColor = True
        '
        'CSearchDown
        '
        Me.CSearchDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSearchDown.Image = My.Resources.Resources.SearchDown
        Me.CSearchDown.Location = New System.Drawing.Point(659, 3)
        Me.CSearchDown.Name = "CSearchDown"
        Me.CSearchDown.Size = New System.Drawing.Size(28, 28)
        Me.CSearchDown.TabIndex = 3
        Me.CSearchDown.UseVisualStyleBackColor = True
        '
        'CAutoTextControl
        '
        Me.CAutoTextControl.AutoTextList = Nothing
        Me.CAutoTextControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CAutoTextControl.Location = New System.Drawing.Point(0, 0)
        Me.CAutoTextControl.Name = "CAutoTextControl"
        Me.CAutoTextControl.Size = New System.Drawing.Size(150, 231)
        Me.CAutoTextControl.TabIndex = 0
        '
        'CTopicControl
        '
        Me.CTopicControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTopicControl.BackColor = System.Drawing.SystemColors.Control
        Me.CTopicControl.Enabled = False
        Me.CTopicControl.Location = New System.Drawing.Point(3, 3)
        Me.CTopicControl.MinimumSize = New System.Drawing.Size(160, 52)
        Me.CTopicControl.Name = "CTopicControl"
        Me.CTopicControl.Size = New System.Drawing.Size(696, 54)
        Me.CTopicControl.TabIndex = 1
        Me.CTopicControl.Topic = ""
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(702, 597)
        Me.Controls.Add(Me.CRightSplitter)
        Me.Controls.Add(Me.CNicksAutoTextSplitterPanel)
        Me.Controls.Add(Me.CSplitterTopic)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.CMdiManagerToolStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.Text = "SF Chat"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.CNicksAutoTextSplitterPanel.Panel1.ResumeLayout(False)
        Me.CNicksAutoTextSplitterPanel.Panel2.ResumeLayout(False)
        Me.CNicksAutoTextSplitterPanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.CSearchPanel.ResumeLayout(False)
        Me.CSearchPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrangeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoundOnOwnNickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CFontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CTopicControl As MilaTra.TopicControl
    Friend WithEvents LoggingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CSplitterTopic As System.Windows.Forms.Splitter
    Friend WithEvents CNicksAutoTextSplitterPanel As System.Windows.Forms.SplitContainer
    Friend WithEvents CAutoTextControl As MilaTra.AutoTextControl
    Friend WithEvents CNicknames As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CRightSplitter As System.Windows.Forms.Splitter
    Friend WithEvents CMdiManagerToolStrip As DranoFen.WinForms.Controls.MdiManagerToolStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CSearchPanel As System.Windows.Forms.Panel
    Friend WithEvents CSearchDown As System.Windows.Forms.Button
    Friend WithEvents CSearchUp As System.Windows.Forms.Button
    Friend WithEvents CSearchText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
