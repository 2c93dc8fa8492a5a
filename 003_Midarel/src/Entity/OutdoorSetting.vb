' Holds the settings of one outdoor unit or direct-expansion package entry, and is stored as XML
' attributes and elements through XmlSerializer. The parameterless constructor builds a default
' instance, and most of its values match the DefaultValue attributes. Settings left unchanged are
' therefore omitted from the XML and come back the same when loaded. The second constructor
' derives a parent entry (ModelNo 1) from an indoor unit's address and capacity data, and the
' collection class expands parents into clones for each further combined model. Pipe lengths and
' height differences live in fixed-size arrays whose slots the properties index, while the
' connected-indoor list and pipe dimension collections are created once and refilled in place by
' CopyFrom.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity

    ''' <summary>
    ''' 室外機及び直膨パッケージの設定値を保持するクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OutdoorSetting
        Implements ICloneable, IComparable

#Region " INTERNAL VARIBLES "

        ''' <summary>
        ''' Unit number used for lookups and ordering (CompareTo) and as the base for numbering:
        ''' combined-model clones made by the collection take this value plus their offset as their
        ''' own No.
        ''' </summary>
        Private _no As Integer
        ''' <summary>
        ''' Together with _interfaceNo and _lineAddress this forms the address that the collection
        ''' compares with an indoor unit's Server, InterfaceNo and LineAddress to find its outdoor
        ''' unit.
        ''' </summary>
        Private _server As Integer
        Private _interfaceNo As Integer
        Private _lineAddress As Integer
        ''' <summary>
        ''' Decides IsMulti, IsCustom and IsGeneric, and together with _capacityNo selects the
        ''' capacity entry passed to equipment.GetOutdoorCapacity by the collection.
        ''' </summary>
        Private _unitType As UnitTypes
        ''' <summary>
        ''' Capacity entry number; the CombinedModel list of the capacity it selects sets how many
        ''' combined-model clones the collection generates for this unit.
        ''' </summary>
        Private _capacityNo As Integer
        ''' <summary>
        ''' Holds one model of the combination (for a package built from an indoor unit, the first
        ''' combined model), while _combinedModel holds the combination's name and is exposed as
        ''' CombinatedModel.
        ''' </summary>
        Private _modelName As String
        Private _combinedModel As String
        ''' <summary>
        ''' 1 marks the parent of a combination (IsParent); clones generated for further combined
        ''' models get 2, 3 and so on, and the default constructor leaves 0.
        ''' </summary>
        Private _modelNo As Integer
        Private _unitName As String
        Private _powerMeterChannel As Integer
        ''' <summary>
        ''' The collection matches only entries whose value is not Permissions.NotAllowed to indoor
        ''' units.
        ''' </summary>
        Private _fileWrite As Permissions

        Private _localSerialNo As Integer
        ''' <summary>
        ''' For combined-model clones this is the parent's No; it is 0 for a parent or standalone
        ''' entry.
        ''' </summary>
        Private _parentID As Integer
        ''' <summary>
        ''' Kept only in memory: its property carries XmlIgnore, so it is lost on an XML round trip
        ''' but kept by CopyFrom and Clone.
        ''' </summary>
        Private _indoorSerialNo As Integer

        ''' <summary>
        ''' Written as a DemandAlarmSetting element holding DemandAlarm items. CopyFrom and
        ''' CloneableClone call Clone on it, so it must not be Nothing when an instance is copied.
        ''' </summary>
        Private _demandAlarmSetting As DemandAlarmCollection

        ''' <summary>
        ''' Starts True to match its DefaultValue, so the flag is left out of the XML until it is
        ''' switched off.
        ''' </summary>
        Private _capacityAuto As Boolean
        Private _prioritySet As Boolean

        ''' <summary>
        ''' Drawing layout state (keys, column, row, child index, drawn unit number). These are
        ''' plain values copied one to one and written to XML only when they differ from their empty
        ''' or zero defaults.
        ''' </summary>
        Private _drawKey As String
        Private _drawParentKey As String
        Private _column As Integer
        Private _row As Integer
        Private _childIndex As Integer
        Private _drawOutdoorUnitNo As Integer

        Private _branch As Integer
        Private _refrigerantNo As String
        Private _maxSelectionRate As Integer
        Private _wiringSystem As String
        Private _outdoorUnitPosition As Integer
        Private _powerSupply As Integer

        Private _actualPipeLength As Double
        Private _equivalentPipeLength As Double
        ''' <summary>
        ''' Two slots: index 0 backs TShapeLA and index 1 backs TShapeLB. The length is fixed by the
        ''' constructor, so another T-shape property would need a longer array there.
        ''' </summary>
        Private _tShapePipeLength As PipeLengthEntity()
        ''' <summary>
        ''' Four slots, read and written by OutdoorLa (0), OutdoorLb (1), OutdoorLc (2) and
        ''' OutdoorLd (3).
        ''' </summary>
        Private _outdoorPipeLength As PipeLengthEntity()
        ''' <summary>
        ''' Three slots, 0 to 2, backing HightAB, HightAC and HightAD.
        ''' </summary>
        Private _hightDifference As Double()

        ''' <summary>
        ''' Created once in the constructor and exposed read-only. CopyFrom clears and refills it,
        ''' so a reference taken from ConnectedIndoor keeps showing the current contents.
        ''' </summary>
        Private _connectedIndoor As List(Of Integer)
        ''' <summary>
        ''' The gas and liquid pipe dimension collections follow the same rule: they are never
        ''' reassigned, only cleared and refilled, and they are kept out of the XML.
        ''' </summary>
        Private _gasPipe As DimensionCollection
        Private _liquidPipe As DimensionCollection


#End Region

#Region " PROPERTIES "

        ''' <summary>
        ''' Noを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlAttribute()> _
        Public Property No() As Integer
            Get
                ' No has no DefaultValue, so it is always written as an XML attribute, unlike
                ' Server, InterfaceNo and LineAddress, which are left out when 0.
                Return _no
            End Get
            Set(ByVal Value As Integer)
                _no = Value
            End Set
        End Property

        ''' <summary>
        ''' Serverを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlAttribute(), DefaultValue(0)> _
        Public Property Server() As Integer
            Get
                Return _server
            End Get
            Set(ByVal Value As Integer)
                _server = Value
            End Set
        End Property

        ''' <summary>
        ''' InterfaceNoを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlAttribute(), DefaultValue(0)> _
        Public Property InterfaceNo() As Integer
            Get
                Return _interfaceNo
            End Get
            Set(ByVal Value As Integer)
                _interfaceNo = Value
            End Set
        End Property

        ''' <summary>
        ''' LineAddressを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlAttribute(), DefaultValue(0)> _
        Public Property LineAddress() As Integer
            Get
                Return _lineAddress
            End Get
            Set(ByVal Value As Integer)
                _lineAddress = Value
            End Set
        End Property

        ''' <summary>
        ''' UnitTypeを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property UnitType() As UnitTypes
            Get
                ' There is no DefaultValue here, so the unit type is always written to XML;
                ' IsMulti, IsCustom and IsGeneric below read it.
                Return _unitType
            End Get
            Set(ByVal Value As UnitTypes)
                _unitType = Value
            End Set
        End Property

        ''' <summary>
        ''' CapacityNoを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CapacityNo() As Integer
            Get
                Return _capacityNo
            End Get
            Set(ByVal Value As Integer)
                _capacityNo = Value
            End Set
        End Property

        ''' <summary>
        ''' ModelNameを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue("")> _
        Public Property ModelName() As String
            Get
                Return _modelName
            End Get
            Set(ByVal Value As String)
                _modelName = Value
            End Set
        End Property

        ''' <summary>
        ''' CombinedModelを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue("")> _
        Public Property CombinatedModel() As String
            Get
                ' Backed by _combinedModel. XmlSerializer names the element after the property, so
                ' renaming CombinatedModel would change the stored format and old files would no
                ' longer fill it.
                Return _combinedModel
            End Get
            Set(ByVal Value As String)
                _combinedModel = Value
            End Set
        End Property

        ''' <summary>
        ''' ModelNoを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ModelNo() As Integer
            Get
                Return _modelNo
            End Get
            Set(ByVal Value As Integer)
                _modelNo = Value
            End Set
        End Property

        ''' <summary>
        ''' 現場名称を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property UnitName() As String
            Get
                Return _unitName
            End Get
            Set(ByVal value As String)
                _unitName = value
            End Set
        End Property

        ''' <summary>
        ''' 電力チャンネルを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property PowerMeterChannel() As Integer
            Get
                Return _powerMeterChannel
            End Get
            Set(ByVal Value As Integer)
                _powerMeterChannel = Value
            End Set
        End Property

        ''' <summary>
        ''' LocalSerialNoを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property LocalSerialNo() As Integer
            Get
                Return _localSerialNo
            End Get
            Set(ByVal Value As Integer)
                _localSerialNo = Value
            End Set
        End Property

        ''' <summary>
        ''' ParentIDを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(0)> _
        Public Property ParentID() As Integer
            Get
                Return _parentID
            End Get
            Set(ByVal Value As Integer)
                _parentID = Value
            End Set
        End Property

        ''' <summary>
        ''' 関連付けされている室内機インスタンスのインデックスを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Property IndoorSerialNo() As Integer
            Get
                Return _indoorSerialNo
            End Get
            Set(ByVal Value As Integer)
                _indoorSerialNo = Value
            End Set
        End Property

        ''' <summary>
        ''' デマンド警報設定を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlArray("DemandAlarmSetting"), _
         XmlArrayItem("DemandAlarm", GetType(DemandAlarmEntity))> _
        Public Property DemandAlarmSetting() As DemandAlarmCollection
            Get
                Return _demandAlarmSetting
            End Get
            Set(ByVal Value As DemandAlarmCollection)
                _demandAlarmSetting = Value
            End Set
        End Property

        ''' <summary>
        ''' 機種・容量設定を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(True)> _
        Public Property CapacityAuto() As Boolean
            Get
                Return _capacityAuto
            End Get
            Set(ByVal Value As Boolean)
                _capacityAuto = Value
            End Set
        End Property

        ''' <summary>
        ''' 優先設定を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(False)> _
        Public Property PrioritySet() As Boolean
            Get
                Return _prioritySet
            End Get
            Set(ByVal Value As Boolean)
                _prioritySet = Value
            End Set
        End Property

        ''' <summary>
        ''' キー情報を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは""</remarks>
        <DefaultValue("")> _
        Public Property DrawKey() As String
            Get
                Return _drawKey
            End Get
            Set(ByVal Value As String)
                _drawKey = Value
            End Set
        End Property

        ''' <summary>
        ''' 親インスタンスのキー情報を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは""</remarks>
        <DefaultValue("")> _
        Public Property DrawParentKey() As String
            Get
                Return _drawParentKey
            End Get
            Set(ByVal Value As String)
                _drawParentKey = Value
            End Set
        End Property

        ''' <summary>
        ''' 描画列を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property Column() As Integer
            Get
                Return _column
            End Get
            Set(ByVal Value As Integer)
                _column = Value
            End Set
        End Property

        ''' <summary>
        ''' 描画行を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property Row() As Integer
            Get
                Return _row
            End Get
            Set(ByVal Value As Integer)
                _row = Value
            End Set
        End Property

        ''' <summary>
        ''' 子インデックスを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property ChildIndex() As Integer
            Get
                Return _childIndex
            End Get
            Set(ByVal Value As Integer)
                _childIndex = Value
            End Set
        End Property

        ''' <summary>
        ''' 親インスタンスの描画室外機Noを取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property DrawOutdoorUnitNo() As Integer
            Get
                Return _drawOutdoorUnitNo
            End Get
            Set(ByVal Value As Integer)
                _drawOutdoorUnitNo = Value
            End Set
        End Property

        ''' <summary>
        ''' 分岐を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(0)> _
        Public Property Branch() As Integer
            Get
                Return _branch
            End Get
            Set(ByVal Value As Integer)
                _branch = Value
            End Set
        End Property

        ''' <summary>
        ''' 冷媒系統番号を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは""</remarks>
        <DefaultValue("")> _
        Public Property RefrigerantNo() As String
            Get
                Return _refrigerantNo
            End Get
            Set(ByVal Value As String)
                _refrigerantNo = Value
            End Set
        End Property

        ''' <summary>
        ''' 最大選択率を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property MaxSelectionRate() As Integer
            Get
                Return _maxSelectionRate
            End Get
            Set(ByVal Value As Integer)
                _maxSelectionRate = Value
            End Set
        End Property

        ''' <summary>
        ''' 配線系統を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは""</remarks>
        <DefaultValue("")> _
        Public Property WiringSystem() As String
            Get
                Return _wiringSystem
            End Get
            Set(ByVal Value As String)
                _wiringSystem = Value
            End Set
        End Property

        ''' <summary>
        ''' 配置を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property OutdoorUnitPosition() As Integer
            Get
                Return _outdoorUnitPosition
            End Get
            Set(ByVal Value As Integer)
                _outdoorUnitPosition = Value
            End Set
        End Property

        ''' <summary>
        ''' 電源を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property PowerSupply() As Integer
            Get
                Return _powerSupply
            End Get
            Set(ByVal Value As Integer)
                _powerSupply = Value
            End Set
        End Property

        ''' <summary>
        ''' 主管長の設定値を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Overridable Property ActualMainPipeLength() As Double
            Get
                ' CopyFrom reads this from the source through the property, so when a derived
                ' class overrides it, the overriding value is the one copied.
                Return _actualPipeLength
            End Get
            Set(ByVal Value As Double)
                _actualPipeLength = Value
            End Set
        End Property

        ''' <summary>
        ''' 主管長(相当)を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property EquivalentMainPipeLength() As Double
            Get
                Return _equivalentPipeLength
            End Get
            Set(ByVal Value As Double)
                _equivalentPipeLength = Value
            End Set
        End Property

        <DefaultValue(GetType(PipeLengthEntity), "Nothing")> _
        Public Property TShapeLA() As PipeLengthEntity
            Get
                ' The setter replaces the element object itself, so assigning here stores the
                ' given PipeLengthEntity instance rather than copying its Actual and Equivalent
                ' values into the existing one.
                Return _tShapePipeLength(0)
            End Get
            Set(ByVal Value As PipeLengthEntity)
                _tShapePipeLength(0) = Value
            End Set
        End Property
        <DefaultValue(GetType(PipeLengthEntity), "Nothing")> _
        Public Property TShapeLB() As PipeLengthEntity
            Get
                Return _tShapePipeLength(1)
            End Get
            Set(ByVal Value As PipeLengthEntity)
                _tShapePipeLength(1) = Value
            End Set
        End Property

        <DefaultValue(GetType(PipeLengthEntity), "Nothing")> _
        Public Property OutdoorLa() As PipeLengthEntity
            Get
                ' OutdoorLa to OutdoorLd map to slots 0 to 3 of the outdoor pipe-length array in
                ' that order; like the T-shape properties, setting one stores the object given.
                Return _outdoorPipeLength(0)
            End Get
            Set(ByVal Value As PipeLengthEntity)
                _outdoorPipeLength(0) = Value
            End Set
        End Property
        <DefaultValue(GetType(PipeLengthEntity), "Nothing")> _
        Public Property OutdoorLb() As PipeLengthEntity
            Get
                Return _outdoorPipeLength(1)
            End Get
            Set(ByVal Value As PipeLengthEntity)
                _outdoorPipeLength(1) = Value
            End Set
        End Property
        <DefaultValue(GetType(PipeLengthEntity), "Nothing")> _
        Public Property OutdoorLc() As PipeLengthEntity
            Get
                Return _outdoorPipeLength(2)
            End Get
            Set(ByVal Value As PipeLengthEntity)
                _outdoorPipeLength(2) = Value
            End Set
        End Property
        <DefaultValue(GetType(PipeLengthEntity), "Nothing")> _
        Public Property OutdoorLd() As PipeLengthEntity
            Get
                Return _outdoorPipeLength(3)
            End Get
            Set(ByVal Value As PipeLengthEntity)
                _outdoorPipeLength(3) = Value
            End Set
        End Property

        ''' <summary>
        ''' 高低差(AB間)の設定値を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property HightAB() As Double
            Get
                ' HightAB, HightAC and HightAD map to slots 0, 1 and 2 of the three-element height
                ' array and hold plain Double values.
                Return _hightDifference(0)
            End Get
            Set(ByVal Value As Double)
                _hightDifference(0) = Value
            End Set
        End Property

        ''' <summary>
        ''' 高低差(AC間)の設定値を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property HightAC() As Double
            Get
                Return _hightDifference(1)
            End Get
            Set(ByVal Value As Double)
                _hightDifference(1) = Value
            End Set
        End Property

        ''' <summary>
        ''' 高低差(AD間)の設定値を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>デフォルトは0</remarks>
        <DefaultValue(0)> _
        Public Property HightAD() As Double
            Get
                Return _hightDifference(2)
            End Get
            Set(ByVal Value As Double)
                _hightDifference(2) = Value
            End Set
        End Property

        ''' <summary>
        ''' Excluded from XML and read-only, so after loading from XML the list is the empty one
        ''' made by the constructor; contents change only through the list object itself or
        ''' CopyFrom.
        ''' </summary>
        <XmlIgnore()> _
        Public ReadOnly Property ConnectedIndoor() As List(Of Integer)
            Get
                Return _connectedIndoor
            End Get
        End Property
        ''' <summary>
        ''' Recommended gas pipe dimensions; like LiquidPipe, not stored in XML and empty after
        ''' loading.
        ''' </summary>
        <XmlIgnore()> _
        Public ReadOnly Property GasPipe() As DimensionCollection
            Get
                Return _gasPipe
            End Get
        End Property
        <XmlIgnore()> _
        Public ReadOnly Property LiquidPipe() As DimensionCollection
            Get
                Return _liquidPipe
            End Get
        End Property

        ''' <summary>
        ''' モデルNoが1かどうかを返します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsParent() As Boolean
            Get
                ' True only for ModelNo 1. The default constructor leaves ModelNo at 0, so a fresh
                ' instance is not a parent until ModelNo is set, while the indoor-based
                ' constructor sets 1.
                Return (Me.ModelNo = 1)
            End Get
        End Property

        ''' <summary>
        ''' 室外機種-直膨パッケージ以外に該当するかどうかを返します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsMulti() As Boolean
            Get
                ' SHRM, SMMS, SMMSI and MiniSMMS count as multi, and every other member, including
                ' None, DI_SDI and Other, gives False. The collection uses this so that a multi
                ' indoor unit is paired only with multi outdoor entries.
                Select Case Me.UnitType
                    Case UnitTypes.SHRM, UnitTypes.SMMS, UnitTypes.SMMSI, UnitTypes.MiniSMMS
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' 直膨パッケージに該当するかどうかを返します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsCustom() As Boolean
            Get
                ' True only for DI_SDI, the direct-expansion package type, for which IsMulti is
                ' False.
                Return (Me.UnitType = UnitTypes.DI_SDI)
            End Get
        End Property

        ''' <summary>
        ''' その他に該当するかどうかを返します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsGeneric() As Boolean
            Get
                ' True only for UnitTypes.Other; an entry still at None is neither multi, custom
                ' nor generic.
                Return (Me.UnitType = UnitTypes.Other)
            End Get
        End Property

        ''' <summary>
        ''' ファイル書込指定の設定を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <DefaultValue(1)> _
        Public Property FileWrite() As Permissions
            Get
                Return _fileWrite
            End Get
            Set(ByVal Value As Permissions)
                _fileWrite = Value
            End Set
        End Property

#End Region

#Region " CONSTRUCTORS "

        ''' <summary>
        ''' 既定値のインスタンスを構築します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' No starts at 1, so an entry created without assigning No shares number 1 with any
            ' existing unit numbered 1; the collection's GetNewUnitNo gives the highest No plus
            ' one.
            _no = 1
            _server = 0
            _interfaceNo = 0
            _lineAddress = 0
            ' With None, IsMulti, IsCustom and IsGeneric all return False until a real type is
            ' set.
            _unitType = UnitTypes.None
            _capacityNo = 0
            _modelName = String.Empty
            _combinedModel = String.Empty
            _modelNo = 0
            _unitName = String.Empty
            _powerMeterChannel = 0
            _fileWrite = Permissions.Allowed

            _localSerialNo = 0
            _parentID = 0
            _indoorSerialNo = 0

            ' CapacityAuto True and PrioritySet False match their DefaultValue attributes, so an
            ' XML file that omits them loads with these same values.
            _capacityAuto = True
            _prioritySet = False

            _drawKey = String.Empty
            _drawParentKey = String.Empty
            _column = 0
            _row = 0
            _childIndex = 0
            _drawOutdoorUnitNo = 0

            _branch = 0
            _refrigerantNo = String.Empty
            _maxSelectionRate = 0
            _wiringSystem = String.Empty
            _outdoorUnitPosition = 0
            _powerSupply = 0

            _actualPipeLength = 0
            _equivalentPipeLength = 0

            ' Every T-shape and outdoor slot holds a real object from the start, so the indexed
            ' properties and the Clone calls in CloneableClone find an object unless a caller has
            ' assigned Nothing to a slot.
            _tShapePipeLength = New PipeLengthEntity() {New PipeLengthEntity(), _
                                                        New PipeLengthEntity()}
            _outdoorPipeLength = New PipeLengthEntity() {New PipeLengthEntity(), _
                                                         New PipeLengthEntity(), _
                                                         New PipeLengthEntity(), _
                                                         New PipeLengthEntity()}
            ' New Double(2) {} declares upper bound 2, so the array has three zeroed elements,
            ' indices 0 to 2, matching the three height properties.
            _hightDifference = New Double(2) {}

            '室内のNo一覧
            _connectedIndoor = New List(Of Integer)
            '推奨寸法
            _gasPipe = New DimensionCollection
            _liquidPipe = New DimensionCollection

            '警報
            _demandAlarmSetting = New DemandAlarmCollection
        End Sub

        ''' <summary>
        ''' 室外機種-直膨パッケージのインスタンスを構築します。
        ''' </summary>
        ''' <param name="indoor">移設元室内機インスタンス</param>
        ''' <param name="indoorCapacity">室内機能力</param>
        ''' <param name="outdoorCapacity">室外機容量</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal indoor As IndoorSetting, ByVal indoorCapacity As IndoorCapacity, ByVal outdoorCapacity As OutdoorCapacity)
            ' The default constructor runs first, so the arrays and collections exist and every
            ' field not set below keeps its default, including No = 1 and CapacityAuto = True.
            Me.New()

            ' Copies the indoor unit's Server, InterfaceNo and LineAddress, so the entry carries
            ' the same address the collection matches on.
            Me._server = indoor.Server
            Me._interfaceNo = indoor.InterfaceNo
            Me._lineAddress = indoor.LineAddress
            Me._parentID = 0
            Me._powerMeterChannel = indoor.PowerMeterChannel
            ' ModelNo 1 together with ParentID 0 makes the entry a parent (IsParent) with no
            ' owner.
            Me._modelNo = 1
            Me._unitType = indoor.UnitType
            ' The capacity number is the indoor capacity's OutdoorNo, the same number
            ' GetOutdoorListToServer uses to look up the outdoorCapacity passed alongside.
            Me._capacityNo = indoorCapacity.OutdoorNo

            Me._fileWrite = indoor.FileWrite

            ' With an empty CombinedModel list, ModelName stays String.Empty; otherwise it takes
            ' element 0, the first model of the combination.
            If outdoorCapacity.CombinedModel.Count > 0 Then
                Me._modelName = outdoorCapacity.CombinedModel(0)
            End If
            ' The combination's overall name goes to CombinatedModel.
            Me._combinedModel = outdoorCapacity.Name

            ' Replaces the alarm collection from the default constructor with another empty one,
            ' so the package entry starts without demand alarms.
            Me._demandAlarmSetting = New DemandAlarmCollection

        End Sub

#End Region

#Region " METHODS "

        ''' <summary>
        ''' ソースインスタンスの値をコピーします。
        ''' </summary>
        ''' <param name="source"></param>
        ''' <remarks></remarks>
        Public Sub CopyFrom(ByVal source As OutdoorSetting)
            ' Overwrites every setting of this instance with the source's values. It keeps this
            ' instance's own ConnectedIndoor, GasPipe and LiquidPipe objects, but swaps in a clone
            ' of the alarm collection.
            With source
                Me._no = .No
                Me._server = .Server
                Me._interfaceNo = .InterfaceNo
                Me._lineAddress = .LineAddress
                Me._combinedModel = .CombinatedModel
                Me._modelName = .ModelName
                Me._modelNo = .ModelNo
                Me._unitName = .UnitName
                Me._parentID = .ParentID
                Me._powerMeterChannel = .PowerMeterChannel
                Me._fileWrite = .FileWrite

                Me._unitType = .UnitType
                Me._capacityNo = .CapacityNo
                Me._localSerialNo = .LocalSerialNo
                Me._indoorSerialNo = .IndoorSerialNo
                ' Takes a clone of the source's alarm collection rather than the source's own
                ' object.
                Me._demandAlarmSetting = .DemandAlarmSetting.Clone()

                Me._capacityAuto = .CapacityAuto
                Me._prioritySet = .PrioritySet
                Me._drawKey = .DrawKey
                Me._drawParentKey = .DrawParentKey
                Me._column = .Column
                Me._row = .Row
                Me._childIndex = .ChildIndex
                Me._drawOutdoorUnitNo = .DrawOutdoorUnitNo

                Me._branch = .Branch
                Me._refrigerantNo = .RefrigerantNo
                Me._maxSelectionRate = .MaxSelectionRate
                Me._wiringSystem = .WiringSystem
                Me._outdoorUnitPosition = .OutdoorUnitPosition
                Me._powerSupply = .PowerSupply

                Me._actualPipeLength = .ActualMainPipeLength
                Me._equivalentPipeLength = .EquivalentMainPipeLength
                ' These setters store the source's PipeLengthEntity objects themselves, so
                ' afterwards both instances share them: changing Actual on one shows on the other.
                ' CloneableClone clones them instead.
                Me.TShapeLA = .TShapeLA
                Me.TShapeLB = .TShapeLB
                Me.OutdoorLa = .OutdoorLa
                Me.OutdoorLb = .OutdoorLb
                Me.OutdoorLc = .OutdoorLc
                Me.OutdoorLd = .OutdoorLd
                ' Height differences are Doubles, so these copy values.
                Me.HightAB = .HightAB
                Me.HightAC = .HightAC
                Me.HightAD = .HightAD

                ' Cleared and refilled in place rather than reassigned, because the read-only
                ' properties hand out these same objects and a new object would leave earlier
                ' references stale.
                Me._connectedIndoor.Clear()
                Me._connectedIndoor.AddRange(.ConnectedIndoor)
                Me._gasPipe.Clear()
                ' Adds the entries of a clone of the source's dimension collection, not the source
                ' collection's own entries.
                Me._gasPipe.AddRange(.GasPipe.Clone())
                Me._liquidPipe.Clear()
                Me._liquidPipe.AddRange(.LiquidPipe.Clone())
            End With
        End Sub

        ''' <summary>
        ''' Forwards to CopyFrom unchanged; the Obsolete attribute makes the compiler warn each
        ''' caller to use CopyFrom instead.
        ''' </summary>
        <Obsolete("CopyFrom を使用してください")> _
        Public Sub SetValues(ByVal source As OutdoorSetting)
            Me.CopyFrom(source)
        End Sub

        ''' <summary>
        ''' Typed wrapper over CloneableClone, which returns Object so that it can also serve
        ''' ICloneable.
        ''' </summary>
        Public Function Clone() As OutdoorSetting
            Return DirectCast(Me.CloneableClone(), OutdoorSetting)
        End Function

        Protected Function CloneableClone() As Object
            ' A fresh default instance supplies new arrays and empty collections, and every value
            ' is then set through the public properties.
            Dim clone As New OutdoorSetting

            With clone
                .No = Me._no
                .Server = Me._server
                .InterfaceNo = Me._interfaceNo
                .LineAddress = Me._lineAddress
                .CombinatedModel = Me._combinedModel
                .ModelName = Me._modelName
                .ModelNo = Me._modelNo
                .UnitName = Me._unitName
                .ParentID = Me._parentID
                .PowerMeterChannel = Me._powerMeterChannel
                .FileWrite = Me._fileWrite

                .UnitType = Me._unitType
                .CapacityNo = Me._capacityNo
                .LocalSerialNo = Me._localSerialNo
                .IndoorSerialNo = Me._indoorSerialNo
                ' The alarm collection is cloned, not shared with the new instance.
                .DemandAlarmSetting = Me._demandAlarmSetting.Clone()

                .CapacityAuto = Me._capacityAuto
                .PrioritySet = Me._prioritySet
                .DrawKey = Me._drawKey
                .DrawParentKey = Me._drawParentKey
                .Column = Me._column
                .Row = Me._row
                .ChildIndex = Me._childIndex
                .DrawOutdoorUnitNo = Me._drawOutdoorUnitNo

                .Branch = Me._branch
                .RefrigerantNo = Me._refrigerantNo
                .MaxSelectionRate = Me._maxSelectionRate
                .WiringSystem = Me._wiringSystem
                .OutdoorUnitPosition = Me._outdoorUnitPosition
                .PowerSupply = Me._powerSupply

                .ActualMainPipeLength = Me._actualPipeLength
                .EquivalentMainPipeLength = Me._equivalentPipeLength
                ' Unlike CopyFrom, each pipe-length entry is cloned, so the new instance owns its
                ' own PipeLengthEntity objects.
                .TShapeLA = Me.TShapeLA.Clone
                .TShapeLB = Me.TShapeLB.Clone
                .OutdoorLa = Me.OutdoorLa.Clone
                .OutdoorLb = Me.OutdoorLb.Clone
                .OutdoorLc = Me.OutdoorLc.Clone
                .OutdoorLd = Me.OutdoorLd.Clone
                .HightAB = Me.HightAB
                .HightAC = Me.HightAC
                .HightAD = Me.HightAD

                ' The new instance's list and collections start empty, so AddRange leaves exactly
                ' this instance's entries; indoor numbers are Integers and copy by value.
                .ConnectedIndoor.AddRange(Me._connectedIndoor)
                .GasPipe.AddRange(Me._gasPipe.Clone)
                .LiquidPipe.AddRange(Me._liquidPipe.Clone)
            End With
            Return clone
        End Function

        ''' <summary>
        ''' Explicit ICloneable.Clone, kept private so that callers of the class see the typed
        ''' Clone.
        ''' </summary>
        Private Function ICloneableClone() As Object Implements System.ICloneable.Clone
            Return Me.CloneableClone
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Any object that is not an OutdoorSetting, including Nothing, compares as equal (0).
            If Not TypeOf obj Is OutdoorSetting Then
                Return 0
            End If
            Dim target As OutdoorSetting = DirectCast(obj, OutdoorSetting)
            ' Orders by No. For No 5 against No 3 the result is 2, so this entry sorts after the
            ' other, and a sort by this order puts the highest No last.
            Return Me.No - target.No
        End Function

#End Region

    End Class

End Namespace
