' Describes one humidifier option: its number, name, image and metafile names, and the list of
' capacity ranks it applies to. Items sort by No alone. Equals and the = and <> operators compare
' every field, including the rank list item by item in order.
Imports System.Xml.Serialization

Namespace Entity
Public Class HumidifierEntity
    Implements IComparable, IComparable(Of HumidifierEntity), IEquatable(Of HumidifierEntity)

#Region " Field Declaration "
    Private _no As Integer
    ''' <summary>
    ''' These strings start empty because Equals and GetHashCode call instance methods on them, so
    ''' they must not be set to Nothing.
    ''' </summary>
    Private _name As String = String.Empty
    Private _image As String = String.Empty
    Private _metafile As String = String.Empty
    ''' <summary>
    ''' Created once and exposed read-only, so XML deserialization and callers add ranks to this
    ''' same list instance.
    ''' </summary>
    Private _capacityRank As New System.Collections.Generic.List(Of String)
#End Region

#Region " Property "

    ''' <summary>管理No</summary>
    <XmlAttribute()> Public Property No() As Integer
        Get
            Return _no
        End Get
        Set(ByVal Value As Integer)
            _no = Value
        End Set
    End Property

    ''' <summary>機種名称</summary>
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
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

    ''' <summary>適用容量コレクション</summary>
    Public ReadOnly Property CapacityRank() As System.Collections.Generic.List(Of String)
        Get
            Return _capacityRank
        End Get
    End Property
#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region " IComparable Member "
    ''' <summary>このインスタンスを、指定したオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="obj">比較するオブジェクト。</param>
    Public Function CompareTo(ByVal obj As Object) As Integer _
        Implements IComparable.CompareTo
        ' Nothing fails the TypeOf test, so it raises ArgumentException, not
        ' ArgumentNullException.
        If (TypeOf obj Is HumidifierEntity) = False Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(DirectCast(obj, HumidifierEntity))
    End Function


    ''' <summary>このインスタンスを、指定した他のHumidifierEntityオブジェクトと比較し、相対順序を示す整数を返します。</summary>
    ''' <param name="other">比較する他のHumidifierEntityオブジェクト。</param>
    Public Function CompareTo(ByVal other As HumidifierEntity) As Integer _
        Implements IComparable(Of HumidifierEntity).CompareTo
        ' otherパラメータがnullの場合、例外をスローする。
        If (other Is Nothing) Then
            Throw New ArgumentNullException("other")
        End If
        ' The sign of the difference gives the order: No 12 against No 4 returns 8, placing this
        ' instance after the other.
        Return Me.No - other.No
    End Function
#End Region

#Region "IEquatable Members"
    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="obj">対象</param>
    ''' <returns>一致するならTrue,不一致ならFalse</returns>
    ''' <remarks>管理No,桁数,名称のすべてが一致であればTrue</remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not TypeOf obj Is HumidifierEntity Then Return False
        Return Me.Equals(DirectCast(obj, HumidifierEntity))
    End Function

    Public Overloads Function Equals(ByVal other As HumidifierEntity) As Boolean Implements IEquatable(Of HumidifierEntity).Equals
        If other Is Nothing Then Return False
        ' SequenceEqual needs the same ranks in the same order, so a list holding A then B is not
        ' equal to one holding B then A.
        Return (Me.No.Equals(other.No)) And _
               (Me.Name.Equals(other.Name)) And _
               (Me.Image.Equals(other.Image)) And _
               (Me.Metafile.Equals(other.Metafile)) And _
               (Me.CapacityRank.SequenceEqual(other.CapacityRank))
    End Function

    ''' <summary>ハッシュコード取得</summary>
    ''' <returns>管理No,名称のすべてが一致すればハッシュコードは等しい</returns>
    Public Overrides Function GetHashCode() As Integer
        ' Hashes are combined with bitwise And, and the rank list contributes only its Count.
        ' Equal entities still hash alike, because Equals already requires equal lists.
        Return (Me.No.GetHashCode) And _
               (Me.Name.GetHashCode) And _
               (Me.Image.GetHashCode) And _
               (Me.Metafile.GetHashCode) And _
               (Me.CapacityRank.Count.GetHashCode)
    End Function

    ''' <summary>ノードの内容が等しいならTrueを返す</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>一致すればTrue,不一致ならFalse</returns>
    Public Overloads Shared Operator =(ByVal x As HumidifierEntity, ByVal y As HumidifierEntity) As Boolean
        ' Nothing on the left equals only Nothing, and a Nothing right operand makes Equals return
        ' False.
        If Object.ReferenceEquals(x, Nothing) Then Return Object.ReferenceEquals(y, Nothing)
        Return x.Equals(y)
    End Operator


    ''' <summary>ノードの内容が等しくないならTrue</summary>
    ''' <param name="x">第一項</param>
    ''' <param name="y">第二項</param>
    ''' <returns>不一致ならTrue,一致ならFalse</returns>
    Public Overloads Shared Operator <>(ByVal x As HumidifierEntity, ByVal y As HumidifierEntity) As Boolean
        Return Not (x = y)
    End Operator
#End Region

End Class
End Namespace
