' Describes one version source by system type, regular-expression pattern and file path, and gives
' it cloning, ordering and value equality. Ordering looks at Path alone, while Equals and
' GetHashCode use Pattern and Path together, so two entries can compare as 0 without being equal.
' SystemType takes no part in cloning, comparison or equality. The = and <> operators route
' through Equals after handling Nothing on the left.
Imports System.Xml.Serialization
Imports PSC.Framework.Common

Namespace Entity
    Public Class VersionEntity
            Implements ICloneable, IComparable, IComparable(Of VersionEntity), IEquatable(Of VersionEntity)

#Region "SystemType 系统类型"
        ''' <summary>系统类型</summary>
        Public Property SystemType As SystemTypes
#End Region

#Region "Pattern 正则表达式"
        Private _pattern As String = String.Empty
        ''' <summary>正则表达式</summary>
        Public Property Pattern() As String
            Get
                Return _pattern
            End Get
            Set(ByVal value As String)
                _pattern = value
            End Set
        End Property
#End Region

#Region "Path 路径"
        Private _path As String = String.Empty
        ''' <summary>文件的路径</summary>
        Public Property Path() As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                _path = value
            End Set
        End Property
#End Region

#Region "Clone 拷贝"
        Public Overloads Function Clone() As VersionEntity
            Return CloneableClone()
        End Function

        ''' <summary>
        ''' Only Pattern and Path are copied, so the clone's SystemType keeps its default value.
        ''' </summary>
        Private Function CloneableClone() As Object Implements ICloneable.Clone
            Dim entity As New VersionEntity
            entity.Pattern = _pattern
            entity.Path = _path

            Return entity
        End Function
#End Region

#Region "CompareTo 比较"
        Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' DirectCast throws InvalidCastException for any other type; Nothing passes through
            ' and reaches the ArgumentNullException of the typed overload.
            Return CompareTo(DirectCast(obj, VersionEntity))
        End Function

        Public Overloads Function CompareTo(ByVal other As VersionEntity) As Integer Implements IComparable(Of VersionEntity).CompareTo
            If other Is Nothing Then Throw New ArgumentNullException("other")
            ' Culture-sensitive string comparison on Path; a Path of Nothing on this instance
            ' throws NullReferenceException.
            Return Path.CompareTo(other.Path)
        End Function
#End Region

#Region "Equals 相等"
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If Not TypeOf obj Is VersionEntity Then
                Return False
            End If
            Return Equals(DirectCast(obj, VersionEntity))
        End Function

        Public Overloads Function Equals(ByVal other As VersionEntity) As Boolean Implements IEquatable(Of VersionEntity).Equals
            ' VB string = treats Nothing and an empty string as equal, so such values do not break
            ' equality here.
            Return other IsNot Nothing AndAlso Pattern = other.Pattern AndAlso Path = other.Path
        End Function
#End Region

#Region "GetHashCode 获得哈希值"
        Public Overrides Function GetHashCode() As Integer
            ' Uses the same two fields as Equals, so equal entries hash alike; a Pattern or Path
            ' of Nothing throws here.
            Return Pattern.GetHashCode() Xor Path.GetHashCode()
        End Function
#End Region

#Region "Override Operator"
        Public Shared Operator =(ByVal x As VersionEntity, ByVal y As VersionEntity) As Boolean
            ' ReferenceEquals is used instead of = so the check does not call this operator again.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As VersionEntity, ByVal y As VersionEntity) As Boolean
            Return Not (x = y)
        End Operator
#End Region

    End Class
End Namespace
