Imports System.IO
Imports Midarel.SPC.Calculater
Imports Midarel.SPC.Entity
Imports Midarel.SPC.Manager
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

''' <summary>
''' The Calculate job: ExcelFileManager.Write on a city whose 8760 hours the test makes, read back,
''' and the day, hour and rounding rules and the energy figures it rests on.
''' </summary>
Public Class CalculateTests

    ' One hour of the model below, worked out by hand from the Calculater formulas (start 21 C,
    ' outside 35 C for cooling and 0 C for heating, load ratio 1.0):
    ' Cooling at t >= 35 (Tb = 35, where the load 2.0 x (t - 21) / 14 meets the normal capacity):
    '   the load exceeds the normal capacity 2 + 0.03 / 6 x (35 - t), so the unit draws the normal
    '   consumption 500 + (470 - 500) / 6 x (35 - t): 505 W at 36, 510 W at 37.
    ' Heating at -19 (below -8.5, and B27 = B26 / 0.601 > B8, so the defrost line holds):
    '   load 2.0 x (21 + 19) / 21 x 1000 = 3809.524 W; B25 = 2.0 x 1.12 = 2.24, B26 = 0.68978 x 2.24
    '   = 1.5451072: maximum capacity (B26 - (B25 - B26) / 10.5 x 10.5) x 1000 = 850.214 W, so the
    '   heater covers 2959.309 W; D25 = 700 x 1.06 = 742, D26 = 0.85595 x 742 = 635.1149: maximum
    '   consumption D26 - (D25 - D26) = 528.230 W. One hour: 528.230 + 2959.309 = 3487.539 Wh.
    Private Const COOL36 As Double = 0.505
    Private Const COOL37 As Double = 0.51
    Private Const HEAT19 As Double = 3.487539

    ''' <summary>One model, one coefficient, the emission of Japan; the city "Tokyo" holds 8760 hours
    ''' at 36.5 C from April to October and -18.5 C from November to March.</summary>
    Private Shared Function MakeParameter() As Parameter
        Dim cool As New ModelAbilityEntity With {.NormalCapacity = 2.0, .NormalConsumption = 500 _
            , .InterlevelCapacity = 1.0, .InterlevelConsumption = 200}
        Dim heat As New ModelAbilityEntity With {.NormalCapacity = 2.5, .NormalConsumption = 600 _
            , .InterlevelCapacity = 1.2, .InterlevelConsumption = 250, .LowerCapacity = 2.0, .LowerConsumption = 700}
        Dim model As New ModelEntity With {.NewName = "T-1N", .OldName = "T-1", .NewCool50Hz = cool _
            , .NewHeat50Hz = heat, .OldCool50Hz = cool, .OldHeat50Hz = heat}
        Dim param As New Parameter With {.Constant = New ConstantEntity(), .Models = New ModelCollection()}
        param.Constant.Coefficients.Add(New CoefficientEntity With {.No = 0, .Name = "Ratio 1.0", .Ratio = 1.0})
        param.Constant.Emissions.Add(New EmissionEntity With {.Name = "Japan", .CO2 = 0.45})
        param.Models.Add(model)
        Dim city As New CityInformationEntity("Tokyo")
        Dim day As New DateTime(2023, 1, 1)
        While day.Year = 2023
            For hour As Integer = 1 To 24
                city.Records.Add(New RecordEntity(day.Month, day.Day, hour, If(day.Month >= 4 AndAlso day.Month <= 10, 36.5, -18.5)))
            Next
            day = day.AddDays(1)
        End While
        Dim country As New CountryInformationEntity("Japan")
        country.Cities.Add(city)
        param.Countries = New CountryInformationCollection()
        param.Countries.Add(country)
        Return param
    End Function

    ''' <summary>Writes the report for the pattern's dates (MMdd) and hours, and reads it back.</summary>
    Private Shared Function Report(coolFrom As String, coolTo As String, heatFrom As String, heatTo As String _
        , hours As Integer()) As HSSFWorkbook
        Dim pattern As New PatternEntity With {.Name = "P", .Country = "Japan", .City = "Tokyo", .Item = 0 _
            , .CoolTemperatureStart = 21, .CoolTemperatureOutside = 35, .HeatTemperatureStart = 21 _
            , .HeatTemperatureOutside = 0, .Work = 6 _
            , .CoolOperationFrom = DateTime.ParseExact("2023" & coolFrom, "yyyyMMdd", Nothing) _
            , .CoolOperationTo = DateTime.ParseExact("2023" & coolTo, "yyyyMMdd", Nothing) _
            , .HeatOperationFrom = DateTime.ParseExact("2023" & heatFrom, "yyyyMMdd", Nothing) _
            , .HeatOperationTo = DateTime.ParseExact("2023" & heatTo, "yyyyMMdd", Nothing) _
            , .Hour = String.Join(",", Enumerable.Range(1, 24).Select(Function(h) If(hours.Contains(h), "1", "0")))}
        pattern.Models.Add("T-1N")
        Dim target As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xls")
        Try
            Call New ExcelFileManager().Write(MakeParameter(), pattern, target, False)
            Using stream As New FileStream(target, FileMode.Open, FileAccess.Read)
                Return New HSSFWorkbook(stream)
            End Using
        Finally
            File.Delete(target)
        End Try
    End Function

    <Fact>
    Public Sub CalculateWritesTheReport()
        Dim book As HSSFWorkbook = Report("0701", "0930", "1201", "0228", {9, 10, 13})
        Dim sheet As ISheet = book.GetSheetAt(0)
        Dim cell As Func(Of Integer, Integer, ICell) = Function(r, c) sheet.GetRow(r).GetCell(c)

        Assert.Equal({"Japan", "Tokyo", "Ratio 1.0", "T-1N", "T-1"}, {cell(5, 4).StringCellValue, cell(6, 4).StringCellValue _
            , cell(9, 17).StringCellValue, cell(22, 2).StringCellValue, cell(51, 2).StringCellValue})
        Assert.Equal(New DateTime(2023, 9, 30), cell(7, 11).DateCellValue.Value)
        Assert.Equal(7.0, cell(13, 4).NumericCellValue)
        Assert.Contains("21", cell(11, 17).StringCellValue)
        Assert.Equal({"*", "*", "", "*"}, {cell(10, 12).StringCellValue, cell(10, 13).StringCellValue _
            , If(cell(10, 14)?.StringCellValue, ""), cell(12, 4).StringCellValue})
        ' 92 summer days, 3 hours a day at 37 C; 90 winter days (1201-0228), 3 hours at -19 C.
        Assert.Equal(COOL37 * 92 * 3, cell(22, 7).NumericCellValue, 0.0001)
        Assert.Equal(COOL37 * 92 * 3 * 0.45 / 1000, cell(22, 12).NumericCellValue, 0.0001)
        Assert.Equal(HEAT19 * 90 * 3, cell(22, 17).NumericCellValue, 0.01)
        Assert.Equal("H23+R23", cell(22, 21).CellFormula)
        Assert.Equal(0.5, book.GetSheetAt(1).GetRow(5).GetCell(4).NumericCellValue, 0.000001)
        Assert.Equal(2.5, book.GetSheetAt(2).GetRow(4).GetCell(5).NumericCellValue, 0.000001)
        Assert.Equal(2, DirectCast(book.GetSheetAt(3).DrawingPatriarch, HSSFPatriarch).Children.Count)
    End Sub

    ''' <summary>Cooling days are clamped to 0701-0930 and the rest of the cooling dates count as
    ''' "other"; heating dates may wrap the year; only the selected hours count; 36.5 and -18.5 round
    ''' half away from zero to 37 and -19.</summary>
    <Theory>
    <InlineData("0601", "1015", "1101", "0331", 24, 137, 151)>
    <InlineData("0601", "0630", "0301", "0310", 1, 30, 10)>
    <InlineData("0501", "0531", "0301", "0310", 1, 31, 10)>
    Public Sub DaysAndHoursOfEachSeason(coolFrom As String, coolTo As String, heatFrom As String, heatTo As String _
        , hourCount As Integer, coolDays As Integer, heatDays As Integer)
        Dim sheet As ISheet = Report(coolFrom, coolTo, heatFrom, heatTo, Enumerable.Range(24 - hourCount + 1, hourCount).ToArray()).GetSheetAt(0)

        Assert.Equal(COOL37 * coolDays * hourCount, sheet.GetRow(22).GetCell(7).NumericCellValue, 0.0001)
        Assert.Equal(HEAT19 * heatDays * hourCount, sheet.GetRow(22).GetCell(17).NumericCellValue, 0.01)
    End Sub

    <Fact>
    Public Sub EnergyOfOneModelOnASmallTable()
        Dim table As New DataTable()
        For Each name As String In {"CoolDBT", "HeatDBT", "OtherDBT"}
            table.Columns.Add(name, GetType(Integer))
        Next
        ' Two cooling hours at 36, one "other" hour at 37, one heating hour at -19.
        table.Rows.Add(36, 65535, 65535)
        table.Rows.Add(36, 65535, 65535)
        table.Rows.Add(65535, 65535, 37)
        table.Rows.Add(65535, -19, 65535)
        Dim pattern As New PatternEntity With {.Item = 0, .CoolTemperatureStart = 21, .CoolTemperatureOutside = 35 _
            , .HeatTemperatureStart = 21, .HeatTemperatureOutside = 0}
        Dim param As Parameter = MakeParameter()
        Dim summary As Summary = New Energy(pattern, param, param.Models(0), table).NewSummary

        Assert.Equal(2 * COOL36, summary.TwoRoomCoolPower, 0.000001)
        Assert.Equal(COOL37, summary.TwoRoomOtherPower, 0.000001)
        Assert.Equal(HEAT19, summary.TwoRoomHeatPower, 0.00001)
    End Sub

    ''' <summary>The one-room balance points lie on the one-room load line (half the two-room load),
    ''' where the load meets the capacity line each point is solved on. Cooling interlevel 0.8 puts
    ''' Tb = 32.276 below 35: load 1.0 x (Tb - 21) / 14 = 0.8 + (0.812 - 0.8) / 6 x (35 - Tb); its
    ''' consumption runs from D8 = 200 / 0.9 toward the lower one, 0.94 x D8. Heating interlevel 2.0
    ''' puts Te = 2.456 below 5.5: load 1.0 x (21 - Te) / 21 = 0.601 + (0.87129 - 0.601) x (Te + 8.5)
    ''' / 10.5.</summary>
    <Fact>
    Public Sub OneRoomBalancePointsLieOnTheOneRoomLoad()
        Dim param As Parameter = MakeParameter()
        param.Models(0).NewCool.InterlevelCapacity = 0.8
        param.Models(0).NewHeat.InterlevelCapacity = 2.0
        Dim pattern As New PatternEntity With {.Item = 0, .CoolTemperatureStart = 21, .CoolTemperatureOutside = 35 _
            , .HeatTemperatureStart = 21, .HeatTemperatureOutside = 0}
        Dim energy As New Energy(pattern, param, param.Models(0), New DataTable())
        Dim cool As CoolConditionOneRoom = energy.NewCoolCondition.OneRoom

        Assert.Equal(805.447, cool.TbBl, 3)
        Assert.Equal(216.169, cool.TbConsumption, 3)
        Assert.Equal(883.035, energy.NewHeatCondition.OneRoom.Bl, 3)
    End Sub

    ''' <summary>The 7 C defrost COP is its own capacity over its own consumption, the lower defrost
    ''' pair (2.24 x 0.68978 kW, 742 x 0.85595 W) divided by 0.601 and 0.801.</summary>
    <Fact>
    Public Sub DefrostCopAtSevenDegreesUsesItsOwnPair()
        Dim heat As New HeatPerformance(MakeParameter().Models(0).NewHeat)

        Assert.Equal(1545.1072 / 635.1149 * 0.801 / 0.601, heat.OneRoom.Defrosted7cCop, 4)
        Assert.Equal(1545.1072 / 635.1149 * 0.801 / 0.601, heat.TwoRoom.Defrosted7cCop, 4)
    End Sub

End Class
