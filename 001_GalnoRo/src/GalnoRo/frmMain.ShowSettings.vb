' Refreshes the settings page of the main form from the myRENSAZO configuration object, using
' tickmark images, numeric text boxes, channel names, and light or dark colouring that marks which
' fields are in use. InitializeTemperatureUnit converts the shared temperature limit fields once
' when Fahrenheit is chosen and then redraws the fan and temperature panes. UpdateFanSettings and
' UpdateTempSettings each show the channel picked by FanIndex or TemperatureIndex and end by
' calling UpdateDundasControls, which pushes names and statistics periods into the gauges and
' charts. Every method except InitializeTemperatureUnit catches its own exceptions and reports
' them through NotifyMsg, so controls already set before a failure keep their new values.
Imports System.IO.Ports
Imports System.Environment
Imports GalnoRo.Common
Imports GalnoRo.COMinterface

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Init"

    ''' <summary>
    ''' Only skin values 1 and 2 are recognised; both take the same background colour from the
    ''' current colour scheme and differ only in the caption, and any other value just prints to the
    ''' debug output and leaves the box unchanged.
    ''' </summary>
    Private Sub InitializeSkinChangeBox()
        Try
            Select Case myRENSAZO.Software.SelectedSkin
                Case 1
                    SkinSelectBox.BackColor = myGraphics.ColorScheme.General.Background.Color
                    SkinSelectBox.Text = "Black"
                Case 2
                    SkinSelectBox.BackColor = myGraphics.ColorScheme.General.Background.Color
                    SkinSelectBox.Text = "Blue"
                Case Else
                    Debug.Print("No such skin")
            End Select
        Catch ex As Exception
            ' The message names the failing method through reflection, so the same line can be
            ' copied into each handler unchanged.
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so an exception raised in here, outside the two Update calls, reaches the
    ''' caller.
    ''' </summary>
    Private Sub InitializeTemperatureUnit()
        ''Basic Temps
        If myRENSAZO.Software.ConvertToFahrenheit Then
            ' Uses F = C * 1.8 + 32 and overwrites the shared fields in place, e.g. 40 becomes
            ' 104; calling this method again with the option still set would convert the already
            ' converted values a second time.
            TEMP_ALARM_ON_HIGH = TEMP_ALARM_ON_HIGH * 1.8 + 32
            TEMP_ALARM_ON_LOW = TEMP_ALARM_ON_LOW * 1.8 + 32
            TEMP_ALARM_OFF_HIGH = TEMP_ALARM_OFF_HIGH * 1.8 + 32
            TEMP_ALARM_OFF_LOW = TEMP_ALARM_OFF_LOW * 1.8 + 32
            TEMP_SETPOINT_HIGH = TEMP_SETPOINT_HIGH * 1.8 + 32
            TEMP_SETPOINT_LOW = TEMP_SETPOINT_LOW * 1.8 + 32
            ' The sensor input limits are only scaled by 1.8, without the 32 offset, so 10 becomes
            ' 18 rather than 50.
            TEMP_SENSORINPUT_HIGH = TEMP_SENSORINPUT_HIGH * 1.8
            TEMP_SENSORINPUT_LOW = TEMP_SENSORINPUT_LOW * 1.8

            TEMP_HUD_LOW = TEMP_HUD_LOW * 1.8 + 32
            TEMP_HUD_CAUTION = TEMP_HUD_CAUTION * 1.8 + 32
            TEMP_HUD_WARNING = TEMP_HUD_WARNING * 1.8 + 32
            TEMP_HUD_HIGH = TEMP_HUD_HIGH * 1.8 + 32

            ' The unit labels are set in both branches, so switching back to Celsius restores
            ' them, but the numeric limits are only converted in the Fahrenheit direction.
            labelAlarmOFF.Text = "°F"
            labelAlarmON.Text = "°F"
            labelSetpoint.Text = "°F"
            Label26.Text = "°F"
        Else
            labelAlarmOFF.Text = "°C"
            labelAlarmON.Text = "°C"
            labelSetpoint.Text = "°C"
            Label26.Text = "°C"
        End If

        ' Both panes are redrawn after the unit labels change so their fields and gauges match the
        ' chosen unit setting.
        UpdateFanSettings()
        UpdateTempSettings()
    End Sub


    ''' <summary>
    ''' myTickmark turns each Boolean setting into the checked or unchecked image, and numeric
    ''' settings are written straight into Text, relying on implicit conversion to string.
    ''' </summary>
    Private Sub UpdateSoftwareSettings()
        Try
            ''Software
            myCheckBox_Fahrenheit.Image = myTickmark(myRENSAZO.Software.ConvertToFahrenheit)
            myCheckBox_Minimized.Image = myTickmark(myRENSAZO.Software.RunMinimized)
            myCheckBox_Startup.Image = myTickmark(myRENSAZO.Software.RunOnStartup)
            myCheckBox_EnableLog.Image = myTickmark(myRENSAZO.Software.EnableLog)
            myNumericUpDownTextBox_LogInterval.Text = myRENSAZO.Software.LogInterval
            myNumericUpDownTextBox_Statistics.Text = myRENSAZO.Software.Statistics


            ''Displays
            myCheckBox_EnableLED.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LEDActive)
            myCheckBox_EnableLEDNotify.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LEDNotify)
            myNumericUpDownTextBox_ColorR.Text = myRENSAZO.Software.LCDLEDDisplays.LED_ColorR
            myNumericUpDownTextBox_ColorG.Text = myRENSAZO.Software.LCDLEDDisplays.LED_ColorG
            myNumericUpDownTextBox_ColorB.Text = myRENSAZO.Software.LCDLEDDisplays.LED_ColorB
            myNumericUpDownTextBox_LCDBacklight.Text = myRENSAZO.Software.LCDLEDDisplays.LCDBacklight
            myNumericUpDownTextBox_LCDContrast.Text = myRENSAZO.Software.LCDLEDDisplays.LCDContrast
            myTextBox_LCDUser.Text = myRENSAZO.Software.LCDLEDDisplays.LCDText0_19
            myTextBox_LCDUser2.Text = myRENSAZO.Software.LCDLEDDisplays.LCDText20_39

            myCheckBox_EnableLCD.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LCDActive)
            ' Fan and temperature display flags are indexed from 1, matching the channel numbers
            ' used elsewhere in this form.
            myCheckBox_LCDF1.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(1))
            myCheckBox_LCDF2.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(2))
            myCheckBox_LCDT1.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(1))
            myCheckBox_LCDT2.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(2))
            myCheckBox_LCDUser.Image = myTickmark(myRENSAZO.Software.LCDLEDDisplays.LCDShow_User)
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' When LEDActive is set, the colour fields are drawn in the dimmed ControlDark and
    ''' ActiveBorder colours and the preview is grey; when it is clear, the fields use normal window
    ''' colours and the preview shows the stored RGB colour.
    ''' </summary>
    Private Sub UpdateLEDColor()
        Try
            If myRENSAZO.Software.LCDLEDDisplays.LEDActive Then
                Label21.ForeColor = SystemColors.ControlDark
                Label22.ForeColor = SystemColors.ControlDark
                Label23.ForeColor = SystemColors.ControlDark
                myNumericUpDownTextBox_ColorR.BackColor = SystemColors.ActiveBorder
                myNumericUpDownTextBox_ColorR.ForeColor = SystemColors.ControlDark
                myNumericUpDownTextBox_ColorG.BackColor = SystemColors.ActiveBorder
                myNumericUpDownTextBox_ColorG.ForeColor = SystemColors.ControlDark
                myNumericUpDownTextBox_ColorB.BackColor = SystemColors.ActiveBorder
                myNumericUpDownTextBox_ColorB.ForeColor = SystemColors.ControlDark
            Else
                Label21.ForeColor = SystemColors.ControlLight
                Label22.ForeColor = SystemColors.ControlLight
                Label23.ForeColor = SystemColors.ControlLight
                myNumericUpDownTextBox_ColorR.BackColor = SystemColors.Window
                myNumericUpDownTextBox_ColorR.ForeColor = SystemColors.WindowText
                myNumericUpDownTextBox_ColorG.BackColor = SystemColors.Window
                myNumericUpDownTextBox_ColorG.ForeColor = SystemColors.WindowText
                myNumericUpDownTextBox_ColorB.BackColor = SystemColors.Window
                myNumericUpDownTextBox_ColorB.ForeColor = SystemColors.WindowText
            End If

            Dim greyBrush As New SolidBrush(Color.FromArgb(255, 128, 128, 128))
            ' Color.FromArgb throws ArgumentException if any stored component is outside 0 to 255,
            ' which lands in the Catch below and leaves the old preview in place.
            Dim newBrush As New SolidBrush(Color.FromArgb(255, myRENSAZO.Software.LCDLEDDisplays.LED_ColorR, myRENSAZO.Software.LCDLEDDisplays.LED_ColorG, myRENSAZO.Software.LCDLEDDisplays.LED_ColorB))
            ' The 230 by 20 bitmap is filled over its whole area by one region, so no pixel keeps
            ' the default transparent colour.
            Dim bm As New Bitmap(230, 20)
            Dim areaToFill As New Rectangle(0, 0, 230, 20)
            Dim rectPathRegion As New Region(areaToFill)
            Dim surface As Graphics = Graphics.FromImage(bm)
            If myRENSAZO.Software.LCDLEDDisplays.LEDActive Then
                surface.FillRegion(greyBrush, rectPathRegion)
            Else
                surface.FillRegion(newBrush, rectPathRegion)
            End If
            ' The drawing surface, region and brushes are released as soon as the fill is done;
            ' only the bitmap outlives this method, owned by the picture box.
            surface.Dispose()
            rectPathRegion.Dispose()
            newBrush.Dispose()
            greyBrush.Dispose()
            ' The old image is disposed only after the new one is assigned, so the picture box
            ' never points at a disposed bitmap, and repeated calls do not pile up unreleased
            ' bitmaps.
            Dim previous As Image = PictureBox_LEDColor.BackgroundImage
            PictureBox_LEDColor.BackgroundImage = bm
            If previous IsNot Nothing Then previous.Dispose()
            PictureBox_LEDColor.Refresh()
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
            ' Unlike the other handlers in this file, this one also writes the error to the log.
            WriteToErrorLog(1, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every field is read from the fan record chosen by Software.FanIndex, so FanIndex must be set
    ''' to a valid channel before this is called, or the lookup fails and the Catch reports it.
    ''' </summary>
    Private Sub UpdateFanSettings()
        Try

            ''Fan
            TextBox_FanName.Text = myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Name
            myNumericUpDownTextBox_FanAlarmThreshold.Text = myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Threshold
            myNumericUpDownTextBox_FanAlarmHysteresis.Text = myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Delay
            myNumericUpDownTextBox_Setpoint.Text = myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint
            myNumericUpDownTextBox_SensorInput.Text = myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.SensorInput

            myCheckBox_FanAlarmEnabled.Image = myTickmark(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Enabled)

            ' An enabled alarm shows the threshold and delay fields in normal window colours; a
            ' disabled one greys them and their labels out.
            If myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Enabled Then
                Label10.ForeColor = SystemColors.ControlLight
                Label3.ForeColor = SystemColors.ControlLight
                Label24.ForeColor = SystemColors.ControlLight
                Label28.ForeColor = SystemColors.ControlLight
                myNumericUpDownTextBox_FanAlarmThreshold.BackColor = SystemColors.Window
                myNumericUpDownTextBox_FanAlarmHysteresis.BackColor = SystemColors.Window
                myNumericUpDownTextBox_FanAlarmThreshold.ForeColor = SystemColors.WindowText
                myNumericUpDownTextBox_FanAlarmHysteresis.ForeColor = SystemColors.WindowText
            Else
                Label10.ForeColor = SystemColors.ControlDark
                Label3.ForeColor = SystemColors.ControlDark
                Label24.ForeColor = SystemColors.ControlDark
                Label28.ForeColor = SystemColors.ControlDark
                myNumericUpDownTextBox_FanAlarmThreshold.BackColor = SystemColors.ActiveBorder
                myNumericUpDownTextBox_FanAlarmHysteresis.BackColor = SystemColors.ActiveBorder
                myNumericUpDownTextBox_FanAlarmThreshold.ForeColor = SystemColors.ControlDark
                myNumericUpDownTextBox_FanAlarmHysteresis.ForeColor = SystemColors.ControlDark
            End If
            ' Called last so the gauge captions and chart legends pick up any name that changed.
            UpdateDundasControls()
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors UpdateFanSettings for the temperature record chosen by Software.TemperatureIndex,
    ''' including the same enabled and disabled colouring of the alarm fields.
    ''' </summary>
    Private Sub UpdateTempSettings()
        Try
            ''Temperature

            ''TEMP
            TextBox_TempName.Text = myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Name
            myNumericUpDownTextBox_TempAlarmThreshold.Text = myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold
            myNumericUpDownTextBox_TempDelay.Text = myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Delay
            ' VisibleInSystemTray drives the Display in taskbar tickmark for the selected
            ' temperature channel.
            myCheckBox_DisplayInTaskbar.Image = myTickmark(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).VisibleInSystemTray)
            myCheckBox_TempAlarmEnabled.Image = myTickmark(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Enabled)

            If myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Enabled Then
                Label1.ForeColor = SystemColors.ControlLight
                Label16.ForeColor = SystemColors.ControlLight
                labelAlarmOFF.ForeColor = SystemColors.ControlLight
                labelAlarmON.ForeColor = SystemColors.ControlLight
                myNumericUpDownTextBox_TempDelay.BackColor = SystemColors.Window
                myNumericUpDownTextBox_TempAlarmThreshold.BackColor = SystemColors.Window
                myNumericUpDownTextBox_TempDelay.ForeColor = SystemColors.WindowText
                myNumericUpDownTextBox_TempAlarmThreshold.ForeColor = SystemColors.WindowText
            Else
                Label1.ForeColor = SystemColors.ControlDark
                Label16.ForeColor = SystemColors.ControlDark
                labelAlarmON.ForeColor = SystemColors.ControlDark
                labelAlarmOFF.ForeColor = SystemColors.ControlDark
                myNumericUpDownTextBox_TempDelay.BackColor = SystemColors.ActiveBorder
                myNumericUpDownTextBox_TempAlarmThreshold.BackColor = SystemColors.ActiveBorder
                myNumericUpDownTextBox_TempDelay.ForeColor = SystemColors.ControlDark
                myNumericUpDownTextBox_TempAlarmThreshold.ForeColor = SystemColors.ControlDark
            End If
            ' Also refreshes the fan gauges, since UpdateDundasControls always updates both
            ' channel kinds together.
            UpdateDundasControls()
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' The gauges are held as Object, so member lookups such as NumericIndicators and
    ''' CalculatedValues are late bound and resolved by name at run time, which is why the differing
    ''' capitalisation below still works.
    ''' </summary>
    Private Sub UpdateDundasControls()
        Try

            ' Channels 1 and 2 are updated in one pass; each gauge collection and configuration
            ' array must hold entries at both indexes.
            For index As Integer = 1 To 2
                'Temperature
                Dim gaugeT As Object = TempGaugeCollection(index)
                'Temperature gauges
                gaugeT.NumericIndicators("Caption").OffString = myRENSAZO.Temperature(index).Name & StrDup(20, " ")
                ' Min, Max and Average are computed over a window of Software.Statistics seconds;
                ' with Statistics = 60, each shows the lowest, highest and mean reading of the
                ' last minute.
                gaugeT.Values("Default").CalculatedValues("Min").Period = myRENSAZO.Software.Statistics
                gaugeT.values("Default").calculatedValues("Min").periodtype = Dundas.Gauges.WinControl.DurationType.Seconds
                gaugeT.Values("Default").CalculatedValues("Max").Period = myRENSAZO.Software.Statistics
                gaugeT.values("Default").calculatedValues("Max").periodtype = Dundas.Gauges.WinControl.DurationType.Seconds
                gaugeT.Values("Default").CalculatedValues("Average").Period = myRENSAZO.Software.Statistics
                gaugeT.values("Default").calculatedValues("Average").periodtype = Dundas.Gauges.WinControl.DurationType.Seconds

                gaugeT = Nothing

                'Fan
                Dim gaugeF As Object = FanGaugeCollection(index)
                'Fan gauges
                FanGaugeCollection(index).NumericIndicators("Caption").OffString = myRENSAZO.Fan(index).Name & StrDup(20, " ")
                gaugeF.Values("Default").CalculatedValues("Min").Period = myRENSAZO.Software.Statistics
                gaugeF.values("Default").calculatedValues("Min").periodtype = Dundas.Gauges.WinControl.DurationType.Seconds
                gaugeF.Values("Default").CalculatedValues("Max").Period = myRENSAZO.Software.Statistics
                gaugeF.values("Default").calculatedValues("Max").periodtype = Dundas.Gauges.WinControl.DurationType.Seconds
                gaugeF.Values("Default").CalculatedValues("Average").Period = myRENSAZO.Software.Statistics
                gaugeF.values("Default").calculatedValues("Average").periodtype = Dundas.Gauges.WinControl.DurationType.Seconds

                gaugeF = Nothing
            Next

            ' The loop runs for index 1 only, so only series 0 of each chart gets its legend text
            ' from the first channel's name.
            For index As Integer = 1 To 1
                ' Series are zero-based while channel numbers start at 1, hence index - 1.
                TempChart.Series(index - 1).LegendText = myRENSAZO.Temperature(index).Name
                FanChart.Series(index - 1).LegendText = myRENSAZO.Fan(index).Name
            Next
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub UpdateLEDSettings(ByVal index As Integer)
        Try
            Select Case index
                Case 1
                    'Nothing to do
                Case 2 'Fan 1
                    'Nothing to do
                Case 3 ''Fan 2
                    'Nothing to do
                Case 4 ''Temp 1
                    'Nothing to do
            End Select
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

#End Region

End Class
End Namespace
