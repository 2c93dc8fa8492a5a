' Passes the two-room unit's normal and interlevel capacity and consumption straight through from
' a ModelAbilityEntity. It adds COPs computed as capacity × 1000 / consumption and derives
' lower-temperature values by fixed factors. CoolConditionTwoRoom and CoolOperationTwoRoom read
' these as their B6 to B11 and D6 to D11 inputs.
Imports Midarel.SPC.Entity

Namespace Calculater
	Public Class CoolPerformanceTwoRoom
		Private _ability As ModelAbilityEntity


		Public ReadOnly Property NormalCapacity() As Double
			Get
				Return Me._ability.NormalCapacity
			End Get
		End Property
		Public ReadOnly Property NormalConsumption() As Double
			Get
				Return Me._ability.NormalConsumption
			End Get
		End Property
		''' <summary>
		''' Example: capacity 5 and consumption 1500 give 3.33. A zero consumption gives Infinity or
		''' NaN from Double division rather than an exception.
		''' </summary>
		Public ReadOnly Property NormalCop() As Double
			Get
				Return Me.NormalCapacity * 1000 / Me.NormalConsumption
			End Get
		End Property

		Public ReadOnly Property InterlevelCapacity() As Double
			Get
				Return Me._ability.InterlevelCapacity
			End Get
		End Property
		Public ReadOnly Property InterlevelConsumption() As Double
			Get
				Return Me._ability.InterlevelConsumption
			End Get
		End Property
		Public ReadOnly Property InterlevelCop() As Double
			Get
				Return Me.InterlevelCapacity * 1000 / Me.InterlevelConsumption
			End Get
		End Property

		''' <summary>
		''' Lower values scale capacity by 1.015 and consumption by 0.94. Continuing the example,
		''' LowerCop = 5.075 × 1000 / 1410 ≈ 3.60.
		''' </summary>
		Public ReadOnly Property LowerCapacity() As Double
			Get
				Return Me.NormalCapacity * 1.015F
			End Get
		End Property
		Public ReadOnly Property LowerConsumption() As Double
			Get
				Return Me.NormalConsumption * 0.94F
			End Get
		End Property
		Public ReadOnly Property LowerCop() As Double
			Get
				Return Me.LowerCapacity * 1000 / Me.LowerConsumption
			End Get
		End Property

		Public ReadOnly Property LowerInterlevelCapacity() As Double
			Get
				Return Me.InterlevelCapacity * 1.015F
			End Get
		End Property
		Public ReadOnly Property LowerInterlevelConsumption() As Double
			Get
				Return Me.InterlevelConsumption * 0.94F
			End Get
		End Property
		Public ReadOnly Property LowerInterlevelCop() As Double
			Get
				Return Me.LowerInterlevelCapacity * 1000 / Me.LowerInterlevelConsumption
			End Get
		End Property

		Public Sub New(ByVal ability As ModelAbilityEntity)
			Me._ability = ability
		End Sub
	End Class
End Namespace
