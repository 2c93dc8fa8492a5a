' Holds one site's whole configuration as a flat set of properties with defaults. It covers the
' building, controller, equipment counts, report periods, display buttons, energy sharing and
' contact details. Address and Comments store line breaks as LF inside the object and return them
' as CRLF. WattsConversion is worked out from DivideType on each read. Clone builds a separate
' copy field by field and gives the copy its own Contacts array.
Namespace Entity
#Region "监控站设置"
'''<summary>
'''测试站设置
'''</summary>
Public Class SystemSetting
    Implements ICloneable

    ''' <summary>
    ''' 楼宇名称
    ''' </summary>
    Public Property BuildingName As [String] = String.Empty
    ''' <summary>
    ''' 系统名称
    ''' </summary>
    Public Property SystemName As [String] = String.Empty
    ''' <summary>
    ''' 控制器ID
    ''' </summary>
    Public Property ControllerID As [String] = String.Empty
    ''' <summary>
    ''' 控制器编号
    ''' </summary>
    Public Property ControllerNo As ControllerNoTypes = ControllerNoTypes.No1
    ''' <summary>
    ''' 是否有集成服务器
    ''' </summary>
    Public Property IntegrationServer As Permissions = Permissions.Allowed
    ''' <summary>
    ''' 网关数量
    ''' </summary>
    Public Property GatewayCount As Integer = 1
    ''' <summary>
    ''' 本地服务器数量
    ''' </summary>
    Public Property LocalServerCount As Integer = 0
    ''' <summary>
    ''' 远程监控工作站数量
    ''' </summary>
    Public Property RemoteWatchServerCount As Integer = 1
    ''' <summary>
    ''' 控制器主板I/O
    ''' </summary>
    Public Property ControllerBuiltInIO As Permissions = Permissions.NotAllowed

    ''' <summary>
    ''' I/O套件
    ''' </summary>
    Public Property IOKitCount As Integer = 0
    ''' <summary>
    ''' 风机盘管数量
    ''' </summary>
    Public Property IndoorUnitCount As Integer = 0
    ''' <summary>
    ''' 日报表时间段集合
    ''' </summary>
    Public Property DailyReport As Date = Date.Parse("23:59")
    ''' <summary>
    ''' 月报表时间段集合
    ''' </summary>
    Public Property MonthlyReport As Integer = 31
    ''' <summary>
    ''' 联动锁定集中控制
    ''' </summary>
    Public Property LinkageLockCentralizedControl As CentralizedControlTypes = CentralizedControlTypes.NotAllowed
    ''' <summary>
    ''' 日期时间格式
    ''' </summary>
    Public Property DateTimeFormat As DateTimeFormats = DateTimeFormats.None
    ''' <summary>
    ''' 每周第一天
    ''' </summary>
    Public Property FirstDayOfWeek As FirstDayOfWeeks = FirstDayOfWeeks.None
    ''' <summary>
    ''' 日程时间运行集中控制
    ''' </summary>
    Public Property ScheduleOperationCentralizedControl As CentralizedControlTypes = CentralizedControlTypes.NotAllowed
    ''' <summary>
    ''' 冷热选择
    ''' </summary>
    Public Property SystemSelection As SystemSelection = Midarel.SystemSelection.None
    ''' <summary>
    ''' 日程设定单位
    ''' </summary>
    Public Property ScheduleSettingUnit As ScheduleSettingUnits = ScheduleSettingUnits.NumberOfRCGroupIndoor

    ''' <summary>
    ''' 耗电量监测
    ''' </summary>
    Public Property EnergyMonitoring As EnergyMonitorings = EnergyMonitorings.Void
    ''' <summary>
    ''' 脉冲常数
    ''' </summary>
    Public Property PulseConstants As Permissions = Permissions.Allowed
    ''' <summary>
    ''' 耗量分摊类型
    ''' </summary>
    Public Property DivideType As DivideTypes = DivideTypes.ProportionalPower

    ''' <summary>
    ''' 能源查看方式
    ''' </summary>
    Public Property ReportByBill As Permissions = Permissions.NotAllowed
    ''' <summary>
    ''' 标识查看
    ''' </summary>
    Public Property FilterSignView As Permissions = Permissions.Allowed

    ''' <summary>
    ''' 整体建筑显示模式
    ''' </summary>
    Public Property WholeBuildingDisplayMode As WholeBuildingDisplayModes = WholeBuildingDisplayModes.Block
    ''' <summary>
    ''' 系统区块显示按钮数量
    ''' </summary>
    Public Property NumberOfBlockDisplayButtons As Integer = 2
    ''' <summary>
    ''' 住户显示按钮数量
    ''' </summary>
    Public Property NumberOfTenantDisplayButtons As Integer = 2
    ''' <summary>
    ''' 区域显示按钮数量
    ''' </summary>
    Public Property NumberOfAreaDisplayButtons As Integer = 2
    ''' <summary>
    ''' 一拖四数量
    ''' </summary>
    Public Property NumberOfRCGroupIndoorDisplayButtons As Integer = 4

    ''' <summary>
    ''' 常亮时间
    ''' </summary>
    Public Property BackLightSaveCount As Integer = 10
    ''' <summary>
    ''' 编码文件语言
    ''' </summary>
    Public Property CodeFileLanguage As [String] = "en"
    ''' <summary>
    ''' 温度间隔
    ''' </summary>
    Public Property TemperatureInterval As TemperatureIntervals = TemperatureIntervals.One
    ''' <summary>
    ''' 设定温度单位
    ''' </summary>
    Public Property TemperatureUnit As TemperatureUnits = TemperatureUnits.Celsius
    ''' <summary>
    ''' 信号反向
    ''' </summary>
    Public Property SignalLogic As Permissions = Permissions.Allowed
    ''' <summary>
    ''' 联系方式
    ''' </summary>
    Public Property Contacts As String() = New String(9) {}
    ''' <summary>
    ''' 服务公司ID
    ''' </summary>
    Public Property ServiceCompanyID As [String] = String.Empty
    ''' <summary>
    ''' 中心服务器IP地址
    ''' </summary>
    Public Property CenterServerIpAddress As [String] = String.Empty
    ''' <summary>
    ''' 每瓦时数
    ''' </summary>
    Public ReadOnly Property WattsConversion As Double
        Get
            ' Example: the default ProportionalPower gives 0.75, and only NotIncludingHeater gives
            ' 1. The value is get-only and computed, so XmlSerializer doesn't write it, and it
            ' always follows the current DivideType.
            If DivideType = Midarel.DivideTypes.NotIncludingHeater Then
                Return 1
            End If
            Return 0.75
        End Get
    End Property
    ''' <summary>
    ''' 建筑类型
    ''' </summary>
    Public Property Building As BuildingTypes = BuildingTypes.NewConstruction
    ''' <summary>
    ''' 物业编号
    ''' </summary>
    Public Property PropertyNo As [String] = String.Empty
    ''' <summary>
    ''' 物业名称
    ''' </summary>
    Public Property PropertyName As [String] = String.Empty
    ''' <summary>
    ''' 客户名称
    ''' </summary>
    Public Property CustomerName As [String] = String.Empty
    ''' <summary>
    ''' 联系人
    ''' </summary>
    Public Property ContactName As [String] = String.Empty
    ''' <summary>
    ''' 地址
    ''' </summary>
    Public Property Address As [String]
        Get
            ' Converts the stored LF breaks back to CRLF on every read; for example, a stored
            ' "A\nB" is returned as "A\r\nB".
            Dim text As String = _address
            ' The empty check keeps Replace from being called on Nothing, so Nothing and empty
            ' values pass through unchanged.
            If Not String.IsNullOrEmpty(text) Then
                text = text.Replace(vbLf, vbCrLf)
            End If
            Return text
        End Get
        Set(ByVal value As [String])
            ' Stores breaks as LF only, so "A\r\nB" is kept as "A\nB". A lone LF is stored as it
            ' is and still reads back as CRLF.
            _address = value
            If Not String.IsNullOrEmpty(_address) Then
                _address = _address.Replace(vbCrLf, vbLf)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds the LF form. Code in this class that reads the field directly, as the clone does,
    ''' skips the CRLF conversion.
    ''' </summary>
    Private _address As [String] = String.Empty
    ''' <summary>
    ''' 安装者名称
    ''' </summary>
    Public Property InstallerName As [String] = String.Empty
    ''' <summary>
    ''' 安装日期
    ''' </summary>
    Public Property InstallDate As Date = Date.Now
    ''' <summary>
    ''' 调试日期
    ''' </summary>
    Public Property CommissioningDate As Date = Date.Now
    ''' <summary>
    ''' 负责人
    ''' </summary>
    Public Property PersonInCharge As [String] = String.Empty
    ''' <summary>
    ''' 备注
    ''' </summary>
    Public Property Comments As [String]
        Get
            ' Returns the stored LF text as CRLF, the same way Address does.
            Dim text As String = _comments
            If Not String.IsNullOrEmpty(text) Then
                text = text.Replace(vbLf, vbCrLf)
            End If
            Return text
        End Get
        Set(ByVal value As [String])
            ' Turns CRLF pairs into LF before storing. Nothing and empty values are kept as given.
            _comments = value
            If Not String.IsNullOrEmpty(_comments) Then
                _comments = _comments.Replace(vbCrLf, vbLf)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds the LF form of Comments, the same way _address does for Address.
    ''' </summary>
    Private _comments As [String] = String.Empty
    ''' <summary>
    ''' 版本
    ''' </summary>
    Public Property Version As [String] = "1"
    ''' <summary>
    ''' 制冷温度
    ''' </summary>
    Public Property CoolTemperature As Decimal = Decimal.MinValue
    ''' <summary>
    ''' 制热温度
    ''' </summary>
    Public Property HeatTemperature As Decimal = Decimal.MinValue

    ''' <summary>
    ''' Typed wrapper over the ICloneable implementation, so callers get a SystemSetting without a
    ''' cast.
    ''' </summary>
    Public Function Clone() As SystemSetting
        Return CType(CloneableClone(), SystemSetting)
    End Function

    ''' <summary>
    ''' Protected, so the untyped copy is reached through the ICloneable interface or through Clone.
    ''' It starts from a default instance and overwrites each stored property. A property added to
    ''' the class must also be copied here, or the copy keeps that property's default.
    ''' </summary>
    Protected Function CloneableClone() As Object Implements ICloneable.Clone
        Dim setting As New SystemSetting
        Dim contactsCopy As String()
        Dim i As Integer
        ' Inside With, the dotted names set the new object's properties, and the names starting
        ' with an underscore read this object's auto-property backing fields.
        With setting
            .BuildingName = _BuildingName
            .SystemName = _SystemName
            .ControllerID = _ControllerID
            .ControllerNo = _ControllerNo
            .IntegrationServer = _IntegrationServer
            .GatewayCount = _GatewayCount
            .LocalServerCount = _LocalServerCount
            .RemoteWatchServerCount = _RemoteWatchServerCount
            .ControllerBuiltInIO = _ControllerBuiltInIO
            .IOKitCount = _IOKitCount
            .IndoorUnitCount = _IndoorUnitCount
            ' Date values are copied as they are, so the copy keeps the original's report time and
            ' dates instead of taking the time of cloning.
            .DailyReport = _DailyReport
            .MonthlyReport = _MonthlyReport
            .LinkageLockCentralizedControl = _LinkageLockCentralizedControl
            .DateTimeFormat = _DateTimeFormat
            .FirstDayOfWeek = _FirstDayOfWeek
            .ScheduleOperationCentralizedControl = _ScheduleOperationCentralizedControl
            .ScheduleSettingUnit = _ScheduleSettingUnit
            .EnergyMonitoring = _EnergyMonitoring
            .PulseConstants = _PulseConstants
            .DivideType = _DivideType
            .ReportByBill = _ReportByBill
            .FilterSignView = _FilterSignView
            .WholeBuildingDisplayMode = _WholeBuildingDisplayMode
            .NumberOfBlockDisplayButtons = _NumberOfBlockDisplayButtons
            .NumberOfTenantDisplayButtons = _NumberOfTenantDisplayButtons
            .NumberOfAreaDisplayButtons = _NumberOfAreaDisplayButtons
            .NumberOfRCGroupIndoorDisplayButtons = _NumberOfRCGroupIndoorDisplayButtons
            .BackLightSaveCount = _BackLightSaveCount
            .CodeFileLanguage = _CodeFileLanguage
            .TemperatureInterval = _TemperatureInterval
            .TemperatureUnit = _TemperatureUnit
            .SignalLogic = _SignalLogic
            ' Makes a new array of the same length that holds the same strings, so replacing an
            ' element in the clone's Contacts leaves the original unchanged. Contacts starts as
            ' ten Nothing entries. If Contacts has been set to Nothing, reading Length throws
            ' NullReferenceException.
            contactsCopy = New String(_Contacts.Length - 1) {}
            For i = 0 To _Contacts.Length - 1
                contactsCopy(i) = _Contacts(i)
            Next
            .Contacts = contactsCopy
            .ServiceCompanyID = _ServiceCompanyID
            .CenterServerIpAddress = _CenterServerIpAddress
            .Building = _Building
            .PropertyNo = _PropertyNo
            .PropertyName = _PropertyName
            .CustomerName = _CustomerName
            .ContactName = _ContactName
            ' Passes the stored LF form through the copy's setter, which leaves LF-only text
            ' unchanged, so both objects hold the same stored text.
            .Address = _address
            .InstallerName = _InstallerName
            .InstallDate = _InstallDate
            .CommissioningDate = _CommissioningDate
            .PersonInCharge = _PersonInCharge
            ' Copies Comments from its backing field for the same reason as Address.
            .Comments = _comments
            .Version = _Version
            ' SystemSelection and the two temperatures come after the address and contact data
            ' here, not in their declared order, so check the whole list when adding or moving
            ' properties.
            .SystemSelection = _SystemSelection
            .CoolTemperature = _CoolTemperature
            .HeatTemperature = _HeatTemperature
        End With
        ' WattsConversion isn't copied; the clone works it out from the DivideType copied above.
        Return setting
    End Function
End Class
#End Region
End Namespace
