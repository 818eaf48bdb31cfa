Imports System.Drawing
Imports System.Runtime.InteropServices

''' <summary>
''' The settings panel, fan and sensor names, the Reset button, the numeric text boxes and the OEM
''' defaults, driven through the main window; the Fahrenheit restart in a program of its own.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' Path of the ini file that OemIniGivesFactoryDefaultsAndMenuLayout writes and finally
    ''' deletes; it sits in Folder, next to the settings file that Dispose removes.
    ''' </summary>
    Private ReadOnly ini As String = Path.Combine(Folder, "CCIVSettings.ini")
    ' The data log is written to the current folder.
    Private ReadOnly logs As String() = Directory.GetFiles(Environment.CurrentDirectory, "*.log")

    ''' <summary>
    ''' xUnit builds a fresh instance of the class for each test and calls this afterwards, so each
    ''' test starts without the settings file or the data logs the previous one created.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The window is disposed first because closing it saves its settings; deleting the file
        ' before this would let the close write it back.
        MainWindow.Dispose()
        ' File.Delete does not throw when the file is absent, so tests that never saved settings
        ' pass through here unharmed.
        File.Delete(Path.Combine(Folder, "settings.rensazo"))
        ' Only logs absent from the snapshot taken when this instance was built are removed, so
        ' logs that existed before the test stay.
        For Each log In NewLogs()
            File.Delete(log)
        Next
    End Sub

    ''' <summary>
    ''' Set difference against the snapshot in logs, keeping only data logs; a new name such as 14
    ''' digits plus ".log" is kept, while one ending in "_error.log" is dropped and is never deleted
    ''' by Dispose.
    ''' </summary>
    Private Function NewLogs() As String()
        Return Directory.GetFiles(Environment.CurrentDirectory, "*.log").Except(logs).Where(Function(f) Not f.EndsWith("_error.log")).ToArray()
    End Function

    ''' <summary>Closes the window (which saves its settings) and starts it again from them.</summary>
    Private Shared Function Reopen() As frmMain
        ' Disposing the current window runs its close, which per the summary saves the settings
        ' that the next window starts from.
        MainWindow.Dispose()
        ' The My.Forms property makes a new frmMain when its default instance has been disposed,
        ' so this is a second window and not the closed one.
        Dim form = Global.My.MyProject.Forms.frmMain
        form.Show()
        ' DoEvents lets the messages queued by Show and Load run before the caller asserts on the
        ' window.
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' The pixel at (10, 10) of the preview image is returned as an ARGB integer so that it
    ''' compares directly with Color.FromArgb(...).ToArgb(); the CType throws if the background
    ''' image is not a Bitmap.
    ''' </summary>
    Private Shared Function Preview(form As frmMain) As Integer
        Return CType(form.PictureBox_LEDColor.BackgroundImage, Bitmap).GetPixel(10, 10).ToArgb()
    End Function

    <Fact>
    Public Sub SettingsPanelChoicesWorkAndSurviveCloseAndNextStart()
        Dim form = Open()
        For Each box In {form.myCheckBox_Minimized, form.myCheckBox_EnableLEDNotify, form.myCheckBox_EnableLCD, form.myCheckBox_EnableLog}
            Click(box)
        Next
        ' logging: a time-stamped log with its header, then a row at each tick of its timer
        Assert.True(form.Timer_LogEntry.Enabled)
        ' The timer is stopped so that the only rows come from the two direct calls below, which
        ' makes the row count fixed.
        form.Timer_LogEntry.Stop()
        ' Single throws unless exactly one new data log exists; the error log is already left out
        ' by NewLogs.
        Dim log = NewLogs().Single()
        Assert.Matches("^\d{14}\.log$", Path.GetFileName(log))
        ' An interval of 3 is stored as 3000 milliseconds on the timer, as the assert below
        ' checks.
        Type(form.myNumericUpDownTextBox_LogInterval, "3")
        ' The tick handler is invoked directly with no sender, standing in for the stopped timer.
        [Call](form, "Timer_LogEntry_Tick", Nothing, EventArgs.Empty)
        [Call](form, "Timer_LogEntry_Tick", Nothing, EventArgs.Empty)
        Assert.Equal(3000, form.Timer_LogEntry.Interval)
        Dim rows = File.ReadAllLines(log)
        ' Three rows: the header written when logging was ticked plus one row for each of the two
        ' calls.
        Assert.Equal(3, rows.Length)
        Assert.StartsWith("Date", rows(0))
        ' The first column is the time stamp; the rest of the row holds exactly four non-empty
        ' values.
        Assert.Equal(4, rows(2).Split(ControlChars.Tab).Skip(1).Count(Function(v) v <> ""))
        ' statistics window of the gauges
        Type(form.myNumericUpDownTextBox_Statistics, "7")
        ' Typing 7 reaches the period of the calculated values of more than one gauge.
        Assert.Equal(7.0, form.FanGauge1.Values("Default").CalculatedValues("Min").Period)
        Assert.Equal(7.0, form.TempGauge1.Values("Default").CalculatedValues("Average").Period)
        ' LED colour and its preview; with the LED box ticked the preview is grey
        Type(form.myNumericUpDownTextBox_ColorR, "0")
        ' Only red is set to 0, and the preview shows 0, 255, 255, so green and blue are at 255
        ' here.
        Assert.Equal(Color.FromArgb(0, 255, 255).ToArgb(), Preview(form))
        Click(form.myCheckBox_EnableLED)
        Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), Preview(form))
        ' LCD backlight, contrast and text lines
        form.myNumericUpDownTextBox_LCDBacklight.Text = "42"
        form.myNumericUpDownTextBox_LCDContrast.Text = "37"
        form.myTextBox_LCDUser.Text = "FIRST LINE"
        form.myTextBox_LCDUser2.Text = "SECOND LINE"

        ' form now refers to the new window; the old one is disposed.
        form = Reopen()
        ' The new window stays hidden because Minimized was ticked before the close.
        Assert.False(form.Visible)
        Dim s = Settings(form).Software
        ' And evaluates all five flags, so a failure here does not say which one was false.
        Assert.True(s.RunMinimized And s.EnableLog And s.LCDLEDDisplays.LEDNotify And s.LCDLEDDisplays.LCDActive And s.LCDLEDDisplays.LEDActive)
        ' The expected values are boxed Singles because Assert.Equal compares the elements with
        ' Equals, and a boxed Double 3.0 would not equal a stored 3.0F.
        Assert.Equal(New Object() {3.0F, 7.0F, 0.0F, 42.0F, 37.0F}, {s.LogInterval, s.Statistics, s.LCDLEDDisplays.LED_ColorR, s.LCDLEDDisplays.LCDBacklight, s.LCDLEDDisplays.LCDContrast})
        Assert.Equal({"FIRST LINE", "SECOND LINE"}, {form.myTextBox_LCDUser.Text, form.myTextBox_LCDUser2.Text})
        ' Logging was saved as enabled, so the restarted window runs its log timer again at 3
        ' times 1000 milliseconds.
        Assert.True(form.Timer_LogEntry.Enabled)
        Assert.Equal(3000, form.Timer_LogEntry.Interval)
        ' FanGauge2 was never touched above, yet it also carries the window of 7 after the
        ' restart.
        Assert.Equal(7.0, form.FanGauge2.Values("Default").CalculatedValues("Max").Period)
        Assert.NotNull(form.myCheckBox_EnableLEDNotify.Image)
        Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), Preview(form))
    End Sub

    <Fact>
    Public Sub NamesChangeGaugeCaptionAndChartLegend()
        Dim form = Open()
        form.TextBox_FanName.Text = "RADIATOR FAN"
        form.TextBox_TempName.Text = "WATER"
        ' The caption's OffString is the name followed by 20 spaces.
        Assert.Equal("RADIATOR FAN" & Space(20), form.FanGauge1.NumericIndicators("Caption").OffString)
        Assert.Equal("WATER" & Space(20), form.TempGauge1.NumericIndicators("Caption").OffString)
        Assert.Equal({"RADIATOR FAN", "WATER"}, {form.FanChart.Series(0).LegendText, form.TempChart.Series(0).LegendText})
        ' the second fan and sensor have gauges only
        MouseClick(form.subMenuButton_F2)
        MouseClick(form.subMenuButton_T2)
        Assert.Equal({"PUMP SPEED", "SOUND LEVEL"}, {form.TextBox_FanName.Text, form.TextBox_TempName.Text})
        form.TextBox_FanName.Text = "PUMP"
        form.TextBox_TempName.Text = "NOISE"
        ' StartsWith with a trailing space checks that the padding follows the new name.
        Assert.StartsWith("PUMP ", form.FanGauge2.NumericIndicators("Caption").OffString)
        Assert.StartsWith("NOISE ", form.TempGauge2.NumericIndicators("Caption").OffString)
        ' The charts keep the first fan and sensor names, so only the first pair reaches the
        ' legends.
        Assert.Equal({"RADIATOR FAN", "WATER"}, {form.FanChart.Series(0).LegendText, form.TempChart.Series(0).LegendText})
    End Sub

    ''' <summary>Alarm and regulation values of fan 1 and sensor 1: threshold, delay, enabled, setpoint, sensor input, fan threshold, fan delay, fan enabled.</summary>
    Private Shared Function Values(form As frmMain) As Object()
        ' The element order is fixed; the tests compare it with New Object() arrays of boxed
        ' Singles and Booleans.
        Dim s = Settings(form)
        Return {s.Temperature(1).Alarm.Threshold, s.Temperature(1).Alarm.Delay, s.Temperature(1).Alarm.Enabled, s.Fan(1).Regulation.Setpoint,
                s.Fan(1).Regulation.SensorInput, s.Fan(1).Alarm.Threshold, s.Fan(1).Alarm.Delay, s.Fan(1).Alarm.Enabled}
    End Function

    <Fact>
    Public Sub ResetAndFahrenheitConvertValuesAndLimitsInBothUnits()
        Dim form = Open()
        ' The alarms are enabled first so that the two True values appear in the array checked
        ' below.
        Click(form.myCheckBox_TempAlarmEnabled)
        Click(form.myCheckBox_FanAlarmEnabled)
        For Each entry In {(form.myNumericUpDownTextBox_TempAlarmThreshold, "50"), (form.myNumericUpDownTextBox_TempDelay, "3"), (form.myNumericUpDownTextBox_Setpoint, "30"),
                           (form.myNumericUpDownTextBox_SensorInput, "40"), (form.myNumericUpDownTextBox_FanAlarmThreshold, "900"), (form.myNumericUpDownTextBox_FanAlarmHysteresis, "80")}
            Type(entry.Item1, entry.Item2)
        Next
        Assert.Equal(New Object() {50.0F, 3.0F, True, 30.0F, 40.0F, 900.0F, 80.0F, True}, Values(form))
        ' Reset brings back the factory values and also switches both alarms off.
        MouseClick(form.subMenuButton_Reset)
        Assert.Equal(New Object() {60.0F, 5.0F, False, 40.0F, 50.0F, 200.0F, 50.0F, False}, Values(form))
        ' Reset refreshes the text boxes as well as the stored values.
        Assert.Equal({"60", "5", "40", "50"}, {form.myNumericUpDownTextBox_TempAlarmThreshold.Text, form.myNumericUpDownTextBox_TempDelay.Text, form.myNumericUpDownTextBox_Setpoint.Text, form.myNumericUpDownTextBox_SensorInput.Text})

        ' Fahrenheit converts the stored values and the limits; the restart that follows is refused
        ' inside the test runner (no entry assembly), and the handler reports it.
        Assert.Null(Assembly.GetEntryAssembly())
        Click(form.myCheckBox_Fahrenheit)
        Assert.True(Settings(form).Software.ConvertToFahrenheit)
        ' Temperatures map as 1.8 * C + 32, so 60 becomes 140, 40 becomes 104 and 50 becomes 122;
        ' the delay is a difference and maps as 1.8 * C only, so 5 becomes 9. The fan values in
        ' RPM stay as they were.
        Assert.Equal(New Object() {140.0F, 9.0F, False, 104.0F, 122.0F, 200.0F, 50.0F, False}, Values(form))
        ' The limits are converted too, and the sensor input limits behave like differences: 25 *
        ' 1.8 = 45 and 5 * 1.8 = 9, while 70 gives 158 and 20 gives 68.
        Assert.Equal({158.0F, 68.0F, 140.0F, 68.0F, 45.0F, 9.0F, 68.0F, 113.0F, 140.0F, 158.0F},
                     {TEMP_ALARM_ON_HIGH, TEMP_ALARM_ON_LOW, TEMP_SETPOINT_HIGH, TEMP_SETPOINT_LOW, TEMP_SENSORINPUT_HIGH, TEMP_SENSORINPUT_LOW, TEMP_HUD_LOW, TEMP_HUD_CAUTION, TEMP_HUD_WARNING, TEMP_HUD_HIGH})
        Assert.Equal("°F", form.labelSetpoint.Text)
        ' 120 °F and a delay of 20 are typed so that the Reset below has changes to undo.
        Type(form.myNumericUpDownTextBox_Setpoint, "120")
        Type(form.myNumericUpDownTextBox_TempDelay, "20")
        MouseClick(form.subMenuButton_Reset)
        ' Reset in Fahrenheit gives the converted defaults, not the Celsius ones.
        Assert.Equal(New Object() {140.0F, 9.0F, False, 104.0F, 122.0F, 200.0F, 50.0F, False}, Values(form))
        ' and back
        Click(form.myCheckBox_Fahrenheit)
        ' Converting back returns the exact Celsius values: 140 to 60 and 9 to 5.
        Assert.Equal(New Object() {60.0F, 5.0F, False, 40.0F, 50.0F, 200.0F, 50.0F, False}, Values(form))
        ' The shared limit values return to their Celsius figures as well.
        Assert.Equal({70.0F, 20.0F, 60.0F, 20.0F, 25.0F, 5.0F, 20.0F, 45.0F, 60.0F, 70.0F},
                     {TEMP_ALARM_ON_HIGH, TEMP_ALARM_ON_LOW, TEMP_SETPOINT_HIGH, TEMP_SETPOINT_LOW, TEMP_SENSORINPUT_HIGH, TEMP_SENSORINPUT_LOW, TEMP_HUD_LOW, TEMP_HUD_CAUTION, TEMP_HUD_WARNING, TEMP_HUD_HIGH})
        Assert.Equal("°C", form.labelSetpoint.Text)

        ' A start in Fahrenheit converts the limits once and the stored values not again.
        Click(form.myCheckBox_Fahrenheit)
        ' The click above has already put the shared limits into Fahrenheit before this restart.
        form = Reopen()
        ' A second conversion of 140 would give 140 * 1.8 + 32 = 284, so 140 shows that the saved
        ' values were read unchanged.
        Assert.Equal(New Object() {140.0F, 9.0F, False, 104.0F, 122.0F, 200.0F, 50.0F, False}, Values(form))
        Assert.Equal({158.0F, 140.0F, 45.0F, 68.0F}, {TEMP_ALARM_ON_HIGH, TEMP_SETPOINT_HIGH, TEMP_SENSORINPUT_HIGH, TEMP_HUD_LOW})
        ' labelAlarmON follows the scale after a start, as labelSetpoint did after the click.
        Assert.Equal("°F", form.labelAlarmON.Text)
    End Sub

    ' Mono's SendKeys types into the window that the window manager names in _NET_ACTIVE_WINDOW;
    ' Xvfb alone has no window manager, so the test names the window itself.
    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' With onlyIfExists False the atom is created when the server does not know it yet; the VB
    ''' Boolean is marshalled as a four-byte value, matching Xlib's Bool.
    ''' </summary>
    <DllImport("libX11.so.6")> Private Shared Function XInternAtom(display As IntPtr, name As String, onlyIfExists As Boolean) As IntPtr
    End Function
    ''' <summary>
    ''' The root window holds the _NET_ACTIVE_WINDOW property that SendKeys reads.
    ''' </summary>
    <DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(display As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' With format 32, Xlib expects the data as an array of C long, which on 64-bit Linux has the
    ''' size of IntPtr.
    ''' </summary>
    <DllImport("libX11.so.6")> Private Shared Function XChangeProperty(display As IntPtr, window As IntPtr, [property] As IntPtr, type As IntPtr, format As Integer, mode As Integer, data As IntPtr(), count As Integer) As Integer
    End Function
    ''' <summary>
    ''' Deleting the property leaves the display with no named active window again.
    ''' </summary>
    <DllImport("libX11.so.6")> Private Shared Function XDeleteProperty(display As IntPtr, window As IntPtr, [property] As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' Closing the connection sends the requests that Xlib has buffered, so the change has reached
    ''' the server when ActiveWindow returns.
    ''' </summary>
    <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(display As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Each call opens and closes its own display connection; IntPtr.Zero clears the property
    ''' instead of setting it.
    ''' </summary>
    Private Shared Sub ActiveWindow(window As IntPtr)
        Dim display = XOpenDisplay(IntPtr.Zero)
        Dim atom = XInternAtom(display, "_NET_ACTIVE_WINDOW", False)
        If window = IntPtr.Zero Then
            XDeleteProperty(display, XDefaultRootWindow(display), atom)
        Else
            ' The root window's property is replaced with a single window id, so count is 1.
            XChangeProperty(display, XDefaultRootWindow(display), atom, New IntPtr(33), 32, 0, {window}, 1)
        End If
        XCloseDisplay(display)
    End Sub

    <Fact>
    Public Sub NumericBoxesTakeDigitsAndBackspaceAndEnterMovesOn()
        Dim form = Open()
        Dim box = form.myNumericUpDownTextBox_Setpoint
        ' These keys are refused; the digits and Back added to them in the loop are accepted.
        Dim refused = {Keys.A, Keys.OemPeriod, Keys.OemMinus, Keys.Space, Keys.Enter}
        For Each key In refused.Concat({Keys.D0, Keys.D9, Keys.NumPad0, Keys.NumPad9, Keys.Back})
            Raise(box, "OnKeyDown", New KeyEventArgs(key))
            Dim press As New KeyPressEventArgs("x"c)
            ' The character is "x" for every key, so whether it is handled depends only on the key
            ' given to the preceding KeyDown.
            Raise(box, "OnKeyPress", press)
            Assert.Equal(refused.Contains(key), press.Handled)
        Next
        ' Enter: SendKeys types a Tab, which the message loop turns into a move to the next box, and
        ' leaving this one clamps its value.
        MouseClick(form.menuButton_fansettings)
        ' 75 lies above the Celsius setpoint limit of 60, so leaving the box must clamp it.
        box.Text = "75"
        form.ActiveControl = box
        ' Without this the typed Tab would go to whatever window the property last named, or to
        ' none.
        ActiveWindow(form.Handle)
        Try
            [Call](box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            ' A message loop has to run for the typed Tab to arrive and move the focus; the timer
            ' ends it after 300 milliseconds.
            Dim running As New ApplicationContext()
            Dim stopper As New Timer With {.Interval = 300}
            AddHandler stopper.Tick, Sub()
                                         ' The timer stops itself before ending the loop, so it
                                         ' does not tick again during later tests.
                                         stopper.Stop()
                                         running.ExitThread()
                                     End Sub
            stopper.Start()
            Application.Run(running)
        Finally
            ' The Finally clears the property even when the loop throws, so no later test sees a
            ' stale window.
            ActiveWindow(IntPtr.Zero)
        End Try
        ' The focus reached the sensor input box, the next one after the setpoint box.
        Assert.Same(form.myNumericUpDownTextBox_SensorInput, form.ActiveControl)
        Assert.Equal("60", box.Text)
        Assert.Equal(60.0F, Settings(form).Fan(1).Regulation.Setpoint)
    End Sub

    <Fact>
    Public Sub LeavingABoxClampsItsValueToTheRangeOfItsKind()
        Dim form = Open()
        ' Celsius; the temperature delay follows the threshold, the sensor input the setpoint and the
        ' fan delay the fan threshold.
        Dim cases = {
            (form.myNumericUpDownTextBox_ColorG, "300", 255.0F), (form.myNumericUpDownTextBox_ColorB, "", 0.0F),
            (form.myNumericUpDownTextBox_Statistics, "0", 1.0F), (form.myNumericUpDownTextBox_LogInterval, "500", 100.0F),
            (form.myNumericUpDownTextBox_FanAlarmThreshold, "9000", 6000.0F), (form.myNumericUpDownTextBox_FanAlarmThreshold, "300", 300.0F),
            (form.myNumericUpDownTextBox_FanAlarmHysteresis, "450", 300.0F),
            (form.myNumericUpDownTextBox_TempAlarmThreshold, "10", 20.0F), (form.myNumericUpDownTextBox_TempAlarmThreshold, "90", 70.0F),
            (form.myNumericUpDownTextBox_TempDelay, "99", 50.0F),
            (form.myNumericUpDownTextBox_Setpoint, "10", 20.0F), (form.myNumericUpDownTextBox_Setpoint, "99", 60.0F), (form.myNumericUpDownTextBox_Setpoint, "55", 55.0F),
            (form.myNumericUpDownTextBox_SensorInput, "99", 80.0F), (form.myNumericUpDownTextBox_SensorInput, "50", 60.0F)}
        ' The box's Name selects the stored setting; Case Else reads the sensor input, so any box
        ' not listed would be checked against that value.
        Dim stored As Func(Of TextBox, Object) =
            Function(box)
                Dim s = Settings(form)
                Select Case box.Name
                    Case "myNumericUpDownTextBox_ColorG" : Return s.Software.LCDLEDDisplays.LED_ColorG
                    Case "myNumericUpDownTextBox_ColorB" : Return s.Software.LCDLEDDisplays.LED_ColorB
                    Case "myNumericUpDownTextBox_Statistics" : Return s.Software.Statistics
                    Case "myNumericUpDownTextBox_LogInterval" : Return s.Software.LogInterval
                    Case "myNumericUpDownTextBox_FanAlarmThreshold" : Return s.Fan(1).Alarm.Threshold
                    Case "myNumericUpDownTextBox_FanAlarmHysteresis" : Return s.Fan(1).Alarm.Delay
                    Case "myNumericUpDownTextBox_TempAlarmThreshold" : Return s.Temperature(1).Alarm.Threshold
                    Case "myNumericUpDownTextBox_TempDelay" : Return s.Temperature(1).Alarm.Delay
                    Case "myNumericUpDownTextBox_Setpoint" : Return s.Fan(1).Regulation.Setpoint
                    Case Else : Return s.Fan(1).Regulation.SensorInput
                End Select
            End Function
        ' The cases run in order and some depend on earlier ones: the fan delay of 450 is cut to
        ' 300 because the threshold was just set to 300, and the temperature delay of 99 is cut to
        ' 50 = 70 - 20 after the threshold became 70.
        For Each entry In cases
            Type(entry.Item1, entry.Item2)
            Assert.Equal(entry.Item3, stored(entry.Item1))
            ' 255.0F.ToString() gives "255", so the text box must show the clamped whole number.
            Assert.Equal(entry.Item3.ToString(), entry.Item1.Text)
        Next
        ' Fahrenheit, from the defaults: threshold 140 °F, setpoint 104 °F
        MouseClick(form.subMenuButton_Reset)
        Click(form.myCheckBox_Fahrenheit)
        ' In Fahrenheit the sensor input moves with the setpoint of 100: 200 is cut to 100 + 45 =
        ' 145 and 100 is raised to 100 + 9 = 109; the delay of 99 is cut to 72 = 140 - 68.
        cases = {
            (form.myNumericUpDownTextBox_TempDelay, "99", 72.0F),
            (form.myNumericUpDownTextBox_TempAlarmThreshold, "200", 158.0F), (form.myNumericUpDownTextBox_TempAlarmThreshold, "50", 68.0F),
            (form.myNumericUpDownTextBox_Setpoint, "200", 140.0F), (form.myNumericUpDownTextBox_Setpoint, "50", 68.0F), (form.myNumericUpDownTextBox_Setpoint, "100", 100.0F),
            (form.myNumericUpDownTextBox_SensorInput, "200", 145.0F), (form.myNumericUpDownTextBox_SensorInput, "100", 109.0F)}
        For Each entry In cases
            Type(entry.Item1, entry.Item2)
            Assert.Equal(entry.Item3, stored(entry.Item1))
        Next
    End Sub

    Private Shared Sub AssertStrip(left As Integer, ParamArray strip() As PictureBox)
        ' strip(0) has only its position checked, not its visibility.
        Assert.Equal(left, strip(0).Left)
        For i As Integer = 1 To strip.Length - 1
            Assert.True(strip(i).Visible, strip(i).Name)
            ' Right is Left plus Width, so each image starts one pixel before the end of the
            ' previous one and the two overlap by one pixel.
            Assert.Equal(strip(i - 1).Right - 1, strip(i).Left)
        Next
    End Sub

    <Fact>
    Public Sub OemIniGivesFactoryDefaultsAndMenuLayout()
        ' The key "SensorAlarmOnThreshold1 = 130" has spaces around the equals sign and is still
        ' read as 130.
        File.WriteAllLines(ini, {"[OEM]", "OEM=1", "[Layout]", "LayoutSkin=2", "StartUpState=2", "TemperatureScale=1",
            "[MainButtons]", "FanRPMButton=0", "FanSensorSettingButton=1", "SettingsButton=1",
            "[FanSettings]", "FanName1=OEM FAN", "FanAlarmOnThreshold1=300", "FanEnableSurveillance1=1",
            "[SensorSettings]", "SensorName1=OEM LIQUID", "SensorAlarmOnThreshold1 = 130", "Fan1UserSP=100",
            "[RuntimeSettings]", "LogFrequency=5", "[LEDSettings]", "LEDRed=10", "[DisplaySettings]", "CustomTextLine1=OEM LINE", "LCDBacklightValue=80"})
        Dim form = Open()
        Dim s = Settings(form)
        ' Skin 2 and running mode 2 come from LayoutSkin and StartUpState.
        Assert.Equal(New Object() {2, 2}, {s.Software.SelectedSkin, s.Software.RunningMode})
        Assert.True(s.Software.ConvertToFahrenheit And s.Fan(1).Alarm.Enabled)
        ' Fan 2 has no name in the file and keeps PUMP SPEED.
        Assert.Equal(New Object() {"OEM FAN", "PUMP SPEED", "OEM LIQUID", "OEM LINE"}, {s.Fan(1).Name, s.Fan(2).Name, s.Temperature(1).Name, s.Software.LCDLEDDisplays.LCDText0_19})
        ' Green is 25 though the file sets only red, so 25 is the OEM default for green.
        Assert.Equal(New Object() {300.0F, 130.0F, 100.0F, 5.0F, 10.0F, 25.0F, 80.0F}, {s.Fan(1).Alarm.Threshold, s.Temperature(1).Alarm.Threshold, s.Fan(1).Regulation.Setpoint,
                     s.Software.LogInterval, s.Software.LCDLEDDisplays.LED_ColorR, s.Software.LCDLEDDisplays.LED_ColorG, s.Software.LCDLEDDisplays.LCDBacklight})
        ' five buttons switched on, side by side from 35 + 32 (for the one switched off, hidden)
        AssertStrip(67, form.menuButton_capL, form.menuButton_temperature, form.menuButton_graphs, form.menuButton_fansettings,
                    form.menuButton_settings, form.menuButton_systeminfo, form.menuButton_capR)
        ' FanRPMButton=0 hides this button and removes it from the strip.
        Assert.False(form.menuButton_fanrpm.Visible)

        ' Missing keys take their defaults; their four buttons start where the fixed strip does.
        MainWindow.Dispose()
        ' With only the OEM section present, every other value below is an OEM default.
        File.WriteAllLines(ini, {"[OEM]", "OEM=1"})
        form = Open()
        s = Settings(form)
        ' The OEM default running mode is 1, against 0 without the file.
        Assert.Equal(New Object() {1, 1}, {s.Software.SelectedSkin, s.Software.RunningMode})
        Assert.False(s.Software.ConvertToFahrenheit Or s.Software.RunMinimized Or s.Software.EnableLog Or s.Fan(1).Alarm.Enabled)
        Assert.True(s.Software.LCDLEDDisplays.LCDActive And s.Temperature(1).VisibleInSystemTray)
        Assert.Equal(New Object() {"FAN SPEED", "PUMP SPEED", "LIQUID TEMPERATURE", "    OEM Text.       "}, {s.Fan(1).Name, s.Fan(2).Name, s.Temperature(1).Name, s.Software.LCDLEDDisplays.LCDText0_19})
        ' The scale stays Celsius, yet the OEM defaults are a threshold of 140 and a setpoint of
        ' 104, against 60 and 40 without the file.
        Assert.Equal(New Object() {200.0F, 50.0F, 140.0F, 4.0F, 104.0F, 50.0F, 10.0F, 1.0F, 25.0F, 255.0F, 100.0F},
                     {s.Fan(1).Alarm.Threshold, s.Fan(1).Alarm.Delay, s.Temperature(1).Alarm.Threshold, s.Temperature(1).Alarm.Delay, s.Fan(1).Regulation.Setpoint,
                      s.Fan(1).Regulation.SensorInput, s.Software.LogInterval, s.Software.Statistics, s.Software.LCDLEDDisplays.LED_ColorR, s.Software.LCDLEDDisplays.LED_ColorB, s.Software.LCDLEDDisplays.LCDContrast})
        AssertStrip(100, form.menuButton_capL, form.menuButton_temperature, form.menuButton_fanrpm, form.menuButton_graphs, form.menuButton_systeminfo, form.menuButton_capR)
        Assert.False(form.menuButton_fansettings.Visible Or form.menuButton_settings.Visible)

        ' Without the file: the stand-alone defaults and the fixed strip.
        MainWindow.Dispose()
        ' The test removes the file itself, since Dispose only deletes the settings file and the
        ' data logs.
        File.Delete(ini)
        form = Open()
        s = Settings(form)
        Assert.Equal(New Object() {0, 1}, {s.Software.RunningMode, s.Software.SelectedSkin})
        Assert.Equal(New Object() {"SOUND LEVEL", "    Contoso Ltd.     "}, {s.Temperature(2).Name, s.Software.LCDLEDDisplays.LCDText0_19})
        Assert.Equal(New Object() {60.0F, 40.0F, 255.0F}, {s.Temperature(1).Alarm.Threshold, s.Fan(1).Regulation.Setpoint, s.Software.LCDLEDDisplays.LED_ColorG})
        AssertStrip(100, form.menuButton_capL, form.menuButton_temperature, form.menuButton_graphs, form.menuButton_fansettings, form.menuButton_settings, form.menuButton_capR)
    End Sub

    ''' <summary>Clicks a point of the program's window, given in its own coordinates.</summary>
    Private Shared Sub ClickAt(x As Integer, y As Integer)
        ' xdotool finds the visible windows titled exactly "Fan Control", takes the last, moves
        ' the pointer to (x, y) relative to it and clicks, pausing 0.3 seconds before and 0.7
        ' seconds after.
        Script("w=$(xdotool search --onlyvisible --name ""^Fan Control$"" | tail -1); xdotool mousemove --window $w " & x & " " & y & " sleep 0.3 click 1 sleep 0.7")
    End Sub

    <Fact>
    Public Sub RunAtStartupAndFahrenheitRestartInTheProgram()
        ' A copy of the program with a home of its own for Mono's registry, whose Run key it makes
        ' as every Windows has it.
        Dim copy = CopyOfProgram()
        ' Mono keeps its registry under this home, and the Run key's path is given in lower case
        ' as the folders Mono creates for it.
        Dim home = Path.Combine(copy, "home")
        Dim run = Path.Combine(home, ".mono/registry/CurrentUser/software/microsoft/windows/currentversion/run")
        Dim values = Path.Combine(run, "values.xml")
        ' Creating the folder makes the Run key exist before the program starts.
        Directory.CreateDirectory(run)
        Dim program = StartProgram(copy, home)
        Try
            ' WaitFor keeps querying until a visible window with that title is found.
            Assert.True(WaitFor(Function() Script("xdotool search --onlyvisible --name ""^Fan Control$""") <> ""))
            Threading.Thread.Sleep(1000)
            ClickAt(332, 365)
            ' Run at system start writes the program's path under the Run key, and unticked deletes it.
            ClickAt(19, 145)
            ' The value holds the full path of the copy's App.exe.
            Assert.True(WaitFor(Function() File.Exists(values) AndAlso File.ReadAllText(values).Contains(Path.Combine(copy, "App.exe"))))
            ClickAt(19, 145)
            ' Any remaining mention of App.exe fails this check, whatever path it carries.
            Assert.True(WaitFor(Function() Not File.ReadAllText(values).Contains("App.exe")))
            ' Fahrenheit saves the converted values and starts the program again, which shows them
            ' and, closed, saves them as it found them.
            ClickAt(19, 95)
            ' Ticking Fahrenheit ends the first process within 20 seconds.
            Assert.True(program.WaitForExit(20000))
            Dim s = Saved(copy)
            Assert.True(s.Software.ConvertToFahrenheit)
            ' The saved values are already converted: 40 to 104, 50 to 122, 60 to 140 and the
            ' delay 5 to 9.
            Assert.Equal({104.0F, 122.0F, 140.0F, 9.0F}, {s.Fan(1).Regulation.Setpoint, s.Fan(1).Regulation.SensorInput, s.Temperature(1).Alarm.Threshold, s.Temperature(1).Alarm.Delay})
            Assert.True(WaitFor(Function() Programs(copy).Length > 0 AndAlso Script("xdotool search --onlyvisible --name ""^Fan Control$""") <> ""))
            Threading.Thread.Sleep(1000)
            ' The file is removed before the close, so what Saved reads afterwards was written by
            ' the second run alone.
            File.Delete(Path.Combine(copy, "settings.rensazo"))
            ' This click closes the second run, after which no process of the copy remains.
            ClickAt(450, 11)
            Assert.True(WaitFor(Function() Programs(copy).Length = 0))
            s = Saved(copy)
            Assert.True(s.Software.ConvertToFahrenheit)
            ' 104 again shows that the second run did not convert the Fahrenheit values a second
            ' time.
            Assert.Equal(104.0F, s.Fan(1).Regulation.Setpoint)
        Finally
            ' In a Finally, so the copy is removed even when an assert fails.
            RemoveProgram(copy)
        End Try
    End Sub
End Class
