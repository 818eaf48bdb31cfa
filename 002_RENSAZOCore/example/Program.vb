' Uses RENSAZOCore the way the RENSAZO program does: finds the cooler by VID/PID, sends the current
' fan profile and a runtime frame, reads the device's answer, then queues notifications, averages
' the fan speed and writes a log row.
Module Program
    ''' <summary>
    ''' Module-level so the DataReceived handler, GetFirmwareRevision, reaches the same connection
    ''' and its FWRevision.
    ''' </summary>
    Private Conn As New Connection
    ''' <summary>
    ''' Overwritten by each ReadUSB; the notification check and the log row below use the last
    ''' reply, the one to the OVERRIDE frame.
    ''' </summary>
    Private RxData As New Connection.RxDataStruct(0)

    Sub Main()
        Try
            Dim found As Integer = Conn.SearchUSB("2433", "b200", "")
            Console.WriteLine("Devices found: " & found)
            If found = 0 Then
                Console.WriteLine("No device with VID 2433 and PID b200.")
                Exit Sub
            End If

            Dim device As Connection.DevConStruct = Nothing
            ' Only a DeviceInfo result of SI_SUCCESS lets the example go on with the filled device
            ' structure.
            If Conn.DeviceInfo(Conn.CorrectDevNum(0), device) <> Connection.SI_SUCCESS Then
                Console.WriteLine("Could not read the device's strings.")
                Exit Sub
            End If
            Console.WriteLine("Device " & device.DeviceNumber & ": " & device.DeviceName & " (VID " & device.DeviceVID & ", PID " & device.DevicePID & ")")

            Dim opened As Boolean = False
            Conn.Connect2USB(device, opened)
            If Not opened Then
                Console.WriteLine("Could not open the device.")
                Exit Sub
            End If
            ' Attached only after the device opened; the handler copies the revision into
            ' PrintString, which the runtime line below prints.
            AddHandler Conn.DataReceived, AddressOf GetFirmwareRevision

            ' The current profile of the profile manager goes out as a PROFILE frame.
            Dim profiles As New NewProfileMgmt
            Dim profile As New Connection.TxDataStruct(0)
            ' Control points fill the set-point slots in list order, slot 0 first, one slot per
            ' point.
            Dim pointNumber As Byte = 0
            profile.Cmd = Connection.TXCMD.PROFILE
            Console.Write("Profile " & profiles.CurrentProfile & ":")
            For Each point As ControlPoint In profiles.Profile.ControlPoints
                profile.SetPointsTemperature(pointNumber) = point.Temperature
                profile.SetPointsFanSpeed(pointNumber) = point.FanSpeed
                Console.Write(" " & point.Temperature & "C=" & point.FanSpeed & "%")
                pointNumber += 1
            Next
            Console.WriteLine()
            Conn.WriteUSB(device, profile)

            Dim runtime As New Connection.TxDataStruct(0)
            runtime.Cmd = Connection.TXCMD.RUNTIME
            ' The PROFILE frame is not followed by a read; RUNTIME and OVERRIDE are each followed
            ' by RXDataWait then ReadUSB, the order Readings uses every tick.
            Conn.WriteUSB(device, runtime)
            Conn.RXDataWait(device)
            Conn.ReadUSB(device, RxData)
            Console.WriteLine("Runtime reply: fan " & RxData.FanRPM & " RPM, pump " & RxData.PumpRPM & " RPM, water " & RxData.WaterTemp & " C, firmware " & Conn.FWRevision.PrintString)

            Dim fanAverage As New DataBuffer(1)
            fanAverage.AddValue(RxData.FanRPM)

            ' Fan test: OVERRIDE sets the fan speed directly.
            Dim fanTest As New Connection.TxDataStruct(0)
            fanTest.Cmd = Connection.TXCMD.OVERRIDE
            fanTest.FanSpeed = 60
            Conn.WriteUSB(device, fanTest)
            Conn.RXDataWait(device)
            Conn.ReadUSB(device, RxData)
            Console.WriteLine("Override reply (60%): fan " & RxData.FanRPM & " RPM")
            fanAverage.AddValue(RxData.FanRPM)
            Console.WriteLine("Average fan speed: " & fanAverage.GetAverage() & " RPM")

            Conn.DisconnectUSB(device)
            Console.WriteLine("Disconnected: " & Not device.Connected)

            ' Two ticks of the program's notification check with a liquid limit of 28 C: a reading
            ' keeps one notification in the queue, other messages are all kept.
            Dim settings As New AppSetup
            Dim notify As New NotifyMgmt
            settings.LiquidNotifyTemp = 28
            For tick As Integer = 1 To 2
                ' Warns only above LiquidNotifyTemp plus LiquidNotifyTol: with the limit of 28 and
                ' a reading of 30, any tolerance below 2 warns on both ticks.
                If RxData.WaterTemp > settings.LiquidNotifyTemp + settings.LiquidNotifyTol Then
                    notify.AddNotification(New NotifyObj("Water temperature is above threshold.", MessageType.WarningMessage, NotifyID.LiquidTemp))
                End If
                notify.AddNotification(New NotifyObj("Tick " & tick & ".", MessageType.Message, NotifyID.Other))
            Next
            Console.WriteLine("Notifications queued: " & notify.NotifyQueue.Count)
            Dim message As NotifyObj = notify.GetNotification()
            ' The loop ends only when GetNotification returns Nothing, so it drains the whole
            ' queue.
            While message IsNot Nothing
                Console.WriteLine("  " & message.ID.ToString() & ": " & message.Message)
                message = notify.GetNotification()
            End While

            ' The log goes into a CoreExample folder under the temp path; GetPath gives the file
            ' written, which is read back whole.
            Dim logFolder As String = Path.Combine(Path.GetTempPath(), "CoreExample")
            Dim log As New Log(logFolder, "LOG")
            log.WriteLog(RxData, 0)
            Console.WriteLine("Log " & log.GetPath & ":")
            Console.WriteLine(File.ReadAllText(log.GetPath))
        Catch ex As Exception
            ' Any exception from the USB calls, the queue or the log file ends the example with
            ' its message.
            Console.WriteLine("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub GetFirmwareRevision()
        If Conn.FWRevision.GetString <> "0.0.0.0" Then
            Conn.FWRevision.PrintString = Conn.FWRevision.GetString
            ' Removed once the revision is copied, so PrintString is set a single time.
            RemoveHandler Conn.DataReceived, AddressOf GetFirmwareRevision
        End If
    End Sub
End Module
