' Turns one integer outdoor temperature into the two-room unit's load, operating COP and energy
' over the hours counted at that temperature. Bl reads the load line. XInterlevel and XNormal
' compare Bl with the interlevel and normal capacity lines. OperationPointCop interpolates between
' the Ta, Tc and Tb COPs of CoolCondition.TwoRoom, with no cap. The load ratios select one
' consumption term, and the Power and Load properties scale it by the two hour counts. Each
' property read rebuilds the CoolCondition objects it draws on.
Namespace Calculater
	Public Class CoolOperationTwoRoom
		Private _celsius As Integer
		Private _condition As CoolCondition
		Private _coolHour As Double
		Private _otherHour As Double
#Region " Test "

		Private ReadOnly Property B6() As Double
			Get
				Return Me._condition.Performance.TwoRoom.NormalCapacity
			End Get
		End Property
		Private ReadOnly Property B7() As Double
			Get
				Return Me._condition.Performance.TwoRoom.InterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property B10() As Double
			Get
				Return Me._condition.Performance.TwoRoom.LowerCapacity
			End Get
		End Property
		Private ReadOnly Property B11() As Double
			Get
				Return Me._condition.Performance.TwoRoom.LowerInterlevelCapacity
			End Get
		End Property
		Private ReadOnly Property B16() As Double
			Get
				Return Me._condition.Load.CoolLoadTwoRoom
			End Get
		End Property
		Private ReadOnly Property B17() As Double
			Get
				Return Me._condition.Temperature.Start
			End Get
		End Property
		Private ReadOnly Property B18() As Double
			Get
				Return Me._condition.Temperature.Outside
			End Get
		End Property
		Private ReadOnly Property B21() As Double
			Get
				Return Me._condition.TwoRoom.TaCelsius
			End Get
		End Property
		Private ReadOnly Property B23() As Double
			Get
				Return Me._condition.TwoRoom.TcCelsius
			End Get
		End Property
		Private ReadOnly Property B25() As Double
			Get
				Return Me._condition.TwoRoom.TbCelsius
			End Get
		End Property
		Private ReadOnly Property D6() As Double
			Get
				Return Me._condition.Performance.TwoRoom.NormalConsumption
			End Get
		End Property
		Private ReadOnly Property D7() As Double
			Get
				Return Me._condition.Performance.TwoRoom.InterlevelConsumption
			End Get
		End Property
		Private ReadOnly Property D10() As Double
			Get
				Return Me._condition.Performance.TwoRoom.LowerConsumption
			End Get
		End Property
		Private ReadOnly Property D11() As Double
			Get
				Return Me._condition.Performance.TwoRoom.LowerInterlevelConsumption
			End Get
		End Property
		Private ReadOnly Property H21() As Double
			Get
				Return Me._condition.TwoRoom.TaCop
			End Get
		End Property
		Private ReadOnly Property H23() As Double
			Get
				Return Me._condition.TwoRoom.TcCop
			End Get
		End Property
		Private ReadOnly Property H25() As Double
			Get
				Return Me._condition.TwoRoom.TbCop
			End Get
		End Property

		''' <summary>
		''' Load at _celsius on the line from zero at Start to CoolLoadTwoRoom at Outside, times
		''' 1000. It is clamped to 0 below Start, so at those temperatures every consumption term is
		''' zero.
		''' </summary>
		Public ReadOnly Property Bl() As Double
			Get
				Dim _result As Double = Me.B16 * (Me._celsius - Me.B17) / (Me.B18 - Me.B17) * 1000
				If _result < 0 Then
					Return 0
				End If
				Return _result
			End Get
		End Property
		Public ReadOnly Property InterlevelCapacity() As Double
			Get
				Return (Me.B7 + (Me.B11 - Me.B7) / 6 * (35 - Me._celsius)) * 1000
			End Get
		End Property
		Public ReadOnly Property NormalCapacity() As Double
			Get
				Return (Me.B6 + (Me.B10 - Me.B6) / 6 * (35 - Me._celsius)) * 1000
			End Get
		End Property
		''' <summary>
		''' Returns exactly 1 once Bl reaches interlevel capacity, rather than a computed ratio.
		''' This is what the = 1 tests in MiddleConsumption and HighConsumption depend on.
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
		''' Here B7 and B6 come straight from the entity, so either branch can apply. If B7 is above
		''' 0.55 × B6 and XInterlevel is 0.4, Plf is 1 - 0.25 × 0.6 = 0.85, and LowConsumption is
		''' divided by it.
		''' </summary>
		Public ReadOnly Property Plf() As Double
			Get
				If Me.B7 <= Me.B6 * 0.55F Then
					Return 1
				Else
					Return 1 - 0.25 * (1 - Me.XInterlevel)
				End If
			End Get
		End Property
		Public ReadOnly Property InterlevelConsumption() As Double
			Get
				Return Me.D7 + (Me.D11 - Me.D7) / 6 * (35 - Me._celsius)
			End Get
		End Property
		Public ReadOnly Property NormalConsumption() As Double
			Get
				Return Me.D6 + (Me.D10 - Me.D6) / 6 * (35 - Me._celsius)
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
		''' <summary>
		''' Below Tc the COP moves linearly from H21 at Ta to H23 at Tc, and between Tc and Tb from
		''' H23 to H25. Example: Ta 24, Tc 32.39, H21 4.2, H23 3.6 and a _celsius of 28 give 3.6 +
		''' 0.6 × 4.39 / 8.39 ≈ 3.91. Below Ta the first formula extrapolates above H21, but Bl is 0
		''' there, so the result is not used. Equal reference temperatures make the Double division
		''' give Infinity or NaN.
		''' </summary>
		Public ReadOnly Property OperationPointCop() As Double
			Get
				If Me._celsius < Me.B23 Then
					Return Me.H23 + (Me.H21 - Me.H23) * (Me.B23 - Me._celsius) / (Me.B23 - Me.B21)
				ElseIf Me._celsius >= Me.B23 And Me._celsius < Me.B25 Then
					Return Me.H25 + (Me.H23 - Me.H25) * (Me.B25 - Me._celsius) / (Me.B25 - Me.B23)
				Else
					Return Me.NormalCop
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

		''' <summary>
		''' Used when Bl is at or above interlevel capacity but below normal capacity. No Plf is
		''' applied here.
		''' </summary>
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
		''' LowConsumption requires XInterlevel strictly between 0 and 1, while the other two
		''' require it to equal 1 and split on XNormal. At most one term is non-zero, and all three
		''' are 0 when Bl is 0.
		''' </summary>
		Public ReadOnly Property BalanceConsumption() As Double
			Get
				Return Me.LowConsumption + Me.MiddleConsumption + Me.HighConsumption
			End Get
		End Property
		''' <summary>
		''' Multiplies the selected input by this bin's hour count and divides by 1000. OtherPower
		''' does the same with the other hour count.
		''' </summary>
		Public ReadOnly Property CoolPower() As Double
			Get
				Return Me.BalanceConsumption * Me._coolHour / 1000
			End Get
		End Property
		Public ReadOnly Property OtherPower() As Double
			Get
				Return Me.BalanceConsumption * Me._otherHour / 1000
			End Get
		End Property

		''' <summary>
		''' Caps the load at NormalCapacity before multiplying by hours. For example, Bl 3000
		''' against NormalCapacity 2600 counts 2600.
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
