' Counts the DataTable rows whose HeatDBT value belongs to one outdoor heating temperature; the
' one-room and two-room calculations scale their hourly results by this count.
Namespace Calculater
Partial Public Class HeatOperation
    Private _celsius As Integer
    Private _condition As HeatCondition
    Private _table As DataTable
    Public ReadOnly Property HeatHour() As Double
        Get
            ' The Start check comes first, so an entry at or above the start temperature gets 0
            ' even when it is -20 or 17. The -20 entry absorbs rows between -99 and -19 exclusive,
            ' the 17 entry absorbs rows between 16 and 99 exclusive, and any other degree, such as
            ' 5, counts only the rows with HeatDBT = 5.
            If _celsius >= _condition.Temperature.Start Then
                Return 0
            ElseIf _celsius <= -20 Then
                Return _table.Select(String.Format("(HeatDBT < -19 AND HeatDBT > -99)")).Length
            ElseIf _celsius >= 17 Then
                Return _table.Select(String.Format("(HeatDBT > 16 AND HeatDBT < 99)")).Length
            Else
                Return _table.Select(String.Format("HeatDBT = {0}", _celsius)).Length
            End If
        End Get
    End Property
    Public Sub New(ByVal celsius As Integer, ByVal condition As HeatCondition, ByVal table As DataTable)
        _celsius = celsius
        _condition = condition
        _table = table
    End Sub
End Class
End Namespace
