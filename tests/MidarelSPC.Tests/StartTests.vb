Imports System.IO
Imports System.Xml
Imports Midarel.SPC.Entity
Imports Midarel.SPC.Manager

''' <summary>The start path: the parameters read from the files shipped with the program, and what it rests on.</summary>
Public Class StartTests

    <Fact>
    Public Sub ParameterManagerReadsTheShippedFiles()
        ' The manager reads the files copied to the test output, so this fails if a shipped file
        ' is missing or changes shape.
        Dim param As Parameter = New ParameterManager().Read()

        Assert.Equal("Sample", param.Countries(0).Cities(0).Name)
        ' The first city holds a full year of hourly records, 8760 of them.
        Assert.Equal(8760, param.Countries(0).Cities(0).Records.Count)
        Assert.Equal(0, param.Constant.Coefficients(0).No)
        Assert.Contains(param.Constant.Cools.ToArray(), Function(t) t.Start = 21 AndAlso t.Outside = 35 AndAlso t.Enabled)
        Assert.Contains(param.Constant.Heats.ToArray(), Function(t) t.Start = 21 AndAlso t.Outside = 0 AndAlso t.Enabled)
        Assert.NotEmpty(param.Models)
        Assert.All(param.Models, Sub(m) Assert.NotNull(m.OldHeat60Hz))
    End Sub

    <Fact>
    Public Sub CountriesSortAndAreFoundByName()
        Dim countries As New CountryInformationCollection
        For Each name As String In {"Spain", "Chile", "Kenya"}
            countries.Add(New CountryInformationEntity(name))
        Next

        ' BinarySearch below depends on the collection first being sorted by name.
        countries.Sort()

        Assert.Equal({"Chile", "Kenya", "Spain"}, countries.Select(Function(c) c.Name))
        Assert.Equal(2, countries.BinarySearch(New CountryInformationEntity("Spain")))
        ' A name that is not in the list gives a negative index.
        Assert.True(countries.BinarySearch(New CountryInformationEntity("Peru")) < 0)
    End Sub

    <Fact>
    Public Sub CountryFileKeepsItsXmlShapeAndReadsBack()
        Dim city As New CityInformationEntity("Osaka")
        city.Records.Add(New RecordEntity(1, 2, 3, -4.5))
        Dim cities As New CityInformationCollection
        cities.Add(city)
        Dim countries As New CountryInformationCollection
        countries.Add(New CountryInformationEntity("Japan", cities))
        Dim serializer As New PSC.Framework.Serialization.XmlFileSerializer(Of CountryCompatibleEntity)
        Dim stream As New MemoryStream

        serializer.Serialize(stream, New CountryCompatibleEntity(countries))

        Dim document As New XmlDocument
        document.LoadXml(Text.Encoding.UTF8.GetString(stream.ToArray()))
        ' The path fixes the element and attribute names, Country and Area with a Name attribute
        ' and Record with DBT, so renaming a member would break existing country files.
        Dim record As XmlElement = document.SelectSingleNode("/ArrayOfCountry/Country[@Name='Japan']/Area/Area[@Name='Osaka']/Record/Record")
        Assert.Equal("-4.5", record.GetAttribute("DBT"))
        ' The stream is rewound, because serializing left it at the end.
        stream.Position = 0
        Dim back As RecordEntity = serializer.Deserialize(stream).Countries(0).Cities(0).Records(0)
        Assert.Equal({1, 2, 3}, {back.Month, back.Day, back.Hour})
        Assert.Equal(-4.5, back.Value)
    End Sub

    <Fact>
    Public Sub ConstantFileWithoutXmlNameIsEncryptedAndReadsBack()
        ' The GUID folder does not exist yet, so Write must create it.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "Constant.dat")
        Dim constant As New ConstantEntity
        Dim coefficient As New CoefficientEntity
        coefficient.Name = "Ratio"
        coefficient.Ratio = 1.25
        constant.Coefficients.Add(coefficient)
        Dim manager As New ConstantManager

        manager.Write(path, constant)

        ' The type name is absent from the bytes, so the file is not written as plain XML.
        Assert.DoesNotContain("ConstantEntity", Text.Encoding.UTF8.GetString(File.ReadAllBytes(path)))
        Assert.Equal(1.25, manager.Read(path).Coefficients(0).Ratio)
    End Sub

    <Fact>
    Public Sub MessagesAreLookedUpThroughMessageID()
        Dim messages As New MessageManager(Nothing)

        ' The same text comes back for an Integer and for the matching MessageID value.
        Assert.Equal("M101", messages.GetMessage(101))
        Assert.Equal("M501", messages.GetMessage(MessageID.M501))
    End Sub

End Class
