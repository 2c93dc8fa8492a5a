' Lets the user edit saved calculation patterns and export one of them as an Excel workbook, with
' the owning window hidden while this form is open. Initialize reads the project through
' ProjectManager, fills the lookup combo boxes from the shared Parameter data, and sets the
' pattern number to 0. NoTextBox holds the current pattern number, and every change to it reloads
' the controls from _project.Patterns. Calculating copies the controls back into a pattern, hands
' it to ExcelFileManager, and then reloads the page. On closing, the user may save _project again.
Imports PSC.Framework.UI.Forms.Control
Imports Midarel.SPC.Manager
Imports Midarel.SPC.Entity

Public Class CalculateWindow
#Region "Constructor"
	Public Sub New()

		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

	End Sub

#End Region

#Region "Variable"
	Private _progress As ProgressDialog
	''' <summary>
	''' Project loaded in Initialize and changed in place by SetPatternEntity; FormClosing writes
	''' this same object back when the user answers Yes.
	''' </summary>
	Private _project As Entity.ProjectEntity
#End Region

#Region "Control Event"
	Private Sub CalculateWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
	Handles MyBase.FormClosed
		Try
			' Initialize hid the owner, so closing this window brings the owner back.
			Me.Owner.Show()
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub CalculateWindow_FormClosing(ByVal sender As Object _
		 , ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Try
			' Yes saves and closes, No closes without saving, and Cancel keeps the window open.
			Dim result As DialogResult = MessageManager.Show(MessageID.M201 _
			, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
			Select Case result
				Case Windows.Forms.DialogResult.Cancel
					e.Cancel = True
				Case Windows.Forms.DialogResult.Yes
					Dim saver As New ProjectManager()
					saver.Write(_project)
			End Select
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub FileCalculateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileCalculateToolStripMenuItem.Click
		' Menu items forward to toolbar buttons, which forward to the form buttons, so each action
		' has a single handler whichever control starts it.
		CalculateToolStripButton.PerformClick()
	End Sub

	Private Sub FileExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileExitToolStripMenuItem.Click
		ExitToolStripButton.PerformClick()
	End Sub

	Private Sub HelpAboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpAboutToolStripMenuItem.Click
		Try
			Using splash As New SplashWindow()
				' The hidden 32x32 hot corner and password dialog are armed only while secret mode
				' is off. An OK result still reloads the comparison data either way.
				If Not Parameter.SecretMode Then
					splash.CanRollChange = True
					splash.ClickableRange = New Rectangle(0, 0, 32, 32)
					splash.RollDialog = New PasswordDialog
				End If
				If splash.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
					' The comparison model list is read from the application folder joined with
					' the file name in the "Other" app setting. It is then used by
					' UnitAddButton_Click to fill the fourth list column.
					Dim path As String = String.Format("{0}\{1}", PSC.Framework.Util.AppUtils.GetAppPath _
					, PSC.Framework.Util.AppUtils.GetAppSetting("Other"))
					Dim reader As New ModelManager()
					Parameter.Others = reader.Read(path)
					Parameter.SecretMode = True
					ComparisonCheckBox.Visible = True
				End If
			End Using
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub CalculateToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculateToolStripButton.Click
		CalculateButton.PerformClick()
	End Sub

	Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click
		ExitActionButton.PerformClick()
	End Sub

	Private Sub CalculateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculateButton.Click
		Try
			' Check runs first, so an ApplicationException it throws stops the export and is shown
			' as a user message rather than as an error.
			Check()
			Execute()
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub ExitActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitActionButton.Click
		Try
			Me.Close()
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub NoTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoTextBox.TextChanged
		Try
			' Text that is not an integer, such as an empty box, ends up in ShowException. The
			' reload order matters: buttons, then fields, then the pattern list is rebuilt and its
			' index is set to the number. This works because combo index n is pattern n.
			Dim patternNo As Integer = Integer.Parse(NoTextBox.Text)
			ChangePatternButton(patternNo)
			GetPatternEntity(patternNo)
			SetPatternComboBox()
			PatternComboBox.SelectedIndex = patternNo
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub PreviousButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviousButton.Click
		Try
			Dim patternNo As Integer = Integer.Parse(NoTextBox.Text)
			' Pattern 0 is the "[New]" entry, so the number is never moved below it.
			If patternNo > 0 Then
				NoTextBox.Text = String.Format("{0}", patternNo - 1)
			End If
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub ForwardButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForwardButton.Click
		Try
			Dim patternNo As Integer = Integer.Parse(NoTextBox.Text)
			' No step forward happens when there are no patterns or when the number already equals
			' Patterns.Count.
			If _project.Patterns Is Nothing _
			OrElse patternNo = _project.Patterns.Count Then
				Exit Sub
			End If
			NoTextBox.Text = String.Format("{0}", patternNo + 1)
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub PatternComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PatternComboBox.SelectedIndexChanged
		Try
			NoTextBox.Text = String.Format("{0}", PatternComboBox.SelectedIndex)
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub CountryComboBox_SelectedValueChanged(ByVal sender As Object _
	 , ByVal e As System.EventArgs) Handles CountryComboBox.SelectedValueChanged
		Try
			' The city list depends on the selected country. It is rebuilt and its first city is
			' selected whenever the country changes, including the change GetPatternEntity makes.
			SetCityComboBox()
			If CityComboBox.Items.Count > 0 Then
				CityComboBox.SelectedIndex = 0
			End If
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub UnitAddButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnitAddButton.Click
		Try
			Dim selectedModel As ModelEntity = DirectCast(UnitComboBox.SelectedValue, ModelEntity)
			If selectedModel Is Nothing Then
				Exit Sub
			End If
			' At most 20 units are allowed; the 21st add raises the M202 message as an
			' ApplicationException.
			If UnitListView.Items.Count = 20 Then
				Throw New ApplicationException(MessageManager.GetMessage(MessageID.M202))
			End If
			Dim item As New ListViewItem()
			' Row layout: column 0 is the 1-based row number, 1 is NewName, 2 is OldName, and 3 is
			' the comparison OldName, which starts empty.
			item.Text = String.Format("{0}", UnitListView.Items.Count + 1)
			item.SubItems.Add(selectedModel.NewName)
			item.SubItems.Add(selectedModel.OldName)
			item.SubItems.Add(String.Empty)
			item.Tag = selectedModel
			UnitListView.Items.Add(item)
			If ComparisonCheckBox.Checked Then
				' With comparison on, every row is re-matched by NewName against Parameter.Others,
				' and the first match wins. A row without a match keeps the text it had.
				For Each tempListViewItem As ListViewItem In UnitListView.Items
					For Each otherModel As Entity.ModelEntity In Parameter.Others
						If otherModel.NewName.Equals(tempListViewItem.SubItems(1).Text) Then
							tempListViewItem.SubItems(3).Text = otherModel.OldName
							Exit For
						End If
					Next
				Next
			End If

		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub

	Private Sub UnitDeleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnitDeleteButton.Click
		Try
			If UnitListView.SelectedItems Is Nothing Then
				Exit Sub
			End If
			If MessageManager.Show(MessageID.M203 _
			, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
			= Windows.Forms.DialogResult.No Then
				Exit Sub
			End If
			For Each item As ListViewItem In UnitListView.SelectedItems
				UnitListView.Items.Remove(item)
			Next
			' Deleting leaves gaps, so rows are renumbered from 1. The comparison column is
			' cleared when comparison is off.
			For Index As Integer = 0 To UnitListView.Items.Count - 1
				Dim item As ListViewItem = UnitListView.Items(Index)
				item.Text = String.Format("{0}", Index + 1)
				If ComparisonCheckBox.Checked = False Then
					item.SubItems(3).Text = String.Empty
				End If
			Next
		Catch ex As ApplicationException
			ShowApplicationException(ex)
		Catch ex As Exception
			ShowException(ex)
		End Try
	End Sub
#End Region

#Region "Private Method"
	Protected Overrides Sub Initialize()
		MyBase.Initialize()
		'適用
		Me.Owner.Hide()
		'IOから情報を取得
		Dim loader As New ProjectManager()
		' _project must be loaded before SetPatternComboBox and the pattern buttons use it.
		' Setting NoTextBox to "0" last loads the "[New]" defaults, which needs every combo box to
		' be filled already.
		_project = loader.Read()
		ComparisonCheckBox.Visible = Parameter.SecretMode

		'パターンコンボボックス制御
		SetPatternComboBox()
		'国コンボボックス制御
		SetCountryComboBox()
		'アイテムコンボボックス制御
		SetItemComboBox()
		'温度コンボボックス制御
		SetTemperatureComboBox()
		'曜日コンボボックス制御
		SetWeekComboBox()
		'Model
		SetModelComboBox()
		If UnitComboBox.Items.Count > 0 Then
			UnitComboBox.SelectedIndex = 0
		End If
		NoTextBox.Text = "0"
	End Sub

	Private Sub SetCountryComboBox()
		If Parameter.Countries IsNot Nothing Then
			' Sorts the shared Parameter.Countries list in place, then binds an array copy of it.
			Parameter.Countries.Sort()
			CountryComboBox.DataSource = Parameter.Countries.ToArray
			CountryComboBox.DisplayMember = "Name"
		End If
	End Sub

	Private Sub SetCityComboBox()
		Dim Country As Entity.CountryInformationEntity _
		 = DirectCast(CountryComboBox.SelectedValue, Entity.CountryInformationEntity)

		' With no country selected, the city list is unbound rather than keeping the previous
		' country's cities.
		If Country Is Nothing Then
			CityComboBox.DataSource = Nothing
		Else
			Country.Cities.Sort()
			CityComboBox.DataSource = Country.Cities.ToArray
			CityComboBox.DisplayMember = "Name"
		End If
	End Sub

	Private Sub SetItemComboBox()
		If Parameter.Constant IsNot Nothing Then
			ItemComboBox.DataSource = Parameter.Constant.Coefficients.ToArray()
			ItemComboBox.DisplayMember = "Name"
		End If
	End Sub

	Private Sub SetTemperatureComboBox()
		If Parameter.Constant.Cools IsNot Nothing Then
			' Each entry's Key is the integer temperature and its Value is the label. For example,
			' Start 21 gives Key 21 shown as "21C". Setting SelectedValue to a number picks the
			' entry with that Key.
			Dim starts As New List(Of DictionaryEntry)
			Dim outsides As New List(Of DictionaryEntry)
			For Each temperature As Entity.TemperatureEntity In Parameter.Constant.Cools
				' Only enabled entries offer a start temperature, but every entry offers an
				' outside temperature.
				If temperature.Enabled Then
					starts.Add(New DictionaryEntry(temperature.Start _
					, String.Format("{0}C", temperature.Start)))
				End If
				outsides.Add(New DictionaryEntry(temperature.Outside _
				, String.Format("{0}C", temperature.Outside)))
			Next
			CoolTemperatureStartComboBox.DataSource = starts.ToArray()
			CoolTemperatureStartComboBox.ValueMember = "Key"
			CoolTemperatureStartComboBox.DisplayMember = "Value"

			CoolTemperatureOutsideComboBox.DataSource = outsides.ToArray()
			CoolTemperatureOutsideComboBox.ValueMember = "Key"
			CoolTemperatureOutsideComboBox.DisplayMember = "Value"
		End If


		If Parameter.Constant.Heats IsNot Nothing Then
			Dim starts As New List(Of DictionaryEntry)
			Dim outsides As New List(Of DictionaryEntry)
			For Each temperature As Entity.TemperatureEntity In Parameter.Constant.Heats
				If temperature.Enabled Then
					starts.Add(New DictionaryEntry(temperature.Start _
					, String.Format("{0}C", temperature.Start)))
				End If
				outsides.Add(New DictionaryEntry(temperature.Outside _
				, String.Format("{0}C", temperature.Outside)))
			Next
			HeatTemperatureStartComboBox.DataSource = starts.ToArray()
			HeatTemperatureStartComboBox.ValueMember = "Key"
			HeatTemperatureStartComboBox.DisplayMember = "Value"

			HeatTemperatureOutsideComboBox.DataSource = outsides.ToArray()
			HeatTemperatureOutsideComboBox.ValueMember = "Key"
			HeatTemperatureOutsideComboBox.DisplayMember = "Value"
		End If
	End Sub

	Private Sub SetWeekComboBox()
		WorkComboBox.Items.Clear()
		' Items are "1" to "7", so the index is the count minus one. Pattern.Work stores the
		' index, so "5" is saved as 4.
		For Index As Integer = 1 To 7
			WorkComboBox.Items.Add(String.Format("{0}", Index))
		Next
	End Sub

	Private Sub SetModelComboBox()
		If Parameter.Models IsNot Nothing Then
			UnitComboBox.DataSource = Parameter.Models.ToArray()
			UnitComboBox.DisplayMember = "NewName"
		End If

	End Sub

	Private Sub ChangePatternButton(ByVal patternNo As Integer)
		' Example with 3 patterns: number 0 turns Previous off and Forward on, number 1 turns both
		' on, and number 2 turns Forward off.
		If _project.Patterns Is Nothing OrElse _project.Patterns.Count = 0 Then
			PreviousButton.Enabled = False
			ForwardButton.Enabled = False
			Exit Sub
		End If
		If patternNo > 0 Then
			PreviousButton.Enabled = True
		Else
			PreviousButton.Enabled = False
		End If
		If patternNo < _project.Patterns.Count - 1 Then
			ForwardButton.Enabled = True
		Else
			ForwardButton.Enabled = False
		End If
	End Sub

	Private Sub SetPatternComboBox()
		' Item 0 is always "[New]". Names then follow for Patterns(1) onward, so with 3 patterns
		' the list is "[New]", name 1, name 2, and the combo index equals the pattern index.
		PatternComboBox.Items.Clear()
		PatternComboBox.Items.Add("[New]")
		If _project.Patterns Is Nothing Then
			Exit Sub
		End If
		For Index As Integer = 1 To _project.Patterns.Count - 1
			PatternComboBox.Items.Add(_project.Patterns(Index).Name)
		Next
	End Sub

	Private Sub GetPatternEntity(ByVal patternNo As Integer)
		' Number 0 resets to defaults: cool start 21 and outside 35, heat start 21 and outside 0,
		' both date ranges set to now, "5" work days, no hours, and no units.
		If patternNo = 0 Then
			NameTextBox.Text = String.Empty
			CountryComboBox.SelectedIndex = 0
			CityComboBox.SelectedIndex = 0
			ItemComboBox.SelectedIndex = 0

			CoolTemperatureStartComboBox.SelectedValue = 21
			CoolTemperatureOutsideComboBox.SelectedValue = 35
			CoolOperationFromDateTimePicker.Value = DateTime.Now
			CoolOperationToDateTimePicker.Value = DateTime.Now

			HeatTemperatureStartComboBox.SelectedValue = 21
			HeatTemperatureOutsideComboBox.SelectedValue = 0
			HeatOperationFromDateTimePicker.Value = DateTime.Now
			HeatOperationToDateTimePicker.Value = DateTime.Now
			WorkComboBox.SelectedItem = "5"
			' This default branch casts every control in HourPanel to CheckBox, so the panel is
			' expected to hold only check boxes here.
			For Each hourControl As Control In HourPanel.Controls
				DirectCast(hourControl, CheckBox).Checked = False
			Next
			UnitListView.Items.Clear()
		Else
			Dim pattern As Entity.PatternEntity _
			 = _project.Patterns(patternNo)
			NameTextBox.Text = pattern.Name
			' The country is selected before the city loop because changing the country rebuilds
			' CityComboBox through SelectedValueChanged. The city is then searched in the new
			' list.
			For Each Country As Entity.CountryInformationEntity In CountryComboBox.Items()
				If Country.Name = pattern.Country Then
					CountryComboBox.SelectedItem = Country
					Exit For
				End If
			Next
			For Each city As Entity.CityInformationEntity In CityComboBox.Items
				If city.Name = pattern.City Then
					CityComboBox.SelectedItem = city
					Exit For
				End If
			Next
			For Each Coefficient As Entity.CoefficientEntity In ItemComboBox.Items
				If Coefficient.No = pattern.Item Then
					ItemComboBox.SelectedItem = Coefficient
					Exit For
				End If
			Next
			CoolTemperatureStartComboBox.SelectedValue = pattern.CoolTemperatureStart
			' Outside temperatures are set to 35 and 0 instead of the values saved in the pattern.
			CoolTemperatureOutsideComboBox.SelectedValue = 35
			CoolOperationFromDateTimePicker.Value = pattern.CoolOperationFrom
			CoolOperationToDateTimePicker.Value = pattern.CoolOperationTo

			HeatTemperatureStartComboBox.SelectedValue = pattern.HeatTemperatureStart
			HeatTemperatureOutsideComboBox.SelectedValue = 0
			HeatOperationFromDateTimePicker.Value = pattern.HeatOperationFrom
			HeatOperationToDateTimePicker.Value = pattern.HeatOperationTo
			WorkComboBox.SelectedIndex = pattern.Work
			' Pattern.Hour is a comma-separated list in which "1" means checked. A control named
			' "Hour13CheckBox" reads entry 12.
			Dim hours() As String = pattern.Hour.Split(New Char() {","c})
			For Each hourControl As Control In HourPanel.Controls
				If hourControl.GetType.FullName = GetType(CheckBox).FullName Then
					Dim Index As Integer = _
					 Integer.Parse(hourControl.Name.Replace("Hour", String.Empty) _
					 .Replace("CheckBox", String.Empty)) - 1
					Select Case hours(Index)
						Case "1"
							DirectCast(hourControl, CheckBox).Checked = True
						Case Else
							DirectCast(hourControl, CheckBox).Checked = False
					End Select
				End If
			Next
			UnitListView.Items.Clear()
			' Units are restored by NewName in saved order, and names not found in
			' Parameter.Models are skipped. These rows get no Tag and an empty comparison column.
			For Each model As String In pattern.Models
				For Index As Integer = 0 To Parameter.Models.Count - 1
					If Parameter.Models(Index).NewName.Equals(model) Then
						Dim item As New ListViewItem()
						item.Text = String.Format("{0}", UnitListView.Items.Count + 1)
						item.SubItems.Add(Parameter.Models(Index).NewName)
						item.SubItems.Add(Parameter.Models(Index).OldName)
						item.SubItems.Add(String.Empty)
						UnitListView.Items.Add(item)
						Exit For
					End If
				Next
			Next
		End If
	End Sub

	Private Function SetPatternEntity(ByVal patternNo As Integer) As Integer
		Dim pattern As Entity.PatternEntity = Nothing
		' Number 0 means a new pattern. It is appended at the end, and that index is returned. For
		' example, with no patterns yet, slot 0 is created and the new pattern gets index 1.
		If patternNo = 0 Then
			If _project.Patterns Is Nothing Then
				_project.Patterns = New Entity.PatternCollection
				' Slot 0 stands for "[New]" and is never listed, so it holds an empty pattern.
				_project.Patterns.Add(New Entity.PatternEntity())
			End If
			patternNo = _project.Patterns.Count
			pattern = New Entity.PatternEntity()
			_project.Patterns.Add(pattern)
		Else
			pattern = _project.Patterns(patternNo)
		End If
		pattern.Name = NameTextBox.Text
		' These casts assume a country, city and item are selected; a missing selection fails here
		' before anything is exported.
		pattern.Country = DirectCast(CountryComboBox.SelectedValue, Entity.CountryInformationEntity).Name
		pattern.City = DirectCast(CityComboBox.SelectedValue, Entity.CityInformationEntity).Name
		pattern.Item = DirectCast(ItemComboBox.SelectedValue, Entity.CoefficientEntity).No

		' The stored temperature is the entry Key, the integer, not the "nC" label.
		pattern.CoolTemperatureStart = CInt(CType(CoolTemperatureStartComboBox.SelectedItem, DictionaryEntry).Key)
		pattern.CoolTemperatureOutside = CInt(CType(CoolTemperatureOutsideComboBox.SelectedItem, DictionaryEntry).Key)
		pattern.CoolOperationFrom = CoolOperationFromDateTimePicker.Value
		pattern.CoolOperationTo = CoolOperationToDateTimePicker.Value

		pattern.HeatTemperatureStart = CInt(CType(HeatTemperatureStartComboBox.SelectedItem, DictionaryEntry).Key)
		pattern.HeatTemperatureOutside = CInt(CType(HeatTemperatureOutsideComboBox.SelectedItem, DictionaryEntry).Key)
		pattern.HeatOperationFrom = HeatOperationFromDateTimePicker.Value
		pattern.HeatOperationTo = HeatOperationToDateTimePicker.Value
		pattern.Work = WorkComboBox.SelectedIndex
		' Holds 24 slots filled from the check box names, with the same Name-to-index rule that
		' GetPatternEntity reads back. A slot without a matching check box stays Nothing and joins
		' as an empty field.
		Dim hours(23) As String
		For Each hourControl As Control In HourPanel.Controls
			If hourControl.GetType.FullName = GetType(CheckBox).FullName Then
				Dim Index As Integer = _
				 Integer.Parse(hourControl.Name.Replace("Hour", String.Empty) _
				 .Replace("CheckBox", String.Empty)) - 1
				Select Case DirectCast(hourControl, CheckBox).Checked
					Case True
						hours(Index) = "1"
					Case False
						hours(Index) = "0"
				End Select
			End If
		Next
		pattern.Hour = String.Join(",", hours)
		' Units are saved by NewName (column 1), in list order, replacing the earlier list.
		pattern.Models.Clear()
		For Each item As ListViewItem In UnitListView.Items
			pattern.Models.Add(item.SubItems(1).Text())
		Next
		Return patternNo
	End Function

	Private Sub Check()

	End Sub

	Private Sub Execute()
		Dim Dialog As New SaveFileDialog
		With Dialog
			.AddExtension = True
			.CheckPathExists = True
			.DefaultExt = "xls"
			.FileName = "Seasonal Power Consumption.xls"
			.Filter = "Excel files (*.xls)|*.xls"
			' Cancelling the file dialog leaves the pattern unchanged, because the controls are
			' copied into it only after OK.
			If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
				Exit Sub
			End If
		End With
		' A new pattern gets its index here, and the workbook is written from that pattern
		' together with the shared Parameter data.
		Dim patternNo As Integer = SetPatternEntity(Integer.Parse(NoTextBox.Text))
		Dim pattern As Entity.PatternEntity = _project.Patterns(patternNo)
		Dim isComparison As Boolean = ComparisonCheckBox.Checked
		Dim writer As ExcelFileManager = New Manager.ExcelFileManager()
		writer.Write(Parameter, pattern, Dialog.FileName, isComparison)
		MessageManager.Show(MessageID.M204, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
		' After a "[New]" export, moving to the new number reloads the page and the rebuilt list
		' shows the new name. An existing pattern keeps its number, so the handler is called
		' directly to reload.
		If PatternComboBox.SelectedIndex = 0 Then
			NoTextBox.Text = String.Format("{0}", patternNo)
		Else
			NoTextBox_TextChanged(Nothing, Nothing)
		End If
	End Sub

#End Region

End Class
