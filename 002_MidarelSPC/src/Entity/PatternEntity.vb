Imports System.Xml.Serialization

Namespace Entity
''' <summary>
''' XmlInclude lets XmlSerializer recognise PatternEntity when it reaches it through this
''' collection. The class adds no members of its own, so it only gives the inherited generic
''' collection a named, non-generic type.
''' </summary>
<XmlInclude(GetType(PatternEntity))> _
Public Class PatternCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of PatternEntity)

End Class
''' <summary>
''' One operating pattern. Every scalar setting is saved as an XML attribute. Models is saved as a
''' child element, because an attribute cannot hold a list.
''' </summary>
Public Class PatternEntity
    Private _name As String
    Private _country As String
    Private _city As String
    Private _item As Integer
    ''' <summary>
    ''' The Cool fields (19 to 25) and the Heat fields (27 to 30) have the same shape: a start
    ''' temperature, an outside temperature and a From/To time range.
    ''' </summary>
    Private _coolTemperatureStart As Integer
    Private _coolTemperatureOutside As Integer
    ''' <summary>
    ''' DateTime attributes are written in XML dateTime text form.
    ''' </summary>
    Private _coolOperationFrom As DateTime
    Private _coolOperationTo As DateTime

    Private _heatTemperatureStart As Integer
    Private _heatTemperatureOutside As Integer
    Private _heatOperationFrom As DateTime
    Private _heatOperationTo As DateTime

    ''' <summary>
    ''' Hour is kept as text and is never parsed here, so whatever the XML holds passes through
    ''' unchanged.
    ''' </summary>
    Private _hour As String
    Private _work As Integer
    ''' <summary>
    ''' The constructor fills this field, and the Models property exposes it without copying, so
    ''' callers that change the returned list change this entity.
    ''' </summary>
    Private _models As List(Of String)
    ''' <summary>
    ''' Stays 50 unless it is set or the XML supplies a Frequency attribute.
    ''' </summary>
    Private _frequency As Integer = 50

    ''' <summary>
    ''' A string attribute that is Nothing is left out of the XML. After a round trip it comes back
    ''' as Nothing, not as an empty string.
    ''' </summary>
    <XmlAttribute()> _
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Country() As String
        Get
            Return _country
        End Get
        Set(value As String)
            _country = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property City() As String
        Get
            Return _city
        End Get
        Set(value As String)
            _city = value
        End Set
    End Property

    ''' <summary>
    ''' Integer attributes are always written, even when they are 0. If the attribute is missing on
    ''' read, the value stays 0.
    ''' </summary>
    <XmlAttribute()> _
    Public Property Item() As Integer
        Get
            Return _item
        End Get
        Set(value As Integer)
            _item = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property CoolTemperatureStart() As Integer
        Get
            Return _coolTemperatureStart
        End Get
        Set(value As Integer)
            _coolTemperatureStart = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property CoolTemperatureOutside() As Integer
        Get
            Return _coolTemperatureOutside
        End Get
        Set(value As Integer)
            _coolTemperatureOutside = value
        End Set
    End Property

    ''' <summary>
    ''' If CoolOperationFrom is never set, it keeps the DateTime default, which is the minimum
    ''' value, and it is written in that form.
    ''' </summary>
    <XmlAttribute()> _
    Public Property CoolOperationFrom() As DateTime
        Get
            Return _coolOperationFrom
        End Get
        Set(value As DateTime)
            _coolOperationFrom = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property CoolOperationTo() As DateTime
        Get
            Return _coolOperationTo
        End Get
        Set(value As DateTime)
            _coolOperationTo = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property HeatTemperatureStart() As Integer
        Get
            Return _heatTemperatureStart
        End Get
        Set(value As Integer)
            _heatTemperatureStart = value
        End Set
    End Property

    <XmlAttribute()> _
     Public Property HeatTemperatureOutside() As Integer
        Get
            Return _heatTemperatureOutside
        End Get
        Set(value As Integer)
            _heatTemperatureOutside = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property HeatOperationFrom() As DateTime
        Get
            Return _heatOperationFrom
        End Get
        Set(value As DateTime)
            _heatOperationFrom = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property HeatOperationTo() As DateTime
        Get
            Return _heatOperationTo
        End Get
        Set(value As DateTime)
            _heatOperationTo = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Hour() As String
        Get
            Return _hour
        End Get
        Set(value As String)
            _hour = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Work() As Integer
        Get
            Return _work
        End Get
        Set(value As Integer)
            _work = value
        End Set
    End Property

    ''' <summary>
    ''' Models has no XmlAttribute, so it is serialized as an element with one child per string
    ''' instead of as an attribute.
    ''' </summary>
    Public Property Models() As List(Of String)
        Get
            Return _models
        End Get
        Set(value As List(Of String))
            ' The setter does not check for Nothing. If Nothing is assigned here, Models becomes
            ' Nothing even though the constructor set up an empty list.
            _models = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other Integer attributes, a missing Frequency attribute on read leaves it at its
    ''' field default and not at 0.
    ''' </summary>
    <XmlAttribute()> _
    Public Property Frequency() As Integer
        Get
            Return _frequency
        End Get
        Set(value As Integer)
            _frequency = value
        End Set
    End Property

    ''' <summary>
    ''' Models starts as an empty list, never Nothing, for patterns built in code.
    ''' </summary>
    Sub New()
        _models = New List(Of String)
    End Sub
End Class

''' <summary>
''' ProjectEntity has no constructor, so Patterns is Nothing until it is assigned or deserialized.
''' </summary>
<XmlInclude(GetType(PatternCollection))> _
Public Class ProjectEntity
    ''' <summary>
    ''' No initializer is present, so code that reads Patterns must handle Nothing, for example on a
    ''' freshly constructed ProjectEntity.
    ''' </summary>
    Private _patterns As PatternCollection

    ''' <summary>
    ''' Patterns has no XmlAttribute, so it is written as a child element that holds one element per
    ''' PatternEntity. When it is Nothing, the element is omitted.
    ''' </summary>
    Public Property Patterns() As PatternCollection
        Get
            Return _patterns
        End Get
        Set(value As PatternCollection)
            _patterns = value
        End Set
    End Property
End Class
End Namespace
