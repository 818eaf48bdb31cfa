' Keeps a rolling chart of fan speed, water temperature and CPU temperature over the last
' StatisticTime minutes. The constructor builds a four-column DataTable, binds the three line
' series to its columns and starts a one-second DispatcherTimer. Each tick, UpdateGraph appends
' one row of the latest readings and slides the time axis to end at the current time. It then
' drops rows older than the window, so the table holds only what the axis shows.
Imports System.Data
Imports System.Threading
Imports System.Windows.Threading

Imports System.Windows
Imports System.Windows.Controls

Imports RENSAZO.Core
Imports RENSAZO.ZENMEVO
Imports DevExpress.Xpf.Charts
Namespace RENSAZO.UI
Partial Public Class GraphPage
    Private GraphTimer As DispatcherTimer
    Private Measurements As Core.Connection.RxDataStruct
    Dim CPUTemperatures As Double

    ''' <summary>
    ''' Rows are appended in time order, one per tick, so the oldest row is always at index 0.
    ''' </summary>
    Dim ChartData As DataTable
    Dim Chart As ChartControl
    Dim myDiagram As XYDiagram2D
    Dim range As AxisRange
    Dim settings As AppSetup
    Public Sub New()
        InitializeComponent()
        settings = MyApplication.AppSettings.AppSettings

        ChartData = New DataTable
        ChartData.Columns.Add("Time", GetType(DateTime))
        ChartData.Columns.Add("FanSpeed", GetType(Int16))
        ChartData.Columns.Add("WaterTemperature", GetType(Single))
        ChartData.Columns.Add("CPUTemperature", GetType(Single))

        Chart = GraphChart
        myDiagram = CType(Chart.Diagram, XYDiagram2D)
        myDiagram.AxisX = GraphTimeAxis
        range = myDiagram.AxisX.Range
        ' This initial forward-looking range lasts only until the first tick replaces it with a
        ' window ending now.
        range.SetMinMaxValues(Now, Now.AddMinutes(settings.StatisticTime))
        ' Grid spacing is ten times the window length, so a 5-minute window gives a spacing of 50.
        myDiagram.AxisX.GridSpacing = settings.StatisticTime * 10

        Dim CPUSeries As LineSeries2D
        Dim FanSeries As LineSeries2D = GraphSeriesFan
        FanSeries.ArgumentDataMember = "Time"
        FanSeries.ValueDataMember = "FanSpeed"
        Dim WaterSeries As LineSeries2D = GraphSeriesWater
        WaterSeries.ArgumentDataMember = "Time"
        WaterSeries.ValueDataMember = "WaterTemperature"
        CPUSeries = GraphSeriesCPU
        CPUSeries.ArgumentDataMember = "Time"
        CPUSeries.ValueDataMember = "CPUTemperature"
        myDiagram.Series.Add(FanSeries)
        myDiagram.Series.Add(WaterSeries)
        myDiagram.Series.Add(CPUSeries)
        Chart.DataSource = ChartData.DefaultView

        'Timer
        GraphTimer = New DispatcherTimer()
        ' One second per tick means about 300 rows for a 5-minute window.
        GraphTimer.Interval = New TimeSpan(0, 0, 1)
        AddHandler GraphTimer.Tick, AddressOf UpdateGraph
        GraphTimer.IsEnabled = True

        MyApplication.TempUnit.UnitDegreeGraph = True
    End Sub
    Private Sub UpdateGraph()
        Dim now As DateTime = DateTime.Now
        Measurements = MyApplication.RxData
        ' StatisticTime is read again on every tick so that a changed setting resizes the window
        ' on the next update.
        settings.StatisticTime = MyApplication.AppSettings.AppSettings.StatisticTime
        ' BeginInit and EndInit bracket the axis and row changes so the chart takes them as one
        ' batch.
        Chart.BeginInit()
        myDiagram.AxisX.GridSpacing = settings.StatisticTime * 10
        range.SetMinMaxValues(now.AddMinutes(-settings.StatisticTime), now)

        ' A PackageData value of 1 is treated as having no CPU reading: the CPU icon is hidden and
        ' 0 is plotted instead.
        If Not MyApplication.PackageData = 1 Then

            MyApplication.hGraph.GraphCPUTemperatureIcon.Visibility = Visibility.Visible

            If MyApplication.AppSettings.AppSettings.IsFahrenheit Then
                ChartData.Rows.Add(now, Measurements.FanRPM, Functions.Celsius2Fahrenheit(Measurements.WaterTemp), Functions.Celsius2Fahrenheit(MyApplication.PackageData))
            Else
                ChartData.Rows.Add(now, Measurements.FanRPM, Measurements.WaterTemp, MyApplication.PackageData)
            End If
        Else

            MyApplication.hGraph.GraphCPUTemperatureIcon.Visibility = Visibility.Hidden
            If MyApplication.AppSettings.AppSettings.IsFahrenheit Then
                ChartData.Rows.Add(now, Measurements.FanRPM, Functions.Celsius2Fahrenheit(Measurements.WaterTemp), 0)
            Else
                ChartData.Rows.Add(now, Measurements.FanRPM, Measurements.WaterTemp, 0)
            End If

        End If
        ' Trimming stops at the first in-window row. For example, with a 5-minute window at
        ' 12:10:00, only rows stamped before 12:05:00 are removed.
        While CDate(ChartData.Rows(0).Item("Time")) < now.AddMinutes(-settings.StatisticTime)
            ChartData.Rows.RemoveAt(0)
        End While
        Chart.EndInit()

    End Sub

End Class
End Namespace
