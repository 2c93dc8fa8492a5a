' Stand-in for Infragistics.Documents.Utils.Converter (a document product, not to be had): unit
' conversions between points, twips (1/20 point) and pixels at 96 dpi.
Namespace Documents.Utils

    Public NotInheritable Class Converter

        Private Sub New()
        End Sub

        Public Shared Function PointsToTwips(ByVal points As Single) As Single
            Return points * 20.0F
        End Function

        Public Shared Function TwipsToPoints(ByVal twips As Single) As Single
            Return twips / 20.0F
        End Function

        Public Shared Function PixelsToPoints(ByVal pixels As Single) As Single
            Return pixels * 72.0F / 96.0F
        End Function

        Public Shared Function PointsToPixels(ByVal points As Single) As Single
            Return points * 96.0F / 72.0F
        End Function

    End Class

End Namespace
