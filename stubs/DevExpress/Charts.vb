' Stand-in for DevExpress WPF charts and gauges: compile-only; the chart members the graph and
' fan-control pages use. The diagram maps pixels linearly onto the X axis range and 0 to 100 on Y.
Namespace DevExpress.Xpf.Charts

    Public Enum ScaleType
        Qualitative
        Numerical
        DateTime
    End Enum

    Public Class ChartControl
        Inherits System.Windows.Controls.Control
        Private vDiagram As XYDiagram2D
        ''' <summary>
        ''' Only stored here: nothing turns DataSource and a series' data members into points,
        ''' whereas DevExpress builds the series points from them.
        ''' </summary>
        Public Property DataSource As Object

        Public Property Diagram As XYDiagram2D
            Get
                Return vDiagram
            End Get
            Set(ByVal value As XYDiagram2D)
                vDiagram = value
                vDiagram.Chart = Me
            End Set
        End Property

        ''' <summary>Finds the series point drawn within 6 pixels of the position.</summary>
        Public Function CalcHitInfo(ByVal position As Point) As ChartHitInfo
            ' Only entries in Points count; DevExpress also reports hits on series lines, axes,
            ' legends and other elements.
            Dim hit As New ChartHitInfo
            For Each s As LineSeries2D In vDiagram.Series
                For Each p As SeriesPoint In s.Points
                    Dim screen As Point = vDiagram.DiagramToPoint(p.Argument, p.Value)
                    If (screen - position).Length <= 6 Then
                        hit.SeriesPoint = p
                        hit.InSeries = True
                        Return hit
                    End If
                Next
            Next
            Return hit
        End Function
    End Class

    Public Class ChartHitInfo
        Public InSeries As Boolean
        Public SeriesPoint As SeriesPoint
    End Class

    Public Class DiagramCoordinates
        Public NumericalArgument As Double
        Public NumericalValue As Double
    End Class

    Public Class XYDiagram2D
        Inherits FrameworkElement
        Friend Chart As ChartControl
        Public Property AxisX As AxisX2D
        Public ReadOnly Property Series As New ObservableCollection(Of LineSeries2D)
        Public ReadOnly Property SecondaryAxesY As New ObservableCollection(Of SecondaryAxisY2D)
        Public ReadOnly Property Panes As New ObservableCollection(Of Pane)

        Public Shared ReadOnly SeriesPaneProperty As DependencyProperty = DependencyProperty.RegisterAttached("SeriesPane", GetType(Pane), GetType(XYDiagram2D))
        Public Shared ReadOnly SeriesAxisYProperty As DependencyProperty = DependencyProperty.RegisterAttached("SeriesAxisY", GetType(SecondaryAxisY2D), GetType(XYDiagram2D))

        Public Shared Function GetSeriesPane(ByVal series As DependencyObject) As Pane
            Return series.GetValue(SeriesPaneProperty)
        End Function
        Public Shared Sub SetSeriesPane(ByVal series As DependencyObject, ByVal value As Pane)
            series.SetValue(SeriesPaneProperty, value)
        End Sub
        Public Shared Function GetSeriesAxisY(ByVal series As DependencyObject) As SecondaryAxisY2D
            Return series.GetValue(SeriesAxisYProperty)
        End Function
        Public Shared Sub SetSeriesAxisY(ByVal series As DependencyObject, ByVal value As SecondaryAxisY2D)
            series.SetValue(SeriesAxisYProperty, value)
        End Sub

        Public Function PointToDiagram(ByVal position As Point) As DiagramCoordinates
            Dim min As Double = AxisX.Range.NumericMin, max As Double = AxisX.Range.NumericMax
            Dim dc As New DiagramCoordinates
            ' Positions count from the control's corner over its full size; DevExpress measures
            ' from the diagram's plot area and the axes' real ranges, so the same pixel maps
            ' elsewhere there.
            dc.NumericalArgument = min + position.X / Math.Max(Chart.ActualWidth, 1) * (max - min)
            dc.NumericalValue = 100 - position.Y / Math.Max(Chart.ActualHeight, 1) * 100
            Return dc
        End Function

        Friend Function DiagramToPoint(ByVal argument As Double, ByVal value As Double) As Point
            Dim min As Double = AxisX.Range.NumericMin, max As Double = AxisX.Range.NumericMax
            Return New Point((argument - min) / Math.Max(max - min, 1) * Chart.ActualWidth, (100 - value) / 100 * Chart.ActualHeight)
        End Function
    End Class

    Public Class LineSeries2D
        Inherits FrameworkElement
        Public Property ArgumentScaleType As ScaleType
        Public Property ArgumentDataMember As String
        Public Property ValueDataMember As String
        Public Property Label As Object
        Public ReadOnly Property Points As New ObservableCollection(Of SeriesPoint)
    End Class

    Public Class SeriesPoint
        Public Property Argument As Double
        Public Property Value As Double
        Public Sub New()
        End Sub
        Public Sub New(ByVal argument As Double, ByVal value As Double)
            Me.Argument = argument
            Me.Value = value
        End Sub
    End Class

    Public Class Pane
        Inherits FrameworkElement
    End Class

    Public Class Axis
        Inherits FrameworkElement
        Public Shared ReadOnly GridSpacingProperty As DependencyProperty = DependencyProperty.Register("GridSpacing", GetType(Double), GetType(Axis), New PropertyMetadata(1.0))
        Public Property Range As New AxisRange
        Public Property GridSpacing As Double
            Get
                Return CDbl(GetValue(GridSpacingProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(GridSpacingProperty, value)
            End Set
        End Property
    End Class

    Public Class AxisX2D
        Inherits Axis
    End Class

    Public Class SecondaryAxisY2D
        Inherits Axis
    End Class

    Public Class AxisRange
        Inherits FrameworkElement
        Public Shared ReadOnly MinValueProperty As DependencyProperty = DependencyProperty.Register("MinValue", GetType(Object), GetType(AxisRange))
        Public Shared ReadOnly MaxValueProperty As DependencyProperty = DependencyProperty.Register("MaxValue", GetType(Object), GetType(AxisRange))

        Public Sub SetMinMaxValues(ByVal min As Object, ByVal max As Object)
            SetValue(MinValueProperty, min)
            SetValue(MaxValueProperty, max)
        End Sub

        ' Numeric limits of the range; a date range or an unset one counts as 0 to 100.
        Friend ReadOnly Property NumericMin As Double
            Get
                Dim v As Object = GetValue(MinValueProperty)
                Return If(IsNumeric(v), CDbl(v), 0)
            End Get
        End Property
        Friend ReadOnly Property NumericMax As Double
            Get
                Dim v As Object = GetValue(MaxValueProperty)
                Return If(IsNumeric(v), CDbl(v), 100)
            End Get
        End Property
    End Class

End Namespace
