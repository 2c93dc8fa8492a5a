' Report collection that adds hour, minute and day values, each zero until set.
Namespace Entity

    Public Class MeaterReaderCollection
        Inherits Midarel.Entity.ReportCollection

#Region "Properties"

        Public Property Hour() As Integer = 0

        Public Property Minute() As Integer = 0

        Public Property Day() As Integer = 0

#End Region

    End Class

End Namespace
