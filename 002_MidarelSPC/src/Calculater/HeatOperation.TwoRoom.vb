' Exposes the two-room heating calculation for this degree, passing along the counted HeatHour.
Imports Midarel.SPC.Entity


Namespace Calculater
Partial Public Class HeatOperation
    Public ReadOnly Property TwoRoom() As HeatOperationTwoRoom
        Get
            Return New HeatOperationTwoRoom(_celsius, _condition, HeatHour)
        End Get
    End Property

End Class
End Namespace
