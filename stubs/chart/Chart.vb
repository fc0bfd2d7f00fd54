' Stand-in for the chart control of System.Windows.Forms.DataVisualization (a renderer that Mono
' lacks): it keeps the series, draws each as a line or as points with their labels, the axis
' titles and the legend, and shows the zoomed view. Only the members that Form3 uses are here.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Draws a chart by hand inside a plain Control: the chart keeps its areas and series, paints
    ''' each series as a line or as dots over the first area's view range, and each axis's scale
    ''' view returns either the zoomed range or the span of all points.
    ''' </summary>
    Public Enum SeriesChartType
        Point = 0
        Line = 3
    End Enum

    Public Enum IntervalAutoMode
        FixedCount = 0
        VariableCount = 1
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartAreaCollection(Me)
        Public ReadOnly Property Legends As New Collection(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection(Me)

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>The plot rectangle: room left for the Y title, below for the X title, right for the legend.</summary>
        Friend ReadOnly Property PlotArea As Rectangle
            Get
                Return New Rectangle(60, 20, Math.Max(1, Width - 240), Math.Max(1, Height - 70))
            End Get
        End Property

        ''' <summary>The smallest and largest X (or Y) of all points, 0 to 1 without points.</summary>
        Friend Sub DataRange(isX As Boolean, ByRef low As Double, ByRef high As Double)
            low = Double.MaxValue : high = Double.MinValue
            For Each s As Series In Series
                For Each p As DataPoint In s.Points
                    Dim v As Double = If(isX, p.XValue, p.YValue)
                    low = Math.Min(low, v) : high = Math.Max(high, v)
                Next
            Next
            If low > high Then low = 0 : high = 1
            If low = high Then high = low + 1
        End Sub

        ''' <summary>
        ''' Only the first chart area is painted, and every series is drawn into it and listed in
        ''' the legend, whatever its ChartArea or Legend name and even with no Legend added; the
        ''' library places each series in its named area and legend.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return
            Dim g As Graphics = e.Graphics
            Dim area As ChartArea = ChartAreas(0)
            Dim r As Rectangle = PlotArea
            g.DrawRectangle(Pens.Black, r)
            Dim x0 = area.AxisX.ScaleView.ViewMinimum, x1 = area.AxisX.ScaleView.ViewMaximum
            Dim y0 = area.AxisY.ScaleView.ViewMinimum, y1 = area.AxisY.ScaleView.ViewMaximum
            g.DrawString(Format(x0, "0.#"), Font, Brushes.Black, r.Left, r.Bottom + 2)
            g.DrawString(Format(x1, "0.#"), Font, Brushes.Black, r.Right - 30, r.Bottom + 2)
            g.DrawString(Format(y0, "0.#"), Font, Brushes.Black, 2, r.Bottom - 12)
            g.DrawString(Format(y1, "0.#"), Font, Brushes.Black, 2, r.Top)
            g.DrawString(area.AxisX.Title, Font, Brushes.Black, r.Left + r.Width \ 2 - 40, r.Bottom + 20)
            g.TranslateTransform(20, r.Top + r.Height \ 2 + 40)
            g.RotateTransform(-90)
            g.DrawString(area.AxisY.Title, Font, Brushes.Black, 0, 0)
            g.ResetTransform()
            g.SetClip(r)
            For Each s As Series In Series
                Dim last As PointF = Nothing, hasLast As Boolean = False
                Using pen As New Pen(s.Color, 2), brush As New SolidBrush(s.Color)
                    For Each p As DataPoint In s.Points
                        Dim q As New PointF(CSng(r.Left + (p.XValue - x0) / (x1 - x0) * r.Width), CSng(r.Bottom - (p.YValue - y0) / (y1 - y0) * r.Height))
                        If s.ChartType = SeriesChartType.Line Then
                            If hasLast Then g.DrawLine(pen, last, q)
                        Else
                            g.FillEllipse(brush, q.X - 3, q.Y - 3, 6, 6)
                        End If
                        If p.Label <> "" Then g.DrawString(p.Label, Font, Brushes.Black, q.X + 3, q.Y - 14)
                        last = q : hasLast = True
                    Next
                End Using
            Next
            g.ResetClip()
            Dim y As Integer = r.Top
            For Each s As Series In Series
                Using brush As New SolidBrush(s.Color)
                    g.FillRectangle(brush, r.Right + 15, y + 3, 20, 8)
                End Using
                g.DrawString(s.Name, Font, Brushes.Black, r.Right + 40, y)
                y += 16
            Next
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits Collection(Of ChartArea)
        Private ReadOnly chart As Chart

        Friend Sub New(owner As Chart)
            chart = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ChartArea)
            item.Chart = chart
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)
        Private ReadOnly chart As Chart

        Friend Sub New(owner As Chart)
            chart = owner
        End Sub

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            MyBase.InsertItem(index, item)
            chart.Invalidate()
        End Sub
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property CursorY As New Cursor
        Friend Property Chart As Chart

        Public Sub New()
            AxisX = New Axis(Me, True)
            AxisY = New Axis(Me, False)
        End Sub
    End Class

    ''' <summary>
    ''' Cursor settings are only stored here, so no one can select a range with the mouse, unlike
    ''' the library, where IsUserSelectionEnabled lets the user drag out a selection.
    ''' </summary>
    Public Class Cursor
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
        Public Property AutoScroll As Boolean
    End Class

    Public Class Axis
        Friend ReadOnly Area As ChartArea
        Friend ReadOnly IsX As Boolean
        Public Property Title As String = ""
        Public Property IntervalAutoMode As IntervalAutoMode
        ''' <summary>
        ''' Grid intervals and the scroll bar setting are kept but never drawn here, whereas the
        ''' library draws grid lines and tick marks.
        ''' </summary>
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New Grid
        Public ReadOnly Property ScrollBar As New AxisScrollBar
        Public ReadOnly Property ScaleView As AxisScaleView

        Friend Sub New(owner As ChartArea, horizontal As Boolean)
            Area = owner
            IsX = horizontal
            ScaleView = New AxisScaleView(Me)
        End Sub

        ''' <summary>The axis value at a pixel of the chart, in the view that is shown.</summary>
        Public Function PixelPositionToValue(position As Double) As Double
            Dim r As Rectangle = Area.Chart.PlotArea
            If IsX Then Return ScaleView.ViewMinimum + (position - r.Left) / r.Width * (ScaleView.ViewMaximum - ScaleView.ViewMinimum)
            Return ScaleView.ViewMinimum + (r.Bottom - position) / r.Height * (ScaleView.ViewMaximum - ScaleView.ViewMinimum)
        End Function
    End Class

    Public Class Grid
        Public Property Interval As Double
    End Class

    Public Class AxisScrollBar
        Public Property IsPositionedInside As Boolean
    End Class

    Public Class AxisScaleView
        Private ReadOnly axis As Axis
        Private zoomed As Boolean
        Private low, high As Double
        Public Property Zoomable As Boolean
        Public Property MinSize As Double

        Friend Sub New(owner As Axis)
            axis = owner
        End Sub

        Public ReadOnly Property ViewMinimum As Double
            Get
                If zoomed Then Return low
                Dim a, b As Double
                axis.Area.Chart.DataRange(axis.IsX, a, b)
                Return a
            End Get
        End Property

        Public ReadOnly Property ViewMaximum As Double
            Get
                If zoomed Then Return high
                Dim a, b As Double
                axis.Area.Chart.DataRange(axis.IsX, a, b)
                Return b
            End Get
        End Property

        ''' <summary>Shows low to high on this axis, never narrower than MinSize.</summary>
        Public Sub Zoom(viewStart As Double, viewEnd As Double)
            If Not Zoomable Then Return
            If viewEnd - viewStart < MinSize Then viewEnd = viewStart + MinSize
            low = viewStart : high = viewEnd : zoomed = True
            axis.Area.Chart.Invalidate()
        End Sub

        Public Sub ZoomReset()
            zoomed = False
            axis.Area.Chart.Invalidate()
        End Sub
    End Class

    Public Class Legend
        Public Property Name As String
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Legend As String
        ''' <summary>
        ''' These defaults differ from the library, where a new series is a column chart and takes
        ''' its colour from the palette.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property Color As Color = Color.Blue
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint With {.XValue = xValue, .YValue = yValue})
            Return Count - 1
        End Function
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValue As Double
        Public Property Label As String = ""
    End Class
End Namespace
