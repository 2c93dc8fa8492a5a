' Collection of entities that each record a file's date parts, a count and a report type, with a
' helper that turns the stored parts back into a DateTime.
Imports PSC.Framework

Namespace Entity

    Public Class ActualFileCollection
        Inherits Collections.GenericCollection(Of ActualFileEntity)

    End Class

    Public Class ActualFileEntity
        Inherits AbstractEntity

        Dim _year As Integer
        Dim _month As Integer
        Dim _day As Integer
        Dim _count As Integer
        Dim _reportType As ReportType

        Public Property Year() As Integer
            Get
                Return _year
            End Get
            Set(ByVal Value As Integer)
                _year = Value
            End Set
        End Property
        Public Property Month() As Integer
            Get
                Return _month
            End Get
            Set(ByVal Value As Integer)
                _month = Value
            End Set
        End Property
        Public Property Day() As Integer
            Get
                Return _day
            End Get
            Set(ByVal Value As Integer)
                _day = Value
            End Set
        End Property
        Public Property Count() As Integer
            Get
                Return _count
            End Get
            Set(ByVal Value As Integer)
                _count = Value
            End Set
        End Property
        Public Property ReportType() As ReportType
            Get
                Return _reportType
            End Get
            Set(ByVal Value As ReportType)
                _reportType = Value
            End Set
        End Property

        ''' <summary>
        ''' A new entity defaults to the current local date, a zero count and ReportType.None.
        ''' </summary>
        Public Sub New()
            Dim dt As DateTime = DateTime.Now
            _year = dt.Year
            _month = dt.Month
            _day = dt.Day
            _count = 0
            _reportType = ReportType.None
        End Sub

        ''' <summary>
        ''' A Day of zero marks a month-level entry, so the first of that month is returned; for
        ''' example, Month 3 with Day 0 gives the 1st of March. An out-of-range part such as Month 0
        ''' makes the DateTime constructor throw ArgumentOutOfRangeException.
        ''' </summary>
        Public Function GetFileDate() As DateTime
            If _day <> 0 Then
                Return New DateTime(Me._year, Me._month, Me._day)
            Else
                Return New DateTime(Me._year, Me._month, 1)
            End If
        End Function

    End Class

End Namespace
