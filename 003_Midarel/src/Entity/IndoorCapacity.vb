' Holds one indoor capacity variant: identifiers, the outdoor models it combines with, capacity
' rank, horsepower, electrical and thermal ratings, air flow, temperature limits, operation modes
' and drawing file names. Instances sort by No only. Equals, GetHashCode, Clone and the = and <>
' operators cover all twenty stored properties, so a new property must be added to each of them to
' keep copies equal to their source and hashes consistent with equality. ManagementNo is derived
' from UnitType rather than stored.
Imports System.Xml.Serialization

Namespace Entity
''' <summary>室内機能力クラス</summary>
Public Class IndoorCapacity
    Implements System.IComparable, System.IComparable(Of IndoorCapacity), System.ICloneable, IEquatable(Of IndoorCapacity)

#Region " Field Declarations "
    Private _no As Integer = 0
    ''' <summary>
    ''' Treated as a bit set: EquipmentEntity selects capacities by testing its bits, and
    ''' ManagementNo tests the DI_SDI bits.
    ''' </summary>
    Private _unitType As UnitTypes = UnitTypes.None
    ''' <summary>
    ''' The strings start empty because Equals and GetHashCode call instance methods on Name,
    ''' CapacityRank, Image and Metafile, so these must not be set to Nothing.
    ''' </summary>
    Private _name As String = String.Empty
    Private _outdoorNo As Integer = 0
    ''' <summary>
    ''' This list, like the operation-mode list, lives as long as the object and is exposed
    ''' read-only, so XML deserialization and Clone fill it in place.
    ''' </summary>
    Private _combinedModel As New System.Collections.Generic.List(Of String)
    Private _capacityRank As String = String.Empty
    Private _horsePower As Double
    Private _powerConsumption As Double
    Private _fanMotorCapacity As Double
    Private _heaterCapacity As Double
    Private _heaterPowerConsumption As Double
    Private _coolingCapacity As Double
    Private _sensibleCapacity As Double
    Private _heatingCapacity As Double
    Private _airFlowVolume As Integer
    Private _image As String = String.Empty
    Private _metafile As String = String.Empty
    Private _operationMode As New System.Collections.Generic.List(Of String)
    Private _maxTemperature As Double
    Private _minTemperature As Double
#End Region

#Region " Properties "
    ''' <summary>No</summary>
    <XmlAttribute()> Public Property No() As Integer
        Get
            Return _no
        End Get
        Set(ByVal value As Integer)
            _no = value
        End Set
    End Property

    ''' <summary>UNIT_TYPE</summary>
    <XmlAttribute()> Public Property UnitType() As UnitTypes
        Get
            Return _unitType
        End Get
        Set(ByVal value As UnitTypes)
            _unitType = value
        End Set
    End Property

    ''' <summary>機種名称</summary>
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    ''' <summary>OUTDOOR_NO</summary>
    Public Property OutdoorNo() As Integer
        Get
            Return _outdoorNo
        End Get
        Set(ByVal value As Integer)
            _outdoorNo = value
        End Set
    End Property

    ''' <summary>組合せ可能室外機略称 現状２台分しか設定されていない</summary>
    <XmlArrayItem(GetType(String))> _
    Public ReadOnly Property CombinedModel() As System.Collections.Generic.List(Of String)
        Get
            Return _combinedModel
        End Get
    End Property

    ''' <summary>適用容量(holsepower)</summary>
    Public Property CapacityRank() As String
        Get
            Return _capacityRank
        End Get
        Set(ByVal value As String)
            _capacityRank = value
        End Set
    End Property

    Public Property HorsePower() As Double
        Get
            Return _horsePower
        End Get
        Set(ByVal value As Double)
            _horsePower = value
        End Set
    End Property

    ''' <summary>入力</summary>
    Public Property PowerConsumption() As Double
        Get
            Return _powerConsumption
        End Get
        Set(ByVal value As Double)
            _powerConsumption = value
        End Set
    End Property

    ''' <summary>ファンモータ容量</summary>
    Public Property FanMotorCapacity() As Double
        Get
            Return _fanMotorCapacity
        End Get
        Set(ByVal value As Double)
            _fanMotorCapacity = value
        End Set
    End Property

    ''' <summary>補助電気ヒータ容量</summary>
    Public Property HeaterCapacity() As Double
        Get
            Return _heaterCapacity
        End Get
        Set(ByVal value As Double)
            _heaterCapacity = value
        End Set
    End Property

    ''' <summary>補助電気ヒータ消費電力</summary>
    Public Property HeaterPowerConsumption() As Double
        Get
            Return _heaterPowerConsumption
        End Get
        Set(ByVal value As Double)
            _heaterPowerConsumption = value
        End Set
    End Property

    ''' <summary>冷房</summary>
    Public Property CoolingCapacity() As Double
        Get
            Return _coolingCapacity
        End Get
        Set(ByVal value As Double)
            _coolingCapacity = value
        End Set
    End Property

    ''' <summary>顕熱</summary>
    Public Property SensibleCapacity() As Double
        Get
            Return _sensibleCapacity
        End Get
        Set(ByVal value As Double)
            _sensibleCapacity = value
        End Set
    End Property

    ''' <summary>暖房</summary>
    Public Property HeatingCapacity() As Double
        Get
            Return _heatingCapacity
        End Get
        Set(ByVal value As Double)
            _heatingCapacity = value
        End Set
    End Property

    ''' <summary>風量</summary>
    Public Property AirFlowVolume() As Integer
        Get
            Return _airFlowVolume
        End Get
        Set(ByVal value As Integer)
            _airFlowVolume = value
        End Set
    End Property

    ''' <summary>室内管理No</summary>
    Public ReadOnly Property ManagementNo() As Integer
        Get
            ' 65535 is only a starting value, since the Select always replaces it. The result is
            ' 3976 when UnitType contains every bit of UnitTypes.DI_SDI and 3841 otherwise,
            ' including when only some of those bits are set.
            Dim result As Integer = 65535
            Select Case Me.UnitType And UnitTypes.DI_SDI
                Case UnitTypes.DI_SDI
                    result = 3976
                Case Else
                    result = 3841
            End Select
            Return result
        End Get
    End Property

    ''' <summary>Ｇファイル名/ImageName</summary>
    Public Property Image() As String
        Get
            Return _image
        End Get
        Set(ByVal value As String)
            _image = value
        End Set
    End Property

    ''' <summary>メタファイル</summary>
    Public Property Metafile() As String
        Get
            Return _metafile
        End Get
        Set(ByVal value As String)
            _metafile = value
        End Set
    End Property

    ''' <summary>運転方式</summary>
    <XmlArrayItem(GetType(String))> _
    Public ReadOnly Property OperationMode() As System.Collections.Generic.List(Of String)
        Get
            Return _operationMode
        End Get
    End Property

    ''' <summary>最高使用温度[設計]</summary>
    Public Property MaxTemperature() As Double
        Get
            Return _maxTemperature
        End Get
        Set(ByVal value As Double)
            _maxTemperature = value
        End Set
    End Property

    ''' <summary>最低使用温度[設計]</summary>
    Public Property MinTemperature() As Double
        Get
            Return _minTemperature
        End Get
        Set(ByVal value As Double)
            _minTemperature = value
        End Set
    End Property
#End Region

#Region " Constructor "
    Public Overrides Function ToString() As String
        ' Returns Name, so string conversions and displays of an instance show the model name.
        Return Me.Name
    End Function
#End Region

#Region " ICloneable Members "

    Public Overloads Function Clone() As IndoorCapacity
        ' Typed wrapper over the ICloneable implementation, so callers get an IndoorCapacity
        ' without a cast.
        Return CType(Me.CloneableClone, IndoorCapacity)
    End Function

    ''' <summary>
    ''' Builds a new instance property by property rather than by a memberwise copy, so the clone
    ''' gets its own list instances.
    ''' </summary>
    Private Function CloneableClone() As Object Implements System.ICloneable.Clone
        Dim cloned As New IndoorCapacity
        With cloned
            .No = Me.No
            .UnitType = Me.UnitType
            .Name = Me.Name
            .OutdoorNo = Me.OutdoorNo
            ' AddRange copies the entries into the clone's own list, so later changes to either
            ' list leave the other untouched, while the string elements are shared references.
            cloned.CombinedModel.AddRange(Me.CombinedModel)
            .CapacityRank = Me.CapacityRank
            .HorsePower = Me.HorsePower
            .PowerConsumption = Me.PowerConsumption
            .FanMotorCapacity = Me.FanMotorCapacity
            .HeaterCapacity = Me.HeaterCapacity
            .HeaterPowerConsumption = Me.HeaterPowerConsumption
            .CoolingCapacity = Me.CoolingCapacity
            .SensibleCapacity = Me.SensibleCapacity
            .HeatingCapacity = Me.HeatingCapacity
            .AirFlowVolume = Me.AirFlowVolume
            .Image = Me.Image
            .Metafile = Me.Metafile
            cloned.OperationMode.AddRange(Me.OperationMode)
            .MaxTemperature = Me.MaxTemperature
            .MinTemperature = Me.MinTemperature
        End With
        Return cloned
    End Function

#End Region

#Region " IComparable Members "
    ''' <summary>このインスタンスを、指定したオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="obj">比較するオブジェクト。</param>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' Nothing fails the TypeOf test, so it raises ArgumentException rather than
        ' ArgumentNullException.
        If (TypeOf obj Is IndoorCapacity) = False Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(DirectCast(obj, IndoorCapacity))
    End Function

    ''' <summary>このインスタンスを、指定した他のIndoorCapacityオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="other">比較する他のIndoorCapacityオブジェクト。</param>
    Public Function CompareTo(ByVal other As IndoorCapacity) As Integer _
        Implements System.IComparable(Of IndoorCapacity).CompareTo
        ' otherパラメータがnullの場合、例外をスローする。
        If (other Is Nothing) Then
            Throw New ArgumentNullException("other")
        End If
        ' Ordering uses No alone: No 2 against No 5 returns a negative value, and equal numbers
        ' give 0 even when every other property differs.
        Return Me.No.CompareTo(other.No)
    End Function
#End Region

#Region " IEquatable Members "

    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="obj">対象</param>
    ''' <returns>一致するならTrue,不一致ならFalse</returns>
    ''' <remarks>管理No,名称のすべてが一致であればTrue</remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Nothing and objects of other types are unequal without an exception.
        If Not TypeOf obj Is IndoorCapacity Then Return False
        Return Me.Equals(DirectCast(obj, IndoorCapacity))
    End Function

    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="other">対象</param>
    ''' <returns>一致するならTrue,不一致ならFalse</returns>
    Public Overloads Function Equals(ByVal other As IndoorCapacity) As Boolean Implements System.IEquatable(Of IndoorCapacity).Equals
        If other Is Nothing Then Return False

        ' And evaluates every comparison. Both lists must hold the same strings in the same order,
        ' and Doubles are compared exactly.
        Return (Me.No.Equals(other.No)) And _
               (Me.UnitType.Equals(other.UnitType)) And _
               (Me.Name.Equals(other.Name)) And _
               (Me.OutdoorNo.Equals(other.OutdoorNo)) And _
               (Me.CombinedModel.SequenceEqual(other.CombinedModel)) And _
               (Me.CapacityRank.Equals(other.CapacityRank)) And _
               (Me.HorsePower.Equals(other.HorsePower)) And _
               (Me.PowerConsumption.Equals(other.PowerConsumption)) And _
               (Me.FanMotorCapacity.Equals(other.FanMotorCapacity)) And _
               (Me.HeaterCapacity.Equals(other.HeaterCapacity)) And _
               (Me.HeaterPowerConsumption.Equals(other.HeaterPowerConsumption)) And _
               (Me.CoolingCapacity.Equals(other.CoolingCapacity)) And _
               (Me.SensibleCapacity.Equals(other.SensibleCapacity)) And _
               (Me.HeatingCapacity.Equals(other.HeatingCapacity)) And _
               (Me.AirFlowVolume.Equals(other.AirFlowVolume)) And _
               (Me.Image.Equals(other.Image)) And _
               (Me.Metafile.Equals(other.Metafile)) And _
               (Me.OperationMode.SequenceEqual(other.OperationMode)) And _
               (Me.MaxTemperature.Equals(other.MaxTemperature)) And _
               (Me.MinTemperature.Equals(other.MinTemperature))

    End Function

    ''' <summary>ハッシュコード取得</summary>
    ''' <returns>管理No,名称のすべてが一致すればハッシュコードは等しい</returns>
    Public Overrides Function GetHashCode() As Integer
        ' XOR of every property's hash, with the two lists contributing only their Count. Every
        ' input is also compared in Equals, so equal capacities hash alike.
        Return (Me.No.GetHashCode) Xor _
               (Me.UnitType.GetHashCode) Xor _
               (Me.Name.GetHashCode) Xor _
               (Me.OutdoorNo.GetHashCode) Xor _
               (Me.CombinedModel.Count.GetHashCode) Xor _
               (Me.CapacityRank.GetHashCode) Xor _
               (Me.HorsePower.GetHashCode) Xor _
               (Me.PowerConsumption.GetHashCode) Xor _
               (Me.FanMotorCapacity.GetHashCode) Xor _
               (Me.HeaterCapacity.GetHashCode) Xor _
               (Me.HeaterPowerConsumption.GetHashCode) Xor _
               (Me.CoolingCapacity.GetHashCode) Xor _
               (Me.SensibleCapacity.GetHashCode) Xor _
               (Me.HeatingCapacity.GetHashCode) Xor _
               (Me.AirFlowVolume.GetHashCode) Xor _
               (Me.Image.GetHashCode) Xor _
               (Me.Metafile.GetHashCode) Xor _
               (Me.OperationMode.Count.GetHashCode) Xor _
               (Me.MaxTemperature.GetHashCode) Xor _
               (Me.MinTemperature.GetHashCode)
    End Function

    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>一致すればTrue,不一致ならFalse</returns>
    Public Overloads Shared Operator =(ByVal x As IndoorCapacity, ByVal y As IndoorCapacity) As Boolean
        ' Nothing on the left equals only Nothing; otherwise the typed Equals returns False for a
        ' Nothing right operand.
        If Object.ReferenceEquals(x, Nothing) Then Return Object.ReferenceEquals(y, Nothing)
        Return x.Equals(y)
    End Operator

    ''' <summary>ノードの内容が等しくないならTrue</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>不一致ならTrue,一致ならFalse</returns>
    Public Overloads Shared Operator <>(ByVal x As IndoorCapacity, ByVal y As IndoorCapacity) As Boolean
        ' Defined through =, so the two operators stay opposite in every case, including Nothing
        ' operands.
        Return Not (x = y)
    End Operator

#End Region

End Class
End Namespace
