''' <summary>The three ways the program starts: demo data, a device, and neither.</summary>
Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        MainWindow.Dispose()
    End Sub

    <Fact>
    Public Sub DebugWithoutDeviceShowsDemoData()
        ' Debug on with no device gives demo data; three ticks let the demo values reach the
        ' gauges before they are read.
        Dim form = Open(debug:=True)
        Tick(form, 3)
        Assert.True(form.Visible)
        Assert.True(form.DemoText.Visible)
        ' The noise gauge must match this fan value to three decimals: a fan of 1300 RPM gives
        ' 1300 × 0.021 + 2.6 = 29.9.
        Dim fan As Double = form.FanGauge1.Values("Default").Value
        Dim temperature As Double = form.TempGauge1.Values("Default").Value
        Assert.InRange(fan, 1200, 1499)
        Assert.InRange(temperature, 25.0, 29.9)
        ' the noise gauge follows the fan
        Assert.Equal(fan * 0.021 + 2.6, form.TempGauge2.Values("Default").Value, 3)
    End Sub

    <Fact>
    Public Sub NamedDeviceGivesItsReadings()
        Dim form = Open(debug:=False, device:="COOLER", temperature:="41.3")
        Tick(form)
        Assert.False(form.DemoText.Visible)
        Assert.Equal(41.3, form.TempGauge1.Values("Default").Value, 3)
        ' user mode, the factory default: the stand-in's pump runs at 2600 RPM
        Assert.Equal(2600.0, form.FanGauge2.Values("Default").Value)
        Assert.True(form.FanGauge1.Values("Default").Value > 1000)
        Assert.Equal(&H10, Frames()(0)(0))
    End Sub

    <Fact>
    Public Sub NoDeviceAndNoDebugSaysSoAndCloses()
        ' With SIUSBXP_DEVICES removed and no debug flag, App.exe runs in its own process, so its
        ' message box can be answered and its exit seen.
        Dim start As New ProcessStartInfo("mono", "App.exe") With {.WorkingDirectory = Folder, .UseShellExecute = False}
        start.EnvironmentVariables.Remove("SIUSBXP_DEVICES")
        Using program = Process.Start(start)
            ' the message box: answered with Enter
            Dim answered = False
            ' Each round sleeps half a second, presses Return in every window titled exactly Fan
            ' Control, then waits half a second for the exit: about a minute in all.
            For i As Integer = 1 To 60
                Threading.Thread.Sleep(500)
                Dim xdotool = Process.Start(New ProcessStartInfo("sh", "-c 'for w in $(xdotool search --name ""^Fan Control$""); do xdotool windowfocus $w key Return 2>/dev/null; done'") With {.UseShellExecute = False})
                xdotool.WaitForExit()
                If program.WaitForExit(500) Then answered = True : Exit For
            Next
            ' A program still running after every round is killed so it does not outlive the
            ' failed test.
            If Not answered Then program.Kill()
            Assert.True(answered)
        End Using
    End Sub
End Class
