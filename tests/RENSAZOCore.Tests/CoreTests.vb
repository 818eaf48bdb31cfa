''' <summary>
''' Checks the core helpers one at a time. The notification queue keeps one notice per reading ID,
''' the first added (hot, not hotter), but every Other message, hands them back in the order they
''' were added and then Nothing; once drained, the same reading can be queued again, and hotter then
''' reports High priority. The log writes a header and a single tab-separated row from two calls
''' with intervals 60 and 0. A DataBuffer of 3 averages 100 after one 100, 175 after three 200s, 200
''' after one more, and 0 once cleared. The conversions map 30 °C to 86 °F, 212 °F to 100 °C and 60%
''' to 1500 RPM, and settings saved to a file load back equal, with notify limits starting at 60,
''' 500 and 2500, while loading a missing file leaves them as they were.
''' </summary>
Public Class CoreTests
    <Fact>
    Public Sub TheQueueKeepsOneNotificationPerReadingAndEveryOtherMessage()
        Dim notify As New NotifyMgmt
        Dim hotter As New NotifyObj("hotter", MessageType.ErrorMessage, NotifyID.LiquidTemp, 0)
        notify.AddNotification(New NotifyObj("hot", MessageType.WarningMessage, NotifyID.LiquidTemp))
        notify.AddNotification(hotter)
        notify.AddNotification(New NotifyObj("a", MessageType.Message, NotifyID.Other))
        notify.AddNotification(New NotifyObj("b", MessageType.Message, NotifyID.Other))
        notify.AddNotification(New NotifyObj("slow", MessageType.WarningMessage, NotifyID.FanSpeed))
        Assert.Equal({"hot", "a", "b", "slow"}, Enumerable.Range(0, 4).Select(Function(i) notify.GetNotification().Message))
        Assert.Null(notify.GetNotification())

        notify.AddNotification(hotter)
        Assert.Same(hotter, notify.GetNotification())
        Assert.Equal(NotifyPriority.High, hotter.Priority)
    End Sub

    <Fact>
    Public Sub TheLogWritesAHeaderThenARowOnlyOnceTheIntervalHasPassed()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "rensazocore-tests-log")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Dim log As New Log(folder, "LOG")
        Dim data As New Connection.RxDataStruct(0)
        data.WaterTemp = 31
        data.FanRPM = 850
        data.PumpRPM = 3000
        log.WriteLog(data, 60)
        log.WriteLog(data, 0)

        Dim lines As String() = File.ReadAllLines(Path.Combine(folder, "LOG.txt"))
        Assert.Equal(2, lines.Length)
        Assert.Equal("Date and Time" & vbTab & vbTab & "Liquid Tempareature" & vbTab & "Fan Speed" & vbTab & "Pump Speed", lines(0))
        Assert.EndsWith(vbTab & vbTab & "31" & vbTab & vbTab & "850" & vbTab & vbTab & "3000", lines(1))
    End Sub

    <Fact>
    Public Sub TheBufferStartsFromTheFirstValueAndAveragesTheLastOnes()
        Dim buffer As New DataBuffer(3)
        buffer.AddValue(100)
        Assert.Equal(100, buffer.GetAverage())
        For i As Integer = 1 To 3
            buffer.AddValue(200)
        Next
        Assert.Equal(175, buffer.GetAverage())
        buffer.AddValue(200)
        Assert.Equal(200, buffer.GetAverage())
        buffer.ClearBuffer()
        Assert.Equal(0, buffer.GetAverage())
    End Sub

    <Fact>
    Public Sub FunctionsConvertTemperaturesAndFanPercent()
        Assert.Equal(86.0, Functions.Celsius2Fahrenheit(30), 3)
        Assert.Equal(100.0, Functions.Fahrenheit2Celsius(212), 3)
        Assert.Equal(1500, Functions.Percent2RPM(60))
    End Sub

    <Fact>
    Public Sub SettingsSavedToAFileLoadBackAndAMissingFileLeavesThemAlone()
        Dim file As String = Path.Combine(Path.GetTempPath(), "rensazocore-tests-settings.bin")
        Dim settings, loaded As Data.Settings
        Dim store As New Data(settings)
        Assert.Equal({60, 500, 2500}, {CInt(settings.Notify.LiquidTemp), CInt(settings.Notify.FanSpeed), CInt(settings.Notify.PumpSpeed)})
        settings.Application.InFahrenheit = True
        settings.Light.StartColor = settings.Light.StartColor.SetColor(1, 2, 3)
        store.SaveSettings(settings, file)
        store.LoadSettings(loaded, file)
        Assert.Equal(settings, loaded)

        store.LoadSettings(loaded, file & ".missing")
        Assert.Equal(settings, loaded)
    End Sub
End Class
