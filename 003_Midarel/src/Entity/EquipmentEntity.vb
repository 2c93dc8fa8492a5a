' Holds one equipment catalogue (a frequency, a Customer string, and collections of outdoor,
' indoor, parameter, joint, PMV, FS, controller and system models) and answers lookups over it.
' Lookups by number build a throwaway key with only No or CapacityRank set and binary-search the
' collection, turning a negative index into Nothing. For that to work, each searched collection
' must already be sorted in its element type's CompareTo order. Lookups by ranges or several
' attributes scan in stored order and return the first match. Indoor capacity and remote lookups
' first resolve the indoor model, then search that model's own nested list.
Imports System.Xml.Serialization

Namespace Entity
Public Class EquipmentEntity
    Implements IComparable, IComparable(Of EquipmentEntity), IEquatable(Of EquipmentEntity)

#Region " Field Declarations "
    Private _frequency As Integer
    ''' <summary>
    ''' Backs the Customer property and starts as an empty string, the same value as its
    ''' DefaultValue attribute.
    ''' </summary>
    Private _countryType As String = String.Empty
    ''' <summary>
    ''' Every collection is created here, so the read-only properties below are never Nothing and
    ''' XML deserialization adds items into these existing instances.
    ''' </summary>
    Private _outdoor As New OutdoorModelCollection
    Private _indoor As New IndoorModelCollection
    Private _parameter As New ParameterTableCollection
    Private _joint As New JointModelCollection
    Private _pmv As New PmvModelCollection
    Private _fs As New FSModelCollection
    Private _controller As New ControllerModelCollection
    Private _system As New SystemModelCollection
#End Region

#Region " Properties "
    Public Property Frequency() As Integer
        Get
            Return _frequency
        End Get
        Set(ByVal value As Integer)
            _frequency = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer skips writing Customer when it equals this default, and reading such a
    ''' document leaves the field at its initial empty string.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    Public Property Customer() As String
        Get
            Return _countryType
        End Get
        Set(ByVal value As String)
            _countryType = value
        End Set
    End Property

    ''' <summary>室外機一覧</summary>
    <XmlArrayItem(GetType(OutdoorModel))> _
    Public ReadOnly Property Outdoor() As OutdoorModelCollection
        Get
            Return _outdoor
        End Get
    End Property

    ''' <summary>室内機一覧</summary>
    <XmlArrayItem(GetType(IndoorModel))> _
    Public ReadOnly Property Indoor() As IndoorModelCollection
        Get
            Return _indoor
        End Get
    End Property

    ''' <summary>パラメータ一覧</summary>
    <XmlArrayItem(GetType(ParameterTable))> _
    Public ReadOnly Property Parameter() As ParameterTableCollection
        Get
            Return _parameter
        End Get
    End Property

    ''' <summary>接続配管一覧</summary>
    <XmlArrayItem(GetType(JointModel))> _
    Public ReadOnly Property Joint() As JointModelCollection
        Get
            Return _joint
        End Get
    End Property

    ''' <summary>PMV一覧</summary>
    <XmlArrayItem(GetType(PmvModel))> _
    Public ReadOnly Property Pmv() As PmvModelCollection
        Get
            Return _pmv
        End Get
    End Property

    ''' <summary>FS一覧</summary>
    <XmlArrayItem(GetType(FSModel))> _
    Public ReadOnly Property FS() As FSModelCollection
        Get
            Return _fs
        End Get
    End Property

    ''' <summary>集中管理機一覧</summary>
    <XmlArrayItem(GetType(ControllerModel))> _
    Public ReadOnly Property Controller() As ControllerModelCollection
        Get
            Return _controller
        End Get
    End Property

    ''' <summary>システム一覧</summary>
    <XmlArrayItem(GetType(SystemModel))> _
    Public ReadOnly Property System() As SystemModelCollection
        Get
            Return _system
        End Get
    End Property
#End Region

#Region " Constructors "
    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>コンストラクタ</summary>
    ''' <param name="frequency">周波数</param>
    Public Sub New(ByVal frequency As Integer)
        ' Runs the parameterless constructor first, then overwrites only the frequency; the
        ' collections come from the field initializers in both constructors.
        Me.New()
        Me._frequency = frequency
    End Sub
#End Region

#Region " IComparable Members "
    ''' <summary>このインスタンスを、指定したオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="obj">比較するオブジェクト。</param>
    Protected Function CompareTo(ByVal obj As Object) As Integer
        ' TypeOf Nothing Is EquipmentEntity is False, so Nothing raises the same ArgumentException
        ' as an object of another type.
        If Not (TypeOf obj Is EquipmentEntity) Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(DirectCast(obj, EquipmentEntity))
    End Function
    ''' <summary>
    ''' This private forwarder exposes the protected overload as IComparable.CompareTo, so
    ''' non-generic sorting still reaches the typed comparison.
    ''' </summary>
    Private Function System_IComparable_CompareTo(ByVal obj As Object) As Integer _
        Implements IComparable.CompareTo
        Return Me.CompareTo(obj)
    End Function

    ''' <summary>このインスタンスを、指定した他のEquipmentEntityオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="other">比較する他のEquipmentEntityオブジェクト。</param>
    Public Function CompareTo(ByVal other As EquipmentEntity) As Integer _
        Implements IComparable(Of EquipmentEntity).CompareTo
        ' otherパラメータがnullの場合、例外をスローする。
        If (other Is Nothing) Then
            Throw New ArgumentNullException("other")
        End If

        '周波数を比較し、同じであればCustomerを比較した値を返す。
        Dim result As Integer
        ' Frequency decides first: 50 against 60 gives a negative result whatever the customers
        ' are, and only two entities at 60 fall through to the Customer comparison.
        result = Me.Frequency.CompareTo(other.Frequency)

        If result = 0 Then
            ' String.Compare here is culture-sensitive and case-sensitive, and a Nothing Customer
            ' sorts before any non-Nothing string.
            result = String.Compare(Me.Customer, other.Customer)
        End If
        Return result
    End Function
#End Region

#Region " Equip Methods "
    ''' <summary>機種名称と能力つ室内機モデルを取得する</summary>
    Public Function GetIndoorModel(ByVal modelNo As Integer) As IndoorModel
        Dim index As Integer
        ' The key carries only No, and IndoorModel.CompareTo compares No alone, so the indoor list
        ' must be sorted ascending by No before this search.
        Dim key As New IndoorModel
        key.No = modelNo
        index = _indoor.BinarySearch(key)
        '存在しなければNothing
        If index < 0 Then Return Nothing
        Return _indoor(index)
    End Function
    ''' <summary>機種名称と能力つ室内機容量を取得する</summary>
    Public Function GetIndoorCapacity(ByVal modelNo As Integer, ByVal capacityNo As Integer) As IndoorCapacity
        Dim indoorModel As IndoorModel
        '室内機を取り出し
        indoorModel = GetIndoorModel(modelNo)
        If indoorModel Is Nothing Then Return Nothing

        ' IndoorCapacity compares by No only, so the chosen model's Capacity list must be sorted
        ' by No for the binary search to find the entry.
        Dim key As New IndoorCapacity
        key.No = capacityNo
        Dim index As Integer
        index = indoorModel.Capacity.BinarySearch(key)
        '存在したら返す。無ければNothing
        If index < 0 Then
            Return Nothing
        End If
        Return indoorModel.Capacity(index)
    End Function
    ''' <summary>室内機容量のコレクション取得</summary>
    Public Function GetIndoorCapacityCollection(ByVal unitType As Integer, ByVal modelNo As Integer) As IndoorCapacityCollection
        ' An empty collection, never Nothing, is returned when the model is missing or no capacity
        ' matches.
        Dim indoorCapacities As New IndoorCapacityCollection()

        '室内機の取得
        Dim indoorModel As IndoorModel = Me.GetIndoorModel(modelNo)

        If indoorModel IsNot Nothing Then
            For Each capacity As IndoorCapacity In indoorModel.Capacity
                ' Every bit set in unitType must also be set in the capacity's UnitType: unitType
                ' 5 accepts a capacity with 7 but rejects one with 4, and unitType 0 accepts every
                ' capacity.
                If (capacity.UnitType And unitType) = unitType Then
                    indoorCapacities.Add(capacity)
                End If
            Next
        End If

        Return indoorCapacities
    End Function

    ''' <summary>機種名称毎に室外保全桁数を取得する。</summary>
    Public Function GetOutdoorModel(ByVal modelNo As Integer) As OutdoorModel
        Dim index As Integer
        ' The key carries only No, so the outdoor list must be sorted in OutdoorModel's CompareTo
        ' order for the search to succeed.
        Dim key As New OutdoorModel
        key.No = modelNo
        index = _outdoor.BinarySearch(key)
        '存在しなければNothing
        If index < 0 Then Return Nothing
        Return _outdoor(index)
    End Function
    ''' <summary>機種名称九能力で室外保全桁数を取得する。</summary>
    Public Function GetOutdoorCapacity(ByVal unitType As Integer, ByVal capacityNo As Integer) As OutdoorCapacity
        ' The unitType argument is passed as the outdoor model number, so outdoor models are
        ' looked up by their unit type here.
        Dim outdoorModel As OutdoorModel = GetOutdoorModel(unitType)
        If outdoorModel Is Nothing Then Return Nothing

        Dim key As New OutdoorCapacity
        Dim index As Integer
        key.No = capacityNo

        '室外機の容量を二分検索する
        index = outdoorModel.Capacity.BinarySearch(key)
        '存在しないので終了
        If index < 0 Then
            Return Nothing
        End If
        Return outdoorModel.Capacity(index)
    End Function

    ''' <summary>機種名称九能力で室外保全桁数を取得する。</summary>
    Public Function GetOutdoorCapacity(ByVal unitType As Integer, ByVal capacityName As String) As OutdoorCapacity
        Dim outdoorModel As OutdoorModel = GetOutdoorModel(unitType)
        If outdoorModel Is Nothing Then Return Nothing

        ' This is a linear scan in stored order, so duplicate names resolve to the earliest entry.
        ' Equals on the name is an exact, case-sensitive match and needs each capacity's Name to
        ' be non-Nothing.
        For Each capacity As OutdoorCapacity In outdoorModel.Capacity
            If capacity.Name.Equals(capacityName) Then
                Return capacity
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>リモコンを取得する</summary>
    Public Function GetRemoteControl(ByVal modelNo As Integer, ByVal capacityNo As Integer) As RemoteController
        '室内機を取り出し
        Dim indoorModel As IndoorModel = GetIndoorModel(modelNo)
        If indoorModel Is Nothing Then Return Nothing

        ' The capacityNo argument is matched against the remote controllers' No, and the model's
        ' Remote list must be sorted for the binary search.
        Dim key As New RemoteController
        key.No = capacityNo
        Dim index As Integer
        index = indoorModel.Remote.BinarySearch(key)
        '存在したら返す。無ければNothing
        If index < 0 Then
            Return Nothing
        End If
        Return indoorModel.Remote(index)
    End Function
#End Region

#Region " Joint Methods "
    ''' <summary>継手モデルの取得</summary>
    Public Function GetJointModel(ByVal modelNo As Integer) As JointModel
        Dim index As Integer
        Dim key As New JointModel
        key.No = modelNo
        index = _joint.BinarySearch(key)
        '存在しなければNothing
        If index < 0 Then Return Nothing
        Return _joint(index)
    End Function
    Public Function GetJointModel(ByVal unitType As Integer, ByVal branch As Integer, ByVal horsePower As Double) As JointModel
        ' Fixes the pipe value at 2 for callers that do not give one.
        Return GetJointModel(unitType, branch, horsePower, 2)
    End Function
    Public Function GetJointModel(ByVal unitType As Integer, ByVal branch As Integer, ByVal horsePower As Double, ByVal pipe As Integer) As JointModel
        ' Returns the first joint in stored order matching unit type, branch and pipe whose
        ' horsepower range holds the value, with MinHorsePower inclusive and MaxHorsePower
        ' exclusive. A range of 5 to 10 accepts 5 and 9.9 but not 10, so adjacent ranges sharing a
        ' bound never both match.
        For Each joint As JointModel In _joint
            If joint.UnitType = unitType AndAlso joint.Branch = branch AndAlso _
               joint.MinHorsePower <= horsePower And horsePower < joint.MaxHorsePower AndAlso _
               pipe = joint.Pipe Then
                Return joint
            End If
        Next

        Return Nothing
    End Function
#End Region

#Region " PMV methods "
    Public Function GetPMVModel(ByVal capacityRank As String) As PmvModel
        Dim index As Integer
        Dim key As New PmvModel
        ' The key carries only CapacityRank, so the PMV collection must be sorted in the order
        ' PmvModel.CompareTo gives for that string.
        key.CapacityRank = capacityRank
        index = _pmv.BinarySearch(key)
        '存在しなければNothing
        If index < 0 Then Return Nothing
        Return _pmv(index)
    End Function
#End Region

#Region " FS methods "
    Public Function GetFSModel(ByVal modelNo As Integer) As FSModel
        Dim index As Integer
        ' FSModel.CompareTo subtracts No values, so the FS list must be sorted ascending by No.
        Dim key As New FSModel
        key.No = modelNo
        index = _fs.BinarySearch(key)
        '存在しなければNothing
        If index < 0 Then Return Nothing
        Return _fs(index)
    End Function

    Public Function GetFSModel(ByVal unitType As Integer, ByVal connect As Integer, ByVal horsePower As Double) As FSModel
        ' Returns the first FS model of the unit type whose MaxConnect is at least connect and
        ' whose half-open horsepower range holds the value. MaxConnect 8 accepts connect 8 but not
        ' 9.
        For Each fs As FSModel In _fs
            If fs.UnitType = unitType AndAlso _
               fs.MaxConnect >= connect AndAlso _
               fs.MinHorsePower <= horsePower And horsePower < fs.MaxHorsePower Then
                Return fs
            End If
        Next

        Return Nothing
    End Function
#End Region

#Region " Controller methods "
    Public Function GetControllerModel(ByVal modelNo As Integer) As ControllerModel
        Dim index As Integer
        Dim key As New ControllerModel
        key.No = modelNo
        index = _controller.BinarySearch(key)
        '存在しなければNothing
        If index < 0 Then Return Nothing
        Return _controller(index)
    End Function
#End Region

#Region " System methods "
    Public Function GetSystemModel(ByVal systemType As SystemTypes, ByVal deviceType As Integer) As SystemModel
        ' This is a linear scan, so when several models share both types, the stored order decides
        ' which one is returned.
        For Each model As SystemModel In _system
            If model.SystemType = systemType AndAlso model.DeviceType = deviceType Then
                Return model
            End If
        Next

        Return Nothing
    End Function
#End Region

#Region " T_SHAPE methods "
    Public Function GetTShapeModel(ByVal unitType As Integer, ByVal horsePower As Double) As JointModel
        ' T-shapes are joints with branch 0, found through the overload that also fixes pipe at 2.
        Return GetJointModel(unitType, 0I, horsePower)
    End Function
#End Region

#Region " Outdoor methods "
    Public Function GetOutdoorCapacityHp(ByVal unitType As Integer, ByVal modelName As String) As Double
        Dim outdoorModel As OutdoorModel = Me.GetOutdoorModel(unitType)
        ' Returns 0 rather than Nothing when the model or name is missing, so callers cannot tell
        ' that case from a capacity whose HorsePower is 0.
        If outdoorModel Is Nothing Then Return 0

        For Each capacity As OutdoorCapacity In outdoorModel.Capacity
            ' Besides resolving the model by unitType, each capacity's own UnitType, taken as an
            ' integer, must also equal unitType before its name is compared.
            If CType(capacity.UnitType, Integer) = unitType Then
                If capacity.Name.Equals(modelName) Then
                    Return capacity.HorsePower
                End If
            End If
        Next

        Return 0
    End Function

    Public Function GetOutdoorSetCollection(ByVal unitType As Integer, ByVal horsePower As Double, ByVal coolingCapacity As Double, ByVal heatingCapacity As Double, ByVal maxConnection As Integer) As OutdoorCapacityCollection
        Dim resultCollection As New OutdoorCapacityCollection()
        Dim outdoorModel As OutdoorModel = Me.GetOutdoorModel(unitType)
        ' A missing model yields an empty collection, not Nothing.
        If outdoorModel Is Nothing Then Return resultCollection

        For Each capacity As OutdoorCapacity In outdoorModel.Capacity
            ' All four values must match exactly under Double equality, so 10 will not match a
            ' stored 9.999999. Every matching capacity is returned in stored order.
            If (capacity.HorsePower = horsePower) AndAlso _
               (capacity.CoolingCapacity = coolingCapacity) AndAlso _
               (capacity.HeatingCapacity = heatingCapacity) AndAlso _
               (capacity.MaxConnection = maxConnection) Then

                resultCollection.Add(capacity)
            End If
        Next

        Return resultCollection
    End Function
#End Region

#Region " Parameter methods "
    Public Function GetParameterTable(ByVal managementNo As Integer) As ParameterTable
        Dim index As Integer
        Dim key As New ParameterTable
        ' Parameter tables are keyed by the management number through their No.
        key.No = managementNo
        index = _parameter.BinarySearch(key)
        '存在しなければNothing
        If index < 0 Then Return Nothing
        Return _parameter(index)
    End Function
#End Region


#Region " IEquatable Members "
    Public Overloads Function Equals(ByVal other As EquipmentEntity) As Boolean Implements IEquatable(Of EquipmentEntity).Equals
        ' Equality follows CompareTo, so the same Frequency and Customer mean equal whatever the
        ' collections hold. Nothing is never equal.
        Return other IsNot Nothing AndAlso Me.CompareTo(other) = 0
    End Function
#End Region
End Class
End Namespace
