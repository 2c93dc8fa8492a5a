' Holds a size and a length as Doubles, orders by size, and treats two entries as equal only when
' both values match. The = and <> operators route through Equals and accept Nothing on either
' side. Clone returns the base class's shallow copy cast to this type.
Imports PSC.Framework

Namespace Entity

    ''' <summary>
    ''' ディメンションを表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DimensionEntity
        Inherits AbstractEntity
        Implements IComparable, IComparable(Of DimensionEntity), IEquatable(Of DimensionEntity)

#Region "Fields"
        Private _size As Double
        Private _length As Double
#End Region

#Region "Propaties"
        Public Property Size() As Double
            Get
                Return _size
            End Get
            Set(ByVal value As Double)
                _size = value
            End Set
        End Property
        Public Property Length() As Double
            Get
                Return _length
            End Get
            Set(ByVal value As Double)
                _length = value
            End Set
        End Property
#End Region

#Region "Constractor"
        ''' <summary>
        ''' クラス DimensionEntity の新しいインスタンスを生成します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            Me.New(0, 0)
        End Sub

        ''' <summary>
        ''' 指定された径と長さをセットしてクラス DimensionEntity の新しいインスタンスを生成します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal size As Double, ByVal length As Double)
            Me._size = size
            Me._length = length
        End Sub
#End Region

#Region "Method"
        ''' <summary>
        ''' クラス DimensionEntity のシャローコピーを生成します。
        ''' </summary>
        ''' <returns>コピーされたエンティティ。</returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As DimensionEntity
            Return CType(MyBase.ShallowClone(), DimensionEntity)
        End Function
#End Region

#Region "IComparable の実装"
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            If Not TypeOf obj Is DimensionEntity Then
                Throw New ArgumentException("obj")
            End If
            Return Me.CompareTo(CType(obj, DimensionEntity))
        End Function

        Public Function CompareTo(ByVal other As DimensionEntity) As Integer Implements System.IComparable(Of DimensionEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Orders by Size alone, so entries with equal Size and different Length compare as 0
            ' although Equals reports them unequal. Example: (20, 5) against (25, 1) is negative
            ' regardless of length.
            Return Me.Size.CompareTo(other.Size)

        End Function
#End Region

#Region "IEquatable(Of DimensionEntity)の実装"
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is DimensionEntity = False Then Return False
            Return Me.Equals(CType(obj, DimensionEntity))
        End Function

        Public Overloads Function Equals(ByVal other As DimensionEntity) As Boolean Implements System.IEquatable(Of DimensionEntity).Equals
            If other Is Nothing Then Return False
            ' Double.Equals treats NaN as equal to NaN, unlike the = operator on Doubles. And
            ' evaluates both sides, which has no side effects here.
            Return Me.Size.Equals(other.Size) And Me.Length.Equals(other.Length)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Equal Size and Length give equal field hashes, so entities that are Equal hash
            ' alike.
            Return Me.Size.GetHashCode() Xor Me.Length.GetHashCode()
        End Function

#End Region

#Region "Operators"
        Public Shared Operator =(ByVal x As DimensionEntity, ByVal y As DimensionEntity) As Boolean
            ' Is Nothing is a reference test; writing x = Nothing here would call this operator
            ' again and recurse. Two Nothing values are equal, while Nothing and an instance are
            ' not.
            If x Is Nothing Then
                Return (y Is Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(ByVal x As DimensionEntity, ByVal y As DimensionEntity) As Boolean
            ' Defined as the negation of =, so the Nothing handling above applies to <> as well.
            Return Not x = y
        End Operator
#End Region

    End Class

End Namespace
