' Builds everything needed to compare a new model with an old one over the rows of a shared
' DataTable. Temperatures come from the pattern, abilities from the model, and the standards and a
' coefficient from the parameter constants. These combine into cool and heat conditions. Each
' condition is expanded into one operation per integer outdoor temperature, 14 to 38 for cooling
' and -20 to 17 for heating. Each model's pair of operation arrays then feeds a Summary. Nothing
' is cached: every property read rebuilds its objects, so reading a Summary reconstructs every
' condition and operation under it.
Imports Midarel.SPC.Entity

Namespace Calculater
Public Class Energy
    Private _pattern As PatternEntity
    Private _parameter As Parameter
    Private _model As ModelEntity
    Private _table As DataTable
#Region "属性"
    ''' <summary>
    ''' Each read builds a new entity from the pattern's cooling start and outside temperatures;
    ''' HeatTemperature does the same with the heating pair.
    ''' </summary>
    Public ReadOnly Property CoolTemperature() As TemperatureEntity
        Get
            Dim temperature As New TemperatureEntity
            temperature.Start = _pattern.CoolTemperatureStart
            temperature.Outside = _pattern.CoolTemperatureOutside
            Return temperature
        End Get
    End Property
    Public ReadOnly Property HeatTemperature() As TemperatureEntity
        Get
            Dim temperature As New TemperatureEntity
            temperature.Start = _pattern.HeatTemperatureStart
            temperature.Outside = _pattern.HeatTemperatureOutside
            Return temperature
        End Get
    End Property
    ''' <summary>
    ''' The new and old conditions differ only in which pair of abilities they take from the model
    ''' (NewCool/NewHeat or OldCool/OldHeat); the temperatures, the standards and HeatCoefficient
    ''' are shared by all four.
    ''' </summary>
    Public ReadOnly Property NewCoolCondition() As CoolCondition
        Get
            Return New CoolCondition(CoolTemperature, _model.NewCool, _model.NewHeat, _parameter.Constant.Standards, HeatCoefficient)
        End Get
    End Property
    Public ReadOnly Property NewHeatCondition() As HeatCondition
        Get
            Return New HeatCondition(HeatTemperature, _model.NewCool, _model.NewHeat, _parameter.Constant.Standards, HeatCoefficient)
        End Get
    End Property
    Public ReadOnly Property OldCoolCondition() As CoolCondition
        Get
            Return New CoolCondition(CoolTemperature, _model.OldCool, _model.OldHeat, _parameter.Constant.Standards, HeatCoefficient)
        End Get
    End Property
    Public ReadOnly Property OldHeatCondition() As HeatCondition
        Get
            Return New HeatCondition(HeatTemperature, _model.OldCool, _model.OldHeat, _parameter.Constant.Standards, HeatCoefficient)
        End Get
    End Property

    ''' <summary>
    ''' Yields 25 operations, one per degree from 14 to 38. NewCoolCondition is read inside the
    ''' loop, so each operation gets its own condition instance.
    ''' </summary>
    Public ReadOnly Property NewCoolOperation() As CoolOperation()
        Get
            Dim operations As New List(Of CoolOperation)
            For i As Integer = 14 To 38
                Dim operation As New CoolOperation(i, NewCoolCondition, _table)
                operations.Add(operation)
            Next
            Return operations.ToArray
        End Get
    End Property
    ''' <summary>
    ''' Yields 38 operations, one per degree from -20 to 17. HeatOperation.HeatHour folds all rows
    ''' below -19 into the -20 entry and all rows above 16 into the 17 entry, so these loop bounds
    ''' and those filters must change together.
    ''' </summary>
    Public ReadOnly Property NewHeatOperation() As HeatOperation()
        Get
            Dim operations As New List(Of HeatOperation)
            For i As Integer = -20 To 17
                Dim operation As New HeatOperation(i, NewHeatCondition, _table)
                operations.Add(operation)
            Next
            Return operations.ToArray
        End Get
    End Property
    Public ReadOnly Property OldCoolOperation() As CoolOperation()
        Get
            Dim operations As New List(Of CoolOperation)
            For i As Integer = 14 To 38
                Dim operation As New CoolOperation(i, OldCoolCondition, _table)
                operations.Add(operation)
            Next
            Return operations.ToArray
        End Get
    End Property
    Public ReadOnly Property OldHeatOperation() As HeatOperation()
        Get
            Dim operations As New List(Of HeatOperation)
            For i As Integer = -20 To 17
                Dim operation As New HeatOperation(i, OldHeatCondition, _table)
                operations.Add(operation)
            Next
            Return operations.ToArray
        End Get
    End Property

    ''' <summary>
    ''' Each read rebuilds both operation arrays and their conditions, so a caller that needs the
    ''' result more than once should keep it.
    ''' </summary>
    Public ReadOnly Property NewSummary() As Summary
        Get
            Return New Summary(NewCoolOperation, NewHeatOperation)
        End Get
    End Property

    Public ReadOnly Property OldSummary() As Summary
        Get
            Return New Summary(OldCoolOperation, OldHeatOperation)
        End Get
    End Property
    ''' <summary>
    ''' Picks the coefficient by indexing the constant coefficients with _pattern.Item, reading the
    ''' entry once for Name and once for Ratio. Every condition of both models receives this object.
    ''' </summary>
    Public ReadOnly Property HeatCoefficient() As CoefficientEntity
        Get
            Dim coe As New CoefficientEntity
            coe.Name = _parameter.Constant.Coefficients(_pattern.Item).Name
            coe.Ratio = _parameter.Constant.Coefficients(_pattern.Item).Ratio
            Return coe
        End Get
    End Property
#End Region
#Region "构造函数"
    ''' <summary>
    ''' The four arguments are stored as given and every property reads them later. _table must have
    ''' the HeatDBT column that the heating hour counts filter on.
    ''' </summary>
    Public Sub New(ByVal pattern As PatternEntity, ByVal parameter As Parameter, ByVal model As ModelEntity, ByVal table As DataTable)
        _pattern = pattern
        _parameter = parameter
        _model = model
        _table = table
    End Sub
#End Region
End Class
End Namespace
