Namespace Entity

    Public Class MeaterReaderEntity
        Inherits Midarel.Entity.ReportEntity

#Region "Constructors"

        Public Sub New()
            MyBase.New()

        End Sub


#End Region


#Region "Properties"

        Public Property Year() As Integer = 0

        Public Property Month() As Integer = 0

        ''' <summary>
        ''' Always a two-element array. Callers write into Day(0) and Day(1) because the array
        ''' itself cannot be replaced.
        ''' </summary>
        Public ReadOnly Property Day() As Integer()
            Get
                Return _day
            End Get
        End Property
        Dim _day As Integer() = New Integer() {0, 0}


        ''' <summary>
        ''' Zero or negative shows as empty text, so an unset day prints blank. For example, Day(0)
        ''' = 15 gives "15". Setting text that is not a number sets 0.
        ''' </summary>
        Public Property Day1() As String
            Get
                Dim result As String = String.Empty
                If Me.Day(0) > 0 Then result = (Me.Day(0)).ToString()
                Return result
            End Get
            Set(ByVal value As String)
                Integer.TryParse(value, Me.Day(0))
            End Set
        End Property

        ''' <summary>
        ''' Same rule as Day1, applied to Day(1).
        ''' </summary>
        Public Property Day2() As String
            Get
                Dim result As String = String.Empty
                If Me.Day(1) > 0 Then result = (Me.Day(1)).ToString()
                Return result
            End Get
            Set(ByVal value As String)
                Integer.TryParse(value, Me.Day(1))
            End Set
        End Property

#End Region

    End Class

End Namespace
