' Stand-in for the Dundas chart control (Dundas.Charting.WinControl), written from the program's
' calls: series whose points are bound from a data view, chart areas with X and Y axes, legends,
' painted plainly as one line per series over the axes' range.

Imports System.ComponentModel

Namespace Dundas.Charting.WinControl

    Public Enum SeriesChartType
        Point
        Line
        FastLine
        Spline
        Area
        Column
    End Enum

    Public Enum ChartValueTypes
        Auto
        [Double]
        [DateTime]
        Time
    End Enum

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Implements IEnumerable(Of DataPoint)

        Private ReadOnly list As New List(Of DataPoint)
        Private ReadOnly series As Series
        Friend XIsDate As Boolean

        Friend Sub New(ByVal series As Series)
            Me.series = series
        End Sub

        ' A change of points repaints the chart that holds the series.
        Private Sub Changed()
            Dim chart As Control = TryCast(series.Owner, Control)
            If chart IsNot Nothing Then chart.Invalidate()
        End Sub

        Public Sub Clear()
            list.Clear()
            Changed()
        End Sub

        ' One point per row of the sources: X from xField (dates become OLE Automation dates),
        ' Y from each comma-separated field of yFields.
        Public Sub DataBindXY(ByVal xSource As IEnumerable, ByVal xField As String, ByVal ySource As IEnumerable, ByVal yFields As String)
            Dim xs As Object() = xSource.Cast(Of Object)().ToArray()
            Dim ys As Object() = ySource.Cast(Of Object)().ToArray()
            Dim fields As String() = yFields.Split(","c).Select(Function(f) f.Trim()).ToArray()
            For i As Integer = 0 To Math.Min(xs.Length, ys.Length) - 1
                Dim x As Object = xs(i)(xField), row As Object = ys(i)
                XIsDate = TypeOf x Is DateTime
                list.Add(New DataPoint With {
                    .XValue = If(XIsDate, DirectCast(x, DateTime).ToOADate(), CDbl(x)),
                    .YValues = fields.Select(Function(f) CDbl(row(f))).ToArray()})
            Next
            Changed()
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As DataPoint
            Get
                Return list(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of DataPoint) Implements IEnumerable(Of DataPoint).GetEnumerator
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class Series
        Inherits NamedElement
        Public ReadOnly Property Points As DataPointCollection
        Public Property LegendText As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property XValueType As ChartValueTypes = ChartValueTypes.Auto
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property Color As Color
        Public Property BorderWidth As Integer = 1
        Public Property ShadowColor As Color
        Public Property ShadowOffset As Integer

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub
    End Class

    Public Class LabelStyle
        Public Property FontColor As Color
        Public Property Font As Font
        Public Property Format As String = ""
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color
    End Class

    Public Class Axis
        ' NaN: taken from the data.
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property LineColor As Color
        Public Property LabelStyle As New LabelStyle
        Public Property MajorGrid As New Grid
    End Class

    Public Class ChartArea
        Inherits NamedElement
        Public Property AxisX As New Axis
        Public Property AxisY As New Axis
        Public Property BackColor As Color

        ' Recalculates the axes from the points: the chart is repainted.
        Public Sub ReCalc()
            Dim c As Control = TryCast(Owner, Control)
            If c IsNot Nothing Then c.Invalidate()
        End Sub
    End Class

    Public Class Legend
        Inherits NamedElement
        Public Property Enabled As Boolean = True
        Public Property BackColor As Color
        Public Property FontColor As Color
        Public Property Font As Font
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Series As NamedCollection(Of Series)
        Public ReadOnly Property ChartAreas As NamedCollection(Of ChartArea)
        Public ReadOnly Property Legends As NamedCollection(Of Legend)

        Public Sub New()
            Series = New NamedCollection(Of Series)(Me)
            ChartAreas = New NamedCollection(Of ChartArea)(Me)
            Legends = New NamedCollection(Of Legend)(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Shared Function Pick(ByVal c As Color, ByVal fallback As Color) As Color
            Return If(c.IsEmpty OrElse c.A = 0, fallback, c)
        End Function

        ' The axis range, or the data's range where the axis leaves it open.
        Private Shared Sub Range(ByVal axis As Axis, ByVal data As IEnumerable(Of Double), ByRef lo As Double, ByRef hi As Double)
            lo = axis.Minimum : hi = axis.Maximum
            ' Open ends take the data's exact lowest and highest value (0 and 1 with no points);
            ' Dundas rounds an automatic range out to whole intervals.
            If Double.IsNaN(lo) Then lo = If(data.Any(), data.Min(), 0)
            If Double.IsNaN(hi) Then hi = If(data.Any(), data.Max(), 1)
            If hi <= lo Then hi = lo + 1
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' Only the first chart area is drawn and every series goes into it, whatever its
            ' ChartArea names; Dundas places each series in its named area.
            Dim area As ChartArea = ChartAreas(0)
            Dim plot As New RectangleF(44, 18, Math.Max(10, Width - 74), Math.Max(10, Height - 38))
            If Pick(area.BackColor, Color.Empty) <> Color.Empty Then
                Using b As New SolidBrush(area.BackColor) : g.FillRectangle(b, plot) : End Using
            End If

            Dim pts As List(Of DataPoint) = Series.SelectMany(Function(s) s.Points).ToList()
            Dim x0, x1, y0, y1 As Double
            Range(area.AxisX, pts.Select(Function(p) p.XValue), x0, x1)
            Range(area.AxisY, pts.Select(Function(p) p.YValues(0)), y0, y1)
            Dim map = Function(x As Double, y As Double) New PointF(CSng(plot.X + (x - x0) / (x1 - x0) * plot.Width), CSng(plot.Bottom - (y - y0) / (y1 - y0) * plot.Height))
            Dim isDate As Boolean = Series.Any(Function(s) s.Points.XIsDate OrElse s.XValueType = ChartValueTypes.DateTime OrElse s.XValueType = ChartValueTypes.Time)

            Using axisPen As New Pen(Pick(area.AxisX.LineColor, Color.Gray)), gridPen As New Pen(Pick(area.AxisY.MajorGrid.LineColor, Color.FromArgb(60, 60, 60))),
                  yBrush As New SolidBrush(Pick(area.AxisY.LabelStyle.FontColor, Color.White)), xBrush As New SolidBrush(Pick(area.AxisX.LabelStyle.FontColor, Color.White)),
                  right As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center},
                  center As New StringFormat With {.Alignment = StringAlignment.Center}
                ' Five evenly spaced labels per axis; LabelStyle.Format applies only to Y here,
                ' and date X labels always read HH:mm:ss, unlike Dundas, which formats both axes.
                For i As Integer = 0 To 4
                    Dim y As Double = y0 + (y1 - y0) * i / 4, py As Single = map(x0, y).Y
                    If area.AxisY.MajorGrid.Enabled AndAlso i > 0 Then g.DrawLine(gridPen, plot.X, py, plot.Right, py)
                    g.DrawString(y.ToString(If(area.AxisY.LabelStyle.Format = "", "0.#", area.AxisY.LabelStyle.Format)), If(area.AxisY.LabelStyle.Font, Font), yBrush, plot.X - 3, py, right)
                    Dim x As Double = x0 + (x1 - x0) * i / 4, px As Single = map(x, y0).X
                    g.DrawString(If(isDate, DateTime.FromOADate(x).ToString("HH:mm:ss"), x.ToString("0.#")), If(area.AxisX.LabelStyle.Font, Font), xBrush, px, plot.Bottom + 2, center)
                Next
                g.DrawLine(axisPen, plot.X, plot.Y, plot.X, plot.Bottom)
                g.DrawLine(axisPen, plot.X, plot.Bottom, plot.Right, plot.Bottom)
            End Using

            Dim palette() As Color = {Color.Yellow, Color.DeepSkyBlue, Color.Lime, Color.OrangeRed}
            ' Every series is listed in the first legend whatever its Legend names; Dundas lists
            ' each series in the legend it names.
            Dim lg As Legend = If(Legends.Count > 0, Legends(0), New Legend)
            Dim lx As Single = plot.X
            ' A few pixels above and below are kept, so a line on the lowest or highest value shows.
            g.SetClip(RectangleF.Inflate(plot, 0, 4))
            For i As Integer = 0 To Series.Count - 1
                Dim s As Series = Series(i)
                Using p As New Pen(Pick(s.Color, palette(i Mod palette.Length)), Math.Max(1, s.BorderWidth))
                    ' Each series is drawn as a line from its first Y values whatever its
                    ' ChartType, so Point, Column and Area look like Line, unlike Dundas.
                    Dim line() As PointF = s.Points.Select(Function(d) map(d.XValue, d.YValues(0))).ToArray()
                    If line.Length > 1 AndAlso s.ShadowOffset > 0 Then
                        Using sp As New Pen(Pick(s.ShadowColor, Color.Gray), p.Width)
                            g.DrawLines(sp, line.Select(Function(q) New PointF(q.X + s.ShadowOffset, q.Y + s.ShadowOffset)).ToArray())
                        End Using
                    End If
                    If line.Length > 1 Then g.DrawLines(p, line)
                    If line.Length = 1 Then g.DrawEllipse(p, line(0).X - 2, line(0).Y - 2, 4, 4)
                End Using
            Next
            g.ResetClip()
            If Not lg.Enabled Then Return
            Using fb As New SolidBrush(Pick(lg.FontColor, Color.White)), bb As New SolidBrush(lg.BackColor)
                If Pick(lg.BackColor, Color.Empty) <> Color.Empty Then g.FillRectangle(bb, plot.X, 0, plot.Width, 16)
                For i As Integer = 0 To Series.Count - 1
                    Dim s As Series = Series(i), text As String = If(s.LegendText = "", s.Name, s.LegendText)
                    Using b As New SolidBrush(Pick(s.Color, palette(i Mod palette.Length)))
                        g.FillRectangle(b, lx, 5, 10, 8)
                    End Using
                    g.DrawString(text, If(lg.Font, Font), fb, lx + 13, 2)
                    lx += 20 + g.MeasureString(text, If(lg.Font, Font)).Width
                Next
            End Using
        End Sub

    End Class

End Namespace
