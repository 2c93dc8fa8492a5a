' Derives the one-room unit's normal, interlevel and lower-temperature capacities, power inputs
' and COPs, all from the interlevel figures of a ModelAbilityEntity.
Imports Midarel.SPC.Entity

Namespace Calculater
	Public Class CoolPerformanceOneRoom
		Private _ability As ModelAbilityEntity

		Public ReadOnly Property NormalCapacity() As Double
			Get
				Return Me._ability.InterlevelCapacity
			End Get
		End Property
		Public ReadOnly Property NormalConsumption() As Double
			Get
				Return Me.NormalCapacity / Me.NormalCop * 1000
			End Get
		End Property
		''' <summary>
		''' Example: InterlevelCapacity 2.5 and InterlevelConsumption 625 give NormalCop = 2500 /
		''' 625 × 0.9 = 3.6. NormalConsumption then becomes 2.5 / 3.6 × 1000 ≈ 694.4, which equals
		''' 625 / 0.9.
		''' </summary>
		Public ReadOnly Property NormalCop() As Double
			Get
				Return Me._ability.InterlevelCapacity * 1000 / Me._ability.InterlevelConsumption * 0.9F
			End Get
		End Property

		Public ReadOnly Property InterlevelCapacity() As Double
			Get
				Return Me.NormalCapacity / 2
			End Get
		End Property
		Public ReadOnly Property InterlevelConsumption() As Double
			Get
				Return Me.InterlevelCapacity / Me.InterlevelCop * 1000
			End Get
		End Property
		''' <summary>
		''' Continuing the example, InterlevelCop ≈ 5.143 and InterlevelConsumption = 1.25 / 5.143 ×
		''' 1000 ≈ 243.
		''' </summary>
		Public ReadOnly Property InterlevelCop() As Double
			Get
				Return Me.NormalCop * 1.4285714F
			End Get
		End Property

		''' <summary>
		''' The lower figures scale capacity by 1.015 and consumption by 0.94. Each lower COP is
		''' therefore about 1.08 times its counterpart, so 3.6 becomes about 3.89.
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
