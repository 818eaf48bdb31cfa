' Handles input from the main form's custom-drawn controls: image-based numeric up/down buttons,
' image checkboxes, a mode knob and a skin drop-down. A mouse press on a spin control sets a
' direction from where it was clicked, moves the bound setting in myRENSAZO through
' Change_NumericUpDown, and then refreshes the settings displays. While the button is held,
' TimerButton replays that press at a rising rate until mouse up clears ButtonPressed. A
' checkbox's state lives in its Image: the tick image means checked, and myTickmark builds that
' image from a Boolean. Changing the skin or the Fahrenheit option stores the setting and restarts
' the application.
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.IO
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32 ' for reading/write to register
Imports System.Management
Imports System.Reflection


Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the sender and event args in ButtonPressed so Timer_NumericUpDown_Tick can replay this
    ''' press with the same control and click position. Starting TimerButton here is what makes a
    ''' held button repeat.
    ''' </summary>
    Private Sub button_NumericUpDown_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myNumericUpDown_SensorInput.MouseDown, myNumericUpDown_Setpoint.MouseDown, myNumericUpDown_FanAlarmHysteresis.MouseDown, myNumericUpDown_TempDelay.MouseDown, myNumericUpDown_TempAlarmThreshold.MouseDown, myNumericUpDown_FanAlarmThreshold.MouseDown, myNumericUpDown_Statistics.MouseDown, myNumericUpDown_LogInterval.MouseDown, myNumericUpDown_ColorG.MouseDown, myNumericUpDown_ColorB.MouseDown, myNumericUpDown_ColorR.MouseDown, myNumericUpDown_LCDBacklight.MouseDown, myNumericUpDown_LCDContrast.MouseDown
        Try
            ButtonPressed.Active = True
            ButtonPressed.sender = sender
            ButtonPressed.e = e
            TimerButton.Enabled = True
            Dim SignChange As Integer
            ' The upper 12 pixels (Y up to 11) are the up arrow and get +1 with the ClickUp image;
            ' lower clicks get -1. For example, Y=5 gives +1 and Y=14 gives -1.
            sender.image = IIf(e.Y <= 11, myGraphics.NumericUpDown.ClickUp, myGraphics.NumericUpDown.ClickDown)
            SignChange = IIf(e.Y <= 11, 1, -1)
            ' The three Select blocks test the same sender name, and each control name appears in
            ' only one Case. This means at most one branch runs per press.
            Select Case sender.name
                Case myNumericUpDown_LogInterval.Name
                    ' Log interval and statistics step by 1 within 1 to 100. Statistics also
                    ' refreshes the gauge controls at once.
                    Change_NumericUpDown(myRENSAZO.Software.LogInterval, 100, 1, SignChange)
                Case myNumericUpDown_Statistics.Name
                    Change_NumericUpDown(myRENSAZO.Software.Statistics, 100, 1, SignChange)
                    UpdateDundasControls()
                Case myNumericUpDown_ColorR.Name
                    ' Colour channels step by 5 within 0 to 255. For example, 253 + 5 = 258 is
                    ' clamped to 255, and 3 - 5 is clamped to 0.
                    Change_NumericUpDown(myRENSAZO.Software.LCDLEDDisplays.LED_ColorR, 255, 0, 5 * SignChange)
                    UpdateLEDColor()
                Case myNumericUpDown_ColorG.Name
                    Change_NumericUpDown(myRENSAZO.Software.LCDLEDDisplays.LED_ColorG, 255, 0, 5 * SignChange)
                    UpdateLEDColor()
                Case myNumericUpDown_ColorB.Name
                    Change_NumericUpDown(myRENSAZO.Software.LCDLEDDisplays.LED_ColorB, 255, 0, 5 * SignChange)
                    UpdateLEDColor()
                Case myNumericUpDown_LCDBacklight.Name
                    Change_NumericUpDown(myRENSAZO.Software.LCDLEDDisplays.LCDBacklight, 100, 0, SignChange)
                Case myNumericUpDown_LCDContrast.Name
                    Change_NumericUpDown(myRENSAZO.Software.LCDLEDDisplays.LCDContrast, 100, 0, SignChange)
            End Select
            Select Case sender.name
                Case myNumericUpDown_TempAlarmThreshold.Name
                    ' After the threshold moves, the delay is re-clamped with step 0 to the range
                    ' 0 to (Threshold - TEMP_ALARM_ON_LOW). A lower threshold can therefore pull
                    ' the delay down with it.
                    Change_NumericUpDown(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold, define.TEMP_ALARM_ON_HIGH, define.TEMP_ALARM_ON_LOW, SignChange)
                    Change_NumericUpDown(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Delay, _
                                        myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold - define.TEMP_ALARM_ON_LOW, _
                                        0, _
                                        0)
                ' The delay may never exceed the distance between the current threshold and
                ' TEMP_ALARM_ON_LOW.
                Case myNumericUpDown_TempDelay.Name
                    Change_NumericUpDown(myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Delay, _
                                         myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold - define.TEMP_ALARM_ON_LOW, _
                                         0, SignChange)
            End Select
            Select Case sender.name
                Case myNumericUpDown_FanAlarmThreshold.Name
                    ' The fan threshold steps by 10. The fan Alarm.Delay is then re-clamped with
                    ' step 0 so it stays between 0 and the new threshold.
                    Change_NumericUpDown(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Threshold, define.FAN_ALARM_ON_HIGH, define.FAN_ALARM_ON_LOW, 10 * SignChange)
                    Change_NumericUpDown(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Delay, _
                                         myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Threshold, _
                                         0, _
                                         0)
                ' This hysteresis control edits Alarm.Delay in steps of 5, capped at the fan
                ' threshold.
                Case myNumericUpDown_FanAlarmHysteresis.Name
                    Change_NumericUpDown(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Delay, _
                                         myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Threshold, _
                                         0, _
                                         5 * SignChange)
                ' The setpoint steps by 1 within TEMP_SETPOINT_LOW to TEMP_SETPOINT_HIGH.
                Case myNumericUpDown_Setpoint.Name
                    Change_NumericUpDown(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint, define.TEMP_SETPOINT_HIGH, define.TEMP_SETPOINT_LOW, SignChange)
                    ' Sensor input limits are offset by the selected fan's setpoint. A setpoint
                    ' change moves the window, so SensorInput is clamped again with step 0.
                    Change_NumericUpDown(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.SensorInput, _
                                         define.TEMP_SENSORINPUT_HIGH + myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint, define.TEMP_SENSORINPUT_LOW + myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint, 0)
                ' The sensor input steps by 1 inside a window that moves with the current
                ' setpoint.
                Case myNumericUpDown_SensorInput.Name
                    Change_NumericUpDown(myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.SensorInput, _
                                         define.TEMP_SENSORINPUT_HIGH + myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint, define.TEMP_SENSORINPUT_LOW + myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint, SignChange)
            End Select
           
            ' All three settings views are refreshed whichever control changed, so linked values
            ' such as re-clamped delays show up too.
            UpdateFanSettings()
            UpdateTempSettings()
            UpdateSoftwareSettings()
        Catch ex As Exception
            ' Exceptions are reported through NotifyMsg instead of propagating, so a failure
            ' inside a timer-driven repeat does not escape the handler.
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the pressed-arrow image when the pointer leaves the control.
    ''' </summary>
    Private Sub button_NumericUpDown_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myNumericUpDown_SensorInput.MouseLeave, myNumericUpDown_Setpoint.MouseLeave, myNumericUpDown_FanAlarmHysteresis.MouseLeave, myNumericUpDown_FanAlarmThreshold.MouseLeave, myNumericUpDown_TempDelay.MouseLeave, myNumericUpDown_TempAlarmThreshold.MouseLeave, myNumericUpDown_Statistics.MouseLeave, myNumericUpDown_LogInterval.MouseLeave, myNumericUpDown_ColorG.MouseLeave, myNumericUpDown_ColorB.MouseLeave, myNumericUpDown_ColorR.MouseLeave, myNumericUpDown_LCDBacklight.MouseLeave, myNumericUpDown_LCDContrast.MouseLeave
        Try
            sender.image = Nothing
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the repeat and resets the interval to 250 ms, so the next hold starts at the slow
    ''' rate. Clearing Active also makes any tick already queued do nothing.
    ''' </summary>
    Private Sub button_NumericUpDown_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myNumericUpDown_SensorInput.MouseUp, myNumericUpDown_Setpoint.MouseUp, myNumericUpDown_FanAlarmHysteresis.MouseUp, myNumericUpDown_FanAlarmThreshold.MouseUp, myNumericUpDown_TempDelay.MouseUp, myNumericUpDown_TempAlarmThreshold.MouseUp, myNumericUpDown_Statistics.MouseUp, myNumericUpDown_LogInterval.MouseUp, myNumericUpDown_ColorG.MouseUp, myNumericUpDown_ColorB.MouseUp, myNumericUpDown_ColorR.MouseUp, myNumericUpDown_LCDBacklight.MouseUp, myNumericUpDown_LCDContrast.MouseUp
        Try
            TimerButton.Enabled = False
            TimerButton.Interval = 250
            ButtonPressed.Active = False
            ButtonPressed.sender = sender
            ButtonPressed.e = e
            sender.image = Nothing
            ' Only the setpoint and sensor input mark SettingsChanged, and only on release. A long
            ' hold with many repeats therefore raises the flag once.
            If (sender.name = myNumericUpDown_Setpoint.Name) Then SettingsChanged = True
            If (sender.name = myNumericUpDown_SensorInput.Name) Then SettingsChanged = True
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Adds stepchange, clamps the sum to the range lowerlimit to upperlimit, and rounds to a whole
    ''' number, writing the result back through the ByRef argument. A step of 0 only re-clamps and
    ''' rounds, which is how dependent limits are enforced. For example, 98 with step 5 and upper
    ''' 100 becomes 100.
    ''' </summary>
    Private Sub Change_NumericUpDown(ByRef variable As Single, ByVal upperlimit As Single, ByVal lowerlimit As Single, ByVal stepchange As Single)
        Try
            If (variable + stepchange) > upperlimit Then
                variable = upperlimit
            ElseIf (variable + stepchange) < lowerlimit Then
                variable = lowerlimit
            Else
                variable = variable + stepchange
            End If
            ' Math.Round with no mode rounds midpoints to the even number, so 2.5 becomes 2 and
            ' 3.5 becomes 4.
            variable = Math.Round(variable, 0)
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Clamps a typed value into the range LowerLimit to UpperLimit and stores it in Variable.
    ''' Unlike Change_NumericUpDown it does not round, and it leaves TestValue unchanged.
    ''' </summary>
    Private Sub Change_NumericTextBox(ByRef Variable As Single, ByRef TestValue As Single, ByVal UpperLimit As Single, ByVal LowerLimit As Single)
        Try
            If TestValue > UpperLimit Then
                Variable = UpperLimit
            ElseIf TestValue < LowerLimit Then
                Variable = LowerLimit
            Else
                Variable = TestValue
            End If
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick replays the saved press and shortens the interval by 25 ms while it is at least
    ''' 50. From 250 it goes 225, 200, and so on to 50 and then 25, where it stays.
    ''' </summary>
    Private Sub Timer_NumericUpDown_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerButton.Tick
        Try
            If ButtonPressed.Active Then
                button_NumericUpDown_MouseDown(ButtonPressed.sender, ButtonPressed.e)
                If TimerButton.Interval >= 50 Then TimerButton.Interval -= 25
            End If
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' The knob's value is converted with CInt, which rounds, to give the running mode. The menu
    ''' selection is then cleared and the tray menu rebuilt for the new mode.
    ''' </summary>
    Private Sub ModeKnob_PointerPositionChange(ByVal sender As Object, ByVal e As Dundas.Gauges.WinControl.PointerPositionChangeArg) Handles ModeKnob.PointerPositionChange
        Try
            myRENSAZO.Software.RunningMode = CInt(ModeKnob.CircularGauges("Default").Knobs("Default").Value)
            Debug.Print("Mode = " & myRENSAZO.Software.RunningMode)
            ClearMenuSelection(0)
            UpdateSysTrayMenu(0)
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' "Black" maps to skin 1 and "Blue" to skin 2. A different skin is stored and the application
    ''' restarts so InitializeSkin applies it at startup. Choosing the current skin again only sends
    ''' TAB to move focus off the box.
    ''' </summary>
    Private Sub SkinSelectionChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkinSelectBox.DropDownClosed
        Try
            Select Case SkinSelectBox.SelectedItem
                Case "Black"
                    If Not myRENSAZO.Software.SelectedSkin = 1 Then
                        ClearMenuSelection(1)
                        myRENSAZO.Software.SelectedSkin = 1
                        Application.Restart()
                    ElseIf SkinSelectBox.Focused Then
                        SendKeys.Send("{TAB}")
                    End If
                Case "Blue"
                    If Not myRENSAZO.Software.SelectedSkin = 2 Then
                        ClearMenuSelection(1)
                        myRENSAZO.Software.SelectedSkin = 2
                        Application.Restart()
                    ElseIf SkinSelectBox.Focused Then
                        SendKeys.Send("{TAB}")
                    End If
                Case Else
                    Debug.Print("No such skin")
            End Select
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub myCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myCheckBox_Minimized.Click, myCheckBox_Fahrenheit.Click, myCheckBox_EnableLED.Click, myCheckBox_EnableLog.Click, myCheckBox_Startup.Click, myCheckBox_EnableLCD.Click, myCheckBox_LCDT1.Click, myCheckBox_LCDT2.Click, myCheckBox_LCDF2.Click, myCheckBox_LCDF1.Click, myCheckBox_LCDUser.Click, myCheckBox_TempAlarmEnabled.Click, myCheckBox_FanAlarmEnabled.Click, myCheckBox_DisplayInTaskbar.Click, myCheckBox_EnableLEDNotify.Click
        Dim isChecked As Boolean
        Try
            ' Read before the image is toggled. An empty image means the box was unchecked, so
            ' isChecked is the new checked state.
            isChecked = IIf(sender.image Is Nothing, True, False)
            ' This flips the image so the control shows the state computed just above.
            sender.image = IIf(sender.image Is Nothing, myGraphics.CheckBox.TickMark, Nothing)
            Select Case sender.name
                Case myCheckBox_DisplayInTaskbar.Name
                    myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).VisibleInSystemTray = isChecked
                    If myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).VisibleInSystemTray Then
                    End If
                Case myCheckBox_TempAlarmEnabled.Name
                    myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Enabled = isChecked
                    UpdateTempSettings()
                Case myCheckBox_FanAlarmEnabled.Name
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Enabled = isChecked
                    UpdateFanSettings()
                Case myCheckBox_Fahrenheit.Name
                    ' Stored temperature settings are converted to the new unit before the
                    ' restart, so they reload in the matching scale.
                    myRENSAZO.Software.ConvertToFahrenheit = isChecked
                    ConvertTemperatureSettings()
                    Application.Restart()
                Case myCheckBox_Minimized.Name
                    myRENSAZO.Software.RunMinimized = isChecked
                Case myCheckBox_Startup.Name
                    myRENSAZO.Software.RunOnStartup = isChecked
                    ' Writes or removes a value under the current user's Run key, holding this
                    ' executable's path. If the key or value is missing, the resulting exception
                    ' falls to the generic warning in the Catch below.
                    Dim key As RegistryKey = Registry.CurrentUser
                    Dim regkey As RegistryKey = key.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                    Dim strDesc As String = "RENSAZO Control Panel"
                    If myRENSAZO.Software.RunOnStartup Then
                        regkey.SetValue(strDesc, Application.ExecutablePath)
                    Else
                        regkey.DeleteValue(strDesc)
                    End If
                    regkey.Close()
                ' When logging is off, the interval label and box are greyed. The log timer
                ' follows the flag, and WriteToLog(0) is called in both states.
                Case myCheckBox_EnableLog.Name
                    myRENSAZO.Software.EnableLog = isChecked
                    myNumericUpDownTextBox_LogInterval.Text = myRENSAZO.Software.LogInterval
                    If Not myRENSAZO.Software.EnableLog Then
                        Label30.ForeColor = SystemColors.ControlDark
                        myNumericUpDownTextBox_LogInterval.BackColor = SystemColors.ActiveBorder
                        myNumericUpDownTextBox_LogInterval.ForeColor = SystemColors.ControlDark
                    Else
                        Label30.ForeColor = SystemColors.ControlLight
                        myNumericUpDownTextBox_LogInterval.BackColor = SystemColors.Window
                        myNumericUpDownTextBox_LogInterval.ForeColor = SystemColors.WindowText
                    End If
                    Timer_LogEntry.Enabled = myRENSAZO.Software.EnableLog
                    WriteToLog(0)
                Case myCheckBox_EnableLED.Name
                    ' The colour boxes are reloaded from the stored channel values before
                    ' UpdateLEDColor applies them.
                    myRENSAZO.Software.LCDLEDDisplays.LEDActive = isChecked
                    myNumericUpDownTextBox_ColorR.Text = myRENSAZO.Software.LCDLEDDisplays.LED_ColorR
                    myNumericUpDownTextBox_ColorG.Text = myRENSAZO.Software.LCDLEDDisplays.LED_ColorG
                    myNumericUpDownTextBox_ColorB.Text = myRENSAZO.Software.LCDLEDDisplays.LED_ColorB
                    UpdateLEDColor()
                Case myCheckBox_EnableLEDNotify.Name
                    myRENSAZO.Software.LCDLEDDisplays.LEDNotify = isChecked
                Case myCheckBox_EnableLCD.Name
                    myRENSAZO.Software.LCDLEDDisplays.LCDActive = isChecked
                Case myCheckBox_LCDF1.Name
                    ' LCDShow_Fan and LCDShow_Temp are indexed from 1, so 1 and 2 select the first
                    ' and second entries.
                    myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(1) = isChecked
                Case myCheckBox_LCDF2.Name
                    myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(2) = isChecked
                Case myCheckBox_LCDT1.Name
                    myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(1) = isChecked
                Case myCheckBox_LCDT2.Name
                    myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(2) = isChecked
                Case myCheckBox_LCDUser.Name
                    myRENSAZO.Software.LCDLEDDisplays.LCDShow_User = isChecked
            End Select
        Catch ex As Exception
            ' Every exception here gives the same warning text, without the method name or
            ' exception message.
            NotifyMsg("Non-critical error. Try delete setting.rensazo file if problem persists", My.Resources.iconWarning)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the tick image for True and Nothing for False, following the same rule as
    ''' myCheckBox_Click, where having an image means checked.
    ''' </summary>
    Private Function myTickmark(ByVal checked As Boolean) As Image
        Try
            If checked Then
                myTickmark = myGraphics.CheckBox.TickMark
            Else
                myTickmark = Nothing
            End If
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Function

    ''' <summary>
    ''' Runs the setup for skin 1 or 2. Any other value of SelectedSkin calls neither setup method.
    ''' </summary>
    Private Sub InitializeSkin()
        Debug.Print(myRENSAZO.Software.SelectedSkin)
        Try
            Select Case myRENSAZO.Software.SelectedSkin
                Case 1 'NIGHT
                    InitializeSkin_NIGHT()
                Case 2 'OCEAN
                    InitializeSkin_OCEAN()
            End Select
        Catch ex As Exception
            NotifyMsg("Error in " + MethodBase.GetCurrentMethod.Name + ", " + ex.Message, My.Resources.iconError)
        End Try
    End Sub
End Class
End Namespace
