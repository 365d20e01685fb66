' A small stand-in for System.Windows.Forms.DataVisualization.Charting, written for this project
' because Mono's assembly of that name does not run. It has only the members the program calls.
' This file: the enums and the chart elements (area, axis, series, points, titles).

Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
        FastLine
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Number
    End Enum

    Public Enum Docking
        Top
        Bottom
    End Enum

    Public Enum MarkerStyle
        None
        Circle
    End Enum

    Public Enum ChartElementType
        [Nothing]
        DataPoint
    End Enum

    ''' <summary>The plot area. Only the first area of a chart is drawn; every series is drawn in it.</summary>
    Public Class ChartArea

        Public Sub New()
            AxisX = New Axis(Me, True)
            AxisY = New Axis(Me, False)
        End Sub

        Public Property Name As String = ""
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis

        Friend Property Chart As Chart
        ''' <summary>Plot rectangle in control pixels, from the chart's last layout.</summary>
        Friend Property PlotRect As RectangleF

    End Class

    ''' <summary>
    ''' An axis. Minimum and Maximum are NaN when automatic: X then spans the data, Y always spans
    ''' the data of all series with a small margin. IntervalAutoMode, IsLabelAutoFit,
    ''' IsStartedFromZero and IntervalOffsetType are only stored.
    ''' </summary>
    Public Class Axis

        Private ReadOnly _area As ChartArea
        Private ReadOnly _isX As Boolean
        Private _minimum As Double = Double.NaN
        Private _maximum As Double = Double.NaN
        Private _crossing As Double = Double.NaN

        ' Range and tick values in effect, set by the chart's layout.
        Friend ViewMin As Double = 0
        Friend ViewMax As Double = 1
        Friend ReadOnly Ticks As New List(Of Double)
        Private _tickDecimals As Integer

        Friend Sub New(area As ChartArea, isX As Boolean)
            _area = area
            _isX = isX
            CustomLabels = New CustomLabelsCollection(Me)
        End Sub

        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(value As Double)
                _minimum = value
                Changed()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(value As Double)
                _maximum = value
                Changed()
            End Set
        End Property

        ''' <summary>Value on this axis where the other axis crosses it; unset, the effective minimum.</summary>
        Public Property Crossing As Double
            Get
                If Not Double.IsNaN(_crossing) Then Return _crossing
                If _area.Chart IsNot Nothing Then _area.Chart.EnsureLayout()
                Return ViewMin
            End Get
            Set(value As Double)
                _crossing = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property CustomLabels As CustomLabelsCollection
        Public Property Title As String = ""
        Public Property IntervalAutoMode As IntervalAutoMode = IntervalAutoMode.FixedCount
        Public Property IsLabelAutoFit As Boolean = True
        Public Property IsStartedFromZero As Boolean = True
        Public Property IntervalOffsetType As DateTimeIntervalType = DateTimeIntervalType.Auto
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid()
        Public ReadOnly Property MajorTickMark As New TickMark()

        ''' <summary>
        ''' Pixel position of a value in the chart control, laid out for the current control size.
        ''' Single rather than Double so that g.DrawLine(pen, xPixel, integerY, xPixel, integerY), as the
        ''' program writes it, picks the Single overload instead of failing as ambiguous.
        ''' </summary>
        Public Function ValueToPixelPosition(value As Double) As Single
            If _area.Chart IsNot Nothing Then _area.Chart.EnsureLayout()
            Return CSng(ToPixel(value))
        End Function

        Friend Function ToPixel(value As Double) As Double
            Dim r As RectangleF = _area.PlotRect
            Dim fraction As Double = (value - ViewMin) / (ViewMax - ViewMin)
            If _isX Then Return r.Left + fraction * r.Width
            Return r.Bottom - fraction * r.Height
        End Function

        ''' <summary>Sets the effective range from the data range (NaN when there is no data).</summary>
        Friend Sub SetRange(dataMin As Double, dataMax As Double, margin As Double)
            Dim lo As Double = dataMin
            Dim hi As Double = dataMax
            If Double.IsNaN(lo) Then
                lo = 0
                hi = 1
            ElseIf hi <= lo Then
                Dim half As Double = If(lo = 0, 0.5, Math.Abs(lo) * 0.05)
                lo -= half
                hi += half
            Else
                Dim extra As Double = (hi - lo) * margin
                lo -= extra
                hi += extra
            End If
            If Not Double.IsNaN(_minimum) Then lo = _minimum
            If Not Double.IsNaN(_maximum) Then hi = _maximum
            If Not (hi > lo) Then hi = lo + 1
            ViewMin = lo
            ViewMax = hi
        End Sub

        ''' <summary>Fills Ticks with round values (steps of 1, 2 or 5 times a power of ten).</summary>
        Friend Sub MakeTicks(maxCount As Integer)
            Ticks.Clear()
            Dim raw As Double = (ViewMax - ViewMin) / Math.Max(1, maxCount)
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim ratio As Double = raw / magnitude
            Dim stepSize As Double = magnitude * If(ratio <= 1, 1, If(ratio <= 2, 2, If(ratio <= 5, 5, 10)))
            _tickDecimals = Math.Max(0, CInt(-Math.Floor(Math.Log10(stepSize) + 0.000000001)))
            Dim first As Double = Math.Ceiling(ViewMin / stepSize - 0.000000001) * stepSize
            Dim i As Integer = 0
            Do
                Dim value As Double = Math.Round(first + i * stepSize, Math.Min(15, _tickDecimals)) + 0.0
                If value > ViewMax + stepSize * 0.000000001 Then Exit Do
                Ticks.Add(value)
                i += 1
            Loop
        End Sub

        Friend Function TickText(value As Double) As String
            Return value.ToString("F" & _tickDecimals)
        End Function

        Friend Sub Changed()
            If _area.Chart IsNot Nothing Then _area.Chart.Changed()
        End Sub

    End Class

    Public Class LabelStyle
        ''' <summary>Text angle in degrees; -90 reads upwards.</summary>
        Public Property Angle As Integer
        Public Property Font As Font = Control.DefaultFont
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
    End Class

    ''' <summary>Axis labels drawn at the centre of a value range instead of the numeric ticks.</summary>
    Public Class CustomLabelsCollection

        Private ReadOnly _axis As Axis
        Friend ReadOnly Items As New List(Of CustomLabel)

        Friend Sub New(axis As Axis)
            _axis = axis
        End Sub

        Public Sub Add(fromPosition As Double, toPosition As Double, text As String)
            Items.Add(New CustomLabel With {.FromPosition = fromPosition, .ToPosition = toPosition, .Text = text})
            _axis.Changed()
        End Sub

        Public Sub Clear()
            Items.Clear()
            _axis.Changed()
        End Sub

    End Class

    Friend Class CustomLabel
        Public FromPosition As Double
        Public ToPosition As Double
        Public Text As String
    End Class

    ''' <summary>A data series, drawn as a polyline (Line and FastLine alike).</summary>
    Public Class Series

        Private ReadOnly _customProperties As New Dictionary(Of String, String)
        Private _color As Color
        Private _borderWidth As Integer = 1
        Private _markerStyle As MarkerStyle = MarkerStyle.None

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public ReadOnly Property Points As DataPointCollection
        Public Property MarkerSize As Integer = 5
        Public Property MarkerColor As Color

        ''' <summary>Line colour; when empty the chart's first palette colour, else blue.</summary>
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Changed()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value
                Changed()
            End Set
        End Property

        Public Property MarkerStyle As MarkerStyle
            Get
                Return _markerStyle
            End Get
            Set(value As MarkerStyle)
                _markerStyle = value
                Changed()
            End Set
        End Property

        ''' <summary>Custom properties such as "LineTension"; stored only.</summary>
        Default Public Property Item(name As String) As String
            Get
                Dim value As String = Nothing
                Return If(_customProperties.TryGetValue(name, value), value, "")
            End Get
            Set(value As String)
                _customProperties(name) = value
            End Set
        End Property

        Friend Property Chart As Chart

        Friend Sub Changed()
            If Chart IsNot Nothing Then Chart.Changed()
        End Sub

    End Class

    Public Class DataPoint

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = New Double() {yValue}
        End Sub

        Public Property XValue As Double
        Public Property YValues As Double()

    End Class

    ''' <summary>The points of a series; adding or clearing repaints the chart.</summary>
    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Private ReadOnly _series As Series

        Friend Sub New(series As Series)
            _series = series
        End Sub

        Public Sub AddXY(xValue As Double, yValue As Double)
            Add(New DataPoint(xValue, yValue))
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            _series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Changed()
        End Sub

    End Class

    ''' <summary>A title above (Docking Top) or below (Docking Bottom) the plot; may hold several lines.</summary>
    Public Class Title

        Private _text As String = ""
        Private _visible As Boolean = True

        Public Property Name As String = ""
        Public Property Docking As Docking = Docking.Top
        Public Property Font As Font = Control.DefaultFont

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Friend Property Chart As Chart
        Friend Property Bounds As RectangleF

        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _visible AndAlso Not String.IsNullOrEmpty(_text)
            End Get
        End Property

        Private Sub Changed()
            If Chart IsNot Nothing Then Chart.Changed()
        End Sub

    End Class

End Namespace
