Imports Midarel.SPC.Entity

Namespace Calculater
Partial Public Class HeatCondition
    ''' <summary>
    ''' Like OneRoom, each read returns a new HeatConditionTwoRoom over the current inputs, and
    ''' nothing is cached.
    ''' </summary>
    Public ReadOnly Property TwoRoom() As HeatConditionTwoRoom
        Get
            Return New HeatConditionTwoRoom(Temperature, Load, Performance)
        End Get
    End Property
End Class
''' <summary>
''' Two-room counterpart of HeatConditionOneRoom, driven by J27, J28, J30 and the two-room ratings.
''' Unlike the one-room class, the Tf points use their own ratings rather than reusing Tg or Ta.
''' </summary>
Public Class HeatConditionTwoRoom
    ''' <summary>
    ''' The inputs are kept as given, and every result is recomputed from them on each read.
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
    ''' B8 to B15 hold the two-room capacity ratings, in the same order as the one-room B16 to B23.
    ''' B24 to B27 are further two-room ratings, and only the Tf points read them.
    ''' </summary>
    Private ReadOnly Property B8() As Double
        Get
            Return _performance.TwoRoom.NormalCapacity
        End Get
    End Property
    Private ReadOnly Property B9() As Double
        Get
            Return _performance.TwoRoom.Normal2cCapacity
        End Get
    End Property
    Private ReadOnly Property B10() As Double
        Get
            Return _performance.TwoRoom.Normal2cCapabilityCapacity
        End Get
    End Property
    Private ReadOnly Property B11() As Double
        Get
            Return _performance.TwoRoom.LowerCapacity
        End Get
    End Property
    Private ReadOnly Property B12() As Double
        Get
            Return _performance.TwoRoom.InterlevelCapacity
        End Get
    End Property
    Private ReadOnly Property B13() As Double
        Get
            Return _performance.TwoRoom.Interlevel2cCapacity
        End Get
    End Property
    Private ReadOnly Property B14() As Double
        Get
            Return _performance.TwoRoom.Interlevel2cCapabilityCapacity
        End Get
    End Property
    Private ReadOnly Property B15() As Double
        Get
            Return _performance.TwoRoom.LowerInterlevelCapacity
        End Get
    End Property
    Private ReadOnly Property B24() As Double
        Get
            Return _performance.TwoRoom.CapabilityCapacity
        End Get
    End Property
    Private ReadOnly Property B25() As Double
        Get
            Return _performance.TwoRoom.DefrostedCapacity
        End Get
    End Property
    Private ReadOnly Property B26() As Double
        Get
            Return _performance.TwoRoom.LowerDefrostedCapacity
        End Get
    End Property
    Private ReadOnly Property B27() As Double
        Get
            Return _performance.TwoRoom.Defrosted7cCapacity
        End Get
    End Property
    ''' <summary>
    ''' D8 to D15 and D24 to D26 are the matching consumption ratings. Each Consumption below
    ''' interpolates between two of them on the same span as its capacity.
    ''' </summary>
    Private ReadOnly Property D8() As Double
        Get
            Return _performance.TwoRoom.NormalConsumption
        End Get
    End Property
    Private ReadOnly Property D10() As Double
        Get
            Return _performance.TwoRoom.Normal2cCapabilityConsumption
        End Get
    End Property
    Private ReadOnly Property D11() As Double
        Get
            Return _performance.TwoRoom.LowerConsumption
        End Get
    End Property
    Private ReadOnly Property D12() As Double
        Get
            Return _performance.TwoRoom.InterlevelConsumption
        End Get
    End Property
    Private ReadOnly Property D14() As Double
        Get
            Return _performance.TwoRoom.Interlevel2cCapabilityConsumption
        End Get
    End Property
    Private ReadOnly Property D15() As Double
        Get
            Return _performance.TwoRoom.LowerInterlevelConsumption
        End Get
    End Property
    Private ReadOnly Property D24() As Double
        Get
            Return _performance.TwoRoom.CapabilityConsumption
        End Get
    End Property
    Private ReadOnly Property D25() As Double
        Get
            Return _performance.TwoRoom.DefrostedConsumption
        End Get
    End Property
    Private ReadOnly Property D26() As Double
        Get
            Return _performance.TwoRoom.LowerDefrostedConsumption
        End Get
    End Property
    ''' <summary>
    ''' J27 and J28 end the two-room load line, with zero load at J27 and J30 at J28. J27 - J28
    ''' divides every solve and every Bl, and a zero there gives Infinity or NaN.
    ''' </summary>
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
#End Region
#Region "计算"
    Public ReadOnly Property DefTfCelsius() As Double
        Get
            ' Solves J30 × (J27 - t) / (J27 - J28) = B26 + (B24 - B26) × (t + 8.5) / 10.5, so J27
            ' must differ from J28. Example: J30 = 4, J27 = 16, J28 = 0, B26 = 2 and B24 = 3.05
            ' give t = (4 - 0.85 - 2) / 0.35 ≈ 3.29, where both sides are about 3.18.
            Return (J30 * J27 / (J27 - J28) - 8.5 * (B24 - B26) / 10.5 - B26) / ((B24 - B26) / 10.5 + J30 / (J27 - J28))
        End Get
    End Property
    ''' <summary>
    ''' With the example at DefTfCelsius, 4 × (16 - 3.29) / 16 × 1000 ≈ 3178. A solve at or above
    ''' J27 returns 0 instead of a negative load.
    ''' </summary>
    Public ReadOnly Property DefTfBl() As Double
        Get
            If DefTfCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - DefTfCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    Public ReadOnly Property DefTfCapacity() As Double
        Get
            ' Built on the same line as DefTfCelsius, so below J27 this equals DefTfBl.
            Return (B26 + (B24 - B26) * (DefTfCelsius + 8.5) / 10.5) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Interpolates from D26 at -8.5 to D24 at 2, the consumption pair for the same points as the
    ''' capacity. The result is not scaled by 1000.
    ''' </summary>
    Public ReadOnly Property DefTfConsumption() As Double
        Get
            Return D26 + (D24 - D26) / 10.5 * (DefTfCelsius - -8.5)
        End Get
    End Property
    ''' <summary>
    ''' Capacity is scaled by 1000 and consumption is not, so the example capacity of about 3178
    ''' over a consumption of 1 gives 3178. A zero consumption yields Infinity or NaN.
    ''' </summary>
    Public ReadOnly Property DefTfCop() As Double
        Get
            Return DefTfCapacity / DefTfConsumption
        End Get
    End Property
    Public ReadOnly Property DefTgCelsius() As Double
        Get
            ' Same solve against the line from B11 at -8.5 to B10 at 2.
            Return (J30 * J27 / (J27 - J28) - 8.5 * (B10 - B11) / 10.5 - B11) / ((B10 - B11) / 10.5 + J30 / (J27 - J28))
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when the solve lands at or above J27, while DefTgCapacity keeps following its line
    ''' there.
    ''' </summary>
    Public ReadOnly Property DefTgBl() As Double
        Get
            If DefTgCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - DefTgCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same line as DefTgCelsius, so below J27 this equals DefTgBl.
    ''' </summary>
    Public ReadOnly Property DefTgCapacity() As Double
        Get
            Return (B11 + (B10 - B11) * (DefTgCelsius + 8.5) / 10.5) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Consumption runs from D11 at -8.5 to D10 at 2.
    ''' </summary>
    Public ReadOnly Property DefTgConsumption() As Double
        Get
            Return D11 + (D10 - D11) / 10.5 * (DefTgCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property DefTgCop() As Double
        Get
            Return DefTgCapacity / DefTgConsumption
        End Get
    End Property
    Public ReadOnly Property DefTeCelsius() As Double
        Get
            ' Same solve against B15 and B14. Celsius, Bl, Capacity, Consumption and Cop all
            ' branch on this value.
            Return (J30 * J27 / (J27 - J28) - 8.5 * (B14 - B15) / 10.5 - B15) / ((B14 - B15) / 10.5 + J30 / (J27 - J28))
        End Get
    End Property
    ''' <summary>
    ''' The load at the Te point. It becomes Bl whenever DefTeCelsius is below 5.5.
    ''' </summary>
    Public ReadOnly Property DefTeBl() As Double
        Get
            If DefTeCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - DefTeCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same line as DefTeCelsius, so below J27 it equals DefTeBl. It becomes Capacity
    ''' whenever DefTeCelsius is below 5.5.
    ''' </summary>
    Public ReadOnly Property DefTeCapacity() As Double
        Get
            Return (B15 + (B14 - B15) * (DefTeCelsius + 8.5) / 10.5) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Consumption runs from D15 at -8.5 to D14 at 2.
    ''' </summary>
    Public ReadOnly Property DefTeConsumption() As Double
        Get
            Return D15 + (D14 - D15) / 10.5 * (DefTeCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property DefTeCop() As Double
        Get
            Return DefTeCapacity / DefTeConsumption
        End Get
    End Property
    Public ReadOnly Property DefTcCelsius() As Double
        Get
            ' Tc and Tb both sit at J27, so their Bl is always 0.
            Return J27
        End Get
    End Property
    Public ReadOnly Property DefTcBl() As Double
        Get
            If DefTcCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - DefTcCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Evaluates the B15 to B14 line at J27, extrapolating when J27 is above 2. J27 = 16 gives (16
    ''' + 8.5) / 10.5 ≈ 2.33 times the span, added to B15.
    ''' </summary>
    Public ReadOnly Property DefTcCapacity() As Double
        Get
            Return (B15 + (B14 - B15) * (DefTcCelsius + 8.5) / 10.5) * 1000
        End Get
    End Property
    Public ReadOnly Property DefTcConsumption() As Double
        Get
            Return D15 + (D14 - D15) / 10.5 * (DefTcCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property DefTcCop() As Double
        Get
            Return DefTcCapacity / DefTcConsumption
        End Get
    End Property
    Public ReadOnly Property NorTfCelsius() As Double
        Get
            ' Solved against the B26 to B25 line. The capacity and consumption below use B27 and
            ' D25 on the same 10.5 span.
            Return (J30 * J27 / (J27 - J28) - 8.5 * (B25 - B26) / 10.5 - B26) / ((B25 - B26) / 10.5 + J30 / (J27 - J28))
        End Get
    End Property
    ''' <summary>
    ''' Uses the same clamp at J27 as every Bl, so a solve at or above the start temperature gives
    ''' 0.
    ''' </summary>
    Public ReadOnly Property NorTfBl() As Double
        Get
            If NorTfCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - NorTfCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Ends at B27 while the solve used B25, so below J27 this equals NorTfBl only when B25 and B27
    ''' agree.
    ''' </summary>
    Public ReadOnly Property NorTfCapacity() As Double
        Get
            Return (B26 + (B27 - B26) / 10.5 * (NorTfCelsius - -8.5)) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Consumption pairs D26 with D25 on the 10.5 span, evaluated at NorTfCelsius.
    ''' </summary>
    Public ReadOnly Property NorTfConsumption() As Double
        Get
            Return D26 + (D25 - D26) / 10.5 * (NorTfCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property NorTfCop() As Double
        Get
            Return NorTfCapacity / NorTfConsumption
        End Get
    End Property
    Public ReadOnly Property NorTaCelsius() As Double
        Get
            ' Solved on the 15.5 span, with the upper point at 7.
            Return (J30 * J27 / (J27 - J28) - 8.5 * (B9 - B11) / 15.5 - B11) / ((B9 - B11) / 15.5 + J30 / (J27 - J28))
        End Get
    End Property
    Public ReadOnly Property NorTaBl() As Double
        Get
            If NorTaCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - NorTaCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' The solve used B9, while this line ends at B8. So below J27 it equals NorTaBl only when B8
    ''' and B9 agree.
    ''' </summary>
    Public ReadOnly Property NorTaCapacity() As Double
        Get
            Return (B11 + (B8 - B11) / 15.5 * (NorTaCelsius - -8.5)) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Consumption runs from D11 at -8.5 to D8 at 7 on the 15.5 span.
    ''' </summary>
    Public ReadOnly Property NorTaConsumption() As Double
        Get
            Return D11 + (D8 - D11) / 15.5 * (NorTaCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property NorTaCop() As Double
        Get
            Return NorTaCapacity / NorTaConsumption
        End Get
    End Property
    ''' <summary>
    ''' Solves against B15 at -8.5 and B13 at 7. This temperature feeds the selected properties when
    ''' DefTeCelsius is 5.5 or more.
    ''' </summary>
    Public ReadOnly Property NorTdCelsius() As Double
        Get
            Return (J30 * J27 / (J27 - J28) - 8.5 * (B13 - B15) / 15.5 - B15) / ((B13 - B15) / 15.5 + J30 / (J27 - J28))
        End Get
    End Property
    Public ReadOnly Property NorTdBl() As Double
        Get
            If NorTdCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - NorTdCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' Ends at B12 while the solve used B13, so below J27 it matches NorTdBl only when B12 and B13
    ''' agree.
    ''' </summary>
    Public ReadOnly Property NorTdCapacity() As Double
        Get
            Return (B15 + (B12 - B15) / 15.5 * (NorTdCelsius - -8.5)) * 1000
        End Get
    End Property
    Public ReadOnly Property NorTdConsumption() As Double
        Get
            Return D15 + (D12 - D15) / 15.5 * (NorTdCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property NorTdCop() As Double
        Get
            Return NorTdCapacity / NorTdConsumption
        End Get
    End Property
    ''' <summary>
    ''' NorTbCapacity and NorTbConsumption evaluate the Td lines at this temperature. They
    ''' extrapolate past 7 when J27 is above 7.
    ''' </summary>
    Public ReadOnly Property NorTbCelsius() As Double
        Get
            Return J27
        End Get
    End Property
    Public ReadOnly Property NorTbBl() As Double
        Get
            If NorTbCelsius >= J27 Then
                Return 0
            Else
                Return J30 * (J27 - NorTbCelsius) / (J27 - J28) * 1000
            End If
        End Get
    End Property
    Public ReadOnly Property NorTbCapacity() As Double
        Get
            Return (B15 + (B12 - B15) / 15.5 * (NorTbCelsius - -8.5)) * 1000
        End Get
    End Property
    Public ReadOnly Property NorTbConsumption() As Double
        Get
            Return D15 + (D12 - D15) / 15.5 * (NorTbCelsius - -8.5)
        End Get
    End Property
    Public ReadOnly Property NorTbCop() As Double
        Get
            Return NorTbCapacity / NorTbConsumption
        End Get
    End Property
    Public ReadOnly Property Celsius() As Double
        Get
            ' At 5.5 or above the Td point is chosen. All five selected properties share this
            ' test, so they stay on one point.
            If DefTeCelsius < 5.5 Then
                Return DefTeCelsius
            Else
                Return NorTdCelsius
            End If
        End Get
    End Property
    ''' <summary>
    ''' When Td is selected, Bl is computed at NorTdCelsius, which need not be near the DefTeCelsius
    ''' value that made the choice. Example: DefTeCelsius = 4 picks DefTeBl, while exactly 5.5 picks
    ''' NorTdBl.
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
    ''' Each selector re-solves DefTeCelsius and then its chosen chain. So the five selected
    ''' properties agree only while the inputs stay unchanged between reads.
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
