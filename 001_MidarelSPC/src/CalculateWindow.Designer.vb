<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalculateWindow
	Inherits BaseWindow

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso Not (Me.components Is Nothing) Then
			Me.components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim CustomFormatter7 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter13 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter6 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter5 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter4 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter3 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter12 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter11 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter10 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter2 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter1 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter9 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter8 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter14 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter15 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Dim CustomFormatter16 As PSC.Framework.Globalization.Formatter.CustomFormatter = New PSC.Framework.Globalization.Formatter.CustomFormatter
		Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
		Me.HeatTemperatureOutsideComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.CoolTemperatureOutsideComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.ComparisonCheckBox = New System.Windows.Forms.CheckBox
		Me.ItemComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.ItemLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.HeatOperationHyphenLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.CoolOperationHyphenLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.NameLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.NoTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
		Me.UnitDeleteButton = New PSC.Framework.UI.Forms.Control.BasicButton
		Me.UnitAddButton = New PSC.Framework.UI.Forms.Control.BasicButton
		Me.UnitComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.WorkComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.HeatTemperatureStartComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.CoolTemperatureStartComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.CityComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.CountryComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.PatternComboBox = New PSC.Framework.UI.Forms.Control.BasicComboBox
		Me.NameTextBox = New PSC.Framework.UI.Forms.Control.BasicTextBox
		Me.ForwardButton = New PSC.Framework.UI.Forms.Control.BasicButton
		Me.PreviousButton = New PSC.Framework.UI.Forms.Control.BasicButton
		Me.UnitLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.WorkLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.HourLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.HeatOperationLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.HeatTemperatureStartLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.CoolOperationLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.CoolTemperatureStartLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.CityLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.ExitActionButton = New PSC.Framework.UI.Forms.Control.BasicButton
		Me.CalculateButton = New PSC.Framework.UI.Forms.Control.BasicButton
		Me.CountryLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.PatternLabel = New PSC.Framework.UI.Forms.Control.BasicLabel
		Me.HeatOperationToDateTimePicker = New System.Windows.Forms.DateTimePicker
		Me.HeatOperationFromDateTimePicker = New System.Windows.Forms.DateTimePicker
		Me.CoolOperationToDateTimePicker = New System.Windows.Forms.DateTimePicker
		Me.CoolOperationFromDateTimePicker = New System.Windows.Forms.DateTimePicker
		Me.UnitListView = New System.Windows.Forms.ListView
		Me.NO = New System.Windows.Forms.ColumnHeader
		Me.SMMS = New System.Windows.Forms.ColumnHeader
		Me.MMS = New System.Windows.Forms.ColumnHeader
		Me.Other = New System.Windows.Forms.ColumnHeader
		Me.EmptyImageList = New System.Windows.Forms.ImageList(Me.components)
		Me.HourPanel = New System.Windows.Forms.Panel
		Me.Hour24CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour23CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour22CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour21CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour20CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour19CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour18CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour17CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour16CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour15CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour14CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour13CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour12CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour11CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour10CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour09CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour08CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour07CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour06CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour05CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour04CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour03CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour02CheckBox = New System.Windows.Forms.CheckBox
		Me.Hour01CheckBox = New System.Windows.Forms.CheckBox
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
		Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.FileCalculateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
		Me.FileExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.HelpAboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
		Me.CalculateToolStripButton = New System.Windows.Forms.ToolStripButton
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.ExitToolStripButton = New System.Windows.Forms.ToolStripButton
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
		Me.ToolStripContainer1.ContentPanel.SuspendLayout()
		Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
		Me.ToolStripContainer1.SuspendLayout()
		Me.HourPanel.SuspendLayout()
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
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HeatTemperatureOutsideComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CoolTemperatureOutsideComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ComparisonCheckBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ItemComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ItemLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HeatOperationHyphenLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CoolOperationHyphenLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.NameLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.NoTextBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UnitDeleteButton)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UnitAddButton)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UnitComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.WorkComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HeatTemperatureStartComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CoolTemperatureStartComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CityComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CountryComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.PatternComboBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.NameTextBox)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ForwardButton)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.PreviousButton)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UnitLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.WorkLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HourLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HeatOperationLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HeatTemperatureStartLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CoolOperationLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CoolTemperatureStartLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CityLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ExitActionButton)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CalculateButton)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CountryLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.PatternLabel)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HeatOperationToDateTimePicker)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HeatOperationFromDateTimePicker)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CoolOperationToDateTimePicker)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.CoolOperationFromDateTimePicker)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UnitListView)
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.HourPanel)
		Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(665, 694)
		Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStripContainer1.Name = "ToolStripContainer1"
		Me.ToolStripContainer1.Size = New System.Drawing.Size(665, 743)
		Me.ToolStripContainer1.TabIndex = 0
		Me.ToolStripContainer1.Text = "ToolStripContainer1"
		'
		'ToolStripContainer1.TopToolStripPanel
		'
		Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
		Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
		'
		'HeatTemperatureOutsideComboBox
		'
		Me.HeatTemperatureOutsideComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.HeatTemperatureOutsideComboBox.Location = New System.Drawing.Point(502, 322)
		Me.HeatTemperatureOutsideComboBox.Name = "HeatTemperatureOutsideComboBox"
		Me.HeatTemperatureOutsideComboBox.Size = New System.Drawing.Size(104, 20)
		Me.HeatTemperatureOutsideComboBox.TabIndex = 23
		Me.HeatTemperatureOutsideComboBox.Visible = False
		'
		'CoolTemperatureOutsideComboBox
		'
		Me.CoolTemperatureOutsideComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CoolTemperatureOutsideComboBox.Location = New System.Drawing.Point(502, 242)
		Me.CoolTemperatureOutsideComboBox.Name = "CoolTemperatureOutsideComboBox"
		Me.CoolTemperatureOutsideComboBox.Size = New System.Drawing.Size(104, 20)
		Me.CoolTemperatureOutsideComboBox.TabIndex = 16
		Me.CoolTemperatureOutsideComboBox.Visible = False
		'
		'ComparisonCheckBox
		'
		Me.ComparisonCheckBox.Location = New System.Drawing.Point(300, 16)
		Me.ComparisonCheckBox.Name = "ComparisonCheckBox"
		Me.ComparisonCheckBox.Size = New System.Drawing.Size(196, 24)
		Me.ComparisonCheckBox.TabIndex = 4
		Me.ComparisonCheckBox.Text = "Competitor Comparison"
		'
		'ItemComboBox
		'
		Me.ItemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ItemComboBox.Location = New System.Drawing.Point(180, 194)
		Me.ItemComboBox.Name = "ItemComboBox"
		Me.ItemComboBox.Size = New System.Drawing.Size(316, 20)
		Me.ItemComboBox.TabIndex = 13
		'
		'ItemLabel
		'
		Me.ItemLabel.BackColor = System.Drawing.SystemColors.Control
		Me.ItemLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter7.FormatPattern = ""
		Me.ItemLabel.CustomFormatter = CustomFormatter7
		Me.ItemLabel.Location = New System.Drawing.Point(12, 190)
		Me.ItemLabel.Name = "ItemLabel"
		Me.ItemLabel.Size = New System.Drawing.Size(152, 28)
		Me.ItemLabel.TabIndex = 12
		Me.ItemLabel.Text = "Item"
		Me.ItemLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ItemLabel.Value = "Item"
		'
		'HeatOperationHyphenLabel
		'
		Me.HeatOperationHyphenLabel.AutoSize = True
		CustomFormatter13.FormatPattern = ""
		Me.HeatOperationHyphenLabel.CustomFormatter = CustomFormatter13
		Me.HeatOperationHyphenLabel.Location = New System.Drawing.Point(328, 358)
		Me.HeatOperationHyphenLabel.Name = "HeatOperationHyphenLabel"
		Me.HeatOperationHyphenLabel.Size = New System.Drawing.Size(11, 12)
		Me.HeatOperationHyphenLabel.TabIndex = 26
		Me.HeatOperationHyphenLabel.Text = "-"
		Me.HeatOperationHyphenLabel.Value = "-"
		'
		'CoolOperationHyphenLabel
		'
		Me.CoolOperationHyphenLabel.AutoSize = True
		CustomFormatter6.FormatPattern = ""
		Me.CoolOperationHyphenLabel.CustomFormatter = CustomFormatter6
		Me.CoolOperationHyphenLabel.Location = New System.Drawing.Point(328, 278)
		Me.CoolOperationHyphenLabel.Name = "CoolOperationHyphenLabel"
		Me.CoolOperationHyphenLabel.Size = New System.Drawing.Size(11, 12)
		Me.CoolOperationHyphenLabel.TabIndex = 19
		Me.CoolOperationHyphenLabel.Text = "-"
		Me.CoolOperationHyphenLabel.Value = "-"
		'
		'NameLabel
		'
		Me.NameLabel.AutoSize = True
		CustomFormatter5.FormatPattern = ""
		Me.NameLabel.CustomFormatter = CustomFormatter5
		Me.NameLabel.Location = New System.Drawing.Point(180, 51)
		Me.NameLabel.Name = "NameLabel"
		Me.NameLabel.Size = New System.Drawing.Size(61, 12)
		Me.NameLabel.TabIndex = 5
		Me.NameLabel.Text = "New / Edit"
		Me.NameLabel.Value = "New / Edit"
		'
		'NoTextBox
		'
		Me.NoTextBox.BackColor = System.Drawing.Color.White
		CustomFormatter4.FormatPattern = ""
		Me.NoTextBox.CustomFormatter = CustomFormatter4
		Me.NoTextBox.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.NoTextBox.Location = New System.Drawing.Point(220, 12)
		Me.NoTextBox.Name = "NoTextBox"
		Me.NoTextBox.ReadOnly = True
		Me.NoTextBox.Size = New System.Drawing.Size(28, 26)
		Me.NoTextBox.TabIndex = 2
		Me.NoTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'UnitDeleteButton
		'
		Me.UnitDeleteButton.BackColor = System.Drawing.SystemColors.Control
		Me.UnitDeleteButton.ForeColor = System.Drawing.Color.Red
		Me.UnitDeleteButton.Location = New System.Drawing.Point(546, 532)
		Me.UnitDeleteButton.Name = "UnitDeleteButton"
		Me.UnitDeleteButton.Size = New System.Drawing.Size(94, 23)
		Me.UnitDeleteButton.TabIndex = 35
		Me.UnitDeleteButton.Text = "Delete"
		Me.UnitDeleteButton.UseVisualStyleBackColor = False
		'
		'UnitAddButton
		'
		Me.UnitAddButton.BackColor = System.Drawing.SystemColors.Control
		Me.UnitAddButton.Location = New System.Drawing.Point(446, 532)
		Me.UnitAddButton.Name = "UnitAddButton"
		Me.UnitAddButton.Size = New System.Drawing.Size(94, 23)
		Me.UnitAddButton.TabIndex = 34
		Me.UnitAddButton.Text = "Add"
		Me.UnitAddButton.UseVisualStyleBackColor = False
		'
		'UnitComboBox
		'
		Me.UnitComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.UnitComboBox.Location = New System.Drawing.Point(180, 502)
		Me.UnitComboBox.Name = "UnitComboBox"
		Me.UnitComboBox.Size = New System.Drawing.Size(316, 20)
		Me.UnitComboBox.TabIndex = 33
		'
		'WorkComboBox
		'
		Me.WorkComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.WorkComboBox.Location = New System.Drawing.Point(180, 466)
		Me.WorkComboBox.Name = "WorkComboBox"
		Me.WorkComboBox.Size = New System.Drawing.Size(316, 20)
		Me.WorkComboBox.TabIndex = 31
		'
		'HeatTemperatureStartComboBox
		'
		Me.HeatTemperatureStartComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.HeatTemperatureStartComboBox.Location = New System.Drawing.Point(180, 322)
		Me.HeatTemperatureStartComboBox.Name = "HeatTemperatureStartComboBox"
		Me.HeatTemperatureStartComboBox.Size = New System.Drawing.Size(316, 20)
		Me.HeatTemperatureStartComboBox.TabIndex = 22
		'
		'CoolTemperatureStartComboBox
		'
		Me.CoolTemperatureStartComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CoolTemperatureStartComboBox.Location = New System.Drawing.Point(180, 242)
		Me.CoolTemperatureStartComboBox.Name = "CoolTemperatureStartComboBox"
		Me.CoolTemperatureStartComboBox.Size = New System.Drawing.Size(316, 20)
		Me.CoolTemperatureStartComboBox.TabIndex = 15
		'
		'CityComboBox
		'
		Me.CityComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CityComboBox.Location = New System.Drawing.Point(180, 162)
		Me.CityComboBox.Name = "CityComboBox"
		Me.CityComboBox.Size = New System.Drawing.Size(316, 20)
		Me.CityComboBox.TabIndex = 11
		'
		'CountryComboBox
		'
		Me.CountryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CountryComboBox.Location = New System.Drawing.Point(180, 130)
		Me.CountryComboBox.Name = "CountryComboBox"
		Me.CountryComboBox.Size = New System.Drawing.Size(316, 20)
		Me.CountryComboBox.TabIndex = 9
		'
		'PatternComboBox
		'
		Me.PatternComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.PatternComboBox.Location = New System.Drawing.Point(180, 98)
		Me.PatternComboBox.Name = "PatternComboBox"
		Me.PatternComboBox.Size = New System.Drawing.Size(316, 20)
		Me.PatternComboBox.TabIndex = 7
		'
		'NameTextBox
		'
		CustomFormatter3.FormatPattern = ""
		Me.NameTextBox.CustomFormatter = CustomFormatter3
		Me.NameTextBox.Location = New System.Drawing.Point(180, 70)
		Me.NameTextBox.Name = "NameTextBox"
		Me.NameTextBox.Size = New System.Drawing.Size(316, 19)
		Me.NameTextBox.TabIndex = 6
		'
		'ForwardButton
		'
		Me.ForwardButton.BackColor = System.Drawing.SystemColors.Control
		Me.ForwardButton.Image = My.Resources.Resources.MoveNextArrowGreen16
		Me.ForwardButton.Location = New System.Drawing.Point(260, 12)
		Me.ForwardButton.Name = "ForwardButton"
		Me.ForwardButton.Size = New System.Drawing.Size(28, 28)
		Me.ForwardButton.TabIndex = 3
		Me.ForwardButton.UseVisualStyleBackColor = False
		'
		'PreviousButton
		'
		Me.PreviousButton.BackColor = System.Drawing.SystemColors.Control
		Me.PreviousButton.Image = My.Resources.Resources.MovePreviousArrowGreen16
		Me.PreviousButton.Location = New System.Drawing.Point(180, 12)
		Me.PreviousButton.Name = "PreviousButton"
		Me.PreviousButton.Size = New System.Drawing.Size(28, 28)
		Me.PreviousButton.TabIndex = 1
		Me.PreviousButton.UseVisualStyleBackColor = False
		'
		'UnitLabel
		'
		Me.UnitLabel.BackColor = System.Drawing.SystemColors.Control
		Me.UnitLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter12.FormatPattern = ""
		Me.UnitLabel.CustomFormatter = CustomFormatter12
		Me.UnitLabel.Location = New System.Drawing.Point(12, 498)
		Me.UnitLabel.Name = "UnitLabel"
		Me.UnitLabel.Size = New System.Drawing.Size(152, 28)
		Me.UnitLabel.TabIndex = 32
		Me.UnitLabel.Text = "Outdoor unit Model Name"
		Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.UnitLabel.Value = "Outdoor unit Model Name"
		'
		'WorkLabel
		'
		Me.WorkLabel.BackColor = System.Drawing.SystemColors.Control
		Me.WorkLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter11.FormatPattern = ""
		Me.WorkLabel.CustomFormatter = CustomFormatter11
		Me.WorkLabel.Location = New System.Drawing.Point(12, 462)
		Me.WorkLabel.Name = "WorkLabel"
		Me.WorkLabel.Size = New System.Drawing.Size(152, 28)
		Me.WorkLabel.TabIndex = 30
		Me.WorkLabel.Text = "Operating Day(Week)"
		Me.WorkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.WorkLabel.Value = "Operating Day(Week)"
		'
		'HourLabel
		'
		Me.HourLabel.BackColor = System.Drawing.SystemColors.Control
		Me.HourLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter10.FormatPattern = ""
		Me.HourLabel.CustomFormatter = CustomFormatter10
		Me.HourLabel.Location = New System.Drawing.Point(12, 398)
		Me.HourLabel.Name = "HourLabel"
		Me.HourLabel.Size = New System.Drawing.Size(152, 28)
		Me.HourLabel.TabIndex = 28
		Me.HourLabel.Text = "Operating Time"
		Me.HourLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.HourLabel.Value = "Operating Time"
		'
		'HeatOperationLabel
		'
		Me.HeatOperationLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.HeatOperationLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter2.FormatPattern = ""
		Me.HeatOperationLabel.CustomFormatter = CustomFormatter2
		Me.HeatOperationLabel.Location = New System.Drawing.Point(12, 350)
		Me.HeatOperationLabel.Name = "HeatOperationLabel"
		Me.HeatOperationLabel.Size = New System.Drawing.Size(152, 28)
		Me.HeatOperationLabel.TabIndex = 24
		Me.HeatOperationLabel.Text = "Heating Operating period"
		Me.HeatOperationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.HeatOperationLabel.Value = "Heating Operating period"
		'
		'HeatTemperatureStartLabel
		'
		Me.HeatTemperatureStartLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.HeatTemperatureStartLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter1.FormatPattern = ""
		Me.HeatTemperatureStartLabel.CustomFormatter = CustomFormatter1
		Me.HeatTemperatureStartLabel.Location = New System.Drawing.Point(12, 318)
		Me.HeatTemperatureStartLabel.Name = "HeatTemperatureStartLabel"
		Me.HeatTemperatureStartLabel.Size = New System.Drawing.Size(152, 28)
		Me.HeatTemperatureStartLabel.TabIndex = 21
		Me.HeatTemperatureStartLabel.Text = "Heating Start Temp."
		Me.HeatTemperatureStartLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.HeatTemperatureStartLabel.Value = "Heating Start Temp."
		'
		'CoolOperationLabel
		'
		Me.CoolOperationLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.CoolOperationLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter9.FormatPattern = ""
		Me.CoolOperationLabel.CustomFormatter = CustomFormatter9
		Me.CoolOperationLabel.Location = New System.Drawing.Point(12, 270)
		Me.CoolOperationLabel.Name = "CoolOperationLabel"
		Me.CoolOperationLabel.Size = New System.Drawing.Size(152, 28)
		Me.CoolOperationLabel.TabIndex = 17
		Me.CoolOperationLabel.Text = "Cooling Operating period"
		Me.CoolOperationLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CoolOperationLabel.Value = "Cooling Operating period"
		'
		'CoolTemperatureStartLabel
		'
		Me.CoolTemperatureStartLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.CoolTemperatureStartLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter8.FormatPattern = ""
		Me.CoolTemperatureStartLabel.CustomFormatter = CustomFormatter8
		Me.CoolTemperatureStartLabel.Location = New System.Drawing.Point(12, 238)
		Me.CoolTemperatureStartLabel.Name = "CoolTemperatureStartLabel"
		Me.CoolTemperatureStartLabel.Size = New System.Drawing.Size(152, 28)
		Me.CoolTemperatureStartLabel.TabIndex = 14
		Me.CoolTemperatureStartLabel.Text = "Cooling Start Temp."
		Me.CoolTemperatureStartLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CoolTemperatureStartLabel.Value = "Cooling Start Temp."
		'
		'CityLabel
		'
		Me.CityLabel.BackColor = System.Drawing.SystemColors.Control
		Me.CityLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter14.FormatPattern = ""
		Me.CityLabel.CustomFormatter = CustomFormatter14
		Me.CityLabel.Location = New System.Drawing.Point(12, 158)
		Me.CityLabel.Name = "CityLabel"
		Me.CityLabel.Size = New System.Drawing.Size(152, 28)
		Me.CityLabel.TabIndex = 10
		Me.CityLabel.Text = "Area"
		Me.CityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CityLabel.Value = "Area"
		'
		'ExitActionButton
		'
		Me.ExitActionButton.BackColor = System.Drawing.SystemColors.Control
		Me.ExitActionButton.Location = New System.Drawing.Point(520, 134)
		Me.ExitActionButton.Name = "ExitActionButton"
		Me.ExitActionButton.Size = New System.Drawing.Size(136, 48)
		Me.ExitActionButton.TabIndex = 38
		Me.ExitActionButton.Text = "Return"
		Me.ExitActionButton.UseVisualStyleBackColor = False
		'
		'CalculateButton
		'
		Me.CalculateButton.BackColor = System.Drawing.SystemColors.Control
		Me.CalculateButton.Location = New System.Drawing.Point(520, 70)
		Me.CalculateButton.Name = "CalculateButton"
		Me.CalculateButton.Size = New System.Drawing.Size(136, 48)
		Me.CalculateButton.TabIndex = 37
		Me.CalculateButton.Text = "Calculate"
		Me.CalculateButton.UseVisualStyleBackColor = False
		'
		'CountryLabel
		'
		Me.CountryLabel.BackColor = System.Drawing.SystemColors.Control
		Me.CountryLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter15.FormatPattern = ""
		Me.CountryLabel.CustomFormatter = CustomFormatter15
		Me.CountryLabel.Location = New System.Drawing.Point(12, 126)
		Me.CountryLabel.Name = "CountryLabel"
		Me.CountryLabel.Size = New System.Drawing.Size(152, 28)
		Me.CountryLabel.TabIndex = 8
		Me.CountryLabel.Text = "Country"
		Me.CountryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CountryLabel.Value = "Country"
		'
		'PatternLabel
		'
		Me.PatternLabel.BackColor = System.Drawing.Color.White
		Me.PatternLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		CustomFormatter16.FormatPattern = ""
		Me.PatternLabel.CustomFormatter = CustomFormatter16
		Me.PatternLabel.Location = New System.Drawing.Point(12, 12)
		Me.PatternLabel.Name = "PatternLabel"
		Me.PatternLabel.Size = New System.Drawing.Size(152, 28)
		Me.PatternLabel.TabIndex = 0
		Me.PatternLabel.Text = "Calculate Pattern"
		Me.PatternLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.PatternLabel.Value = "Calculate Pattern"
		'
		'HeatOperationToDateTimePicker
		'
		Me.HeatOperationToDateTimePicker.CustomFormat = "MM/dd"
		Me.HeatOperationToDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.HeatOperationToDateTimePicker.Location = New System.Drawing.Point(372, 354)
		Me.HeatOperationToDateTimePicker.Name = "HeatOperationToDateTimePicker"
		Me.HeatOperationToDateTimePicker.Size = New System.Drawing.Size(124, 19)
		Me.HeatOperationToDateTimePicker.TabIndex = 27
		'
		'HeatOperationFromDateTimePicker
		'
		Me.HeatOperationFromDateTimePicker.CustomFormat = "MM/dd"
		Me.HeatOperationFromDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.HeatOperationFromDateTimePicker.Location = New System.Drawing.Point(180, 354)
		Me.HeatOperationFromDateTimePicker.Name = "HeatOperationFromDateTimePicker"
		Me.HeatOperationFromDateTimePicker.Size = New System.Drawing.Size(124, 19)
		Me.HeatOperationFromDateTimePicker.TabIndex = 25
		'
		'CoolOperationToDateTimePicker
		'
		Me.CoolOperationToDateTimePicker.CustomFormat = "MM/dd"
		Me.CoolOperationToDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.CoolOperationToDateTimePicker.Location = New System.Drawing.Point(372, 274)
		Me.CoolOperationToDateTimePicker.Name = "CoolOperationToDateTimePicker"
		Me.CoolOperationToDateTimePicker.Size = New System.Drawing.Size(124, 19)
		Me.CoolOperationToDateTimePicker.TabIndex = 20
		'
		'CoolOperationFromDateTimePicker
		'
		Me.CoolOperationFromDateTimePicker.CustomFormat = "MM/dd"
		Me.CoolOperationFromDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.CoolOperationFromDateTimePicker.Location = New System.Drawing.Point(180, 274)
		Me.CoolOperationFromDateTimePicker.Name = "CoolOperationFromDateTimePicker"
		Me.CoolOperationFromDateTimePicker.Size = New System.Drawing.Size(124, 19)
		Me.CoolOperationFromDateTimePicker.TabIndex = 18
		'
		'UnitListView
		'
		Me.UnitListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NO, Me.SMMS, Me.MMS, Me.Other})
		Me.UnitListView.FullRowSelect = True
		Me.UnitListView.GridLines = True
		Me.UnitListView.HideSelection = False
		Me.UnitListView.Location = New System.Drawing.Point(180, 559)
		Me.UnitListView.MultiSelect = False
		Me.UnitListView.Name = "UnitListView"
		Me.UnitListView.Size = New System.Drawing.Size(468, 103)
		Me.UnitListView.SmallImageList = Me.EmptyImageList
		Me.UnitListView.TabIndex = 36
		Me.UnitListView.UseCompatibleStateImageBehavior = False
		Me.UnitListView.View = System.Windows.Forms.View.Details
		'
		'NO
		'
		Me.NO.Text = "No"
		Me.NO.Width = 50
		'
		'SMMS
		'
		Me.SMMS.Text = "Super Moduler Multi"
		Me.SMMS.Width = 200
		'
		'MMS
		'
		Me.MMS.Text = "Modular Multi"
		Me.MMS.Width = 200
		'
		'Other
		'
		Me.Other.Text = ""
		'
		'EmptyImageList
		'
		Me.EmptyImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.EmptyImageList.ImageSize = New System.Drawing.Size(1, 16)
		Me.EmptyImageList.TransparentColor = System.Drawing.Color.Transparent
		'
		'HourPanel
		'
		Me.HourPanel.Controls.Add(Me.Hour24CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour23CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour22CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour21CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour20CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour19CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour18CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour17CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour16CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour15CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour14CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour13CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour12CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour11CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour10CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour09CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour08CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour07CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour06CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour05CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour04CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour03CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour02CheckBox)
		Me.HourPanel.Controls.Add(Me.Hour01CheckBox)
		Me.HourPanel.Location = New System.Drawing.Point(172, 390)
		Me.HourPanel.Name = "HourPanel"
		Me.HourPanel.Size = New System.Drawing.Size(396, 72)
		Me.HourPanel.TabIndex = 29
		Me.HourPanel.Tag = "Locked"
		'
		'Hour24CheckBox
		'
		Me.Hour24CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour24CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour24CheckBox.Location = New System.Drawing.Point(360, 38)
		Me.Hour24CheckBox.Name = "Hour24CheckBox"
		Me.Hour24CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour24CheckBox.TabIndex = 23
		Me.Hour24CheckBox.Text = "24"
		Me.Hour24CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour24CheckBox.UseVisualStyleBackColor = False
		'
		'Hour23CheckBox
		'
		Me.Hour23CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour23CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour23CheckBox.Location = New System.Drawing.Point(328, 38)
		Me.Hour23CheckBox.Name = "Hour23CheckBox"
		Me.Hour23CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour23CheckBox.TabIndex = 22
		Me.Hour23CheckBox.Text = "23"
		Me.Hour23CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour23CheckBox.UseVisualStyleBackColor = False
		'
		'Hour22CheckBox
		'
		Me.Hour22CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour22CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour22CheckBox.Location = New System.Drawing.Point(296, 38)
		Me.Hour22CheckBox.Name = "Hour22CheckBox"
		Me.Hour22CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour22CheckBox.TabIndex = 21
		Me.Hour22CheckBox.Text = "22"
		Me.Hour22CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour22CheckBox.UseVisualStyleBackColor = False
		'
		'Hour21CheckBox
		'
		Me.Hour21CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour21CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour21CheckBox.Location = New System.Drawing.Point(264, 38)
		Me.Hour21CheckBox.Name = "Hour21CheckBox"
		Me.Hour21CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour21CheckBox.TabIndex = 20
		Me.Hour21CheckBox.Text = "21"
		Me.Hour21CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour21CheckBox.UseVisualStyleBackColor = False
		'
		'Hour20CheckBox
		'
		Me.Hour20CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour20CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour20CheckBox.Location = New System.Drawing.Point(232, 38)
		Me.Hour20CheckBox.Name = "Hour20CheckBox"
		Me.Hour20CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour20CheckBox.TabIndex = 19
		Me.Hour20CheckBox.Text = "20"
		Me.Hour20CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour20CheckBox.UseVisualStyleBackColor = False
		'
		'Hour19CheckBox
		'
		Me.Hour19CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour19CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour19CheckBox.Location = New System.Drawing.Point(200, 38)
		Me.Hour19CheckBox.Name = "Hour19CheckBox"
		Me.Hour19CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour19CheckBox.TabIndex = 18
		Me.Hour19CheckBox.Text = "19"
		Me.Hour19CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour19CheckBox.UseVisualStyleBackColor = False
		'
		'Hour18CheckBox
		'
		Me.Hour18CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour18CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour18CheckBox.Location = New System.Drawing.Point(168, 38)
		Me.Hour18CheckBox.Name = "Hour18CheckBox"
		Me.Hour18CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour18CheckBox.TabIndex = 17
		Me.Hour18CheckBox.Text = "18"
		Me.Hour18CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour18CheckBox.UseVisualStyleBackColor = False
		'
		'Hour17CheckBox
		'
		Me.Hour17CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour17CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour17CheckBox.Location = New System.Drawing.Point(136, 38)
		Me.Hour17CheckBox.Name = "Hour17CheckBox"
		Me.Hour17CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour17CheckBox.TabIndex = 16
		Me.Hour17CheckBox.Text = "17"
		Me.Hour17CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour17CheckBox.UseVisualStyleBackColor = False
		'
		'Hour16CheckBox
		'
		Me.Hour16CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour16CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour16CheckBox.Location = New System.Drawing.Point(104, 38)
		Me.Hour16CheckBox.Name = "Hour16CheckBox"
		Me.Hour16CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour16CheckBox.TabIndex = 15
		Me.Hour16CheckBox.Text = "16"
		Me.Hour16CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour16CheckBox.UseVisualStyleBackColor = False
		'
		'Hour15CheckBox
		'
		Me.Hour15CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour15CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour15CheckBox.Location = New System.Drawing.Point(72, 38)
		Me.Hour15CheckBox.Name = "Hour15CheckBox"
		Me.Hour15CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour15CheckBox.TabIndex = 14
		Me.Hour15CheckBox.Text = "15"
		Me.Hour15CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour15CheckBox.UseVisualStyleBackColor = False
		'
		'Hour14CheckBox
		'
		Me.Hour14CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour14CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour14CheckBox.Location = New System.Drawing.Point(40, 38)
		Me.Hour14CheckBox.Name = "Hour14CheckBox"
		Me.Hour14CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour14CheckBox.TabIndex = 13
		Me.Hour14CheckBox.Text = "14"
		Me.Hour14CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour14CheckBox.UseVisualStyleBackColor = False
		'
		'Hour13CheckBox
		'
		Me.Hour13CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour13CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour13CheckBox.Location = New System.Drawing.Point(8, 38)
		Me.Hour13CheckBox.Name = "Hour13CheckBox"
		Me.Hour13CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour13CheckBox.TabIndex = 12
		Me.Hour13CheckBox.Text = "13"
		Me.Hour13CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour13CheckBox.UseVisualStyleBackColor = False
		'
		'Hour12CheckBox
		'
		Me.Hour12CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour12CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour12CheckBox.Location = New System.Drawing.Point(360, 6)
		Me.Hour12CheckBox.Name = "Hour12CheckBox"
		Me.Hour12CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour12CheckBox.TabIndex = 11
		Me.Hour12CheckBox.Text = "12"
		Me.Hour12CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour12CheckBox.UseVisualStyleBackColor = False
		'
		'Hour11CheckBox
		'
		Me.Hour11CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour11CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour11CheckBox.Location = New System.Drawing.Point(328, 6)
		Me.Hour11CheckBox.Name = "Hour11CheckBox"
		Me.Hour11CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour11CheckBox.TabIndex = 10
		Me.Hour11CheckBox.Text = "11"
		Me.Hour11CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour11CheckBox.UseVisualStyleBackColor = False
		'
		'Hour10CheckBox
		'
		Me.Hour10CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour10CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour10CheckBox.Location = New System.Drawing.Point(296, 6)
		Me.Hour10CheckBox.Name = "Hour10CheckBox"
		Me.Hour10CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour10CheckBox.TabIndex = 9
		Me.Hour10CheckBox.Text = "10"
		Me.Hour10CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour10CheckBox.UseVisualStyleBackColor = False
		'
		'Hour09CheckBox
		'
		Me.Hour09CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour09CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour09CheckBox.Location = New System.Drawing.Point(264, 6)
		Me.Hour09CheckBox.Name = "Hour09CheckBox"
		Me.Hour09CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour09CheckBox.TabIndex = 8
		Me.Hour09CheckBox.Text = "9"
		Me.Hour09CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour09CheckBox.UseVisualStyleBackColor = False
		'
		'Hour08CheckBox
		'
		Me.Hour08CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour08CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour08CheckBox.Location = New System.Drawing.Point(232, 6)
		Me.Hour08CheckBox.Name = "Hour08CheckBox"
		Me.Hour08CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour08CheckBox.TabIndex = 7
		Me.Hour08CheckBox.Text = "8"
		Me.Hour08CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour08CheckBox.UseVisualStyleBackColor = False
		'
		'Hour07CheckBox
		'
		Me.Hour07CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour07CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour07CheckBox.Location = New System.Drawing.Point(200, 6)
		Me.Hour07CheckBox.Name = "Hour07CheckBox"
		Me.Hour07CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour07CheckBox.TabIndex = 6
		Me.Hour07CheckBox.Text = "7"
		Me.Hour07CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour07CheckBox.UseVisualStyleBackColor = False
		'
		'Hour06CheckBox
		'
		Me.Hour06CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour06CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour06CheckBox.Location = New System.Drawing.Point(168, 6)
		Me.Hour06CheckBox.Name = "Hour06CheckBox"
		Me.Hour06CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour06CheckBox.TabIndex = 5
		Me.Hour06CheckBox.Text = "6"
		Me.Hour06CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour06CheckBox.UseVisualStyleBackColor = False
		'
		'Hour05CheckBox
		'
		Me.Hour05CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour05CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour05CheckBox.Location = New System.Drawing.Point(136, 6)
		Me.Hour05CheckBox.Name = "Hour05CheckBox"
		Me.Hour05CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour05CheckBox.TabIndex = 4
		Me.Hour05CheckBox.Text = "5"
		Me.Hour05CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour05CheckBox.UseVisualStyleBackColor = False
		'
		'Hour04CheckBox
		'
		Me.Hour04CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour04CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour04CheckBox.Location = New System.Drawing.Point(104, 6)
		Me.Hour04CheckBox.Name = "Hour04CheckBox"
		Me.Hour04CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour04CheckBox.TabIndex = 3
		Me.Hour04CheckBox.Text = "4"
		Me.Hour04CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour04CheckBox.UseVisualStyleBackColor = False
		'
		'Hour03CheckBox
		'
		Me.Hour03CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour03CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour03CheckBox.Location = New System.Drawing.Point(72, 6)
		Me.Hour03CheckBox.Name = "Hour03CheckBox"
		Me.Hour03CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour03CheckBox.TabIndex = 2
		Me.Hour03CheckBox.Text = "3"
		Me.Hour03CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour03CheckBox.UseVisualStyleBackColor = False
		'
		'Hour02CheckBox
		'
		Me.Hour02CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour02CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour02CheckBox.Location = New System.Drawing.Point(40, 6)
		Me.Hour02CheckBox.Name = "Hour02CheckBox"
		Me.Hour02CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour02CheckBox.TabIndex = 1
		Me.Hour02CheckBox.Text = "2"
		Me.Hour02CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour02CheckBox.UseVisualStyleBackColor = False
		'
		'Hour01CheckBox
		'
		Me.Hour01CheckBox.Appearance = System.Windows.Forms.Appearance.Button
		Me.Hour01CheckBox.BackColor = System.Drawing.SystemColors.Control
		Me.Hour01CheckBox.Location = New System.Drawing.Point(8, 6)
		Me.Hour01CheckBox.Name = "Hour01CheckBox"
		Me.Hour01CheckBox.Size = New System.Drawing.Size(28, 28)
		Me.Hour01CheckBox.TabIndex = 0
		Me.Hour01CheckBox.Text = "1"
		Me.Hour01CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Hour01CheckBox.UseVisualStyleBackColor = False
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
		Me.MenuStrip1.Size = New System.Drawing.Size(665, 24)
		Me.MenuStrip1.TabIndex = 0
		Me.MenuStrip1.Text = "MenuStrip1"
		'
		'FileToolStripMenuItem
		'
		Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileCalculateToolStripMenuItem, Me.ToolStripMenuItem1, Me.FileExitToolStripMenuItem})
		Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
		Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
		Me.FileToolStripMenuItem.Text = "&File"
		'
		'FileCalculateToolStripMenuItem
		'
		Me.FileCalculateToolStripMenuItem.Image = My.Resources.Resources.ScientificCalculator16
		Me.FileCalculateToolStripMenuItem.Name = "FileCalculateToolStripMenuItem"
		Me.FileCalculateToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
		Me.FileCalculateToolStripMenuItem.Text = "&Calculate"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		Me.ToolStripMenuItem1.Size = New System.Drawing.Size(115, 6)
		'
		'FileExitToolStripMenuItem
		'
		Me.FileExitToolStripMenuItem.Image = My.Resources.Resources._Exit
		Me.FileExitToolStripMenuItem.Name = "FileExitToolStripMenuItem"
		Me.FileExitToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
		Me.FileExitToolStripMenuItem.Text = "&Close"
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
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalculateToolStripButton, Me.ToolStripSeparator1, Me.ExitToolStripButton})
		Me.ToolStrip1.Location = New System.Drawing.Point(3, 24)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(62, 25)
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
		Me.ExitToolStripButton.Text = "Close"
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 721)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(665, 22)
		Me.StatusStrip1.TabIndex = 2
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'CalculateWindow
		'
		Me.ClientSize = New System.Drawing.Size(665, 743)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.ToolStripContainer1)
		Me.Name = "CalculateWindow"
		Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
		Me.ToolStripContainer1.ContentPanel.PerformLayout()
		Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
		Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
		Me.ToolStripContainer1.ResumeLayout(False)
		Me.ToolStripContainer1.PerformLayout()
		Me.HourPanel.ResumeLayout(False)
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
	Friend WithEvents FileCalculateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents FileExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpAboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents CalculateToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ExitToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents ComparisonCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents ItemComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents ItemLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents HeatOperationHyphenLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents CoolOperationHyphenLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents NameLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents NoTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
	Friend WithEvents UnitDeleteButton As PSC.Framework.UI.Forms.Control.BasicButton
	Friend WithEvents UnitAddButton As PSC.Framework.UI.Forms.Control.BasicButton
	Friend WithEvents UnitComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents WorkComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents HeatTemperatureStartComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents CoolTemperatureStartComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents CityComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents CountryComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents PatternComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents NameTextBox As PSC.Framework.UI.Forms.Control.BasicTextBox
	Friend WithEvents ForwardButton As PSC.Framework.UI.Forms.Control.BasicButton
	Friend WithEvents PreviousButton As PSC.Framework.UI.Forms.Control.BasicButton
	Friend WithEvents UnitLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents WorkLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents HourLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents HeatOperationLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents HeatTemperatureStartLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents CoolOperationLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents CoolTemperatureStartLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents CityLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents ExitActionButton As PSC.Framework.UI.Forms.Control.BasicButton
	Friend WithEvents CalculateButton As PSC.Framework.UI.Forms.Control.BasicButton
	Friend WithEvents CountryLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents PatternLabel As PSC.Framework.UI.Forms.Control.BasicLabel
	Friend WithEvents HeatOperationToDateTimePicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents HeatOperationFromDateTimePicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents CoolOperationToDateTimePicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents CoolOperationFromDateTimePicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents UnitListView As System.Windows.Forms.ListView
	Friend WithEvents NO As System.Windows.Forms.ColumnHeader
	Friend WithEvents SMMS As System.Windows.Forms.ColumnHeader
	Friend WithEvents MMS As System.Windows.Forms.ColumnHeader
	Friend WithEvents Other As System.Windows.Forms.ColumnHeader
	Friend WithEvents HourPanel As System.Windows.Forms.Panel
	Friend WithEvents Hour24CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour23CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour22CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour21CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour20CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour19CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour18CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour17CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour16CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour15CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour14CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour13CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour12CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour11CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour10CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour09CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour08CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour07CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour06CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour05CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour04CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour03CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour02CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents Hour01CheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents CoolTemperatureOutsideComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents HeatTemperatureOutsideComboBox As PSC.Framework.UI.Forms.Control.BasicComboBox
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents EmptyImageList As System.Windows.Forms.ImageList

End Class
