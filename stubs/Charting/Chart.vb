' A small stand-in for System.Windows.Forms.DataVisualization.Charting, written for this project
' because Mono's assembly of that name does not run. It has only the members the program calls.
' This file: the Chart control (layout, drawing, hit testing), its collections and event types.

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Const Pad As Single = 5
        Private Const TickLength As Single = 4
        Private Const PointHitRadius As Double = 6
        Private Const LineHitRadius As Double = 4

        ' Text is measured on this when a layout is needed outside painting.
        Private Shared ReadOnly MeasureImage As New Bitmap(1, 1)
        Private _painting As Boolean
        Private _palette As Color()
        ' Lowest pixel row above the bottom titles, from the last layout.
        Private _contentBottom As Single

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
            ChartAreas = New ChartElementCollection(Of ChartArea)(Me, Sub(a, c) a.Chart = c)
            Series = New SeriesCollection(Me)
            Titles = New ChartElementCollection(Of Title)(Me, Sub(t, c) t.Chart = c)
        End Sub

        ''' <summary>Raised at the end of each paint, with the Graphics the chart was drawn on.</summary>
        Public Event PostPaint As EventHandler(Of ChartPaintEventArgs)

        Public ReadOnly Property ChartAreas As ChartElementCollection(Of ChartArea)
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Titles As ChartElementCollection(Of Title)

        Public Property PaletteCustomColors As Color()
            Get
                Return _palette
            End Get
            Set(value As Color())
                _palette = value
                Changed()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Rescales the axes to the data (done at every layout anyway) and repaints.</summary>
        Public Sub ResetAutoValues()
            Changed()
        End Sub

        ''' <summary>Finds the data point nearest to a pixel; the series drawn last wins.</summary>
        Public Function HitTest(x As Integer, y As Integer) As HitTestResult
            ' This finds only data points: a pixel within 6 of a point, or within 4 of the line
            ' between two points, gives the nearer point of that pair, and anything else gives
            ' ChartElementType.Nothing. The library's HitTest also reports other elements at the
            ' pixel, such as the plotting area, axes, gridlines and titles.
            EnsureLayout()
            If ChartAreas.Count = 0 Then Return New HitTestResult()
            Dim area As ChartArea = ChartAreas(0)
            Dim bounds As RectangleF = RectangleF.Inflate(area.PlotRect, 1, 1)
            For seriesIndex As Integer = Series.Count - 1 To 0 Step -1
                Dim pts As PointF() = ScreenPoints(Series(seriesIndex), area)
                Dim best As Integer = -1
                Dim bestDistance As Double = Double.MaxValue
                For i As Integer = 0 To pts.Length - 1
                    If Not bounds.Contains(pts(i)) Then Continue For
                    Dim d As Double = Distance(x, y, pts(i))
                    If d <= PointHitRadius AndAlso d < bestDistance Then
                        best = i
                        bestDistance = d
                    End If
                    If i > 0 AndAlso bounds.Contains(pts(i - 1)) Then
                        d = SegmentDistance(x, y, pts(i - 1), pts(i))
                        If d <= LineHitRadius AndAlso d < bestDistance Then
                            best = If(Distance(x, y, pts(i - 1)) < Distance(x, y, pts(i)), i - 1, i)
                            bestDistance = d
                        End If
                    End If
                Next
                If best >= 0 Then
                    Dim s As Series = Series(seriesIndex)
                    Return New HitTestResult(ChartElementType.DataPoint, s.Points(best), best, s)
                End If
            Next
            Return New HitTestResult()
        End Function

        Friend Sub Changed()
            Invalidate()
        End Sub

        ''' <summary>Recomputes the layout for the current size, unless a paint is under way.</summary>
        Friend Sub EnsureLayout()
            If _painting Then Return
            Using g As Graphics = Graphics.FromImage(MeasureImage)
                DoLayout(g)
            End Using
        End Sub

        ' A click takes the keyboard focus, as a selectable control does, so that the form's key
        ' handlers see the keys again after a dialog has closed.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            _painting = True
            Try
                g.Clear(BackColor)
                DoLayout(g)
                Using format As New StringFormat() With {.Alignment = StringAlignment.Center}
                    For Each t As Title In Titles
                        If t.IsShown Then g.DrawString(t.Text, t.Font, Brushes.Black, t.Bounds, format)
                    Next
                End Using
                ' Only the first chart area is laid out and drawn here, while the library draws
                ' every chart area in the collection.
                If ChartAreas.Count > 0 Then DrawArea(g, ChartAreas(0))
                ' PostPaint is raised once per paint here, after everything is drawn, with no
                ' element in its arguments. The library raises it after each chart element is
                ' painted and passes that element in the arguments.
                RaiseEvent PostPaint(Me, New ChartPaintEventArgs(g))
            Finally
                _painting = False
            End Try
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Places the titles, sets the axis ranges and ticks and the plot rectangle.</summary>
        Private Sub DoLayout(g As Graphics)
            Dim top As Single = Pad
            Dim bottom As Single = Height - Pad
            For Each t As Title In Titles
                If t.IsShown AndAlso t.Docking = Docking.Top Then
                    Dim h As Single = g.MeasureString(t.Text, t.Font).Height
                    t.Bounds = New RectangleF(0, top, Width, h)
                    top += h
                End If
            Next
            For i As Integer = Titles.Count - 1 To 0 Step -1
                Dim t As Title = Titles(i)
                If t.IsShown AndAlso t.Docking = Docking.Bottom Then
                    Dim h As Single = g.MeasureString(t.Text, t.Font).Height
                    bottom -= h
                    t.Bounds = New RectangleF(0, bottom, Width, h)
                End If
            Next
            _contentBottom = bottom
            If ChartAreas.Count = 0 Then Return
            Dim area As ChartArea = ChartAreas(0)
            Dim ax As Axis = area.AxisX
            Dim ay As Axis = area.AxisY

            Dim xMin As Double = Double.NaN, xMax As Double = Double.NaN
            Dim yMin As Double = Double.NaN, yMax As Double = Double.NaN
            For Each s As Series In Series
                For Each p As DataPoint In s.Points
                    Dim y As Double = YOf(p)
                    If IsFinite(p.XValue) AndAlso IsFinite(y) Then
                        If Double.IsNaN(xMin) OrElse p.XValue < xMin Then xMin = p.XValue
                        If Double.IsNaN(xMax) OrElse p.XValue > xMax Then xMax = p.XValue
                        If Double.IsNaN(yMin) OrElse y < yMin Then yMin = y
                        If Double.IsNaN(yMax) OrElse y > yMax Then yMax = y
                    End If
                Next
            Next
            ax.SetRange(xMin, xMax, 0)
            ay.SetRange(yMin, yMax, 0.05)
            ax.MakeTicks(Math.Max(2, CInt((Width - 80) / 70)))

            ' Vertical: X labels (custom labels, else the numeric ticks) and the X axis title.
            Dim xLabelHeight As Single = 0
            Dim texts As IEnumerable(Of String) = If(ax.CustomLabels.Items.Count > 0,
                ax.CustomLabels.Items.Select(Function(l) l.Text), ax.Ticks.Select(Function(v) ax.TickText(v)))
            For Each text As String In texts
                Dim size As SizeF = g.MeasureString(text, ax.LabelStyle.Font)
                Dim radians As Double = ax.LabelStyle.Angle * Math.PI / 180
                xLabelHeight = Math.Max(xLabelHeight,
                    CSng(Math.Abs(Math.Sin(radians)) * size.Width + Math.Abs(Math.Cos(radians)) * size.Height))
            Next
            Dim xTitleHeight As Single = If(String.IsNullOrEmpty(ax.Title), 0, g.MeasureString(ax.Title, Font).Height)
            Dim plotTop As Single = top + Pad + Font.Height / 2.0F
            Dim plotBottom As Single = bottom - xTitleHeight - xLabelHeight - TickLength - 3
            ay.MakeTicks(Math.Max(2, CInt((plotBottom - plotTop) / 40)))

            ' Horizontal: Y axis title and Y labels.
            Dim yLabelWidth As Single = 0
            For Each v As Double In ay.Ticks
                yLabelWidth = Math.Max(yLabelWidth, g.MeasureString(ay.TickText(v), ay.LabelStyle.Font).Width)
            Next
            Dim yTitleWidth As Single = If(String.IsNullOrEmpty(ay.Title), 0, g.MeasureString(ay.Title, Font).Height)
            Dim plotLeft As Single = Pad + yTitleWidth + yLabelWidth + TickLength + 3
            Dim plotRight As Single = Width - Pad - 10
            area.PlotRect = New RectangleF(plotLeft, plotTop, Math.Max(1, plotRight - plotLeft), Math.Max(1, plotBottom - plotTop))
        End Sub

        Private Sub DrawArea(g As Graphics, area As ChartArea)
            Dim r As RectangleF = area.PlotRect
            Dim ax As Axis = area.AxisX
            Dim ay As Axis = area.AxisY
            Using gridPen As New Pen(Color.LightGray), axisPen As New Pen(Color.Black)
                If ax.MajorGrid.Enabled Then
                    For Each v As Double In ax.Ticks
                        Dim px As Single = CSng(ax.ToPixel(v))
                        g.DrawLine(gridPen, px, r.Top, px, r.Bottom)
                    Next
                End If
                If ay.MajorGrid.Enabled Then
                    For Each v As Double In ay.Ticks
                        Dim py As Single = CSng(ay.ToPixel(v))
                        g.DrawLine(gridPen, r.Left, py, r.Right, py)
                    Next
                End If

                Dim state As GraphicsState = g.Save()
                g.SetClip(RectangleF.Inflate(r, 1, 1))
                g.SmoothingMode = SmoothingMode.AntiAlias
                For Each s As Series In Series
                    DrawSeries(g, s, area)
                Next
                g.Restore(state)

                ' Axis lines where the other axis crosses, kept inside the plot.
                Dim lineY As Single = CSng(Math.Max(r.Top, Math.Min(r.Bottom, ay.ToPixel(ay.Crossing))))
                Dim lineX As Single = CSng(Math.Max(r.Left, Math.Min(r.Right, ax.ToPixel(ax.Crossing))))
                g.DrawLine(axisPen, r.Left, lineY, r.Right, lineY)
                g.DrawLine(axisPen, lineX, r.Top, lineX, r.Bottom)

                For Each v As Double In ay.Ticks
                    Dim py As Single = CSng(ay.ToPixel(v))
                    If ay.MajorTickMark.Enabled Then g.DrawLine(axisPen, r.Left - TickLength, py, r.Left, py)
                    Dim text As String = ay.TickText(v)
                    Dim size As SizeF = g.MeasureString(text, ay.LabelStyle.Font)
                    g.DrawString(text, ay.LabelStyle.Font, Brushes.Black, r.Left - TickLength - 3 - size.Width, py - size.Height / 2)
                Next

                Dim labelTop As Single = r.Bottom + TickLength + 3
                Dim positions As New List(Of KeyValuePair(Of Double, String))
                If ax.CustomLabels.Items.Count > 0 Then
                    For Each label As CustomLabel In ax.CustomLabels.Items
                        Dim centre As Double = (label.FromPosition + label.ToPosition) / 2
                        Dim tolerance As Double = (ax.ViewMax - ax.ViewMin) * 0.000001
                        If centre >= ax.ViewMin - tolerance AndAlso centre <= ax.ViewMax + tolerance Then
                            positions.Add(New KeyValuePair(Of Double, String)(centre, label.Text))
                        End If
                    Next
                Else
                    For Each v As Double In ax.Ticks
                        positions.Add(New KeyValuePair(Of Double, String)(v, ax.TickText(v)))
                    Next
                End If
                For Each position As KeyValuePair(Of Double, String) In positions
                    Dim px As Single = CSng(ax.ToPixel(position.Key))
                    If ax.MajorTickMark.Enabled Then g.DrawLine(axisPen, px, r.Bottom, px, r.Bottom + TickLength)
                    DrawLabel(g, position.Value, ax.LabelStyle.Font, px, labelTop, ax.LabelStyle.Angle)
                Next
            End Using

            If Not String.IsNullOrEmpty(ax.Title) Then
                Dim size As SizeF = g.MeasureString(ax.Title, Font)
                g.DrawString(ax.Title, Font, Brushes.Black, r.Left + (r.Width - size.Width) / 2, _contentBottom - size.Height)
            End If
            If Not String.IsNullOrEmpty(ay.Title) Then
                Dim size As SizeF = g.MeasureString(ay.Title, Font)
                Dim state As GraphicsState = g.Save()
                g.TranslateTransform(Pad + size.Height / 2, r.Top + r.Height / 2)
                g.RotateTransform(-90)
                g.DrawString(ay.Title, Font, Brushes.Black, -size.Width / 2, -size.Height / 2)
                g.Restore(state)
            End If
        End Sub

        Private Sub DrawSeries(g As Graphics, s As Series, area As ChartArea)
            Dim pts As PointF() = ScreenPoints(s, area)
            Dim lineColor As Color = SeriesColor(s)
            Using pen As New Pen(lineColor, Math.Max(1, s.BorderWidth))
                ' Non-finite values break the line.
                Dim run As New List(Of PointF)
                For Each p As PointF In pts
                    If Single.IsNaN(p.X) OrElse Single.IsNaN(p.Y) Then
                        If run.Count > 1 Then g.DrawLines(pen, run.ToArray())
                        run.Clear()
                    Else
                        run.Add(p)
                    End If
                Next
                If run.Count > 1 Then g.DrawLines(pen, run.ToArray())
            End Using
            If s.MarkerStyle = MarkerStyle.Circle AndAlso s.MarkerSize > 0 Then
                Dim size As Single = s.MarkerSize
                Using brush As New SolidBrush(If(s.MarkerColor.IsEmpty, lineColor, s.MarkerColor))
                    For Each p As PointF In pts
                        If Not Single.IsNaN(p.X) AndAlso Not Single.IsNaN(p.Y) Then
                            g.FillEllipse(brush, p.X - size / 2, p.Y - size / 2, size, size)
                        End If
                    Next
                End Using
            End If
        End Sub

        ''' <summary>Draws text hanging below (x, y), turned by angle degrees about that point.</summary>
        Private Shared Sub DrawLabel(g As Graphics, text As String, font As Font, x As Single, y As Single, angle As Integer)
            Dim size As SizeF = g.MeasureString(text, font)
            If angle = 0 Then
                g.DrawString(text, font, Brushes.Black, x - size.Width / 2, y)
                Return
            End If
            Dim state As GraphicsState = g.Save()
            g.TranslateTransform(x, y)
            g.RotateTransform(angle)
            ' Turned anticlockwise the text ends at the anchor; turned clockwise it starts there.
            g.DrawString(text, font, Brushes.Black, If(angle < 0, -size.Width, 0), -size.Height / 2)
            g.Restore(state)
        End Sub

        Private Function SeriesColor(s As Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            ' Every series without its own colour gets the first palette colour, or blue when
            ' there is no palette. The library gives successive series successive palette colours.
            If _palette IsNot Nothing AndAlso _palette.Length > 0 AndAlso Not _palette(0).IsEmpty Then Return _palette(0)
            Return Color.Blue
        End Function

        ''' <summary>Pixel positions of a series' points; NaN for points that have no finite value.</summary>
        Private Shared Function ScreenPoints(s As Series, area As ChartArea) As PointF()
            Dim pts(s.Points.Count - 1) As PointF
            For i As Integer = 0 To pts.Length - 1
                Dim p As DataPoint = s.Points(i)
                pts(i) = New PointF(ToScreen(area.AxisX.ToPixel(p.XValue)), ToScreen(area.AxisY.ToPixel(YOf(p))))
            Next
            Return pts
        End Function

        Private Shared Function ToScreen(value As Double) As Single
            If Not IsFinite(value) Then Return Single.NaN
            Return CSng(Math.Max(-100000, Math.Min(100000, value)))
        End Function

        Private Shared Function YOf(p As DataPoint) As Double
            If p.YValues Is Nothing OrElse p.YValues.Length = 0 Then Return Double.NaN
            Return p.YValues(0)
        End Function

        Private Shared Function IsFinite(value As Double) As Boolean
            Return Not Double.IsNaN(value) AndAlso Not Double.IsInfinity(value)
        End Function

        Private Shared Function Distance(x As Double, y As Double, p As PointF) As Double
            Return Math.Sqrt((p.X - x) ^ 2 + (p.Y - y) ^ 2)
        End Function

        Private Shared Function SegmentDistance(x As Double, y As Double, a As PointF, b As PointF) As Double
            Dim dx As Double = b.X - a.X
            Dim dy As Double = b.Y - a.Y
            Dim lengthSquared As Double = dx * dx + dy * dy
            If lengthSquared = 0 Then Return Distance(x, y, a)
            Dim t As Double = Math.Max(0, Math.Min(1, ((x - a.X) * dx + (y - a.Y) * dy) / lengthSquared))
            Return Math.Sqrt((a.X + t * dx - x) ^ 2 + (a.Y + t * dy - y) ^ 2)
        End Function

    End Class

    ''' <summary>A collection that ties its items to the chart and repaints it when it changes.</summary>
    Public Class ChartElementCollection(Of T As Class)
        Inherits Collection(Of T)

        Private ReadOnly _chart As Chart
        Private ReadOnly _attach As Action(Of T, Chart)

        Friend Sub New(chart As Chart, attach As Action(Of T, Chart))
            _chart = chart
            _attach = attach
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            _attach(item, _chart)
            _chart.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            _attach(Me(index), Nothing)
            MyBase.RemoveItem(index)
            _chart.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each item As T In Me
                _attach(item, Nothing)
            Next
            MyBase.ClearItems()
            _chart.Changed()
        End Sub

    End Class

    Public Class SeriesCollection
        Inherits ChartElementCollection(Of Series)

        Friend Sub New(chart As Chart)
            MyBase.New(chart, Sub(s, c) s.Chart = c)
        End Sub

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                For Each s As Series In Me
                    If s.Name = name Then Return s
                Next
                Throw New ArgumentException("No series is named '" & name & "'.", NameOf(name))
            End Get
        End Property

        Public Function IsUniqueName(name As String) As Boolean
            Return Not Me.Any(Function(s) s.Name = name)
        End Function

    End Class

    Public Class HitTestResult

        Friend Sub New()
            ChartElementType = ChartElementType.Nothing
            PointIndex = -1
        End Sub

        Friend Sub New(elementType As ChartElementType, point As DataPoint, index As Integer, hitSeries As Series)
            ChartElementType = elementType
            [Object] = point
            PointIndex = index
            Series = hitSeries
        End Sub

        Public ReadOnly Property ChartElementType As ChartElementType
        ''' <summary>The DataPoint that was hit.</summary>
        Public ReadOnly Property [Object] As Object
        Public ReadOnly Property PointIndex As Integer
        Public ReadOnly Property Series As Series

    End Class

    Public Class ChartPaintEventArgs
        Inherits EventArgs

        Friend Sub New(g As Graphics)
            ChartGraphics = New ChartGraphics(g)
        End Sub

        Public ReadOnly Property ChartGraphics As ChartGraphics

    End Class

    Public Class ChartGraphics

        Friend Sub New(g As Graphics)
            Graphics = g
        End Sub

        Public ReadOnly Property Graphics As Graphics

    End Class

End Namespace
