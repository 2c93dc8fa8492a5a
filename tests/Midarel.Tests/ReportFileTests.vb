Imports System.IO
Imports Midarel.Entity
Imports Midarel.File
Imports Midarel.FormatAreas
Imports Midarel.Manager

''' <summary>
''' Classes in the same xunit collection do not run in parallel with each other.
''' </summary>
<Collection("Midarel catalogues")>
Public Class ReportFileTests
    Implements IDisposable

    ''' <summary>
    ''' Start and final date header shared by the monthly inputs. The decoding test asserts that it
    ''' reads as 2024-03-01 to 2024-03-31.
    ''' </summary>
    Private Shared ReadOnly Period() As Byte = {&HE8, &H7, 3, 1, &HE8, &H7, 3, 31}
    ''' <summary>
    ''' xunit creates a new class instance per test, so each test gets its own random folder under
    ''' the temp path, and Dispose removes it.
    ''' </summary>
    Private ReadOnly _work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(_work)
        ' Template catalogue with one TemplateEntity per source type. Each gives the separator and
        ' the Header, Body and Field formats that Output writes and Read parses. As the expected
        ' files show, a tab inside a Header or Body format ends a line in the written text.
        Place("Reports.xml", <TemplateCollection><Items>
            <%= Template("Operation", ",", F(Header, -1, "{0}/{1}/{2}\t{3}/{4}/{5}\t"),
                    Fields(Header, "StartYear", "StartMonth", "StartDay", "FinalYear", "FinalMonth", "FinalDay"),
                    F(Body, -1, "{0},{1},{2}" & vbCrLf), Fields(Field, "GroupNo", "TenantNo", "OnOffCount long")) %>
            <%= Template("PowerMeter", ":", F(Header, -1, "{0}\t{1}\t"), F(Header, 0, "StartYear,sub", "integer", "2000"),
                    F(Header, 1, "FinalMonth", "integer"), F(Body, -1, "{0}:{1}" & vbCrLf), Fields(Field, "No", "Pulse long")) %>
            <%= Template("MeaterReader", ",", F(Header, -1, "{0}/{1}\t{2}\t"), Fields(Header, "Hour", "Minute", "Day"),
                    F(Body, -1, "{0},{1},{2},{3}" & vbCrLf), Fields(Field, "Year", "Month", "Day1 string", "Day2 string")) %>
            <%= Template("Version", "", F(Body, -1, "[VERSION] {0}\t[RELEASE] {1}\t"), F(Field, 0, "Version", "string"),
                    F(Field, 1, "Release", "datetime", "yyyy-MM-dd")) %>
            <%= Template("Log", ",", F(Body, -1, "{0},{1},{2}\t"), Fields(Field, "FileName string", "Size long", "IsSuccess boolean")) %>
            <%= Template("Actual", ",;", Fields(Field, "Year", "Month", "Day", "Count")) %>
            </Items></TemplateCollection>)
        ' The Seemas system entry names Reports.xml, under a catalogues folder, as its template
        ' file. Manager loads it by SystemTypes.Seemas.
        Place("System.xml", <BmsCollection><Items><BmsEntity><SystemType>Seemas</SystemType>
                                <TemplateFilePath><%= Path.Combine("catalogues", "Reports.xml") %></TemplateFilePath></BmsEntity></Items></BmsCollection>)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_work, True)
    End Sub

    Private Shared Function Template(ByVal source As String, ByVal separator As String, ByVal ParamArray formats() As Object) As XElement
        ' Every template uses the .txt extension, which is why Output turns M0301.rp_ into
        ' M0301.txt.
        Return <TemplateEntity><SourceType><%= source %></SourceType><Extension>.txt</Extension><Separator><%= separator %></Separator><Items><%= formats %></Items></TemplateEntity>
    End Function

    ''' <summary>
    ''' Area and Column place the format, and Value holds a format string or property name. Type
    ''' defaults to empty. SubValue stays an empty element unless a value is given, which is then
    ''' wrapped in a string element.
    ''' </summary>
    Private Shared Function F(ByVal area As FormatAreas, ByVal column As Integer, ByVal value As String, Optional ByVal type As String = "", Optional ByVal subValue As String = Nothing) As XElement
        Return <FormatEntity><Area><%= area %></Area><Column><%= column %></Column><Type><%= type %></Type><Value><%= value %></Value>
                   <SubValue><%= If(subValue Is Nothing, Nothing, <string><%= subValue %></string>) %></SubValue></FormatEntity>
    End Function

    ''' <summary>Columns 0, 1, … from "Property [type]", integer by default.</summary>
    Private Shared Function Fields(ByVal area As FormatAreas, ByVal ParamArray specs() As String) As IEnumerable(Of XElement)
        ' Type comes from appending " integer" and taking the second word. "OnOffCount long" gives
        ' "long", while "GroupNo" becomes "GroupNo integer" and gives "integer". The Select index
        ' becomes the column.
        Return specs.Select(Function(s, i) F(area, i, s.Split(" "c)(0), (s & " integer").Split(" "c)(1)))
    End Function

    ''' <summary>The low width bytes of each value, Intel order.</summary>
    Private Shared Function Le(ByVal width As Integer, ByVal ParamArray values() As Integer) As Byte()
        ' Take(width) keeps the low bytes of each Int32. For example, Le(2, 3, 4) gives {3, 0, 4,
        ' 0} on a little-endian machine.
        Return values.SelectMany(Function(v) BitConverter.GetBytes(v).Take(width)).ToArray()
    End Function

    ''' <summary>
    ''' The factory picks the reader by report type and file name. Passing a collection lets a
    ''' caller receive a subtype such as MeaterReaderCollection.
    ''' </summary>
    Private Shared Function Decode(ByVal name As String, ByVal type As ReportType, ByVal bytes As IEnumerable(Of Byte), Optional ByVal collection As ReportCollection = Nothing) As ReportCollection
        collection = If(collection, New ReportCollection())
        Using reader As AbstractFileStream = New FileStreamFactory().CreateFileStream(type, name, New MemoryStream(bytes.ToArray()))
            ' Read must report exactly as many bytes as were supplied. A reader that stops short
            ' or reads past a record fails here.
            Assert.Equal(bytes.Count(), reader.Read(collection))
        End Using
        Return collection
    End Function

    Private Function Manager() As ReportFileManager
        ' Output writes its text files into WorkDirectory, so every expected text file is looked
        ' up under the text folder of _work.
        Dim result As New ReportFileManager With {.WorkDirectory = Path.Combine(_work, "text")}
        ' Load picks the Seemas entry from System.xml and, with it, the template file.
        result.Load(SystemTypes.Seemas)
        Return result
    End Function

    <Fact>
    Public Sub ReadersDecodeEachReportKind()
        ' Monthly input is the date header, group 1, tenant 2, then twelve four-byte counts 1 to
        ' 12. The assertions take OnOffCount from the first count and OutOutdoorHeaterHours from
        ' the last.
        Dim monthly As ReportCollection = Decode("a.rp_", ReportType.Monthly, Period.Concat({1, 2}).Concat(Le(4, Enumerable.Range(1, 12).ToArray())))
        ' Daily input with an upper-case extension, which is still recognised. Group 1 and tenant
        ' 2 are single bytes, followed by runs of two-byte and four-byte fields, 34 bytes in all.
        ' The asserted fields land on 4, 6, 7, 10 and 14, so OperationTime is the second two-byte
        ' value.
        Dim daily As ReportCollection = Decode("a.RP_", ReportType.Daily, New Byte() {1, 2}.Concat(Le(2, 3, 4, 5)).Concat(Le(4, 6, 7)).Concat(Le(2, 8, 9, 10)).Concat(Le(4, 11, 12)).Concat(Le(2, 13, 14)))
        Assert.Equal({2024, 3, 1, 2024, 3, 31}, {monthly.StartYear, monthly.StartMonth, monthly.StartDay, monthly.FinalYear, monthly.FinalMonth, monthly.FinalDay})
        Dim m As OperationEntity = DirectCast(monthly.Items(0), OperationEntity), d As OperationEntity = DirectCast(daily.Items(0), OperationEntity)
        Assert.Equal({1L, 2L, 1L, 12L, 4L, 6L, 7L, 10L, 14L}, {m.GroupNo, m.TenantNo, m.OnOffCount, m.OutOutdoorHeaterHours, d.OperationTime, d.InCompressorEquivalent, d.InFanEquivalent, d.OutOperationHours, d.OutOutdoorHeaterHours})
        ' Power meter file: the date header, meter 1, its pulse bytes, then trailing zero bytes
        ' that Read must also consume.
        Dim power As ReportCollection = Decode("a.wh_", ReportType.Monthly, Period.Concat({1, &H10, &H27, 0, 0, 0, 0, 0, 0, 0}))
        Assert.Equal(10000L, DirectCast(power.Items.Single(), PowerMeterEntity).Pulse)
        ' Outdoor heater daily record: group 3 in one byte, then six two-byte hour values 1 to 6.
        ' The first and last of these are asserted.
        Dim heater As OutdoorHeaterEntity = DirectCast(Decode("a.he_", ReportType.Daily, New Byte() {3}.Concat(Le(2, 1, 2, 3, 4, 5, 6))).Items(0), OutdoorHeaterEntity)
        Assert.Equal({3L, 1L, 6L}, {heater.GroupNo, heater.InElectricityHours1, heater.OutElectricityHours3})
        ' Past record: three single bytes read as group, temperature and operation mode, with no
        ' date header.
        Dim past As PastRecordEntity = DirectCast(Decode("a.hs_", ReportType.Monthly, {1, 24, 2}).Items(0), PastRecordEntity)
        Assert.Equal({1, 24, 2}, {past.GroupNo, past.Temperature, past.OperationMode})
        ' Last pulse: the date header, one setting-type byte, then the count 123456 in four bytes.
        Dim pulse As LastPulseEntity = DirectCast(Decode("a.pu_", ReportType.Monthly, Period.Concat({2}).Concat(Le(4, 123456))).Items(0), LastPulseEntity)
        Assert.Equal({2L, 123456L}, {pulse.SettingType, pulse.PulseCount})
        ' Meter reader data: hour 9, minute 30 and day 15, then three four-byte records. Only two
        ' entries result, with months 1 and 3, and the second has an empty Day2.
        Dim meter As MeaterReaderCollection = DirectCast(Decode("a.de_", ReportType.Monthly, {9, 30, 15, &HE8, 7, 10, 25, 0, 0, 0, 0, &HE8, 7, 5, 0}, New MeaterReaderCollection()), MeaterReaderCollection)
        Assert.Equal({"1 10 25", "3 5 "}, meter.Items.Cast(Of MeaterReaderEntity)().Select(Function(x) x.Month & " " & x.Day1 & " " & x.Day2))
    End Sub

    <Fact>
    Public Sub OutputWritesTemplateTextThatReadTurnsBack()
        ' Two monthly records: group 1 and tenant 2 with all counts 1, then group 2 and tenant 3
        ' with all counts 7. Each body line therefore shows its group, tenant and first count.
        Dim binary As String = Path.Combine(_work, "M0301.rp_")
        IO.File.WriteAllBytes(binary, Period.Concat({1, 2}).Concat(Le(4, Enumerable.Repeat(1, 12).ToArray())).Concat({2, 3}).Concat(Le(4, Enumerable.Repeat(7, 12).ToArray())).ToArray())
        Dim reports As ReportFileManager = Manager()
        reports.Output(binary, ReportType.Monthly)
        Dim text As String = Path.Combine(_work, "text", "M0301.txt")
        ' The Operation header format turns the two dates into two lines. The body format writes
        ' GroupNo, TenantNo and OnOffCount separated by commas.
        Assert.Equal({"2024/3/1", "2024/3/31", "1,2,1", "2,3,7"}, IO.File.ReadAllLines(text))

        ' Read parses the text back by the Operation template, including the header dates.
        Dim back As ReportCollection = reports.Read(text, ReportType.Monthly, "Operation", False)
        Assert.Equal({2024, 3, 1, 2024, 3, 31}, {back.StartYear, back.StartMonth, back.StartDay, back.FinalYear, back.FinalMonth, back.FinalDay})
        Dim second As OperationEntity = DirectCast(back.Items(1), OperationEntity)
        Assert.Equal({2L, 3L, 7L}, {second.GroupNo, second.TenantNo, second.OnOffCount})
        ' With the last argument True, the same file yields no items.
        Assert.Empty(reports.Read(text, ReportType.Monthly, "Operation", True).Items)
    End Sub

    <Fact>
    Public Sub HeaderOperationsApplyAndMeterReaderTextReadsBack()
        Dim reports As ReportFileManager = Manager()
        IO.File.WriteAllBytes(Path.Combine(_work, "P.wh_"), Period.Concat({1, &H10, &H27, 0, 0}).ToArray())
        reports.Output(Path.Combine(_work, "P.wh_"), ReportType.Monthly)
        ' Column 0 of the PowerMeter header applies the ",sub" operation with SubValue 2000 to
        ' StartYear, so 2024 becomes 24. Column 1 writes FinalMonth 3 unchanged. The body joins No
        ' and Pulse with ':'.
        Assert.Equal({"24", "3", "1:10000"}, IO.File.ReadAllLines(Path.Combine(_work, "text", "P.txt")))

        ' Two records follow the header here, and the text gives them months 1 and 2. The second
        ' has no Day2, so its line ends with the separator.
        IO.File.WriteAllBytes(Path.Combine(_work, "D.de_"), New Byte() {9, 30, 15, &HE8, 7, 10, 25, &HE8, 7, 5, 0})
        reports.Output(Path.Combine(_work, "D.de_"), ReportType.Monthly)
        Dim text As String = Path.Combine(_work, "text", "D.txt")
        Assert.Equal({"9/30", "15", "2024,1,10,25", "2024,2,5,"}, IO.File.ReadAllLines(text))
        ' Reading the text back restores the header fields and each entry's Day values by
        ' position: Day1 goes to Day(0) and Day2 to Day(1).
        Dim back As MeaterReaderCollection = DirectCast(reports.Read(text, ReportType.Monthly, "MeaterReader", False), MeaterReaderCollection)
        Dim first As MeaterReaderEntity = DirectCast(back.Items(0), MeaterReaderEntity)
        Assert.Equal({9, 30, 15, 2024, 1, 10, 25}, {back.Hour, back.Minute, back.Day, first.Year, first.Month, first.Day(0), first.Day(1)})
    End Sub

    <Fact>
    Public Sub MissingOrUnknownReportFilesGiveNoReader()
        Dim missing As String = Path.Combine(_work, "none.rp_")
        Dim factory As New FileStreamFactory()
        ' With no stream for a file that does not exist, the factory returns Nothing rather than
        ' throwing.
        Assert.Null(factory.CreateFileStream(ReportType.Daily, missing, CType(Nothing, Stream)))
        ' An extension with no report reader, here .txt, also gives Nothing, even with a stream.
        Assert.Null(factory.CreateFileStream(ReportType.Daily, "a.txt", New MemoryStream()))
        ' The overload without a stream opens the file itself and raises FileNotFoundException.
        Assert.Throws(Of FileNotFoundException)(Function() factory.CreateFileStream(ReportType.Daily, missing))
        ' Output on a missing file returns quietly and creates no text folder.
        Manager().Output(missing, ReportType.Daily)
        Assert.False(Directory.Exists(Path.Combine(_work, "text")))
    End Sub

    <Fact>
    Public Sub VersionLogAndActualTextFollowTheirTemplates()
        Dim version As String = Path.Combine(_work, "version.txt")
        ' The file starts with 200 filler characters. The exact-text assertion therefore shows
        ' that Write replaces the content instead of writing over its start.
        IO.File.WriteAllText(version, New String("x"c, 200))
        Using stream As New VersionStream(version, SystemTypes.Seemas)
            stream.Write(New ServerEntity With {.Version = "V2.01", .Release = New Date(2024, 3, 15)})
        End Using
        ' The Version template has no separator. Each tab in its Body format becomes CRLF, and
        ' Release is formatted as yyyy-MM-dd.
        Assert.Equal("[VERSION] V2.01" & vbCrLf & "[RELEASE] 2024-03-15" & vbCrLf, IO.File.ReadAllText(version))
        Dim server As New ServerEntity()
        ' The memory-stream overload reads the same text, and Release must parse back through the
        ' yyyy-MM-dd format.
        Using stream As New VersionStream(New MemoryStream(IO.File.ReadAllBytes(version)), SystemTypes.Seemas)
            stream.Read(server)
        End Using
        Assert.Equal(New Date(2024, 3, 15), server.Release)

        Dim log As String = Path.Combine(_work, "transfer.log")
        IO.File.WriteAllText(log, New String("x"c, 200))
        Using stream As New LogStream(log, SystemTypes.Seemas)
            stream.Write(New LogCollection() From {New LogEntity With {.FileName = "a.rp_", .Size = 108, .IsSuccess = True}})
        End Using
        ' One log entry per line, with fields joined by the template's comma and the Boolean
        ' written as True.
        Assert.Equal("a.rp_,108,True" & vbCrLf, IO.File.ReadAllText(log))
        Dim entries As New LogCollection()
        Using stream As New LogStream(log, SystemTypes.Seemas)
            stream.Read(entries)
        End Using
        Assert.Equal("a.rp_ 108 True", entries.Single().FileName & " " & entries(0).Size & " " & entries(0).IsSuccess)

        Dim actual As String = Path.Combine(_work, "actual.csv")
        ' The Actual separator ",;" lets either character split a line. Only the two data lines
        ' become entries; the heading row and the line without a separator give none.
        IO.File.WriteAllText(actual, "Year,Month,Day,Count" & vbCrLf & "2024,3,1;12" & vbCrLf & "no separator" & vbCrLf & "2024;3,2,9" & vbCrLf)
        Dim days As New ActualFileCollection()
        Using stream As New ActualFileStream(actual, SystemTypes.Seemas)
            stream.Read(days)
        End Using
        ' GetFileDate combines each entry's Year, Month and Day.
        Assert.Equal({"2024-03-01 12", "2024-03-02 9"}, days.Select(Function(d) d.GetFileDate().ToString("yyyy-MM-dd") & " " & d.Count))
    End Sub

    <Fact>
    Public Sub AddAllFilesKeepsItsPatternsInSubfolders()
        Dim root As String = Path.Combine(_work, "data")
        Directory.CreateDirectory(Path.Combine(root, "keep", "kid"))
        Directory.CreateDirectory(Path.Combine(root, "skip"))
        For Each name As String In {"a.txt", "a.log", Path.Combine("keep", "b.log"), Path.Combine("keep", "kid", "c.txt"), Path.Combine("skip", "d.txt")}
            IO.File.WriteAllText(Path.Combine(root, name), "x")
        Next
        Dim files As New ArchiveFileCollection()
        ' Only *.txt files are taken, from the root and from subfolders matching k*. With level 1,
        ' each name keeps the root folder's own name. a.log, keep/b.log and the skip folder are
        ' left out, while keep and keep/kid appear as folder entries ending in the separator.
        files.AddAllFiles(root, 1, "*.txt", False, "k*")
        Dim s As Char = Path.DirectorySeparatorChar
        Assert.Equal({"data" & s & "a.txt", "data" & s & "keep" & s, "data" & s & "keep" & s & "kid" & s, "data" & s & "keep" & s & "kid" & s & "c.txt"}, files.Select(Function(f) f.Name))
        ' With level 1, a single entry name keeps one folder above the file, so c.txt under
        ' keep/kid becomes kid/c.txt.
        Assert.Equal("kid" & s & "c.txt", New ArchiveFileEntry(Path.Combine(root, "keep", "kid", "c.txt"), 1, FileAttributes.Normal, Date.Now, 1).Name)
    End Sub

End Class
