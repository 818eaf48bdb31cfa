' Raises alarm warnings and handles the numeric settings text boxes on the main form.
' CheckAlarmSettings compares the first temperature and fan gauge readings with their stored alarm
' limits and posts at most one warning per call, using msgcountdown to space out repeats. The
' numeric boxes share three handlers that work as a chain: KeyDown decides whether a key is a
' digit or backspace and records the verdict in nonNumberEntered, KeyPress reads that flag to
' swallow other characters, and LostFocus stores the text into the matching setting within a
' range. TextBox_Mark highlights a box while it is edited and restores the window colour when
' focus leaves. Each handler catches its exceptions and reports them through NotifyMsg.
Imports System.Reflection
Imports Microsoft.Win32
Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    'Update Alarm Settings
    Private Sub CheckAlarmSettings()
        Try
            myShutDown = False
            ' A non-zero msgcountdown means a warning was shown recently. After a warning sets it
            ' to 1, the next four calls only count it to 2, 3, 4 and 5, where it resets to 0. The
            ' limits are checked again on the fifth call after the warning.
            If msgcountdown > 0 Then
                msgcountdown = msgcountdown + 1
                If msgcountdown = 5 Then
                    msgcountdown = 0
                End If
            Else
                ' Only entry 1 of the temperature and fan data is checked, whatever index is
                ' selected in the UI. Temperature fires above Threshold + Delay: with a threshold
                ' of 45 and a delay of 2 the warning starts above 47. Because of the ElseIf, a
                ' temperature alarm hides a fan alarm on the same call.
                If ((TempGaugeCollection(1).values("Default").Value > (myRENSAZO.Temperature(1).Alarm.Threshold + myRENSAZO.Temperature(1).Alarm.Delay)) And (myRENSAZO.Temperature(1).Alarm.Enabled = True)) Then
                    NotifyMsg("Liquid Temperature has registered upper alarm limit.", My.Resources.iconWarning)
                    msgcountdown = msgcountdown + 1
                ElseIf (FanGaugeCollection(1).Values("Default").Value < (myRENSAZO.Fan(1).Alarm.Threshold - myRENSAZO.Fan(1).Alarm.Delay)) And (myRENSAZO.Fan(1).Alarm.Enabled = True) Then
                    NotifyMsg("Fan Speed has gone below alarm limit.", My.Resources.iconWarning)
                    msgcountdown = msgcountdown + 1
                End If
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub KeyDown_NumericTextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles myNumericUpDownTextBox_LogInterval.KeyDown, myNumericUpDownTextBox_Statistics.KeyDown, myNumericUpDownTextBox_ColorG.KeyDown, myNumericUpDownTextBox_ColorR.KeyDown, myNumericUpDownTextBox_ColorB.KeyDown, myNumericUpDownTextBox_FanAlarmHysteresis.KeyDown, myNumericUpDownTextBox_TempAlarmThreshold.KeyDown, myNumericUpDownTextBox_TempDelay.KeyDown, myNumericUpDownTextBox_FanAlarmThreshold.KeyDown, TextBox3.KeyDown, TextBox1.KeyDown, TextBox2.KeyDown, myNumericUpDownTextBox_Setpoint.KeyDown, myNumericUpDownTextBox_SensorInput.KeyDown
        ' The flag is reset on every keystroke so a key that was rejected earlier cannot block the
        ' next one.
        nonNumberEntered = False
        Try
            'Determine whether the keystroke is a number from the top of the keyboard.
            If e.KeyCode < Keys.D0 Or e.KeyCode > Keys.D9 Then
                'Determine whether the keystroke is a number from the keypad.
                If e.KeyCode < Keys.NumPad0 Or e.KeyCode > Keys.NumPad9 Then
                    'Determine whether the keystroke is a backspace.
                    If e.KeyCode <> Keys.Back Then
                        'A key other than 0-9 or backspace was pressed. 
                        'Set the flag so KeyPressValidade_NumericTextBox prevents the character from being entered into the TextBox.
                        nonNumberEntered = True
                    Else
                        'The text box is being edited, highlight it
                        TextBox_Mark(sender, True)
                    End If
                Else
                    'The text box is being edited, highlight it
                    TextBox_Mark(sender, True)
                End If
            Else
                'The text box is being edited, highlight it
                TextBox_Mark(sender, True)
            End If
            'If the number is enter, force to lost focuse and do validation check
            If e.KeyCode = Keys.Enter Then
                ' Enter is not a digit, so it has already set nonNumberEntered and its character
                ' is swallowed in KeyPress. The TAB moves focus away, which raises LostFocus and
                ' commits the value.
                SendKeys.Send("{TAB}")
            End If

        Catch ex As Exception
            NotifyMsg("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' KeyPress follows KeyDown for the same key, so it depends on the flag KeyDown just set.
    ''' </summary>
    Private Sub KeyPressValidade_NumericTextBox(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles myNumericUpDownTextBox_LogInterval.KeyPress, myNumericUpDownTextBox_Statistics.KeyPress, myNumericUpDownTextBox_ColorG.KeyPress, myNumericUpDownTextBox_ColorR.KeyPress, myNumericUpDownTextBox_ColorB.KeyPress, myNumericUpDownTextBox_FanAlarmHysteresis.KeyPress, myNumericUpDownTextBox_TempAlarmThreshold.KeyPress, myNumericUpDownTextBox_TempDelay.KeyPress, myNumericUpDownTextBox_FanAlarmThreshold.KeyPress, TextBox3.KeyPress, TextBox1.KeyPress, TextBox2.KeyPress, myNumericUpDownTextBox_Setpoint.KeyPress, myNumericUpDownTextBox_SensorInput.KeyPress
        Try
            'Check for the flag setting by the Keydown event. 
            If nonNumberEntered = True Then
                'Stop the character from being entered into the control.
                e.Handled = True
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub TextBoxSettings_FocusLoss(ByVal sender As Object, ByVal e As System.EventArgs) Handles myNumericUpDownTextBox_LogInterval.LostFocus, myNumericUpDownTextBox_Statistics.LostFocus, myNumericUpDownTextBox_ColorG.LostFocus, myNumericUpDownTextBox_ColorR.LostFocus, myNumericUpDownTextBox_ColorB.LostFocus, myNumericUpDownTextBox_FanAlarmHysteresis.LostFocus, myNumericUpDownTextBox_TempAlarmThreshold.LostFocus, myNumericUpDownTextBox_TempDelay.LostFocus, myNumericUpDownTextBox_FanAlarmThreshold.LostFocus, TextBox3.LostFocus, TextBox1.LostFocus, TextBox2.LostFocus, myNumericUpDownTextBox_Setpoint.LostFocus, myNumericUpDownTextBox_SensorInput.LostFocus
        Try
            ' The sender is an Object accessed late-bound. An emptied box is stored as 0 before
            ' the range is applied, so the setting never receives an empty string.
            If sender.text = "" Then sender.text = 0

            ' The control is matched by Name. In each call to Change_NumericTextBox the two
            ' numeric arguments are the range limits, larger first.
            Select Case sender.name
                Case myNumericUpDownTextBox_ColorR.Name
                    ' Each colour channel runs from 0 to 255, and the LED colour is refreshed as
                    ' soon as one channel is committed.
                    Change_NumericTextBox(myRENSAZO.Software.LCDLEDDisplays.LED_ColorR, myNumericUpDownTextBox_ColorR.Text, 255, 0)
                    UpdateLEDColor()

                Case myNumericUpDownTextBox_ColorG.Name
                    Change_NumericTextBox(myRENSAZO.Software.LCDLEDDisplays.LED_ColorG, myNumericUpDownTextBox_ColorG.Text, 255, 0)
                    UpdateLEDColor()

                Case myNumericUpDownTextBox_ColorB.Name
                    Change_NumericTextBox(myRENSAZO.Software.LCDLEDDisplays.LED_ColorB, myNumericUpDownTextBox_ColorB.Text, 255, 0)
                    UpdateLEDColor()

                Case myNumericUpDownTextBox_TempDelay.Name
                    If myRENSAZO.Software.ConvertToFahrenheit Then
                        ' The upper limit of the delay depends on the current threshold. In
                        ' Celsius a threshold of 50 allows a delay of 0 to 30. The offset 68 is
                        ' the Fahrenheit form of 20.
                        Change_NumericTextBox(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Delay, myNumericUpDownTextBox_TempDelay.Text, myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold - 68, 0)
                    Else
                        Change_NumericTextBox(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Delay, myNumericUpDownTextBox_TempDelay.Text, myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold - 20, 0)
                    End If
                Case myNumericUpDownTextBox_TempAlarmThreshold.Name
                    If myRENSAZO.Software.ConvertToFahrenheit Then
                        ' The range is 20 to 70 degrees Celsius. In Fahrenheit the same range is
                        ' converted as 70/5*9+32 = 158 and 20/5*9+32 = 68.
                        Change_NumericTextBox(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold, myNumericUpDownTextBox_TempAlarmThreshold.Text, 70 / 5 * 9 + 32, 20 / 5 * 9 + 32)
                    Else
                        Change_NumericTextBox(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold, myNumericUpDownTextBox_TempAlarmThreshold.Text, 70, 20)
                    End If
                Case myNumericUpDownTextBox_Setpoint.Name
                    If myRENSAZO.Software.ConvertToFahrenheit Then
                        ' The setpoint range is 20 to 60 Celsius, which becomes 68 to 140 in
                        ' Fahrenheit by the same formula.
                        Change_NumericTextBox(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint, myNumericUpDownTextBox_Setpoint.Text, 60 / 5 * 9 + 32, 20 / 5 * 9 + 32)
                    Else
                        Change_NumericTextBox(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint, myNumericUpDownTextBox_Setpoint.Text, 60, 20)
                    End If
                    ' SettingsChanged is raised only by the two fan regulation fields, not by the
                    ' alarm or display fields.
                    SettingsChanged = True
                Case myNumericUpDownTextBox_SensorInput.Name
                    If myRENSAZO.Software.ConvertToFahrenheit Then
                        ' The sensor input must sit 5 to 25 degrees Celsius above the setpoint,
                        ' which is 9 to 45 degrees Fahrenheit. With a setpoint of 30 C the range
                        ' is 35 to 55.
                        Change_NumericTextBox(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.SensorInput, myNumericUpDownTextBox_SensorInput.Text, myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint + 45, myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint + 9)
                    Else
                        Change_NumericTextBox(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.SensorInput, myNumericUpDownTextBox_SensorInput.Text, myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint + 25, myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint + 5)
                    End If
                    SettingsChanged = True
                Case myNumericUpDownTextBox_FanAlarmThreshold.Name
                    ' The fan threshold range comes from the constants in define rather than from
                    ' literal numbers.
                    Change_NumericTextBox(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Threshold, myNumericUpDownTextBox_FanAlarmThreshold.Text, define.FAN_ALARM_ON_HIGH, define.FAN_ALARM_ON_LOW)
                Case myNumericUpDownTextBox_FanAlarmHysteresis.Name
                    ' The range passed for the hysteresis is 0 up to the current fan alarm
                    ' threshold. A threshold of 500 allows 0 to 500, so Threshold - Delay used by
                    ' the alarm check stays at or above zero.
                    Change_NumericTextBox(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Delay, myNumericUpDownTextBox_FanAlarmHysteresis.Text, myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Threshold, 0)
                Case myNumericUpDownTextBox_Statistics.Name
                    ' Statistics is limited to 1 to 100 and the Dundas charts are redrawn to pick
                    ' up the new value.
                    Change_NumericTextBox(myRENSAZO.Software.Statistics, myNumericUpDownTextBox_Statistics.Text, 100, 1)
                    UpdateDundasControls()
                Case myNumericUpDownTextBox_LogInterval.Name
                    ' The log interval also takes 1 to 100, and no separate refresh is needed here
                    ' beyond the general updates below.
                    Change_NumericTextBox(myRENSAZO.Software.LogInterval, myNumericUpDownTextBox_LogInterval.Text, 100, 1)
            End Select
            ' These steps run after every case, even for a box whose name matched no case. The
            ' highlight is cleared and all three settings groups are refreshed from the stored
            ' values.
            TextBox_Mark(sender, False)
            UpdateFanSettings()
            UpdateTempSettings()
            UpdateSoftwareSettings()
        Catch ex As Exception
            NotifyMsg("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub


    ''' <summary>
    ''' Mark True paints the box OrangeRed and False restores the system window colour. The same
    ''' section rules apply both ways, so a box that was never highlighted is also never reset.
    ''' </summary>
    Private Sub TextBox_Mark(ByVal Sender As Object, ByVal Mark As Boolean)
        ' Both variables are untyped, so they are Object and the name comparisons below are
        ' late-bound.
        Dim tmpColor, controlName
        If Mark = True Then
            tmpColor = Color.OrangeRed
        Else
            tmpColor = System.Drawing.SystemColors.Window
        End If
        controlName = Sender.name

        If (controlName = myNumericUpDownTextBox_ColorR.Name) OrElse (controlName = myNumericUpDownTextBox_ColorG.Name) OrElse (controlName = myNumericUpDownTextBox_ColorB.Name) Then
            If myRENSAZO.Software.LCDLEDDisplays.LEDActive = False Then
                'If the LED is not active, then relief the background changed in the LED section.
                Sender.BackColor = tmpColor
            End If
        ElseIf (controlName = myNumericUpDownTextBox_TempDelay.Name) OrElse (controlName = myNumericUpDownTextBox_TempAlarmThreshold.Name) Then
            ' The temperature boxes change colour only while the alarm for the selected
            ' temperature entry is enabled. The fan boxes follow the selected fan's alarm below.
            If myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Enabled Then
                'If Temperature Alarm is not enable, then do not changed it to highlight
                Sender.BackColor = tmpColor
            End If
        ElseIf (controlName = myNumericUpDownTextBox_FanAlarmThreshold.Name) OrElse (controlName = myNumericUpDownTextBox_FanAlarmHysteresis.Name) Then
            If myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Enabled Then
                'If Fan Alarm is not enable, then do not changed it to highlight
                Sender.BackColor = tmpColor
            End If
        ElseIf (controlName = myNumericUpDownTextBox_LogInterval.Name) Then
            ' The log interval box changes colour only while logging is enabled.
            If myRENSAZO.Software.EnableLog Then
                'If logging is not enabled, then do not changed it to highlight
                Sender.BackColor = tmpColor
            End If
        Else
            ' Any box not listed above, including TextBox1 to TextBox3 and the regulation boxes,
            ' is always recoloured.
            Sender.BackColor = tmpColor
        End If
    End Sub

End Class
End Namespace
