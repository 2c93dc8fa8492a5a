' Lets the user export city temperature records to an Excel workbook, for every country, for one
' country or for one city, as picked in the category list. Initialize fills the category list from
' ExportSetting and the country list from Parameter.Countries. Picking a country refills the city
' list, and choosing a file path enables export. Execute gathers the chosen cities under "Country
' - City" keys, then runs Export on a worker through ExportDelegate while a modal ProgressDialog
' blocks the window. The worker writes one sheet per city and updates the shared _progress field;
' ExportCallback closes the dialog, after which EndInvoke returns or rethrows on the UI thread.
Partial Public Class ExportCountryWindow
    Inherits BaseWindow

#Region "Field"
    ''' <summary>
    ''' Excel limits worksheet names to 31 characters; GetSheetName cuts longer keys to this length.
    ''' </summary>
    Private Const SheetNameMaxLength As Integer = 31
    ''' <summary>
    ''' Created anew by each Execute on the UI thread, written by Export on the worker thread, and
    ''' closed by ExportCallback.
    ''' </summary>
    Private _progress As ProgressDialog
#End Region

#Region "Delegate"

    ''' <summary>
    ''' Same signature as Export, so that Export can be started asynchronously with BeginInvoke and
    ''' awaited with EndInvoke.
    ''' </summary>
    Private Delegate Sub ExportDelegate(ByVal fileName As String, ByVal items As Dictionary(Of String, Entity.CityInformationEntity))

#End Region

#Region "Event"
    ''' <summary>
    ''' Initialize hid the owner window, so it is shown again here however this window closes.
    ''' </summary>
    Private Sub ExportCountryWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.Owner.Show()

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The menu items only forward to the matching toolbar buttons, so each action has a single
    ''' handler.
    ''' </summary>
    Private Sub FileOpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileOpenToolStripMenuItem.Click
        OpenToolStripButton.PerformClick()
    End Sub

    Private Sub FileExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileExportToolStripMenuItem.Click
        ExportToolStripButton.PerformClick()
    End Sub

    Private Sub FileExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileExitToolStripMenuItem.Click
        ExitToolStripButton.PerformClick()
    End Sub

    Private Sub HelpAboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpAboutToolStripMenuItem.Click
        Try
            Using window As New SplashWindow
                window.ShowDialog(Me)
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        FileBrowseButton.PerformClick()
    End Sub

    ''' <summary>
    ''' Execute blocks until the export has ended, so the completion message M302 appears only when
    ''' no exception was thrown. ApplicationException is caught before Exception because it derives
    ''' from it.
    ''' </summary>
    Private Sub ExportToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripButton.Click
        Try
            Execute()
            Me.MessageManager.Show(MessageID.M302, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As ApplicationException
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

    Private Sub CategoryComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryComboBox.SelectedValueChanged
        Try
            SetComboBoxEnabled()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the city list for the new country and preselects its first city, so that City mode
    ''' always has a selection when the country has cities.
    ''' </summary>
    Private Sub CountryComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CountryComboBox.SelectedValueChanged
        Try
            SetCityComboBox()
            If Me.CityComboBox.Items.Count > 0 Then
                Me.CityComboBox.SelectedIndex = 0
            End If

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Export is enabled only while a target path is present, so Execute never starts with an empty
    ''' file name.
    ''' </summary>
    Private Sub FileTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileTextBox.TextChanged
        Try
            If String.IsNullOrEmpty(Me.FileTextBox.Text) Then
                Me.FileExportToolStripMenuItem.Enabled = False
                Me.ExportToolStripButton.Enabled = False
            Else
                Me.FileExportToolStripMenuItem.Enabled = True
                Me.ExportToolStripButton.Enabled = True
            End If

        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

    Private Sub FileBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileBrowseButton.Click

        Try
            Using dialog As SaveFileDialog = New SaveFileDialog
                dialog.AddExtension = True
                dialog.CheckPathExists = True
                dialog.DefaultExt = "xls"
                dialog.FileName = String.Empty
                dialog.Filter = "Excel files (*.xls)|*.xls"
                ' On Cancel the previous path is kept. Setting the text raises TextChanged, which
                ' enables export.
                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.FileTextBox.Text = dialog.FileName
                End If
            End Using
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub

#End Region

#Region "Initialize"

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' Shown again in the FormClosed handler.
        MyBase.Owner.Hide()
        SetCountryComboBox()
        ' Selecting the first country raises SelectedValueChanged, which fills the city list.
        If Me.CountryComboBox.Items.Count > 0 Then
            Me.CountryComboBox.SelectedIndex = 0
        End If
        Me.FileExportToolStripMenuItem.Enabled = False
        Me.ExportToolStripButton.Enabled = False
        ' Both lists start disabled and are enabled by SetComboBoxEnabled once a category value is
        ' selected.
        Me.CountryComboBox.Enabled = False
        Me.CityComboBox.Enabled = False
        Dim categories As New List(Of KeyValuePair(Of String, Integer))
        ' Each enum member becomes a pair of its name, shown in the list, and its integer value,
        ' used as SelectedValue.
        For Each category As ExportSetting In [Enum].GetValues(GetType(ExportSetting))
            categories.Add(New KeyValuePair(Of String, Integer)(category.ToString(), category))
        Next
        Me.CategoryComboBox.DataSource = categories
        Me.CategoryComboBox.DisplayMember = "Key"
        Me.CategoryComboBox.ValueMember = "Value"
    End Sub

#End Region

#Region "Function"
    Private Sub SetComboBoxEnabled()
        ' While the category list is bound but ValueMember is not yet set, SelectedValue is the
        ' whole KeyValuePair rather than an Integer, so this check skips that state.
        If TypeOf Me.CategoryComboBox.SelectedValue Is Integer Then
            Select Case CType(Me.CategoryComboBox.SelectedValue, ExportSetting)
                Case ExportSetting.Country
                    Me.CountryComboBox.Enabled = True
                    Me.CityComboBox.Enabled = False

                Case ExportSetting.City
                    Me.CountryComboBox.Enabled = True
                    Me.CityComboBox.Enabled = True

                ' All, and any other category, needs no country or city choice.
                Case Else
                    Me.CountryComboBox.Enabled = False
                    Me.CityComboBox.Enabled = False
            End Select
        End If
    End Sub

    Private Sub SetCountryComboBox()

        ' Sorts the shared collection itself in place, using the entities' own ordering, and binds
        ' an array copy. When the collection is Nothing, the list stays empty.
        If Parameter.Countries Is Nothing = False Then
            Parameter.Countries.Sort()
            Me.CountryComboBox.DataSource = Parameter.Countries.ToArray()
            Me.CountryComboBox.DisplayMember = "Name"
        End If
    End Sub

    Private Sub SetCityComboBox()
        Dim country As Entity.CountryInformationEntity
        ' No ValueMember is set on the country list, so SelectedValue is the entity itself.
        country = DirectCast(Me.CountryComboBox.SelectedValue, Entity.CountryInformationEntity)
        ' With no country selected, the city list is emptied instead of keeping stale cities.
        If country Is Nothing Then
            Me.CityComboBox.DataSource = Nothing
        Else
            country.Cities.Sort()
            Me.CityComboBox.DataSource = country.Cities.ToArray()
            Me.CityComboBox.DisplayMember = "Name"
        End If
    End Sub

    Private Sub Execute()

        ' An empty collection lets the All case run; with no cities, Export writes a single
        ' Template sheet.
        If Parameter.Countries Is Nothing Then
            Parameter.Countries = New Entity.CountryInformationCollection
        End If

        Dim result As IAsyncResult
        Dim exporter As ExportDelegate
        Dim exportItems As New Dictionary(Of String, Entity.CityInformationEntity)
        Dim category As ExportSetting = CType(Me.CategoryComboBox.SelectedValue, ExportSetting)

        Select Case category

            Case ExportSetting.All
                '全範囲データエクスポート

                For Each country As Entity.CountryInformationEntity In Parameter.Countries
                    For Each city As Entity.CityInformationEntity In country.Cities
                        ' Keys look like "France - Paris". Dictionary.Add throws ArgumentException
                        ' if two cities produce the same key, and this happens before any file is
                        ' written.
                        Dim key As String = String.Format("{0} - {1}", country.Name, city.Name)
                        exportItems.Add(key, city)
                    Next
                Next

            Case ExportSetting.Country
                '国単位データエクスポート

                Dim country As Entity.CountryInformationEntity = DirectCast(Me.CountryComboBox.SelectedValue, Entity.CountryInformationEntity)
                For Each city As Entity.CityInformationEntity In country.Cities
                    Dim key As String = String.Format("{0} - {1}", country.Name, city.Name)
                    exportItems.Add(key, city)
                Next

            Case ExportSetting.City
                '都市データエクスポート

                Dim country As Entity.CountryInformationEntity = DirectCast(Me.CountryComboBox.SelectedValue, Entity.CountryInformationEntity)
                Dim city As Entity.CityInformationEntity = DirectCast(Me.CityComboBox.SelectedValue, Entity.CityInformationEntity)
                Dim key As String = String.Format("{0} - {1}", country.Name, city.Name)
                exportItems.Add(key, city)
        End Select


        ' BeginInvoke runs Export on a thread-pool thread and calls ExportCallback when it ends.
        ' ShowDialog keeps the UI thread modal until that callback closes the dialog. EndInvoke
        ' then waits for completion and rethrows any exception from Export here, where the button
        ' handler reports it.
        exporter = AddressOf Export
        _progress = New ProgressDialog()
        _progress.Message = Me.MessageManager.GetMessage(MessageID.M301)
        result = exporter.BeginInvoke(Me.FileTextBox.Text, exportItems, AddressOf ExportCallback, exporter)
        _progress.ShowDialog(Me)
        exporter.EndInvoke(result)

    End Sub

    ''' <summary>
    ''' Runs on the worker when Export has ended, well or not: the progress dialog closes, so that
    ''' ShowDialog returns and EndInvoke reports the result.
    ''' </summary>
    Private Sub ExportCallback(ByVal ar As IAsyncResult)
        _progress.CloseWhenShown()
    End Sub

    Private Sub Export(ByVal fileName As String, ByVal items As Dictionary(Of String, Entity.CityInformationEntity))


        ''■□■追加ファイルにデータがない場合空シートをつくる■□■
        Dim book As New Infragistics.Excel.Workbook
        ' Copying the items keeps the Template entry out of the caller's dictionary.
        Dim addedDictionary As New Dictionary(Of String, Entity.CityInformationEntity)

        For Each item As KeyValuePair(Of String, Entity.CityInformationEntity) In items
            addedDictionary.Add(item.Key, item.Value)
        Next

        ' The total record count is the denominator for progress. It stays 0 only when no record
        ' exists, and in that case the progress line inside the record loop never runs.
        Dim allRecords As Integer = 0
        If addedDictionary.Count <> 0 Then
            '全レコード量
            For Each item As KeyValuePair(Of String, Entity.CityInformationEntity) In addedDictionary
                allRecords = allRecords + item.Value.Records.Count
            Next
        Else
            ' An empty selection still yields a workbook with one header-only sheet.
            addedDictionary.Add("Template", New Entity.CityInformationEntity("Template"))
        End If

        Dim writtenRecords As Integer = 0
        ' Each city gets its own sheet, with headers in row 0 and record i in row i + 1.
        For Each item As KeyValuePair(Of String, Entity.CityInformationEntity) In addedDictionary

            ''0. エクスポートデータの取得
            Dim sheet As Infragistics.Excel.Worksheet = book.Worksheets.Add(GetSheetName(item.Key, book))
            ''1. ヘッダー出力
            ''1-1. タイトル
            sheet.Rows(0).Cells(0).Value = "Month"
            sheet.Rows(0).Cells(1).Value = "Day"
            sheet.Rows(0).Cells(2).Value = "Hour"
            sheet.Rows(0).Cells(3).Value = "DBT (C)"

            ''2. データ出力
            Dim i As Integer
            For i = 0 To item.Value.Records.Count - 1

                sheet.Rows(i + 1).Cells(0).Value = item.Value.Records(i).Month
                sheet.Rows(i + 1).Cells(1).Value = item.Value.Records(i).Day
                sheet.Rows(i + 1).Cells(2).Value = item.Value.Records(i).Hour

                sheet.Rows(i + 1).Cells(3).Value = item.Value.Records(i).Value

                writtenRecords = writtenRecords + 1
                ' CInt rounds halves to even: after 1 of 8 records, 12.5 becomes 12; after 3 of 8,
                ' 37.5 becomes 38.
                _progress.Progress = CInt((writtenRecords / allRecords) * 100)

            Next

        Next


        ' The file is written only after every sheet is filled, so an exception earlier leaves no
        ' file.
        book.Save(fileName)
    End Sub
    ''' <summary>
    ''' Keys longer than 31 characters are cut. For example, "United Kingdom - Newcastle upon Tyne"
    ''' becomes "United Kingdom - Newcastle upon". When the book already has a sheet of the cut
    ''' name, the name ends in "~" and a number instead, as in "United Kingdom - Newcastle up~2".
    ''' </summary>
    Private Function GetSheetName(ByVal key As String, ByVal book As Infragistics.Excel.Workbook) As String
        ' Short keys are returned unchanged, without checking against the book's existing sheets.
        If key.Length <= SheetNameMaxLength Then
            Return key
        End If

        Dim name As String = key.Substring(0, SheetNameMaxLength)
        Dim number As Integer = 1
        ' Sheet names are compared without regard to case. The first suffix tried is ~2, because
        ' number is raised before its first use.
        Do While book.Worksheets.Any(Function(sheet) String.Compare(sheet.Name, name, True) = 0)
            number += 1
            ' The prefix shrinks with the number of digits, so the name stays 31 characters long:
            ' for number 10 it is 28 characters plus "~10".
            name = String.Format("{0}~{1}", key.Substring(0, SheetNameMaxLength - CStr(number).Length - 1), number)
        Loop
        Return name
    End Function
#End Region

End Class
