Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Dundas Slider and Charts "

    ''' <summary>
    ''' Colours the fan speed slider with the skin's Slider colours.
    ''' </summary>
    Private Sub InitializeDundasFan()
        ' Each colour comes from myGraphics.ColorScheme.Slider, so the scheme must be loaded
        ' before this runs. If an assignment throws, the ones before it stay applied and the ones
        ' after it keep their designer values.
        Try
            With Me.Slider_FanSpeed
                .BackFrame.BackColor = myGraphics.ColorScheme.Slider.Container.Background.Color
                .BackFrame.BorderColor = myGraphics.ColorScheme.Slider.Container.Border.Color

                ' The gauge and pointer are looked up by the name "Default". If either name is
                ' absent, the lookup throws and control jumps to the Catch.
                With .LinearGauges("Default").Pointers("Default")
                    .BorderColor = myGraphics.ColorScheme.Slider.Pointer.Border.Color
                    .FillColor = myGraphics.ColorScheme.Slider.Pointer.PointerFill.Color
                    .FillGradientEndColor = myGraphics.ColorScheme.Slider.Pointer.PointerEnd.Color
                    .CapFillColor = myGraphics.ColorScheme.Slider.Pointer.PointerCapFill.Color
                    .CapFillGradientEndColor = myGraphics.ColorScheme.Slider.Pointer.PointerCapEnd.Color
                End With

                ' Major and minor tick marks each get their own fill and border colour, and the
                ' scale labels get the text colour.
                With .LinearGauges("Default").Scales("Default")
                    .MajorTickMark.FillColor = myGraphics.ColorScheme.Slider.Scale.MajorTickFill.Color
                    .MajorTickMark.BorderColor = myGraphics.ColorScheme.Slider.Scale.MajorTickBorder.Color
                    .MinorTickMark.FillColor = myGraphics.ColorScheme.Slider.Scale.MinorTickFill.Color
                    .MinorTickMark.BorderColor = myGraphics.ColorScheme.Slider.Scale.MinorTickBorder.Color
                    .LabelStyle.TextColor = myGraphics.ColorScheme.Slider.Scale.Label.Color
                End With
            End With
        Catch ex As Exception
            ' GetCurrentMethod supplies this method's own name, so the message reads "Error in
            ' InitializeDundasFan, " followed by the exception text.
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Colours the temperature and fan charts with the skin's Chart colours.
    ''' </summary>
    Private Sub InitializeDundasChart()
        Try
            ' Both charts get the same colours. The Try wraps the whole loop, so a failure on
            ' TempChart leaves FanChart uncoloured.
            For Each chart As Dundas.Charting.WinControl.Chart In New Dundas.Charting.WinControl.Chart() {Me.TempChart, Me.FanChart}
                ' The chart and its Default area get the same background colour, so the plot area
                ' shows no separate background.
                chart.BackColor = myGraphics.ColorScheme.Chart.Background.Color

                With chart.ChartAreas("Default")
                    .BackColor = myGraphics.ColorScheme.Chart.Background.Color
                    .AxisX.LineColor = myGraphics.ColorScheme.Chart.Axis.Color
                    .AxisY.LineColor = myGraphics.ColorScheme.Chart.Axis.Color
                    .AxisX.LabelStyle.FontColor = myGraphics.ColorScheme.Chart.AxisText.Color
                    .AxisY.LabelStyle.FontColor = myGraphics.ColorScheme.Chart.AxisText.Color
                End With

                With chart.Legends("Default")
                    .BackColor = myGraphics.ColorScheme.Chart.LegendBackground.Color
                    .FontColor = myGraphics.ColorScheme.Chart.LegendText.Color
                End With

                ' Only the first series is coloured, and any further series keep their own
                ' colours. A chart with no series throws here.
                With chart.Series(0)
                    .Color = myGraphics.ColorScheme.Chart.ChartSeries1Color.Color
                    .ShadowColor = myGraphics.ColorScheme.Chart.ChartSeriesShadow.Color
                End With
            Next
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

#End Region

End Class
End Namespace
