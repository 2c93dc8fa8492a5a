' Wraps one ModelAbilityEntity and returns a new one-room or two-room performance view of it on
' every read.
Imports Midarel.SPC.Entity

Namespace Calculater
	Public Class CoolPerformance
		Private _ability As ModelAbilityEntity

		Public ReadOnly Property OneRoom() As CoolPerformanceOneRoom
			Get
				Return New CoolPerformanceOneRoom(Me._ability)
			End Get
		End Property
		Public ReadOnly Property TwoRoom() As CoolPerformanceTwoRoom
			Get
				Return New CoolPerformanceTwoRoom(Me._ability)
			End Get
		End Property

		Public Sub New(ByVal ability As ModelAbilityEntity)
			Me._ability = ability
		End Sub
	End Class
End Namespace
