Imports System.IO
Imports Midarel.Common.Util
Imports Midarel.Entity
Imports Midarel.File
Imports PSC.Framework.Serialization
Imports PSC.Framework.Util

''' <summary>
''' A caller of the Midarel library: reads a controller's server settings, works out when its
''' backup runs, and archives the settings folder into a password-protected zip and back.
''' Usage: Midarel.Example [settings folder] (default: the data folder beside the program).
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        Dim folder As String = If(args.Length > 0, args(0), Path.Combine(AppUtils.GetAppPath(), "data"))

        ' The server settings, as the program saves them.
        Dim server As ServerEntity = New XmlFileSerializer(Of ServerEntity)().Deserialize(Path.Combine(folder, "server.xml"))
        Console.WriteLine("Server {0} at {1}, backup {2} at {3}", server.Name, server.Address, server.BackupScheduling, server.BackupSchedule(server.BackupScheduling).ToString())

        ' The margins around each prohibited time, minutes before and after, as a script passes them.
        Dim margins As String = String.Join(",", StringUtils.SplitData("10-20 5-5"))
        For Each time As String In {"01:45", "02:10", "03:30"}
            Console.WriteLine("  {0} prohibited: {1}", time, server.IsProhibitedTime(margins, time))
        Next
        server.SetDefaultSchedule(margins)
        Dim slot As ScheduleEntity = server.BackupSchedule(server.BackupScheduling)
        Console.WriteLine("  backup moved out of the prohibited times to {0}", slot.ToString())
        Dim today As Date = Date.Today
        Console.WriteLine("  backup runs at {0:HH:mm} today: {1}", today.AddHours(slot.Hour).AddMinutes(slot.Minute), server.IsBackupRunnable(today.AddHours(slot.Hour).AddMinutes(slot.Minute)))

        ' The settings folder into a zip and one entry back out.
        Dim zipPath As String = Path.Combine(Path.GetTempPath(), "midarel-example.zip")
        If IO.File.Exists(zipPath) Then IO.File.Delete(zipPath)
        Dim files As New ArchiveFileCollection()
        files.AddAllFiles(folder, 1)
        Using zip As New ZipStream(zipPath, "example")
            zip.Write(files)
        End Using
        Using zip As New ZipStream(zipPath, "example")
            For Each entry As ArchiveFileEntry In files
                Dim size As String = If(entry.IsDirectory, "folder", zip.Read(entry) & " bytes")
                Console.WriteLine("Zipped {0}: {1}, {2}", entry.Name, zip.Exists(entry.Name), size)
            Next
        End Using
        Console.WriteLine("Archive {0}: {1} bytes", zipPath, New FileInfo(zipPath).Length)
    End Sub

End Module
