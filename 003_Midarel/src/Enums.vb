''' <summary>
''' Declares integer-backed enumerations for schedule units, scheduling, server and system kinds,
''' signal logic, sort direction, week start, temperature settings, trimming, unit types and
''' building display modes. Each member has an explicit number, so stored values stay fixed when
''' members are reordered. UnitTypes is the only Flags enum.
''' </summary>
Public Enum ScheduleSettingUnits As Integer
    Area = 0
    NumberOfRCGroupIndoor = 1
End Enum

Public Enum Scheduling As Integer
    ''' <summary>
    ''' None is -1, so the default value 0 of an unset field means Daily, not None.
    ''' </summary>
    None = -1
    Daily = 0
    Weekly = 1
    Monthly = 2
End Enum

Public Enum ServerTypes As Integer
    None = 0
    WebServer = 1
    MasterServer = 2
    Gateway = 3
    ''' <summary>
    ''' The PSC.Framework Value attribute attaches a text to Lsv4e and Lsv6e; their numbers 4 and 5
    ''' follow on from Gateway.
    ''' </summary>
    <PSC.Framework.Attribute.Value("BMS-LSV4E and BMS-STBN05E")> _
    Lsv4e = 4
    <PSC.Framework.Attribute.Value("BMS-LSV6E and BMS-STBN06E")> _
    Lsv6e = 5
End Enum

Public Enum SignalLogics As Integer
    Negative = 0
    Positive = 1
End Enum

Public Enum SortDirection As Integer
    Ascending = 0
    Descending = 1
End Enum

Public Enum StartOfDays As Integer
    Sunday = 0
    Monday = 1
End Enum

Public Enum SystemSelection As Integer
    None = 0
    Wizaed = 1
    Piping = 2
End Enum

Public Enum SystemTypes As Integer
    ''' <summary>
    ''' Numbers are grouped by tens per family, with gaps left between groups. None is -1 with an
    ''' empty text, so 0 is TouchScreen.
    ''' </summary>
    <PSC.Framework.Attribute.Value("")> _
    None = -1
    <PSC.Framework.Attribute.Value("Touch Screen Controller")> _
    TouchScreen = 0
    <PSC.Framework.Attribute.Value("Touch Screen Controller 0 Series")> _
    TouchScreen0Series = 1
    <PSC.Framework.Attribute.Value("Touch Screen Controller 1 Series")> _
    TouchScreen1Series = 2
    <PSC.Framework.Attribute.Value("Compliant Manager")> _
    Compliant = 10
    <PSC.Framework.Attribute.Value("Compliant Manager 0 Series")> _
    Compliant0Series = 11
    <PSC.Framework.Attribute.Value("Compliant Manager 1 Series")> _
    Compliant1Series = 12
    <PSC.Framework.Attribute.Value("Seemas")> _
    Seemas = 13
    <PSC.Framework.Attribute.Value("Web Based Controller")> _
    WebBased = 20
    <PSC.Framework.Attribute.Value("BACnet")> _
    BACnet = 30
    <PSC.Framework.Attribute.Value("BACnet GW")> _
    BACnetGW = 31
    <PSC.Framework.Attribute.Value("BACnet Icont")> _
    BACnetIcont = 32
    <PSC.Framework.Attribute.Value("BACnet AAC")> _
    BACnetAAC = 33
    <PSC.Framework.Attribute.Value("LonWorks")> _
    LonWorks = 40
    <PSC.Framework.Attribute.Value("Modbus")> _
    Modbus = 50
End Enum

Public Enum TallyClassifications As Integer
    NotApplicable = 0
    Union = 1
    Tenant = 2
End Enum

Public Enum TemperatureIntervals As Integer
    ''' <summary>
    ''' The members start at 1, so 0 is not a named interval.
    ''' </summary>
    One = 1
    ZeroPointFive = 2
End Enum

Public Enum TemperatureUnits As Integer
    ExcludingWbcCelsius = 0
    Celsius = 1
    Fahrenheit = 2
End Enum

Public Enum TrimmingTypes As Integer
    None = 0
    Left = 1
    Right = 2
    Both = 3
End Enum

''' <summary>
''' Each member is a distinct power of two, so values can be combined with Or. The IndoorSetting
''' checks compare with "=", so a combined value matches none of them.
''' </summary>
<Flags()> _
Public Enum UnitTypes As Integer
    None = 0
    MiniSMMS = 1
    SMMS = 2
    SHRM = 4
    DI_SDI = 8
    SMMSI = 16
    SingleAce = 32
    Ice = 64
    Update = 128
    Other = 256
End Enum

Public Enum WholeBuildingDisplayModes As Integer
    Block = 0
    Tenant = 1
    Area = 2
    NumberOfRCGroupIndoor = 3
End Enum
