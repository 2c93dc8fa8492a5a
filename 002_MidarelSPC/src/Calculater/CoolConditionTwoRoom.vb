' Computes three reference outdoor temperatures for the two-room unit, with the load, capacity,
' power input and COP at each. The load line runs from zero at the start temperature to
' CoolLoadTwoRoom at the outside temperature. Capacity and consumption lines use the 35 and 29
' degree values from CoolPerformance.TwoRoom. Ta is the start temperature. Tc is where the load
' line meets the interlevel capacity line through B7 and B11, and Tb is where it meets the normal
' line through B6 and B10. CoolOperationTwoRoom interpolates its COP between these three points.
Imports Midarel.SPC.Entity

Namespace Calculater
	Public Class CoolConditionTwoRoom
		Private _temperature As TemperatureEntity
		Private _load As Load
		Private _performance As CoolPerformance
#Region " Test "

		Private ReadOnly Property B6() As Double
			Get
				Return Me._performance.TwoRoom.NormalCapacity
			End Get
		End Property
		Private ReadOnly Property B7() As Double
			Get
				Return Me._performance.TwoRoom.InterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property B10() As Double
			Get
				Return Me._performance.TwoRoom.LowerCapacity
			End Get
		End Property
		Private ReadOnly Property B11() As Double
			Get
				Return Me._performance.TwoRoom.LowerInterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property D6() As Double
			Get
				Return Me._performance.TwoRoom.NormalConsumption
			End Get
		End Property
		Private ReadOnly Property D7() As Double
			Get
				Return Me._performance.TwoRoom.InterlevelConsumption
			End Get
		End Property
		Private ReadOnly Property D10() As Double
			Get
				Return Me._performance.TwoRoom.LowerConsumption
			End Get
		End Property
		Private ReadOnly Property D11() As Double
			Get
				Return Me._performance.TwoRoom.LowerInterlevelConsumption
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

		Public ReadOnly Property TaCelsius() As Double
			Get
				Return Me.B17
			End Get
		End Property
		''' <summary>
		''' TaCelsius is B17, the start temperature, so this guard always holds and TaBl is 0, the
		''' load line's value at its starting point.
		''' </summary>
		Public ReadOnly Property TaBl() As Double
			Get
				If Me.TaCelsius - Me._temperature.Start = 0 Then
					Return 0
				End If
				Return Me.B16 * (Me.TaCelsius - Me.B17) / (Me.B18 - Me.B17) * 1000
			End Get
		End Property
		''' <summary>
		''' At 35 degrees this gives B7 and at 29 degrees B11; each degree below 35 adds (B11 - B7)
		''' / 6. The factor 1000 applies to capacity only, which TaCop relies on when it divides by
		''' consumption.
		''' </summary>
		Public ReadOnly Property TaCapacity() As Double
			Get
				Return (Me.B7 + (Me.B11 - Me.B7) / 6 * (35 - Me.TaCelsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property TaConsumption() As Double
			Get
				Return (Me.D7 + (Me.D11 - Me.D7) / 6 * (35 - Me.TaCelsius))
			End Get
		End Property
		Public ReadOnly Property TaCop() As Double
			Get
				Return Me.TaCapacity / Me.TaConsumption
			End Get
		End Property

		''' <summary>
		''' Solves B16 (t - B17) / (B18 - B17) = B7 + (B11 - B7) / 6 × (35 - t) for t. Example: B16
		''' = 4, B17 = 24, B18 = 35, B7 = 3 and B11 = 3.12 give 12.427 / 0.3836 ≈ 32.39, where load
		''' and capacity are both about 3.052. Equal start and outside temperatures make the Double
		''' division yield Infinity or NaN, not an exception.
		''' </summary>
		Public ReadOnly Property TcCelsius() As Double
			Get
				Return (Me.B7 + Me.B17 * Me.B16 / (Me.B18 - Me.B17) + 35 * (Me.B11 - Me.B7) / 6) / (Me.B16 / (Me.B18 - Me.B17) + (Me.B11 - Me.B7) / 6)
			End Get
		End Property
		Public ReadOnly Property TcBl() As Double
			Get
				Return Me.B16 * (Me.TcCelsius - Me.B17) / (Me.B18 - Me.B17) * 1000
			End Get
		End Property
		Public ReadOnly Property TcCapacity() As Double
			Get
				Return (Me.B7 + (Me.B11 - Me.B7) / 6 * (35 - Me.TcCelsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property TcConsumption() As Double
			Get
				Return Me.D7 + (Me.D11 - Me.D7) / 6 * (35 - Me.TcCelsius)
			End Get
		End Property
		Public ReadOnly Property TcCop() As Double
			Get
				Return Me.TcCapacity / Me.TcConsumption
			End Get
		End Property

		''' <summary>
		''' The same intersection as TcCelsius, but against the normal capacity line through B6 and
		''' B10.
		''' </summary>
		Public ReadOnly Property TbCelsius() As Double
			Get
				Return (Me.B6 + Me.B17 * Me.B16 / (Me.B18 - Me.B17) + 35 * (Me.B10 - Me.B6) / 6) / (Me.B16 / (Me.B18 - Me.B17) + (Me.B10 - Me.B6) / 6)
			End Get
		End Property
		Public ReadOnly Property TbBl() As Double
			Get
				Return Me.B16 * (Me.TbCelsius - Me.B17) / (Me.B18 - Me.B17) * 1000
			End Get
		End Property
		Public ReadOnly Property TbCapacity() As Double
			Get
				Return (Me.B6 + (Me.B10 - Me.B6) / 6 * (35 - Me.TbCelsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property TbConsumption() As Double
			Get
				Return Me.D6 + (Me.D10 - Me.D6) / 6 * (35 - Me.TbCelsius)
			End Get
		End Property
		''' <summary>
		''' TaCop, TcCop and TbCop are the three values that CoolOperationTwoRoom.OperationPointCop
		''' interpolates between. A zero consumption gives Infinity.
		''' </summary>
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
