' Serializable set of constant tables: coefficients, Cool and Heat temperature entries, standards
' and emissions. ConstantEntity holds one collection of each. Every item type is a plain holder
' whose members are all XML attributes, so each item is written as a single element with
' attributes and no children. A newly constructed ConstantEntity has all five collections empty
' rather than Nothing.
Imports System.Xml.Serialization

Namespace Entity
Public Class ConstantEntity

    Private _coefficients As CoefficientCollection
    ''' <summary>
    ''' Written as a Coefficients element with one Coefficient child per entry. The order of the two
    ''' attributes on a property does not affect the output.
    ''' </summary>
    <XmlArrayItem(GetType(CoefficientEntity), ElementName:="Coefficient")> _
    <XmlArray("Coefficients")> _
    Public Property Coefficients() As CoefficientCollection
        Get
            Return _coefficients
        End Get
        Set(value As CoefficientCollection)
            _coefficients = value
        End Set
    End Property

    Private _cools As TemperatureCollection
    ''' <summary>
    ''' Cools and Heats share both the collection type and the Temperature item name. Only the outer
    ''' Cools or Heats element decides which list an entry is read into.
    ''' </summary>
    <XmlArray("Cools")> _
    <XmlArrayItem(GetType(TemperatureEntity), ElementName:="Temperature")> _
    Public Property Cools() As TemperatureCollection
        Get
            Return _cools
        End Get
        Set(value As TemperatureCollection)
            _cools = value
        End Set
    End Property

    Private _heats As TemperatureCollection
    <XmlArrayItem(GetType(TemperatureEntity), ElementName:="Temperature")> _
     <XmlArray("Heats")> _
    Public Property Heats() As TemperatureCollection
        Get
            Return _heats
        End Get
        Set(value As TemperatureCollection)
            _heats = value
        End Set
    End Property

    Private _standards As StandardCollection
    <XmlArray("Standards")> _
    <XmlArrayItem(GetType(StandardEntity), ElementName:="Standard")> _
    Public Property Standards() As StandardCollection
        Get
            Return _standards
        End Get
        Set(value As StandardCollection)
            _standards = value
        End Set
    End Property

    Private _emissions As EmissionCollection
    <XmlArray("Emissions")> _
    <XmlArrayItem(GetType(EmissionEntity), ElementName:="Emission")> _
    Public Property Emissions() As EmissionCollection
        Get
            Return _emissions
        End Get
        Set(value As EmissionCollection)
            _emissions = value
        End Set
    End Property

    ''' <summary>
    ''' Creates every collection up front, so callers can add items without a null check.
    ''' </summary>
    Sub New()
        _cools = New TemperatureCollection
        _heats = New TemperatureCollection
        _coefficients = New CoefficientCollection
        _emissions = New EmissionCollection
        _standards = New StandardCollection
    End Sub
End Class

''' <summary>
''' Typed collection of TemperatureEntity, used for both Cools and Heats.
''' </summary>
Public Class TemperatureCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of TemperatureEntity)

End Class

''' <summary>
''' No constructor is declared, so Start and Outside default to 0 and Enabled to False.
''' </summary>
Public Class TemperatureEntity
    Private _start As Integer
    Private _outside As Integer
    Private _enabled As Boolean

    <XmlAttribute()> _
    Public Property Start() As Integer
        Get
            Return _start
        End Get
        Set(value As Integer)
            _start = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Outside() As Integer
        Get
            Return _outside
        End Get
        Set(value As Integer)
            _outside = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(value As Boolean)
            _enabled = value
        End Set
    End Property
End Class

Public Class CoefficientCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of CoefficientEntity)

End Class

''' <summary>
''' An entry with integer No, text Name and Double Ratio. Nothing in the class keeps No unique
''' within its collection.
''' </summary>
Public Class CoefficientEntity
    Private _no As Integer
    Private _name As String
    Private _ratio As Double

    <XmlAttribute()> _
    Public Property No() As Integer
        Get
            Return _no
        End Get
        Set(value As Integer)
            _no = value
        End Set
    End Property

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
    Public Property Ratio() As Double
        Get
            Return _ratio
        End Get
        Set(value As Double)
            _ratio = value
        End Set
    End Property
End Class

Public Class EmissionCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of EmissionEntity)

End Class

''' <summary>
''' An emission entry is distinguished only by its attributes, so two entries with the same Name and
''' Year can coexist in the collection.
''' </summary>
Public Class EmissionEntity
    Private _name As String
    Private _year As Integer
    Private _co2 As Double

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
    Public Property Year() As Integer
        Get
            Return _year
        End Get
        Set(value As Integer)
            _year = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property CO2() As Double
        Get
            Return _co2
        End Get
        Set(value As Double)
            _co2 = value
        End Set
    End Property
End Class

Public Class StandardCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of StandardEntity)

End Class

''' <summary>
''' Count and kW are written as attributes named exactly after the properties, including the
''' lowercase k in kW.
''' </summary>
Public Class StandardEntity
    Private _count As Integer
    Private _kw As Double

    <XmlAttribute()> _
    Public Property Count() As Integer
        Get
            Return _count
        End Get
        Set(value As Integer)
            _count = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property kW() As Double
        Get
            Return _kw
        End Get
        Set(value As Double)
            _kw = value
        End Set
    End Property
End Class
End Namespace
