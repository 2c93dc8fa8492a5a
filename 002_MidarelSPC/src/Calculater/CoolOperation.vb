' Counts the rows of a DataTable that fall in one integer temperature bin. It passes these counts,
' with the shared CoolCondition, to the one-room and two-room operation calculators. CoolHour and
' OtherHour apply the same binning to the CoolDBT and OtherDBT columns. Counts are not stored, so
' every TwoRoom or OneRoom read runs two DataTable.Select queries.
Namespace Calculater
	Public Class CoolOperation
		Private _celsius As Integer
		Private _condition As CoolCondition
		Private _table As DataTable

		Public ReadOnly Property CoolHour() As Double
			Get
				' The start-temperature test runs first, so with Start at 16 a celsius of 14 gives
				' 0. Any celsius up to 14 returns the count of all rows with CoolDBT above -99 and
				' below 15. Any celsius from 38 up returns the count above 37 and below 99.
				If Me._celsius <= Me._condition.Temperature.Start Then
					Return 0
				ElseIf Me._celsius <= 14 Then
					Return Me._table.Select( _
						String.Format("(CoolDBT < 15 AND CoolDBT > -99)")).Length
				ElseIf Me._celsius >= 38 Then
					Return Me._table.Select( _
						String.Format("(CoolDBT > 37 AND CoolDBT < 99)")).Length
				Else
					Return Me._table.Select( _
						String.Format("CoolDBT = {0}", Me._celsius)).Length
				End If
			End Get
		End Property

		Public ReadOnly Property OtherHour() As Double
			Get
				If Me._celsius <= Me._condition.Temperature.Start Then
					Return 0
				ElseIf Me._celsius <= 14 Then
					Return Me._table.Select( _
						String.Format("(OtherDBT < 15 AND OtherDBT > -99)")).Length
				ElseIf Me._celsius >= 38 Then
					Return Me._table.Select( _
						String.Format("(OtherDBT > 37 AND OtherDBT < 99)")).Length
				Else
					Return Me._table.Select( _
						String.Format("OtherDBT = {0}", Me._celsius)).Length
				End If
			End Get
		End Property

		Public ReadOnly Property TwoRoom() As CoolOperationTwoRoom
			Get
				Return New CoolOperationTwoRoom(Me._celsius, Me._condition, Me.CoolHour, Me.OtherHour)
			End Get
		End Property
		Public ReadOnly Property OneRoom() As CoolOperationOneRoom
			Get
				Return New CoolOperationOneRoom(Me._celsius, Me._condition, Me.CoolHour, Me.OtherHour)
			End Get
		End Property
		Public Sub New(ByVal celsius As Integer, ByVal condition As CoolCondition, ByVal table As System.Data.DataTable)
			Me._celsius = celsius
			Me._condition = condition
			Me._table = table
		End Sub
	End Class
End Namespace
