' Stand-in for Steema.TeeChart.Styles.Series (a chart renderer product, not to be had): a titled
' list of (x, y) points.
Imports System.Drawing

Namespace Styles

    Public Class Series

        Private ReadOnly _points As New List(Of PointF)

        Public Sub New(ByVal title As String)
            Me.Title = title
        End Sub

        Public Property Title() As String

        Public ReadOnly Property Points() As IList(Of PointF)
            Get
                Return _points
            End Get
        End Property

        Public Sub Add(ByVal x As Double, ByVal y As Double)
            _points.Add(New PointF(CSng(x), CSng(y)))
        End Sub

        Public Sub Clear()
            _points.Clear()
        End Sub

    End Class

End Namespace
