Imports System.Drawing
Imports System.Runtime.CompilerServices

''' <summary>Skins, graphs, system info, firmware update, the tray menu and the window itself.</summary>
Public Class WindowTests
    Implements IDisposable

    ''' <summary>
    ''' Each copy made by CopyOfFolder is listed here so Dispose can remove it even when the test
    ''' fails midway.
    ''' </summary>
    Private ReadOnly Started As New List(Of String)

    ''' <summary>
    ''' xUnit builds a new instance for every test and calls this after it, so each test starts with
    ''' no main window and no leftover program copies.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MainWindow.Dispose()
        ' programs a process-level test started (and their restarts)
        For Each copy In Started
            RemoveProgram(copy)
        Next
    End Sub

    ' ---- in the test process: the default window, as the tray menu reaches it ----

    <Fact>
    Public Sub SkinBoxAndTrayMenuRestartOnlyForAnotherSkin()
        ' Application.Restart throws here (no entry assembly) instead of restarting the runner
        Assert.Null(Assembly.GetEntryAssembly())
        Dim form = Open()
        ' pick clears the notice first, so any Restart text seen after it came from this pick
        ' alone; raising OnDropDownClosed acts as the user closing the list on the new item.
        Dim pick = Sub(skin As String)
                       Notice("")
                       form.SkinSelectBox.SelectedItem = skin
                       Raise(form.SkinSelectBox, "OnDropDownClosed", EventArgs.Empty)
                   End Sub
        ' Black brings no restart notice, so the window already runs skin 1; Blue is skin 2 and,
        ' being a different skin, asks for a restart.
        pick("Black")
        Assert.Equal(1, Settings(form).Software.SelectedSkin)
        Assert.DoesNotContain("Restart", Notice())
        pick("Blue")
        Assert.Equal(2, Settings(form).Software.SelectedSkin)
        Assert.Contains("Restart", Notice())
        Notice("")
        ' Right after Blue, the tray's Ocean item brings no notice, so it picks the skin already
        ' chosen; Night goes back to skin 1 with a restart.
        Field(form, "itemOcean").PerformClick()
        Assert.DoesNotContain("Restart", Notice())
        Field(form, "itemNight").PerformClick()
        Assert.Equal(1, Settings(form).Software.SelectedSkin)
        Assert.Contains("Restart", Notice())
    End Sub

    <Fact>
    Public Sub ChartsShowTheLastMinuteOfTemperatureAndFan()
        Dim form = Open()
        Tick(form, 3)
        MouseClick(form.menuButton_graphs)
        Assert.True(form.PanelGraphs.Visible)
        For Each pair In {(form.TempChart, form.TempGauge1), (form.FanChart, form.FanGauge1)}
            ' For each chart, at least three points must exist after three ticks, and the newest
            ' point must carry the value its gauge shows.
            Dim points = pair.Item1.Series(0).Points, axis = pair.Item1.ChartAreas("Default").AxisX
            Assert.True(points.Count >= 3)
            Assert.Equal(pair.Item2.Values("Default").Value, points(points.Count - 1).YValues(0))
            ' one minute, ending now, in OLE Automation days
            Assert.Equal(1.0 / 1440, axis.Maximum - axis.Minimum, 6)
            ' The right edge lies at most five seconds before now: 5 / 86400 ≈ 0.0000579 of a day.
            Assert.InRange(DateTime.Now.ToOADate() - axis.Maximum, 0.0, 5.0 / 86400)
            Assert.InRange(points(points.Count - 1).XValue, axis.Minimum, axis.Maximum)
        Next
    End Sub

    <Fact>
    Public Sub SystemInfoButtonsListWhatWmiReports()
        ' The files laid out below copy /sys, /proc and /etc paths under one folder, which
        ' WMI_ROOT then names as their root; deleting it first keeps files from an earlier run out
        ' of the lists.
        Dim root = Path.Combine(Folder, "wmi")
        If Directory.Exists(root) Then Directory.Delete(root, True)
        Dim put = Sub(file As String, text As String)
                      Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(root, file)))
                      IO.File.WriteAllText(Path.Combine(root, file), text)
                  End Sub
        ' The BIOS files feed several lines: the vendor gives Manufacturer, vendor and version
        ' give one BIOSVersion entry, and the release gives another.
        put("sys/class/dmi/id/bios_vendor", "Acme BIOS" & vbLf)
        put("sys/class/dmi/id/bios_version", "F12" & vbLf)
        put("sys/class/dmi/id/bios_release", "5.17" & vbLf)
        put("sys/class/dmi/id/board_vendor", "Acme" & vbLf)
        put("sys/class/dmi/id/board_name", "B450-X" & vbLf)
        put("proc/cpuinfo", "processor" & vbTab & ": 0" & vbLf & "vendor_id" & vbTab & ": GenuineIntel" & vbLf & "model name" & vbTab & ": Test CPU 3000" & vbLf)
        put("etc/os-release", "PRETTY_NAME=""Test OS 9""" & vbLf)
        ' The sound card's name is the text after " - " in this line, as the Name assert below
        ' expects.
        put("proc/asound/cards", " 0 [PCH            ]: HDA-Intel - Test Audio" & vbLf)
        ' This class file makes PCI device 0000:00:02.0 show up as a video controller named after
        ' its address.
        put("sys/bus/pci/devices/0000:00:02.0/class", "0x030000" & vbLf)
        Environment.SetEnvironmentVariable("WMI_ROOT", root)
        Dim form = Open()
        Dim lines = Function(button As Control) As String()
                        MouseClick(button)
                        Return form.InfoBoxmain.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
                    End Function
        Dim bios = lines(form.SysInfoButton_BIOS)
        Assert.True(form.PanelSystemInfo.Visible)
        Assert.Contains(" Win32 BIOS Information... ", bios)
        Assert.Contains("Manufacturer: Acme BIOS", bios)
        ' an array value gives a line per entry
        Assert.Contains("BIOSVersion: Acme BIOS - F12", bios)
        Assert.Contains("BIOSVersion: Release 5.17", bios)
        Assert.Contains("Name: Test CPU 3000", lines(form.SysInfoButton_CPU))
        Dim board = lines(form.SysInfoButton_MB)
        Assert.Contains("Product: B450-X", board)
        ' a value WMI does not have shows empty
        Assert.Contains("SerialNumber: ", board)
        Assert.Contains("Caption: Test OS 9", lines(form.SysInfoButton_OS))
        Assert.Contains("Name: Test Audio", lines(form.SysInfoButton_SC))
        Assert.Contains("Name: Video Controller (0000:00:02.0)", lines(form.SysInfoButton_VGA))
        ' nothing to report: no processor block, and a BIOS block of empty values
        Directory.Delete(root, True)
        ' The CPU list comes back empty rather than still holding the earlier entries, so each
        ' click rebuilds the list on the same form.
        Assert.Empty(lines(form.SysInfoButton_CPU))
        bios = lines(form.SysInfoButton_BIOS)
        Assert.Contains("BIOSVersion: ", bios)
        Assert.Contains("Manufacturer: ", bios)
        ' another menu button takes the panel's place
        MouseClick(form.menuButton_graphs)
        Assert.False(form.PanelSystemInfo.Visible)
    End Sub

    <Fact>
    Public Sub SetModeSendsTheBootloaderPacketOfTheModeStartsTheUpdaterAndCloses()
        ' The updater appends one line per start to this record; it is deleted first so the final
        ' line count equals the number of cases.
        Dim record = Path.Combine(Folder, "bootloader.txt")
        File.Delete(record)
        ' tray mode item, OEM ini, bytes 0-7 of the packet
        Dim cases = {("itemPerformance", False, New Byte() {&H10, 0, &HFF, 0, 0, 0, 0, &H99}),
                     ("itemSilent", False, New Byte() {&H10, 0, &HFF, 0, 0, 0, 1, &H99}),
                     ("itemUser", False, New Byte() {&H10, 0, &HFF, 0, 100, 100, 2, &H99}),
                     ("itemUser", True, New Byte() {&H10, 0, &HFF, 0, 100, 100, 1, &H99})}
        ' Each case opens a fresh window on COOLER and picks a mode from the tray; the OEM ini is
        ' written after the pick and before Set Mode, and it changes only byte 6 of the user
        ' packet, from 2 to 1.
        For Each c In cases
            Dim form = Open(debug:=False, device:="COOLER")
            Environment.SetEnvironmentVariable("USBBOOTLOADER_RECORD", record)
            Field(form, c.Item1).PerformClick()
            If c.Item2 Then File.WriteAllText(Path.Combine(Folder, "CCIVSettings.ini"), "[OEM]" & vbLf & "OEM=1" & vbLf)
            Notice("")
            ' Set Mode is raised directly; its packet must be the last frame written, after which
            ' the window is gone.
            Raise(form.Button_FW_SetMode, "OnClick", EventArgs.Empty)
            Assert.Equal(c.Item3, Frames().Last().Take(8))
            Assert.True(form.IsDisposed)
            ' the device, now in the bootloader's hands, is not asked for more
            Assert.Equal("", Notice())
            ' Removing the ini and disposing the window lets the next case start without the OEM
            ' setting and without the old window.
            File.Delete(Path.Combine(Folder, "CCIVSettings.ini"))
            MainWindow.Dispose()
        Next
        ' The updater starts run apart from the test, so the record is polled until it holds one
        ' line per case, four here.
        Assert.True(WaitFor(Function() File.Exists(record) AndAlso File.ReadAllLines(record).Length = cases.Length))
    End Sub

    <Fact>
    Public Sub DeviceInUpdateModeStartsTheUpdaterAndTrayShowsTheFirmwarePanel()
        Dim record = Path.Combine(Folder, "bootloader.txt")
        File.Delete(record)
        ' Set before Open so the updater started during the connection writes to this record.
        Environment.SetEnvironmentVariable("USBBOOTLOADER_RECORD", record)
        Dim form = Open()
        ' the device asked for answers with its name and "~"
        Environment.SetEnvironmentVariable("SIUSBXP_DEVICES", "COOLER~")
        ' The name the connection looks for matches the answer's name, and Timer1 is stopped so
        ' only the direct ConnectToUSBDevice call below talks to the device.
        myDeviceNameStr = "COOLER"
        form.Timer1.Enabled = False
        [Call](form, "ConnectToUSBDevice")
        ' A name answered with "~" puts the window in firmware-update mode, and the updater is
        ' started, as the record file shows.
        Assert.True(form.FirmwareUpdate)
        Assert.True(WaitFor(Function() File.Exists(record)))
        ' In this mode the tray's update item shows the firmware panel alone, with the
        ' temperature, graphs and settings panels hidden.
        Field(form, "itemUpdate").PerformClick()
        Assert.True(form.PanelFWUpdate.Visible)
        Assert.False(form.PanelTemperature.Visible Or form.PanelGraphs.Visible Or form.PanelSettings.Visible)
    End Sub

    <Fact>
    Public Sub TrayMenuAboutHelpOpenDoubleClickAndRestore()
        Assert.Null(Assembly.GetEntryAssembly())
        Dim form = Open()
        Field(form, "itemAbout").PerformClick()
        ' The About form is closed and set to Nothing so My.Forms builds a new one the next time
        ' it is asked for.
        Assert.True(Global.My.MyProject.Forms.frmAbout.Visible)
        Global.My.MyProject.Forms.frmAbout.Close()
        Global.My.MyProject.Forms.frmAbout = Nothing
        ' Help: Mono runs the address as a program on PATH, so the stand-in browser is linked there
        Dim address = "http://www.vendor.example/products-model.aspx?id=C_00001876"
        Dim links = Path.Combine(Folder, "links"), record = Path.Combine(Folder, "browser.txt"), path0 = Environment.GetEnvironmentVariable("PATH")
        Directory.CreateDirectory(Path.Combine(links, "http:", "www.vendor.example"))
        Dim browser = Path.GetFullPath(Path.Combine(Repository(), "stubs", "browser", "xdg-open"))
        Script("ln -sf '" & browser & "' '" & Path.Combine(links, address.Replace("//", "/")) & "'")
        File.Delete(record)
        Environment.SetEnvironmentVariable("BROWSER_RECORD", record)
        ' PATH is put back in the Finally so later tests do not run programs through these links.
        Environment.SetEnvironmentVariable("PATH", links & ":" & path0)
        Try
            Field(form, "itemHelp").PerformClick()
            Assert.True(WaitFor(Function() File.Exists(record)))
            ' The browser script records each address it is given; exactly one line, the help
            ' address, must be there.
            Assert.Equal({address}, File.ReadAllLines(record))
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
        End Try
        form.Hide()
        Field(form, "itemOpen").PerformClick()
        Assert.True(form.Visible)
        form.WindowState = FormWindowState.Minimized
        form.Hide()
        ' The double-click handler is shared and private, so it is found by reflection and called
        ' with no sender; it must show the hidden window and undo the minimize.
        GetType(frmMain).GetMethod("SysTray_DoubleClick", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, {Nothing, EventArgs.Empty})
        Assert.True(form.Visible)
        Assert.Equal(FormWindowState.Normal, form.WindowState)
        ' Restore: the defaults are saved, then the restart (which throws here)
        Field(form, "itemPerformance").PerformClick()
        Notice("")
        Field(form, "itemRestore").PerformClick()
        Assert.Equal(0, Saved(Folder).Software.RunningMode)
        Assert.Contains("Restart", Notice())
    End Sub

    <Fact>
    Public Sub WindowDragsMinimizesAndClosesWithALastFrameAndItsSettings()
        Dim form = Open(debug:=False, device:="COOLER")
        ' Drag math: the form at (100, 100) grabbed at (150, 120) keeps the offset (50, 20), so a
        ' move to (250, 170) puts it at (200, 150).
        form.Location = New Point(100, 100)
        Dim mouse = Sub(name As String, button As MouseButtons, x As Integer, y As Integer)
                        Cursor.Position = New Point(x, y)
                        Raise(form, name, New MouseEventArgs(button, 1, x - form.Left, y - form.Top, 0))
                    End Sub
        ' the point grabbed stays under the cursor; only the left button drags
        mouse("OnMouseDown", MouseButtons.Left, 150, 120)
        mouse("OnMouseMove", MouseButtons.Left, 250, 170)
        Assert.Equal(New Point(200, 150), form.Location)
        mouse("OnMouseUp", MouseButtons.Left, 250, 170)
        ' After the left button is released, moves with no button or with the right one leave the
        ' form where it is.
        mouse("OnMouseMove", MouseButtons.None, 400, 300)
        mouse("OnMouseDown", MouseButtons.Right, 400, 300)
        mouse("OnMouseMove", MouseButtons.Right, 450, 320)
        Assert.Equal(New Point(200, 150), form.Location)
        MouseClick(form.minimizeButton)
        Assert.False(form.Visible)
        form.Show()
        ' Close: a last runtime frame (Extreme: mode byte 0), then settings.rensazo
        MouseClick(form.LabelExtreme)
        Dim before = Frames().Count
        MouseClick(form.closeButton)
        Assert.True(form.IsDisposed)
        Dim last = Frames().Skip(before).First()
        Assert.Equal(New Byte() {&H10, 0, 0, 0, 0, 0, 0}, last.Take(7))
        Assert.Equal(2, Saved(Folder).Software.RunningMode)
        ' the next start loads them
        Global.My.MyProject.Forms.frmMain = Nothing
        hUSBDevice = 0
        Dim again = Global.My.MyProject.Forms.frmMain
        again.Show()
        Application.DoEvents()
        Assert.Equal(2, Settings(again).Software.RunningMode)
        Tick(again)
        ' The newest frame leading with &H10 carries 0 in byte 6, the Extreme value the closing
        ' frame had.
        Assert.Equal(0, Frames().Last(Function(f) f(0) = &H10)(6))
    End Sub

    ' ---- the program in its own process: restarts and Exit ----

    <Fact>
    Public Sub SkinBoxRestartsTheProgramInTheNewSkin()
        Dim copy = CopyOfFolder()
        Dim first = StartProgram(copy)
        Dim window = WindowOf(first)
        ' The default skin is dark: the pixel at (5, 150) has a blue channel under 30, while Blue
        ' later needs blue above 40 and red under 30.
        Assert.True(Background(window).B < 30)
        ' the settings panel, then Blue from the skin box
        Script("xdotool mousemove --window " & window & " 330 365 click 1; sleep 1; xdotool mousemove --window " & window & " 210 220 click 1; sleep 1; xdotool mousemove --window " & window & " 150 254 click 1")
        Dim restarted = 0
        ' The restart is a process of the copy with a new id, and the first one must have ended
        ' too.
        Assert.True(WaitFor(Function()
                                restarted = Programs(copy).FirstOrDefault(Function(p) p <> first.Id)
                                Return restarted <> 0 AndAlso first.HasExited
                            End Function, 30))
        Assert.Equal(2, Saved(copy).Software.SelectedSkin)
        Dim blue = Background(WindowOf(Process.GetProcessById(restarted)))
        Assert.True(blue.B > 40 AndAlso blue.R < 30)
    End Sub

    <Fact>
    Public Sub TrayRestoreRestartsWithDefaultsAndExitEndsTheProgram()
        ' Performance is saved into the test folder and copied into the program copy, so Restore
        ' has a non-default mode to reset.
        Dim form = Open()
        Field(form, "itemPerformance").PerformClick()
        [Call](form, "SaveMySettings")
        MainWindow.Dispose()
        Dim copy = CopyOfFolder()
        File.Copy(Path.Combine(Folder, "settings.rensazo"), Path.Combine(copy, "settings.rensazo"))
        Dim first = StartProgram(copy)
        TrayMenu(WindowOf(first), 120)   ' Restore factory default
        Dim restarted = 0
        Assert.True(WaitFor(Function()
                                restarted = Programs(copy).FirstOrDefault(Function(p) p <> first.Id)
                                Return restarted <> 0 AndAlso first.HasExited
                            End Function, 30))
        Assert.Equal(0, Saved(copy).Software.RunningMode)
        Dim program = Process.GetProcessById(restarted)
        TrayMenu(WindowOf(program), 163)  ' Exit
        ' The wait ends once no process of the copy is left after Exit.
        Assert.True(WaitFor(Function() Programs(copy).Length = 0, 15))
    End Sub

    ' ---- helpers ----

    ' The repository these tests were built from.
    Private Shared Function Repository(<CallerFilePath> Optional source As String = "") As String
        ' CallerFilePath fills source with this file's path at compile time; two folders up from
        ' tests/GalnoRo.Tests is the repository root.
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(source), "..", ".."))
    End Function

    ' The text of the notification popup (NotifyMsg), or sets it.
    Private Shared Function Notice(Optional text As String = Nothing) As String
        ' Passing "" clears the popup's text so later checks see only new notices; passing nothing
        ' only reads it.
        Dim label = Global.My.MyProject.Forms.frmNotification.lblNotifyMessage
        If text IsNot Nothing Then label.Text = text
        Return label.Text
    End Function

    ' A copy of the program that is ended and removed after the test.
    Private Function CopyOfFolder() As String
        Dim copy = CopyOfProgram()
        Started.Add(copy)
        Return copy
    End Function

    ' The main window of a started program: a "Fan Control" window of the X client that came last
    ' (the windows this process closed are first let go).
    Private Shared Function WindowOf(program As Process) As Long
        Application.DoEvents()
        Dim window As Long = 0
        WaitFor(Function()
                    Dim found = Script("xdotool search --onlyvisible --name '^Fan Control$'").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    ' The largest window id is taken when several Fan Control windows are open,
                    ' and the wait keeps going while the program has exited.
                    If found.Length > 0 Then window = found.Select(Function(w) CLng(w)).Max()
                    Return window <> 0 AndAlso Not program.HasExited
                End Function, 30)
        ' The two-second pause gives the window time to draw before it is captured or clicked.
        Threading.Thread.Sleep(2000)
        Return window
    End Function

    Private Shared Function Background(window As Long) As Color
        ' The window is captured with the import command into a temporary PNG; Using releases the
        ' bitmap's hold on the file before it is deleted.
        Dim png = Path.Combine(Path.GetTempPath(), "galnoro-window.png")
        Script("import -window " & window & " '" & png & "'")
        Using image As New Bitmap(png)
            Background = image.GetPixel(5, 150)
        End Using
        File.Delete(png)
    End Function

    ' Mono's tray icon is a window of the program that no tray takes in here: it is shown in the
    ' screen's corner (beside the notification popup) and right-clicked, and the menu item y
    ' pixels below the click is clicked.
    Private Shared Sub TrayMenu(window As Long, y As Integer)
        ' Masking off the low 21 bits of a window id gives its client's id base, so windows
        ' sharing the base belong to the program; the one with an icon and an empty name is mapped
        ' with its children, right-clicked at (5, 200), and then x 35, y 200 + y is clicked, so y
        ' = 120 clicks (35, 320).
        Script("base=$((" & window & " & ~0x1fffff)); for w in $(xwininfo -root -children | grep -oE '^ +0x[0-9a-f]+'); do " &
           "[ $((w & ~0x1fffff)) -eq $base ] && xprop -id $w _NET_WM_ICON | grep -q Icon && xprop -id $w WM_NAME | grep -q '= $' && " &
           "for c in $w $(xwininfo -children -id $w | grep -oE '^ +0x[0-9a-f]+'); do xdotool windowmap $c; done; done; " &
           "sleep 1; xdotool mousemove 5 200 click 3; sleep 1; xdotool mousemove 35 " & (200 + y) & " click 1")
    End Sub
End Class
