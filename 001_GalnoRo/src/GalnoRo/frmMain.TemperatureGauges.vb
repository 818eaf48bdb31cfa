' Lays out and styles the main form's four Dundas gauge controls: a temperature gauge above a
' second panel whose read-outs show dB, and two RPM fan gauges in a column beside them.
' InitializeDundasTemperature places each control and calls InitializeTemperatureUnit. It then
' copies colours from the shared myGraphics.ColorScheme into frames, pointers, scales and numeric
' read-outs. It also builds bar graphs out of StateIndicators, whose single state lights against
' the gauge's 'Default' value. ConvertToFahrenheit is read once here and picks the unit suffix,
' bar count and thresholds; the second fan gauge is bound to a time-averaged PumpSpeed value.
#Region " Option Statements "

Option Compare Binary
Option Explicit On

#End Region

#Region " Imports "

Imports Dundas.Gauges.WinControl

#End Region

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Variables "

#Region " Public Variables "

#End Region

#End Region

#Region " Methods "

#Region " Form-Level Methods "

    ''' <summary>
    ''' The bar loops and the PumpSpeed average call Add to create new objects, so each call adds
    ''' them again. The other settings here are plain assignments that simply overwrite earlier
    ''' values.
    ''' </summary>
    Private Sub InitializeDundasTemperature()

        ' Any exception in the styling jumps to the Catch, which reports it and does not rethrow.
        ' Every setting after the failing line is left unapplied.
        Try
            ' Each gauge is 225 by 120, so tops of 5 and 130 stack the temperature pair with a
            ' 5-pixel gap (5 + 120 = 125).
            Me.TempGauge1.Left = 5
            Me.TempGauge1.Top = 5

            Me.TempGauge2.Left = 5
            Me.TempGauge2.Top = 130

            ' Runs before the format strings below, which read ConvertToFahrenheit again on their
            ' own to choose the F or C suffix.
            Me.InitializeTemperatureUnit()

            With Me.TempGauge1

                .AntiAliasing = AntiAliasing.All

                .TextAntiAliasingQuality = TextAntiAliasingQuality.High

                .Width = 225
                .Height = 120

                ' TempGauge2 uses the same Temperature section of the colour scheme, so both
                ' left-hand panels follow it together.
                .BackFrame.BackColor = myGraphics.ColorScheme.Temperature.Container.Background.Color
                .BackFrame.BorderColor = myGraphics.ColorScheme.Temperature.Container.Border.Color

                ' Every temperature read-out gets the same font and colours; DecimalColor is
                ' copied from DigitColor so the decimal digit matches the others.
                With .NumericIndicators("Average")

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor

                    .SeparatorColor = Color.Transparent

                    .OffString = "OFF"
                    .OutOfRangeString = "N/A"
                    ' Gives 'AVG ###.0C' when ConvertToFahrenheit is False and 'AVG ###.0F' when
                    ' True, one decimal place plus the unit letter. The flag is read only at this
                    ' point, so later changes are not shown until this method runs again.
                    .FormatString = "AVG ###.0" & IIf(Me.myRENSAZO.Software.ConvertToFahrenheit = True, "F", "C")

                End With

                With .NumericIndicators("Min")

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    .OffString = "OFF"
                    ' Each read-out has its own out-of-range text: N/A for average, TOO LOW for
                    ' min, TOO HIGH for max and RANGE for current.
                    .OutOfRangeString = "TOO LOW"
                    .FormatString = "MIN ###.0" & IIf(Me.myRENSAZO.Software.ConvertToFahrenheit = True, "F", "C")

                End With

                With .NumericIndicators("Max")

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    .OffString = "OFF"
                    .OutOfRangeString = "TOO HIGH"
                    .FormatString = "MAX ###.0" & IIf(Me.myRENSAZO.Software.ConvertToFahrenheit = True, "F", "C")
                End With

                With .NumericIndicators("Current")

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    .OffString = "OFF"
                    .OutOfRangeString = "RANGE"
                    ' The current read-out has no prefix, only the number and the unit letter.
                    .FormatString = "###.0" & IIf(Me.myRENSAZO.Software.ConvertToFahrenheit = True, "F", "C")

                End With

                With .NumericIndicators("Caption")

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    ' The caption only sets OffString: 'SENSOR NAME' plus 9 spaces is 20
                    ' characters, the same width as the fan captions' 'FAN NAME' plus 12 spaces.
                    .OffString = "SENSOR NAME" + StrDup(9, " ")

                End With

                ' Builds a bar graph with one thin StateIndicator per step. Fahrenheit uses degree
                ' 0 to 129 by 3, giving 44 bars; Celsius uses 0 to 78 by 2, giving 40 bars. Each
                ' branch scales X, height and threshold so both graphs cover about the same area.
                If Me.myRENSAZO.Software.ConvertToFahrenheit Then
                    Dim degree = 0
                    While degree <= 131
                        ' Dividing by 1.6 flattens the curve for the longer range. Degree 129
                        ' gives exp(129/1.6/30 - 3.25)*65 + 5 = exp(-0.5625)*65 + 5 ≈ 42.0,
                        ' against about 38.9 for the last Celsius bar.
                        Dim range As Single = CSng(System.Math.Exp(degree / 1.6 / 30 - 3.25) * 65) + 5!

                        Dim indicator As New StateIndicator
                        .StateIndicators.Add(indicator)
                        indicator.IndicatorStyle = StateIndicatorStyle.Bar
                        indicator.FillGradientType = GradientType.None
                        indicator.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                        indicator.ShadowOffset = 0
                        indicator.Parent = ""
                        ' Dividing by 1.65 fits 0..129 into the Celsius width: degree 129 lands at
                        ' (154.8 + 2)/1.65 ≈ 95.0, near the Celsius 95.6. The step of 3.6/1.65 ≈
                        ' 2.18 is just under the 2.25 bar width, so neighbouring bars touch.
                        indicator.Location.X = (degree * 1.2! + 2) / 1.65
                        ' Y and Height use the same rounded value, so Y plus Height is always 95
                        ' and bars differ only at the top. For example, degree 0 gives range ≈
                        ' 7.52, rounded to 8, so Y = 87.
                        indicator.Location.Y = 95 - System.Math.Round(range)
                        indicator.Size.Width = 2.25!
                        indicator.Size.Height = System.Math.Round(range)
                        ' Binds the bar to the gauge's 'Default' value, which is what its state
                        ' threshold is compared with.
                        indicator.ValueSource = "Default"

                        'Add a new state to the indicator
                        Dim defaultState As New State
                        ' The degree in the name keeps each state name distinct; each indicator
                        ' holds only this one state.
                        defaultState.Name = "StateLevel" & degree.ToString
                        ' The threshold rises 0.6716 per degree from TEMP_HUD_LOW, so degree 129
                        ' starts at TEMP_HUD_LOW + 86.64. The state runs to 1000, so the bar takes
                        ' the state colour from its threshold up to 1000 and keeps the dimmed
                        ' FillColor below it.
                        defaultState.StartValue = (degree * 0.6716! + define.TEMP_HUD_LOW)
                        defaultState.EndValue = 1000
                        indicator.States.Add(defaultState)

                        defaultState.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.RangeOK.Color
                        defaultState.FillGradientType = GradientType.None
                        ' Colour tier comes from the threshold. Strictly between TEMP_HUD_CAUTION
                        ' and TEMP_HUD_WARNING is caution; TEMP_HUD_WARNING or higher is alert.
                        ' Anything else, including a threshold exactly equal to TEMP_HUD_CAUTION,
                        ' stays RangeOK.
                        If (defaultState.StartValue > define.TEMP_HUD_CAUTION And defaultState.StartValue < define.TEMP_HUD_WARNING) Then
                            defaultState.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.RangeCaution.Color
                        ElseIf (defaultState.StartValue >= define.TEMP_HUD_WARNING) Then
                            defaultState.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.RangeAlert.Color
                        End If

                        ' With the <= 131 test, steps of 3 end at 129; 132 stops the loop.
                        degree += 3
                    End While
                Else
                    Dim degree = 0
                    While (degree <= 78)
                        ' Celsius height runs from exp(-3.25)*65 + 5 ≈ 7.5 at degree 0 to
                        ' exp(-0.65)*65 + 5 ≈ 38.9 at degree 78, rounded to 8 and 39.
                        Dim range As Single = CSng(System.Math.Exp(degree / 30 - 3.25) * 65) + 5!

                        Dim indicator As New StateIndicator
                        .StateIndicators.Add(indicator)
                        indicator.IndicatorStyle = StateIndicatorStyle.Bar
                        indicator.FillGradientType = GradientType.None
                        indicator.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                        indicator.ShadowOffset = 0
                        indicator.Parent = ""
                        ' X advances 2.4 per bar (step 2 times 1.2), from 2 to 95.6, leaving a
                        ' 0.15 gap between 2.25-wide bars.
                        indicator.Location.X = degree * 1.2! + 2
                        indicator.Location.Y = 95 - System.Math.Round(range)
                        indicator.Size.Width = 2.25!
                        indicator.Size.Height = System.Math.Round(range)
                        indicator.ValueSource = "Default"

                        'Add a new state to the indicator
                        Dim defaultState As New State
                        defaultState.Name = "StateLevel" & degree.ToString()
                        ' The threshold rises 0.625 per degree, so the last bar at degree 78
                        ' lights from TEMP_HUD_LOW + 48.75.
                        defaultState.StartValue = (degree * 0.625! + define.TEMP_HUD_LOW)
                        defaultState.EndValue = 1000
                        indicator.States.Add(defaultState)

                        defaultState.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.RangeOK.Color
                        defaultState.FillGradientType = GradientType.None
                        ' Same three-tier colouring as the Fahrenheit branch, against the same
                        ' TEMP_HUD_CAUTION and TEMP_HUD_WARNING limits.
                        If (defaultState.StartValue > define.TEMP_HUD_CAUTION And defaultState.StartValue < define.TEMP_HUD_WARNING) Then
                            defaultState.FillColor = myGraphics.ColorScheme.Temperature.NumericDisplay.RangeCaution.Color
                        ElseIf (defaultState.StartValue >= define.TEMP_HUD_WARNING) Then
                            defaultState.FillColor = myGraphics.ColorScheme.Temperature.NumericDisplay.RangeAlert.Color
                        End If

                        ' Steps of 2 end at 78, giving 40 bars.
                        degree += 2
                    End While
                End If
            End With

            ' Same frame, size and colours as TempGauge1, but only the caption and a dB bar graph
            ' stay visible.
            With Me.TempGauge2

                .AntiAliasing = AntiAliasing.All
                .TextAntiAliasingQuality = TextAntiAliasingQuality.High

                .Width = 225
                .Height = 120

                .BackFrame.BackColor = myGraphics.ColorScheme.Temperature.Container.Background.Color
                .BackFrame.BorderColor = myGraphics.ColorScheme.Temperature.Container.Border.Color

                With .NumericIndicators("Average")
                    ' Hidden, so the format settings below only take effect if Visible is later
                    ' set to True.
                    .Visible = False


                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor

                    .SeparatorColor = Color.Transparent


                    .OffString = "OFF"
                    .OutOfRangeString = "N/A"
                    ' Whole-number formats padded with trailing spaces and no unit letter, unlike
                    ' TempGauge1.
                    .FormatString = "AVG ###   "

                End With

                With .NumericIndicators("Min")
                    .Visible = False

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    .OffString = "OFF"
                    .OutOfRangeString = "TOO LOW"
                    .FormatString = "MIN ###   "

                End With

                With .NumericIndicators("Max")
                    .Visible = False

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    .OffString = "OFF"
                    .OutOfRangeString = "TOO HIGH"
                    .FormatString = "MAX ###   "

                End With

                With .NumericIndicators("Current")
                    .Visible = False

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    ' Both the off text and the format are '    dB', with no digit placeholder.
                    .OffString = "    dB"
                    .OutOfRangeString = "RANGE"
                    .FormatString = "    dB"

                End With

                With .NumericIndicators("Caption")

                    .Font = New Font("Agency FB", 8.26!)
                    .LedDimColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.Text.Color
                    .DecimalColor = .DigitColor
                    .SeparatorColor = Color.Transparent

                    .OffString = "SENSOR NAME" + StrDup(9, " ")

                End With


                ' Noise bars use the same Celsius layout (0 to 78 by 2, 40 bars, same X and
                ' height) whatever ConvertToFahrenheit says.
                Dim noiseDegree = 0
                While noiseDegree <= 78

                    Dim range As Single = CSng(System.Math.Exp(noiseDegree / 30 - 3.25) * 65) + 5!

                    Dim indicator As New StateIndicator
                    .StateIndicators.Add(indicator)
                    indicator.IndicatorStyle = StateIndicatorStyle.Bar
                    indicator.FillGradientType = GradientType.None
                    indicator.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.TextDimmed.Color
                    indicator.ShadowOffset = 0
                    indicator.Parent = ""
                    indicator.Location.X = noiseDegree * 1.2! + 2
                    indicator.Location.Y = 95 - System.Math.Round(range)
                    indicator.Size.Width = 2.25!
                    indicator.Size.Height = System.Math.Round(range)
                    indicator.ValueSource = "Default"

                    Dim defaultState As New State
                    defaultState.Name = "StateLevel" & noiseDegree.ToString()
                    ' The threshold rises 0.3875 per step from NOISE_HUD_LOW, so the last bar at
                    ' 78 lights from NOISE_HUD_LOW + 30.225.
                    defaultState.StartValue = (noiseDegree * 0.3875! + define.NOISE_HUD_LOW)
                    defaultState.EndValue = 1000
                    indicator.States.Add(defaultState)

                    ' Every noise bar gets RangeOK; unlike the temperature loops, there is no
                    ' caution or alert tier.
                    defaultState.FillColor = Me.myGraphics.ColorScheme.Temperature.NumericDisplay.RangeOK.Color
                    defaultState.FillGradientType = GradientType.None

                    noiseDegree += 2
                End While

            End With

            ' Left 235 puts the fan column 5 pixels right of the 225-wide temperature gauges (5 +
            ' 225 = 230), at the same two tops.
            Me.FanGauge1.Left = 235
            Me.FanGauge1.Top = 5

            Me.FanGauge2.Left = 235
            Me.FanGauge2.Top = 130

            With Me.FanGauge1

                .AntiAliasing = AntiAliasing.All

                .TextAntiAliasingQuality = TextAntiAliasingQuality.High

                .Width = 225
                .Height = 120

                .BackColor = Color.Empty

                ' Fan gauges take frame, circular gauge, pointer, scale and RPM label colours from
                ' the Fan section of the colour scheme.
                .BackFrame.BackColor = myGraphics.ColorScheme.Fan.Container.Background.Color
                .BackFrame.FrameColor = myGraphics.ColorScheme.Fan.Container.Border.Color

                .CircularGauges("Default").BackFrame.BackColor = myGraphics.ColorScheme.Fan.Gauge.BackgroundFill.Color
                .CircularGauges("Default").BackFrame.BackGradientEndColor = myGraphics.ColorScheme.Fan.Gauge.BackgroundEnd.Color

                .CircularGauges("Default").BackFrame.FrameColor = myGraphics.ColorScheme.Fan.Gauge.BackFrameFill.Color
                .CircularGauges("Default").BackFrame.FrameGradientEndColor = myGraphics.ColorScheme.Fan.Gauge.BackFrameEnd.Color
                .CircularGauges("Default").BackFrame.BorderColor = myGraphics.ColorScheme.Fan.Gauge.Border.Color

                .CircularGauges("Default").Pointers("Default").BorderColor = myGraphics.ColorScheme.Fan.Pointer.Border.Color
                .CircularGauges("Default").Pointers("Default").FillColor = myGraphics.ColorScheme.Fan.Pointer.PointerFill.Color
                .CircularGauges("Default").Pointers("Default").FillGradientEndColor = myGraphics.ColorScheme.Fan.Pointer.PointerEnd.Color
                .CircularGauges("Default").Pointers("Default").CapFillColor = myGraphics.ColorScheme.Fan.Pointer.PointerCapFill.Color
                .CircularGauges("Default").Pointers("Default").CapFillGradientEndColor = myGraphics.ColorScheme.Fan.Pointer.PointerCapEnd.Color

                .CircularGauges("Default").Scales("Default").MajorTickMark.BorderColor = myGraphics.ColorScheme.Fan.Scale.MajorTickBorder.Color
                .CircularGauges("Default").Scales("Default").MajorTickMark.FillColor = myGraphics.ColorScheme.Fan.Scale.MajorTickFill.Color
                ' A BorderWidth of 0 leaves the tick marks shown by their fill colour alone; the
                ' same applies to the minor ticks below.
                .CircularGauges("Default").Scales("Default").MajorTickMark.BorderWidth = 0

                .CircularGauges("Default").Scales("Default").MinorTickMark.BorderColor = myGraphics.ColorScheme.Fan.Scale.MinorTickBorder.Color
                .CircularGauges("Default").Scales("Default").MinorTickMark.FillColor = myGraphics.ColorScheme.Fan.Scale.MinorTickFill.Color
                .CircularGauges("Default").Scales("Default").MinorTickMark.BorderWidth = 0

                .CircularGauges("Default").Scales("Default").LabelStyle.TextColor = myGraphics.ColorScheme.Fan.Scale.Label.Color

                .Labels("RPM").TextColor = myGraphics.ColorScheme.Fan.Label.Text.Color

                ' No value source is set for FanGauge1's pointer or read-outs here. Its read-outs
                ' use whole-number RPM formats and 'LIMIT' for every out-of-range case.
                With Me.FanGauge1.NumericIndicators("Min")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "MIN 0### RPM"

                End With

                With Me.FanGauge1.NumericIndicators("Max")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "MAX 0### RPM"

                End With

                With Me.FanGauge1.NumericIndicators("Average")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "AVG 0### RPM"

                End With

                With Me.FanGauge1.NumericIndicators("Current")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "0### RPM"

                End With

                With Me.FanGauge1.NumericIndicators("Caption")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    ' 'FAN NAME' plus 12 spaces makes 20 characters, the same width as the
                    ' temperature captions.
                    .OffString = "FAN NAME" + StrDup(12, " ")

                End With

            End With

            ' Adds a time average of FanGauge2's 'Default' value. The name PumpSpeed must match
            ' the 'Default.PumpSpeed' ValueSource strings below, or the pointer and read-out lose
            ' their source.
            Dim averagePump As New Dundas.Gauges.WinControl.CalculatedValueAverage()

            averagePump.Name = "PumpSpeed"
            Me.FanGauge2.Values("Default").CalculatedValues.Add(averagePump)

            ' The averaging window is define.AVERAGE_TIME read as seconds, because PeriodType is
            ' Seconds.
            averagePump.Period = define.AVERAGE_TIME
            averagePump.PeriodType = DurationType.Seconds

            With Me.FanGauge2

                .AntiAliasing = AntiAliasing.All
                .TextAntiAliasingQuality = TextAntiAliasingQuality.High

                .Width = 225
                .Height = 120

                .BackColor = Color.Empty

                .BackFrame.BackColor = myGraphics.ColorScheme.Fan.Container.Background.Color
                .BackFrame.FrameColor = myGraphics.ColorScheme.Fan.Container.Border.Color

                .CircularGauges("Default").BackFrame.BackColor = myGraphics.ColorScheme.Fan.Gauge.BackgroundFill.Color
                .CircularGauges("Default").BackFrame.BackGradientEndColor = myGraphics.ColorScheme.Fan.Gauge.BackgroundEnd.Color

                .CircularGauges("Default").BackFrame.FrameColor = myGraphics.ColorScheme.Fan.Gauge.BackFrameFill.Color
                .CircularGauges("Default").BackFrame.FrameGradientEndColor = myGraphics.ColorScheme.Fan.Gauge.BackFrameEnd.Color
                .CircularGauges("Default").BackFrame.BorderColor = myGraphics.ColorScheme.Fan.Gauge.Border.Color

                .CircularGauges("Default").Pointers("Default").BorderColor = myGraphics.ColorScheme.Fan.Pointer.Border.Color
                .CircularGauges("Default").Pointers("Default").FillColor = myGraphics.ColorScheme.Fan.Pointer.PointerFill.Color
                .CircularGauges("Default").Pointers("Default").FillGradientEndColor = myGraphics.ColorScheme.Fan.Pointer.PointerEnd.Color
                .CircularGauges("Default").Pointers("Default").CapFillColor = myGraphics.ColorScheme.Fan.Pointer.PointerCapFill.Color
                .CircularGauges("Default").Pointers("Default").CapFillGradientEndColor = myGraphics.ColorScheme.Fan.Pointer.PointerCapEnd.Color

                .CircularGauges("Default").Scales("Default").MajorTickMark.BorderColor = myGraphics.ColorScheme.Fan.Scale.MajorTickBorder.Color
                .CircularGauges("Default").Scales("Default").MajorTickMark.FillColor = myGraphics.ColorScheme.Fan.Scale.MajorTickFill.Color
                .CircularGauges("Default").Scales("Default").MajorTickMark.BorderWidth = 0

                .CircularGauges("Default").Scales("Default").MinorTickMark.BorderColor = myGraphics.ColorScheme.Fan.Scale.MinorTickBorder.Color
                .CircularGauges("Default").Scales("Default").MinorTickMark.FillColor = myGraphics.ColorScheme.Fan.Scale.MinorTickFill.Color
                .CircularGauges("Default").Scales("Default").MinorTickMark.BorderWidth = 0

                .CircularGauges("Default").Scales("Default").LabelStyle.TextColor = myGraphics.ColorScheme.Fan.Scale.Label.Color

                .Labels("RPM").TextColor = myGraphics.ColorScheme.Fan.Label.Text.Color


                'Update the Pump Pointer
                .CircularGauges("Default").Pointers("Default").ValueSource = "Default.PumpSpeed"

                'Update the Pump Numerics
                With Me.FanGauge2.NumericIndicators("Min")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "MIN 0### RPM"

                End With

                With Me.FanGauge2.NumericIndicators("Max")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "MAX 0### RPM"

                End With

                With Me.FanGauge2.NumericIndicators("Average")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "AVG 0### RPM"

                End With

                With Me.FanGauge2.NumericIndicators("Current")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    .OffString = "OFF"
                    .OutOfRangeString = "LIMIT"
                    .FormatString = "0### RPM"
                    ' Only the pointer and this Current read-out follow the averaged PumpSpeed.
                    ' Min, Max and Average on FanGauge2 keep whatever value source they already
                    ' had.
                    .ValueSource = "Default.PumpSpeed"

                End With

                With Me.FanGauge2.NumericIndicators("Caption")

                    .LedDimColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.TextDimmed.Color
                    .DigitColor = Me.myGraphics.ColorScheme.Fan.NumericDisplay.Text.Color
                    .SeparatorColor = Color.Transparent

                    .Font = New Font("Agency FB", 8.26!)

                    ' Same 20-character padded fan caption as FanGauge1.
                    .OffString = "FAN NAME" + StrDup(12, " ")

                End With

            End With

        Catch ex As Exception
            ' The method name comes from reflection, so the message still names this method after
            ' a rename; the error icon comes from resources.
            Me.NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

#End Region


#End Region

#Region " Properties "

#End Region

End Class
End Namespace
