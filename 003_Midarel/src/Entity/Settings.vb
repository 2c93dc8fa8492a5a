' Holds the configuration model of a building-control installation and how it maps to XML.
' Settings is the root: it owns one ServerSettingCollection plus outdoor, zone, IO kit, joint and
' other sub-settings, and its constructor creates all of them. Each ServerSetting carries network
' attributes and arrays of relay interfaces, and the system type passed to its constructor fixes
' their sizes and signal logic. The GetChannelSerialNo methods walk those interfaces in a fixed
' order and turn each channel's position into a global number with GetInterfaceUniqueNo. They
' return the 1-based rank of the requested channel among channels with the same IO function. Clone
' on each class fills a fresh default instance with copies or clones of every member, so the copy
' shares no collection instances with the source.
Imports System.Xml.Serialization
Imports System.ComponentModel
Namespace Entity
''' <summary>
''' One server's network settings and relay interfaces. The serial-number methods loop up to the
''' Count properties, not the array lengths, so a count above its array's length makes those loops
''' throw IndexOutOfRangeException.
''' </summary>
Public Class ServerSetting : Implements IComparable, ICloneable
#Region " Properties "
    ''' <summary>
    ''' Server number, stored as an XML attribute. The serial methods rank the controller's built-in
    ''' IO for servers numbered 0, and rank digital IO only for numbers 0 to 4.
    ''' </summary>
    <XmlAttribute()> _
    Public Property No() As Integer
        Get
            Return _no
        End Get
        Set(ByVal Value As Integer)
            _no = Value
        End Set
    End Property
    Private _no As Integer
    ''' <summary>
    ''' Not serialized, so after XML deserialization it holds its initializer value String.Empty
    ''' until set; CompareTo sorts on it.
    ''' </summary>
    <XmlIgnore()> _
    Public Property MasterName() As String = String.Empty
    <XmlAttribute()> _
    Public Property Name() As String = String.Empty
    <XmlAttribute()> _
    Public Property IPAddress() As String = String.Empty
    <XmlAttribute()> _
    Public Property SubnetMask() As String = String.Empty
    <XmlAttribute()> _
    Public Property DefaultGateway() As String = String.Empty
    ''' <summary>
    ''' The interface arrays carry no XML attributes, so XmlSerializer writes them as nested
    ''' elements. Their lengths come from the constructor's system type, while each paired Count
    ''' says how many entries are in use.
    ''' </summary>
    Public Property TcsNetInterface() As RelayInterface()
    Public Property TcsNetCount() As Integer = 0
    Public Property DigitalIOInterface() As RelayInterface()
    Public Property DigitalIOCount() As Integer = 0
    Public Property PulseInterface() As RelayInterface()
    Public Property PulseCount() As Integer = 0
    Public Property BuiltInIOInterface() As RelayInterface()
#End Region

#Region " Constructors "
    Public Sub New()
        Me.New(0)
    End Sub
    Public Sub New(ByVal no As Integer)
        Me.New(no, SystemTypes.WebBased)
    End Sub
    ''' <summary>
    ''' Touch-screen series get 12 TCS-net, 8 digital IO and 8 pulse interfaces. The compliant
    ''' family and Seemas get 2, 4 and 4 plus a fixed default IP address. Every other type gets 8, 4
    ''' and 4 with negative signal logic. All types get exactly one built-in IO interface.
    ''' </summary>
    Public Sub New(ByVal no As Integer, ByVal type As SystemTypes)
        MyBase.New()
        _no = no
        Dim logic As SignalLogics = SignalLogics.Positive
        Select Case type
            Case SystemTypes.TouchScreen0Series, _
                 SystemTypes.TouchScreen1Series
                ' VB array bounds are upper indices, so (11) allocates 12 elements.
                _tcsNetInterface = New RelayInterface(11) {}
                _digitalIOInterface = New RelayInterface(7) {}
                _pulseInterface = New RelayInterface(7) {}
                _builtInIOInterface = New RelayInterface(0) {}
            Case SystemTypes.Compliant, _
                 SystemTypes.Compliant0Series, _
                 SystemTypes.Compliant1Series, _
                 SystemTypes.Seemas
                _tcsNetInterface = New RelayInterface(1) {}
                _digitalIOInterface = New RelayInterface(3) {}
                _pulseInterface = New RelayInterface(3) {}
                _builtInIOInterface = New RelayInterface(0) {}
                ' Writes the implicit backing field of the IPAddress auto-property directly; VB
                ' names ignore case, so _ipAddress is that field.
                _ipAddress = "192.168.2.30"
            Case Else
                _tcsNetInterface = New RelayInterface(7) {}
                _digitalIOInterface = New RelayInterface(3) {}
                _pulseInterface = New RelayInterface(3) {}
                _builtInIOInterface = New RelayInterface(0) {}
                logic = SignalLogics.Negative
        End Select
        ' Fills every slot so no element stays Nothing. Digital IO interfaces get first argument
        ' 12 and pulse ones 8, matching the per-interface strides 12 and 8 in
        ' Settings.GetInterfaceUniqueNo.
        For i As Integer = 0 To _tcsNetInterface.Length - 1
            _tcsNetInterface(i) = New RelayInterface()
        Next
        For i As Integer = 0 To _digitalIOInterface.Length - 1
            _digitalIOInterface(i) = New RelayInterface(12, logic)
        Next
        For i As Integer = 0 To _pulseInterface.Length - 1
            _pulseInterface(i) = New RelayInterface(8, logic)
        Next
        BuiltInIOInterfaceClear()
    End Sub
    ''' <summary>
    ''' Resets the built-in interface to one positive-logic channel preset as a fire alarm input. It
    ''' needs BuiltInIOInterface to hold at least one element, which each constructor branch
    ''' allocates before this call.
    ''' </summary>
    Public Sub BuiltInIOInterfaceClear()
        _builtInIOInterface(0) = New RelayInterface(1, SignalLogics.Positive)
        _builtInIOInterface(0).Channels(0).IOFunction = IOFunctions.FireAlarm
    End Sub
#End Region

    Public Function Clone() As ServerSetting
        Return CType(CloneableClone(), ServerSetting)
    End Function
    ''' <summary>
    ''' Deep copy that starts from New ServerSetting(), which has web-based defaults. It then
    ''' replaces the TCS-net, digital IO and pulse arrays with element-by-element clones, so their
    ''' lengths follow the source, not the default type. The built-in array is kept and only slot 0
    ''' is overwritten, so the copy always has exactly one built-in interface.
    ''' </summary>
    Public Function CloneableClone() As Object Implements ICloneable.Clone
        Dim clone As New ServerSetting()
        With clone
            .No = No
            .MasterName = MasterName
            .Name = Name
            .IPAddress = IPAddress
            .SubnetMask = SubnetMask
            .DefaultGateway = DefaultGateway
            Dim tcs(Me.TcsNetInterface.Length - 1) As RelayInterface
            For i As Integer = 0 To Me.TcsNetInterface.Length - 1
                tcs(i) = Me.TcsNetInterface(i).Clone()
            Next
            .TcsNetInterface = tcs
            .TcsNetCount = Me.TcsNetCount
            Dim dio(Me.DigitalIOInterface.Length - 1) As RelayInterface
            For i As Integer = 0 To Me.DigitalIOInterface.Length - 1
                dio(i) = Me.DigitalIOInterface(i).Clone()
            Next
            .DigitalIOInterface = dio
            .DigitalIOCount = Me.DigitalIOCount
            Dim pul(Me.PulseInterface.Length - 1) As RelayInterface
            For i As Integer = 0 To Me.PulseInterface.Length - 1
                pul(i) = Me.PulseInterface(i).Clone()
            Next
            .PulseInterface = pul
            .PulseCount = Me.PulseCount
            .BuiltInIOInterface(0) = Me.BuiltInIOInterface(0).Clone()
        End With
        Return clone
    End Function
    ''' <summary>
    ''' Orders by MasterName using String.CompareTo, which is culture-sensitive. A non-ServerSetting
    ''' argument makes DirectCast throw InvalidCastException; Nothing leaves objSetting Nothing, so
    ''' reading its MasterName throws NullReferenceException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim objSetting As ServerSetting = DirectCast(obj, ServerSetting)
        Return Me.MasterName.CompareTo(objSetting.MasterName)
    End Function
End Class

''' <summary>
''' Collection of ServerSetting whose Clone returns a new collection holding a clone of each
''' element, in the same order.
''' </summary>
Public Class ServerSettingCollection : Inherits PSC.Framework.Collections.GenericCollection(Of ServerSetting) : Implements ICloneable
    Public Sub New()
        MyBase.New()
    End Sub
    Public Overloads Function Clone() As ServerSettingCollection
        Return CType(CloneableClone(), ServerSettingCollection)
    End Function
    ''' <summary>
    ''' ICloneable implementation, reached from outside through the typed Clone above.
    ''' </summary>
    Private Function CloneableClone() As Object Implements ICloneable.Clone
        Dim clone As New ServerSettingCollection()
        For Each setting As ServerSetting In Me
            clone.Add(setting.Clone())
        Next
        Return clone
    End Function
End Class

''' <summary>
''' Root of the configuration. XmlSerializer fills the read-only collection properties on
''' deserialization by adding items to the instance each getter returns, and the constructor always
''' creates those instances.
''' </summary>
Public Class Settings : Implements ICloneable
#Region " Properties "
    <DefaultValue("")> _
    Public Property ProductName() As String = String.Empty
    <DefaultValue("")> _
    Public Property Outline() As String = String.Empty
    Public Property CountryType() As CountryTypes = CountryTypes.Japan
    Public Property SystemType() As SystemTypes = SystemTypes.WebBased
    Public Property Frequency() As Integer = 50
    <DefaultValue("")> _
    Public Property Customer() As String = String.Empty
    Public Property SystemSetting() As SystemSetting
    Public Property OptionSetting() As OptionEntity

    <XmlArray("ServerSettings"), XmlArrayItem(GetType(ServerSetting), ElementName:="ServerSetting")> _
    Public ReadOnly Property ServerSettings() As ServerSettingCollection
        Get
            Return _serverSettings
        End Get
    End Property
    Private _serverSettings As ServerSettingCollection

    ''' <summary>
    ''' WebServerSetting, ControllerSetting and CompliantSetting all return entry 0 of
    ''' ServerSettings, so a change through one is seen through the others.
    ''' </summary>
    Public ReadOnly Property WebServerSetting() As ServerSetting
        Get
            Return Me._serverSettings.Item(0)
        End Get
    End Property
    Public ReadOnly Property ControllerSetting() As ServerSetting
        Get
            Return Me._serverSettings.Item(0)
        End Get
    End Property
    Public ReadOnly Property CompliantSetting() As ServerSetting
        Get
            Return Me._serverSettings.Item(0)
        End Get
    End Property
    ''' <summary>
    ''' Returns a new array holding entries 1 through 4 of ServerSettings, skipping entry 0; the
    ''' array is new, but its elements are the same ServerSetting objects. Array.Copy throws
    ''' ArgumentException when fewer than five servers exist.
    ''' </summary>
    Public ReadOnly Property IntelligentServerSettings() As ServerSetting()
        Get
            Dim clone(3) As ServerSetting
            Array.Copy(Me._serverSettings.ToArray(), 1, clone, 0, clone.Length)
            Return clone
        End Get
    End Property
    Public Property ControllerBuildInSetting() As ControllerBuildInSetting
    <XmlArray("IOKitSettings"), XmlArrayItem(GetType(IOKitInterface), ElementName:="IOKitInterface")> _
    Public ReadOnly Property IOKitSettings() As IOKitCollection
        Get
            Return _ioKitSettings
        End Get
    End Property
    Private _ioKitSettings As IOKitCollection
    ''' <summary>
    ''' Returns entries 1 through GatewayCount of ServerSettings; for example, GatewayCount 2 gives
    ''' entries 1 and 2. Zero returns an empty array, and a GatewayCount larger than the number of
    ''' servers after entry 0 makes Array.Copy throw ArgumentException.
    ''' </summary>
    Public ReadOnly Property GatawayServerSettings() As ServerSetting()
        Get
            If Me._systemSetting.GatewayCount = 0 Then Return New ServerSetting() {}
            Dim clone(Me._systemSetting.GatewayCount - 1) As ServerSetting
            Array.Copy(Me._serverSettings.ToArray(), 1, clone, 0, clone.Length)
            Return clone
        End Get
    End Property

    <XmlArray("OutdoorSettings"), XmlArrayItem(GetType(OutdoorSetting), ElementName:="OutdoorSetting")> _
    Public ReadOnly Property OutdoorSettings() As OutdoorSettingCollection
        Get
            Return _outdoorSettings
        End Get
    End Property
    Private _outdoorSettings As OutdoorSettingCollection

    ''' <summary>
    ''' Not serialized because it is derived from the zone tree's Children. It is rebuilt whenever
    ''' ZoneSetting is assigned, including by the deserializer and by Clone.
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property IndoorSettings() As IndoorSettingCollection
        Get
            Return _indoorSettings
        End Get
    End Property
    Private _indoorSettings As IndoorSettingCollection
    Public Property ZoneSetting() As ZoneComposite
        Get
            Return Me._zoneSetting
        End Get
        Set(ByVal Value As ZoneComposite)
            ' With Nothing, reading Children throws NullReferenceException after _zoneSetting is
            ' already set, leaving IndoorSettings on the old tree.
            Me._zoneSetting = Value
            Me._indoorSettings = New IndoorSettingCollection(Me._zoneSetting.Children)
        End Set
    End Property
    Private _zoneSetting As ZoneComposite
    Public Property LevelSetting() As LevelSetting
    Public Property DemandCollection() As DemandCollection
    Public Property ZoneNameSetting() As ZoneNameSetting
    Public Property MailSetting() As MailSettingEntity
    <XmlArrayItem(GetType(JointSetting), ElementName:="JointSetting")> _
    Public ReadOnly Property JointSettings() As JointSettingCollection
        Get
            Return Me._jointSettings
        End Get
    End Property
    Private _jointSettings As JointSettingCollection
    <XmlArrayItem(GetType(FSUnitSetting), ElementName:="FSUnitSetting")> _
    Public ReadOnly Property FSUnitSettings() As FSUnitSettingCollection
        Get
            Return Me._fsUnitSettings
        End Get
    End Property
    Private _fsUnitSettings As FSUnitSettingCollection
    ''' <summary>
    ''' Not serialized, but Clone still copies its items.
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property DummyCollection() As DummyCollection
        Get
            Return Me._dummyCollection
        End Get
    End Property
    Private _dummyCollection As DummyCollection
    Public Property CentralControllerSetting() As CentralControllerEntity
#End Region

#Region " Constructors "
    Public Sub New()
        Me.New(SystemTypes.WebBased)
    End Sub
    ''' <summary>
    ''' SystemSetting must be created first because the zone tree is named from its BuildingName,
    ''' and the zone tree must exist before IndoorSettings is built from its Children. The system
    ''' type is also passed on to ControllerBuildInSetting.
    ''' </summary>
    Public Sub New(ByVal system As SystemTypes)
        MyBase.New()
        Me._systemType = system
        Me._systemSetting = New SystemSetting()
        Me._optionSetting = New OptionEntity()
        Me._serverSettings = New ServerSettingCollection()
        Me._outdoorSettings = New OutdoorSettingCollection()
        Me._zoneSetting = New ZoneComposite(Me._systemSetting.BuildingName)
        Me._indoorSettings = New IndoorSettingCollection(Me._zoneSetting.Children)
        Me._levelSetting = New LevelSetting()
        Me._demandCollection = New DemandCollection()
        Me._zoneNameSetting = New ZoneNameSetting()
        Me._controllerBuildInSetting = New ControllerBuildInSetting(system)
        Me._ioKitSettings = New IOKitCollection()
        Me._mailSetting = New MailSettingEntity()
        Me._jointSettings = New JointSettingCollection()
        Me._fsUnitSettings = New FSUnitSettingCollection()
        Me._dummyCollection = New DummyCollection()
        Me.CentralControllerSetting = New CentralControllerEntity()
    End Sub
#End Region

    ''' <summary>
    ''' Maps a global channel number to its 1-based rank among channels with the same IO function,
    ''' using the layout of the configured system type. A result of 0 means the channel was not
    ''' found or that layout does not rank the function.
    ''' </summary>
    Public Function GetChannelSerialNo(ByVal channelNo As Integer, ByVal ioFunction As IOFunctions) As Integer
        Dim serialNo As Integer = 0
        Select Case Me.SystemType
            Case SystemTypes.Compliant, _
                 SystemTypes.Compliant0Series, _
                 SystemTypes.Compliant1Series, _
                 SystemTypes.Seemas
                serialNo = GetChannelSerialNoCompliant(channelNo, ioFunction)
            Case SystemTypes.TouchScreen0Series, _
                 SystemTypes.TouchScreen1Series
                serialNo = GetChannelSerialNoTsc(channelNo, ioFunction)
            Case Else
                serialNo = GetChannelSerialNoWebBased(channelNo, ioFunction)
        End Select
        Return serialNo
    End Function
    ''' <summary>
    ''' Web-based layout: scans the web server alone, or the gateway servers when an integration
    ''' server is allowed. Fire alarm, door lock and fault signal are ranked over digital IO
    ''' interfaces, and power meter over pulse interfaces; any other function collects no interfaces
    ''' and returns 0.
    ''' </summary>
    Public Function GetChannelSerialNoWebBased(ByVal channelNo As Integer, ByVal ioFunction As IOFunctions) As Integer
        Dim servers As New List(Of ServerSetting)
        If Me.SystemSetting.IntegrationServer <> Permissions.Allowed Then
            servers.Add(Me.WebServerSetting)
        Else
            servers.AddRange(Me.GatawayServerSettings)
        End If

        Dim chcount As Integer = 0
        Select Case ioFunction
            Case IOFunctions.FaultSignal
                chcount = 4
            Case IOFunctions.None
            Case Else
                chcount = 8
        End Select
        ' Serial counter that starts at 1 and advances only past matching channels that are not
        ' the target.
        Dim channels As Integer = 1
        For svno As Integer = 0 To servers.Count - 1
            Dim server As ServerSetting = servers(svno)
            Dim ifs As New List(Of RelayInterface)
            Select Case ioFunction
                Case IOFunctions.FireAlarm, _
                     IOFunctions.DoorLock, _
                     IOFunctions.FaultSignal
                    For ifno As Integer = 0 To server.DigitalIOCount - 1
                        ifs.Add(server.DigitalIOInterface(ifno))
                    Next
                Case IOFunctions.PowerMeter
                    For ifno As Integer = 0 To server.PulseCount - 1
                        ifs.Add(server.PulseInterface(ifno))
                    Next
            End Select
            For ifno As Integer = 0 To ifs.Count - 1
                Dim interfaceSetting As RelayInterface = ifs(ifno)
                For chelement As Integer = 0 To interfaceSetting.Channels.Length - 1
                    ' Only channels with the function asked for advance the serial.
                    If interfaceSetting.Channels(chelement).IOFunction <> ioFunction Then Continue For
                    Dim ch As Integer
                    ' The global number uses its own layout here, not GetInterfaceUniqueNo:
                    ' servers are 4 interfaces apart and interfaces 8 channels apart. Example:
                    ' svno 1, ifno 2, chelement 3 gives (1*4+2)*8+3+1 = 52. svno is the index in
                    ' the local list, not ServerSetting.No.
                    ch = (svno * 4 + ifno) * 8 + chelement + 1
                    If ch = channelNo Then Return channels
                    channels += 1
                Next
            Next
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Compliant layout: for door lock, fire alarm, fault signal and demand, it ranks the
    ''' controller's built-in IO channels first, then the digital IO channels of servers numbered 0
    ''' to 4 in collection order. For power meter it ranks the pulse channels of each server whose
    ''' PulseCount is positive. Any other function returns 0.
    ''' </summary>
    Public Function GetChannelSerialNoCompliant(ByVal channelNo As Integer, ByVal ioFunction As IOFunctions) As Integer
        Dim channels As Integer = 1
        Dim buf As New List(Of RelayInterface)
        If ioFunction = IOFunctions.DoorLock OrElse _
           ioFunction = IOFunctions.FireAlarm OrElse _
           ioFunction = IOFunctions.FaultSignal OrElse _
           ioFunction = IOFunctions.Demand Then
            Dim btIf As RelayInterface = Me.ControllerBuildInSetting.IOInterface
            For chIndex As Integer = 0 To btIf.Channels.Length - 1
                If btIf.Channels(chIndex).IOFunction = ioFunction Then
                    ' Built-in channels are numbered as server 0 with the ControllerIO formula, so
                    ' channel index 4 has global number 5.
                    If channelNo = Me.GetInterfaceUniqueNo(0, 0, chIndex, IFFunctions.ControllerIO) Then Return channels
                    channels += 1
                End If
            Next
            buf.Clear()
            For Each setting As ServerSetting In Me.ServerSettings
                ' Only server numbers 0 to 4 are ranked, and servers with no digital IO in use are
                ' skipped without advancing the serial.
                If setting.No < 0 OrElse 4 < setting.No Then Continue For
                If setting.DigitalIOCount <= 0 Then Continue For
                buf.Clear()
                For I As Integer = 0 To setting.DigitalIOCount - 1
                    buf.Add(setting.DigitalIOInterface(I))
                Next
                For I As Integer = 0 To buf.Count - 1
                    Dim If1 As RelayInterface = buf(I)
                    For I2 As Integer = 0 To If1.Channels.Length - 1
                        If If1.Channels(I2).IOFunction = ioFunction Then
                            ' Example: server 1, interface 2, channel 3 gives 1*48+2*12+3+7 = 82.
                            ' The serial returned is one more than the number of matching channels
                            ' ranked before it.
                            If channelNo = Me.GetInterfaceUniqueNo(setting.No, I, I2, IFFunctions.DigitalIO) Then Return channels
                            channels += 1
                        End If
                    Next
                Next
            Next
        ElseIf ioFunction = IOFunctions.PowerMeter Then
            buf.Clear()
            For Each setting As ServerSetting In Me.ServerSettings
                ' Unlike the digital IO branch, power meter ranking has no server-number filter.
                If setting.PulseCount <= 0 Then Continue For
                buf.Clear()
                For I As Integer = 0 To setting.PulseCount - 1
                    buf.Add(setting.PulseInterface(I))
                Next
                For I As Integer = 0 To buf.Count - 1
                    Dim If1 As RelayInterface = buf(I)
                    For I2 As Integer = 0 To If1.Channels.Length - 1
                        If If1.Channels(I2).IOFunction = ioFunction Then
                            If channelNo = Me.GetInterfaceUniqueNo(setting.No, I, I2, IFFunctions.Pulse) Then Return channels
                            channels += 1
                        End If
                    Next
                Next
            Next
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Touch-screen layout: the controller's built-in IO is ranked once for each server numbered 0,
    ''' then the digital IO of servers 0 to 4, then the IO kits when SystemSetting.IOKitCount is
    ''' positive. Power meter ranks pulse channels server by server. Demand is not handled here, so
    ''' it returns 0.
    ''' </summary>
    Public Function GetChannelSerialNoTsc(ByVal channelNo As Integer, ByVal ioFunction As IOFunctions) As Integer
        Dim channels As Integer = 1
        Dim buf As New List(Of RelayInterface)
        If ioFunction = IOFunctions.DoorLock OrElse ioFunction = IOFunctions.FireAlarm OrElse ioFunction = IOFunctions.FaultSignal Then
            For Each server As ServerSetting In Me.ServerSettings
                If server.No = 0 Then
                    Dim btIF As RelayInterface = Me.ControllerBuildInSetting.IOInterface
                    For chIndex As Integer = 0 To btIF.Channels.Length - 1
                        If btIF.Channels(chIndex).IOFunction = ioFunction Then
                            If channelNo = Me.GetInterfaceUniqueNo(0, 0, chIndex, IFFunctions.ControllerIO) Then Return channels
                            channels += 1
                        End If
                    Next
                End If
            Next
            buf.Clear()
            For Each setting As ServerSetting In Me.ServerSettings
                If setting.No < 0 OrElse 4 < setting.No OrElse setting.DigitalIOCount <= 0 Then
                    Continue For
                End If
                buf.Clear()
                For I As Integer = 0 To setting.DigitalIOCount - 1
                    buf.Add(setting.DigitalIOInterface(I))
                Next
                For I As Integer = 0 To buf.Count - 1
                    Dim If1 As RelayInterface = buf(I)
                    For I2 As Integer = 0 To If1.Channels.Length - 1
                        If If1.Channels(I2).IOFunction = ioFunction Then
                            If channelNo = Me.GetInterfaceUniqueNo(setting.No, I, I2, IFFunctions.DigitalIO) Then Return channels
                            channels += 1
                        End If
                    Next
                Next
            Next
            ' IO kits are numbered by their position in IOKitSettings, starting at 0 because VB
            ' initialises i to 0. The interface argument 1 does not enter the IOKit formula.
            ' Example: kit 1, channel 2 gives 1*24+2+247 = 273.
            If Me.SystemSetting.IOKitCount > 0 Then
                Dim i As Integer
                For Each setting As IOKitInterface In Me.IOKitSettings
                    For ch As Integer = 0 To setting.Channels.Length - 1
                        If setting.Channels(ch).IOFunction = ioFunction Then
                            If channelNo = Me.GetInterfaceUniqueNo(i, 1, ch, IFFunctions.IOKit) Then Return channels
                            channels += 1
                        End If
                    Next
                    i += 1
                Next
            End If
        ElseIf ioFunction = IOFunctions.PowerMeter Then
            buf.Clear()
            For Each setting As ServerSetting In Me.ServerSettings
                If setting.PulseCount <= 0 Then Continue For
                buf.Clear()
                For I As Integer = 0 To setting.PulseCount - 1
                    If Me.CountryType = CountryTypes.Japan Then
                        If Me.SystemType = SystemTypes.TouchScreen0Series OrElse _
                           Me.SystemType = SystemTypes.TouchScreen1Series Then
                            buf.Add(Me.ControllerBuildInSetting.PulseInterface(I))
                            Continue For
                        End If
                    End If
                    buf.Add(setting.PulseInterface(I))
                Next
                For I As Integer = 0 To buf.Count - 1
                    Dim If1 As RelayInterface = buf(I)
                    For I2 As Integer = 0 To If1.Channels.Length - 1
                        If If1.Channels(I2).IOFunction = ioFunction Then
                            If channelNo = Me.GetInterfaceUniqueNo(setting.No, I, I2, IFFunctions.Pulse) Then Return channels
                            channels += 1
                        End If
                    Next
                Next
            Next
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Turns a server, interface and channel position into a global channel number, with its own
    ''' base and stride per function; an unrecognised function gives -1. Examples: Pulse 1,2,3 gives
    ''' 64+16+3+1 = 84; ControllerIO server 0, channel 5 gives 6; DigitalIO 2,1,4 gives 96+12+4+7 =
    ''' 119.
    ''' </summary>
    Public Function GetInterfaceUniqueNo(ByVal ServerNo As Integer, ByVal interfaceNo As Integer, ByVal channelNo As Integer, ByVal ifFunction As IFFunctions) As Integer
        Dim uniqueNumber As Integer = -1
        Select Case ifFunction
            Case IFFunctions.Pulse
                uniqueNumber = ServerNo * 64 + interfaceNo * 8 + channelNo + 1
            Case IFFunctions.ControllerIO
                uniqueNumber = ServerNo * 247 + channelNo + 1
            Case IFFunctions.DigitalIO
                uniqueNumber = ServerNo * 48 + interfaceNo * 12 + channelNo + 7
            Case IFFunctions.IOKit
                uniqueNumber = ServerNo * 24 + channelNo + 247
        End Select
        Return uniqueNumber
    End Function

    Public Function Clone() As Settings
        Return CType(CloneableClone(), Settings)
    End Function
    ''' <summary>
    ''' Copies into a fresh default Settings. Scalars are copied, single sub-settings are replaced
    ''' by their clones, and the collections the new constructor created are filled with AddRange
    ''' from cloned collections, so the copy's read-only collection properties keep their own
    ''' instances.
    ''' </summary>
    Protected Function CloneableClone() As Object Implements ICloneable.Clone
        Dim setting As New Settings()
        With setting
            .ProductName = Me.ProductName
            .CountryType = Me.CountryType
            ' SystemType is copied after construction, so the copy's ControllerBuildInSetting is
            ' first built for the web-based type. A clone of the source's replaces it further
            ' down.
            .SystemType = Me.SystemType
            .Outline = Me.Outline
            .Frequency = Me.Frequency
            .Customer = Me.Customer
            .SystemSetting = Me.SystemSetting.Clone()
            .OptionSetting = Me.OptionSetting.Clone()
            .ServerSettings.AddRange(Me._serverSettings.Clone())
            .OutdoorSettings.AddRange(Me._outdoorSettings.Clone())
            ' Assigned through the setter so the copy's IndoorSettings is rebuilt from the cloned
            ' zone tree instead of pointing at the source's.
            .ZoneSetting = DirectCast(Me.ZoneSetting.Clone(), ZoneComposite)
            .LevelSetting = Me.LevelSetting.Clone()
            .DemandCollection = Me._demandCollection.Clone()
            .ControllerBuildInSetting = Me.ControllerBuildInSetting.Clone()
            .IOKitSettings.AddRange(Me._ioKitSettings.Clone())
            ' ZoneNameSetting itself is not replaced; each of its four name lists is filled with
            ' per-item clones through LINQ Select.
            .ZoneNameSetting.FloorNames.AddRange(Me.ZoneNameSetting.FloorNames.Select(Function(n) n.Clone()))
            .ZoneNameSetting.TenantNames.AddRange(Me.ZoneNameSetting.TenantNames.Select(Function(n) n.Clone()))
            .ZoneNameSetting.AreaNames.AddRange(Me.ZoneNameSetting.AreaNames.Select(Function(n) n.Clone()))
            .ZoneNameSetting.MonthlyReportTenants.AddRange(Me.ZoneNameSetting.MonthlyReportTenants.Select(Function(n) n.Clone()))
            .MailSetting = Me.MailSetting.Clone()
            .JointSettings.AddRange(Me._jointSettings.Clone())
            .FSUnitSettings.AddRange(Me._fsUnitSettings.Clone())
            .DummyCollection.AddRange(Me._dummyCollection.Clone())
            .CentralControllerSetting = Me.CentralControllerSetting.Clone()
        End With
        Return setting
    End Function
End Class
End Namespace
