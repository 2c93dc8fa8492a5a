' Computes one-room heat pump heating at a single integer outdoor temperature. Private registers
' read capacities, consumptions, COP breakpoints, temperatures and the design load from the
' HeatCondition. The calculation properties turn these into a building load, capacity lines, load
' ratios and an operating-point COP. They then pick a consumption band and scale it by the
' supplied hour count. Every property recomputes its whole chain on each read, including new Load
' and Performance objects, so the three constructor values are the only state.
Imports Midarel.SPC.Entity

Namespace Calculater
Partial Public Class HeatOperation
    ''' <summary>
    ''' Hands the counted HeatHour to the one-room calculation so it need not query the table
    ''' itself.
    ''' </summary>
    Public ReadOnly Property OneRoom() As HeatOperationOneRoom
        Get
            Return New HeatOperationOneRoom(_celsius, _condition, HeatHour)
        End Get
    End Property
End Class
Public Class HeatOperationOneRoom
    Private _celsius As Integer
    Private _condition As HeatCondition
    Private _heatHour As Double
    ''' <summary>
    ''' heatHour comes from HeatOperation.HeatHour, so it is 0 whenever celsius is at or above the
    ''' start temperature, and all three energy results then vanish.
    ''' </summary>
    Public Sub New(ByVal celsius As Integer, ByVal condition As HeatCondition, ByVal heatHour As Double)
        _celsius = celsius
        _condition = condition
        _heatHour = heatHour
    End Sub
#Region "寄存器"
    ''' <summary>
    ''' Registers are plain pass-throughs. B values are capacities and D values are consumptions
    ''' from Performance.OneRoom. K values are breakpoint temperatures and Q values the matching
    ''' COPs from _condition.OneRoom. K27 and K28 are the start and outside temperatures, and K30 is
    ''' the one-room design load.
    ''' </summary>
    Private ReadOnly Property B16() As Double
        Get
            Return _condition.Performance.OneRoom.NormalCapacity
        End Get
    End Property
    Private ReadOnly Property B19() As Double
        Get
            Return _condition.Performance.OneRoom.LowerCapacity
        End Get
    End Property
    Private ReadOnly Property B20() As Double
        Get
            Return _condition.Performance.OneRoom.InterlevelCapacity
        End Get
    End Property
    Private ReadOnly Property B23() As Double
        Get
            Return _condition.Performance.OneRoom.LowerInterlevelCapacity
        End Get
    End Property
    Private ReadOnly Property D16() As Double
        Get
            Return _condition.Performance.OneRoom.NormalConsumption
        End Get
    End Property
    Private ReadOnly Property D20() As Double
        Get
            Return _condition.Performance.OneRoom.InterlevelConsumption
        End Get
    End Property
    Private ReadOnly Property D23() As Double
        Get
            Return _condition.Performance.OneRoom.LowerInterlevelConsumption
        End Get
    End Property
    Private ReadOnly Property K19() As Double
        Get
            Return _condition.OneRoom.NorTfCelsius
        End Get
    End Property
    Private ReadOnly Property K20() As Double
        Get
            Return _condition.OneRoom.NorTaCelsius
        End Get
    End Property
    Private ReadOnly Property K21() As Double
        Get
            Return _condition.OneRoom.NorTdCelsius
        End Get
    End Property
    Private ReadOnly Property K22() As Double
        Get
            Return _condition.OneRoom.NorTbCelsius
        End Get
    End Property
    Private ReadOnly Property K23() As Double
        Get
            Return _condition.OneRoom.Celsius
        End Get
    End Property
    Private ReadOnly Property K27() As Double
        Get
            Return _condition.Temperature.Start
        End Get
    End Property
    Private ReadOnly Property K28() As Double
        Get
            Return _condition.Temperature.Outside
        End Get
    End Property
    Private ReadOnly Property K30() As Double
        Get
            Return _condition.Load.HeatLoadOneRoom
        End Get
    End Property
    Private ReadOnly Property Q19() As Double
        Get
            Return _condition.OneRoom.NorTfCop
        End Get
    End Property
    Private ReadOnly Property Q20() As Double
        Get
            Return _condition.OneRoom.NorTaCop
        End Get
    End Property
    Private ReadOnly Property Q21() As Double
        Get
            Return _condition.OneRoom.NorTdCop
        End Get
    End Property
    Private ReadOnly Property Q22() As Double
        Get
            Return _condition.OneRoom.NorTbCop
        End Get
    End Property
    Private ReadOnly Property Q23() As Double
        Get
            Return _condition.OneRoom.Cop
        End Get
    End Property
#End Region
#Region "计算"
    ''' <summary>
    ''' The load rises linearly from 0 at K27 to K30 at K28 and is multiplied by 1000. With K30 =
    ''' 2.5, K27 = 17, K28 = -2 and 5 degrees, it is 2.5 × 12 / 19 × 1000 ≈ 1578.9. Below K28 the
    ''' ratio exceeds 1, so the load keeps growing past K30 × 1000.
    ''' </summary>
    Public ReadOnly Property Bl() As Double
        Get
            If _celsius >= K27 Then
                Return 0
            Else
                Return K30 * (K27 - _celsius) / (K27 - K28) * 1000
            End If
        End Get
    End Property
    ''' <summary>
    ''' A straight line through B23 at -8.5 degrees and B20 at 7 degrees (-8.5 + 15.5), times 1000.
    ''' With B23 = 1.5 and B20 = 2.0, 0 degrees gives (1.5 + 0.5 / 15.5 × 8.5) × 1000 ≈ 1774.2.
    ''' </summary>
    Public ReadOnly Property InterlevelCapacity() As Double
        Get
            Return (B23 + (B20 - B23) / 15.5 * (_celsius - -8.5F)) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Same line form, through B19 at -8.5 degrees and B16 at 7 degrees, times 1000.
    ''' </summary>
    Public ReadOnly Property NormalCapacity() As Double
        Get
            Return (B19 + (B16 - B19) / 15.5 * (_celsius - -8.5F)) * 1000
        End Get
    End Property
    ''' <summary>
    ''' Equal to NormalCapacity, so XMaximum always equals XNormal. HighConsumption, which needs
    ''' XNormal = 1 with XMaximum &lt; 1, therefore returns 0, and loads at or above normal capacity
    ''' go straight to BalanceConsumption.
    ''' </summary>
    Public ReadOnly Property MaximumCapacity() As Double
        Get
            Return NormalCapacity
        End Get
    End Property
    ''' <summary>
    ''' Load as a fraction of a capacity, capped at 1. A load of 0 gives 0 when the capacities are
    ''' positive, which keeps every consumption band at 0 above the start temperature.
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
    ''' <summary>
    ''' The part-load factor departs from 1 only when B20 exceeds 55% of B16 and the load is below
    ''' interlevel capacity. X = 0.6 gives 1 - 0.25 × 0.4 = 0.9, and LowConsumption divides by it,
    ''' raising consumption at light load.
    ''' </summary>
    Public ReadOnly Property Plf() As Double
        Get
            If B20 > B16 * 0.55 Then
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
    ''' <summary>
    ''' The load the pump cannot cover, in the same ×1000 units as Bl; HeaterPower turns it into
    ''' energy.
    ''' </summary>
    Public ReadOnly Property HeaterCapacity() As Double
        Get
            If Bl > MaximumCapacity Then
                Return Bl - MaximumCapacity
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the capacities, the consumption lines are not multiplied by 1000, so every COP below
    ''' divides a ×1000 capacity by an unscaled consumption. This line runs through D23 at -8.5
    ''' degrees and D20 at 7 degrees.
    ''' </summary>
    Public ReadOnly Property InterlevelConsumption() As Double
        Get
            Return D23 + (D20 - D23) / 15.5 * (_celsius - -8.5F)
        End Get
    End Property
    ''' <summary>
    ''' Equals D16 at 7 degrees and shifts by the constant times D16 for each degree away from 7. At
    ''' -3 degrees it is D16 × (1 - 0.1283871…).
    ''' </summary>
    Public ReadOnly Property NormalConsumption() As Double
        Get
            Return 0.012838710099458694 * D16 * (_celsius - 7) + D16
        End Get
    End Property
    Public ReadOnly Property MaximumConsumption() As Double
        Get
            Return NormalConsumption
        End Get
    End Property
    Public ReadOnly Property InterlevelCop() As Double
        Get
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
    ''' COP at the operating point, piecewise linear. At or above K23 it follows the K23–K22
    ''' segment, extrapolating beyond K22. In [K20, K21) it follows K20–K21, and in [K19, K20) it
    ''' follows K19–K20. Any other temperature, including anything between K21 and K23, uses
    ''' MaximumCop. K23 is tested first, so it wins if the ranges overlap.
    ''' </summary>
    Public ReadOnly Property OperationPointCop() As Double
        Get
            If _celsius >= K23 Then
                Return Q23 + (Q22 - Q23) * (_celsius - K23) / (K22 - K23)
            ElseIf _celsius >= K20 And _celsius < K21 Then
                Return Q20 + (Q21 - Q20) * (_celsius - K20) / (K21 - K20)
            ElseIf _celsius >= K19 And _celsius < K20 Then
                Return Q19 + (Q20 - Q19) * (_celsius - K19) / (K20 - K19)
            Else
                Return MaximumCop
            End If
        End Get
    End Property
    ''' <summary>
    ''' GeneratingConsumption sums the four bands, and each band is non-zero only under its own X
    ''' test. Low applies while the load is below interlevel capacity and adds the part-load penalty
    ''' by dividing by Plf.
    ''' </summary>
    Public ReadOnly Property LowConsumption() As Double
        Get
            If XInterlevel > 0 And XInterlevel < 1 Then
                Return Bl / OperationPointCop / Plf
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property MiddleConsumption() As Double
        Get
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
    ''' <summary>
    ''' Once the load reaches maximum capacity, the pump draws MaximumConsumption and the excess
    ''' load moves to HeaterCapacity.
    ''' </summary>
    Public ReadOnly Property BalanceConsumption() As Double
        Get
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
    ''' <summary>
    ''' Hourly rate times the hour count, divided by 1000. HeatLoad and HeaterPower scale Bl and
    ''' HeaterCapacity the same way.
    ''' </summary>
    Public ReadOnly Property HeatPower() As Double
        Get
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

End Class
End Namespace
