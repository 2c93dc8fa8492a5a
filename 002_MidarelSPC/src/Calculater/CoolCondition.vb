' Holds the inputs for one cooling calculation and hands them out as new calculator objects.
' Nothing is cached. Each read of Load, Performance, OneRoom or TwoRoom constructs a new object.
' OneRoom and TwoRoom read Temperature, Load and Performance in turn, so a single OneRoom read
' also builds a new Load and a new CoolPerformance. Load and Performance are both built from the
' cooling ability.
Imports Midarel.SPC.Entity

Namespace Calculater
	Public Class CoolCondition
		Private _temperature As TemperatureEntity
		Private _coefficient As CoefficientEntity
		Private _coolAbility As ModelAbilityEntity
		Private _heatAbility As ModelAbilityEntity
		Private _standards As StandardCollection

		Public ReadOnly Property Temperature() As TemperatureEntity
			Get
				Return Me._temperature
			End Get
		End Property

		Public ReadOnly Property Load() As Load
			Get
				Return New Load(Me._coolAbility, Me._standards, Me._coefficient)
			End Get
		End Property

		Public ReadOnly Property Performance() As CoolPerformance
			Get
				Return New CoolPerformance(Me._coolAbility)
			End Get
		End Property

		Public ReadOnly Property OneRoom() As CoolConditionOneRoom
			Get
				Return New CoolConditionOneRoom(Me.Temperature, Me.Load, Me.Performance)
			End Get
		End Property

		Public ReadOnly Property TwoRoom() As CoolConditionTwoRoom
			Get
				Return New CoolConditionTwoRoom(Me.Temperature, Me.Load, Me.Performance)
			End Get
		End Property

		''' <summary>
		''' Stores the references as given, with no checks. The property getters above are the only
		''' place they are turned into calculator objects.
		''' </summary>
		Public Sub New(ByVal temperature As TemperatureEntity, ByVal coolAbility As ModelAbilityEntity, ByVal heatAbility As ModelAbilityEntity, ByVal standards As StandardCollection, ByVal coefficient As CoefficientEntity)
			Me._temperature = temperature
			Me._coefficient = coefficient
			Me._coolAbility = coolAbility
			Me._heatAbility = heatAbility
			Me._standards = standards
		End Sub
	End Class
End Namespace
