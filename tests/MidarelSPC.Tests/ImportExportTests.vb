Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Excel
Imports Midarel.SPC.Controller
Imports Midarel.SPC.Entity
Imports Midarel.SPC.Manager

''' <summary>
''' Tests in this collection run one at a time and not alongside other collections, because they
''' rewrite the shared country file and look for message boxes among all open forms.
''' </summary>
<CollectionDefinition("ImportExport", DisableParallelization:=True)>
Public Class ImportExportCollection
End Class

''' <summary>
''' Import and export as a user runs them: the window is shown, its controls set, its tool button
''' clicked, and a timer answers each message box. The test output's country file is put back.
''' </summary>
<Collection("ImportExport")>
Public Class ImportExportTests
    Implements IDisposable

    ''' <summary>
    ''' Imports that save write this file under the test output's Data folder, so each test must put
    ''' it back.
    ''' </summary>
    Private ReadOnly _countryFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Country.xml")
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this holds the file as it was before that
    ''' test, and Dispose writes it back.
    ''' </summary>
    Private ReadOnly _saved As String = File.ReadAllText(_countryFile)
    ''' <summary>
    ''' A new random temporary folder for each test holds the workbooks it writes; Dispose deletes
    ''' it with its contents.
    ''' </summary>
    Private ReadOnly _folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The country file is restored first, so a failure deleting the folder cannot leave it
        ' changed.
        File.WriteAllText(_countryFile, _saved)
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>A city of hourly records from 1 January, DBT = start + index / 10.</summary>
    Private Shared Function MakeCity(name As String, start As Double, Optional count As Integer = 8760) As CityInformationEntity
        Dim city As New CityInformationEntity(name)
        For index As Integer = 0 To count - 1
            ' 2001 is not a leap year, so the default 8760 hours cover the year exactly; index 25,
            ' for example, is 2 January 01:00.
            Dim time As DateTime = New DateTime(2001, 1, 1).AddHours(index)
            ' Hours are stored 1 to 24, and "/" divides as Double, so index 25 gives Month 1, Day
            ' 2, Hour 2 and value start + 2.5.
            city.Records.Add(New RecordEntity(time.Month, time.Day, time.Hour + 1, start + index / 10))
        Next
        Return city
    End Function

    ''' <summary>
    ''' Writes a header row of Month, Day, Hour and the given fourth header, then one row per hourly
    ''' record, and returns the saved path.
    ''' </summary>
    Private Function MakeBook(header As String, start As Double, Optional count As Integer = 8760) As String
        Dim book As New Workbook
        Dim sheet As Worksheet = book.Worksheets.Add("Sheet1")
        Dim rows As New List(Of Object()) From {New Object() {"Month", "Day", "Hour", header}}
        ' Only the records are written, so the city's name does not matter here.
        rows.AddRange(MakeCity("", start, count).Records.Select(Function(r) New Object() {r.Month, r.Day, r.Hour, r.Value}))
        For row As Integer = 0 To rows.Count - 1
            For column As Integer = 0 To 3
                sheet.Rows(row).Cells(column).Value = rows(row)(column)
            Next
        Next
        ' Every call saves to the same file name, so each book replaces the one before it.
        book.Save(Path.Combine(_folder, "hand.xls"))
        Return Path.Combine(_folder, "hand.xls")
    End Function

    Private Shared Function Country(parameter As Parameter, name As String) As CountryInformationEntity
        ' Single throws when no country, or more than one, has that name.
        Return parameter.Countries.ToArray().Single(Function(c) c.Name = name)
    End Function

    Private Shared Sub AssertRecords(expected As CityInformationEntity, actual As CityInformationEntity)
        ' Month, day, hour and value are compared in order, so a different count or order of
        ' records fails too.
        Assert.Equal(expected.Records.Select(Function(r) Tuple.Create(r.Month, r.Day, r.Hour, r.Value)),
                     actual.Records.Select(Function(r) Tuple.Create(r.Month, r.Day, r.Hour, r.Value)))
    End Sub

    ''' <summary>
    ''' Sets the named controls (a combo box item is chosen when listed, else typed), clicks the button
    ''' and answers the message boxes with the answers given, then OK; returns the boxes' texts.
    ''' </summary>
    Private Shared Function Run(window As BaseWindow, parameter As Parameter, button As String, controls As Object(), ParamArray answers() As DialogResult) As List(Of String)
        ' The texts of the boxes in the order they appeared; the nth box takes the nth answer.
        Dim shown As New List(Of String)
        ' A box stays open across several ticks until its result closes it, so this set makes sure
        ' each one is read and answered once.
        Dim answered As New HashSet(Of Form)
        ' A Windows Forms timer ticks on the UI thread, and the modal loop of a message box keeps
        ' pumping messages, so ticks still run while the click handler is blocked on a box.
        Using owner As New Form, timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' Where both filters and records each new box through
                                       ' answered.Add, and ToList takes a copy before any box
                                       ' closes and changes OpenForms.
                                       For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso answered.Add(f)).ToList()
                                           shown.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                           ' Answers run out to OK: with answers {Cancel}, the
                                           ' first box gets Cancel and any later box gets OK.
                                           box.DialogResult = If(shown.Count <= answers.Length, answers(shown.Count - 1), DialogResult.OK)
                                       Next
                                   End Sub
            window.Parameter = parameter
            owner.Show()
            window.Show(owner)
            ' controls holds pairs of a control name and its value, so the loop steps by two.
            For index As Integer = 0 To controls.Length - 1 Step 2
                ' The search goes into nested controls, and (0) throws when no control has that
                ' name.
                Dim control As Control = window.Controls.Find(CStr(controls(index)), True)(0)
                Dim combo As ComboBox = TryCast(control, ComboBox)
                ' An Integer, such as an ExportSetting cast with CInt, is matched by
                ' SelectedValue; text picks the exact listed item, or is typed when not listed, as
                ' a new country name like "Testland" is.
                If combo IsNot Nothing AndAlso TypeOf controls(index + 1) Is Integer Then
                    combo.SelectedValue = controls(index + 1)
                ElseIf combo IsNot Nothing Then
                    combo.SelectedIndex = combo.FindStringExact(CStr(controls(index + 1)))
                    If combo.SelectedIndex < 0 Then combo.Text = CStr(controls(index + 1))
                Else
                    control.Text = CStr(controls(index + 1))
                End If
            Next
            ' The timer runs only around the click, and PerformClick returns once the handler and
            ' all its boxes have finished.
            timer.Start()
            DirectCast(window.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items(button).PerformClick()
            timer.Stop()
            ' Closing the window comes before the Using block disposes the owner and the timer.
            window.Close()
        End Using
        Return shown
    End Function

    Private Shared Function Import(parameter As Parameter, file As String, countryName As String, cityName As String, ParamArray answers() As DialogResult) As List(Of String)
        Return Run(New ImportCountryWindow, parameter, "ImportToolStripButton", {"CountryComboBox", countryName, "CityComboBox", cityName, "FileTextBox", file}, answers)
    End Function

    Private Shared Function Message(id As Integer) As String
        ' The expected texts come from the same lookup the program uses, so the tests do not
        ' depend on the message wording.
        Return New MessageManager(Nothing).GetMessage(id)
    End Function

    <Fact>
    Public Sub ImportSavesANewCountryAndANewCityInTheCountryFile()
        ' With no countries at the start, the first import makes both the country and the city,
        ' and the second adds a city to that country.
        Dim parameter As New Parameter With {.Countries = New CountryInformationCollection}
        Dim book As String = MakeBook("DBT (C)", -5)

        Assert.Equal({Message(404)}, Import(parameter, book, "Testland", "Alpha"))
        Assert.Equal({Message(404)}, Import(parameter, book, "Testland", "Beta"))

        ' The country file is read again to check that both cities were saved to disk in import
        ' order.
        Dim saved As New Parameter With {.Countries = New CountryInformationManager().Read()}
        Assert.Equal({"Alpha", "Beta"}, Country(saved, "Testland").Cities.Select(Function(c) c.Name))
        AssertRecords(MakeCity("Alpha", -5), Country(saved, "Testland").Cities(0))
        AssertRecords(MakeCity("Beta", -5), Country(saved, "Testland").Cities(1))
    End Sub

    <Fact>
    Public Sub ImportOfOtherHeadersShows403AndAddsNothing()
        Dim parameter As New Parameter With {.Countries = New CountryInformationCollection From {New CountryInformationEntity("Land A")}}

        ' All three cases give 403: a wrong header into a new country, a wrong header into an
        ' existing country, and the right header with only 24 rows.
        Assert.Equal({Message(403)}, Import(parameter, MakeBook("Temperature", 0), "Testland", "Alpha"))
        Assert.Equal({Message(403)}, Import(parameter, MakeBook("Temperature", 0), "Land A", "Badtown"))
        Assert.Equal({Message(403)}, Import(parameter, MakeBook("DBT (C)", 0, 24), "Land A", "Short"))
        Dim controller As New TemperatureController
        ' Called directly, the controller rejects the 24-row book by throwing
        ' ApplicationException.
        Assert.Throws(Of ApplicationException)(Sub() controller.EndImport(controller.BeginImport(MakeBook("DBT (C)", 0, 24), New CityInformationEntity("Short"))))
        ' After rejected imports no country or city is added, and the file on disk is unchanged.
        Assert.Equal({"Land A"}, parameter.Countries.Select(Function(c) c.Name))
        Assert.Empty(Country(parameter, "Land A").Cities)
        Assert.Equal(_saved, File.ReadAllText(_countryFile))
    End Sub

    <Fact>
    Public Sub ImportIntoAnExistingCityAsks402AndReplacesItsRecordsOnOk()
        Dim parameter As New Parameter With {.Countries = New CountryInformationCollection From {New CountryInformationEntity("Land A")}}
        Country(parameter, "Land A").Cities.Add(MakeCity("One", 0))
        Dim controller As New TemperatureController
        Dim book As String = Path.Combine(_folder, "controller.xls")
        ' The controller writes the book itself, with values from 30 in a sheet named "Sheet", so
        ' the import must accept export's layout.
        controller.EndExport(controller.BeginExport(book, New Dictionary(Of String, CityInformationEntity) From {{"Sheet", MakeCity("One", 30)}}))

        ' Cancel on question 402 keeps the old records both in memory and in the file.
        Assert.Equal(Message(402), Import(parameter, book, "Land A", "One", DialogResult.Cancel).First())
        AssertRecords(MakeCity("One", 0), Country(parameter, "Land A").Cities(0))
        Assert.Equal(_saved, File.ReadAllText(_countryFile))

        ' OK replaces the records and reports 404, and the new records are also saved to the file.
        Assert.Equal({Message(402), Message(404)}, Import(parameter, book, "Land A", "One", DialogResult.OK))
        AssertRecords(MakeCity("One", 30), Country(parameter, "Land A").Cities(0))
        AssertRecords(MakeCity("One", 30), New CountryInformationManager().Read()(0).Cities(0))

        ' A failed import after OK leaves the records from the last good import in place.
        Assert.Equal({Message(402), Message(403)}, Import(parameter, MakeBook("DBT (C)", 0, 24), "Land A", "One", DialogResult.OK))
        AssertRecords(MakeCity("One", 30), Country(parameter, "Land A").Cities(0))
    End Sub

    <Theory>
    <InlineData(ExportSetting.Template, "Template")>
    <InlineData(ExportSetting.All, "Land A - One|Land A - Two|Land B - A city whose name is t")>
    <InlineData(ExportSetting.Country, "Land A - One|Land A - Two")>
    <InlineData(ExportSetting.City, "Land A - Two")>
    Public Sub ExportWritesOneSheetForEachCityOfTheCategory(category As ExportSetting, sheets As String)
        ' Land B is added before Land A and Two before One, yet the expected sheets list Land A
        ' first and One before Two.
        Dim parameter As New Parameter With {.Countries = New CountryInformationCollection From {New CountryInformationEntity("Land B"), New CountryInformationEntity("Land A")}}
        Country(parameter, "Land A").Cities.Add(MakeCity("Two", 20, 2))
        Country(parameter, "Land A").Cities.Add(MakeCity("One", 10, 3))
        ' "Land B - A city whose name is t" is 31 characters, so a longer sheet name is cut to
        ' that length.
        Country(parameter, "Land B").Cities.Add(MakeCity("A city whose name is too long", 30, 1))
        Dim file As String = Path.Combine(_folder, "export.xls")

        Assert.Equal({Message(302)}, Run(New ExportCountryWindow, parameter, "ExportToolStripButton",
            {"CategoryComboBox", CInt(category), "CountryComboBox", "Land A", "CityComboBox", "Two", "FileTextBox", file}))

        Dim book As Workbook = Workbook.Load(file)
        Assert.Equal(sheets.Split("|"c), book.Worksheets.Select(Function(s) s.Name))
        For Each sheet As Worksheet In book.Worksheets
            Assert.Equal(New Object() {"Month", "Day", "Hour", "DBT (C)"}, Enumerable.Range(0, 4).Select(Function(c) sheet.Rows(0).Cells(c).Value))
            ' A Template sheet has no " - ", so it is checked against an empty record set and only
            ' row 1 must be empty.
            Dim names() As String = sheet.Name.Split({" - "}, StringSplitOptions.None)
            Dim records As RecordCollection = If(names.Length = 1, New RecordCollection,
                Country(parameter, names(0)).Cities.ToArray().Single(Function(c) c.Name.StartsWith(names(1))).Records)
            ' The loop runs one row past the last record, so the row after the data must be empty:
            ' Two has 2 records, rows 1 and 2 hold 20 and 20.1, and row 3 holds Nothing.
            For row As Integer = 0 To records.Count
                Assert.Equal(If(row < records.Count, CObj(records(row).Value), Nothing), sheet.Rows(row + 1).Cells(3).Value)
            Next
        Next
    End Sub

    <Fact>
    Public Sub ExportOfCitiesWhoseSheetNamesCutAlikeWritesEach()
        Dim parameter As New Parameter With {.Countries = New CountryInformationCollection From {New CountryInformationEntity("Land A")}}
        Country(parameter, "Land A").Cities.Add(MakeCity("Newcastle upon Tyne, the north", 1, 1))
        Country(parameter, "Land A").Cities.Add(MakeCity("Newcastle upon Tyne, the south", 2, 1))
        Dim file As String = Path.Combine(_folder, "long.xls")

        Assert.Equal({Message(302)}, Run(New ExportCountryWindow, parameter, "ExportToolStripButton",
            {"CategoryComboBox", CInt(ExportSetting.Country), "CountryComboBox", "Land A", "FileTextBox", file}))

        Dim book As Workbook = Workbook.Load(file)
        ' Both names cut to the same 31 characters, so the second one's last two characters become
        ' "~2".
        Assert.Equal({"Land A - Newcastle upon Tyne, t", "Land A - Newcastle upon Tyne,~2"}, book.Worksheets.Select(Function(s) s.Name))
        ' Each sheet keeps its own city's record, north (1.0) before south (2.0).
        Assert.Equal(New Object() {1.0, 2.0}, book.Worksheets.Select(Function(s) s.Rows(1).Cells(3).Value))
    End Sub

    <Fact>
    Public Sub AWorkbookThatExportWroteImportsAgainWithTheSameRecords()
        Dim parameter As New Parameter With {.Countries = New CountryInformationCollection From {New CountryInformationEntity("Land A")}}
        Country(parameter, "Land A").Cities.Add(MakeCity("One", 12.5))
        Dim file As String = Path.Combine(_folder, "city.xls")
        ' No country or city is set here, so the window's own choices apply; Land A's only city is
        ' One.
        Run(New ExportCountryWindow, parameter, "ExportToolStripButton", {"CategoryComboBox", CInt(ExportSetting.City), "FileTextBox", file})

        Dim controller As New TemperatureController
        Dim imported As New CityInformationEntity("Again")
        ' Importing through the controller into a new city checks that the exported values, such
        ' as 12.5 + index / 10, read back the same.
        controller.EndImport(controller.BeginImport(file, imported))
        AssertRecords(Country(parameter, "Land A").Cities(0), imported)
    End Sub

End Class
