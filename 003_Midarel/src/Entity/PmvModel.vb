' Describes a model entry with a number, unit type, name, capacity rank, image and metafile,
' serialized as XML. Entries sort by capacity rank text rather than by No, while Equals compares
' all six properties. No string property has an initializer, so each starts as Nothing, and Equals
' and GetHashCode both accept that. The = and <> operators route through Equals.
Imports System
Imports System.Xml.Serialization


Namespace Entity

    Public Class PmvModel
        Implements IComparable, IComparable(Of PmvModel)
        Implements IEquatable(Of PmvModel)

#Region " publicフィールド "

        ''' <summary>
        ''' No and UnitType serialize as XML attributes; the remaining properties become child
        ''' elements.
        ''' </summary>
        <XmlAttribute()> Public Property No() As Integer

        <XmlAttribute()> Public Property UnitType() As Integer

        Public Property Name() As String

        Public Property CapacityRank() As String

        Public Property Image() As String

        Public Property Metafile() As String

#End Region

#Region " IComparable(Of PmvModel) "

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            If (TypeOf obj Is PmvModel) = False Then
                Throw New System.ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, PmvModel))

        End Function

        Public Function CompareTo(ByVal other As PmvModel) As Integer Implements System.IComparable(Of PmvModel).CompareTo
            If other Is Nothing Then
                Throw New System.ArgumentNullException("other")
            End If

            ' String.Compare places Nothing before any string and uses culture rules, so a rank of
            ' Nothing sorts first. "A" against "B" returns a negative value.
            Return String.Compare(Me.CapacityRank, other.CapacityRank)

        End Function

#End Region

#Region " IEquatable(Of PmvModel) "

        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

            If (TypeOf obj Is PmvModel) = False Then
                Return False
            End If

            Return Me.Equals(DirectCast(obj, PmvModel))

        End Function

        Public Overloads Function Equals(ByVal other As PmvModel) As Boolean Implements System.IEquatable(Of PmvModel).Equals
            If other Is Nothing Then
                Return False
            End If

            ' The shared String.Equals compares Nothing strings without throwing. Nothing matches
            ' only Nothing, not an empty string.
            Return Me.No.Equals(other.No) _
                         And Me.UnitType.Equals(other.UnitType) _
                         And String.Equals(Me.Name, other.Name) _
                         And String.Equals(Me.CapacityRank, other.CapacityRank) _
                         And String.Equals(Me.Image, other.Image) _
                         And String.Equals(Me.Metafile, other.Metafile)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Nothing strings hash as empty. Nothing and empty are unequal yet share a hash, which
            ' hashing permits.
            Return Me.No.GetHashCode() Xor _
                     Me.UnitType.GetHashCode() Xor _
                     If(Me.Name, "").GetHashCode() Xor _
                     If(Me.CapacityRank, "").GetHashCode() Xor _
                     If(Me.Image, "").GetHashCode() Xor _
                     If(Me.Metafile, "").GetHashCode()
        End Function

        Public Overloads Shared Operator =(ByVal x As PmvModel, ByVal y As PmvModel) As Boolean
            If x Is Nothing Then
                ' A Nothing left operand is handled before Equals could be called on it; Nothing =
                ' Nothing is True.
                Return y Is Nothing
            End If
            Return x.Equals(y)
        End Operator

        Public Overloads Shared Operator <>(ByVal x As PmvModel, ByVal y As PmvModel) As Boolean
            Return (x = y) = False
        End Operator

#End Region

    End Class

End Namespace
