Imports System.IO
Imports System.Reflection
Imports Midarel.Common.Util
Imports Midarel.Entity
Imports Midarel.File
Imports Midarel.Manager
Imports PSC.Framework.Serialization
Imports PSC.Framework.Util

''' <summary>
''' A caller of the Midarel library: reads a controller's server settings, works out when its
''' backup runs, and archives the settings folder into a password-protected zip and back; then
''' reads the library's catalogues and turns report files made here into template text and back.
''' Usage: Midarel.Example [settings folder] (default: the data folder beside the program).
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        ' With no argument the settings folder is the data folder beside the program.
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(AppUtils.GetAppPath(), "data"))

        ' The server settings, as the program saves them.
        Dim server As ServerEntity = New XmlFileSerializer(Of ServerEntity)().Deserialize(Path.Combine(folder, "server.xml"))
        ' BackupSchedule is indexed by the server's own BackupScheduling, so this prints the slot
        ' currently in use.
        Console.WriteLine("Server {0} at {1}, backup {2} at {3}", server.Name, server.Address, server.BackupScheduling, server.BackupSchedule(server.BackupScheduling).ToString())

        ' The margins around each prohibited time, minutes before and after, as a script passes them.
        Dim margins As String = String.Join(",", StringUtils.SplitData("10-20 5-5"))
        ' The margins reach IsProhibitedTime as a comma-joined string. SplitData cuts "10-20 5-5"
        ' at white space into 10-20 and 5-5, which are joined into "10-20,5-5".
        For Each time As String In {"01:45", "02:10", "03:30"}
            Console.WriteLine("  {0} prohibited: {1}", time, server.IsProhibitedTime(margins, time))
        Next
        ' This may move the backup slot, so the slot is read again below rather than reused from
        ' the line above.
        server.SetDefaultSchedule(margins)
        Dim slot As ScheduleEntity = server.BackupSchedule(server.BackupScheduling)
        Console.WriteLine("  backup moved out of the prohibited times to {0}", slot.ToString())
        Dim today As Date = Date.Today
        ' Today's midnight plus the slot's hour and minute; a slot of 2 and 30 gives today at
        ' 02:30.
        Console.WriteLine("  backup runs at {0:HH:mm} today: {1}", today.AddHours(slot.Hour).AddMinutes(slot.Minute), server.IsBackupRunnable(today.AddHours(slot.Hour).AddMinutes(slot.Minute)))

        ' The settings folder into a zip and one entry back out.
        Dim zipPath As String = Path.Combine(Path.GetTempPath(), "midarel-example.zip")
        ' Each run starts with no archive at this path.
        If IO.File.Exists(zipPath) Then IO.File.Delete(zipPath)
        Dim files As New ArchiveFileCollection()
        files.AddAllFiles(folder, 1)
        ' The first ZipStream writes and is disposed before a second one, with the same password,
        ' reopens the file for reading.
        Using zip As New ZipStream(zipPath, "example")
            zip.Write(files)
        End Using
        Using zip As New ZipStream(zipPath, "example")
            For Each entry As ArchiveFileEntry In files
                ' Folder entries have no content, so only files are read; the value of Read is
                ' printed as the byte count.
                Dim size As String = If(entry.IsDirectory, "folder", zip.Read(entry) & " bytes")
                Console.WriteLine("Zipped {0}: {1}, {2}", entry.Name, zip.Exists(entry.Name), size)
            Next
        End Using
        Console.WriteLine("Archive {0}: {1} bytes", zipPath, New FileInfo(zipPath).Length)

        ReadCatalogues()
        ConvertReports(Path.Combine(Path.GetTempPath(), "midarel-reports"))
        Commands.Run()
    End Sub

    ''' <summary>
    ''' The catalogues the library ships (Config\*.xml beside the program, named in App.config).
    ''' </summary>
    Sub ReadCatalogues()
        Dim systems As New BmsManager()
        ' The master server entry of the touch screen system, used for the address, unit limit and
        ' template path printed below.
        Dim master As BmsEntity = systems.GetBmsEntity(SystemTypes.TouchScreen, ServerTypes.MasterServer)
        Console.WriteLine("Systems: {0} entries, {1} for the touch screen (first: {2}); its master server {3}, up to {4} indoor units, templates {5}",
                          systems.Read().Items.Count, systems.GetBmsCollection(SystemTypes.TouchScreen).Items.Count,
                          systems.GetBmsEntity(SystemTypes.TouchScreen).ServerType, master.DefaultIpAddress, master.MaximumIndoorCount, master.TemplateFilePath)
        Console.WriteLine("Templates: {0}", String.Join(", ", New TemplateManager().Load().Items.Select(Function(t) t.SourceType)))

        Dim model As EquipmentEntity = New EquipmentManager().Read(50)
        Console.WriteLine("Equipment 50 Hz: indoor {0} / {1} ({2} HP); outdoor {3} / {4}, {5} = {6} HP",
                          model.GetIndoorModel(1).Name, model.GetIndoorCapacity(1, 2).Name, model.GetIndoorCapacity(1, 2).HorsePower,
                          model.GetOutdoorModel(2).Name, model.GetOutdoorCapacity(2, 2).Name, "OU-080", model.GetOutdoorCapacity(2, "OU-080").HorsePower)
        Console.WriteLine("  joint {0}, T-shape for 10 HP {1}, FS {2}, PMV for rank 009 {3}, controller {4}, system {5}, parameter 3841 EPC {6}",
                          model.GetJointModel(1).Name, model.GetTShapeModel(2, 10).Name, model.GetFSModel(1).Name, model.GetPMVModel("009").Name,
                          model.GetControllerModel(1).Name, model.GetSystemModel(SystemTypes.TouchScreen, 1).ModelName, String.Join(" ", model.GetParameterTable(3841).Epc))
        ' A separate catalogue read for 60 Hz with the country argument "JP".
        Console.WriteLine("Equipment 60 Hz for JP: indoor {0}", New EquipmentManager().Read(60, "JP").GetIndoorModel(1).Name)

        Dim versions As New VersionManager()
        versions.Load()
        For Each text As String In {"V1.20", "V2.01", "V3.00"}
            ' GetVersion returns Nothing when no rule covers the text, which is printed as "no
            ' rule".
            Dim rule As VersionEntity = versions.GetVersion(SystemTypes.TouchScreen, text)
            Console.WriteLine("Version {0}: {1}", text, If(rule Is Nothing, "no rule", rule.Path))
        Next

        Dim mapping As New FileMappingManager()
        mapping.Load()
        Dim reports As FileMappingCollection = mapping.GetFileMapping("Report")
        For Each name As String In {Path.Combine("Daily", "D0101.rp_"), Path.Combine("Monthly", "M0101.rp_"), Path.Combine("Monthly", "M0101.wh_"), Path.Combine("Log", "a.log")}
            ' Mappings are looked up by full path, so the Daily, Monthly and Log folder names are
            ' part of what is matched; an unmatched name prints "none".
            Dim hit As FileMappingEntity = reports.GetFileMapping(Path.Combine(Path.GetTempPath(), name))
            Console.WriteLine("Mapping of {0}: {1}", name, If(hit Is Nothing, "none", String.Format("{0} {1} ({2})", hit.Name, hit.ReportType, hit.FileOperation)))
        Next

        Dim tables As New TableManager()
        tables.Load()
        Console.WriteLine("SQL for the monthly operation table:{0}{1}", Environment.NewLine, tables.GetCommand("Operation", ReportType.Monthly))
    End Sub

    ''' <summary>
    ''' Report files laid out as a controller writes them (little-endian counters; monthly files
    ''' start with the period), turned into template text in work\Text and read back.
    ''' </summary>
    Sub ConvertReports(ByVal work As String)
        ' Each run starts from an empty folder, so earlier binaries and text files do not mix with
        ' this run's.
        If Directory.Exists(work) Then Directory.Delete(work, True)
        Directory.CreateDirectory(work)
        ' An 8-byte period header in the layout LastPulseFileStream reads: a start year (low byte
        ' first), month and day, then a final year, month and day in the same form.
        Dim period() As Byte = {&HE8, &H7, 3, 1, &HE8, &H7, 3, 31}
        Dim files As New List(Of Tuple(Of String, ReportType, Byte()))
        Dim operation As New List(Of Byte)(period)
        ' Each group adds two bytes and twelve 4-byte counters, 50 bytes in all. With the header
        ' the file is 8 + 2 × 50 = 108 bytes. BitConverter uses the machine's byte order, which is
        ' little-endian on the usual platforms; for example, group 2 counter 12 is stored as 2012.
        For Each group As Byte In {1, 2}
            operation.AddRange(New Byte() {group, 7})
            For counter As Integer = 1 To 12
                operation.AddRange(BitConverter.GetBytes(group * 1000 + counter))
            Next
        Next
        files.Add(Tuple.Create("operation.rp_", ReportType.Monthly, operation.ToArray()))
        files.Add(Tuple.Create("power.wh_", ReportType.Monthly, period.Concat(New Byte() {1, &H10, &H27, 0, 0, 0, 0, 0, 0, 0}).ToArray()))
        files.Add(Tuple.Create("heater.he_", ReportType.Daily, New Byte() {3, 1, 0, 2, 0, 3, 0, 4, 0, 5, 0, 6, 0}))
        files.Add(Tuple.Create("past.hs_", ReportType.Daily, New Byte() {1, 24, 2, 2, 19, 1}))
        ' For LastPulseFileStream, a monthly file is the 8-byte header followed by 5-byte records
        ' read while bytes remain. This file is 8 + 5 = 13 bytes, so it holds one record, and Read
        ' returns 13.
        files.Add(Tuple.Create("pulse.pu_", ReportType.Monthly, period.Concat(New Byte() {2, &H40, &HE2, 1, 0}).ToArray()))
        files.Add(Tuple.Create("meter.de_", ReportType.Monthly, New Byte() {9, 30, 15, &HE8, &H7, 10, 25, 0, 0, 0, 0, &HE8, &H7, 5, 0}))

        Dim manager As New ReportFileManager()
        manager.Load(SystemTypes.TouchScreen)
        manager.WorkDirectory = Path.Combine(work, "Text")
        For Each report As Tuple(Of String, ReportType, Byte()) In files
            Dim binary As String = Path.Combine(work, report.Item1)
            IO.File.WriteAllBytes(binary, report.Item3)
            Dim collection As New ReportCollection()
            Dim sourceType As String
            Using reader As AbstractFileStream = New FileStreamFactory().CreateFileStream(report.Item2, binary)
                ' When the factory returns a MeaterReaderFileStream, it is given a
                ' MeaterReaderCollection; every other reader gets a plain ReportCollection.
                If TypeOf reader Is MeaterReaderFileStream Then collection = New MeaterReaderCollection()
                Console.WriteLine("{0} ({1}, {2} bytes): {3} bytes read by {4}", report.Item1, report.Item2, report.Item3.Length, reader.Read(collection), reader.GetType().Name)
                ' The reader's class name without "FileStream" is the source type passed to
                ' manager.Read below; LastPulseFileStream gives LastPulse.
                sourceType = reader.GetType().Name.Replace("FileStream", String.Empty)
            End Using

            manager.Output(binary, report.Item2)
            ' The text file is expected at WorkDirectory, then the report type's folder, then the
            ' binary's name with .txt, e.g. Text\Monthly\operation.txt.
            Dim text As String = Path.Combine(manager.WorkDirectory, report.Item2.ToString(), Path.GetFileNameWithoutExtension(binary) & ".txt")
            Console.WriteLine("  text {0}:", Path.GetFileName(text))
            For Each line As String In IO.File.ReadAllLines(text)
                Console.WriteLine("    " & line.Replace(vbTab, " | "))
            Next
            Dim back As ReportCollection = manager.Read(text, report.Item2, sourceType, False)
            Console.WriteLine("  read back as {0}: period {1}/{2}/{3}-{4}/{5}/{6}", sourceType, back.StartYear, back.StartMonth, back.StartDay, back.FinalYear, back.FinalMonth, back.FinalDay)
            ' Only a MeaterReaderCollection carries the reading hour, minute and day.
            If TypeOf back Is MeaterReaderCollection Then
                Dim meter As MeaterReaderCollection = DirectCast(back, MeaterReaderCollection)
                Console.WriteLine("  meters read at {0}:{1:00} on day {2}", meter.Hour, meter.Minute, meter.Day)
            End If
            For Each item As ReportEntity In back.Items
                ' Only public instance properties declared on the entity's own type are printed,
                ' so inherited properties are left out, and arrays are skipped.
                Console.WriteLine("    " & String.Join(", ", item.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) _
                    .Where(Function(p) Not p.PropertyType.IsArray).Select(Function(p) p.Name & "=" & Convert.ToString(p.GetValue(item, Nothing)))))
            Next
        Next

        ' Version text and transfer logs through the touch screen's "Version" and "Log" templates.
        Dim versionFile As String = Path.Combine(work, "version.txt")
        ' The writing stream is disposed before a second VersionStream reads the same file.
        Using stream As New VersionStream(versionFile, SystemTypes.TouchScreen)
            stream.Write(New ServerEntity With {.Version = "V2.01", .Release = New Date(2024, 3, 15)})
        End Using
        Dim server As New ServerEntity()
        Using stream As New VersionStream(versionFile, SystemTypes.TouchScreen)
            stream.Read(server)
        End Using
        ' Line breaks in the version text are replaced with spaces so it prints on one line.
        Console.WriteLine("Version text ""{0}"": read back {1} of {2:yyyy-MM-dd}", IO.File.ReadAllText(versionFile).Replace(vbCrLf, " "), server.Version, server.Release)

        Dim logFile As String = Path.Combine(work, "transfer.log")
        Dim log As New LogCollection()
        log.Add(New LogEntity With {.FileName = "M0301.rp_", .Size = 108, .LastWriteDate = New Date(2024, 3, 31, 23, 59, 0), .IsSuccess = True})
        log.Add(New LogEntity With {.FileName = "M0301.wh_", .Size = 18, .LastWriteDate = New Date(2024, 3, 31, 23, 59, 0), .IsRestore = True})
        ' The log is written and then read back through separate streams, so reading starts after
        ' the writer is disposed.
        Using stream As New LogStream(logFile, SystemTypes.TouchScreen)
            stream.Write(log)
        End Using
        Dim logBack As New LogCollection()
        Using stream As New LogStream(logFile, SystemTypes.TouchScreen)
            stream.Read(logBack)
        End Using
        For Each entry As LogEntity In logBack
            Console.WriteLine("Log line read back: {0}, {1} bytes, {2:yyyy-MM-dd HH:mm}, success {3}, restore {4}", entry.FileName, entry.Size, entry.LastWriteDate, entry.IsSuccess, entry.IsRestore)
        Next

        Dim actualFile As String = Path.Combine(work, "actual.csv")
        ' A header row followed by two data rows, each ended with CRLF.
        IO.File.WriteAllText(actualFile, "Year,Month,Day,Count" & vbCrLf & "2024,3,1,12" & vbCrLf & "2024,3,2,9" & vbCrLf)
        Dim actual As New ActualFileCollection()
        Using stream As New ActualFileStream(actualFile, SystemTypes.TouchScreen)
            stream.Read(actual)
        End Using
        For Each entry As ActualFileEntity In actual
            Console.WriteLine("Actual file line: {0:yyyy-MM-dd} count {1}", entry.GetFileDate(), entry.Count)
        Next
    End Sub

End Module
