' Report entity carrying a pulse count and a setting type, with a constructor that also stamps the
' given report type on the base entity.
Namespace Entity

    Public Class LastPulseEntity

        Inherits ReportEntity

#Region "Constructors"

        Public Sub New()
            MyBase.New()

        End Sub

        Public Sub New(ByVal reportType As ReportType)
            MyBase.New()
            Me.ReportType = reportType
        End Sub

#End Region

#Region "Properties"


        Public Property PulseCount() As Long

        Public Property SettingType() As Long

#End Region

    End Class

End Namespace
