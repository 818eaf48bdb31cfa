' Runs Connection against the SiUSBXp stand-in, which reads its SIUSBXP_* settings at each call
' and records every frame written in the SIUSBXP_RECORD file.
Public Class ConnectionTests
    ''' <summary>
    ''' xUnit makes a new instance per test, so Received counts only the events of the current test.
    ''' </summary>
    Private ReadOnly Conn As New Connection
    ''' <summary>
    ''' Deleted in the constructor, so each test compares against only the frames it wrote itself.
    ''' </summary>
    Private ReadOnly RecordFile As String = Path.Combine(Path.GetTempPath(), "rensazocore-tests-frames.txt")
    Private Received As Integer

    Public Sub New()
        ' One device named COOLER with VID 2433 and PID b200, written as name:vid:pid.
        Environment.SetEnvironmentVariable("SIUSBXP_DEVICES", "COOLER:2433:b200")
        Environment.SetEnvironmentVariable("SIUSBXP_LIQUID_TEMP", "31.5")
        Environment.SetEnvironmentVariable("SIUSBXP_RECORD", RecordFile)
        ' Environment variables are shared by the whole process, so these are cleared in case an
        ' earlier test left them set.
        For Each name As String In {"SIUSBXP_FIRMWARE", "SIUSBXP_FAIL_READ", "SIUSBXP_FAIL_WRITE"}
            Environment.SetEnvironmentVariable(name, Nothing)
        Next
        File.Delete(RecordFile)
        AddHandler Conn.DataReceived, Sub() Received += 1
    End Sub

    Private Function Open() As Connection.DevConStruct
        Dim device As Connection.DevConStruct = Nothing
        Dim opened As Boolean = False
        ' Open needs exactly one match, takes its device index from CorrectDevNum(0), and needs
        ' DeviceInfo to return 0 before connecting.
        Assert.Equal(1, Conn.SearchUSB("2433", "b200", ""))
        Assert.Equal(0, Conn.DeviceInfo(Conn.CorrectDevNum(0), device))
        Conn.Connect2USB(device, opened)
        Assert.True(opened)
        Return device
    End Function

    Private Sub Send(ByRef device As Connection.DevConStruct, ByVal cmd As Byte, Optional ByVal fanSpeed As Byte = 30)
        Dim tx As New Connection.TxDataStruct(0)
        tx.Cmd = cmd
        tx.FanSpeed = fanSpeed
        Conn.WriteUSB(device, tx)
    End Sub

    <Fact>
    Public Sub SendsTheCurrentProfileAndReadsFanPumpTemperatureAndFirmwareFromARuntimeReply()
        Environment.SetEnvironmentVariable("SIUSBXP_FIRMWARE", "2.3.4.5")
        Dim device = Open()
        Dim profile As New Connection.TxDataStruct(0)
        Dim rx As New Connection.RxDataStruct(0)
        Dim i As Integer = 0
        profile.Cmd = Connection.TXCMD.PROFILE
        For Each point As ControlPoint In New NewProfileMgmt().Profile.ControlPoints
            profile.SetPointsTemperature(i) = point.Temperature
            profile.SetPointsFanSpeed(i) = point.FanSpeed
            i += 1
        Next
        Conn.WriteUSB(device, profile)
        Send(device, Connection.TXCMD.RUNTIME)
        Conn.RXDataWait(device)
        Conn.ReadUSB(device, rx)
        Conn.DisconnectUSB(device)

        ' The Custom curve runs from 25% at 20 C to 35% at 32 C: 34% at 31.5 C, 25 RPM per percent.
        Assert.Equal(1, Received)
        ' 25 + (31.5 − 20) / (32 − 20) × 10 ≈ 34.58, kept as 34, which gives 34 × 25 = 850 RPM.
        Assert.Equal({850, 3000}, {CInt(rx.FanRPM), CInt(rx.PumpRPM)})
        Assert.Equal(31.5F, rx.WaterTemp)
        Assert.Equal("2.3.4.5", Conn.FWRevision.GetString)
        Assert.False(device.Connected)
    End Sub

    <Fact>
    Public Sub WritesRuntimeProfileAndOverrideFramesAndAnEmptyOneForAnUnknownCommand()
        Dim device = Open()
        ' The five writes are recorded in order: command 99 records an empty line, the overrides
        ' record fan speed 70 as 46 and 80 as 50 in hex, and the write made with
        ' SIUSBXP_FAIL_WRITE set is still recorded.
        Dim tx As New Connection.TxDataStruct(3)
        Conn.WriteUSB(device, tx)
        tx.Cmd = Connection.TXCMD.PROFILE
        Conn.WriteUSB(device, tx)
        Send(device, Connection.TXCMD.OVERRIDE, 70)
        Send(device, 99)
        Environment.SetEnvironmentVariable("SIUSBXP_FAIL_WRITE", "2")
        Send(device, Connection.TXCMD.OVERRIDE, 80)
        Conn.DisconnectUSB(device)

        Assert.Equal({"10 ff 80 ff 00 ff 00 ff 00 00 32 0a 0a 01 00 00 00 00 00",
                      "11 03 14 18 1c 00 00 00 1e 1e 32 00 00 00",
                      "12 46", "", "12 50"}, File.ReadAllLines(RecordFile))
    End Sub

    <Fact>
    Public Sub AnOverrideReplySetsOnlyTheFanAndNoReplyOrAShortOrFailedReadRaisesNothing()
        Dim device = Open()
        Dim rx As New Connection.RxDataStruct(0)
        ' PumpRPM is preset to 1 so the override reply can be seen leaving it alone; 60% gives 60
        ' × 25 = 1500 RPM.
        rx.PumpRPM = 1
        Send(device, Connection.TXCMD.OVERRIDE, 60)
        Conn.ReadUSB(device, rx)
        Assert.Equal({1500, 1, 1}, {CInt(rx.FanRPM), CInt(rx.PumpRPM), Received})

        Send(device, Connection.TXCMD.PROFILE)
        ' No reply follows a profile frame, so RXDataWait gives up after at least 400 ms and the
        ' read after it changes nothing.
        Dim watch = Stopwatch.StartNew()
        Conn.RXDataWait(device)
        Assert.InRange(watch.ElapsedMilliseconds, 400, 5000)
        Conn.ReadUSB(device, rx)
        ' Both SIUSBXP_FAIL_READ settings leave the values and the event count as the override
        ' reply left them.
        For Each failure As String In {"1", "2"}
            Environment.SetEnvironmentVariable("SIUSBXP_FAIL_READ", failure)
            Send(device, Connection.TXCMD.RUNTIME)
            Conn.ReadUSB(device, rx)
        Next
        Conn.DisconnectUSB(device)
        Assert.Equal({1500, 1, 1}, {CInt(rx.FanRPM), CInt(rx.PumpRPM), Received})
    End Sub

    <Fact>
    Public Sub SearchMatchesVidPidAndNameAndLooksAtElevenDevicesAtMost()
        Dim device As Connection.DevConStruct = Nothing
        ' A and D carry no ids and match 2433/b200 at indexes 0 and 3, while B differs in PID and
        ' C in VID; by name alone C is index 2, and name plus ids finds nothing.
        Environment.SetEnvironmentVariable("SIUSBXP_DEVICES", "A;B:2433:b201;C:1234:b200;D")
        Assert.Equal(2, Conn.SearchUSB("2433", "b200", ""))
        Assert.Equal({0, 3}, Conn.CorrectDevNum.Take(2))
        Assert.Equal(1, Conn.SearchUSB("", "", "C"))
        Assert.Equal(2, Conn.CorrectDevNum(0))
        Assert.Equal(0, Conn.SearchUSB("2433", "b200", "C"))
        ' DeviceInfo on an index past the list gives SI_DEVICE_NOT_FOUND.
        Assert.Equal(CInt(Connection.SI_DEVICE_NOT_FOUND), Conn.DeviceInfo(7, device))

        ' Twelve entries give 11, so at most eleven are looked at; no list at all gives 0.
        Environment.SetEnvironmentVariable("SIUSBXP_DEVICES", String.Join(";", Enumerable.Repeat("X", 12)))
        Assert.Equal(11, Conn.SearchUSB("2433", "b200", ""))
        Environment.SetEnvironmentVariable("SIUSBXP_DEVICES", Nothing)
        Assert.Equal(0, Conn.SearchUSB("2433", "b200", ""))
    End Sub

    <Fact>
    Public Sub ConnectOpensOnlyAClosedPresentDeviceAndDisconnectOnlyAnOpenOne()
        Dim device = Open()
        ' opened starts True so a False after the call shows Connect2USB refused the already open
        ' device; a second disconnect leaves it closed.
        Dim opened As Boolean = True
        Conn.Connect2USB(device, opened)
        Assert.False(opened)
        Conn.DisconnectUSB(device)
        Conn.DisconnectUSB(device)
        Assert.False(device.Connected)

        ' Index 5 names no listed device, so nothing opens.
        Dim missing As New Connection.DevConStruct(5)
        Conn.Connect2USB(missing, opened)
        Assert.False(opened Or missing.Connected)
    End Sub
End Class
