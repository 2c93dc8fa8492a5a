' Holds display settings: a currency symbol, a decimal-digit count, the units for temperature,
' diameter, gravity, capacity and caloric values, and a start-of-day choice. All values are plain
' stored fields with no validation. Clone returns the inherited ShallowClone result.
Imports System.Globalization
Imports PSC.Framework

Namespace Entity
    Public Class ViewOptionEntity
        Inherits AbstractEntity

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Read from the current culture when each instance is built, so objects created under
        ''' different cultures start with different symbols. A later culture change does not update
        ''' an existing instance.
        ''' </summary>
        Private _currencyUnit As String = CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol
        Public Property CurrencyUnit() As String
            Get
                Return _currencyUnit
            End Get
            Set(ByVal value As String)
                _currencyUnit = value
            End Set
        End Property

        ''' <summary>
        ''' Starts at 1. Nothing here limits it, so 0 or negative values are stored as given.
        ''' </summary>
        Private _decimalDigit As Integer = 1
        Public Property DecimalDigit() As Integer
            Get
                Return _decimalDigit
            End Get
            Set(ByVal value As Integer)
                _decimalDigit = value
            End Set
        End Property

        ''' <summary>
        ''' This and the other enum fields below have no initializer, so each starts at its enum's
        ''' zero value, whichever member that is.
        ''' </summary>
        Private _temperatureUnit As TemperatureUnits
        Public Property TemperatureUnit() As TemperatureUnits
            Get
                Return _temperatureUnit
            End Get
            Set(ByVal value As TemperatureUnits)
                _temperatureUnit = value
            End Set
        End Property

        Private _diameterUnit As DiameterUnits
        Public Property DiameterUnit() As DiameterUnits
            Get
                Return _diameterUnit
            End Get
            Set(ByVal value As DiameterUnits)
                _diameterUnit = value
            End Set
        End Property

        Private _gravityUnit As GravityUnits
        Public Property GravityUnit() As GravityUnits
            Get
                Return _gravityUnit
            End Get
            Set(ByVal value As GravityUnits)
                _gravityUnit = value
            End Set
        End Property

        Private _capacityUnit As CapacityUnits
        Public Property CapacityUnit() As CapacityUnits
            Get
                Return _capacityUnit
            End Get
            Set(ByVal value As CapacityUnits)
                _capacityUnit = value
            End Set
        End Property

        Private _caloricUnit As CaloricUnits
        Public Property CaloricUnit() As CaloricUnits
            Get
                Return _caloricUnit
            End Get
            Set(ByVal value As CaloricUnits)
                _caloricUnit = value
            End Set
        End Property

        Private _startOfDay As StartOfDays
        Public Property StartOfDay() As StartOfDays
            Get
                Return _startOfDay
            End Get
            Set(ByVal value As StartOfDays)
                _startOfDay = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows hides the base Clone for calls made through a ViewOptionEntity reference, which
        ''' then get the typed result.
        ''' </summary>
        Public Shadows Function Clone() As ViewOptionEntity
            Return DirectCast(Me.ShallowClone(), ViewOptionEntity)
        End Function

    End Class 'ViewOptionEntity

End Namespace
