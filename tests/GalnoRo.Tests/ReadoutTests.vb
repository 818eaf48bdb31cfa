Imports Dundas.Gauges.WinControl

''' <summary>
''' The live readout, the running mode, the LCD lines ($11), the user profile ($12), the alarms, the
''' notification popup and the error log, driven through the main window against the device stand-in.
''' </summary>
Public Class ReadoutTests
    Implements IDisposable

    Private ReadOnly ini As String = Path.Combine(Folder, "CCIVSettings.ini")

    Public Sub Dispose() Implements IDisposable.Dispose
        MainWindow.Dispose()
    End Sub

    ''' <summary>Opens the window on device COOLER; only Tick moves it on (the real Timer1 is held).</summary>
    Private Shared Function Start(Optional celsius As String = "41.3") As frmMain
        Dim form = Open(debug:=False, device:="COOLER", temperature:=celsius)
        form.Timer1.Stop()
        Return form
    End Function

    ''' <summary>The frames with the given id written after the first skip frames.</summary>
    Private Shared Function Sent(id As Byte, Optional skip As Integer = 0) As List(Of Byte())
        Return Frames().Skip(skip).Where(Function(f) f(0) = id).ToList()
    End Function

    Private Shared Sub Liquid(celsius As String)
        Environment.SetEnvironmentVariable("SIUSBXP_LIQUID_TEMP", celsius)
    End Sub

    Private Shared Function Reading(gauge As GaugeContainer, Optional calculated As String = Nothing) As Double
        If calculated Is Nothing Then Return gauge.Values("Default").Value
        Return gauge.Values("Default").CalculatedValues(calculated).Value
    End Function

    Private Shared Sub SpinButton(button As PictureBox, up As Boolean)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 5, If(up, 5, 20), 0)
        Raise(button, "OnMouseDown", e)
        Raise(button, "OnMouseUp", e)
    End Sub

    Private Shared Function ErrorLog(form As frmMain) As String()
        Return File.ReadAllLines(Path.GetFullPath(CStr(Field(form, "myErrorLogFile"))))
    End Function

    <Fact>
    Public Sub ReadoutShowsTheDeviceEachSecond()
        Dim form = Start()
        ' the first reply comes before the user profile goes out
        Tick(form, 2)
        Liquid("36.5")
        Tick(form)
        ' below the setpoint (40) the stand-in's fan idles at 600 RPM; the noise follows the fan
        Assert.Equal(36.5, Reading(form.TempGauge1), 3)
        Assert.Equal(600.0, Reading(form.FanGauge1))
        Assert.Equal(2600.0, Reading(form.FanGauge2))
        Assert.Equal(600 * 0.0128 + 12.531, Reading(form.TempGauge2), 3)
        Dim tray As NotifyIcon = Field(form, "SystrayIcons")(1)
        Assert.True(tray.Visible)
        Assert.Equal("LIQUID TEMPERATURE", tray.Text)
        Assert.NotNull(tray.Icon)
    End Sub

    <Fact>
    Public Sub ReplyBytesStatisticsWindowAndTrayIcon()
        Dim form = Start()
        Dim icon = Function()
                       Dim bitmap As Drawing.Bitmap = DirectCast(Field(form, "SystrayIcons")(1), NotifyIcon).Icon.ToBitmap()
                       Return String.Join(",", From y In Enumerable.Range(1, 14) From x In Enumerable.Range(1, 14) Select bitmap.GetPixel(x, y).A)
                   End Function
        Tick(form, 2)
        ' the tray icon shows the whole degrees, rounded: 41 for 41.3 and 40.6, 42 for 41.6
        Dim shown41 = icon()
        Assert.Contains("255", shown41)
        Liquid("40.6")
        Tick(form)
        Assert.Equal(shown41, icon())
        Liquid("41.6")
        Tick(form)
        Assert.NotEqual(shown41, icon())
        Threading.Thread.Sleep(1200)
        ' 45.6 C: byte 10 is 45, byte 14 is 6; the fan, 1608 RPM, is 6 * 256 + 72
        Liquid("45.6")
        Tick(form)
        Assert.Equal(45.6, Reading(form.TempGauge1), 3)
        Assert.Equal(1608.0, Reading(form.FanGauge1))
        ' the factory window is 1 second: only the last reading counts
        Assert.Equal(45.6, Reading(form.TempGauge1, "Min"), 3)
        Assert.Equal(1608.0, Reading(form.FanGauge1, "Average"))
        Type(form.myNumericUpDownTextBox_Statistics, "60")
        Assert.Equal(40.6, Reading(form.TempGauge1, "Min"), 3)
        Assert.Equal(45.6, Reading(form.TempGauge1, "Max"), 3)
        Assert.Equal((41.3 * 2 + 40.6 + 41.6 + 45.6) / 5, Reading(form.TempGauge1, "Average"), 3)
        Assert.Equal(708.0, Reading(form.FanGauge1, "Min"))
    End Sub

    <Fact>
    Public Sub FahrenheitShowsConvertedReadoutAndSendsCelsius()
        Dim form = Start()
        Tick(form)
        Raise(form.myCheckBox_Fahrenheit, "OnClick", EventArgs.Empty)
        Dim before = Frames().Count
        Tick(form)
        Assert.Equal(1.8 * 41.3 + 32, Reading(form.TempGauge1), 3)
        Type(form.myNumericUpDownTextBox_Setpoint, "113")
        Tick(form)
        ' 113 F is 45 C; the sensor input, 50 C stored as 122 F, lies 9 F = 5 C above it
        Dim profile = Sent(&H12, before).Single()
        Assert.Equal(45, profile(1))
        Assert.Equal(5, profile(6))
    End Sub

    <Fact>
    Public Sub KnobLabelsAndTrayMenuChangeTheModeInStep()
        Dim form = Start()
        Tick(form)
        Dim knob = form.ModeKnob.CircularGauges("Default").Knobs("Default")
        Dim check = Sub(mode As Integer, label As Label, item As String, deviceMode As Byte)
                        Dim before = Frames().Count
                        Tick(form)
                        Assert.Equal(mode, Settings(form).Software.RunningMode)
                        Assert.Equal(mode, CInt(knob.Value))
                        Assert.Equal(Drawing.Color.White, label.ForeColor)
                        For Each other In {"itemPerformance", "itemSilent", "itemUser"}
                            Assert.Equal(other = item, CBool(Field(form, other).Checked))
                        Next
                        Assert.Equal(deviceMode, Sent(&H10, before).Single()(6))
                        Assert.Equal(deviceMode, Sent(&H12, before).Single()(5))
                    End Sub
        ' the knob, turned with the mouse from its top (silent) to its right (extreme)
        Raise(form.ModeKnob, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 62, 35, 0))
        Raise(form.ModeKnob, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 85, 62, 0))
        Raise(form.ModeKnob, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 85, 62, 0))
        check(2, form.LabelExtreme, "itemPerformance", 0)
        Assert.Equal(1195.0, Reading(form.FanGauge1))
        Raise(form.LabelSilent, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        check(1, form.LabelSilent, "itemSilent", 1)
        Field(form, "itemUser").PerformClick()
        check(0, form.LabelUser, "itemUser", 2)
        ' OEM devices run the user mode as mode 1
        File.WriteAllText(ini, "[OEM]" & vbCrLf & "OEM=1" & vbCrLf)
        Raise(form.LabelUser, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        check(0, form.LabelUser, "itemUser", 1)
    End Sub

    <Fact>
    Public Sub LcdSendsTickedLinesInRotation()
        Dim form = Start()
        Tick(form, 2)
        Dim text = Function(f As Byte()) f(1) & ":" & New String(f.Skip(2).Take(20).Select(Function(b) ChrW(b)).ToArray())
        ' the display on with no line ticked shows blank lines
        Raise(form.myCheckBox_EnableLCD, "OnClick", EventArgs.Empty)
        Tick(form)
        Assert.Equal({"0:" & Space(20), "1:" & Space(20)}, Sent(&H11).Select(text))
        Assert.Single(ErrorLog(form))
        For Each box In {form.myCheckBox_LCDF1, form.myCheckBox_LCDT1, form.myCheckBox_LCDUser}
            Raise(box, "OnClick", EventArgs.Empty)
        Next
        Dim before = Frames().Count
        Tick(form, 4)
        Dim lines = Sent(&H11, before).Select(text).ToList()
        Dim degree = ChrW(1)
        ' the rotation goes on from its second entry
        Assert.Equal({"0:LIQUID TEMPERATURE  ", "1:41.3 " & degree & "C  //  60.0 " & degree & "C",
                      "0:    Contoso Ltd.    ", "1:  ChillControl IV   ",
                      "0:FAN SPEED           ", "1:834 RPM  //  200 RPM",
                      "0:LIQUID TEMPERATURE  ", "1:41.3 " & degree & "C  //  60.0 " & degree & "C"}, lines)
        ' a longer name is cut to the display's 20 characters
        form.TextBox_FanName.Text = "FAN OF THE FRONT RADIATOR"
        Tick(form, 2)
        Assert.Equal("0:FAN OF THE FRONT RAD", text(Sent(&H11).Last(Function(f) f(1) = 0)))
    End Sub

    <Fact>
    Public Sub UserProfileIsSentOnceAfterEachChange()
        Dim form = Start()
        Dim profiles = Function() Sent(&H12).Select(Function(f) f(1) & "/" & f(6)).ToArray()
        Tick(form, 2)
        Assert.Equal({"40/10"}, profiles())
        SpinButton(form.myNumericUpDown_Setpoint, up:=True)
        Tick(form, 2)
        SpinButton(form.myNumericUpDown_SensorInput, up:=False)
        Tick(form, 2)
        Type(form.myNumericUpDownTextBox_Setpoint, "45")
        Tick(form, 2)
        ' a sensor input at or below the setpoint is sent as 1
        Type(form.myNumericUpDownTextBox_Setpoint, "60")
        Tick(form, 2)
        Assert.Equal({"40/10", "41/9", "41/8", "45/4", "60/1"}, profiles())
        ' the stand-in's fan follows the last profile: setpoint 60 above the liquid
        Assert.Equal(600.0, Reading(form.FanGauge1))
        ' the second fan's sensor input keeps to the window of its own setpoint
        MouseClick(form.subMenuButton_F2)
        SpinButton(form.myNumericUpDown_Setpoint, up:=True)
        Assert.Equal({20.0F, 25.0F}, {Settings(form).Fan(2).Regulation.Setpoint, Settings(form).Fan(2).Regulation.SensorInput})
    End Sub

    <Fact>
    Public Sub AlarmsWarnPastTheirLimitsWhenTicked()
        Dim form = Start("70.0")
        Dim warnings = Function(text As String) ErrorLog(form).Count(Function(l) l.EndsWith(text))
        Const hot = "Liquid Temperature has registered upper alarm limit."
        Const slow = "Fan Speed has gone below alarm limit."
        Tick(form)
        Assert.Equal(0, warnings(hot))
        Raise(form.myCheckBox_TempAlarmEnabled, "OnClick", EventArgs.Empty)
        ' threshold 60 + delay 5: 65.0 is not past it
        Liquid("65.0")
        Tick(form)
        Assert.Equal(0, warnings(hot))
        Liquid("65.1")
        Tick(form)
        Assert.Equal(1, warnings(hot))
        Assert.Equal(hot, Global.My.MyProject.Forms.frmNotification.lblNotifyMessage.Text)
        ' then four quiet seconds before the next warning
        Tick(form, 4)
        Assert.Equal(1, warnings(hot))
        Tick(form)
        Assert.Equal(2, warnings(hot))
        Liquid("41.3")
        Tick(form, 5)
        ' fan 834 RPM against threshold 900 - delay 50, then 880 - 50
        Raise(form.myCheckBox_FanAlarmEnabled, "OnClick", EventArgs.Empty)
        Type(form.myNumericUpDownTextBox_FanAlarmThreshold, "880")
        Tick(form)
        Assert.Equal(0, warnings(slow))
        Type(form.myNumericUpDownTextBox_FanAlarmThreshold, "900")
        Tick(form)
        Assert.Equal(1, warnings(slow))
        Environment.SetEnvironmentVariable("SIUSBXP_FAN_STALL", "1")
        Tick(form, 5)
        Assert.Equal(2, warnings(slow))
    End Sub

    <Fact>
    Public Sub NotificationShowsIconAndMessageThenHides()
        Dim form = Start()
        form.NotifyMsg("Pump check", Global.My.Resources.iconInfo)
        Dim popup = Global.My.MyProject.Forms.frmNotification
        Assert.True(popup.Visible)
        Assert.Equal("Pump check", popup.lblNotifyMessage.Text)
        Dim shown As Drawing.Bitmap = popup.NotifyMsgIcon.Image, info = Global.My.Resources.iconInfo
        Assert.Equal(info.Size, shown.Size)
        Assert.True(Enumerable.Range(0, info.Width * info.Height).All(Function(i) info.GetPixel(i Mod info.Width, i \ info.Width) = shown.GetPixel(i Mod info.Width, i \ info.Width)))
        Dim watch = Stopwatch.StartNew()
        While popup.Visible AndAlso watch.ElapsedMilliseconds < 3000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.False(popup.Visible)
        Assert.InRange(watch.ElapsedMilliseconds, 800, 2000)
    End Sub

    <Fact>
    Public Sub ErrorLogStartsAtLoadAndRecordsErrors()
        Dim form = Start()
        Dim name = Path.GetFileName(CStr(Field(form, "myErrorLogFile")))
        Assert.Matches("^\d{14}_error\.log$", name)
        Assert.Equal({"Date" & vbTab & "   Time" & vbTab & vbTab & "Error"}, ErrorLog(form))
        form.NotifyMsg("Pump check", Global.My.Resources.iconInfo)
        Dim line = ErrorLog(form)(1).Split(vbTab)
        Assert.True(Date.TryParse(line(0), Nothing))
        Assert.Equal("Pump check", line(1))
        ' a short read is tried again, then the window closes
        Environment.SetEnvironmentVariable("SIUSBXP_FAIL_READ", "1")
        Tick(form)
        Dim log = ErrorLog(form).Skip(2).Select(Function(l) l.Split(vbTab)(1)).ToList()
        Assert.Equal({"Try again", "BytesSucceed 16", "BytesReadRequest 32", "Status 0", "SI_SUCCESS 0"}, log.Take(5))
        Assert.Contains("Error reading USB. Read  0 of  32 bytes. Application is aborting. Reset hardware and try again.", log)
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub AShortWriteClosesTheWindowWithNoReadAfterIt()
        Dim form = Start()
        Tick(form)
        Environment.SetEnvironmentVariable("SIUSBXP_FAIL_WRITE", "1")
        Tick(form)
        Assert.False(form.Visible)
        Assert.DoesNotContain(ErrorLog(form), Function(l) l.EndsWith("Try again"))
    End Sub
End Class
