' Holds the settings of one indoor unit as a ZoneComponent with no children: addressing, model and
' unit identity, channel numbers, piping lengths, capacities, air flow, remote controls and
' drawing layout, all persisted through XmlSerializer attributes. Parent and child units are
' linked only by number: a unit whose ParentID is 0 counts as a parent, and AcNo returns ParentID
' for a child and ModelID for a parent. CopyFrom overwrites this instance's own fields from
' another instance. CloneableClone builds a new instance and also carries three inherited values.
' Both give the copy its own DemandAlarmSetting collection. CompareTo orders units by interface,
' line address, outdoor unit, model number and model ID.
Imports System.Xml.Serialization

Imports PSC.Framework.Serialization

Namespace Entity
''' <summary>
''' Implements the non-generic IComparable, so sorting routines that rely on it reach
''' CompareTo(Object), which checks the type and forwards to the typed overload.
''' </summary>
Public Class IndoorSetting
    Inherits ZoneComponent
    Implements IComparable

#Region " SystemManage.All.xml "

    ''' <summary>
    ''' No has no field of its own and reads and writes _modelID, so setting No = 5 also makes
    ''' ModelID 5. Both properties are public read/write without XmlIgnore, so XmlSerializer writes
    ''' both.
    ''' </summary>
    Public Property No() As Integer
        Get
            Return ModelID
        End Get
        Set(ByVal value As Integer)
            ModelID = value
        End Set
    End Property

    ''' <summary>
    ''' Server, InterfaceNo, CentralAddress and LineAddress carry XmlAttribute, so XmlSerializer
    ''' writes them as attributes of the unit's element instead of child elements; all four start at
    ''' 0.
    ''' </summary>
    Private _server As Integer = 0
    <XmlAttribute()> _
    Public Property Server() As Integer
        Get
            Return _server
        End Get
        Set(ByVal value As Integer)
            _server = value
        End Set
    End Property

    ''' <summary>
    ''' InterfaceNo is the first key in CompareTo.
    ''' </summary>
    Private _interfaceNo As Integer = 0
    <XmlAttribute()> _
    Public Property InterfaceNo() As Integer
        Get
            Return _interfaceNo
        End Get
        Set(ByVal value As Integer)
            _interfaceNo = value
        End Set
    End Property

    ''' <summary>
    ''' Neither CentralAddress nor Server is a CompareTo key, so two units that differ only here
    ''' compare as equal.
    ''' </summary>
    Private _centralAddress As Integer = 0
    <XmlAttribute()> _
    Public Property CentralAddress() As Integer
        Get
            Return _centralAddress
        End Get
        Set(ByVal value As Integer)
            _centralAddress = value
        End Set
    End Property

    ''' <summary>
    ''' LineAddress is the second CompareTo key, used only when InterfaceNo values match.
    ''' </summary>
    Private _lineAddress As Integer = 0
    <XmlAttribute()> _
    Public Property LineAddress() As Integer
        Get
            Return _lineAddress
        End Get
        Set(ByVal value As Integer)
            _lineAddress = value
        End Set
    End Property

    ''' <summary>
    ''' _modelNo starts at 1, while the other numbers start at 0; ModelNo is CompareTo's fourth key.
    ''' </summary>
    Private _modelNo As Integer = 1
    Public Property ModelNo() As Integer
        Get
            Return _modelNo
        End Get
        Set(ByVal value As Integer)
            _modelNo = value
        End Set
    End Property

    ''' <summary>
    ''' _modelID backs both ModelID and No. It is the last CompareTo key and the value AcNo returns
    ''' for a parent unit.
    ''' </summary>
    Private _modelID As Integer = 0
    Public Property ModelID() As Integer
        Get
            Return _modelID
        End Get
        Set(ByVal value As Integer)
            _modelID = value
        End Set
    End Property

    ''' <summary>
    ''' A ParentID of 0 marks a parent (see IsParent); any other value makes AcNo return this number
    ''' instead of ModelID. DefaultValue(0) lets XmlSerializer skip writing it for parents.
    ''' </summary>
    Private _parentID As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property ParentID() As Integer
        Get
            Return _parentID
        End Get
        Set(ByVal value As Integer)
            _parentID = value
        End Set
    End Property

    ''' <summary>
    ''' UnitType drives IsMulti, IsCustom and IsGeneric, which compare the whole value against
    ''' single members rather than testing individual flags.
    ''' </summary>
    Private _unitType As UnitTypes = UnitTypes.None
    Public Property UnitType() As UnitTypes
        Get
            Return _unitType
        End Get
        Set(ByVal value As UnitTypes)
            _unitType = value
        End Set
    End Property

    ''' <summary>
    ''' CapacityNo, ModelType, CombinedModel, ModelName and UnitName carry no DefaultValue, so
    ''' XmlSerializer always writes them, even when they hold 0, None or an empty string.
    ''' </summary>
    Private _capacityNo As Integer = 0
    Public Property CapacityNo() As Integer
        Get
            Return _capacityNo
        End Get
        Set(ByVal value As Integer)
            _capacityNo = value
        End Set
    End Property

    Private _modelType As ModelTypes = ModelTypes.None
    Public Property ModelType() As ModelTypes
        Get
            Return _modelType
        End Get
        Set(ByVal value As ModelTypes)
            _modelType = value
        End Set
    End Property

    ''' <summary>
    ''' String fields start as String.Empty rather than Nothing, so reading them before any
    ''' assignment gives an empty string instead of a null reference.
    ''' </summary>
    Private _combinedModel As String = String.Empty
    Public Property CombinedModel() As String
        Get
            Return _combinedModel
        End Get
        Set(ByVal value As String)
            _combinedModel = value
        End Set
    End Property

    Private _modelName As String = String.Empty
    Public Property ModelName() As String
        Get
            Return _modelName
        End Get
        Set(ByVal value As String)
            _modelName = value
        End Set
    End Property

    Private _unitName As String = String.Empty
    Public Property UnitName() As String
        Get
            Return _unitName
        End Get
        Set(ByVal value As String)
            _unitName = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' This field has no initializer, so it starts at 0, which matches DefaultValue(0).
    ''' XmlSerializer therefore skips a FloorNo of 0 on save, and a file without the element loads
    ''' as 0; TenantNo and AreaNo behave the same way.
    ''' </summary>
    Private _floorNo As Integer
    <System.ComponentModel.DefaultValue(0)> _
    Public Property FloorNo() As Integer
        Get
            Return _floorNo
        End Get
        Set(ByVal value As Integer)
            _floorNo = value
        End Set
    End Property

    Private _tenantNo As Integer
    <System.ComponentModel.DefaultValue(0)> _
    Public Property TenantNo() As Integer
        Get
            Return _tenantNo
        End Get
        Set(ByVal value As Integer)
            _tenantNo = value
        End Set
    End Property

    Private _areaNo As Integer
    <System.ComponentModel.DefaultValue(0)> _
    Public Property AreaNo() As Integer
        Get
            Return _areaNo
        End Get
        Set(ByVal value As Integer)
            _areaNo = value
        End Set
    End Property

    Private _doorLockChannel As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property DoorLockChannel() As Integer
        Get
            Return _doorLockChannel
        End Get
        Set(ByVal value As Integer)
            _doorLockChannel = value
        End Set
    End Property

    Private _fireAlarmChannel As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property FireAlarmChannel() As Integer
        Get
            Return _fireAlarmChannel
        End Get
        Set(ByVal value As Integer)
            _fireAlarmChannel = value
        End Set
    End Property

    Private _powerMeterChannel As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PowerMeterChannel() As Integer
        Get
            Return _powerMeterChannel
        End Get
        Set(ByVal value As Integer)
            _powerMeterChannel = value
        End Set
    End Property

    Private _otherPowerMeterChannel As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property OtherPowerMeterChannel() As Integer
        Get
            Return _otherPowerMeterChannel
        End Get
        Set(ByVal value As Integer)
            _otherPowerMeterChannel = value
        End Set
    End Property

    ''' <summary>
    ''' OutdoorUnitNo has no DefaultValue, so it is always written. It is CompareTo's third key.
    ''' </summary>
    Private _outdoorUnitNo As Integer = 0
    Public Property OutdoorUnitNo() As Integer
        Get
            Return _outdoorUnitNo
        End Get
        Set(ByVal value As Integer)
            _outdoorUnitNo = value
        End Set
    End Property

    ''' <summary>
    ''' LocalSerialNo carries no DefaultValue, unlike OutdoorLocalSerialNo, so a LocalSerialNo of 0
    ''' is still written to the XML.
    ''' </summary>
    Private _localSerialNo As Integer = 0
    Public Property LocalSerialNo() As Integer
        Get
            Return _localSerialNo
        End Get
        Set(ByVal value As Integer)
            _localSerialNo = value
        End Set
    End Property

    Private _outdoorLocalSerialNo As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property OutdoorLocalSerialNo() As Integer
        Get
            Return _outdoorLocalSerialNo
        End Get
        Set(ByVal value As Integer)
            _outdoorLocalSerialNo = value
        End Set
    End Property

    ''' <summary>
    ''' RCGroupIndoorNo and GroupType have no DefaultValue and are written even when 0.
    ''' </summary>
    Private _rCGroupIndoorNo As Integer = 0
    Public Property RCGroupIndoorNo() As Integer
        Get
            Return _rCGroupIndoorNo
        End Get
        Set(ByVal value As Integer)
            _rCGroupIndoorNo = value
        End Set
    End Property

    Private _generalPurposeInterfaceIndoor As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property GeneralPurposeInterfaceIndoor() As Double
        Get
            Return _generalPurposeInterfaceIndoor
        End Get
        Set(ByVal value As Double)
            _generalPurposeInterfaceIndoor = value
        End Set
    End Property

    Private _generalPurposeInterfaceOutdoor As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property GeneralPurposeInterfaceOutdoor() As Double
        Get
            Return _generalPurposeInterfaceOutdoor
        End Get
        Set(ByVal value As Double)
            _generalPurposeInterfaceOutdoor = value
        End Set
    End Property

    ''' <summary>
    ''' The collection is created with the object, so DemandAlarmSetting holds a list unless a
    ''' caller assigns Nothing. CopyFrom and CloneableClone call Clone() on it and would raise
    ''' NullReferenceException on Nothing. In XML it becomes a DemandAlarmSetting element with one
    ''' DemandAlarm child per DemandAlarmEntity.
    ''' </summary>
    Private _demandAlarmSetting As DemandAlarmCollection = New DemandAlarmCollection()
    <XmlArrayItem("DemandAlarm", GetType(DemandAlarmEntity))> _
    <XmlArray("DemandAlarmSetting")> _
    Public Property DemandAlarmSetting() As DemandAlarmCollection
        Get
            Return _demandAlarmSetting
        End Get
        Set(ByVal value As DemandAlarmCollection)
            _demandAlarmSetting = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps Horsepower out of the XML, so a freshly loaded object holds 0.0 here until
    ''' code sets it. CopyFrom and CloneableClone still copy it between live objects.
    ''' </summary>
    Private _horsepower As Double = 0.0
    <XmlIgnore()> _
    Public Property Horsepower() As Double
        Get
            Return _horsepower
        End Get
        Set(ByVal value As Double)
            _horsepower = value
        End Set
    End Property

    Private _groupType As Integer = 0
    Public Property GroupType() As Integer
        Get
            Return _groupType
        End Get
        Set(ByVal value As Integer)
            _groupType = value
        End Set
    End Property

    Private _returnSetting As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property ReturnSetting() As Integer
        Get
            Return _returnSetting
        End Get
        Set(ByVal value As Integer)
            _returnSetting = value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue("") matches the String.Empty initializer, so an empty Note is not written and
    ''' stays empty after load; the other string members with DefaultValue("") follow the same rule.
    ''' </summary>
    Private _note As String = String.Empty
    <System.ComponentModel.DefaultValue("")> _
    Public Property Note() As String
        Get
            Return _note
        End Get
        Set(ByVal value As String)
            _note = value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue(False) matches the initializer, so XmlSerializer writes CapacityAuto only when
    ''' it is True; IsPmv, IsHeater and IsHumidifier work the same way.
    ''' </summary>
    Private _capacityAuto As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property CapacityAuto() As Boolean
        Get
            Return _capacityAuto
        End Get
        Set(ByVal value As Boolean)
            _capacityAuto = value
        End Set
    End Property

    Private _drawKey As String = String.Empty
    <System.ComponentModel.DefaultValue("")> _
    Public Property DrawKey() As String
        Get
            Return _drawKey
        End Get
        Set(ByVal value As String)
            _drawKey = value
        End Set
    End Property

    Private _drawParentKey As String = String.Empty
    <System.ComponentModel.DefaultValue("")> _
    Public Property DrawParentKey() As String
        Get
            Return _drawParentKey
        End Get
        Set(ByVal value As String)
            _drawParentKey = value
        End Set
    End Property

    Private _column As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal value As Integer)
            _column = value
        End Set
    End Property

    Private _row As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Row() As Integer
        Get
            Return _row
        End Get
        Set(ByVal value As Integer)
            _row = value
        End Set
    End Property

    Private _childIndex As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property ChildIndex() As Integer
        Get
            Return _childIndex
        End Get
        Set(ByVal value As Integer)
            _childIndex = value
        End Set
    End Property

    Private _drawOutdoorUnitNo As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property DrawOutdoorUnitNo() As Integer
        Get
            Return _drawOutdoorUnitNo
        End Get
        Set(ByVal value As Integer)
            _drawOutdoorUnitNo = value
        End Set
    End Property

    Private _branch As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Branch() As Integer
        Get
            Return _branch
        End Get
        Set(ByVal value As Integer)
            _branch = value
        End Set
    End Property

    Private _room As String = String.Empty
    <System.ComponentModel.DefaultValue("")> _
    Public Property Room() As String
        Get
            Return _room
        End Get
        Set(ByVal value As String)
            _room = value
        End Set
    End Property

    Private _floor As String = String.Empty
    <System.ComponentModel.DefaultValue("")> _
    Public Property Floor() As String
        Get
            Return _floor
        End Get
        Set(ByVal value As String)
            _floor = value
        End Set
    End Property

    Private _coolingDry As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property CoolingDry() As Double
        Get
            Return _coolingDry
        End Get
        Set(ByVal value As Double)
            _coolingDry = value
        End Set
    End Property

    Private _coolingWet As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property CoolingWet() As Double
        Get
            Return _coolingWet
        End Get
        Set(ByVal value As Double)
            _coolingWet = value
        End Set
    End Property

    Private _heatingWet As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property HeatingWet() As Double
        Get
            Return _heatingWet
        End Get
        Set(ByVal value As Double)
            _heatingWet = value
        End Set
    End Property

    Private _coolingCapacity As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property CoolingCapacity() As Double
        Get
            Return _coolingCapacity
        End Get
        Set(ByVal value As Double)
            _coolingCapacity = value
        End Set
    End Property

    Private _sensibleCapacity As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property SensibleCapacity() As Double
        Get
            Return _sensibleCapacity
        End Get
        Set(ByVal value As Double)
            _sensibleCapacity = value
        End Set
    End Property

    Private _heatingCapacity As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property HeatingCapacity() As Double
        Get
            Return _heatingCapacity
        End Get
        Set(ByVal value As Double)
            _heatingCapacity = value
        End Set
    End Property

    Private _equivalentToOutdoorLength As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property EquivalentToOutdoorLength() As Double
        Get
            Return _equivalentToOutdoorLength
        End Get
        Set(ByVal value As Double)
            _equivalentToOutdoorLength = value
        End Set
    End Property

    Private _equivalentToBranchLength As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property EquivalentToBranchLength() As Double
        Get
            Return _equivalentToBranchLength
        End Get
        Set(ByVal value As Double)
            _equivalentToBranchLength = value
        End Set
    End Property

    Private _actualToOutdoorLength As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property ActualToOutdoorLength() As Double
        Get
            Return _actualToOutdoorLength
        End Get
        Set(ByVal value As Double)
            _actualToOutdoorLength = value
        End Set
    End Property

    Private _actualToBranchLength As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property ActualToBranchLength() As Double
        Get
            Return _actualToBranchLength
        End Get
        Set(ByVal value As Double)
            _actualToBranchLength = value
        End Set
    End Property

    Private _actualToFSUnitLength As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property ActualToFSUnitLength() As Double
        Get
            Return _actualToFSUnitLength
        End Get
        Set(ByVal value As Double)
            _actualToFSUnitLength = value
        End Set
    End Property

    Private _heightDiff As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property HeightDiff() As Double
        Get
            Return _heightDiff
        End Get
        Set(ByVal value As Double)
            _heightDiff = value
        End Set
    End Property

    Private _airFlowSpeed As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property AirFlowSpeed() As Double
        Get
            Return _airFlowSpeed
        End Get
        Set(ByVal value As Double)
            _airFlowSpeed = value
        End Set
    End Property

    Private _airFlowVolume As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property AirFlowVolume() As Double
        Get
            Return _airFlowVolume
        End Get
        Set(ByVal value As Double)
            _airFlowVolume = value
        End Set
    End Property

    Private _airFlowVariation As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property AirFlowVariation() As Double
        Get
            Return _airFlowVariation
        End Get
        Set(ByVal value As Double)
            _airFlowVariation = value
        End Set
    End Property

    Private _remoteControl1No As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property RemoteControl1No() As Integer
        Get
            Return _remoteControl1No
        End Get
        Set(ByVal value As Integer)
            _remoteControl1No = value
        End Set
    End Property

    Private _remoteControl2No As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property RemoteControl2No() As Integer
        Get
            Return _remoteControl2No
        End Get
        Set(ByVal value As Integer)
            _remoteControl2No = value
        End Set
    End Property

    Private _isPmv As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property IsPmv() As Boolean
        Get
            Return _isPmv
        End Get
        Set(ByVal value As Boolean)
            _isPmv = value
        End Set
    End Property

    Private _pmvPosition As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PmvPosition() As Integer
        Get
            Return _pmvPosition
        End Get
        Set(ByVal value As Integer)
            _pmvPosition = value
        End Set
    End Property

    Private _pmvLength As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PmvLength() As Double
        Get
            Return _pmvLength
        End Get
        Set(ByVal value As Double)
            _pmvLength = value
        End Set
    End Property

    Private _pmvHeight As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property PmvHeight() As Double
        Get
            Return _pmvHeight
        End Get
        Set(ByVal value As Double)
            _pmvHeight = value
        End Set
    End Property

    Private _isHeater As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property IsHeater() As Boolean
        Get
            Return _isHeater
        End Get
        Set(ByVal value As Boolean)
            _isHeater = value
        End Set
    End Property

    Private _isHumidifier As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property IsHumidifier() As Boolean
        Get
            Return _isHumidifier
        End Get
        Set(ByVal value As Boolean)
            _isHumidifier = value
        End Set
    End Property

    Private _humidifierNo As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property HumidifierNo() As Integer
        Get
            Return _humidifierNo
        End Get
        Set(ByVal value As Integer)
            _humidifierNo = value
        End Set
    End Property

    ''' <summary>
    ''' FanSpeed starts at 4, and DefaultValue(4) matches that value. XmlSerializer writes FanSpeed
    ''' only when it differs from 4, and a file without it loads as 4. Changing the initializer
    ''' without the attribute, or the reverse, would make a saved speed of 4 load as something else.
    ''' </summary>
    Private _fanSpeed As Integer = 4
    <System.ComponentModel.DefaultValue(4)> _
    Public Property FanSpeed() As Integer
        Get
            Return _fanSpeed
        End Get
        Set(ByVal value As Integer)
            _fanSpeed = value
        End Set
    End Property

    ''' <summary>
    ''' Example: ModelID 7 with ParentID 3 gives AcNo 3. With ParentID 0 the unit is a parent and
    ''' AcNo is 7.
    ''' </summary>
    Public ReadOnly Property AcNo() As Integer
        Get
            If Not IsParent Then
                Return ParentID
            End If
            Return ModelID
        End Get
    End Property

    ''' <summary>
    ''' Only ParentID decides: any non-zero value, negative included, counts as a child.
    ''' </summary>
    Public ReadOnly Property IsParent() As Boolean
        Get
            Return ParentID = 0
        End Get
    End Property

    ''' <summary>
    ''' Each Case is an exact match. Because UnitTypes is a Flags enum, a combined value such as
    ''' SMMS Or SHRM (2 Or 4 = 6) matches no Case and yields False, as does None.
    ''' </summary>
    Public ReadOnly Property IsMulti() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UnitType
                Case UnitTypes.MiniSMMS, UnitTypes.SMMS, UnitTypes.SHRM, UnitTypes.SMMSI
                    result = True
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Equality, not a flag test: DI_SDI combined with any other flag gives False.
    ''' </summary>
    Public ReadOnly Property IsCustom() As Boolean
        Get
            Return UnitType = UnitTypes.DI_SDI
        End Get
    End Property

    ''' <summary>
    ''' The same exact comparison, against Other (256).
    ''' </summary>
    Public ReadOnly Property IsGeneric() As Boolean
        Get
            Return UnitType = UnitTypes.Other
        End Get
    End Property

    Private _fileWrite As Permissions = Permissions.Allowed
    <System.ComponentModel.DefaultValue(1)> _
    Public Property FileWrite() As Permissions
        Get
            Return _fileWrite
        End Get
        Set(ByVal value As Permissions)
            _fileWrite = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer requires a public parameterless constructor; this one chains to the named
    ''' constructor with an empty name.
    ''' </summary>
    Public Sub New()
        Me.New(String.Empty)
    End Sub

    ''' <summary>
    ''' The name goes only to ZoneComponent. ToString here returns UnitName, not this name.
    ''' </summary>
    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    ''' <summary>
    ''' An indoor setting keeps no child components. Add, Remove, RemoveAll and Enumerate override
    ''' the ZoneComponent members with empty bodies, so calls are accepted, change nothing and add
    ''' no tree nodes.
    ''' </summary>
    Public Overrides Sub Add(ByVal component As ZoneComponent)
    End Sub

    Public Overrides Sub Remove(ByVal component As ZoneComponent)
    End Sub

    Public Overrides Sub RemoveAll()
    End Sub

    Public Overrides Sub Enumerate(ByVal node As System.Windows.Forms.TreeNode)
    End Sub

    ''' <summary>
    ''' Overwrites this instance's own fields from source, one by one, writing the fields directly
    ''' rather than going through the setters. Inherited members such as DemandNo are left
    ''' unchanged, although CloneableClone does copy them. source and its DemandAlarmSetting must
    ''' not be Nothing, or a NullReferenceException follows. A field added to the class has to be
    ''' added here and in CloneableClone, or copies keep the old or initial value.
    ''' </summary>
    Public Sub CopyFrom(ByVal source As IndoorSetting)
        _server = source.Server
        _interfaceNo = source.InterfaceNo
        _centralAddress = source.CentralAddress
        _lineAddress = source.LineAddress
        _modelNo = source.ModelNo
        _modelID = source.ModelID
        _parentID = source.ParentID
        _combinedModel = source.CombinedModel
        _modelName = source.ModelName
        _unitName = source.UnitName
        _floorNo = source.FloorNo
        _tenantNo = source.TenantNo
        _areaNo = source.AreaNo
        _doorLockChannel = source.DoorLockChannel
        _fireAlarmChannel = source.FireAlarmChannel
        _powerMeterChannel = source.PowerMeterChannel
        _otherPowerMeterChannel = source.OtherPowerMeterChannel
        _outdoorUnitNo = source.OutdoorUnitNo
        _fileWrite = source.FileWrite
        _unitType = source.UnitType
        _modelType = source.ModelType
        _capacityNo = source.CapacityNo
        _localSerialNo = source.LocalSerialNo
        _outdoorLocalSerialNo = source.OutdoorLocalSerialNo
        _rCGroupIndoorNo = source.RCGroupIndoorNo
        _generalPurposeInterfaceIndoor = source.GeneralPurposeInterfaceIndoor
        _generalPurposeInterfaceOutdoor = source.GeneralPurposeInterfaceOutdoor
        ' Clone() gives this instance a separate collection object instead of sharing the source's
        ' reference, so replacing or editing items in one list does not show in the other.
        _demandAlarmSetting = source.DemandAlarmSetting.Clone()
        _horsepower = source.Horsepower
        _groupType = source.GroupType
        _returnSetting = source.ReturnSetting
        _note = source.Note
        _capacityAuto = source.CapacityAuto
        _drawKey = source.DrawKey
        _drawParentKey = source.DrawParentKey
        _column = source.Column
        _row = source.Row
        _childIndex = source.ChildIndex
        _drawOutdoorUnitNo = source.DrawOutdoorUnitNo
        _branch = source.Branch
        _room = source.Room
        _floor = source.Floor
        _coolingDry = source.CoolingDry
        _coolingWet = source.CoolingWet
        _heatingWet = source.HeatingWet
        _coolingCapacity = source.CoolingCapacity
        _sensibleCapacity = source.SensibleCapacity
        _heatingCapacity = source.HeatingCapacity
        _equivalentToOutdoorLength = source.EquivalentToOutdoorLength
        _equivalentToBranchLength = source.EquivalentToBranchLength
        _actualToOutdoorLength = source.ActualToOutdoorLength
        _actualToBranchLength = source.ActualToBranchLength
        _actualToFSUnitLength = source.ActualToFSUnitLength
        _heightDiff = source.HeightDiff
        _airFlowSpeed = source.AirFlowSpeed
        _airFlowVolume = source.AirFlowVolume
        _airFlowVariation = source.AirFlowVariation
        _remoteControl1No = source.RemoteControl1No
        _remoteControl2No = source.RemoteControl2No
        _isPmv = source.IsPmv
        _pmvPosition = source.PmvPosition
        _pmvLength = source.PmvLength
        _pmvHeight = source.PmvHeight
        _isHeater = source.IsHeater
        _isHumidifier = source.IsHumidifier
        _humidifierNo = source.HumidifierNo
        _fanSpeed = source.FanSpeed
    End Sub

    ''' <summary>
    ''' SetValues only forwards to CopyFrom and behaves identically; the Obsolete attribute makes
    ''' every call site produce a compiler warning.
    ''' </summary>
    <Obsolete("CopyFrom を使用してください")> _
    Public Sub SetValues(ByVal source As IndoorSetting)
        CopyFrom(source)
    End Sub

    ''' <summary>
    ''' Builds a fresh instance and copies through the public setters. Unlike CopyFrom, it also
    ''' copies the inherited DemandNo, SubTotalZoneLevel and TallyClassification. The new instance
    ''' comes from the parameterless constructor, so the base receives an empty name.
    ''' </summary>
    Protected Overrides Function CloneableClone() As Object
        Dim result As New IndoorSetting()
        With result
            .DemandNo = DemandNo
            .SubTotalZoneLevel = SubTotalZoneLevel
            .TallyClassification = TallyClassification
            .Server = _server
            .InterfaceNo = _interfaceNo
            .CentralAddress = _centralAddress
            .LineAddress = _lineAddress
            .ModelNo = _modelNo
            .ModelID = _modelID
            .ParentID = _parentID
            .CombinedModel = _combinedModel
            .ModelName = _modelName
            .UnitName = _unitName
            .FloorNo = _floorNo
            .TenantNo = _tenantNo
            .AreaNo = _areaNo
            .DoorLockChannel = _doorLockChannel
            .FireAlarmChannel = _fireAlarmChannel
            .PowerMeterChannel = _powerMeterChannel
            .OtherPowerMeterChannel = _otherPowerMeterChannel
            .OutdoorUnitNo = _outdoorUnitNo
            .LocalSerialNo = _localSerialNo
            .OutdoorLocalSerialNo = _outdoorLocalSerialNo
            .FileWrite = _fileWrite
            .UnitType = _unitType
            .ModelType = _modelType
            .CapacityNo = _capacityNo
            .CapacityAuto = _capacityAuto
            .RCGroupIndoorNo = _rCGroupIndoorNo
            .GeneralPurposeInterfaceIndoor = _generalPurposeInterfaceIndoor
            .GeneralPurposeInterfaceOutdoor = _generalPurposeInterfaceOutdoor
            ' The copy gets its own cloned DemandAlarmCollection, as in CopyFrom, so the original
            ' and the clone do not share one collection.
            .DemandAlarmSetting = _demandAlarmSetting.Clone()
            .Horsepower = _horsepower
            .GroupType = _groupType
            .ReturnSetting = _returnSetting
            .Note = _note
            .DrawKey = _drawKey
            .DrawParentKey = _drawParentKey
            .Column = _column
            .Row = _row
            .ChildIndex = _childIndex
            .DrawOutdoorUnitNo = _drawOutdoorUnitNo
            .Branch = _branch
            .Room = _room
            .Floor = _floor
            .CoolingDry = _coolingDry
            .CoolingWet = _coolingWet
            .HeatingWet = _heatingWet
            .CoolingCapacity = _coolingCapacity
            .SensibleCapacity = _sensibleCapacity
            .HeatingCapacity = _heatingCapacity
            .EquivalentToOutdoorLength = _equivalentToOutdoorLength
            .EquivalentToBranchLength = _equivalentToBranchLength
            .ActualToOutdoorLength = _actualToOutdoorLength
            .ActualToBranchLength = _actualToBranchLength
            .ActualToFSUnitLength = _actualToFSUnitLength
            .HeightDiff = _heightDiff
            .AirFlowSpeed = _airFlowSpeed
            .AirFlowVolume = _airFlowVolume
            .AirFlowVariation = _airFlowVariation
            .RemoteControl1No = _remoteControl1No
            .RemoteControl2No = _remoteControl2No
            .IsPmv = _isPmv
            .PmvPosition = _pmvPosition
            .PmvLength = _pmvLength
            .PmvHeight = _pmvHeight
            .IsHeater = _isHeater
            .IsHumidifier = _isHumidifier
            .HumidifierNo = _humidifierNo
            .FanSpeed = _fanSpeed
        End With
        Return result
    End Function

    ''' <summary>
    ''' Nothing also fails the TypeOf test, so a null argument here raises ArgumentException, while
    ''' the typed overload raises ArgumentNullException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If Not TypeOf obj Is IndoorSetting Then
            Throw New ArgumentException("obj")
        End If
        Return CompareTo(DirectCast(obj, IndoorSetting))
    End Function

    ''' <summary>
    ''' Compares InterfaceNo, LineAddress, OutdoorUnitNo, ModelNo and ModelID in that order; the
    ''' first pair that differs decides, and the sign of the difference gives the order. Example:
    ''' with InterfaceNo 1 on both sides and LineAddress 3 against 5, the result is 3 - 5 = -2, so
    ''' this unit sorts first. If all five keys are equal the result is 0, whatever the other fields
    ''' hold.
    ''' </summary>
    Public Function CompareTo(ByVal other As IndoorSetting) As Integer
        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If
        If InterfaceNo <> other.InterfaceNo Then
            Return InterfaceNo - other.InterfaceNo
        End If
        If LineAddress <> other.LineAddress Then
            Return LineAddress - other.LineAddress
        End If
        If OutdoorUnitNo <> other.OutdoorUnitNo Then
            Return OutdoorUnitNo - other.OutdoorUnitNo
        End If
        If ModelNo <> other.ModelNo Then
            Return ModelNo - other.ModelNo
        End If
        Return ModelID - other.ModelID
    End Function

    ''' <summary>
    ''' The display text is UnitName, which stays String.Empty until set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return UnitName
    End Function

End Class
End Namespace
