' Serializable country entity pairing a name with a collection of cities. Ordering, equality and
' hash code depend on Name alone, following the same rules as for cities.
Imports System.Xml.Serialization

Namespace Entity
<XmlInclude(GetType(CountryInformationEntity))> _
Public Class CountryInformationCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of CountryInformationEntity)

End Class

<XmlInclude(GetType(CityInformationEntity))> _
Public Class CountryInformationEntity
    Implements IComparable
    Implements IComparable(Of CountryInformationEntity)
    Implements IEquatable(Of CountryInformationEntity)

    Private _name As String
    Private _cities As CityInformationCollection

    <XmlAttribute("Name")> _
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    ''' <summary>
    ''' Written as an Area element holding one Area child per city.
    ''' </summary>
    <XmlArray("Area")> _
    <XmlArrayItem("Area", GetType(CityInformationEntity))> _
    Public Property Cities() As CityInformationCollection
        Get
            Return _cities
        End Get
        Set(ByVal value As CityInformationCollection)
            _cities = value
        End Set
    End Property
    Public Sub New()
        Me.New(String.Empty)
    End Sub
    Public Sub New(name As String)
        Me.New(name, New CityInformationCollection)
    End Sub
    ''' <summary>
    ''' The given collection is stored as is, so later changes made by the caller show through
    ''' Cities.
    ''' </summary>
    Public Sub New(name As String, cities As CityInformationCollection)
        _name = name
        _cities = cities
    End Sub
    ''' <summary>
    ''' Non-country arguments, including Nothing, raise ArgumentException.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim other = TryCast(obj, CountryInformationEntity)
        If other Is Nothing Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(other)
    End Function
    Public Function CompareTo(other As CountryInformationEntity) As Integer Implements System.IComparable(Of CountryInformationEntity).CompareTo
        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If
        ' Culture-sensitive comparison of names; throws if this Name is Nothing.
        Return Me.Name.CompareTo(other.Name)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other = TryCast(obj, CountryInformationEntity)
        If other Is Nothing Then
            Return False
        End If
        Return Me.Equals(other)
    End Function
    ''' <summary>
    ''' Ordinal, case-sensitive name match. In the object overload, Nothing or a different type
    ''' yields False rather than an exception.
    ''' </summary>
    Public Overloads Function Equals(other As CountryInformationEntity) As Boolean Implements System.IEquatable(Of CountryInformationEntity).Equals
        If other Is Nothing Then
            Return False
        End If
        Return Me.Name.Equals(other.Name)
    End Function
    ''' <summary>
    ''' Consistent with Equals. Changing Name after adding the country to a hashed collection
    ''' strands the entry under the old hash.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return Me.Name.GetHashCode()
    End Function

End Class
End Namespace
