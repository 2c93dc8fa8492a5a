' Imports a year of hourly temperature readings from an Excel sheet into a country and city that
' are either picked from the lists or typed as new names, then writes the whole country list back.
' Initialize hides the owner window and fills the country list, the country selection fills the
' city list, and the file path enables the import commands. Execute runs Import on a worker
' through a delegate while a modal progress dialog blocks the UI thread, and ImportCallback closes
' that dialog. The _progress field is shared by these three, so Execute creates it before the
' worker starts.
Imports PSC.Framework.Collections
Imports PSC.Framework.Traces
Imports PSC.Framework.UI.Forms.Control
Imports Midarel.SPC.Entity
Imports Midarel.SPC.Manager
Public Class ImportCountryWindow

    ''' <summary>
    ''' Replaced by each Execute; written by Import from the worker thread and closed by
    ''' ImportCallback.
    ''' </summary>
    Dim _progress As ProgressDialog

#Region "ClosedForm"
    Private Sub ImportCountryWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The owner was hidden in Initialize, so it is shown again however this window closes.
            Me.Owner.Show()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

#Region "MenuEvent"
    Private Sub FileOpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileOpenToolStripMenuItem.Click
        ' Menu items forward to the toolbar buttons, so each command has a single handler.
        OpenToolStripButton.PerformClick()
    End Sub

    Private Sub FileImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileImportToolStripMenuItem.Click
        ImportToolStripButton.PerformClick()
    End Sub

    Private Sub FileExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileExitToolStripMenuItem.Click
        ExitToolStripButton.PerformClick()
    End Sub

    Private Sub HelpAboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpAboutToolStripMenuItem.Click
        Try
            Using splash As New SplashWindow
                splash.ShowDialog(Me)
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

#Region "ToolStripButtonEvent"
    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        FileBrowseButton.PerformClick()
    End Sub

    Private Sub ImportToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripButton.Click
        Try

            Execute()

            ' Any exception from Execute, including one rethrown from the worker by EndInvoke,
            ' skips this message.
            MessageManager.Show(MessageID.M404, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As ApplicationException
            ' ApplicationException carries a prepared message, such as 403 for a bad sheet layout,
            ' so it is shown apart from unexpected errors.
            ShowApplicationException(ex)
        Catch ex As Exception
            ShowException(ex)
        End Try

    End Sub

    Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click
        Try
            Me.Close()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

#Region "ComboBoxEvent"
    Private Sub CountryComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CountryComboBox.SelectedValueChanged
        Try
            ' The first city is preselected so an existing city is the default target; an empty
            ' list leaves the city to be typed.
            SetCityComboBox()
            If CityComboBox.Items.Count > 0 Then
                CityComboBox.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub CountryComboBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountryComboBox.TextChanged
        Try
            ' Typing a country name refreshes the city list as well as picking one does.
            SetCityComboBox()
            If CityComboBox.Items.Count > 0 Then
                CityComboBox.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

#Region "TextBoxEvent"
    Private Sub FileTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileTextBox.TextChanged
        Try
            ' Only emptiness is checked; whether the path exists shows up when the workbook is
            ' loaded.
            If String.IsNullOrEmpty(FileTextBox.Text) Then
                FileImportToolStripMenuItem.Enabled = False
                ImportToolStripButton.Enabled = False
            Else
                FileImportToolStripMenuItem.Enabled = True
                ImportToolStripButton.Enabled = True
            End If
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "ButtonEvent"
    Private Sub FileBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileBrowseButton.Click
        Try
            Using fileDialog As New OpenFileDialog
                fileDialog.AddExtension = True
                fileDialog.CheckPathExists = True
                fileDialog.DefaultExt = "xls"
                fileDialog.FileName = String.Empty
                fileDialog.Filter = "Excel files (*.xls)|*.xls"
                If fileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' Setting the text raises FileTextBox_TextChanged, which enables the import
                    ' commands.
                    FileTextBox.Text = fileDialog.FileName
                End If
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
#End Region

#Region "Function"
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Owner must already be set here; it stays hidden until FormClosed shows it.
        Me.Owner.Hide()
        SetCountryComboBox()
        If CountryComboBox.Items.Count > 0 Then
            CountryComboBox.SelectedIndex = 0
        End If
        ' The path starts empty, so no TextChanged event would disable these.
        FileImportToolStripMenuItem.Enabled = False
        ImportToolStripButton.Enabled = False

    End Sub
    Private Sub SetCountryComboBox()
        If Parameter.Countries IsNot Nothing Then
            ' Sorts the shared list in place, so later saves keep this order too.
            Parameter.Countries.Sort()
            ' The combo is bound to an array snapshot, so countries added later appear only after
            ' this is called again.
            CountryComboBox.DataSource = Parameter.Countries.ToArray()
            CountryComboBox.DisplayMember = "Name"
        End If
    End Sub
    Private Sub SetCityComboBox()
        ' Clears any typed city name, since a new country selection makes it meaningless.
        CityComboBox.Text = String.Empty
        ' No ValueMember is set, so SelectedValue is the bound entity itself, or Nothing when
        ' nothing is selected.
        Dim country As CountryInformationEntity = CountryComboBox.SelectedValue
        If country Is Nothing Then
            CityComboBox.DataSource = Nothing
        Else
            country.Cities.Sort()
            CityComboBox.DataSource = country.Cities.ToArray()
            CityComboBox.DisplayMember = "Name"
        End If
    End Sub
#End Region

    '※箇所=国名、都市名
#Region "Parameter"
    Private Delegate Sub ImportDelegate(ByVal fileName As String, ByVal city As CityInformationEntity)
#End Region

#Region "Execute"
    Private Sub Execute()

        ' A typed name that matches no list entry leaves SelectedValue as Nothing, which marks it
        ' as new.
        Dim country As CountryInformationEntity = CountryComboBox.SelectedValue
        Dim city As CityInformationEntity = CityComboBox.SelectedValue

        'if コンボボックスに存在する
        If country Is Nothing Then city = Nothing

        ' If the country exists but the typed city does not, a new city is built, and added to it
        ' once the file has been read. If neither exists, a new country holding the new city is
        ' built, and added to the countries once the file has been read. If both exist, the user
        ' must confirm with message 402, and Cancel returns before the file is read; OK replaces
        ' the city's records.
        If country IsNot Nothing And city Is Nothing Then
            '※箇所
            city = New CityInformationEntity(CityComboBox.Text)
        ElseIf country Is Nothing And city Is Nothing Then
            ' The new country is only added to Parameter.Countries after the file has been read.
            country = New CountryInformationEntity
            country.Name = CountryComboBox.Text
            city = New CityInformationEntity(CityComboBox.Text)
            '※箇所
            country.Cities.Add(city)
        Else
            '※箇所
            If MessageManager.Show(MessageID.M402, MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Cancel Then Return
        End If

        ' BeginInvoke runs Import on a pool thread; ShowDialog then blocks this thread until
        ' ImportCallback closes the dialog.
        Dim method As ImportDelegate = New ImportDelegate(AddressOf Me.Import)
        _progress = New ProgressDialog
        _progress.Message = MessageManager.GetMessage(MessageID.M401)
        Dim iResult As IAsyncResult = method.BeginInvoke(FileTextBox.Text, city, AddressOf ImportCallback, method)
        _progress.ShowDialog(Me)

        ' EndInvoke rethrows any exception from Import, so on failure nothing is added or written
        ' below.
        method.EndInvoke(iResult)
        ' The combo boxes are checked again rather than the earlier branch: no selected country
        ' means the new country, which already holds its city, is added whole; an existing country
        ' with no selected city gets the new city.
        If CountryComboBox.SelectedValue Is Nothing Then
            Parameter.Countries.Add(country)
        ElseIf CityComboBox.SelectedValue Is Nothing Then
            country.Cities.Add(city)
        End If

        Dim m As CountryInformationManager = New CountryInformationManager
        ' The whole list is written, not just the imported city.
        m.Write(Parameter.Countries)

        ' Rebinding resets both selections and clears the city text, so the names are kept and put
        ' back to keep the imported entry shown.
        Dim countryName As String = CountryComboBox.Text
        Dim cityName As String = CityComboBox.Text
        SetCountryComboBox()
        SetCityComboBox()
        CountryComboBox.Text = countryName
        CityComboBox.Text = cityName
    End Sub

    ''' <summary>
    ''' Runs on the worker when Import has ended, well or not: the progress dialog closes, so that
    ''' ShowDialog returns and EndInvoke reports the result.
    ''' </summary>
    Private Sub ImportCallback(ByVal ar As IAsyncResult)
        _progress.CloseWhenShown()
    End Sub

    '※箇所
    Private Sub Import(ByVal fileName As String, ByVal city As CityInformationEntity)

        ' A file that cannot be loaded throws a general exception here, shown by ShowException
        ' rather than as message 403.
        Dim book As Infragistics.Excel.Workbook = Infragistics.Excel.Workbook.Load(fileName)
        If book.Worksheets.Count = 0 Then
            Throw New ApplicationException(MessageManager.GetMessage(MessageID.M403))
        End If

        ' Only the first worksheet is read; any others are ignored.
        Dim worksheet As Infragistics.Excel.Worksheet = book.Worksheets(0)

        ' The first four header cells on the first sheet must read exactly Month, Day, Hour and
        ' DBT (C). Any other layout, an empty cell too, is rejected with message 403.
        If CStr(worksheet.Rows(0).Cells(0).Value) = "Month" Then
            If CStr(worksheet.Rows(0).Cells(1).Value) = "Day" Then
                If CStr(worksheet.Rows(0).Cells(2).Value) = "Hour" Then
                    If CStr(worksheet.Rows(0).Cells(3).Value) = "DBT (C)" Then
                        GoTo OK
                    End If
                End If
            End If
        End If
        Throw New ApplicationException(MessageManager.GetMessage(MessageID.M403))
OK:
        ' The rows are read into a new collection that replaces the city's records only when all
        ' have been read, so a failed import leaves them as they were.
        Dim records As New RecordCollection
        ' 8760 is 365 × 24, one reading per hour of a non-leap year. Data rows 1 to 8760 follow
        ' the header in row 0, so the sheet needs 8761 rows; an empty cell among them is rejected
        ' with message 403.
        Dim max As Integer = 8760
        Dim count As Integer = 0
        For row As Integer = 1 To max
            For column As Integer = 0 To 3
                ' Rows are checked as they are read, so a bad row after earlier good ones still
                ' discards everything read so far.
                If worksheet.Rows(row).Cells(column).Value Is Nothing Then Throw New ApplicationException(MessageManager.GetMessage(MessageID.M403))
            Next
            ' Cell values are passed in column order month, day, hour, temperature, without
            ' conversion here.
            records.Add(New RecordEntity( _
                                  worksheet.Rows(row).Cells(0).Value, _
                                  worksheet.Rows(row).Cells(1).Value, _
                                  worksheet.Rows(row).Cells(2).Value, _
                                  worksheet.Rows(row).Cells(3).Value))
            count += 1
            ' The division is floating point, so for example row 4380 of 8760 gives 50 percent.
            _progress.Progress = count / max * 100
        Next
        ' The city may not yet be in any list; Execute adds it after EndInvoke returns.
        city.Records = records

    End Sub
#End Region

End Class
