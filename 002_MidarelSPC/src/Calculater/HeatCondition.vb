' Bundles the inputs of one heating calculation: the temperature pair, the cool and heat
' abilities, the standards and a coefficient. Load is derived from the cooling ability together
' with the standards and the coefficient. Performance is derived from the heating ability alone.
' Both are rebuilt on every read, so each register read in the operation classes constructs fresh
' objects.
Imports Midarel.SPC.Entity

Namespace Calculater
Public Class HeatCondition
    Private _temperature As TemperatureEntity
    Private _coefficient As CoefficientEntity
    Private _coolAbility As ModelAbilityEntity
    Private _heatAbility As ModelAbilityEntity
    Private _standards As StandardCollection
    Public ReadOnly Property Temperature() As TemperatureEntity
        Get
            Return _temperature
        End Get
    End Property
    Public ReadOnly Property Load() As Load
        Get
            Return New Load(_coolAbility, _standards, _coefficient)
        End Get
    End Property
    Public ReadOnly Property Performance() As HeatPerformance
        Get
            Return New HeatPerformance(_heatAbility)
        End Get
    End Property
    Public Sub New(ByVal temperature As TemperatureEntity, ByVal coolAbility As ModelAbilityEntity, ByVal heatAbility As ModelAbilityEntity, ByVal standards As StandardCollection, ByVal coefficient As CoefficientEntity)
        _temperature = temperature
        _coefficient = coefficient
        _coolAbility = coolAbility
        _heatAbility = heatAbility
        _standards = standards
    End Sub


End Class
End Namespace
