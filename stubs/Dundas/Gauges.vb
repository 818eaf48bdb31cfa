' Stand-in for the Dundas gauge controls (Dundas.Gauges.WinControl), written from the program's
' calls: input values that keep their history, calculated Min, Max and Average over a period,
' and the items a gauge container shows (indicators, dials, pointers, knobs, labels, bars).
' Locations and sizes are percentages of the container, or of the gauge named by Parent.
' A value source is "Input" or "Input.Calculated", e.g. "Default" or "Default.Min".

Namespace Dundas.Gauges.WinControl

    Public Enum AntiAliasing
        None
        Text
        Graphics
        All
    End Enum

    Public Enum TextAntiAliasingQuality
        Normal
        High
        SystemDefault
    End Enum

    Public Enum DurationType
        Count
        Milliseconds
        Seconds
        Minutes
        Hours
        Days
    End Enum

    Public Enum GradientType
        None
        LeftRight
        TopBottom
        Center
    End Enum

    Public Enum StateIndicatorStyle
        None
        CircularLed
        RectangularLed
        Bar
        Text
    End Enum

    Public Class GaugeLocation
        Public Property X As Single
        Public Property Y As Single
        Public Sub New()
        End Sub
        Public Sub New(ByVal x As Single, ByVal y As Single)
            Me.X = x : Me.Y = y
        End Sub
    End Class

    Public Class GaugeSize
        Public Property Width As Single
        Public Property Height As Single
        Public Sub New()
        End Sub
        Public Sub New(ByVal width As Single, ByVal height As Single)
            Me.Width = width : Me.Height = height
        End Sub
    End Class

    Public Class PointerPositionChangeArg
        Inherits EventArgs
        Public ReadOnly Property Value As Double
        Public Sub New(ByVal value As Double)
            Me.Value = value
        End Sub
    End Class

    ' ---------------------------------------------------------------- values

    Public Class InputValue
        Inherits NamedElement

        Private current As Double
        Friend ReadOnly History As New List(Of KeyValuePair(Of DateTime, Double))
        Public ReadOnly Property CalculatedValues As NamedCollection(Of CalculatedValue)

        Public Sub New()
            CalculatedValues = New NamedCollection(Of CalculatedValue)(Me)
        End Sub

        ' Each value set is kept with its time; the history covers at least ten minutes and
        ' every calculated value's period.
        Public Property Value As Double
            Get
                Return current
            End Get
            Set(ByVal v As Double)
                current = v
                Dim now As DateTime = DateTime.Now
                History.Add(New KeyValuePair(Of DateTime, Double)(now, v))
                Dim keepSeconds As Double = 600, keepCount As Integer = 0
                For Each c As CalculatedValue In CalculatedValues
                    If c.PeriodType = DurationType.Count Then
                        keepCount = Math.Max(keepCount, CInt(c.Period))
                    Else
                        keepSeconds = Math.Max(keepSeconds, c.PeriodSeconds)
                    End If
                Next
                Dim cut As DateTime = now.AddSeconds(-keepSeconds - 1)
                Dim n As Integer = 0
                While n < History.Count - 1 - keepCount AndAlso History(n).Key < cut
                    n += 1
                End While
                History.RemoveRange(0, n)
                GaugeContainer.Repaint(Me)
            End Set
        End Property

        ' The history as a new table with the columns DateStamp and Value, oldest first.
        Public Function GetData() As DataTable
            Dim table As New DataTable()
            table.Columns.Add("DateStamp", GetType(DateTime))
            table.Columns.Add("Value", GetType(Double))
            For Each h As KeyValuePair(Of DateTime, Double) In History
                table.Rows.Add(h.Key, h.Value)
            Next
            Return table
        End Function
    End Class

    Public MustInherit Class CalculatedValue
        Inherits NamedElement

        Public Property Period As Double = 1
        Public Property PeriodType As DurationType = DurationType.Seconds

        Friend ReadOnly Property PeriodSeconds As Double
            Get
                Select Case PeriodType
                    Case DurationType.Milliseconds : Return Period / 1000
                    Case DurationType.Minutes : Return Period * 60
                    Case DurationType.Hours : Return Period * 3600
                    Case DurationType.Days : Return Period * 86400
                    Case DurationType.Count : Return 0
                    Case Else : Return Period
                End Select
            End Get
        End Property

        ' Computed from the input's history when read: the values set within the last Period
        ' (or the last Period values for Count); when none falls in it, the input's latest value,
        ' which still holds. NaN before the input has any value.
        Public ReadOnly Property Value As Double
            Get
                Dim input As InputValue = TryCast(Owner, InputValue)
                If input Is Nothing OrElse input.History.Count = 0 Then Return Double.NaN
                Dim h = input.History, samples As New List(Of Double)
                If PeriodType = DurationType.Count Then
                    Dim n As Integer = Math.Min(h.Count, Math.Max(1, CInt(Period)))
                    samples.AddRange(h.Skip(h.Count - n).Select(Function(s) s.Value))
                Else
                    Dim since As DateTime = DateTime.Now.AddSeconds(-PeriodSeconds)
                    samples.AddRange(h.Where(Function(s) s.Key >= since).Select(Function(s) s.Value))
                End If
                If samples.Count = 0 Then samples.Add(h(h.Count - 1).Value)
                Return Calculate(samples)
            End Get
        End Property

        Protected MustOverride Function Calculate(ByVal samples As List(Of Double)) As Double
    End Class

    Public Class CalculatedValueMin
        Inherits CalculatedValue
        Protected Overrides Function Calculate(ByVal samples As List(Of Double)) As Double
            Return samples.Min()
        End Function
    End Class

    Public Class CalculatedValueMax
        Inherits CalculatedValue
        Protected Overrides Function Calculate(ByVal samples As List(Of Double)) As Double
            Return samples.Max()
        End Function
    End Class

    Public Class CalculatedValueAverage
        Inherits CalculatedValue
        Protected Overrides Function Calculate(ByVal samples As List(Of Double)) As Double
            Return samples.Average()
        End Function
    End Class

    ' ---------------------------------------------------------------- parts

    Public Class BackFrame
        Public Property BackColor As Color
        ''' <summary>
        ''' Gradient end colours are stored but never read by the painting code in this stub, and
        ''' BorderColor is used only for the container's outer edge, so fills come out flat. In
        ''' Dundas, these colours produce gradient fills and borders.
        ''' </summary>
        Public Property BackGradientEndColor As Color
        Public Property FrameColor As Color
        Public Property FrameGradientEndColor As Color
        Public Property BorderColor As Color
    End Class

    Public Class CustomTickMark
        Public Property FillColor As Color
        Public Property BorderColor As Color
        Public Property BorderWidth As Single = 1
    End Class

    Public Class LabelStyle
        Public Property TextColor As Color
        Public Property Font As Font
    End Class

    Public Class ScaleBase
        Inherits NamedElement
        Public Property Minimum As Double = 0
        Public Property Maximum As Double = 100
        ' Distance between major ticks; NaN picks a round step.
        Public Property Interval As Double = Double.NaN
        Public Property MajorTickMark As New CustomTickMark
        Public Property MinorTickMark As New CustomTickMark
        Public Property LabelStyle As New LabelStyle

        Friend Function Fraction(ByVal v As Double) As Double
            If Maximum = Minimum OrElse Double.IsNaN(v) Then Return 0
            Return Math.Max(0, Math.Min(1, (v - Minimum) / (Maximum - Minimum)))
        End Function

        Friend Function MajorStep() As Double
            If Interval > 0 Then Return Interval
            Dim range As Double = Math.Abs(Maximum - Minimum)
            If range = 0 Then Return 1
            Dim s As Double = Math.Pow(10, Math.Floor(Math.Log10(range)))
            If range / s < 4 Then s /= 2
            Return s
        End Function
    End Class

    Public Class CircularScale
        Inherits ScaleBase
        ' Angles in degrees, clockwise from the bottom of the dial.
        Public Property StartAngle As Single = 20
        Public Property SweepAngle As Single = 320
        ' Percent of the gauge's smaller side.
        Public Property Radius As Single = 37

        ' Screen angle (clockwise from three o'clock) of a value.
        Friend Function ScreenAngle(ByVal v As Double) As Single
            Return CSng(90 + StartAngle + Fraction(v) * SweepAngle)
        End Function
    End Class

    Public Class LinearScale
        Inherits ScaleBase
    End Class

    Public Class RangeBase
        Inherits NamedElement
        Public Property StartValue As Double = 0
        Public Property EndValue As Double = 100
        Public Property FillColor As Color
        Public Property FillGradientEndColor As Color
        Public Property BorderColor As Color
    End Class

    Public Class CircularRange
        Inherits RangeBase
    End Class

    Public Class PointerBase
        Inherits NamedElement
        Private stored As Double
        Public Property ValueSource As String = ""
        Public Property FillColor As Color
        Public Property FillGradientEndColor As Color
        Public Property BorderColor As Color
        Public Property CapFillColor As Color
        Public Property CapFillGradientEndColor As Color

        ' Reads its value source when one is set; setting the value also sets a source that
        ' names an input value.
        Public Property Value As Double
            Get
                Dim gauge As GaugeContainer = GaugeContainer.ContainerOf(Me)
                If ValueSource <> "" AndAlso gauge IsNot Nothing Then
                    Dim v As Double = gauge.SourceValue(ValueSource)
                    If Not Double.IsNaN(v) Then Return v
                End If
                Return stored
            End Get
            Set(ByVal v As Double)
                stored = v
                Dim gauge As GaugeContainer = GaugeContainer.ContainerOf(Me)
                If gauge Is Nothing Then Return
                Dim input As InputValue = If(ValueSource = "", Nothing, gauge.Values.Find(ValueSource))
                If input IsNot Nothing Then input.Value = v
                gauge.Invalidate()
            End Set
        End Property
    End Class

    Public Class CircularPointer
        Inherits PointerBase
    End Class

    Public Class LinearPointer
        Inherits PointerBase
    End Class

    ' A knob the user turns with the mouse; its value snaps to SnappingInterval steps.
    Public Class Knob
        Inherits PointerBase
        Public Property SnappingEnabled As Boolean = True
        Public Property SnappingInterval As Double = 1
    End Class

    Public Class LayoutItem
        Inherits NamedElement
        Public Property Location As New GaugeLocation(0, 0)
        Public Property Size As New GaugeSize(100, 100)
        ' "" for the container, or "CircularGauges.Name" / "LinearGauges.Name".
        Public Property Parent As String = ""
        Public Property Visible As Boolean = True
    End Class

    Public Class CircularGauge
        Inherits LayoutItem
        Public Property BackFrame As New BackFrame
        Public ReadOnly Property Scales As NamedCollection(Of CircularScale)
        Public ReadOnly Property Pointers As NamedCollection(Of CircularPointer)
        Public ReadOnly Property Knobs As NamedCollection(Of Knob)
        Public ReadOnly Property Ranges As NamedCollection(Of CircularRange)
        Public Sub New()
            Scales = New NamedCollection(Of CircularScale)(Me)
            Pointers = New NamedCollection(Of CircularPointer)(Me)
            Knobs = New NamedCollection(Of Knob)(Me)
            Ranges = New NamedCollection(Of CircularRange)(Me)
        End Sub
    End Class

    Public Class LinearGauge
        Inherits LayoutItem
        Public Property BackFrame As New BackFrame
        Public ReadOnly Property Scales As NamedCollection(Of LinearScale)
        Public ReadOnly Property Pointers As NamedCollection(Of LinearPointer)
        Public Sub New()
            Scales = New NamedCollection(Of LinearScale)(Me)
            Pointers = New NamedCollection(Of LinearPointer)(Me)
        End Sub
    End Class

    Public Class GaugeLabel
        Inherits LayoutItem
        Public Property Text As String = ""
        Public Property TextColor As Color
        Public Property Font As Font
        Public Sub New()
            Size = New GaugeSize(30, 10)
        End Sub
    End Class

    Public Class NumericIndicator
        Inherits LayoutItem
        Public Property ValueSource As String = ""
        Public Property FormatString As String = ""
        ' Shown when the indicator has no value (no value source, or no value yet).
        Public Property OffString As String = ""
        ' Shown when the value lies outside Minimum..Maximum.
        Public Property OutOfRangeString As String = ""
        Public Property Minimum As Double = Double.NegativeInfinity
        Public Property Maximum As Double = Double.PositiveInfinity
        Public Property Font As Font
        Public Property DigitColor As Color
        Public Property DecimalColor As Color
        Public Property LedDimColor As Color
        Public Property SeparatorColor As Color

        Public Sub New()
            Size = New GaugeSize(50, 15)
        End Sub

        Public ReadOnly Property Value As Double
            Get
                Dim gauge As GaugeContainer = GaugeContainer.ContainerOf(Me)
                If gauge Is Nothing Then Return Double.NaN
                Return gauge.SourceValue(ValueSource)
            End Get
        End Property

        Friend Function DisplayText() As String
            Dim v As Double = Value
            If Double.IsNaN(v) Then Return OffString
            If v < Minimum OrElse v > Maximum Then Return OutOfRangeString
            Return v.ToString(If(FormatString = "", "0.##", FormatString))
        End Function
    End Class

    Public Class State
        Inherits NamedElement
        Public Property StartValue As Double
        Public Property EndValue As Double
        Public Property FillColor As Color
        Public Property FillGradientType As GradientType
    End Class

    ' A bar or lamp lit in the colour of the first state whose StartValue..EndValue holds the
    ' value of its source; otherwise in its own FillColor.
    Public Class StateIndicator
        Inherits LayoutItem
        Public Property ValueSource As String = ""
        Public Property IndicatorStyle As StateIndicatorStyle = StateIndicatorStyle.RectangularLed
        Public Property FillColor As Color
        ''' <summary>
        ''' FillGradientType and ShadowOffset are kept but ignored when painting here, so the lamp
        ''' is drawn as a flat shape with no shadow, unlike the Dundas state indicator.
        ''' </summary>
        Public Property FillGradientType As GradientType
        Public Property ShadowOffset As Single
        Public ReadOnly Property States As NamedCollection(Of State)

        Public Sub New()
            States = New NamedCollection(Of State)(Me)
            Size = New GaugeSize(5, 10)
        End Sub

        Friend Function ActiveState() As State
            Dim gauge As GaugeContainer = GaugeContainer.ContainerOf(Me)
            If gauge Is Nothing Then Return Nothing
            Dim v As Double = gauge.SourceValue(ValueSource)
            Return States.FirstOrDefault(Function(s) v >= s.StartValue AndAlso v <= s.EndValue)
        End Function
    End Class

End Namespace
