Imports Midarel.SPC.Entity


Namespace Calculater
Partial Public Class HeatCondition
    ''' <summary>
    ''' Each read builds a new HeatConditionOneRoom over the current Temperature, Load and
    ''' Performance. That object caches nothing, so every value below is recomputed from these
    ''' inputs whenever it is read.
    ''' </summary>
    Public ReadOnly Property OneRoom() As HeatConditionOneRoom
        Get
            Return New HeatConditionOneRoom(Temperature, Load, Performance)
        End Get
    End Property
End Class
''' <summary>
''' Balance points for the one-room setup, where the heating load line crosses each capacity line.
''' The solves use the unscaled ratings. HeatOperationOneRoom reads Tf, Ta, Td, Tb and the selected
''' point as K19 to K23 and Q19 to Q23.
''' </summary>
Public Class HeatConditionOneRoom
    ''' <summary>
    ''' The three inputs are kept as passed in and no property stores a result. Each getter,
    ''' including chained ones such as Cop, re-reads them and re-solves every temperature it depends
    ''' on.
    ''' </summary>
    Private _temperature As TemperatureEntity
    Private _load As Load
    Private _performance As HeatPerformance
    Public Sub New(ByVal temperature As TemperatureEntity, ByVal load As Load, ByVal performance As HeatPerformance)
        _temperature = temperature
        _load = load
        _performance = performance
    End Sub
#Region "寄存器"
    ''' <summary>
    ''' B16 to B23 return the one-room capacity ratings, and D16 to D23 the matching consumption
    ''' ratings. Each capacity line below joins a rating at -8.5 to one at 2 (the 10.5 span) or at 7
    ''' (the 15.5 span).
    ''' </summary>
    Private ReadOnly Property B16() As Double
        Get
            Return _performance.OneRoom.NormalCapacity
        End Get
    End Property
    Private ReadOnly Property B17() As Double
        Get
            Return _performance.OneRoom.Normal2cCapacity
        End Get
    End Property
    Private ReadOnly Property B18() As Double
        Get
            Return _performance.OneRoom.Normal2cCapabilityCapacity
        End Get
    End Property
    Private ReadOnly Property B19() As Double
        Get
            Return _performance.OneRoom.LowerCapacity
        End Get
    End Property
    Private ReadOnly Property B20() As Double
        Get
            Return _performance.OneRoom.InterlevelCapacity
        End Get
    End Property
    Private ReadOnly Property B21() As Double
        Get
            Return _performance.OneRoom.Interlevel2cCapacity
        End Get
    End Property
    Private ReadOnly Property B22() As Double
        Get
            Return _performance.OneRoom.Interlevel2cCapabilityCapacity
        End Get
    End Property
    Private ReadOnly Property B23() As Double
        Get
            Return _performance.OneRoom.LowerInterlevelCapacity
        End Get
    End Property
    Private ReadOnly Property D16() As Double
        Get
            Return _performance.OneRoom.NormalConsumption
        End Get
    End Property
    Private ReadOnly Property D17() As Double
        Get
            Return _performance.OneRoom.Normal2cConsumption
        End Get
    End Property
    Private ReadOnly Property D18() As Double
        Get
            Return _performance.OneRoom.Normal2cCapabilityConsumption
        End Get
    End Property
    Private ReadOnly Property D19() As Double
        Get
            Return _performance.OneRoom.LowerConsumption
        End Get
    End Property
    Private ReadOnly Property D20() As Double
        Get
            Return _performance.OneRoom.InterlevelConsumption
        End Get
    End Property
    Private ReadOnly Property D22() As Double
        Get
            Return _performance.OneRoom.Interlevel2cCapabilityConsumption
        End Get
    End Property
    Private ReadOnly Property D23() As Double
        Get
            Return _performance.OneRoom.LowerInterlevelConsumption
        End Get
    End Property
    Private ReadOnly Property J27() As Double
        Get
            Return _temperature.Start
        End Get
    End Property
    Private ReadOnly Property J28() As Double
        Get
            Return _temperature.Outside
        End Get
    End Property
    Private ReadOnly Property J30() As Double
        Get
            Return _load.HeatLoadTwoRoom
        End Get
    End Property
    ''' <summary>
    ''' K27 and K28 are the two ends of the one-room load line: the load is zero at K27 and reaches
    ''' K30 at K28. K27 - K28 divides every solve and every Bl, so it must not be zero; with Doubles
    ''' a zero divisor gives Infinity or NaN rather than an exception.
    ''' </summary>
    Private ReadOnly Property K27() As Double
        Get
            Return _temperature.Start
        End Get
    End Property
    Private ReadOnly Property K28() As Double
        Get
            Return _temperature.Outside
        End Get
    End Property
    Private ReadOnly Property K30() As Double
        Get
            Return _load.HeatLoadOneRoom
        End Get
    End Property
#End Region
#Region "计算"
    ''' <summary>
    ''' The Tf point reuses Tg for temperature, capacity and consumption.
    ''' </summary>
    Public ReadOnly Property DefTfCelsius() As Double
        Get
            Return DefTgCelsius
        End Get
    End Property
    ''' <summary>
    ''' Applies the same load formula as every Bl here to the reused Tg temperature, so it always
    ''' matches DefTgBl. At or above K27 the line would give a negative load, so it is held at 0.
    ''' </summary>
    Public ReadOnly Property DefTfBl() As Double
        Get
            If DefTfCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - DefTfCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    Public ReadOnly Property DefTfCapacity() As Double
        Get
            Return DefTgCapacity
        End Get
    End Property
    Public ReadOnly Property DefTfConsumption() As Double
        Get
            Return DefTgConsumption
        End Get
    End Property
    ''' <summary>
    ''' Capacity carries a factor of 1000 that consumption does not, so every Cop here is 1000 times
    ''' the raw capacity over the raw consumption. A zero consumption gives Infinity or NaN rather
    ''' than an exception.
    ''' </summary>
    Public ReadOnly Property DefTfCop() As Double
        Get
            Return DefTfCapacity / DefTfConsumption
        End Get
    End Property
    ''' <summary>
    ''' With s = (B18 - B19) / 10.5 and k = K30 / (K27 - K28), setting K30 × K27 / (K27 - K28) - k ×
    ''' t equal to B19 + s × (t + 8.5) and collecting t gives t = (K30 × K27 / (K27 - K28) - 8.5 × s
    ''' - B19) / (s + k). Every Celsius solve in this class has this shape.
    ''' </summary>
    Public ReadOnly Property DefTgCelsius() As Double
        Get
            ' Solves K30 × (K27 - t) / (K27 - K28) = B19 + (B18 - B19) × (t + 8.5) / 10.5 for t.
            ' The 10.5 span puts the upper point at 2. The denominator must not be zero.
            Return (K30 * K27 / (K27 - K28) - 8.5 * (B18 - B19) / 10.5 - B19) / ((B18 - B19) / 10.5 + K30 / (K27 - K28))
        End Get
    End Property
    ''' <summary>
    ''' The result is in the same scaled units as DefTgCapacity. A solve at or above K27 returns 0
    ''' here, while DefTgCapacity still follows its line.
    ''' </summary>
    Public ReadOnly Property DefTgBl() As Double
        Get
            If DefTgCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - DefTgCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    Public ReadOnly Property DefTgCapacity() As Double
        Get
            ' Built on the same line as DefTgCelsius, so below K27 this equals DefTgBl.
            Return (B19 + (B18 - B19) * (DefTgCelsius + 8.5) / 10.5) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Consumption is interpolated between D19 at -8.5 and D18 at 2, the same points as the
    ''' capacity line. Subtracting -8.5 adds 8.5, so t = -8.5 returns D19 and t = 2 returns D18. The
    ''' result is not multiplied by 1000.
    ''' </summary>
    Public ReadOnly Property DefTgConsumption() As Double
        Get
            Return D19 + (D18 - D19) / 10.5 * (DefTgCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property DefTgCop() As Double
        Get
            Return DefTgCapacity / DefTgConsumption
        End Get
    End Property
    ''' <summary>
    ''' Solves against the line from B23 at -8.5 to B22 at 2. Celsius, Bl, Capacity, Consumption and
    ''' Cop all compare this value with 5.5.
    ''' </summary>
    Public ReadOnly Property DefTeCelsius() As Double
        Get
            Return (K30 * K27 / (K27 - K28) - 8.5 * (B22 - B23) / 10.5 - B23) / ((B22 - B23) / 10.5 + K30 / (K27 - K28))
        End Get
    End Property
    Public ReadOnly Property DefTeBl() As Double
        Get
            If DefTeCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - DefTeCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same line as DefTeCelsius, so when the solve is below K27 this equals DefTeBl.
    ''' </summary>
    Public ReadOnly Property DefTeCapacity() As Double
        Get
            Return (B23 + (B22 - B23) * (DefTeCelsius + 8.5) / 10.5) * 1000
        End Get
    End Property
    Public ReadOnly Property DefTeConsumption() As Double
        Get
            Return D23 + (D22 - D23) / 10.5 * (DefTeCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property DefTeCop() As Double
        Get
            Return DefTeCapacity / DefTeConsumption
        End Get
    End Property
    Public ReadOnly Property DefTcCelsius() As Double
        Get
            ' Tc sits at the start temperature, so DefTcBl is always 0.
            Return K27
        End Get
    End Property
    Public ReadOnly Property DefTcBl() As Double
        Get
            If DefTcCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - DefTcCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Evaluates the B23 to B22 line at K27. When K27 is above 2, the line is extrapolated past its
    ''' upper rating: K27 = 17 gives (17 + 8.5) / 10.5 ≈ 2.43 times the span, added to B23.
    ''' </summary>
    Public ReadOnly Property DefTcCapacity() As Double
        Get
            Return (B23 + (B22 - B23) * (DefTcCelsius + 8.5) / 10.5) * 1000
        End Get
    End Property
    Public ReadOnly Property DefTcConsumption() As Double
        Get
            Return D23 + (D22 - D23) / 10.5 * (DefTcCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property DefTcCop() As Double
        Get
            Return DefTcCapacity / DefTcConsumption
        End Get
    End Property
    ''' <summary>
    ''' Tf reuses Ta, so NorTfCelsius always equals NorTaCelsius.
    ''' </summary>
    Public ReadOnly Property NorTfCelsius() As Double
        Get
            Return NorTaCelsius
        End Get
    End Property
    ''' <summary>
    ''' Always equals NorTaBl, since it applies the same formula to the same temperature.
    ''' </summary>
    Public ReadOnly Property NorTfBl() As Double
        Get
            If NorTfCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - NorTfCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    Public ReadOnly Property NorTfCapacity() As Double
        Get
            Return NorTaCapacity
        End Get
    End Property
    Public ReadOnly Property NorTfConsumption() As Double
        Get
            Return NorTaConsumption
        End Get
    End Property
    Public ReadOnly Property NorTfCop() As Double
        Get
            Return NorTfCapacity / NorTfConsumption
        End Get
    End Property
    Public ReadOnly Property NorTaCelsius() As Double
        Get
            ' Example: K30 = 3, K27 = 17, K28 = 2, B19 = 2 and B17 = 3.55 give slope 0.1 and t =
            ' (3.4 - 0.85 - 2) / (0.1 + 0.2) ≈ 1.83. Both sides then equal about 3.03.
            Return (K30 * K27 / (K27 - K28) - 8.5 * (B17 - B19) / 15.5 - B19) / ((B17 - B19) / 15.5 + K30 / (K27 - K28))
        End Get
    End Property
    ''' <summary>
    ''' With the example at NorTaCelsius, 3 × (17 - 1.83) / 15 × 1000 ≈ 3034. That is the load the
    ''' capacity line meets there, scaled by 1000.
    ''' </summary>
    Public ReadOnly Property NorTaBl() As Double
        Get
            If NorTaCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - NorTaCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' The solve in NorTaCelsius uses B17, while this line ends at B16. So below K27, NorTaCapacity
    ''' equals NorTaBl only when B16 and B17 are equal.
    ''' </summary>
    Public ReadOnly Property NorTaCapacity() As Double
        Get
            ' The 15.5 span runs from B19 at -8.5 to B16 at 7.
            Return (B19 + (B16 - B19) / 15.5 * (NorTaCelsius - -8.5)) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Consumption runs from D19 at -8.5 to D16 at 7 on the 15.5 span, the same end points as
    ''' NorTaCapacity.
    ''' </summary>
    Public ReadOnly Property NorTaConsumption() As Double
        Get
            Return D19 + (D16 - D19) / 15.5 * (NorTaCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property NorTaCop() As Double
        Get
            Return NorTaCapacity / NorTaConsumption
        End Get
    End Property
    ''' <summary>
    ''' Solves against the line from B23 at -8.5 to B21 at 7. This is the point the selected
    ''' properties use when DefTeCelsius is 5.5 or more.
    ''' </summary>
    Public ReadOnly Property NorTdCelsius() As Double
        Get
            Return (K30 * K27 / (K27 - K28) - 8.5 * (B21 - B23) / 15.5 - B23) / ((B21 - B23) / 15.5 + K30 / (K27 - K28))
        End Get
    End Property
    Public ReadOnly Property NorTdBl() As Double
        Get
            If NorTdCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - NorTdCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses B20 as the upper rating while the solve used B21, so below K27 this equals NorTdBl only
    ''' when B20 and B21 agree.
    ''' </summary>
    Public ReadOnly Property NorTdCapacity() As Double
        Get
            Return (B23 + (B20 - B23) / 15.5 * (NorTdCelsius - -8.5)) * 1000
        End Get
    End Property
    Public ReadOnly Property NorTdConsumption() As Double
        Get
            Return D23 + (D20 - D23) / 15.5 * (NorTdCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property NorTdCop() As Double
        Get
            Return NorTdCapacity / NorTdConsumption
        End Get
    End Property
    Public ReadOnly Property NorTbCelsius() As Double
        Get
            ' Tb sits at the start temperature, so NorTbBl is always 0, and its COP comes from the
            ' interlevel line at K27.
            Return K27
        End Get
    End Property
    Public ReadOnly Property NorTbBl() As Double
        Get
            If NorTbCelsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - NorTbCelsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Evaluates the same B23 to B20 line as NorTdCapacity, at K27. For K27 above 7 it extrapolates
    ''' beyond B20.
    ''' </summary>
    Public ReadOnly Property NorTbCapacity() As Double
        Get
            Return (B23 + (B20 - B23) / 15.5 * (NorTbCelsius - -8.5)) * 1000
        End Get
    End Property
    Public ReadOnly Property NorTbConsumption() As Double
        Get
            Return D23 + (D20 - D23) / 15.5 * (NorTbCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property NorTbCop() As Double
        Get
            Return NorTbCapacity / NorTbConsumption
        End Get
    End Property
    ''' <summary>
    ''' Example: DefTeCelsius = 3.2 selects the Te values, while DefTeCelsius = 6, or exactly 5.5,
    ''' selects Td. In the Td case the returned temperature is NorTdCelsius, which may differ from
    ''' the value that made the choice.
    ''' </summary>
    Public ReadOnly Property Celsius() As Double
        Get
            ' Below 5.5 the Te point on the 10.5 span is used. At 5.5 or above the Td point on the
            ' 15.5 span is used. All five selected properties test the same value, so they always
            ' describe one point.
            If DefTeCelsius < 5.5 Then
                Return DefTeCelsius
            Else
                Return NorTdCelsius
            End If
        End Get
    End Property
    ''' <summary>
    ''' When Td is selected, the load is computed at NorTdCelsius, not at the DefTeCelsius value
    ''' that made the choice.
    ''' </summary>
    Public ReadOnly Property Bl() As Double
        Get
            If DefTeCelsius < 5.5 Then
                Return DefTeBl
            Else
                Return NorTdBl
            End If
        End Get
    End Property
    Public ReadOnly Property Capacity() As Double
        Get
            If DefTeCelsius < 5.5 Then
                Return DefTeCapacity
            Else
                Return NorTdCapacity
            End If
        End Get
    End Property
    Public ReadOnly Property Consumption() As Double
        Get
            If DefTeCelsius < 5.5 Then
                Return DefTeConsumption
            Else
                Return NorTdConsumption
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each selector reads DefTeCelsius again and then its chosen chain, so reading all five
    ''' re-solves the temperatures several times. The inputs must stay unchanged between reads for
    ''' the five results to describe one point.
    ''' </summary>
    Public ReadOnly Property Cop() As Double
        Get
            If DefTeCelsius < 5.5 Then
                Return DefTeCop
            Else
                Return NorTdCop
            End If
        End Get
    End Property
#End Region
End Class
End Namespace
