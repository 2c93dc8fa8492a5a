' Describes an outdoor model for XML serialization: a number, name, image and metafile, plus its
' own collection of OutdoorCapacity entries. Models sort by No alone. Equals also compares every
' capacity entry in order, using OutdoorCapacity's own equality. GetHashCode and the = and <>
' operators follow Equals.
Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace Entity

    Public Class OutdoorModel
        Implements IComparable, IComparable(Of OutdoorModel), IEquatable(Of OutdoorModel)

#Region " publicフィールド "

        <XmlAttribute()> Public Property No() As Integer

        ''' <summary>
        ''' DefaultValue("") makes XmlSerializer omit Name, Image and Metafile when they are empty.
        ''' A missing element leaves the initializer's empty string.
        ''' </summary>
        <DefaultValue("")> Public Property Name() As String = String.Empty

        <DefaultValue("")> Public Property Image() As String = String.Empty

        <DefaultValue("")> Public Property Metafile() As String = String.Empty

        ''' <summary>
        ''' Created once per instance. Capacity has no setter, so entries are added to this
        ''' collection in place rather than replacing it.
        ''' </summary>
        Private _capacity As New OutdoorCapacityCollection

        <XmlArrayItem(GetType(OutdoorCapacity))> Public ReadOnly Property Capacity() As OutdoorCapacityCollection
            Get
                Return _capacity
            End Get
        End Property

#End Region


#Region " IComparable(Of OutdoorModel) "

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            If (TypeOf obj Is OutdoorModel) = False Then
                Throw New ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, OutdoorModel))

        End Function

        Public Function CompareTo(ByVal other As OutdoorModel) As Integer Implements IComparable(Of OutdoorModel).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If

            ' Only No decides the order; capacities play no part.
            Return Me.No.CompareTo(other.No)

        End Function

#End Region

#Region " IEquatable(Of OutdoorModel) "

        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

            If (TypeOf obj Is OutdoorModel) = False Then
                Return False
            End If

            Return Me.Equals(DirectCast(obj, OutdoorModel))

        End Function

        Public Overloads Function Equals(ByVal other As OutdoorModel) As Boolean Implements IEquatable(Of OutdoorModel).Equals
            If other Is Nothing Then
                Return False
            End If

            ' SequenceEqual uses the default equality comparer, which calls OutdoorCapacity's
            ' IEquatable Equals on each pair. The two collections must match in length, order and
            ' content.
            Return Me.No.Equals(other.No) _
                         And Me.Name.Equals(other.Name) _
                         And Me.Image.Equals(other.Image) _
                         And Me.Metafile.Equals(other.Metafile) _
                         And Me.Capacity.SequenceEqual(other.Capacity)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Capacity adds only its Count; since Equals requires matching lengths, equal models
            ' still hash alike.
            Return Me.No.GetHashCode() Xor _
                     Me.Name.GetHashCode() Xor _
                     Me.Image.GetHashCode() Xor _
                     Me.Metafile.GetHashCode() Xor _
                     Me.Capacity.Count.GetHashCode()
        End Function

        Public Overloads Shared Operator =(ByVal x As OutdoorModel, ByVal y As OutdoorModel) As Boolean
            ' A Nothing left side is checked first, because Equals cannot be called on it; Nothing
            ' = Nothing is True.
            If x Is Nothing Then
                Return y Is Nothing
            End If
            Return x.Equals(y)
        End Operator

        Public Overloads Shared Operator <>(ByVal x As OutdoorModel, ByVal y As OutdoorModel) As Boolean
            Return (x = y) = False
        End Operator

#End Region

    End Class



End Namespace
