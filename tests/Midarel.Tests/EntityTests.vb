Imports System.IO
Imports Midarel.Entity
Imports PSC.Framework.Serialization

Public Class EntityTests

    ''' <summary>
    ''' Serializes into memory and reads back through the same serializer. A property that the XML
    ''' mapping drops comes back at its default, so the caller's assertion fails.
    ''' </summary>
    Private Shared Function RoundTrip(Of T)(ByVal o As T) As T
        Dim serializer As New XmlFileSerializer(Of T)()
        Using stream As New MemoryStream()
            serializer.Serialize(stream, o)
            ' Serialize leaves the position at the end of what it wrote. Without rewinding,
            ' Deserialize would start reading at the end of the stream.
            stream.Position = 0
            Return serializer.Deserialize(stream)
        End Using
    End Function

    <Fact>
    Public Sub EqualEntriesCompareByContent()
        Dim indoor As New IndoorCapacity With {.No = 3}
        indoor.CombinedModel.Add("A")
        indoor.OperationMode.Add("Cool")
        ' Equals and Clone are checked together. The clone must carry the list contents, not just
        ' No, for the two entries to compare equal.
        Assert.True(indoor.Equals(indoor.Clone()))
        Dim outdoor As New OutdoorCapacity With {.No = 1}
        ' Duplicate list items are kept as they are. The clone must reproduce both "O8" entries
        ' for the overloaded = to return True.
        outdoor.CombinedModel.AddRange({"O8", "O8"})
        Assert.True(outdoor = outdoor.Clone())
        Dim humidifiers(1) As HumidifierEntity
        Dim remotes(1) As RemoteController
        Dim indoors(1) As IndoorModel
        Dim outdoors(1) As OutdoorModel
        ' Each pass builds a separate but identical instance, including the nested capacity lists.
        ' The pairs compared below are therefore distinct objects with equal content.
        For i As Integer = 0 To 1
            humidifiers(i) = New HumidifierEntity With {.No = 1}
            humidifiers(i).CapacityRank.Add("009")
            remotes(i) = New RemoteController With {.No = 1, .Name = "R"}
            remotes(i).Images.Add("r.png")
            indoors(i) = New IndoorModel With {.No = 1}
            indoors(i).Capacity.Add(New IndoorCapacity With {.No = 3})
            outdoors(i) = New OutdoorModel With {.No = 1}
            outdoors(i).Capacity.Add(New OutdoorCapacity With {.No = 1})
        Next
        Assert.True(humidifiers(0).Equals(humidifiers(1)))
        Assert.True(remotes(0) = remotes(1))
        ' Equal remotes must also hash equally, or hashed collections would treat them as
        ' different keys.
        Assert.Equal(remotes(0).GetHashCode(), remotes(1).GetHashCode())
        Assert.True(indoors(0) = indoors(1))
        Assert.True(outdoors(0) = outdoors(1))
    End Sub

    <Fact>
    Public Sub UnsetNamesAndImagesCompareAndHash()
        ' An Image explicitly set to Nothing is compared by value. The next assertion shows that
        ' it does not equal the Image a new ControllerModel starts with.
        Dim controller As New ControllerModel With {.No = 1, .Name = "C", .Image = Nothing}
        Assert.True(controller.Equals(New ControllerModel With {.No = 1, .Name = "C", .Image = Nothing}))
        Assert.False(controller.Equals(New ControllerModel With {.No = 1, .Name = "C"}))
        ' The set counts 5 only if none of these objects equals another. A named controller must
        ' differ from an unnamed one, and default instances of four other types must not collapse
        ' together.
        Dim models As New HashSet(Of Object) From {controller, New ControllerModel(), New PmvModel(), New RemoteController(), New FSModel()}
        Assert.True(New PmvModel() = New PmvModel())
        Assert.True(New FSModel() = New FSModel())
        ' A name set on one side is enough to make otherwise default entries unequal.
        Assert.False(New PmvModel() = New PmvModel With {.Name = "P"})
        Assert.False(New RemoteController() = New RemoteController With {.Name = "R"})
        Assert.Equal(5, models.Count)
    End Sub

    <Fact>
    Public Sub BranchAndReturnSettingSurviveXml()
        ' ReturnSetting and Branch must both be written to the XML and read back from it. The
        ' array comparison checks both values at once.
        Dim indoor As IndoorSetting = RoundTrip(New IndoorSetting With {.ReturnSetting = 1, .Branch = 1})
        Assert.Equal({1, 1}, {indoor.ReturnSetting, indoor.Branch})
        Assert.Equal(1, RoundTrip(New OutdoorSetting With {.Branch = 1}).Branch)
        ' An OutdoorSetting that never set Branch reads back as 0.
        Assert.Equal(0, RoundTrip(New OutdoorSetting()).Branch)
    End Sub

    <Fact>
    Public Sub ClonesKeepEverySetting()
        Dim system As New SystemSetting With {.ControllerNo = ControllerNoTypes.No3, .IOKitCount = 2, .SignalLogic = Permissions.NotAllowed,
                                              .NumberOfAreaDisplayButtons = 5, .PulseConstants = Permissions.NotAllowed}
        ' The five copied values are compared as one Object array, so enum and integer values sit
        ' in a single assertion.
        Dim copy As SystemSetting = system.Clone()
        Assert.Equal({CObj(ControllerNoTypes.No3), 2, Permissions.NotAllowed, 5, Permissions.NotAllowed},
                     {CObj(copy.ControllerNo), copy.IOKitCount, copy.SignalLogic, copy.NumberOfAreaDisplayButtons, copy.PulseConstants})

        Dim settings As New Settings() With {.CountryType = CountryTypes.Other}
        settings.IOKitSettings.Add(New IOKitInterface())
        settings.ZoneNameSetting.TenantNames.Add(New ZoneNameEntity(4) With {.Name = "Shop"})
        settings.ControllerBuildInSetting.IOInterface.Channels(0).IOFunction = IOFunctions.DoorLock
        ' The clone is changed afterwards. The assertions on the original's tenant name and
        ' channel function prove that nested collections and channels are copied, not shared.
        Dim clone As Settings = settings.Clone()
        clone.ControllerBuildInSetting.IOInterface.Channels(0).IOFunction = IOFunctions.FireAlarm
        clone.ZoneNameSetting.TenantNames(0).Name = "Cafe"
        Assert.Equal(CountryTypes.Other, clone.CountryType)
        Assert.Single(clone.IOKitSettings)
        ' GetZoneName(4) looks up the tenant by the number passed to ZoneNameEntity. It still
        ' returns "Shop" after the clone's entry was renamed "Cafe".
        Assert.Equal("Shop", settings.ZoneNameSetting.TenantNames.GetZoneName(4))
        Assert.Equal(IOFunctions.DoorLock, settings.ControllerBuildInSetting.IOInterface.Channels(0).IOFunction)
    End Sub

End Class
