' Builds an Excel report for one pattern from an xls template. Write stores the parameter and
' pattern. Summary turns the chosen city's hourly records into a DataTable and marks which rows
' fall in the cooling, heating and other operating days and hours. ExportXls then fills five
' template sheets from that table and the model lists. The fields _parameter, _pattern and _table
' are shared state, so Summary has to finish before any sheet writer runs. Comparison mode
' switches to a second template and adds columns for the models in _parameter.Others, and the
' filled workbook is saved under the caller's file name.
Imports Midarel.SPC.Entity
Imports PSC.Framework.Util
Imports Infragistics.Excel
Imports System.Text
Imports Midarel.SPC.Graphics
Imports Infragistics.Documents.Utils
Imports System.Drawing
Imports System.Math
Imports System.IO

Namespace Manager
    Public Class ExcelFileManager
        Private _parameter As Parameter
        Private _pattern As PatternEntity
        ''' <summary>
        ''' Hourly working table with one column per RecordEntity property. Summary fills it, and
        ''' the energy and chart code read its flag and DBT columns.
        ''' </summary>
        Private _table As DataTable

        ''' <summary>
        ''' Flag kinds. Summary loops from TYPE_COOL to TYPE_OTHER, so these three values must stay
        ''' consecutive.
        ''' </summary>
        Private Const TYPE_COOL As Integer = 0
        Private Const TYPE_HEAT As Integer = 1
        Private Const TYPE_OTHER As Integer = 2

        ''' <summary>
        ''' Summer window as MMdd text, compared as integers. Cooling dates are clamped into it, and
        ''' the other period excludes it.
        ''' </summary>
        Private Const SUMMER_START As String = "0701"
        Private Const SUMMER_END As String = "0930"

        Public Sub New()

        End Sub

        Public Sub Write(ByVal parameter As Parameter, ByVal pattern As PatternEntity, ByVal fileName As String, ByVal isComparison As Boolean)
            _parameter = parameter
            _pattern = pattern

            ' Must run before ExportXls, because energy figures and charts are computed from
            ' _table.
            Summary()

            Dim pathOpenFile As String = String.Format("{0}{1}", _
                                                       PSC.Framework.Util.AppUtils.GetAppPath, _
                                                       PSC.Framework.Util.AppUtils.GetAppSettings()("Output"))

            ' Comparison uses a separate template whose name is the configured one with _c
            ' inserted before .xls, so x.xls becomes x_c.xls.
            If isComparison Then
                pathOpenFile = pathOpenFile.Replace(".xls", "_c.xls")
            End If
            ExportXls(pathOpenFile, fileName, isComparison)
        End Sub

        Private Sub Summary()
            Dim index As Integer
            Dim records As RecordCollection = Nothing

            _table = New DataTable
            ' Columns copy each RecordEntity property's name and type. The Work, Hour, MMDD,
            ' Value, Cool, Heat, Other and DBT columns used in the filters below therefore come
            ' from RecordEntity properties with those names.
            For Each p As System.Reflection.PropertyInfo In GetType(RecordEntity).GetProperties
                _table.Columns.Add(p.Name, p.PropertyType)
            Next p

            ' BinarySearch needs Countries, and each Cities list, sorted by the same comparison
            ' the probe entities use; a negative index means not found. Both the country and the
            ' city must be found, since the loop below enumerates records directly.
            index = _parameter.Countries.BinarySearch(New CountryInformationEntity(_pattern.Country))
            If index > -1 Then
                With _parameter.Countries(index)
                    index = .Cities.BinarySearch(New CityInformationEntity(_pattern.City))
                    If index > -1 Then records = .Cities(index).Records
                End With
            End If
            Dim work As Integer = 1
            For Each record As Entity.RecordEntity In records
                Dim row As DataRow = _table.NewRow

                For Each p As System.Reflection.PropertyInfo In GetType(RecordEntity).GetProperties
                    row(p.Name) = p.GetValue(record, Nothing)
                Next p

                ' Work is a day counter stamped on each row. It starts at 1, advances after each
                ' row with Hour 24, and wraps by Mod 7, giving 1,2,3,4,5,6,0,1 and so on.
                row("Work") = work
                If CType(row("Hour"), Integer) = 24 Then
                    work = (work + 1) Mod 7
                End If
                ' Every row's DBT columns start at 65535, outside the -20 to 50 range that
                ' SetGraphValue counts, so only rows later flagged by SetFlagFromTime appear in
                ' the charts.
                row("CoolDBT") = 65535
                row("HeatDBT") = 65535
                row("OtherDBT") = 65535
                _table.Rows.Add(row)
            Next record

            For flag As Integer = TYPE_COOL To TYPE_OTHER
                Dim fromDate As String = String.Empty
                Dim toDate As String = String.Empty

                Select Case flag
                    ' The other period uses the cooling dates, and SetFlagFromDate then keeps only
                    ' the part that lies outside the summer window.
                    Case TYPE_COOL, TYPE_OTHER
                        fromDate = _pattern.CoolOperationFrom.ToString("MMdd")
                        toDate = _pattern.CoolOperationTo.ToString("MMdd")
                    Case TYPE_HEAT
                        fromDate = _pattern.HeatOperationFrom.ToString("MMdd")
                        toDate = _pattern.HeatOperationTo.ToString("MMdd")
                End Select

                ' Work is passed one higher than the pattern value, so a pattern value of 6
                ' becomes 7, which is the all-days case in SetFlagFromDate.
                Dim dateFilter As String = SetFlagFromDate(flag, fromDate, toDate, _pattern.Work + 1)

                Dim count As Integer = 0
                Dim hour1 As Integer = 0
                Dim hour2 As Integer = 0
                Dim h() As String = Nothing

                ' Hour holds one comma-separated entry per hour, with "1" marking a selected hour,
                ' and index i stands for Hour i+1. Selected hours are sent to SetFlagFromTime two
                ' at a time; because i+1 is never 0, 0 marks an empty slot. Example: 1s at indexes
                ' 7, 8 and 9 give one call for hours 8 and 9, then one for hour 10 alone.
                h = _pattern.Hour.Split(CChar(","))
                For i As Integer = 0 To h.Length - 1
                    If String.Equals(h(i), "1") Then
                        count = count + 1
                        If hour1 = 0 Then
                            hour1 = i + 1
                        Else
                            hour2 = i + 1
                        End If
                        If hour1 <> 0 AndAlso hour2 <> 0 Then
                            SetFlagFromTime(dateFilter, flag, hour1, hour2)
                            hour1 = 0
                            hour2 = 0
                        End If
                    End If
                Next i
                ' An odd count leaves one unpaired hour in hour1, which is flagged alone with
                ' hour2 set to 0.
                If count Mod 2 = 1 Then
                    SetFlagFromTime(dateFilter, flag, hour1, 0)
                End If
            Next flag
        End Sub

        ''' <summary>
        ''' Builds the day and date filter for one flag kind and adds 1 to that kind's count column
        ''' on every matching row. It returns the filter so SetFlagFromTime can narrow the same rows
        ''' by hour.
        ''' </summary>
        Private Function SetFlagFromDate(ByVal flag As Integer, ByVal fromDate As String, ByVal toDate As String, ByVal work As Integer) As String
            Dim filter As New StringBuilder

            ' A value of 7 means every day. Work holds 0 for the seventh day of each cycle, so
            ' this range starts at 0, while the others start at 1; for example, 5 selects Work 1
            ' to 5.
            Select Case work
                Case 7
                    filter.Append("(Work >= 0 AND Work <= 6)")
                Case Else
                    filter.AppendFormat("(Work >= 1 AND Work <= {0})", work)
            End Select
            Select Case flag
                Case TYPE_COOL
                    ' Cooling dates are clamped into the summer window, so 0501 to 1031 becomes
                    ' 0701 to 0930. A range lying wholly before summer, such as 0501 to 0531,
                    ' clamps to 0701 to 0531, and no row matches.
                    If Integer.Parse(fromDate) < Integer.Parse(SUMMER_START) Then fromDate = SUMMER_START
                    If Integer.Parse(toDate) > Integer.Parse(SUMMER_END) Then toDate = SUMMER_END

                    If Integer.Parse(fromDate) = Integer.Parse(toDate) Then
                        filter.AppendFormat(" AND (MMDD ={0})", fromDate)
                    Else
                        filter.AppendFormat(" AND (MMDD >= {0} AND MMDD <= {1})", fromDate, toDate)
                    End If
                Case TYPE_HEAT
                    ' A heating range whose start comes after its end wraps past the year end. For
                    ' example, 1101 to 0331 gives MMDD >= 1101 OR MMDD <= 0331, in brackets so
                    ' that the OR stays inside the date test.
                    If Integer.Parse(fromDate) < Integer.Parse(toDate) Then
                        filter.AppendFormat(" AND (MMDD >= {0} AND MMDD <= {1})", fromDate, toDate)
                    ElseIf Integer.Parse(fromDate) > Integer.Parse(toDate) Then
                        filter.AppendFormat(" AND (MMDD >= {0} OR MMDD <= {1})", fromDate, toDate)
                    Else
                        filter.AppendFormat(" AND (MMDD ={0})", fromDate)
                    End If
                Case TYPE_OTHER
                    ' Unclamped cooling dates minus the summer window. For 0501-1031 this selects
                    ' May, June and October, and for 0501-0531 May alone.
                    filter.AppendFormat(" AND (MMDD >= {0} AND MMDD <= {3}) AND (MMDD < {1} OR MMDD > {2})", _
                                        fromDate, _
                                        SUMMER_START, _
                                        SUMMER_END, _
                                        toDate)
            End Select

            ' Counts are raised in place on the rows that Select returns. SetFlagFromTime later
            ' looks for a count of exactly 1, which holds for rows whose count started at 0 and
            ' was raised once here.
            For Each row As DataRow In _table.Select(filter.ToString)
                Select Case flag
                    Case TYPE_COOL
                        row("Cool") = CInt(row("Cool")) + 1
                    Case TYPE_HEAT
                        row("Heat") = CInt(row("Heat")) + 1
                    Case TYPE_OTHER
                        row("Other") = CInt(row("Other")) + 1
                End Select
            Next row

            Return filter.ToString
        End Function

        ''' <summary>
        ''' Takes the rows that passed the date filter, still have a count of 1 for this flag, and
        ''' fall at hour1 or hour2. For each one it raises the count to 2 and sets that kind's DBT
        ''' column from Value.
        ''' </summary>
        Private Sub SetFlagFromTime(ByVal dateFilter As String, ByVal flag As Integer, ByVal hour1 As Integer, ByVal hour2 As Integer)
            Dim filter As New StringBuilder

            Select Case flag
                Case TYPE_COOL
                    filter.Append("(Cool = 1)")
                Case TYPE_HEAT
                    filter.Append("(Heat = 1)")
                Case TYPE_OTHER
                    filter.Append("(Other = 1)")
            End Select
            ' An hour2 of 0 means a single hour.
            If hour2 = 0 Then
                filter.AppendFormat(" AND (Hour = {0})", hour1)
            Else
                filter.AppendFormat(" AND (Hour = {0} OR Hour = {1})", hour1, hour2)
            End If

            For Each row As DataRow In _table.Select(String.Format("({0}) AND ({1})", dateFilter, filter.ToString))
                Dim value As Single = CType(row("Value"), Single)

                Select Case flag
                    Case TYPE_COOL
                        row("Cool") = CInt(row("Cool")) + 1
                        ' Rounds half away from zero to a whole degree: 23.5 gives 24, 23.4 gives
                        ' 23 and -2.5 gives -3. Sign of 0 is 0, so 0 stays 0.
                        row("CoolDBT") = Fix(value + (0.5 * Sign(value)))
                    Case TYPE_HEAT
                        row("Heat") = CInt(row("Heat")) + 1
                        row("HeatDBT") = Fix(value + (0.5 * Sign(value)))
                    Case TYPE_OTHER
                        row("Other") = CInt(row("Other")) + 1
                        row("OtherDBT") = Fix(value + (0.5 * Sign(value)))
                End Select
            Next row
        End Sub

        ''' <summary>
        ''' Loads the template, fills sheets 0 to 4 in this order and saves the workbook under
        ''' saveFile. SetSheetValue and SetGraphValue read _table, so Summary must already have run.
        ''' </summary>
        Private Sub ExportXls(ByVal openFile As String, ByVal saveFile As String, ByVal isComparison As Boolean)
            Dim book As Workbook = Workbook.Load(openFile)

            SetSheetValue(book, isComparison)
            SetPowerConsumption(book, isComparison)
            SetMachineList(book, isComparison)
            SetGraphValue(book)
            book.Save(saveFile)
        End Sub

        ''' <summary>
        ''' Fills the first sheet with the location, periods, selected hours, and yearly power and
        ''' CO2 figures for each model. Row and cell indexes are zero-based and tied to the
        ''' template's layout.
        ''' </summary>
        Private Sub SetSheetValue(ByVal book As Workbook, ByVal isComparison As Boolean)
            Dim sheet As Worksheet = book.Worksheets(0)
            Dim country As String
            Dim city As String

            country = _pattern.Country
            city = _pattern.City
            Dim item As String = _parameter.Constant.Coefficients(_pattern.Item).Name

            sheet.Rows(5).Cells(4).Value = country
            sheet.Rows(6).Cells(4).Value = city
            sheet.Rows(7).Cells(4).Value = _pattern.CoolOperationFrom
            sheet.Rows(7).Cells(11).Value = _pattern.CoolOperationTo
            sheet.Rows(8).Cells(4).Value = _pattern.HeatOperationFrom
            sheet.Rows(8).Cells(11).Value = _pattern.HeatOperationTo

            ' Shows the same day count that SetFlagFromDate filters on.
            sheet.Rows(13).Cells(4).Value = _pattern.Work + 1

            sheet.Rows(9).Cells(17).Value = item
            ' These template cells hold format text, and its {0} placeholder receives the start
            ' temperature, so the template must contain that placeholder.
            sheet.Rows(11).Cells(17).Value = String.Format(sheet.Rows(11).Cells(17).Value.ToString, _
                                                           _pattern.CoolTemperatureStart)
            sheet.Rows(12).Cells(17).Value = String.Format(sheet.Rows(12).Cells(17).Value.ToString, _
                                                           _pattern.HeatTemperatureStart)

            ' Hours 1 to 12 get a star in row 10, cells 4 to 15, and hours 13 to 24 in row 12,
            ' same cells. For example, i = 8 marks row 10, cell 12, while i = 14 marks row 12,
            ' cell 6.
            For i As Integer = 0 To _pattern.Hour.Split(",").Length - 1
                If String.Equals(_pattern.Hour.Split(",")(i), "1") Then
                    Select Case i
                        Case 0 To 11
                            sheet.Rows(10).Cells(4 + i).Value = "*"
                        Case 12 To 23
                            sheet.Rows(12).Cells(4 + i - 12).Value = "*"
                    End Select
                End If
            Next i

            Dim co2 As Double = 0.0#

            ' Emission names are matched to the country without regard to case. If several match,
            ' the last one wins; if none match, co2 stays 0 and every CO2 cell becomes 0.
            For Each emission As EmissionEntity In _parameter.Constant.Emissions
                If String.Equals(emission.Name.ToUpper, country.ToUpper) Then
                    co2 = emission.CO2
                End If
            Next emission

            ' Pattern model i takes row 22+i for new figures and row 51+i for old ones. Both come
            ' from the first model in _parameter.Models with the same NewName, and with no match
            ' those rows stay blank.
            For i As Integer = 0 To _pattern.Models.Count - 1
                For Each model As ModelEntity In _parameter.Models
                    If String.Equals(model.NewName, _pattern.Models(i)) Then
                        sheet.Rows(22 + i).Cells(2).Value = model.NewName
                        sheet.Rows(51 + i).Cells(2).Value = model.OldName
                        sheet.Rows(22 + i).Cells(4).Value = 1
                        sheet.Rows(51 + i).Cells(4).Value = 1

                        Dim energy As New Calculater.Energy(_pattern, _parameter, model, _table)

                        ' The cooling column adds cooling and other-period power. Each CO2 cell
                        ' multiplies power by co2 and divides by 1000.
                        sheet.Rows(22 + i).Cells(7).Value = energy.NewSummary.TwoRoomCoolPower + energy.NewSummary.TwoRoomOtherPower
                        sheet.Rows(22 + i).Cells(12).Value = (energy.NewSummary.TwoRoomCoolPower + energy.NewSummary.TwoRoomOtherPower) * co2 / 1000
                        sheet.Rows(22 + i).Cells(17).Value = energy.NewSummary.TwoRoomHeatPower
                        sheet.Rows(22 + i).Cells(19).Value = energy.NewSummary.TwoRoomHeatPower * co2 / 1000
                        ' Formula rows are one-based, so with i = 0 row index 22 gives =H23+R23,
                        ' the sum of cells 7 and 17 (cooling plus heating) in that row.
                        sheet.Rows(22 + i).Cells(21).ApplyFormula(String.Format("=H{0}+R{0}", 22 + i + 1))
                        sheet.Rows(51 + i).Cells(7).Value = energy.OldSummary.TwoRoomCoolPower + energy.OldSummary.TwoRoomOtherPower
                        sheet.Rows(51 + i).Cells(12).Value = (energy.OldSummary.TwoRoomCoolPower + energy.OldSummary.TwoRoomOtherPower) * co2 / 1000
                        sheet.Rows(51 + i).Cells(17).Value = energy.OldSummary.TwoRoomHeatPower
                        sheet.Rows(51 + i).Cells(19).Value = energy.OldSummary.TwoRoomHeatPower * co2 / 1000
                        sheet.Rows(51 + i).Cells(21).ApplyFormula(String.Format("=H{0}+R{0}", 51 + i + 1))
                        Exit For
                    End If
                Next model
                ' Comparison adds rows 80+i from _parameter.Others, filled from the old summary
                ' only.
                If isComparison Then
                    For Each model As ModelEntity In _parameter.Others
                        If String.Equals(model.NewName, _pattern.Models(i)) Then
                            sheet.Rows(80 + i).Cells(2).Value = model.OldName
                            sheet.Rows(80 + i).Cells(4).Value = 1

                            Dim energy As New Calculater.Energy(_pattern, _parameter, model, _table)

                            sheet.Rows(80 + i).Cells(7).Value = energy.OldSummary.TwoRoomCoolPower + energy.OldSummary.TwoRoomOtherPower
                            sheet.Rows(80 + i).Cells(12).Value = (energy.OldSummary.TwoRoomCoolPower + energy.OldSummary.TwoRoomOtherPower) * co2 / 1000
                            sheet.Rows(80 + i).Cells(17).Value = energy.OldSummary.TwoRoomHeatPower
                            sheet.Rows(80 + i).Cells(19).Value = energy.OldSummary.TwoRoomHeatPower * co2 / 1000
                            sheet.Rows(80 + i).Cells(21).ApplyFormula(String.Format("=H{0}+R{0}", 80 + i + 1))
                            Exit For
                        End If
                    Next model
                End If
            Next i
        End Sub

        ''' <summary>
        ''' Fills the second sheet with each pattern model's rated consumption at row 5+i, divided
        ''' by 1000. Comparison models fill cells 20 and 22 of the same row.
        ''' </summary>
        Private Sub SetPowerConsumption(ByVal book As Workbook, ByVal isComparison As Boolean)
            Dim sheet As Worksheet = book.Worksheets(1)

            For i As Integer = 0 To _pattern.Models.Count - 1
                For Each model As ModelEntity In _parameter.Models
                    If String.Equals(model.NewName, _pattern.Models(i)) Then
                        sheet.Rows(5 + i).Cells(4).Value = model.NewCool.NormalConsumption / 1000
                        sheet.Rows(5 + i).Cells(6).Value = model.NewHeat.NormalConsumption / 1000
                        sheet.Rows(5 + i).Cells(12).Value = model.OldCool.NormalConsumption / 1000
                        sheet.Rows(5 + i).Cells(14).Value = model.OldHeat.NormalConsumption / 1000
                        Exit For
                    End If
                Next model
                If isComparison Then
                    For Each model As ModelEntity In _parameter.Others
                        If String.Equals(model.NewName, _pattern.Models(i)) Then
                            sheet.Rows(5 + i).Cells(20).Value = model.OldCool.NormalConsumption / 1000
                            sheet.Rows(5 + i).Cells(22).Value = model.OldHeat.NormalConsumption / 1000
                            Exit For
                        End If
                    Next model
                End If
            Next i
        End Sub

        ''' <summary>
        ''' Fills the third sheet with each pattern model's rated cooling and heating capacity at
        ''' row 4+i. Comparison models fill cells 16 and 17.
        ''' </summary>
        Private Sub SetMachineList(ByVal book As Workbook, ByVal isComparison As Boolean)
            Dim sheet As Worksheet = book.Worksheets(2)

            For i As Integer = 0 To _pattern.Models.Count - 1
                For Each model As ModelEntity In _parameter.Models
                    If String.Equals(model.NewName, _pattern.Models(i)) Then
                        ' Frequency is copied from the pattern onto the model before its
                        ' capacities are read.
                        model.Frequency = _pattern.Frequency

                        sheet.Rows(4 + i).Cells(4).Value = model.NewCool.NormalCapacity
                        sheet.Rows(4 + i).Cells(5).Value = model.NewHeat.NormalCapacity
                        sheet.Rows(4 + i).Cells(10).Value = model.OldCool.NormalCapacity
                        sheet.Rows(4 + i).Cells(11).Value = model.OldHeat.NormalCapacity
                        Exit For
                    End If
                Next model
                If isComparison Then
                    For Each model As ModelEntity In _parameter.Others
                        If String.Equals(model.NewName, _pattern.Models(i)) Then
                            model.Frequency = _pattern.Frequency

                            sheet.Rows(4 + i).Cells(16).Value = model.OldCool.NormalCapacity
                            sheet.Rows(4 + i).Cells(17).Value = model.OldHeat.NormalCapacity
                            Exit For
                        End If
                    Next model
                End If
            Next i
        End Sub

        ''' <summary>
        ''' Draws two charts from _table onto the fourth sheet as two images of equal size, with
        ''' titles taken from the fifth sheet.
        ''' </summary>
        Private Sub SetGraphValue(ByVal book As Workbook)
            Dim worksheet1 As Worksheet = book.Worksheets(3)
            Dim worksheet2 As Worksheet = book.Worksheets(4)
            Dim chart1 As New ChartGraphics
            Dim chartPath1 As String
            Dim image1 As WorksheetImage
            Dim title1 As String
            Dim chart2 As New ChartGraphics
            Dim chartPath2 As String
            Dim image2 As WorksheetImage
            Dim title2 As String

            chartPath1 = IO.Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath, PSC.Framework.Util.AppUtils.GetAppSetting("OperationChart"))
            chartPath2 = IO.Path.Combine(PSC.Framework.Util.AppUtils.GetAppPath, PSC.Framework.Util.AppUtils.GetAppSetting("OutdoorChart"))

            ' Chart layouts are loaded from files named in app settings, and Clear empties their
            ' data before new values are added.
            chart1.Load(chartPath1)
            chart2.Load(chartPath2)
            chart1.Clear()
            chart2.Clear()
            title1 = worksheet2.Rows(0).Cells(4).Value.ToString
            title2 = worksheet2.Rows(1).Cells(4).Value.ToString
            chart1.SetTitle(title1)
            chart2.SetTitle(title2)

            ' For each whole degree from -20 to 50, counts the rows whose rounded DBT equals it.
            ' Chart 1 plots all three kinds together. Chart 2 plots heating up to 10 as series 0
            ' and cooling plus other from 17 up as series 1, leaving 11 to 16 out.
            For t As Integer = -20 To 50
                Dim cool As Integer = _table.Select(String.Format("CoolDBT = {0}", t)).Length
                Dim heat As Integer = _table.Select(String.Format("HeatDBT = {0}", t)).Length
                Dim other As Integer = _table.Select(String.Format("OtherDBT = {0}", t)).Length

                chart1.AddValue(0, t, cool + heat + other)

                If t <= 10 Then
                    chart2.AddValue(0, t, heat)
                End If
                If t >= 17 Then chart2.AddValue(1, t, cool + other)
            Next t

            ' Chart size is the pixel size of rows 0 to 24, columns 1 to 28 of the fourth sheet,
            ' so both images match that block.
            Dim region As New WorksheetRegion(worksheet1, 0, 1, 24, 28)
            Dim bounds As Rectangle = region.GetBoundsInTwips
            Dim rect As Rectangle

            rect.X = Convert.ToInt32(TwipsToPixels(bounds.X))
            rect.Y = Convert.ToInt32(TwipsToPixels(bounds.Y))
            rect.Width = Convert.ToInt32(TwipsToPixels(bounds.Width))
            rect.Height = Convert.ToInt32(TwipsToPixels(bounds.Height))

            chart1.SetSize(rect.Width, rect.Height)
            chart2.SetSize(rect.Width, rect.Height)

            image1 = New WorksheetImage(chart1.GetMetafile())
            image1.TopLeftCornerCell = worksheet1.Rows(0).Cells(1)
            image1.BottomRightCornerCell = worksheet1.Rows(24).Cells(28)
            worksheet1.Shapes.Add(image1)

            image2 = New WorksheetImage(chart2.GetMetafile())
            ' The second chart sits in rows 26 to 50 of the same columns, leaving row 25 between
            ' the two images.
            image2.TopLeftCornerCell = worksheet1.Rows(26).Cells(1)
            image2.BottomRightCornerCell = worksheet1.Rows(50).Cells(28)
            worksheet1.Shapes.Add(image2)

            chart1.Dispose()
            chart2.Dispose()
        End Sub

        ''' <summary>
        ''' Converts pixels to twips by way of points; this is the inverse of TwipsToPixels.
        ''' </summary>
        Private Function PixelsToTwips(ByVal pixels As Single) As Single
            Return Converter.PointsToTwips(Converter.PixelsToPoints(pixels))
        End Function

        ''' <summary>
        ''' Converts twips to points, then points to pixels, with the library's converter.
        ''' </summary>
        Private Function TwipsToPixels(ByVal twips As Single) As Single
            Return Converter.PointsToPixels(Converter.TwipsToPoints(twips))
        End Function

    End Class
End Namespace
