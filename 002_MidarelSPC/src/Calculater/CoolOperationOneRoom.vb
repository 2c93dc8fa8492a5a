' Turns one integer outdoor temperature into the one-room unit's load, operating COP and energy
' over the hours counted at that temperature. Bl reads the load line. XInterlevel and XNormal
' compare Bl with the interlevel and normal capacity lines. OperationPointCop interpolates between
' the Ta, Td and Tb COPs of CoolCondition.OneRoom. The load ratios select one consumption term.
' The Power and Load properties scale that result by the two hour counts.
Namespace Calculater
	Public Class CoolOperationOneRoom
		Private _celsius As Integer
		Private _condition As CoolCondition
		Private _coolHour As Double
		Private _otherHour As Double
#Region " Test "

		Private ReadOnly Property B8() As Double
			Get
				Return Me._condition.Performance.OneRoom.NormalCapacity
			End Get
		End Property
		Private ReadOnly Property B9() As Double
			Get
				Return Me._condition.Performance.OneRoom.InterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property B12() As Double
			Get
				Return Me._condition.Performance.OneRoom.LowerCapacity
			End Get
		End Property
		Private ReadOnly Property B13() As Double
			Get
				Return Me._condition.Performance.OneRoom.LowerInterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property B22() As Double
			Get
				Return Me._condition.OneRoom.TaCelsius
			End Get
		End Property
		Private ReadOnly Property B24() As Double
			Get
				Return Me._condition.OneRoom.TdCelsius
			End Get
		End Property
		Private ReadOnly Property B26() As Double
			Get
				Return Me._condition.OneRoom.TbCelsius
			End Get
		End Property
		Private ReadOnly Property D8() As Double
			Get
				Return Me._condition.Performance.OneRoom.NormalConsumption
			End Get
		End Property
		Private ReadOnly Property D9() As Double
			Get
				Return Me._condition.Performance.OneRoom.InterlevelConsumption
			End Get
		End Property
		Private ReadOnly Property D12() As Double
			Get
				Return Me._condition.Performance.OneRoom.LowerConsumption
			End Get
		End Property
		Private ReadOnly Property D13() As Double
			Get
				Return Me._condition.Performance.OneRoom.LowerInterlevelConsumption
			End Get
		End Property
		Private ReadOnly Property C16() As Double
			Get
				Return Me._condition.Load.CoolLoadOneRoom
			End Get
		End Property
		Private ReadOnly Property C17() As Double
			Get
				Return Me._condition.Temperature.Start
			End Get
		End Property
		Private ReadOnly Property C18() As Double
			Get
				Return Me._condition.Temperature.Outside
			End Get
		End Property
		Private ReadOnly Property H21() As Double
			Get
				Return Me._condition.TwoRoom.TaCop
			End Get
		End Property
		Private ReadOnly Property H22() As Double
			Get
				Return Me._condition.OneRoom.TaCop
			End Get
		End Property
		Private ReadOnly Property H24() As Double
			Get
				Return Me._condition.OneRoom.TdCop
			End Get
		End Property
		Private ReadOnly Property H26() As Double
			Get
				Return Me._condition.OneRoom.TbCop
			End Get
		End Property

		''' <summary>
		''' Load at _celsius on the line through zero at Start and CoolLoadOneRoom at Outside, times
		''' 1000 to match the capacity lines. Below Start the line goes negative and is clamped to
		''' 0, which makes every consumption term zero.
		''' </summary>
		Public ReadOnly Property Bl() As Double
			Get
				Dim _result As Double = Me.C16 * (Me._celsius - Me.C17) / (Me.C18 - Me.C17) * 1000
				If _result < 0 Then
					Return 0
				End If
				Return _result
			End Get
		End Property
		Public ReadOnly Property InterlevelCapacity() As Double
			Get
				Return (Me.B9 + (Me.B13 - Me.B9) / 6 * (35 - Me._celsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property NormalCapacity() As Double
			Get
				Return (Me.B8 + (Me.B12 - Me.B8) / 6 * (35 - Me._celsius)) * 1000
			End Get
		End Property
		''' <summary>
		''' The fraction of interlevel capacity that Bl needs, from 0 to 1. The last branch returns
		''' the literal 1, not a ratio, so the = 1 tests in MiddleConsumption and HighConsumption
		''' match exactly.
		''' </summary>
		Public ReadOnly Property XInterlevel() As Double
			Get
				If Me.Bl <= 0 Then
					Return 0
				ElseIf Me.Bl < Me.InterlevelCapacity Then
					Return Me.Bl / Me.InterlevelCapacity
				Else
					Return 1
				End If
			End Get
		End Property
		Public ReadOnly Property XNormal() As Double
			Get
				If Me.Bl <= 0 Then
					Return 0
				ElseIf Me.Bl < Me.NormalCapacity Then
					Return Me.Bl / Me.NormalCapacity
				Else
					Return 1
				End If
			End Get
		End Property
		''' <summary>
		''' In the second branch, an XInterlevel of 0.4 gives 1 - 0.25 × 0.6 = 0.85, which raises
		''' LowConsumption. CoolPerformanceOneRoom makes B9 half of B8, so for a positive B8 the
		''' first branch applies and Plf is 1.
		''' </summary>
		Public ReadOnly Property Plf() As Double
			Get
				If Me.B9 <= Me.B8 * 0.55F Then
					Return 1
				Else
					Return 1 - 0.25 * (1 - Me.XInterlevel)
				End If
			End Get
		End Property
		Public ReadOnly Property InterlevelConsumption() As Double
			Get
				Return Me.D9 + (Me.D13 - Me.D9) / 6 * (35 - Me._celsius)
			End Get
		End Property
		Public ReadOnly Property NormalConsumption() As Double
			Get
				Return Me.D8 + (Me.D12 - Me.D8) / 6 * (35 - Me._celsius)
			End Get
		End Property
		Public ReadOnly Property InterlevelCop() As Double
			Get
				Return Me.InterlevelCapacity / Me.InterlevelConsumption
			End Get
		End Property
		Public ReadOnly Property NormalCop() As Double
			Get
				Return Me.NormalCapacity / Me.NormalConsumption
			End Get
		End Property
		Public ReadOnly Property OperationPointCop() As Double
			Get
				' re starts at H21, but every branch overwrites it, so H21 acts only as the upper
				' cap below. Example: Ta 23, Td 29.23, H22 5, H24 4 and a _celsius of 26 give 4 +
				' 1 × 3.23 / 6.23 ≈ 4.52. That result is then limited to H21, the two-room Ta COP.
				' At Tb and above, the NormalCop at _celsius is used.
				Dim re As Double = Me.H21
				If Me._celsius < Me.B24 Then
					re = Me.H24 + (Me.H22 - Me.H24) * (Me.B24 - Me._celsius) / (Me.B24 - Me.B22)
				ElseIf Me._celsius >= Me.B24 And Me._celsius < Me.B26 Then
					re = Me.H26 + (Me.H24 - Me.H26) * (Me.B26 - Me._celsius) / (Me.B26 - Me.B24)
				Else
					re = Me.NormalCop
				End If
				If re > Me.H21 Then
					Return Me.H21
				Else
					Return re
				End If
			End Get
		End Property

		Public ReadOnly Property LowConsumption() As Double
			Get
				If Me.XInterlevel > 0 And Me.XInterlevel < 1 Then
					Return Me.Bl / Me.OperationPointCop / Me.Plf
				Else
					Return 0
				End If
			End Get
		End Property

		Public ReadOnly Property MiddleConsumption() As Double
			Get
				If Me.XInterlevel = 1 And Me.XNormal < 1 Then
					Return Me.Bl / Me.OperationPointCop
				Else
					Return 0
				End If
			End Get
		End Property

		Public ReadOnly Property HighConsumption() As Double
			Get
				If Me.XInterlevel = 1 And Me.XNormal = 1 Then
					Return Me.NormalCapacity / Me.OperationPointCop
				Else
					Return 0
				End If
			End Get
		End Property
		''' <summary>
		''' At most one term is non-zero. Low needs XInterlevel strictly between 0 and 1, while
		''' Middle and High need it equal to 1 and differ on XNormal. The sum is therefore the term
		''' that applies, or 0 when Bl is 0. High uses NormalCapacity in place of Bl, so its input
		''' stops growing with load.
		''' </summary>
		Public ReadOnly Property BalanceInput() As Double
			Get
				Return Me.LowConsumption + Me.MiddleConsumption + Me.HighConsumption
			End Get
		End Property
		''' <summary>
		''' Scales BalanceInput by this bin's cool hour count and divides by 1000. OtherPower does
		''' the same with the other hour count.
		''' </summary>
		Public ReadOnly Property CoolPower() As Double
			Get
				Return Me.BalanceInput * Me._coolHour / 1000
			End Get
		End Property
		Public ReadOnly Property OtherPower() As Double
			Get
				Return Me.BalanceInput * Me._otherHour / 1000
			End Get
		End Property

		''' <summary>
		''' Uses the smaller of Bl and NormalCapacity. For example, with NormalCapacity 2600 and Bl
		''' 3000, 2600 × hours / 1000 is returned.
		''' </summary>
		Public ReadOnly Property CoolLoad() As Double
			Get
				If Me.NormalCapacity > Me.Bl Then
					Return Me._coolHour * Me.Bl / 1000
				Else
					Return Me._coolHour * Me.NormalCapacity / 1000
				End If
			End Get
		End Property

		Public ReadOnly Property OtherLoad() As Double
			Get
				If Me.NormalCapacity > Me.Bl Then
					Return Me._otherHour * Me.Bl / 1000
				Else
					Return Me._otherHour * Me.NormalCapacity / 1000
				End If
			End Get
		End Property
#End Region

		Public Sub New(ByVal celsius As Integer, ByVal condition As CoolCondition, ByVal coolHour As Double, ByVal otherHour As Double)
			Me._celsius = celsius
			Me._condition = condition
			Me._coolHour = coolHour
			Me._otherHour = otherHour
		End Sub
	End Class
End Namespace
