' Stand-in for Steema.TeeChart (a chart renderer product, not to be had): a plain chart that reads
' its own template file (a title and the series' titles), keeps the points added to each series and
' draws them as lines on a Bitmap, or records the same drawing in a Metafile. Under Mono's
' libgdiplus a recorded metafile stays empty, so a picture made from Metafile is blank there.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Xml
Imports Steema.TeeChart.Styles

Public Class TChart
    Implements IDisposable

    Private ReadOnly _series As New SeriesCollection
    Private ReadOnly _chart As New Chart
    Private ReadOnly _import As Import

    Public Property Width() As Integer = 400
    Public Property Height() As Integer = 250

    Public Sub New()
        _import = New Import(Me)
    End Sub

    Public ReadOnly Property Series() As SeriesCollection
        Get
            Return _series
        End Get
    End Property

    Public ReadOnly Property Chart() As Chart
        Get
            Return _chart
        End Get
    End Property

    Public ReadOnly Property Import() As Import
        Get
            Return _import
        End Get
    End Property

    Public ReadOnly Property Bitmap() As Bitmap
        Get
            Dim picture As New Bitmap(Width, Height)
            Using canvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(picture)
                Draw(canvas)
            End Using
            Return picture
        End Get
    End Property

    Public ReadOnly Property Metafile() As Metafile
        Get
            Dim record As Metafile
            Using reference As New Bitmap(1, 1)
                Using referenceCanvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(reference)
                    Dim hdc As IntPtr = referenceCanvas.GetHdc()
                    record = New Metafile(hdc, New Rectangle(0, 0, Width, Height), MetafileFrameUnit.Pixel, EmfType.EmfPlusDual)
                    referenceCanvas.ReleaseHdc(hdc)
                End Using
            End Using
            Using canvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(record)
                Draw(canvas)
            End Using
            Return record
        End Get
    End Property

    ''' <summary>Nothing is cached between drawings, so there is nothing to redraw.</summary>
    Public Sub Refresh()
    End Sub

    ''' <summary>The title on top, then every series as a line over the axes' common range.</summary>
    Private Sub Draw(ByVal canvas As System.Drawing.Graphics)
        Dim colors As Color() = {Color.RoyalBlue, Color.OrangeRed, Color.SeaGreen, Color.Goldenrod}
        canvas.Clear(Color.White)
        Using font As New Font(FontFamily.GenericSansSerif, 9)
            canvas.DrawString(_chart.Header.Text, font, Brushes.Black, 4, 2)
            Dim area As New Rectangle(40, 24, Math.Max(Width - 50, 1), Math.Max(Height - 44, 1))
            canvas.DrawRectangle(Pens.Gray, area)
            Dim points As New List(Of PointF)
            For Each item As Series In _series
                points.AddRange(item.Points)
            Next
            If points.Count = 0 Then
                Exit Sub
            End If
            Dim minX As Single = points.Min(Function(p) p.X)
            Dim maxX As Single = Math.Max(points.Max(Function(p) p.X), minX + 1)
            Dim maxY As Single = Math.Max(points.Max(Function(p) p.Y), 1)
            canvas.DrawString(minX.ToString(), font, Brushes.Black, area.Left, area.Bottom + 2)
            canvas.DrawString(maxX.ToString(), font, Brushes.Black, area.Right - 20, area.Bottom + 2)
            canvas.DrawString(maxY.ToString(), font, Brushes.Black, 2, area.Top)
            For index As Integer = 0 To _series.Count - 1
                Dim line As New List(Of PointF)
                For Each p As PointF In _series(index).Points
                    line.Add(New PointF(area.Left + (p.X - minX) / (maxX - minX) * area.Width, area.Bottom - p.Y / maxY * area.Height))
                Next
                Using pen As New Pen(colors(index Mod colors.Length), 2)
                    If line.Count > 1 Then
                        canvas.DrawLines(pen, line.ToArray())
                    End If
                    canvas.DrawString(_series(index).Title, font, pen.Brush, area.Right - 120, area.Top + 4 + index * 14)
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' This stub's Dispose only empties the series list. The real TChart is a Windows Forms
    ''' control, and its Dispose also releases the control and its resources.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _series.Clear()
    End Sub

End Class

Public Class Chart

    Private ReadOnly _header As New Header

    Public ReadOnly Property Header() As Header
        Get
            Return _header
        End Get
    End Property

End Class

Public Class Header

    Public Property Text() As String = String.Empty

End Class

Public Class Import

    Private ReadOnly _template As Template

    Friend Sub New(ByVal chart As TChart)
        _template = New Template(chart)
    End Sub

    Public ReadOnly Property Template() As Template
        Get
            Return _template
        End Get
    End Property

End Class

''' <summary>
''' The stand-in's own template file: &lt;Chart Title="..."&gt;&lt;Series Title="..."/&gt;...&lt;/Chart&gt;.
''' </summary>
Public Class Template

    Private ReadOnly _chart As TChart

    Friend Sub New(ByVal chart As TChart)
        _chart = chart
    End Sub

    Public Sub Load(ByVal path As String)
        Dim document As New XmlDocument()
        document.Load(path)
        _chart.Chart.Header.Text = document.DocumentElement.GetAttribute("Title")
        _chart.Series.Clear()
        For Each node As XmlElement In document.DocumentElement.SelectNodes("Series")
            _chart.Series.Add(New Series(node.GetAttribute("Title")))
        Next
    End Sub

End Class

Public Class SeriesCollection
    Inherits System.Collections.ObjectModel.Collection(Of Series)

    Public Function WithTitle(ByVal title As String) As Series
        Return Me.FirstOrDefault(Function(item) item.Title = title)
    End Function

End Class
