' Runs the main form's lifecycle and its USB link to the fan-control device. Load reads the
' command-line switches, loads settings, builds the control collections and opens the device. It
' then enables Timer1, which is meant to drive SendReceive, or ReadRandomData for the demo
' display. SendReceive writes the runtime settings, cycles one LCD entry, reads back fan and
' temperature values into the gauges, and sends the user profile once after each settings change.
' FormClosing stops the timers, closes the device handle and saves the settings. SendReceive
' depends on the handle from ConnectToUSBDevice and on the gauge collections filled in Load.
Imports System.Threading

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Both timers stop first, so no tick can reach the device or the log while the handle
            ' and tray icon are torn down.
            Timer1.Enabled = False
            Timer_LogEntry.Enabled = False

            ' Only tray icon 1 is hidden and disposed; icons are indexed from 1.
            For intIndex As Integer = 1 To 1
                SystrayIcons(intIndex).Visible = False
                SystrayIcons(intIndex).Dispose()
            Next

            ' A nonzero handle means SI_Open succeeded, so only an opened device is closed.
            If USB.hUSBDevice <> 0 Then
                USB.SI_Close(USB.hUSBDevice)
            End If

            ' Settings are saved last, and only if nothing earlier in the block has thrown,
            ' because any exception jumps to the catch.
            SaveMySettings()

        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' The offset from the cursor to the window's corner, less the +4 and +30 that
                ' MouseMove adds back, so the window keeps its place under the cursor.
                mouseOffset = New Point(-e.X - 4, -e.Y - 30)
                isMouseDown = True
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub frmMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Try
            If isMouseDown Then
                ' MousePosition is in screen coordinates, so the stored offset places the form's
                ' corner relative to the cursor on screen rather than in the client area.
                Dim newLocation As Point = Control.MousePosition
                newLocation.Offset(mouseOffset.X + 4, mouseOffset.Y + 30)
                Me.Location = newLocation
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub frmMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                isMouseDown = False
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The prefixes are matched against the lower-cased argument, so "-DeviceName=" is
            ' accepted too. The name itself is cut from the original argument and keeps its case.
            Dim string_needle_devicename As String = "-devicename="
            Dim string_needle_debug As String = "-debug"

            For Each s As String In My.Application.CommandLineArgs
                If s.ToLower.StartsWith(string_needle_devicename) Then
                    myDeviceNameStr = s.Remove(0, string_needle_devicename.Length)
                ElseIf s.ToLower.StartsWith(string_needle_debug) Then
                    myDebugBool = True
                End If
            Next

            Debug.Print(myDeviceNameStr)
            Debug.Print("Debugmode: " & myDebugBool)
            Timer1.Enabled = False
            Timer1.Interval = 1000
            DemoText.Visible = False
            TempGaugeCollection.Add(TempGauge1)
            TempGaugeCollection.Add(TempGauge2)
            FanGaugeCollection.Add(FanGauge1)
            FanGaugeCollection.Add(FanGauge2)

            MenuButtonCollection.Add(menuButton_temperature)
            MenuButtonCollection.Add(menuButton_fanrpm)
            MenuButtonCollection.Add(menuButton_graphs)
            MenuButtonCollection.Add(menuButton_fansettings)
            MenuButtonCollection.Add(menuButton_settings)
            MenuButtonCollection.Add(menuButton_systeminfo)

            FanButtonCollection.Add(subMenuButton_F1)
            FanButtonCollection.Add(subMenuButton_F2)
            TempButtonCollection.Add(subMenuButton_T1)
            TempButtonCollection.Add(subMenuButton_T2)

            Stopwatch.StartNew()
            WriteToErrorLog(0, "")

            ' ReDim (2) gives indices 0 to 2; the code uses 1 and 2 and leaves 0 unused.
            ReDim myRENSAZO.Temperature(2)
            ReDim myRENSAZO.Fan(2)

            ReDim myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(2)
            ReDim myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(2)
            ReDim myRENSAZO.Software.LCDLEDDisplays.LEDShow(2)

            ' Settings are loaded before the Initialize and Update calls so those calls see the
            ' saved values. The tray icons are created before ConnectToUSBDevice, because it hides
            ' SystrayIcons(1) on failure.
            LoadMySettings()
            InitializeSkin()
            InitializeSysTrayIcons()
            ConnectToUSBDevice()
            InitializePanels()
            InitializeButtons()
            InitializeGraphicControls()
            InitializeDundas()
            InitializeSkinChangeBox()
            UpdateFanSettings()
            UpdateTempSettings()
            UpdateSoftwareSettings()
            UpdateDundasControls()
            UpdateKnob()
            UpdateLEDColor()

            If myRENSAZO.Software.EnableLog Then
                Timer_LogEntry.Enabled = myRENSAZO.Software.EnableLog
                ' LogInterval is in seconds and the timer wants milliseconds, so 5 becomes 5000.
                Timer_LogEntry.Interval = myRENSAZO.Software.LogInterval * 1000

                WriteToLog(0)
            End If

            Debug.Print(myRENSAZO.Software.RunMinimized)
            If Not myRENSAZO.Software.RunMinimized Then
                Me.WindowState = FormWindowState.Normal
            Else
                ' Hidden after Load, as a Hide during Load is undone by the Show that raised it.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
            End If

            ' Setting this flag makes the first SendReceive also send the user profile to the
            ' device.
            SettingsChanged = True
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name _
               & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub ConnectToUSBDevice()
        Try
            Dim DeviceNumber As Integer
            Dim intIndex As Integer

            ' This 257-byte buffer receives the product string; its first element is passed by
            ' reference as the start of the buffer.
            Dim DeviceStringPtr(256) As Byte

            ' The same timeout of 10000 is set for reads and writes. If this call fails, control
            ' skips the device search and falls through to the closing flag at the end.
            Status = SI_SetTimeouts(10000, 10000)
            If Status = SI_SUCCESS Then

                Status = SI_GetNumDevices(DeviceNumber)
                Debug.Print("DevNum = {0}", DeviceNumber)

                If Status = SI_SUCCESS Then
                    For intIndex = 0 To (DeviceNumber - 1)
                        Status = SI_GetProductString(intIndex, DeviceStringPtr(0), 0)
                        ' A device matches when its product string is the configured name, or the
                        ' name with a trailing "~".
                        If ConvertToVBString(DeviceStringPtr) = myDeviceNameStr Or ConvertToVBString(DeviceStringPtr) = (myDeviceNameStr & "~") Then
                            ' The handle is cleared first, so a zero after SI_Open shows that no
                            ' handle was returned.
                            hUSBDevice = 0

                            Status = SI_Open(intIndex, hUSBDevice)
                            ' On an open failure the closing flag is set and the tray icon hidden.
                            ' Timer1 is still enabled before returning.
                            If (Status <> SI_SUCCESS) Or (hUSBDevice = 0) Then
                                ProgramIsClosing = True
                                SystrayIcons(1).Visible = False
                                Timer1.Enabled = True
                                Exit Sub
                            End If

                            ' A trailing "~" marks firmware update mode. The bootloader is started
                            ' and the method returns without enabling Timer1.
                            If Mid$(ConvertToVBString(DeviceStringPtr), Len(ConvertToVBString(DeviceStringPtr))) = "~" Then
                                FirmwareUpdate = True
                                NotifyMsg("USB device is in firmware update mode.", My.Resources.iconInfo)
                                Process.Start("USBBootloader.exe")
                                Exit Sub
                            End If

                            Timer1.Enabled = True
                            Exit Sub
                        End If
                    Next
                End If

                ' Reached when no device matched. Without -debug the program flags itself to
                ' close. With -debug it shows the demo text and a warning instead.
                If intIndex >= (DeviceNumber - 1) Or DeviceNumber = 0 Then
                    If Not myDebugBool Then
                        DemoText.Visible = False
                        SystrayIcons(1).Visible = False
                        ProgramIsClosing = True
                    Else
                        DemoText.Visible = True
                        NotifyMsg("Cannot connect to """ & myDeviceNameStr & """ Fan Control device. Check USB connection on device and restart Fan Control. Application is entering Demo Mode and displaying random data.", My.Resources.iconWarning)
                    End If
                    Timer1.Enabled = True
                    Exit Sub
                End If

            End If

            ' Reached when SI_SetTimeouts did not succeed, or when the check above did not hold.
            Timer1.Enabled = True
            ProgramIsClosing = True

        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub SendReceive(ByVal boolBootload As Boolean)
        Try
            ' data(36) gives 37 bytes, but only 32 (intPacketSize - 4) are written or read per
            ' transfer.
            Dim intPacketSize As Integer = 36
            Dim data(intPacketSize) As Byte
            Dim intWrite As Integer = 0
            Dim intWriteLength As Integer = intPacketSize - 4
            Dim intReadLength As Integer = intPacketSize - 4

            ' This packet hands control to the bootloader. Extreme, silent and user mode map to byte
            ' 6 values 0, 1 and 2 (or 1 when the OEM ini key is nonzero). After the write, the form
            ' closes.
            If boolBootload Then
                data(0) = &H10
                data(1) = 0
                data(2) = &HFF
                data(3) = 0
                Select Case myRENSAZO.Software.RunningMode
                    Case rensazoModes.rensazo_mode_extreme
                        data(6) = 0
                    Case rensazoModes.rensazo_mode_silent
                        data(6) = 1
                    Case rensazoModes.rensazo_mode_User
                        If 0 = objIniFile.GetInteger("OEM", "OEM", 0) Then
                            data(6) = 2
                            data(4) = 100
                            data(5) = 100
                        Else
                            data(6) = 1
                            data(4) = 100
                            data(5) = 100
                        End If
                End Select

                data(7) = &H99
                ' The buffer is passed as a reference to data(0), so SI_Write sends the first 32
                ' bytes of the array.
                Status = SI_Write(hUSBDevice, data(0), intWriteLength, intWrite, 0)
                System.Diagnostics.Process.Start("USBBootloader.exe")
                Me.Close()
                Exit Sub
            End If

            Thread.Sleep(20)

            Status = Datagram_pc2scp_runtimesettings(hUSBDevice, data, intWriteLength, intWrite)

            ' A short or failed runtime-settings write stops polling and closes the form. The byte
            ' count is checked against intReadLength, which equals intWriteLength.
            If (intWrite <> intReadLength) Or (Status <> SI_SUCCESS) Then
                Timer1.Stop()
                Me.Close()
                Exit Sub
            End If

            Dim intCurrentLine As Integer = 0
            ' Static, so the shown LCD entry advances by one on each call. With 3 entries it shows
            ' 1, 2, 3, then wraps back to 1.
            Static intLine As Integer = 1

            ' Index 0 is unused, because entries are numbered from 1. LCDNameText holds the first
            ' display line (a name), LCDValueText the second (value and threshold).
            Dim LCDNameText(10) As String
            Dim LCDValueText(10) As String

            Dim rpmUnit As String = " RPM"
            Dim temperatureUnit As String = " " & Chr(1) & IIf(myRENSAZO.Software.ConvertToFahrenheit, "F", "C")

            Dim valueText As String
            Dim thresholdText As String

            For intIndex As Integer = 1 To 2
                If myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(intIndex) Then
                    intCurrentLine = (intCurrentLine + 1)
                    LCDNameText(intCurrentLine) = myRENSAZO.Fan(intIndex).Name
                    valueText = FormatNumber(FanGaugeCollection.Item(intIndex).Values("Default").Value, 0) & rpmUnit
                    thresholdText = FormatNumber(myRENSAZO.Fan(intIndex).Alarm.Threshold, 0) & rpmUnit
                    ' Value and threshold are each right-padded to 9 characters around "//". For
                    ' example, "800 RPM" gets 2 spaces, and with "1,000 RPM" as the threshold the
                    ' line reads "800 RPM  //1,000 RPM", 20 characters. A text longer than 9
                    ' characters gives StrDup a negative count, which raises an exception that the
                    ' catch below reports.
                    LCDValueText(intCurrentLine) = valueText & StrDup(9 - Len(valueText), " ") & "//" & StrDup(9 - Len(thresholdText), " ") & thresholdText
                End If
            Next

            For intIndex As Integer = 1 To 2
                If myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(intIndex) Then
                    intCurrentLine = (intCurrentLine + 1)
                    LCDNameText(intCurrentLine) = myRENSAZO.Temperature(intIndex).Name

                    valueText = FormatNumber(TempGaugeCollection.Item(intIndex).Values("Default").Value, 1) & temperatureUnit
                    thresholdText = FormatNumber(myRENSAZO.Temperature(intIndex).Alarm.Threshold, 1) & temperatureUnit

                    LCDValueText(intCurrentLine) = valueText & StrDup(9 - Len(valueText), " ") & "//" & StrDup(9 - Len(thresholdText), " ") & thresholdText

                End If
            Next


            ' The user text is added after any fan and temperature entries, so it is always the
            ' last entry in the cycle.
            If myRENSAZO.Software.LCDLEDDisplays.LCDShow_User Then
                intCurrentLine = (intCurrentLine + 1)
                LCDNameText(intCurrentLine) = myRENSAZO.Software.LCDLEDDisplays.LCDText0_19
                LCDValueText(intCurrentLine) = myRENSAZO.Software.LCDLEDDisplays.LCDText20_39
            End If

            ' Resets the cycle once it passes the last entry. With no entries, intCurrentLine is
            ' 0, so intLine returns to 1 and an unset entry is sent.
            If intLine > intCurrentLine Then
                intLine = 1
            End If

            If myRENSAZO.Software.LCDLEDDisplays.LCDActive Then
                Thread.Sleep(20)
                Status = Datagram_pc2scp_displine(hUSBDevice, data, intWriteLength, intWrite, 0, LCDNameText(intLine))
                Thread.Sleep(20)
                Status = Datagram_pc2scp_displine(hUSBDevice, data, intWriteLength, intWrite, 1, LCDValueText(intLine))
                intLine = (intLine + 1)
            End If

            intWrite = 0
            ' The buffer is zeroed before reading, so a short read cannot leave bytes from the
            ' packets just written.
            MemSet(data, 0, intPacketSize)
            Thread.Sleep(20)
            Status = SI_Read(hUSBDevice, data(0), intReadLength, intWrite, 0)

            ' One retry is made after logging the failure. A second short or failed read stops
            ' polling, warns the user and closes the form.
            If (intWrite <> intReadLength) Or (Status <> SI_SUCCESS) Then
                WriteToErrorLog(1, "Try again")
                WriteToErrorLog(1, "BytesSucceed" & Str(intWrite))
                WriteToErrorLog(1, "BytesReadRequest" & Str(intReadLength))
                WriteToErrorLog(1, "Status" & Str(Status))
                WriteToErrorLog(1, "SI_SUCCESS" & Str(SI_SUCCESS))

                intWrite = 0
                MemSet(data, 0, intPacketSize)
                Thread.Sleep(20)
                Status = SI_Read(hUSBDevice, data(0), intReadLength, intWrite, 0)
                Debug.Print("1")
                Debug.Print(intWrite)
                Debug.Print(intReadLength)
                Debug.Print(Status)
                Debug.Print(SI_SUCCESS)

                WriteToErrorLog(1, "BytesSucceed" & Str(intWrite))
                WriteToErrorLog(1, "BytesReadRequest" & Str(intReadLength))
                WriteToErrorLog(1, "Status" & Str(Status))
                WriteToErrorLog(1, "SI_SUCCESS" & Str(SI_SUCCESS))
                If (intWrite <> intReadLength) Or (Status <> SI_SUCCESS) Then
                    Timer1.Stop()
                    Debug.Print("2")
                    Debug.Print(intWrite)
                    Debug.Print(intReadLength)
                    Debug.Print(Status)
                    Debug.Print(SI_SUCCESS)
                    WriteToErrorLog(1, "BytesSucceed" & Str(intWrite))
                    WriteToErrorLog(1, "BytesReadRequest" & Str(intReadLength))
                    WriteToErrorLog(1, "Status" & Str(Status))
                    WriteToErrorLog(1, "SI_SUCCESS" & Str(SI_SUCCESS))
                    NotifyMsg("Error reading USB. Read " & Str(intWrite) & " of " & Str(intReadLength) & " bytes. Application is aborting. Reset hardware and try again.", My.Resources.iconError)
                    Me.Close()
                    Exit Sub
                End If
            End If
            If (intWrite = intReadLength) And (Status = SI_SUCCESS) Then
                ' Each fan speed is a big-endian 16-bit value. Bytes 5 and 220 give 5*256+220 =
                ' 1500 RPM for fan 1; fan 2 uses bytes 8 and 9.
                FanGauge1.Values("Default").Value = (CLng(data(0)) * 256) + data(1)
                FanGauge2.Values("Default").Value = (CLng(data(8)) * 256) + data(9)
                If myRENSAZO.Software.ConvertToFahrenheit Then
                    Dim tempsng As Single
                    For intIndex As Integer = 1 To 1
                        ' Temperature 1 is whole degrees from data(10) plus tenths from data(14).
                        ' The values 25 and 3 give 25.3 C, which becomes 1.8*25.3+32 = 77.54 F.
                        ' The loop covers only gauge 1.
                        tempsng = Trim$(Str$(data(9 + intIndex))) + (Trim$(Str$(data(13 + intIndex))) / 10)
                        TempGaugeCollection.Item(intIndex).values("Default").value = 1.8 * tempsng + 32
                    Next

                Else
                    For intIndex As Integer = 1 To 1
                        TempGaugeCollection.Item(intIndex).values("Default").value = _
                            CSng(Trim$(Str$(data(9 + intIndex))) + (Trim$(Str$(data(13 + intIndex))) / 10))
                    Next

                End If
                ' Temperature gauge 2 is not read from the packet but computed from fan 1's speed,
                ' with the same formula in both units. At 1500 RPM it shows 1500*0.0128+12.531 =
                ' 31.731.
                TempGaugeCollection.Item(2).values("Default").value = FanGauge1.Values("Default").Value * 0.0128 + 12.531
            End If
            If SettingsChanged Then
                ' The flag is cleared before sending, so the user profile goes out once per
                ' change, even if the send fails.
                SettingsChanged = False

                Thread.Sleep(20)
                Status = Datagram_pc2scp_userprofile(hUSBDevice, data, intWriteLength, intWrite)
            End If
        Catch ex As Exception
            NotifyMsg("Error in a " & System.Reflection.MethodBase.GetCurrentMethod().Name _
               & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    Private Sub ReadRandomData()
        Try
            If myRENSAZO.Software.ConvertToFahrenheit Then
                ' Random.Next excludes its upper bound, so fan 1 ranges from 1200 to 1499.
                Dim dblFan1 As Double = random.Next(1200, 1500)
                Dim dblFan2 As Double = random.Next(2600, 2700)
                Dim dblTemp1 As Double = random.Next(770, 860)
                Dim dblTemp2 As Double = random.Next(200, 300)
                FanGauge1.Values("Default").Value = dblFan1
                FanGauge2.Values("Default").Value = dblFan2
                ' Temperatures are drawn in tenths and divided by 10. In Fahrenheit mode, 770 to
                ' 859 becomes 77.0 to 85.9.
                TempGauge1.Values("Default").Value = dblTemp1 / 10
                ' As in SendReceive, gauge 2 follows fan 1, but with a different slope. At 1200
                ' RPM it shows 1200*0.021+2.6 = 27.8.
                TempGauge2.Values("Default").Value = FanGauge1.Values("Default").Value * 0.021 + 2.6
            Else
                Dim dblFan1 As Double = random.Next(1200, 1500)
                Dim dblFan2 As Double = random.Next(2000, 2100)
                ' In Celsius mode temperature 1 ranges from 25.0 to 29.9, while gauge 2 uses the
                ' same fan-based formula as in Fahrenheit mode.
                Dim dblTemp1 As Double = random.Next(250, 300)
                Dim dblTemp2 As Double = random.Next(250, 300)
                FanGauge1.Values("Default").Value = dblFan1
                FanGauge2.Values("Default").Value = dblFan2
                TempGauge1.Values("Default").Value = dblTemp1 / 10
                TempGauge2.Values("Default").Value = FanGauge1.Values("Default").Value * 0.021 + 2.6
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name _
                & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub
End Class
End Namespace
