' Shows a live line chart of field readings that are pushed in one at a time through
' chartAddTemporalPoint. On load, chartInit builds the series in a fixed order: instant, then
' average, then optionally max fast, and the point routine addresses them by that index. A running
' sum of the visible instant values supplies the average when the caller gives none. The user can
' zoom the X axis by selecting a range, and the reset button appears only while a zoom is active.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class FormLiveView
    ''' <summary>
    ''' The culture's short date and long time patterns are read when the form is created and
    ''' combined into the X axis label format.
    ''' </summary>
    Dim dateFormat = Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
    Dim timeFormat = Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.LongTimePattern
    Const timerInterval As Integer = 1000
    Private _WindowAverageSize As Integer = 360 'inizializzato con un valore di default
    Private _GraphSize As Integer = 360 'inizializzato con un valore di default
    Private _WindowAverageSizeDescription As String
    Private counter As Integer = 3
    Private FieldAverage As Double
    Private FieldSumOfInstantField As Double = 0
    ''' <summary>
    ''' Set this before the form loads, because chartInit uses the description in the average series
    ''' legend when the instrument is in normal mode.
    ''' </summary>
    Public WriteOnly Property WindowAverageSize() As MonitEMListBoxItem
        Set(ByVal value As MonitEMListBoxItem)
            ' With timerInterval at 1000 the factor is 1, so an item Value of 360 stores 360.
            _WindowAverageSize = value.Value * timerInterval / 1000
            _WindowAverageSizeDescription = value.Text
        End Set
    End Property
    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' The series are added in a fixed order, giving index 0 instant, 1 average and 2 max fast, and
    ''' chartAddTemporalPoint depends on this order.
    ''' </summary>
    Private Sub chartInit()
        Me.Chart1.Series.Clear()
        chartAddSerieTemporal("Instant RMS field")
        If Main._monitEM.workingMode = monitEM.mode.Normal Then
            chartAddSerieTemporal(_WindowAverageSizeDescription & " average")
        Else
            chartAddSerieTemporal("6 min average field")
        End If
        If Main._monitEM.probe.hasMaxFastFeature Then
            chartAddSerieTemporal("Max Fast RMS field")
        End If

        Me.Chart1.ChartAreas(0).AxisX.LabelStyle.Format = dateFormat + Environment.NewLine + timeFormat
        ' NaN interval and limits leave the axis to scale itself as points arrive.
        Me.Chart1.ChartAreas(0).AxisX.Interval = Double.NaN
        Me.Chart1.ChartAreas(0).AxisX.IntervalType = DateTimeIntervalType.Auto
        Me.Chart1.ChartAreas(0).AxisX.Minimum = Double.NaN
        Me.Chart1.ChartAreas(0).AxisX.Maximum = Double.NaN
        Me.Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "g"
        Me.Chart1.ChartAreas(0).AxisY.IsLogarithmic = False
        Me.Chart1.ChartAreas(0).AxisY.Minimum = Double.NaN
        Me.Chart1.ChartAreas(0).AxisY.Maximum = Double.NaN

        'abilita il cursore nella
        Me.Chart1.ChartAreas(0).CursorX.IsUserEnabled = False
        ' Range selection along X zooms the X axis only, because Y zooming is switched off below.
        Me.Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        Me.Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True
        Me.Chart1.ChartAreas(0).CursorY.IsUserEnabled = False
        Me.Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = False
        Me.Chart1.ChartAreas(0).AxisY.ScaleView.Zoomable = False
        'Aspetto Visuale
        Me.Chart1.ChartAreas(0).CursorX.LineColor = Color.Red
        Me.Chart1.ChartAreas(0).CursorX.LineWidth = 2
        Me.Chart1.ChartAreas(0).CursorX.LineDashStyle = ChartDashStyle.Solid
        Me.Chart1.ChartAreas(0).CursorX.Interval = 0

        Me.Chart1.ChartAreas(0).CursorY.LineColor = Color.Red
        Me.Chart1.ChartAreas(0).CursorY.LineWidth = 1
        Me.Chart1.ChartAreas(0).CursorY.LineDashStyle = ChartDashStyle.Dot
        Me.Chart1.ChartAreas(0).CursorY.Interval = 0

        ' A large count pops every stored zoom level, so the chart starts with no zoom.
        Me.Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset(99999)
        Me.Chart1.ChartAreas(0).AxisX.ScrollBar.ButtonStyle = ScrollBarButtonStyles.SmallScroll

        Me.Chart1.ChartAreas(0).AxisY.ScaleView.ZoomReset(99999)
        Me.Chart1.ChartAreas(0).AxisY.ScrollBar.ButtonStyle = ScrollBarButtonStyles.SmallScroll

        Me.Chart1.ChartAreas(0).AxisY.Title = Main.monitEMprobe.units

    End Sub


    Private Sub chartAddSerieTemporal(ByVal name As String)
        Me.Chart1.Series.Add(name)
        Me.Chart1.Series(name).LegendText = name
        Me.Chart1.Series(name).XValueType = DataVisualization.Charting.ChartValueType.DateTime
        Me.Chart1.Series(name).ChartType = DataVisualization.Charting.SeriesChartType.FastLine ' grafico XY 
    End Sub

    ''' <summary>
    ''' Points are removed from the end while updates are suspended, which avoids a redraw per
    ''' removal; any exception is swallowed.
    ''' </summary>
    Private Sub chartClear(ByVal chart As Chart)
        Try
            For Each serie As Object In chart.Series
                serie.Points.SuspendUpdates()
                While serie.Points.Count > 0
                    serie.Points.RemoveAt(serie.Points.Count - 1)
                End While
                serie.Points.ResumeUpdates()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Double.MinValue marks an optional value as not supplied, because any real reading compares
    ''' greater than it.
    ''' </summary>
    Public Sub chartAddTemporalPoint(ByVal instantField As Double, Optional ByVal averageField As Double = Double.MinValue, Optional ByVal FastField As Double = Double.MinValue)
        Try
            ' Once 360 points are shown, the oldest instant value is taken out of the running sum
            ' before it is dropped, so the sum always matches the visible window.
            If Chart1.Series(0).Points.Count >= _GraphSize Then
                FieldSumOfInstantField -= Chart1.Series(0).Points(0).YValues(0)
                Chart1.Series(0).Points.RemoveAt(0)
                Chart1.Series(1).Points.RemoveAt(0)
            End If
            Chart1.Series(0).Points.AddXY(DateTime.Now, instantField)
            FieldSumOfInstantField += instantField
            If averageField > Double.MinValue Then
                FieldAverage = averageField
            Else
                ' This is the mean of the visible instant values; for example, readings 2 and 4
                ' give a sum of 6 and a count of 2, so the average is 3.
                FieldAverage = FieldSumOfInstantField / Chart1.Series(0).Points.Count
            End If
            Chart1.Series(1).Points.AddXY(DateTime.Now, FieldAverage)
            If FastField > Double.MinValue Then
                ' Series 2 exists only when the probe has the max fast feature. It keeps at most
                ' _GraphSize points too.
                If Chart1.Series(2).Points.Count >= _GraphSize Then Chart1.Series(2).Points.RemoveAt(0)
                Chart1.Series(2).Points.AddXY(DateTime.Now, FastField)
            End If
            ' The scale is recomputed after each change so the automatic axis limits follow the
            ' sliding window.
            Chart1.ChartAreas(0).RecalculateAxesScale()
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub FormLiveView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chartInit()
    End Sub

    Private Sub Chart1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseUp
        ' The reset button is shown after a selection if either axis is left zoomed.
        If Me.Chart1.ChartAreas(0).AxisX.ScaleView.IsZoomed Or Me.Chart1.ChartAreas(0).AxisY.ScaleView.IsZoomed Then
            Me.buttonResetZoom.Visible = True
        Else
            Me.buttonResetZoom.Visible = False
        End If
    End Sub

    Private Sub buttonResetZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonResetZoom.Click
        ' Each ZoomReset without an argument undoes one zoom level, so the button stays visible
        ' until both axes are fully unzoomed.
        Me.Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset()
        Me.Chart1.ChartAreas(0).AxisY.ScaleView.ZoomReset()
        If Not Me.Chart1.ChartAreas(0).AxisX.ScaleView.IsZoomed And Not Me.Chart1.ChartAreas(0).AxisY.ScaleView.IsZoomed Then
            sender.Visible = False
        End If
    End Sub

End Class
