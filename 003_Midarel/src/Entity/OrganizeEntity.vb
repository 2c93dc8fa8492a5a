' An entity named by Identifier that owns a file mapping collection. Entities are ordered by
' Identifier and compared by Identifier and that collection. Items is created with the object and
' has no setter, so it is filled in place. The = and <> operators route through Equals, while the
' hash comes from the base class.
Imports System
Imports PSC.Framework

Namespace Entity

    Public Class OrganizeEntity
        Inherits AbstractEntity
        Implements IComparable, IComparable(Of OrganizeEntity)
        Implements IEquatable(Of OrganizeEntity)

#Region " Fieldsプロパティ "

        Public Property Identifier() As String = String.Empty

        <System.Xml.Serialization.XmlArrayItem(GetType(FileMappingEntity))> _
        Public ReadOnly Property Items() As New FileMappingCollection

#End Region

#Region " Overrides "

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            If (TypeOf obj Is OrganizeEntity) = False Then
                Throw New System.ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, OrganizeEntity))

        End Function

        Public Function CompareTo(ByVal other As OrganizeEntity) As Integer Implements System.IComparable(Of OrganizeEntity).CompareTo
            If other Is Nothing Then
                Throw New System.ArgumentNullException("other")
            End If

            ' A culture-sensitive comparison of Identifier alone decides the order; Items plays no
            ' part in sorting.
            Return Me.Identifier.CompareTo(other.Identifier)
        End Function

        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

            If (TypeOf obj Is OrganizeEntity) = False Then
                Return False
            End If

            Return Me.Equals(DirectCast(obj, OrganizeEntity))

        End Function

        Public Overloads Function Equals(ByVal other As OrganizeEntity) As Boolean Implements System.IEquatable(Of OrganizeEntity).Equals

            If other Is Nothing Then
                Return False
            End If

            ' Items is compared with its own Equals, so the result depends on how the collection
            ' type defines equality. And evaluates both terms.
            Return Me.Identifier.Equals(other.Identifier) _
                   And Me.Items.Equals(other.Items)

        End Function

        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode
        End Function

        Public Overloads Shared Operator =(ByVal x As OrganizeEntity, ByVal y As OrganizeEntity) As Boolean
            ' A Nothing left side is resolved here because Equals cannot be called on it; Nothing
            ' = Nothing is True and Nothing = object is False.
            If x Is Nothing Then
                Return y Is Nothing
            End If
            Return x.Equals(y)
        End Operator

        Public Overloads Shared Operator <>(ByVal x As OrganizeEntity, ByVal y As OrganizeEntity) As Boolean
            Return (x = y) = False
        End Operator

#End Region

    End Class

End Namespace
