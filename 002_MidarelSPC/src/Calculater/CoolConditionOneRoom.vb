' Computes three reference outdoor temperatures for the one-room unit, with the load, capacity,
' power input and COP at each. The load line runs from zero at the start temperature to
' CoolLoadOneRoom at the outside temperature. Capacity and consumption lines pass through the
' CoolPerformance.OneRoom values for 35 and 29 degrees. Ta is the start temperature; Td and Tb are
' where the load line meets the interlevel and normal capacity lines. CoolOperationOneRoom
' interpolates its COP between these three points.
Imports Midarel.SPC.Entity

Namespace Calculater
	Public Class CoolConditionOneRoom
		Private _temperature As TemperatureEntity
		Private _load As Load
		Private _performance As CoolPerformance
#Region " Test "

		Private ReadOnly Property B8() As Double
			Get
				Return Me._performance.OneRoom.NormalCapacity
			End Get
		End Property
		Private ReadOnly Property B9() As Double
			Get
				Return Me._performance.OneRoom.InterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property B12() As Double
			Get
				Return Me._performance.OneRoom.LowerCapacity
			End Get
		End Property
		Private ReadOnly Property B13() As Double
			Get
				Return Me._performance.OneRoom.LowerInterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property D8() As Double
			Get
				Return Me._performance.OneRoom.NormalConsumption
			End Get
		End Property
		Private ReadOnly Property D9() As Double
			Get
				Return Me._performance.OneRoom.InterlevelConsumption
			End Get
		End Property
		Private ReadOnly Property D12() As Double
			Get
				Return Me._performance.OneRoom.LowerConsumption
			End Get
		End Property
		Private ReadOnly Property D13() As Double
			Get
				Return Me._performance.OneRoom.LowerInterlevelConsumption
			End Get
		End Property
		Private ReadOnly Property B16() As Double
			Get
				Return Me._load.CoolLoadTwoRoom
			End Get
		End Property
		Private ReadOnly Property B17() As Double
			Get
				Return Me._temperature.Start
			End Get
		End Property
		Private ReadOnly Property B18() As Double
			Get
				Return Me._temperature.Outside
			End Get
		End Property
		Private ReadOnly Property C16() As Double
			Get
				Return Me._load.CoolLoadOneRoom
			End Get
		End Property
		Private ReadOnly Property C17() As Double
			Get
				Return Me._temperature.Start
			End Get
		End Property
		Private ReadOnly Property C18() As Double
			Get
				Return Me._temperature.Outside
			End Get
		End Property

		Public ReadOnly Property TaCelsius() As Double
			Get
				Return Me.C17
			End Get
		End Property
		''' <summary>
		''' TaCelsius returns C17, which is Temperature.Start, so this guard always holds and TaBl
		''' is 0. That matches the load line's zero at the start temperature and keeps the formula
		''' below from running.
		''' </summary>
		Public ReadOnly Property TaBl() As Double
			Get
				If Me.TaCelsius - Me._temperature.Start = 0 Then
					Return 0
				End If
				Return Me.C16 * (Me.TaCelsius - Me.C17) / (Me.C18 - Me.C17) * 1000
			End Get
		End Property
		''' <summary>
		''' A straight line through B9 at 35 degrees and B13 at 29 degrees, evaluated at TaCelsius;
		''' (B13 - B9) / 6 is the change per degree below 35. Capacity is multiplied by 1000 but
		''' consumption is not, so TaCop is capacity × 1000 over consumption.
		''' </summary>
		Public ReadOnly Property TaCapacity() As Double
			Get
				Return (Me.B9 + (Me.B13 - Me.B9) / 6 * (35 - Me.TaCelsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property TaConsumption() As Double
			Get
				Return (Me.D9 + (Me.D13 - Me.D9) / 6 * (35 - Me.TaCelsius))
			End Get
		End Property
		Public ReadOnly Property TaCop() As Double
			Get
				Return Me.TaCapacity / Me.TaConsumption
			End Get
		End Property

		''' <summary>
		''' Solves C16 (t - C17) / (C18 - C17) = B9 + (B13 - B9) / 6 × (35 - t) for t, giving the
		''' point where load meets interlevel capacity. Example: C16 = 5, C17 = 23, C18 = 35, B9 =
		''' 2.5 and B13 = 2.6 give 12.667 / 0.4333 ≈ 29.23, where both sides are about 2.596. This
		''' is Double arithmetic, so equal start and outside temperatures give Infinity or NaN
		''' rather than an exception.
		''' </summary>
		Public ReadOnly Property TdCelsius() As Double
			Get
				Return (Me.B9 + Me.C17 * Me.C16 / (Me.C18 - Me.C17) + 35 * (Me.B13 - Me.B9) / 6) / (Me.C16 / (Me.C18 - Me.C17) + (Me.B13 - Me.B9) / 6)
			End Get
		End Property
		Public ReadOnly Property TdBl() As Double
			Get
				Return Me.C16 * (Me.TdCelsius - Me.C17) / (Me.C18 - Me.C17) * 1000
			End Get
		End Property
		Public ReadOnly Property TdCapacity() As Double
			Get
				Return (Me.B9 + (Me.B13 - Me.B9) / 6 * (35 - Me.TdCelsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property TdConsumption() As Double
			Get
				Return Me.D9 + (Me.D13 - Me.D9) / 6 * (35 - Me.TdCelsius)
			End Get
		End Property
		Public ReadOnly Property TdCop() As Double
			Get
				Return Me.TdCapacity / Me.TdConsumption
			End Get
		End Property

		''' <summary>
		''' The same intersection as TdCelsius, solved against the normal capacity line through B8
		''' and B12 instead of the interlevel one.
		''' </summary>
		Public ReadOnly Property TbCelsius() As Double
			Get
				Return (Me.B8 + Me.C17 * Me.C16 / (Me.C18 - Me.C17) + 35 * (Me.B12 - Me.B8) / 6) / (Me.C16 / (Me.C18 - Me.C17) + (Me.B12 - Me.B8) / 6)
			End Get
		End Property
		Public ReadOnly Property TbBl() As Double
			Get
				Return Me.C16 * (Me.TbCelsius - Me.C17) / (Me.C18 - Me.C17) * 1000
			End Get
		End Property
		Public ReadOnly Property TbCapacity() As Double
			Get
				Return (Me.B8 + (Me.B12 - Me.B8) / 6 * (35 - Me.TbCelsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property TbConsumption() As Double
			Get
				Return Me.D8 + (Me.D12 - Me.D8) / 6 * (35 - Me.TbCelsius)
			End Get
		End Property
		Public ReadOnly Property TbCop() As Double
			Get
				Return Me.TbCapacity / Me.TbConsumption
			End Get
		End Property
#End Region
		Public Sub New(ByVal temperature As TemperatureEntity, ByVal load As Load, ByVal performance As CoolPerformance)
			Me._temperature = temperature
			Me._load = load
			Me._performance = performance
		End Sub
	End Class
End Namespace
