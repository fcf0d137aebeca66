' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's Chart is not implemented):
' only the members the program uses; it draws each series as lines over time and zooms the time
' axis on a mouse drag.
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
        FastLine
    End Enum
    Public Enum ChartValueType
        Auto
        [Double]
        DateTime
    End Enum
    Public Enum DateTimeIntervalType
        Auto
        Seconds
        Minutes
    End Enum
    Public Enum ChartDashStyle
        NotSet
        Solid
        Dot
    End Enum
    Public Enum ScrollBarButtonStyles
        None
        SmallScroll
        All
    End Enum

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Sub New()
            YValues = {0}
        End Sub
        Public Sub New(x As Double, y As Double)
            XValue = x
            YValues = {y}
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)
        Friend Owner As Chart
        Public Sub AddXY(x As Object, y As Double)
            Add(New DataPoint(If(TypeOf x Is DateTime, CType(x, DateTime).ToOADate, CDbl(x)), y))
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        ''' <summary>
        ''' SuspendUpdates does nothing in this stub, so each AddXY still repaints at once, unlike
        ''' the library, which holds back redrawing until ResumeUpdates.
        ''' </summary>
        Public Sub SuspendUpdates()
        End Sub
        Public Sub ResumeUpdates()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property LegendText As String
        Public Property ChartType As SeriesChartType
        Public Property XValueType As ChartValueType
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits List(Of Series)
        Friend Owner As Chart
        Public Overloads Sub Add(series As Series)
            series.Points.Owner = Owner
            MyBase.Add(series)
        End Sub
        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name, .LegendText = name}
            Add(s)
            Return s
        End Function
        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class Legend
        Public Property Name As String
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
    End Class

    Public Class AxisScrollBar
        Public Property ButtonStyle As ScrollBarButtonStyles
    End Class

    ''' <summary>The visible part of an axis: each zoom is stacked, ZoomReset takes levels off.</summary>
    Public Class AxisScaleView
        Friend ReadOnly Levels As New Stack(Of Tuple(Of Double, Double))
        Public Property Zoomable As Boolean
        Public ReadOnly Property IsZoomed As Boolean
            Get
                Return Levels.Count > 0
            End Get
        End Property
        Public Sub Zoom(viewStart As Double, viewEnd As Double)
            Levels.Push(Tuple.Create(Math.Min(viewStart, viewEnd), Math.Max(viewStart, viewEnd)))
        End Sub
        Public Sub ZoomReset()
            ZoomReset(1)
        End Sub
        Public Sub ZoomReset(numberOfViews As Integer)
            For i = 1 To numberOfViews
                If Levels.Count = 0 Then Exit For
                Levels.Pop()
            Next
        End Sub
    End Class

    Public Class Axis
        Public Property Title As String = ""
        ''' <summary>
        ''' Interval, Minimum, Maximum and IsLogarithmic are only stored here: OnPaint fits a linear
        ''' y scale to the points in view, unlike the library, which honours set bounds and a log
        ''' scale.
        ''' </summary>
        Public Property Interval As Double = Double.NaN
        Public Property IntervalType As DateTimeIntervalType
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property IsLogarithmic As Boolean
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property ScaleView As New AxisScaleView
        ''' <summary>
        ''' Scroll bar settings are kept but no scroll bar is ever drawn, unlike the library, which
        ''' shows one on a zoomed axis.
        ''' </summary>
        Public ReadOnly Property ScrollBar As New AxisScrollBar
    End Class

    Public Class Cursor
        ''' <summary>
        ''' IsUserEnabled has no effect in this stub and no cursor line is drawn; only the selection
        ''' drag of CursorX is used.
        ''' </summary>
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
        Public Property LineColor As Color = Color.Red
        Public Property LineWidth As Integer = 1
        Public Property LineDashStyle As ChartDashStyle
        Public Property Interval As Double
    End Class

    Public Class ChartArea
        Friend Owner As Chart
        Public Property Name As String
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property CursorY As New Cursor
        Public Sub RecalculateAxesScale()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits List(Of ChartArea)
        Friend Owner As Chart
        Public Overloads Sub Add(area As ChartArea)
            area.Owner = Owner
            MyBase.Add(area)
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Legends As New List(Of Legend)
        Private Shared ReadOnly Palette As Color() = {Color.RoyalBlue, Color.DarkOrange, Color.SeaGreen, Color.Crimson}
        Private dragStart As Integer = -1, dragNow As Integer
        Private Const Left = 60, Top = 30, Right = 20, Bottom = 50

        Public Sub New()
            ChartAreas.Owner = Me
            Series.Owner = Me
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private ReadOnly Property Plot As Rectangle
            Get
                Return New Rectangle(Left, Top, Math.Max(1, Width - Left - Right), Math.Max(1, Height - Top - Bottom))
            End Get
        End Property

        ''' <summary>The x range shown: the latest zoom, else the extent of all points.</summary>
        Private Function XRange() As Tuple(Of Double, Double)
            Dim area = ChartAreas.FirstOrDefault
            If area IsNot Nothing AndAlso area.AxisX.ScaleView.IsZoomed Then Return area.AxisX.ScaleView.Levels.Peek
            Dim xs = Series.SelectMany(Function(s) s.Points).Select(Function(p) p.XValue).ToList
            If xs.Count = 0 Then Return Tuple.Create(0.0, 1.0)
            Return Tuple.Create(xs.Min, If(xs.Max > xs.Min, xs.Max, xs.Min + 1))
        End Function

        Private Function ToX(value As Double, range As Tuple(Of Double, Double)) As Single
            Return CSng(Plot.Left + (value - range.Item1) / (range.Item2 - range.Item1) * Plot.Width)
        End Function

        Private Function FromX(pixel As Integer, range As Tuple(Of Double, Double)) As Double
            Return range.Item1 + (pixel - Plot.Left) / CDbl(Plot.Width) * (range.Item2 - range.Item1)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim area = ChartAreas.FirstOrDefault
            Dim range = XRange()
            Dim shown = Series.SelectMany(Function(s) s.Points).Where(Function(p) p.XValue >= range.Item1 And p.XValue <= range.Item2).Select(Function(p) p.YValues(0)).ToList
            Dim yMin = If(shown.Count > 0, shown.Min, 0), yMax = If(shown.Count > 0, shown.Max, 1)
            If yMax <= yMin Then yMax = yMin + 1
            g.DrawRectangle(Pens.Gray, Plot)
            Using small As New Font(Font.FontFamily, 8)
                g.DrawString(yMax.ToString(If(area IsNot Nothing, area.AxisY.LabelStyle.Format, "g")), small, Brushes.Black, 2, Plot.Top - 6)
                g.DrawString(yMin.ToString(If(area IsNot Nothing, area.AxisY.LabelStyle.Format, "g")), small, Brushes.Black, 2, Plot.Bottom - 6)
                If area IsNot Nothing Then g.DrawString(area.AxisY.Title, small, Brushes.Black, 2, Plot.Top + Plot.Height \ 2)
                Dim format = If(area IsNot Nothing, area.AxisX.LabelStyle.Format, "")
                ' X labels always read the values as OLE Automation dates, whatever XValueType
                ' says, unlike the library, which formats them by value type.
                g.DrawString(DateTime.FromOADate(range.Item1).ToString(format), small, Brushes.Black, Plot.Left, Plot.Bottom + 4)
                Dim last = DateTime.FromOADate(range.Item2).ToString(format)
                g.DrawString(last, small, Brushes.Black, Plot.Right - g.MeasureString(last, small).Width, Plot.Bottom + 4)
                ' A legend strip is drawn across the top for every series even when Legends is
                ' empty, unlike the library, which draws one only for a defined Legend.
                Dim legendX As Single = Plot.Left
                For i = 0 To Series.Count - 1
                    Dim s = Series(i)
                    Dim color = Palette(i Mod Palette.Length)
                    Using pen As New Pen(color, 2)
                        Dim pts = s.Points.Where(Function(p) p.XValue >= range.Item1 And p.XValue <= range.Item2).
                            Select(Function(p) New PointF(ToX(p.XValue, range), CSng(Plot.Bottom - (p.YValues(0) - yMin) / (yMax - yMin) * Plot.Height))).ToArray
                        If pts.Length > 1 Then g.DrawLines(pen, pts)
                        g.DrawLine(pen, legendX, 12, legendX + 20, 12)
                    End Using
                    g.DrawString(s.LegendText, small, Brushes.Black, legendX + 24, 5)
                    legendX += 34 + g.MeasureString(s.LegendText, small).Width
                Next
            End Using
            If dragStart >= 0 AndAlso area IsNot Nothing Then
                Using brush As New SolidBrush(Color.FromArgb(60, area.CursorX.LineColor))
                    g.FillRectangle(brush, Math.Min(dragStart, dragNow), Plot.Top, Math.Abs(dragNow - dragStart), Plot.Height)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim area = ChartAreas.FirstOrDefault
            If area IsNot Nothing AndAlso area.CursorX.IsUserSelectionEnabled AndAlso Plot.Contains(e.Location) Then dragStart = e.X : dragNow = e.X
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If dragStart >= 0 Then dragNow = Math.Max(Plot.Left, Math.Min(Plot.Right, e.X)) : Invalidate()
            MyBase.OnMouseMove(e)
        End Sub

        ''' <summary>A drag over the plot zooms the time axis to the dragged span before MouseUp is raised.</summary>
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim area = ChartAreas.FirstOrDefault
            ' No AxisViewChanged or SelectionRangeChanged event is raised after this zoom, unlike
            ' the library.
            If dragStart >= 0 AndAlso Math.Abs(dragNow - dragStart) > 3 AndAlso area.AxisX.ScaleView.Zoomable Then
                Dim range = XRange()
                area.AxisX.ScaleView.Zoom(FromX(dragStart, range), FromX(dragNow, range))
            End If
            dragStart = -1
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub
    End Class
End Namespace
