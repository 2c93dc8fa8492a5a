' Serializable models, each carrying eight ModelAbilityEntity figures covering Cool and Heat, New
' and Old, at 50Hz and 60Hz. The unserialized Frequency field picks which member of each 50Hz/60Hz
' pair the NewCool, NewHeat, OldCool and OldHeat properties return. IsNewModel and IsOldModel read
' the Heat figures at that frequency to give a 0 or 1 flag. ModelAbilityEntity holds its figures
' at three levels (normal, interlevel and lower), each as a capacity and a consumption.
Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace Entity
<XmlInclude(GetType(ModelEntity))> _
Public Class ModelCollection
    Inherits PSC.Framework.Collections.GenericCollection(Of ModelEntity)
End Class

<XmlInclude(GetType(ModelAbilityEntity))> _
Public Class ModelEntity
    ''' <summary>
    ''' Frequency is XmlIgnore, so every deserialized model starts at 50 and uses the 50Hz figures
    ''' until a caller sets Frequency.
    ''' </summary>
    Private _frequency As Integer = 50
    <XmlIgnore> _
    Public Property Frequency() As Integer
        Get
            Return _frequency
        End Get
        Set(value As Integer)
            _frequency = value
        End Set
    End Property

    ''' <summary>
    ''' NewName and OldName are attributes; nothing here requires either to be set or unique.
    ''' </summary>
    Private _newName As String
    <XmlAttribute()> _
    Public Property NewName() As String
        Get
            Return _newName
        End Get
        Set(value As String)
            _newName = value
        End Set
    End Property

    Private _oldName As String
    <XmlAttribute()> _
    Public Property OldName() As String
        Get
            Return _oldName
        End Get
        Set(value As String)
            _oldName = value
        End Set
    End Property

    ''' <summary>
    ''' With no XmlAttribute, each ability serializes as a child element named after the property.
    ''' If that element is absent from the XML, the field stays Nothing.
    ''' </summary>
    Private _newCool50Hz As ModelAbilityEntity
    Public Property NewCool50Hz() As ModelAbilityEntity
        Get
            Return _newCool50Hz
        End Get
        Set(value As ModelAbilityEntity)
            _newCool50Hz = value
        End Set
    End Property
    Private _newCool60Hz As ModelAbilityEntity
    Public Property NewCool60Hz() As ModelAbilityEntity
        Get
            Return _newCool60Hz
        End Get
        Set(value As ModelAbilityEntity)
            _newCool60Hz = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only and XmlIgnore, so only the four frequency-specific properties are stored.
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property NewCool() As ModelAbilityEntity
        Get
            ' Only exactly 50 selects the 50Hz figures; any other value, 60 or 0 alike, returns
            ' the 60Hz ones. NewHeat, OldCool and OldHeat use the same test.
            If _frequency = 50 Then
                Return _newCool50Hz
            End If
            Return _newCool60Hz
        End Get
    End Property

    Private _newHeat50Hz As ModelAbilityEntity
    Public Property NewHeat50Hz() As ModelAbilityEntity
        Get
            Return _newHeat50Hz
        End Get
        Set(value As ModelAbilityEntity)
            _newHeat50Hz = value
        End Set
    End Property
    Private _newHeat60Hz As ModelAbilityEntity
    Public Property NewHeat60Hz() As ModelAbilityEntity
        Get
            Return _newHeat60Hz
        End Get
        Set(value As ModelAbilityEntity)
            _newHeat60Hz = value
        End Set
    End Property
    <XmlIgnore()> _
    Public ReadOnly Property NewHeat() As ModelAbilityEntity
        Get
            If _frequency = 50 Then
                Return _newHeat50Hz
            End If
            Return _newHeat60Hz
        End Get
    End Property

    Private _oldCool50Hz As ModelAbilityEntity
    Public Property OldCool50Hz() As ModelAbilityEntity
        Get
            Return _oldCool50Hz
        End Get
        Set(value As ModelAbilityEntity)
            _oldCool50Hz = value
        End Set
    End Property
    Private _oldCool60Hz As ModelAbilityEntity
    Public Property OldCool60Hz() As ModelAbilityEntity
        Get
            Return _oldCool60Hz
        End Get
        Set(value As ModelAbilityEntity)
            _oldCool60Hz = value
        End Set
    End Property
    <XmlIgnore()> _
    Public ReadOnly Property OldCool() As ModelAbilityEntity
        Get
            If _frequency = 50 Then
                Return _oldCool50Hz
            End If
            Return _oldCool60Hz
        End Get
    End Property

    Private _oldHeat50Hz As ModelAbilityEntity
    Public Property OldHeat50Hz() As ModelAbilityEntity
        Get
            Return _oldHeat50Hz
        End Get
        Set(value As ModelAbilityEntity)
            _oldHeat50Hz = value
        End Set
    End Property
    Private _oldHeat60Hz As ModelAbilityEntity
    Public Property OldHeat60Hz() As ModelAbilityEntity
        Get
            Return _oldHeat60Hz
        End Get
        Set(value As ModelAbilityEntity)
            _oldHeat60Hz = value
        End Set
    End Property
    <XmlIgnore()> _
    Public ReadOnly Property OldHeat() As ModelAbilityEntity
        Get
            If _frequency = 50 Then
                Return _oldHeat50Hz
            End If
            Return _oldHeat60Hz
        End Get
    End Property

    ''' <summary>
    ''' As an Integer 1 or 0, the flag sums directly: for example, three models with non-zero
    ''' capacity add up to 3.
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property IsNewModel() As Integer
        Get
            ' Requires NewHeat at the current frequency to be set, otherwise this throws
            ' NullReferenceException. For example, with Frequency 60 and
            ' NewHeat60Hz.NormalCapacity 0 the result is 0, even if the 50Hz capacity is non-zero.
            ' Cool figures play no part.
            If NewHeat.NormalCapacity = 0 Then
                Return 0
            End If
            Return 1
        End Get
    End Property
    <XmlIgnore()> _
    Public ReadOnly Property IsOldModel() As Integer
        Get
            ' Same test applied to OldHeat, with the same precondition.
            If OldHeat.NormalCapacity = 0 Then
                Return 0
            End If
            Return 1
        End Get
    End Property
End Class

''' <summary>
''' Six Double figures: capacity and consumption at three levels. Each field starts at 0, so an
''' attribute missing from the XML reads as 0.
''' </summary>
Public Class ModelAbilityEntity
	
	Private _normalCapacity As Double = 0
    <XmlAttribute()> _
    <DefaultValue(0.0F)> _
    Public Property NormalCapacity() As Double
        Get
            Return _normalCapacity
        End Get
        Set(value As Double)
            _normalCapacity = value
        End Set
    End Property
	
	Private _normalConsumption As Double = 0
    <XmlAttribute()> _
    <DefaultValue(0.0F)> _
    Public Property NormalConsumption() As Double
        Get
            Return _normalConsumption
        End Get
        Set(value As Double)
            _normalConsumption = value
        End Set
    End Property
	
	Private _interlevelCapacity As Double = 0
    <XmlAttribute()> _
    <DefaultValue(0.0F)> _
    Public Property InterlevelCapacity() As Double
        Get
            Return _interlevelCapacity
        End Get
        Set(value As Double)
            _interlevelCapacity = value
        End Set
    End Property
	
	Private _interlevelConsumption As Double = 0
    <XmlAttribute()> _
    <DefaultValue(0.0F)> _
    Public Property InterlevelConsumption() As Double
        Get
            Return _interlevelConsumption
        End Get
        Set(value As Double)
            _interlevelConsumption = value
        End Set
    End Property
	
	Private _lowerCapacity As Double = 0
    <XmlAttribute()> _
    <DefaultValue(0.0F)> _
    Public Property LowerCapacity() As Double
        Get
            Return _lowerCapacity
        End Get
        Set(value As Double)
            _lowerCapacity = value
        End Set
    End Property
	
	Private _lowerConsumption As Double = 0
    <XmlAttribute()> _
    <DefaultValue(0.0F)> _
    Public Property LowerConsumption() As Double
        Get
            Return _lowerConsumption
        End Get
        Set(value As Double)
            _lowerConsumption = value
        End Set
    End Property
End Class
End Namespace
