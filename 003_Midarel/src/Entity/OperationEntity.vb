' Report entity keyed by GroupNo and TenantNo that carries an on/off count and an operation time.
' It also holds two matching sets of five Long totals, one prefixed In and one Out.
Namespace Entity

    Public Class OperationEntity
        Inherits ReportEntity

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Sets ReportType after the base constructor has run, so the given type replaces any value
        ''' the base assigned.
        ''' </summary>
        Public Sub New(ByVal reportType As ReportType)
            MyBase.New()
            Me.ReportType = reportType
        End Sub

#End Region

#Region "Properties"

        Public Property GroupNo As Integer

        Public Property TenantNo As Integer

        Public Property OnOffCount As Long

        Public Property OperationTime As Long

        Public Property InOperationHours As Long
        Public Property InCompressorEquivalent As Long
        Public Property InFanEquivalent As Long
        Public Property InIndoorHeaterHours As Long
        Public Property InOutdoorHeaterHours As Long

        Public Property OutOperationHours As Long
        Public Property OutCompressorEquivalent As Long
        Public Property OutFanEquivalent As Long
        Public Property OutIndoorHeaterHours As Long
        Public Property OutOutdoorHeaterHours As Long

#End Region

    End Class

End Namespace
