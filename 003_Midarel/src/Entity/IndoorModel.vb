' Describes one indoor model: its number, full and short names, option flags, drawing file names,
' and its nested capacity, remote-controller and humidifier collections. The Is... properties each
' test a single option bit. EquipmentEntity binary-searches these models, and their Capacity and
' Remote lists, by number, so those lists must stay sorted by No. Equality compares every field
' and each nested collection element by element, while ordering uses No alone.
Imports System.Xml.Serialization
Imports Midarel.Entity

Namespace Entity
Public Class IndoorModel
    Implements IComparable, IComparable(Of IndoorModel), IEquatable(Of IndoorModel)

#Region " Field Declarations "
    Private _no As Integer
    Private _name As String = String.Empty
    Private _shortName As String = String.Empty
    ''' <summary>
    ''' These are bit flags, so one model can carry several options at once, each read back by the
    ''' Is... properties below.
    ''' </summary>
    Private _options As ModelOptions
    Private _image As String = String.Empty
    Private _metafile As String = String.Empty
    ''' <summary>
    ''' Created here so the read-only collection properties are never Nothing and deserialization
    ''' fills them in place.
    ''' </summary>
    Private _capacity As New IndoorCapacityCollection
    ''' <summary>
    ''' Remote items serialize as RemoteControl elements and humidifier items as Humidifier
    ''' elements, per the XmlArrayItem names on their properties.
    ''' </summary>
    Private _remote As New RemoteControllerCollection
    Private _humidifiers As New HumidifierCollection
#End Region

#Region " Properties "
    ''' <summary>管理No</summary>
    <XmlAttribute()> Public Property No() As Integer
        Get
            Return _no
        End Get
        Set(ByVal value As Integer)
            _no = value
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

    ''' <summary>機種略称</summary>
    Public Property ShortName() As String
        Get
            Return _shortName
        End Get
        Set(ByVal value As String)
            _shortName = value
        End Set
    End Property

    Public Property [Options]() As ModelOptions
        Get
            Return _options
        End Get
        Set(ByVal value As ModelOptions)
            _options = value
        End Set
    End Property

    Public ReadOnly Property IsConnectablePmv() As Boolean
        Get
            ' True only when the Pmv bit is set, whatever the other bits are: Options set to Pmv
            ' Or Duct makes both IsConnectablePmv and IsDuctType true, while IsConnectableHeater
            ' stays false.
            Return ((Me._options And ModelOptions.Pmv) = ModelOptions.Pmv)
        End Get
    End Property

    Public ReadOnly Property IsConnectableHeater() As Boolean
        Get
            Return ((Me._options And ModelOptions.Heater) = ModelOptions.Heater)
        End Get
    End Property

    Public ReadOnly Property IsDuctType() As Boolean
        Get
            Return ((Me._options And ModelOptions.Duct) = ModelOptions.Duct)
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

    ''' <summary>容量コレクション</summary>
    <XmlArrayItem(GetType(IndoorCapacity))> _
    Public ReadOnly Property Capacity() As IndoorCapacityCollection
        Get
            Return _capacity
        End Get
    End Property

    ''' <summary>リモコンコレクション</summary>
    <XmlArrayItem("RemoteControl", GetType(RemoteController))> _
    Public ReadOnly Property Remote() As RemoteControllerCollection
        Get
            Return Me._remote
        End Get
    End Property

    ''' <summary>加湿コレクション</summary>
    <XmlArrayItem("Humidifier", GetType(HumidifierEntity))> _
    Public ReadOnly Property Humidifiers() As HumidifierCollection
        Get
            Return Me._humidifiers
        End Get
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

    End Sub
#End Region

#Region " IComparable Member "
    ''' <summary>このインスタンスを、指定したオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="obj">比較するオブジェクト。</param>
    Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' Nothing fails the TypeOf test, so it raises ArgumentException rather than
        ' ArgumentNullException.
        If (TypeOf obj Is IndoorModel) = False Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(DirectCast(obj, IndoorModel))
    End Function

    ''' <summary>このインスタンスを、指定した他のIndoorModelオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="other">比較する他のIndoorModelオブジェクト。</param>
    Function CompareTo(ByVal other As IndoorModel) As Integer _
        Implements System.IComparable(Of IndoorModel).CompareTo
        ' otherパラメータがnullの場合、例外をスローする。
        If (other Is Nothing) Then
            Throw New ArgumentNullException("other")
        End If
        ' Integer comparison of No only, which is the order that the binary searches in
        ' EquipmentEntity depend on.
        Return Me.No.CompareTo(other.No)
    End Function
#End Region

#Region " IEquatable Member "
    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="obj">対象</param>
    ''' <returns>一致するならTrue,不一致ならFalse</returns>
    ''' <remarks>管理No,名称のすべてが一致であればTrue</remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not TypeOf obj Is IndoorModel Then Return False
        Return Me.Equals(DirectCast(obj, IndoorModel))
    End Function
    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="other">対象</param>
    ''' <returns>一致するならTrue,不一致ならFalse</returns>
    Public Overloads Function Equals(ByVal other As IndoorModel) As Boolean _
        Implements IEquatable(Of IndoorModel).Equals
        If other Is Nothing Then Return False

        ' String.Equals tolerates Nothing names. SequenceEqual compares the nested collections in
        ' order through each element's own equality, so every IndoorCapacity property takes part.
        Return (Me.No.Equals(other.No)) And _
               (String.Equals(Me.Name, other.Name)) And _
               (String.Equals(Me.ShortName, other.ShortName)) And _
               (Me.Options.Equals(other.Options)) And _
               (String.Equals(Me.Image, other.Image)) And _
               (String.Equals(Me.Metafile, other.Metafile)) And _
               (Me.Capacity.SequenceEqual(other.Capacity)) And _
               (Me.Remote.SequenceEqual(other.Remote)) And _
               (Me.Humidifiers.SequenceEqual(other.Humidifiers))
    End Function

    ''' <summary>ハッシュコード取得</summary>
    ''' <returns>管理No,名称,略称のすべてが一致すればハッシュコードは等しい</returns>
    Public Overrides Function GetHashCode() As Integer
        ' XOR of field hashes, with Nothing strings replaced by empty strings and each collection
        ' represented by its Count. Equal models therefore hash alike.
        Return (Me.No.GetHashCode) Xor (If(Me.Name, "").GetHashCode) Xor _
               (If(Me.ShortName, "").GetHashCode) Xor (Me.Options.GetHashCode) Xor _
               (If(Me.Image, "").GetHashCode) Xor (If(Me.Metafile, "").GetHashCode) Xor _
               (Me.Capacity.Count.GetHashCode) Xor (Me.Remote.Count.GetHashCode) Xor _
               (Me.Humidifiers.Count.GetHashCode)
    End Function

    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>一致すればTrue,不一致ならFalse</returns>
    Public Overloads Shared Operator =(ByVal x As IndoorModel, ByVal y As IndoorModel) As Boolean
        ' Nothing on the left equals only Nothing, and a Nothing right operand makes Equals return
        ' False.
        If Object.ReferenceEquals(x, Nothing) Then Return Object.ReferenceEquals(y, Nothing)
        Return x.Equals(y)
    End Operator


    ''' <summary>ノードの内容が等しくないならTrue</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>不一致ならTrue,一致ならFalse</returns>
    Public Overloads Shared Operator <>(ByVal x As IndoorModel, ByVal y As IndoorModel) As Boolean
        ' Defined through =, so the two operators always give opposite answers.
        Return Not (x = y)
    End Operator
#End Region

End Class
End Namespace
