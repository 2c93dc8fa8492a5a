' Wraps a TeeChart TChart so callers can load a chart template, feed points into its series, clear
' them, resize the chart, set its header title, and render it as a bitmap or metafile. Ownership
' decides disposal. The parameterless constructor creates its own chart and disposes it, while a
' chart supplied by the caller is never disposed here.
Option Strict On
Option Explicit On
Option Infer Off

Imports Steema.TeeChart
Imports Steema.TeeChart.Styles

Namespace Graphics
Public Class ChartGraphics
    Implements IDisposable
    Private _baseChart As TChart
    Private _isDispose As Boolean = False
    Public Sub New()
        Me.New(New TChart)
        ' Set only by this constructor, marking the chart as owned by this wrapper.
        _isDispose = True
    End Sub
    Public Sub New(baseChart As TChart)
        _baseChart = baseChart
    End Sub

    Public Sub Load(path As String)
        _baseChart.Import.Template.Load(path)
    End Sub

    Public Sub AddValue(name As String, x As Double, y As Double)
        ' Series are found by title, so the loaded template must define a series with this name.
        Dim series As Series = _baseChart.Series.WithTitle(name)
        series.Add(x, y)
    End Sub

    Public Sub AddValue(index As Integer, x As Double, y As Double)
        ' The index is the series' position in the chart's series list.
        _baseChart.Series(index).Add(x, y)
    End Sub

    Public Sub Clear()
        For Each series As Series In _baseChart.Series
            series.Clear()
        Next
    End Sub

    Public Function GetBitmap() As System.Drawing.Bitmap
        Return _baseChart.Bitmap
    End Function

    Public Function GetMetafile() As System.Drawing.Imaging.Metafile
        Return _baseChart.Metafile
    End Function

    Public Function GetTitle() As String
        Return _baseChart.Chart.Header.Text
    End Function

    Public Sub SetSize(width As Integer, height As Integer)
        _baseChart.Width = width
        _baseChart.Height = height
        ' Refresh redraws the chart at the new size before the next GetBitmap or GetMetafile.
        _baseChart.Refresh()
    End Sub

    Public Sub SetTitle(title As String)
        _baseChart.Chart.Header.Text = title
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' 检测冗余的调用

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' 释放其他状态(托管对象)。
                If _isDispose Then
                    _baseChart.Dispose()
                End If
            End If
        End If
        ' Set on every call, so a second Dispose does nothing.
        Me.disposedValue = True
    End Sub

    ' 添加此代码是为了正确实现可处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 不要更改此代码。请将清理代码放入上面的 Dispose(disposing As Boolean) 中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
