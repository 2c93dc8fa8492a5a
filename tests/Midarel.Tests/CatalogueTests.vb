Imports System.IO
Imports Midarel.Entity
Imports Midarel.Manager
Imports PSC.Framework.Util

''' <summary>Catalogues the tests make, written where the test App.config's keys point.</summary>
Friend Module Catalogues

    ''' <summary>
    ''' Every test here writes into this one folder and reuses names such as System.xml, so a test
    ''' sees whatever an earlier test left unless it writes that file again first.
    ''' </summary>
    Friend ReadOnly Folder As String = Path.Combine(AppUtils.GetAppPath(), "catalogues")

    ''' <summary>
    ''' CreateDirectory does nothing when the folder exists and Save replaces a file of the same
    ''' name, so the returned path always holds exactly the given XML.
    ''' </summary>
    Friend Function Place(ByVal name As String, ByVal xml As XElement) As String
        Directory.CreateDirectory(Folder)
        xml.Save(Path.Combine(Folder, name))
        Return Path.Combine(Folder, name)
    End Function

End Module

''' <summary>
''' Classes that share this collection name are run one after another by xUnit, which keeps them
''' from writing the shared catalogue files at the same time.
''' </summary>
<Collection("Midarel catalogues")>
Public Class CatalogueTests

    <Fact>
    Public Sub BmsManagerTakesTheFirstMatchAndWritesBack()
        Dim file As String = Place("System.xml", <BmsCollection><Items>
            <BmsEntity><SystemType>TouchScreen</SystemType><ServerType>WebServer</ServerType></BmsEntity>
            <BmsEntity><SystemType>TouchScreen</SystemType><ServerType>MasterServer</ServerType><MaximumIndoorCount>128</MaximumIndoorCount></BmsEntity>
            <BmsEntity><SystemType>Compliant</SystemType></BmsEntity></Items></BmsCollection>)
        Dim manager As New BmsManager()
        ' Given only the system type, the first TouchScreen entry in file order is expected, so
        ' WebServer wins over the MasterServer entry below it.
        Assert.Equal(ServerTypes.WebServer, manager.GetBmsEntity(SystemTypes.TouchScreen).ServerType)
        Assert.Equal(128, manager.GetBmsEntity(SystemTypes.TouchScreen, ServerTypes.MasterServer).MaximumIndoorCount)
        Assert.Equal(2, manager.GetBmsCollection(SystemTypes.TouchScreen).Items.Count)
        ' The only Compliant entry sets no server type, so asking for Gateway matches nothing and
        ' gives Nothing rather than an exception.
        Assert.Null(manager.GetBmsEntity(SystemTypes.Compliant, ServerTypes.Gateway))
        Dim all As BmsCollection = manager.Read()
        ' Dropping the WebServer entry and writing the list back must reach the next lookup, which
        ' then finds MasterServer first.
        all.Items.RemoveAt(0)
        manager.Write(all)
        Assert.Equal(ServerTypes.MasterServer, manager.GetBmsEntity(SystemTypes.TouchScreen).ServerType)
        IO.File.Delete(file)
        ' With System.xml deleted, Read is expected to throw InvalidOperationException, whereas
        ' TemplateManager.Load of a missing path below gives Nothing.
        Assert.Throws(Of InvalidOperationException)(Function() manager.Read())
    End Sub

    <Fact>
    Public Sub TemplateManagerLoadsBySettingBySystemAndByPath()
        Place("Template.xml", <TemplateCollection><Items><TemplateEntity><SourceType>Log</SourceType><Separator>,</Separator></TemplateEntity></Items></TemplateCollection>)
        ' The template path is relative to the program folder, as Folder is that folder plus
        ' catalogues, so loading by system type must resolve it from there.
        Place("System.xml", <BmsCollection><Items><BmsEntity><SystemType>Seemas</SystemType>
                                <TemplateFilePath><%= Path.Combine("catalogues", "Template.xml") %></TemplateFilePath></BmsEntity></Items></BmsCollection>)
        Dim manager As New TemplateManager()
        Dim templates As TemplateCollection = manager.Load(SystemTypes.Seemas)
        Assert.Equal(",", templates.GetTemplate("Log").Separator)
        ' "log" finds nothing because the source type is matched with its exact case.
        Assert.Null(manager.Load().GetTemplate("log"))
        templates.Items.Add(New TemplateEntity With {.SourceType = "Actual"})
        manager.Save(Path.Combine(Folder, "Copy.xml"), templates)
        Assert.NotNull(manager.Load(Path.Combine(Folder, "Copy.xml")).GetTemplate("Actual"))
        Assert.Null(manager.Load(Path.Combine(Folder, "None.xml")))
    End Sub

    <Fact>
    Public Sub EquipmentManagerFindsTheFrequencysCatalogueAndItsModels()
        Place("Model.xml", <EquipmentCollection><Items>
            <Equipment><Frequency>60</Frequency><Customer>JP</Customer></Equipment>
            <Equipment><Frequency>50</Frequency>
                <Outdoor><OutdoorModel No="2"><Capacity><OutdoorCapacity No="1"><Name>O8</Name><HorsePower>8</HorsePower></OutdoorCapacity></Capacity></OutdoorModel></Outdoor>
                <Indoor><IndoorModel No="1"><Name>4-way</Name><Capacity><IndoorCapacity No="3"><Name>I3</Name></IndoorCapacity></Capacity></IndoorModel></Indoor>
                <Parameter><ParameterTable No="3841"><X1>7</X1></ParameterTable></Parameter>
                <Joint><JointModel No="1" UnitType="2"><Name>T</Name><Branch>0</Branch><Pipe>2</Pipe><MaxHorsePower>24</MaxHorsePower></JointModel></Joint>
                <Pmv><PmvModel No="1"><Name>P</Name><CapacityRank>009</CapacityRank></PmvModel></Pmv>
                <FS><FSModel No="1"><Name>F</Name></FSModel></FS>
                <Controller><ControllerModel No="1"><Name>C</Name></ControllerModel></Controller>
                <System><SystemModel><SystemType>Seemas</SystemType><DeviceType>1</DeviceType><Name>S</Name></SystemModel></System>
            </Equipment></Items></EquipmentCollection>)
        Dim m As EquipmentEntity = New EquipmentManager().Read(50)
        ' Lookups go by the numbers in the XML: indoor model 1 with capacity 3, outdoor model 2
        ' with capacity 1 reached both through its list and directly, joint 1, the unit type 2
        ' joint for 10 horsepower, and the PMV by its rank text "009" with leading zeros kept.
        Assert.Equal({"4-way", "I3", "O8", "O8", "T", "T", "P", "F", "C", "S"},
                     {m.GetIndoorModel(1).Name, m.GetIndoorCapacity(1, 3).Name, m.GetOutdoorModel(2).Capacity(0).Name, m.GetOutdoorCapacity(2, 1).Name,
                      m.GetJointModel(1).Name, m.GetTShapeModel(2, 10).Name, m.GetPMVModel("009").Name, m.GetFSModel(1).Name,
                      m.GetControllerModel(1).Name, m.GetSystemModel(SystemTypes.Seemas, 1).Name})
        Assert.Equal(8.0, m.GetOutdoorCapacity(2, "O8").HorsePower)
        Assert.Equal(7, m.GetParameterTable(3841).X1)
        Assert.Null(m.GetIndoorCapacity(1, 4))
        ' The one joint has MaxHorsePower 24; 10 horsepower finds it but 24 does not, so a request
        ' at that limit falls outside it.
        Assert.Null(m.GetTShapeModel(2, 24))
        Assert.Equal("JP", New EquipmentManager().Read(60, "JP").Customer)
        ' The 60 Hz entry names customer JP, so asking for 60 Hz without a customer matches
        ' nothing and is expected to throw, while naming JP finds it.
        Assert.Throws(Of ApplicationException)(Function() New EquipmentManager().Read(60))
        ' Equality takes the customer into account: the read entry equals a bare 50 Hz entity but
        ' not one that adds customer JP.
        Assert.True(m.Equals(New EquipmentEntity(50)))
        Assert.False(m.Equals(New EquipmentEntity With {.Frequency = 50, .Customer = "JP"}))
    End Sub

    <Fact>
    Public Sub VersionManagerTakesTheFirstPatternOfTheSystemInPathOrder()
        Place("Version.xml", <VersionCollection><Items>
            <VersionEntity><SystemType>TouchScreen</SystemType><Pattern>.</Pattern><Path>b</Path></VersionEntity>
            <VersionEntity><SystemType>TouchScreen</SystemType><Pattern>^v2\.</Pattern><Path>a</Path></VersionEntity>
            <VersionEntity><SystemType>Seemas</SystemType><Pattern>^V3</Pattern><Path>c</Path></VersionEntity></Items></VersionCollection>)
        Dim manager As New VersionManager()
        manager.Load()
        ' Both TouchScreen patterns match V2.01, yet path a wins though listed second, because
        ' entries are tried in path order; the lower-case v of ^v2\. matching V shows the match
        ' ignores case.
        Assert.Equal("a", manager.GetVersion(SystemTypes.TouchScreen, "V2.01").Path)
        ' V3.00 fails ^v2\. and falls through to the catch-all ".", path b.
        Assert.Equal("b", manager.GetVersion(SystemTypes.TouchScreen, "V3.00").Path)
        ' ^V3 does not match V2.01, and the TouchScreen entries are not tried for another system.
        Assert.Null(manager.GetVersion(SystemTypes.Seemas, "V2.01"))
    End Sub

    <Fact>
    Public Sub FileMappingMatchesTheFolderThenThePattern()
        Place("Mapping.xml", <OrganizeCollection><Items><OrganizeEntity><Identifier>Report</Identifier><Items>
            <FileMappingEntity><Path>Monthly</Path><Name>Operation</Name><SearchPattern>^M\d+\.rp_$</SearchPattern></FileMappingEntity>
            <FileMappingEntity><Path>Monthly</Path><Name>Other</Name><SearchPattern>*</SearchPattern></FileMappingEntity>
            </Items></OrganizeEntity></Items></OrganizeCollection>)
        Dim manager As New FileMappingManager()
        manager.Load()
        Dim monthly As String = Path.Combine(Folder, "Monthly")
        Dim mappings As FileMappingCollection = manager.GetFileMapping("Report")
        ' Lower-case m and upper-case RP_ still match ^M\d+\.rp_$, so the pattern ignores case.
        Assert.Equal("Operation", mappings.GetFileMapping(Path.Combine(monthly, "m0301.RP_")).Name)
        ' A lone "*" is not a valid .NET regular expression, so it is expected to be taken as
        ' matching any name left over.
        Assert.Equal("Other", mappings.GetFileMapping(Path.Combine(monthly, "M0301.wh_")).Name)
        ' The name would match, but the folder is Daily, not Monthly, so the folder check alone
        ' rejects it.
        Assert.Null(mappings.GetFileMapping(Path.Combine(Folder, "Daily", "M0301.rp_")))
        Assert.Null(manager.GetFileMapping("report"))

        Directory.CreateDirectory(monthly)
        IO.File.WriteAllText(Path.Combine(monthly, "M0301.rp_"), "")
        IO.File.WriteAllText(Path.Combine(monthly, "D0301.rp_"), "")
        Dim found As New FileMappingCollection()
        ' SetFileMapping reads real files, hence the two empty ones above; sorting by path puts
        ' D0301 before M0301, and the expected types show the leading D and M read as daily and
        ' monthly.
        found.SetFileMapping(monthly)
        Assert.Equal({ReportType.Daily, ReportType.Monthly}, found.OrderBy(Function(f) f.Path).Select(Function(f) f.ReportType).ToArray())
    End Sub

    <Fact>
    Public Sub TableManagerBuildsTheSelectOfTheTableAndReportType()
        Place("Table.xml", <TableCollection><Items>
            <Table><Name>Operation</Name><ReportType>Monthly</ReportType>
                <FieldCollection><Field><Name>GroupNo</Name></Field><Field><Name>OperationTime</Name><Alias>Hours</Alias></Field></FieldCollection>
                <ExtractCollection><Extract><Name>GroupNo &gt; 0</Name></Extract><Extract><Name>TenantNo = @TenantNo</Name><OperatorType>Or</OperatorType></Extract></ExtractCollection>
                <OrderCollection><Order><Name>GroupNo</Name><SortDirection>Descending</SortDirection></Order></OrderCollection></Table>
            <Table><Name>Operation</Name><ReportType>Daily</ReportType></Table></Items></TableCollection>)
        Dim manager As New TableManager()
        manager.Load()
        Dim n As String = Environment.NewLine
        ' Fields end with a comma and vbCrLf while other breaks use Environment.NewLine, the alias
        ' becomes AS Hours, the first condition's missing operator is dropped and Or joins the
        ' second, and Descending is written desc.
        Assert.Equal("SELECT" & n & "GroupNo," & vbCrLf & "OperationTime AS Hours" & n & "FROM" & n & "Operation" & n &
                     "WHERE GroupNo > 0 Or TenantNo = @TenantNo" & n & "ORDER BY" & n & "GroupNo desc" & n & ";" & n, manager.GetCommand("Operation", ReportType.Monthly))
        ' With no fields the table selects *, and the WHERE and ORDER BY sections are left out
        ' entirely.
        Assert.Equal("SELECT" & n & "*" & n & "FROM" & n & "Operation" & n & ";" & n, manager.GetCommand("Operation", ReportType.Daily))
        ' A name that differs only in case finds no table and gives an empty string, not Nothing.
        Assert.Equal("", manager.GetCommand("operation", ReportType.Daily))
    End Sub

End Class
