' Serializable entities for a city and its hourly temperature records. A city pairs a name with a
' RecordCollection, and its ordering, equality and hash code all depend on Name alone. A record
' stores month, day, hour and a dry-bulb value as XML attributes. It also has integer working
' fields marked XmlIgnore that are never written to XML. Records order chronologically by month,
' then day, then hour.
Imports System.Xml.Serialization

Namespace Entity
<XmlInclude(GetType(CityInformationEntity))> _
Public Class CityInformationCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of CityInformationEntity)

End Class

<XmlInclude(GetType(RecordEntity))> _
Public Class CityInformationEntity
    Implements IComparable
    Implements IComparable(Of CityInformationEntity)
    Implements IEquatable(Of CityInformationEntity)

    Private _name As String
    Private _records As RecordCollection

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
    ''' Serializes as a Record element wrapping one Record child per entry.
    ''' </summary>
    <XmlArray("Record")> _
    <XmlArrayItem(GetType(RecordEntity), ElementName:="Record")> _
    Public Property Records() As RecordCollection
        Get
            Return _records
        End Get
        Set(ByVal value As RecordCollection)
            _records = value
        End Set
    End Property
    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor. Both constructors create an empty
    ''' RecordCollection, so Records starts non-Nothing.
    ''' </summary>
    Sub New()
        Me.New(String.Empty)
    End Sub
    Sub New(name As String)
        _name = name
        _records = New RecordCollection
    End Sub
    ''' <summary>
    ''' Any object that is not a CityInformationEntity, Nothing included, raises ArgumentException
    ''' rather than returning a sign.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim other = TryCast(obj, CityInformationEntity)
        If other Is Nothing Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(other)
    End Function
    Public Function CompareTo(other As CityInformationEntity) As Integer Implements System.IComparable(Of CityInformationEntity).CompareTo
        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If
        ' String.CompareTo is culture-sensitive. It throws if this Name is Nothing, and a Nothing
        ' other.Name sorts before any string.
        Return Me.Name.CompareTo(other.Name)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other = TryCast(obj, CityInformationEntity)
        If other Is Nothing Then
            Return False
        End If
        Return Me.Equals(other)
    End Function
    Public Overloads Function Equals(other As CityInformationEntity) As Boolean Implements System.IEquatable(Of CityInformationEntity).Equals
        If other Is Nothing Then
            Return False
        End If
        ' String.Equals here is ordinal and case-sensitive, so names "A" and "a" are different
        ' cities. It throws if this Name is Nothing.
        Return Me.Name.Equals(other.Name)
    End Function
    Public Overrides Function GetHashCode() As Integer
        ' The hash follows Equals by using Name only. Renaming a city while it sits in a hashed
        ' collection leaves it filed under the old hash.
        Return Me.Name.GetHashCode()
    End Function
End Class

<XmlInclude(GetType(RecordEntity))> _
Public Class RecordCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of RecordEntity)

End Class

Public Class RecordEntity
    Implements IComparable
    Implements IComparable(Of RecordEntity)
    Private _month As Integer
    Private _day As Integer
    Private _hour As Integer
    Private _value As Double

    <XmlAttribute> _
    Public Property Month() As Integer
        Get
            Return _month
        End Get
        Set(value As Integer)
            _month = value
        End Set
    End Property

    <XmlAttribute> _
    Public Property Day() As Integer
        Get
            Return _day
        End Get
        Set(value As Integer)
            _day = value
        End Set
    End Property

    <XmlAttribute> _
    Public Property Hour() As Integer
        Get
            Return _hour
        End Get
        Set(value As Integer)
            _hour = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in XML as the attribute DBT, not Value.
    ''' </summary>
    <XmlAttribute("DBT")> _
    Public Property Value() As Double
        Get
            Return _value
        End Get
        Set(ByVal value As Double)
            _value = value
        End Set
    End Property
    ''' <summary>
    ''' Cool, Other, Heat and Work, like the DBT-suffixed fields below, are XmlIgnore. They start at
    ''' 0 and are lost on a save and load round trip.
    ''' </summary>
    Private _cool As Integer
    <XmlIgnore()> _
    Public Property Cool() As Integer
        Get
            Return _cool
        End Get
        Set(value As Integer)
            _cool = value
        End Set
    End Property

    Private _other As Integer
    <XmlIgnore()> _
    Public Property Other() As Integer
        Get
            Return _other
        End Get
        Set(value As Integer)
            _other = value
        End Set
    End Property

    Private _heat As Integer
    <XmlIgnore()> _
    Public Property Heat() As Integer
        Get
            Return _heat
        End Get
        Set(value As Integer)
            _heat = value
        End Set
    End Property

    Private _work As Integer
    <XmlIgnore()> _
   Public Property Work() As Integer
        Get
            Return _work
        End Get
        Set(value As Integer)
            _work = value
        End Set
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property MMDD() As Integer
        Get
            ' Packs the date into one sortable integer. For example, month 3, day 15 gives
            ' 3*100+15 = 315, and December 31 gives 1231.
            Return Month * 100 + Day
        End Get
    End Property

    Private _CoolDBT As Integer
    <XmlIgnore> _
    Public Property CoolDBT() As Integer
        Get
            Return _CoolDBT
        End Get
        Set(value As Integer)
            _CoolDBT = value
        End Set
    End Property

    Private _OtherDBT As Integer
    <XmlIgnore> _
    Public Property OtherDBT() As Integer
        Get
            Return _OtherDBT
        End Get
        Set(value As Integer)
            _OtherDBT = value
        End Set
    End Property

    Private _HeatDBT As Integer
    <XmlIgnore> _
    Public Property HeatDBT() As Integer
        Get
            Return _HeatDBT
        End Get
        Set(value As Integer)
            _HeatDBT = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer; all fields start at 0.
    ''' </summary>
    Sub New()
        Me.New(0, 0, 0, 0)
    End Sub
    Sub New(month As Integer, day As Integer, hour As Integer, value As Double)
        _month = month
        _day = day
        _hour = hour
        _value = value
    End Sub
    Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim other = TryCast(obj, RecordEntity)
        If other Is Nothing Then
            Throw New ArgumentException("obj")
        End If
        Return Me.CompareTo(other)
    End Function

    ''' <summary>
    ''' Returns a difference whose sign gives the order, not strictly -1, 0 or 1. For example,
    ''' (3,15,10) vs (3,15,7) gives 10-7 = 3, and (2,28,23) vs (3,1,0) gives 2-3 = -1 because the
    ''' months differ. Day and hour only count when the higher fields tie.
    ''' </summary>
    Public Function CompareTo(other As RecordEntity) As Integer Implements System.IComparable(Of RecordEntity).CompareTo
        If other Is Nothing Then
            Throw New ArgumentNullException("other")
        End If
        If Month = other.Month Then
            If Day = other.Day Then
                Return Hour - other.Hour
            End If
            Return Day - other.Day
        End If
        Return Month - other.Month
    End Function
End Class
End Namespace
