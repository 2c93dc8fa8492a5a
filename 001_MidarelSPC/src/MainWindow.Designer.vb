<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
    Inherits Midarel.SPC.BaseWindow

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.ExportLabel = New PSC.Framework.UI.Forms.[Control].BasicLabel()
        Me.ExportButton = New PSC.Framework.UI.Forms.[Control].BasicButton()
        Me.ImportLabel = New PSC.Framework.UI.Forms.[Control].BasicLabel()
        Me.ImportButton = New PSC.Framework.UI.Forms.[Control].BasicButton()
        Me.CalculateLabel = New PSC.Framework.UI.Forms.[Control].BasicLabel()
        Me.CalculateButton = New PSC.Framework.UI.Forms.[Control].BasicButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCalculateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpAboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.CalculateToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ImportToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ExportToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ExportLabel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ExportButton)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ImportLabel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ImportButton)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CalculateLabel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CalculateButton)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(474, 246)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(474, 295)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'ExportLabel
        '
        Me.ExportLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ExportLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ExportLabel.Location = New System.Drawing.Point(137, 150)
        Me.ExportLabel.Name = "ExportLabel"
        Me.ExportLabel.Size = New System.Drawing.Size(328, 60)
        Me.ExportLabel.TabIndex = 5
        Me.ExportLabel.Text = "ファイルをエクスポートします"
        Me.ExportLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(9, 150)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(120, 60)
        Me.ExportButton.TabIndex = 4
        Me.ExportButton.Text = "エクスポート"
        '
        'ImportLabel
        '
        Me.ImportLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ImportLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImportLabel.Location = New System.Drawing.Point(137, 82)
        Me.ImportLabel.Name = "ImportLabel"
        Me.ImportLabel.Size = New System.Drawing.Size(328, 60)
        Me.ImportLabel.TabIndex = 3
        Me.ImportLabel.Text = "ファイルをインポートします"
        Me.ImportLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImportButton
        '
        Me.ImportButton.Location = New System.Drawing.Point(9, 82)
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.Size = New System.Drawing.Size(120, 60)
        Me.ImportButton.TabIndex = 2
        Me.ImportButton.Text = "インポート"
        '
        'CalculateLabel
        '
        Me.CalculateLabel.BackColor = System.Drawing.SystemColors.Control
        Me.CalculateLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CalculateLabel.Location = New System.Drawing.Point(137, 14)
        Me.CalculateLabel.Name = "CalculateLabel"
        Me.CalculateLabel.Size = New System.Drawing.Size(328, 60)
        Me.CalculateLabel.TabIndex = 1
        Me.CalculateLabel.Text = "期間消費電力を算出します"
        Me.CalculateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CalculateButton
        '
        Me.CalculateButton.Location = New System.Drawing.Point(9, 14)
        Me.CalculateButton.Name = "CalculateButton"
        Me.CalculateButton.Size = New System.Drawing.Size(120, 60)
        Me.CalculateButton.TabIndex = 0
        Me.CalculateButton.Text = "電力算出"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(474, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileCalculateToolStripMenuItem, Me.FileExportToolStripMenuItem, Me.FileImportToolStripMenuItem, Me.ToolStripMenuItem1, Me.FileExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'FileCalculateToolStripMenuItem
        '
        Me.FileCalculateToolStripMenuItem.Image = My.Resources.Resources.ScientificCalculator16
        Me.FileCalculateToolStripMenuItem.Name = "FileCalculateToolStripMenuItem"
        Me.FileCalculateToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FileCalculateToolStripMenuItem.Text = "&Calculate"
        '
        'FileExportToolStripMenuItem
        '
        Me.FileExportToolStripMenuItem.Image = My.Resources.Resources.DownloadFile16
        Me.FileExportToolStripMenuItem.Name = "FileExportToolStripMenuItem"
        Me.FileExportToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FileExportToolStripMenuItem.Text = "&Export"
        '
        'FileImportToolStripMenuItem
        '
        Me.FileImportToolStripMenuItem.Image = My.Resources.Resources.UploadFile16
        Me.FileImportToolStripMenuItem.Name = "FileImportToolStripMenuItem"
        Me.FileImportToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FileImportToolStripMenuItem.Text = "&Import"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'FileExitToolStripMenuItem
        '
        Me.FileExitToolStripMenuItem.Image = My.Resources.Resources._Exit
        Me.FileExitToolStripMenuItem.Name = "FileExitToolStripMenuItem"
        Me.FileExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FileExitToolStripMenuItem.Text = "E&xit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpAboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HelpAboutToolStripMenuItem
        '
        Me.HelpAboutToolStripMenuItem.Name = "HelpAboutToolStripMenuItem"
        Me.HelpAboutToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.HelpAboutToolStripMenuItem.Text = "&About"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalculateToolStripButton, Me.ImportToolStripButton, Me.ExportToolStripButton, Me.ToolStripSeparator1, Me.ExitToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 26)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(108, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'CalculateToolStripButton
        '
        Me.CalculateToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CalculateToolStripButton.Image = My.Resources.Resources.ScientificCalculator16
        Me.CalculateToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalculateToolStripButton.Name = "CalculateToolStripButton"
        Me.CalculateToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CalculateToolStripButton.Text = "ToolStripButton1"
        '
        'ImportToolStripButton
        '
        Me.ImportToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImportToolStripButton.Image = My.Resources.Resources.UploadFile16
        Me.ImportToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImportToolStripButton.Name = "ImportToolStripButton"
        Me.ImportToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ImportToolStripButton.Text = "ToolStripButton2"
        '
        'ExportToolStripButton
        '
        Me.ExportToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExportToolStripButton.Image = My.Resources.Resources.DownloadFile16
        Me.ExportToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportToolStripButton.Name = "ExportToolStripButton"
        Me.ExportToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExportToolStripButton.Text = "ToolStripButton3"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ExitToolStripButton
        '
        Me.ExitToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExitToolStripButton.Image = My.Resources.Resources._Exit
        Me.ExitToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExitToolStripButton.Name = "ExitToolStripButton"
        Me.ExitToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExitToolStripButton.Text = "ToolStripButton4"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 273)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(474, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'MainWindow
        '
        Me.ClientSize = New System.Drawing.Size(474, 295)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainWindow"
        Me.Text = "Seasonal Power Consumption"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalculateToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImportToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileCalculateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpAboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportLabel As PSC.Framework.UI.Forms.[Control].BasicLabel
    Friend WithEvents ExportButton As PSC.Framework.UI.Forms.[Control].BasicButton
    Friend WithEvents ImportLabel As PSC.Framework.UI.Forms.[Control].BasicLabel
    Friend WithEvents ImportButton As PSC.Framework.UI.Forms.[Control].BasicButton
    Friend WithEvents CalculateLabel As PSC.Framework.UI.Forms.[Control].BasicLabel
    Friend WithEvents CalculateButton As PSC.Framework.UI.Forms.[Control].BasicButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip

End Class
