Imports Midarel.Entity

Public Class SettingsModelTests

    ''' <summary>
    ''' Sets both schedulings to the same kind. It then fills, in both the backup and download
    ''' schedules, the slot whose index is that Scheduling value; the other slots keep their
    ''' defaults.
    ''' </summary>
    Private Shared Function Server(ByVal scheduling As Scheduling, ByVal no As Integer, ByVal hour As Integer, ByVal minute As Integer) As ServerEntity
        Dim s As New ServerEntity()
        s.BackupScheduling = scheduling
        s.DownloadScheduling = scheduling
        For Each slot As ScheduleEntity In {s.BackupSchedule(CInt(scheduling)), s.DownloadSchedule(CInt(scheduling))}
            slot.No = no
            slot.Hour = hour
            slot.Minute = minute
        Next
        Return s
    End Function

    <Fact>
    Public Sub RunsBackupAndDownloadInTheScheduledMinute()
        Dim s As ServerEntity = Server(Scheduling.Daily, 0, 2, 30)
        ' Only the minute is matched: 02:30:45 still runs, while 02:31:00 does not.
        Assert.True(s.IsBackupRunnable(New Date(2024, 5, 7, 2, 30, 45)))
        Assert.False(s.IsBackupRunnable(New Date(2024, 5, 7, 2, 31, 0)))
        Assert.True(s.IsDownloadRunnable(New Date(2024, 5, 7, 2, 30, 0)))
    End Sub

    <Fact>
    Public Sub WeeklyMatchesTheDayAndMonthlyClampsToTheMonthsLastDay()
        ' For weekly slots, No holds the DayOfWeek value. 2024-05-07 is a Tuesday and 2024-05-08
        ' is a Wednesday.
        Dim weekly As ServerEntity = Server(Scheduling.Weekly, CInt(DayOfWeek.Tuesday), 4, 0)
        Assert.True(weekly.IsDownloadRunnable(New Date(2024, 5, 7, 4, 0, 0)))
        Assert.False(weekly.IsDownloadRunnable(New Date(2024, 5, 8, 4, 0, 0)))
        ' Day 31 on a monthly slot runs on a shorter month's last day. 28 February 2023 matches,
        ' while 28 March does not because March has a day 31.
        Dim monthly As ServerEntity = Server(Scheduling.Monthly, 31, 1, 0)
        Assert.True(monthly.IsBackupRunnable(New Date(2023, 2, 28, 1, 0, 0)))
        Assert.False(monthly.IsBackupRunnable(New Date(2023, 3, 28, 1, 0, 0)))
    End Sub

    <Fact>
    Public Sub ProhibitsTimesInsideTheMarginsOfASlot()
        Dim s As New ServerEntity()
        ' Margins "10-20" open each window 10 minutes before a slot and close it 20 minutes after,
        ' so 02:00 blocks 01:50 through 02:20 inclusive.
        s.ProhibitedTime = {"02:00", "", "", "", ""}
        Assert.True(s.IsProhibitedTime("10-20", "01:50"))
        Assert.True(s.IsProhibitedTime("10-20", "02:20"))
        Assert.False(s.IsProhibitedTime("10-20", "02:21"))
        ' With "0-0", even the slot's own minute is not prohibited.
        Assert.False(s.IsProhibitedTime("0-0", "02:00"))
        ' A window that starts before midnight catches a time on the evening before.
        s.ProhibitedTime = {"00:05", "", "", "", ""}
        Assert.True(s.IsProhibitedTime("10-0", "23:58"))
        ' A window that ends after midnight catches a time early the next day.
        s.ProhibitedTime = {"23:55", "", "", "", ""}
        Assert.True(s.IsProhibitedTime("0-20", "00:05"))
        ' 23:55 plus 20 minutes ends at 00:15, so 00:16 is free.
        Assert.False(s.IsProhibitedTime("0-20", "00:16"))
    End Sub

    <Fact>
    Public Sub MovesScheduleOutOfTheProhibitedWindow()
        ' The monthly slot is day 31 at 02:05, inside the 02:00 window, and the daily backup slot
        ' is set to the same time.
        Dim s As ServerEntity = Server(Scheduling.Monthly, 31, 2, 5)
        s.BackupSchedule(0).Hour = 2
        s.BackupSchedule(0).Minute = 5
        s.ProhibitedTime = {"02:00", "03:00", "", "", ""}
        ' SetDefaultSchedule moves a slot inside a prohibited window to the minute after the
        ' window. 02:05 lies in 01:50–02:20, so it becomes 02:21, which is clear of the 03:00
        ' window starting at 02:50.
        s.SetDefaultSchedule("10-20")
        Assert.Equal("02:21", s.BackupSchedule(0).ToString())
        ' The monthly time moved before the daily report goes to the next day, 31 wrapping to 1.
        Assert.Equal("02:21", s.BackupSchedule(2).ToString())
        Assert.Equal(1, s.BackupSchedule(2).No)
        ' The daily download slot at 00:00 lies in no window and is left unchanged.
        Assert.Equal("00:00", s.DownloadSchedule(0).ToString())
        s.ProhibitedTime = {"23:55", "", "", "", ""}
        s.SetDefaultSchedule("0-20")
        ' Now 00:00 lies in the window 23:55–00:15, so the download moves to 00:16.
        Assert.Equal("00:16", s.DownloadSchedule(0).ToString())
    End Sub

    <Fact>
    Public Sub CountsOnlyChannelsOfTheAskedFunction()
        Dim settings As New Settings()
        settings.SystemSetting.IntegrationServer = Permissions.NotAllowed
        settings.ServerSettings.Add(New ServerSetting() With {.DigitalIOCount = 1})
        ' The first digital IO interface's channels are set in place, so GetChannelSerialNo sees
        ' the new functions.
        Dim channels As Channel() = settings.WebServerSetting.DigitalIOInterface(0).Channels
        channels(0).IOFunction = IOFunctions.FireAlarm
        channels(1).IOFunction = IOFunctions.DoorLock
        channels(2).IOFunction = IOFunctions.DoorLock
        ' Channel 3 is the second DoorLock channel, because the FireAlarm channel before it is not
        ' counted. Channel 1 is the first FireAlarm channel.
        Assert.Equal(2, settings.GetChannelSerialNo(3, IOFunctions.DoorLock))
        Assert.Equal(1, settings.GetChannelSerialNo(1, IOFunctions.FireAlarm))
    End Sub

    <Fact>
    Public Sub IndoorUnitsAddedAndNumberedThroughTheZone()
        Dim zone As New ZoneComposite("Building")
        Dim settings As New Settings() With {.ZoneSetting = zone}
        Dim indoor As New IndoorSetting() With {.UnitType = UnitTypes.SMMS}
        settings.IndoorSettings.Add(indoor)
        ' Adding to IndoorSettings also places the same object in the zone's children, since
        ' ZoneSetting is this zone.
        Assert.Same(indoor, Assert.Single(zone.Children))
        Dim equipment As New EquipmentEntity()
        equipment.Outdoor.Add(New OutdoorModel() With {.No = UnitTypes.SMMS})
        equipment.Outdoor(0).Capacity.Add(New OutdoorCapacity() With {.No = 1})
        Dim outdoors As New OutdoorSettingCollection()
        outdoors.Add(New OutdoorSetting() With {.No = 3, .LocalSerialNo = 1, .UnitType = UnitTypes.SMMS, .CapacityNo = 1, .ModelNo = 1})
        ' The only outdoor setting shares the indoor's SMMS unit type and has LocalSerialNo 1. The
        ' equipment holds an SMMS model with capacity No 1 to match its CapacityNo, and the indoor
        ' then carries 1.
        zone.SetOutdoorLocalSerialNo(outdoors, equipment)
        Assert.Equal(1, indoor.OutdoorLocalSerialNo)
    End Sub

    <Fact>
    Public Sub IssuesUnitNumbersAndRemovesByNumber()
        Dim units As New DummyCollection()
        ' An empty collection starts numbering at 100000.
        Assert.Equal(100000, units.GetNewUnitNo())
        For Each no As Integer In {100003, 100000, 100003}
            units.Add(New DummyEntity() With {.No = no})
        Next
        ' The next number is one above the highest, 100003 + 1, even with a gap and a duplicate
        ' present.
        Assert.Equal(100004, units.GetNewUnitNo())
        ' Only one of the two 100003 entries is removed, the first one added, leaving 100000 and
        ' 100003 in that order.
        units.RemoveNo(100003)
        Assert.Equal({100000, 100003}, units.Select(Function(u) u.No))
        ' Removing a number that is absent changes nothing and does not throw.
        units.RemoveNo(5)
        Assert.Equal(2, units.Count)
    End Sub

    <Fact>
    Public Sub CloneOfACollectionIsIndependent()
        Dim units As New DummyCollection()
        units.Add(New DummyEntity() With {.No = 1, .Name = "a"})
        ' The clone copies each entry. Renaming copy(0) and adding to the copy leave the original
        ' untouched, while No is carried over.
        Dim copy As DummyCollection = units.Clone()
        copy(0).Name = "b"
        copy.Add(New DummyEntity())
        Assert.Equal("a", units(0).Name)
        Assert.Single(units)
        Assert.Equal(1, copy(0).No)
    End Sub

End Class
