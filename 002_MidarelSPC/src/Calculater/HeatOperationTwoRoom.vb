' Computes two-room heat pump heating at one integer outdoor temperature. It follows the same
' chain as the one-room calculation: load, capacity lines, load ratios, operating-point COP,
' consumption band and energy. Temperatures from -8 to 5 inclusive use lines anchored at -8.5 with
' divisor 10.5, built from B10, B13, D10, D13 and the B24/D24 pair. Other temperatures use lines
' with divisor 15.5 ending at 7 degrees. MaximumCapacity and MaximumConsumption switch to the
' B26-based lines when B27 exceeds B8. Registers read the HeatCondition on every access, and
' nothing is cached.
Namespace Calculater
    Public Class HeatOperationTwoRoom

#Region " 数据成员 "

        ''' <summary>
        ''' Integer, so the band tests below compare it with whole-degree bounds: -9 and below, -8
        ''' to 5, and 6 and above.
        ''' </summary>
        Private _celsius As Integer
        Private _condition As HeatCondition
        ''' <summary>
        ''' Supplied by HeatOperation.HeatHour for the same temperature; it is 0 at or above the
        ''' start temperature.
        ''' </summary>
        Private _heatHour As Double


#End Region

#Region " Excel属性 "

#Region " 制热性能 "

        ''' <summary>
        ''' Capacity (B) and consumption (D) registers read Performance.TwoRoom. Each read builds a
        ''' new HeatPerformance through HeatCondition.Performance, so formulas that use many
        ''' registers construct many objects.
        ''' </summary>
        Private ReadOnly Property B8() As Double
            Get
                Return _condition.Performance.TwoRoom.NormalCapacity
            End Get
        End Property

        Private ReadOnly Property B10() As Double
            Get
                Return _condition.Performance.TwoRoom.Normal2cCapabilityCapacity
            End Get
        End Property

        Private ReadOnly Property B11() As Double
            Get
                Return _condition.Performance.TwoRoom.LowerCapacity
            End Get
        End Property

        Private ReadOnly Property B12() As Double
            Get
                Return _condition.Performance.TwoRoom.InterlevelCapacity
            End Get
        End Property

        Private ReadOnly Property B13() As Double
            Get
                Return _condition.Performance.TwoRoom.Interlevel2cCapacity
            End Get
        End Property

        Private ReadOnly Property B15() As Double
            Get
                Return _condition.Performance.TwoRoom.LowerInterlevelCapacity
            End Get
        End Property

        Private ReadOnly Property B24() As Double
            Get
                Return _condition.Performance.TwoRoom.CapabilityCapacity
            End Get
        End Property

        Private ReadOnly Property B25() As Double
            Get
                Return _condition.Performance.TwoRoom.DefrostedCapacity
            End Get
        End Property

        Private ReadOnly Property B26() As Double
            Get
                Return _condition.Performance.TwoRoom.LowerDefrostedCapacity
            End Get
        End Property

        ''' <summary>
        ''' B27 is compared with B8 only to choose between the B26-based lines and the normal lines
        ''' in MaximumCapacity and MaximumConsumption.
        ''' </summary>
        Private ReadOnly Property B27() As Double
            Get
                Return _condition.Performance.TwoRoom.Defrosted7cCapacity
            End Get
        End Property

        Private ReadOnly Property D8() As Double
            Get
                Return _condition.Performance.TwoRoom.NormalConsumption
            End Get
        End Property

        Private ReadOnly Property D10() As Double
            Get
                Return _condition.Performance.TwoRoom.Normal2cCapabilityConsumption
            End Get
        End Property

        Private ReadOnly Property D11() As Double
            Get
                Return _condition.Performance.TwoRoom.LowerConsumption
            End Get
        End Property

        Private ReadOnly Property D12() As Double
            Get
                Return _condition.Performance.TwoRoom.InterlevelConsumption
            End Get
        End Property

        Private ReadOnly Property D13() As Double
            Get
                Return _condition.Performance.TwoRoom.Interlevel2cConsumption
            End Get
        End Property

        Private ReadOnly Property D15() As Double
            Get
                Return _condition.Performance.TwoRoom.LowerInterlevelConsumption
            End Get
        End Property

        Private ReadOnly Property D24() As Double
            Get
                Return _condition.Performance.TwoRoom.CapabilityConsumption
            End Get
        End Property

        Private ReadOnly Property D25() As Double
            Get
                Return _condition.Performance.TwoRoom.DefrostedConsumption
            End Get
        End Property

        Private ReadOnly Property D26() As Double
            Get
                Return _condition.Performance.TwoRoom.LowerDefrostedConsumption
            End Get
        End Property

#End Region

        ''' <summary>
        ''' K6–K9 with Q6–Q9 are the breakpoints and COPs used from -8 to 5 degrees. K10–K14 with
        ''' Q10–Q14 serve the colder and warmer ranges in OperationPointCop.
        ''' </summary>
        Private ReadOnly Property K6() As Double
            Get
                Return _condition.TwoRoom.DefTfCelsius
            End Get
        End Property

        Private ReadOnly Property K7() As Double
            Get
                Return _condition.TwoRoom.DefTgCelsius
            End Get
        End Property

        Private ReadOnly Property K8() As Double
            Get
                Return _condition.TwoRoom.DefTeCelsius
            End Get
        End Property

        Private ReadOnly Property K9() As Double
            Get
                Return _condition.TwoRoom.DefTcCelsius
            End Get
        End Property

        Private ReadOnly Property K10() As Double
            Get
                Return _condition.TwoRoom.NorTfCelsius
            End Get
        End Property

        Private ReadOnly Property K11() As Double
            Get
                Return _condition.TwoRoom.NorTaCelsius
            End Get
        End Property

        Private ReadOnly Property K12() As Double
            Get
                Return _condition.TwoRoom.NorTdCelsius
            End Get
        End Property

        Private ReadOnly Property K13() As Double
            Get
                Return _condition.TwoRoom.NorTbCelsius
            End Get
        End Property

        Private ReadOnly Property K14() As Double
            Get
                Return _condition.TwoRoom.Celsius
            End Get
        End Property

        Private ReadOnly Property Q6() As Double
            Get
                Return _condition.TwoRoom.DefTfCop
            End Get
        End Property

        Private ReadOnly Property Q7() As Double
            Get
                Return _condition.TwoRoom.DefTgCop
            End Get
        End Property

        Private ReadOnly Property Q8() As Double
            Get
                Return _condition.TwoRoom.DefTeCop
            End Get
        End Property

        Private ReadOnly Property Q9() As Double
            Get
                Return _condition.TwoRoom.DefTcCop
            End Get
        End Property

        Private ReadOnly Property Q10() As Double
            Get
                Return _condition.TwoRoom.NorTfCop
            End Get
        End Property

        Private ReadOnly Property Q11() As Double
            Get
                Return _condition.TwoRoom.NorTaCop
            End Get
        End Property

        Private ReadOnly Property Q12() As Double
            Get
                Return _condition.TwoRoom.NorTdCop
            End Get
        End Property

        Private ReadOnly Property Q13() As Double
            Get
                Return _condition.TwoRoom.NorTbCop
            End Get
        End Property

        Private ReadOnly Property Q14() As Double
            Get
                Return _condition.TwoRoom.Cop
            End Get
        End Property

        ''' <summary>
        ''' J27 and J28 bound the load line. J30 is the two-room design load from
        ''' HeatCondition.Load, which is built from the cooling ability, the standards and the
        ''' coefficient.
        ''' </summary>
        Private ReadOnly Property J27() As Double
            Get
                Return _condition.Temperature.Start
            End Get
        End Property

        Private ReadOnly Property J28() As Double
            Get
                Return _condition.Temperature.Outside
            End Get
        End Property

        Private ReadOnly Property J30() As Double
            Get
                Return _condition.Load.HeatLoadTwoRoom
            End Get
        End Property

#End Region

#Region " 公式属性 "

        Public ReadOnly Property Bl() As Double
            Get
                ' Same line as the one-room load: 0 at J27 and J30 × 1000 at J28. r is computed
                ' first but discarded at or above J27. With J30 = 3, J27 = 17, J28 = -2 and -5
                ' degrees, it is 3 × 22 / 19 × 1000 ≈ 3473.7.
                Dim r As Double = J30 * (J27 - _celsius) / (J27 - J28) * 1000
                If _celsius >= J27 Then
                    Return 0
                End If
                Return r
            End Get
        End Property

        ''' <summary>
        ''' From -8 to 5 the line runs from B15 at -8.5 degrees to B13 / 1.12 at 2 degrees. With B15
        ''' = 1.5 and B13 = 2.24, 0 degrees gives (1.5 + 0.5 / 10.5 × 8.5) × 1000 ≈ 1904.8. At other
        ''' temperatures it runs from B15 to B12 at 7 degrees.
        ''' </summary>
        Public ReadOnly Property InterlevelCapacity() As Double
            Get
                If _celsius >= -8 And _celsius <= 5 Then
                    ' 1.12F is a Single literal widened to Double, so the divisor differs from
                    ' 1.12 in its last digits. 0.55F in Plf and 1.06F in InterlevelConsumption
                    ' behave the same way, so changing these literal types would shift results
                    ' slightly.
                    Return (B15 + (B13 / 1.12F - B15) / 10.5 * (_celsius - -8.5)) * 1000
                Else
                    Return (B15 + (B12 - B15) / 15.5 * (_celsius - -8.5)) * 1000
                End If
            End Get
        End Property

        ''' <summary>
        ''' From -8 to 5 the line joins B11 at -8.5 degrees to B10 at 2 degrees; elsewhere it joins
        ''' B11 to B8 at 7 degrees, always times 1000.
        ''' </summary>
        Public ReadOnly Property NormalCapacity() As Double
            Get
                If _celsius >= -8 And _celsius <= 5 Then
                    Return (B11 + (B10 - B11) / 10.5 * (_celsius - -8.5)) * 1000
                Else
                    Return (B11 + (B8 - B11) / 15.5 * (_celsius - -8.5)) * 1000
                End If
            End Get
        End Property

        ''' <summary>
        ''' When B27 is not above B8, both branches repeat NormalCapacity's formulas, so the two
        ''' capacities match and HighConsumption stays 0. Otherwise the line starts at B26 and heads
        ''' toward B24 inside the band and toward B25 outside it, both with divisor 10.5.
        ''' </summary>
        Public ReadOnly Property MaximumCapacity() As Double
            Get
                If _celsius >= -8 And _celsius <= 5 Then
                    If B27 > B8 Then
                        Return (B26 + (B24 - B26) / 10.5 * (_celsius - -8.5)) * 1000
                    Else
                        Return (B11 + (B10 - B11) / 10.5 * (_celsius - -8.5)) * 1000
                    End If
                Else
                    If B27 > B8 Then
                        Return (B26 + (B25 - B26) / 10.5 * (_celsius - -8.5)) * 1000
                    Else
                        Return (B11 + (B8 - B11) / 15.5 * (_celsius - -8.5)) * 1000
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Load fractions capped at 1, as in the one-room class. Their values decide which
        ''' consumption band contributes.
        ''' </summary>
        Public ReadOnly Property XInterlevel() As Double
            Get
                If Bl < InterlevelCapacity Then
                    Return Bl / InterlevelCapacity
                Else
                    Return 1
                End If
            End Get
        End Property

        Public ReadOnly Property XNormal() As Double
            Get
                If Bl < NormalCapacity Then
                    Return Bl / NormalCapacity
                Else
                    Return 1
                End If
            End Get
        End Property

        Public ReadOnly Property XMaximum() As Double
            Get
                If Bl < MaximumCapacity Then
                    Return Bl / MaximumCapacity
                Else
                    Return 1
                End If
            End Get
        End Property

        Public ReadOnly Property Plf() As Double
            Get
                ' Part-load factor active only when B12 exceeds 0.55F × B8 and the load is below
                ' interlevel capacity. XInterlevel = 0.4 gives 1 - 0.25 × 0.6 = 0.85.
                If B12 > B8 * 0.55F Then
                    If XInterlevel < 1 Then
                        Return 1 - 0.25 * (1 - XInterlevel)
                    Else
                        Return 1
                    End If
                Else
                    Return 1
                End If
            End Get
        End Property

        Public ReadOnly Property HeaterCapacity() As Double
            Get
                ' Load beyond MaximumCapacity is covered outside the heat pump; HeaterPower
                ' converts it to energy.
                If Bl > MaximumCapacity Then
                    Return Bl - MaximumCapacity
                Else
                    Return 0
                End If
            End Get
        End Property

        ' 功耗
        Public ReadOnly Property InterlevelConsumption() As Double
            Get
                ' Unscaled consumption line: inside the band it runs from D15 at -8.5 degrees to
                ' D13 / 1.06 at 2 degrees; outside it runs from D15 to D12 at 7 degrees. The
                ' capacities carry the ×1000 factor and the consumptions do not.
                If _celsius >= -8 And _celsius <= 5 Then
                    Return D15 + (D13 / 1.06F - D15) / 10.5 * (_celsius - -8.5)
                Else
                    Return D15 + (D12 - D15) / 15.5 * (_celsius - -8.5)
                End If
            End Get
        End Property

        Public ReadOnly Property NormalConsumption() As Double
            Get
                ' Inside the band it interpolates from D11 to D10. Outside it uses only D8: D8 at
                ' 7 degrees and D8 × (1 + 0.1283871…) at 17.
                If _celsius >= -8 And _celsius <= 5 Then
                    Return D11 + (D10 - D11) / 10.5 * (_celsius - -8.5)
                Else
                    Return 0.012838710099458694 * D8 * (_celsius - 7) + D8
                End If
            End Get
        End Property

        Public ReadOnly Property MaximumConsumption() As Double
            Get
                ' Follows MaximumCapacity's B27 > B8 choice. When that test fails it equals
                ' NormalConsumption in both ranges, keeping MaximumCop equal to NormalCop.
                If _celsius >= -8 And _celsius <= 5 Then
                    If B27 > B8 Then
                        Return D26 + (D24 - D26) / 10.5 * (_celsius - -8.5)
                    Else
                        Return D11 + (D10 - D11) / 10.5 * (_celsius - -8.5)
                    End If
                Else
                    If B27 > B8 Then
                        Return D26 + (D25 - D26) / 10.5 * (_celsius - -8.5)
                    Else
                        Return 0.012838710099458694 * D8 * (_celsius - 7) + D8
                    End If
                End If
            End Get
        End Property

        ' COP
        Public ReadOnly Property InterlevelCop() As Double
            Get
                ' Ratios of ×1000 capacities to unscaled consumptions. MaximumCop is the fallback
                ' used by OperationPointCop.
                Return InterlevelCapacity / InterlevelConsumption
            End Get
        End Property

        Public ReadOnly Property NormalCop() As Double
            Get
                Return NormalCapacity / NormalConsumption
            End Get
        End Property

        Public ReadOnly Property MaximumCop() As Double
            Get
                Return MaximumCapacity / MaximumConsumption
            End Get
        End Property


        ''' <summary>
        ''' The COP is chosen by range. At -9 and below it uses the K10–K14 segments as the one-room
        ''' class does, falling back to MaximumCop. From -8 to 5 it uses the K6–K9 segments, testing
        ''' K8 first and again falling back to MaximumCop. From 6 up it follows the K11–K12 segment
        ''' below K12, extrapolating if below K11, and the K12–K13 segment at or above K12, with no
        ''' fallback.
        ''' </summary>
        Public ReadOnly Property OperationPointCop() As Double
            Get
                If _celsius <= -9 Then
                    If _celsius >= K14 Then
                        Return Q14 + (Q13 - Q14) * (_celsius - K14) / (K13 - K14)
                    ElseIf _celsius >= K11 And _celsius < K12 Then
                        Return Q11 + (Q12 - Q11) * (_celsius - K11) / (K12 - K11)
                    ElseIf _celsius >= K10 And _celsius < K11 Then
                        Return Q10 + (Q11 - Q10) * (_celsius - K10) / (K11 - K10)
                    Else
                        Return MaximumCop
                    End If
                ElseIf _celsius >= -8 And _celsius <= 5 Then
                    If _celsius >= K8 Then
                        Return Q8 + (Q9 - Q8) * (_celsius - K8) / (K9 - K8)
                    ElseIf _celsius >= K7 And _celsius < K8 Then
                        Return Q7 + (Q8 - Q7) * (_celsius - K7) / (K8 - K7)
                    ElseIf _celsius >= K6 And _celsius < K7 Then
                        Return Q6 + (Q7 - Q6) * (_celsius - K6) / (K7 - K6)
                    Else
                        Return MaximumCop
                    End If
                ElseIf _celsius >= 6 Then
                    If _celsius >= K12 Then
                        Return Q12 + (Q13 - Q12) / (K13 - K12) * (_celsius - K12)
                    Else
                        Return Q11 + (Q12 - Q11) / (K12 - K11) * (_celsius - K11)
                    End If
                End If
                Return 0
            End Get
        End Property


        ' 消耗功率
        Public ReadOnly Property LowConsumption() As Double
            Get
                ' GeneratingConsumption sums four bands, each contributing only under its X test.
                ' Low applies while the load is below interlevel capacity and divides by Plf to
                ' add the part-load penalty.
                If XInterlevel > 0 And XInterlevel < 1 Then
                    Return Bl / OperationPointCop / Plf
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property MiddleConsumption() As Double
            Get
                ' Middle and High use the operating-point COP directly, without Plf. High can be
                ' non-zero only when MaximumCapacity exceeds NormalCapacity, which needs B27 > B8.
                If XInterlevel = 1 And XNormal < 1 Then
                    Return Bl / OperationPointCop
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property HighConsumption() As Double
            Get
                If XNormal = 1 And XMaximum < 1 Then
                    Return Bl / OperationPointCop
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property BalanceConsumption() As Double
            Get
                ' At or above maximum capacity the pump draws MaximumConsumption, and the
                ' remainder of the load goes to HeaterCapacity.
                If XMaximum = 1 Then
                    Return MaximumConsumption
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property GeneratingConsumption() As Double
            Get
                Return LowConsumption + MiddleConsumption + HighConsumption + BalanceConsumption
            End Get
        End Property


        Public ReadOnly Property HeatPower() As Double
            Get
                ' Hourly rate times the hour count, divided by 1000. When HeatHour is 0, as at or
                ' above the start temperature, HeatPower, HeatLoad and HeaterPower are all 0.
                Return GeneratingConsumption * _heatHour / 1000
            End Get
        End Property

        Public ReadOnly Property HeatLoad() As Double
            Get
                Return _heatHour * Bl / 1000
            End Get
        End Property

        Public ReadOnly Property HeaterPower() As Double
            Get
                Return HeaterCapacity * _heatHour / 1000
            End Get
        End Property


#End Region

#Region " 构造函数 "
        ''' <summary>
        ''' The arguments are stored as given and every formula reads them on demand, so changing
        ''' the condition object later changes the results.
        ''' </summary>
        Public Sub New(ByVal celsius As Integer, ByVal condition As HeatCondition, ByVal heatHour As Double)
            _celsius = celsius
            _condition = condition
            _heatHour = heatHour
        End Sub

#End Region

    End Class
End Namespace
