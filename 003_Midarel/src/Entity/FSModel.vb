' Describes one FS unit: its number, unit type, name, maximum connection count, a horsepower
' range, and image and metafile names, with No and UnitType serialized as XML attributes. Ordering
' uses No alone, while Equals, GetHashCode and the = and <> operators compare all eight
' properties. Two models can therefore sort as equal yet still be unequal.
Imports System.Xml.Serialization

Namespace Entity
Public Class FSModel
    Implements IComparable, IComparable(Of FSModel), IEquatable(Of FSModel)

#Region " Field Declarations "
    Private _no As Integer
    Private _unitType As Integer
    Private _name As String
    ''' <summary>
    ''' EquipmentEntity treats this as an upper bound on the requested connection count, inclusive.
    ''' </summary>
    Private _maxConnect As Integer
    ''' <summary>
    ''' MinHorsePower and MaxHorsePower form a half-open range in EquipmentEntity lookups: Min is
    ''' accepted, Max is not.
    ''' </summary>
    Private _minHorsePower As Double
    Private _maxHorsePower As Double
#End Region

    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        MyBase.New()
    End Sub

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

    ''' <summary>UnitType</summary>
    <XmlAttribute()> Public Property UnitType() As Integer
        Get
            Return _unitType
        End Get
        Set(ByVal value As Integer)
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

    ''' <summary>MaxConnect</summary>
    Public Property MaxConnect() As Integer
        Get
            Return _maxConnect
        End Get
        Set(ByVal value As Integer)
            _maxConnect = value
        End Set
    End Property

    ''' <summary>MinHorsePower</summary>
    Public Property MinHorsePower() As Double
        Get
            Return _minHorsePower
        End Get
        Set(ByVal value As Double)
            _minHorsePower = value
        End Set
    End Property

    ''' <summary>MaxHorsePower</summary>
    Public Property MaxHorsePower() As Double
        Get
            Return _maxHorsePower
        End Get
        Set(ByVal value As Double)
            _maxHorsePower = value
        End Set
    End Property

    Private _image As String
    Public Property Image() As String
        Get
            Return _image
        End Get
        Set(ByVal value As String)
            _image = value
        End Set
    End Property

    Private _metafile As String
    Public Property Metafile() As String
        Get
            Return _metafile
        End Get
        Set(ByVal value As String)
            _metafile = value
        End Set
    End Property
#End Region

#Region " IComparable Members "
    ''' <summary>このインスタンスを、指定したオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="obj">比較するオブジェクト。</param>
    Public Function CompareTo(ByVal obj As Object) As Integer _
        Implements IComparable.CompareTo
        ' TypeOf Nothing Is FSModel is False, so Nothing raises ArgumentException here, not
        ' ArgumentNullException.
        If Not (TypeOf obj Is FSModel) Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(DirectCast(obj, FSModel))
    End Function

    ''' <summary>このインスタンスを、指定した他のFSModelオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="other">比較する他のFSModelオブジェクト。</param>
    Public Function CompareTo(ByVal other As FSModel) As Integer _
        Implements IComparable(Of FSModel).CompareTo
        ' otherパラメータがnullの場合、例外をスローする。
        If (other Is Nothing) Then
            Throw New ArgumentNullException("other")
        End If
        ' Only the sign matters: No 3 against No 7 gives -4, so this instance sorts first, and
        ' equal numbers give 0.
        Return Me.No - other.No
    End Function
#End Region

#Region " IEquatable<FSModel> Members "
    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="obj">対象</param>
    ''' <returns>一致するならTrue,不一致ならFalse</returns>
    ''' <remarks>管理No,桁数,名称のすべてが一致であればTrue</remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Nothing and objects of other types are reported unequal without throwing.
        If Not TypeOf obj Is FSModel Then Return False
        Return Me.Equals(DirectCast(obj, FSModel))
    End Function

    Public Overloads Function Equals(ByVal other As FSModel) As Boolean Implements System.IEquatable(Of FSModel).Equals
        If other Is Nothing Then Return False

        ' The non-short-circuit And evaluates all eight comparisons. The shared String.Equals
        ' treats two Nothing strings as equal and Nothing against text as unequal.
        Return (Me.No.Equals(other.No)) And _
               (Me.UnitType.Equals(other.UnitType)) And _
               (String.Equals(Me.Name, other.Name)) And _
               (Me.MaxConnect.Equals(other.MaxConnect)) And _
               (Me.MinHorsePower.Equals(other.MinHorsePower)) And _
               (Me.MaxHorsePower.Equals(other.MaxHorsePower)) And _
               (String.Equals(Me.Image, other.Image)) And _
               (String.Equals(Me.Metafile, other.Metafile))

    End Function


    ''' <summary>ハッシュコード取得</summary>
    ''' <returns>管理No,桁数,名称のすべてが一致すればハッシュコードは等しい</returns>
    Public Overrides Function GetHashCode() As Integer
        ' Member hashes are combined with bitwise And, and Nothing strings are replaced by an
        ' empty string so GetHashCode is never called on Nothing. Every input is also compared in
        ' Equals, so equal models hash alike.
        Return (Me.No.GetHashCode) And _
               (Me.UnitType.GetHashCode) And _
               (If(Me.Name, "").GetHashCode) And _
               (Me.MaxConnect.GetHashCode) And _
               (Me.MinHorsePower.GetHashCode) And _
               (Me.MaxHorsePower.GetHashCode) And _
               (If(Me.Image, "").GetHashCode) And _
               (If(Me.Metafile, "").GetHashCode)
    End Function

    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>一致すればTrue,不一致ならFalse</returns>
    Public Overloads Shared Operator =(ByVal x As FSModel, ByVal y As FSModel) As Boolean
        ' Nothing on the left equals only Nothing on the right; otherwise the typed Equals returns
        ' False for a Nothing right operand.
        If Object.ReferenceEquals(x, Nothing) Then Return Object.ReferenceEquals(y, Nothing)
        Return x.Equals(y)
    End Operator


    ''' <summary>ノードの内容が等しくないならTrue</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>不一致ならTrue,一致ならFalse</returns>
    Public Overloads Shared Operator <>(ByVal x As FSModel, ByVal y As FSModel) As Boolean
        ' Defined through =, so the two operators always give opposite answers, including for
        ' Nothing operands.
        Return Not (x = y)
    End Operator
#End Region
End Class
End Namespace
