Imports System.ComponentModel
Imports PSC.Framework

Namespace Entity
    ''' <summary>
    ''' Switches for which indoor and outdoor items are output. Every switch starts true.
    ''' </summary>
    Public Class OutputOptionEntity
        Inherits AbstractEntity

        ''' <summary>
        ''' XmlSerializer needs this public parameterless constructor. In VB the field initializers
        ''' run right after MyBase.New returns, so every switch reads true before any property is
        ''' set, whether the object is built by code or by deserialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' With DefaultValue(True), XmlSerializer writes these switches only when they are false.
        ''' </summary>
        Private _indoorNameCheck As Boolean = True
        ''' <summary>
        ''' The True here must match the field initializer above. Suppose the initializer became
        ''' False while this attribute stayed: a true value would be left out of the XML, then on
        ''' reading the missing element leaves the field at False, so true would come back as false.
        ''' </summary>
        <DefaultValue(True)> _
        Public Property IndoorNameCheck() As Boolean
            Get
                Return _indoorNameCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorNameCheck = value
            End Set
        End Property

        Private _indoorTypeCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorTypeCheck() As Boolean
            Get
                Return _indoorTypeCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorTypeCheck = value
            End Set
        End Property

        Private _indoorModelCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorModelCheck() As Boolean
            Get
                Return _indoorModelCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorModelCheck = value
            End Set
        End Property

        Private _indoorPowerCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorPowerCheck() As Boolean
            Get
                Return _indoorPowerCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorPowerCheck = value
            End Set
        End Property

        Private _indoorFloorCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorFloorCheck() As Boolean
            Get
                Return _indoorFloorCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorFloorCheck = value
            End Set
        End Property

        Private _indoorTenantCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property IndoorTenantCheck() As Boolean
            Get
                Return _indoorTenantCheck
            End Get
            Set(ByVal value As Boolean)
                _indoorTenantCheck = value
            End Set
        End Property


        ''' <summary>
        ''' The outdoor name and type switches also carry DefaultValue(True), so they are left out
        ''' of the XML while true.
        ''' </summary>
        Private _outdoorNameCheck As Boolean = True
        ''' <summary>
        ''' Same rule as the indoor switches: if the attribute and the initializer disagree, a saved
        ''' true value does not survive a save and reload.
        ''' </summary>
        <DefaultValue(True)> _
        Public Property OutdoorNameCheck() As Boolean
            Get
                Return _outdoorNameCheck
            End Get
            Set(ByVal value As Boolean)
                _outdoorNameCheck = value
            End Set
        End Property

        Private _outdoorTypeCheck As Boolean = True
        <DefaultValue(True)> _
        Public Property OutdoorTypeCheck() As Boolean
            Get
                Return _outdoorTypeCheck
            End Get
            Set(ByVal value As Boolean)
                _outdoorTypeCheck = value
            End Set
        End Property

        ''' <summary>
        ''' The model, power and central outdoor switches have no DefaultValue, so they are always
        ''' written, even when true.
        ''' </summary>
        Private _outdoorModelCheck As Boolean = True
        ''' <summary>
        ''' These three switches are written whether true or false, so any value read back from XML
        ''' replaces the initializer. Their round trip does not depend on the default value.
        ''' </summary>
        Public Property OutdoorModelCheck() As Boolean
            Get
                Return _outdoorModelCheck
            End Get
            Set(ByVal value As Boolean)
                _outdoorModelCheck = value
            End Set
        End Property

        Private _outdoorPowerCheck As Boolean = True
        Public Property OutdoorPowerCheck() As Boolean
            Get
                Return _outdoorPowerCheck
            End Get
            Set(ByVal value As Boolean)
                _outdoorPowerCheck = value
            End Set
        End Property

        ''' <summary>
        ''' Only the outdoor side has a central switch; there is no matching indoor one.
        ''' </summary>
        Private _outdoorCentralCheck As Boolean = True
        Public Property OutdoorCentralCheck() As Boolean
            Get
                Return _outdoorCentralCheck
            End Get
            Set(ByVal value As Boolean)
                _outdoorCentralCheck = value
            End Set
        End Property


        ''' <summary>
        ''' Shadows the base Clone so callers get an OutputOptionEntity without casting.
        ''' </summary>
        Public Shadows Function Clone() As OutputOptionEntity
            ' DirectCast succeeds only when ShallowClone returns an OutputOptionEntity or a
            ' derived type; otherwise it throws InvalidCastException. Every field here is a
            ' Boolean value, so the clone's switches can be changed without touching the source
            ' object's switches.
            Return DirectCast(Me.ShallowClone(), OutputOptionEntity)
        End Function

    End Class 'OutputOptionEntity

End Namespace
