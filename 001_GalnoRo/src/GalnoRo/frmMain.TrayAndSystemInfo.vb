' Keeps the main window's settings, tray icon and info panel in step with the shared myRENSAZO
' model. Text box edits are written straight into the selected temperature, fan or software
' settings. A tray icon shows a current temperature reading drawn as a 16x16 bitmap, and its
' context menu changes running mode and skin. InitializeSysTrayIcons wires the menu handlers,
' builds the menu and then marks the current choices. After a menu click, ClearMenuSelection and
' UpdateSysTrayMenu redraw the check marks from the model. Most methods catch their own exceptions
' and report them through NotifyMsg, which logs them and shows a popup.
Imports System.Runtime.InteropServices

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " GUI - Generic Routines/Functions... "

    ' *********************************************************************************************************************
    ' *** Collection of generic methods
    ' *********************************************************************************************************************

    Private Sub Settings_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles myTextBox_LCDUser.TextChanged, _
                  TextBox_FanName.TextChanged, _
                  TextBox_TempName.TextChanged, _
                  myTextBox_LCDUser2.TextChanged, _
                  myNumericUpDownTextBox_LCDBacklight.TextChanged, _
                  myNumericUpDownTextBox_LCDContrast.TextChanged, _
                  myNumericUpDownTextBox_I.TextChanged, _
                  myNumericUpDownTextBox_P.TextChanged, _
                  myNumericUpDownTextBox_D.TextChanged

        ' The control is chosen by its Name, read late-bound from the sender. The value goes into
        ' the temperature or fan entry picked by Software.TemperatureIndex or Software.FanIndex,
        ' so those indexes must already point at valid entries. Numeric boxes go through Val,
        ' which reads only the leading number and never throws on bad text: Val("12abc") gives 12,
        ' and Val("") gives 0. A half-typed entry is therefore stored at once as a partial number.
        Try
            ' A sender whose Name matches none of the cases, or the empty Case Nothing branch,
            ' changes nothing.
            Select Case sender.name
                Case Nothing
                Case TextBox_TempName.Name ' change of the temperature name!
                    ' A new name is followed by a display refresh so that gauges and labels show
                    ' it at once.
                    myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Name = TextBox_TempName.Text
                    UpdateDundasControls()
                Case myNumericUpDownTextBox_TempAlarmThreshold.Name ' TEMP ALARM THRESHOLD...
                    myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Threshold = Val(myNumericUpDownTextBox_TempAlarmThreshold.Text)
                Case myNumericUpDownTextBox_TempDelay.Name ' TEMP DELAY...
                    myRENSAZO.Temperature(myRENSAZO.Software.TemperatureIndex).Alarm.Delay = Val(myNumericUpDownTextBox_TempDelay.Text)
                Case TextBox_FanName.Name ' change of the fan name!
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Name = TextBox_FanName.Text
                    UpdateDundasControls()
                Case myNumericUpDownTextBox_FanAlarmThreshold.Name ' FAN ALARM THRESHOLD...
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Threshold = Val(myNumericUpDownTextBox_FanAlarmThreshold.Text)
                Case myNumericUpDownTextBox_FanAlarmHysteresis.Name ' FAN DELAY...
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Alarm.Delay = Val(myNumericUpDownTextBox_FanAlarmHysteresis.Text)
                Case myNumericUpDownTextBox_Setpoint.Name
                    ' Setpoint and the PID gains are stored as Single through CSng, so Val's
                    ' Double result loses precision here.
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.Setpoint = CSng(Val(myNumericUpDownTextBox_Setpoint.Text))
                    ' Only the setpoint and sensor input edits set SettingsChanged. Gain, alarm,
                    ' log and display edits update the model without raising it.
                    SettingsChanged = True
                Case myNumericUpDownTextBox_SensorInput.Name
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.SensorInput = Val(myNumericUpDownTextBox_SensorInput.Text)
                    SettingsChanged = True
                Case myNumericUpDownTextBox_P.Name
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.P = CSng(Val(myNumericUpDownTextBox_P.Text))
                Case myNumericUpDownTextBox_I.Name
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.I = CSng(Val(myNumericUpDownTextBox_I.Text))
                Case myNumericUpDownTextBox_D.Name
                    myRENSAZO.Fan(myRENSAZO.Software.FanIndex).Regulation.D = CSng(Val(myNumericUpDownTextBox_D.Text))
                Case myNumericUpDownTextBox_LogInterval.Name
                    ' Stored unchanged, Timer_LogEntry_Tick reads this value as seconds on every
                    ' tick.
                    myRENSAZO.Software.LogInterval = Val(myNumericUpDownTextBox_LogInterval.Text)
                Case myNumericUpDownTextBox_Statistics.Name
                    myRENSAZO.Software.Statistics = Val(myNumericUpDownTextBox_Statistics.Text)
                Case myNumericUpDownTextBox_LCDBacklight.Name
                    myRENSAZO.Software.LCDLEDDisplays.LCDBacklight = Val(myNumericUpDownTextBox_LCDBacklight.Text)
                Case myNumericUpDownTextBox_LCDContrast.Name
                    myRENSAZO.Software.LCDLEDDisplays.LCDContrast = Val(myNumericUpDownTextBox_LCDContrast.Text)
                Case myTextBox_LCDUser.Name ' 1. LINE
                    ' The two text boxes feed two separate model fields, one per display line.
                    myRENSAZO.Software.LCDLEDDisplays.LCDText0_19 = myTextBox_LCDUser.Text
                Case myTextBox_LCDUser2.Name ' 2. LINE
                    myRENSAZO.Software.LCDLEDDisplays.LCDText20_39 = myTextBox_LCDUser2.Text
            End Select
        Catch ex As Exception
            ' GetCurrentMethod names this handler in the message, so the log shows where the
            ' failure happened.
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Writes txt to the error log first, so the message is kept even if showing the popup fails.
    ''' Then it fills the shared notification form with the icon, text and frame background and
    ''' shows it. myNOTIFYSHOW is set to 1000 before Show on every call.
    ''' </summary>
    Public Sub NotifyMsg(ByVal txt As String, ByVal img As Image)
        Try
            WriteToErrorLog(1, txt)
            frmNotification.NotifyMsgIcon.Image = img
            frmNotification.lblNotifyMessage.Text = txt
            frmNotification.BackgroundImage = myGraphics.FrameNotify
            frmNotification.myNOTIFYSHOW = 1000
            frmNotification.Show()
        Catch ex As Exception
            ' Reporting this failure through NotifyMsg would fail the same way again, without end.
            Debug.Print("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message)
        End Try
    End Sub


    ' TIMER FOR LOG ENTRY ***
    ' *********************************************************************************************************************
    Private Sub Timer_LogEntry_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_LogEntry.Tick
        ' The interval is reset on every tick, so a change to LogInterval applies from the next
        ' tick on. LogInterval is in seconds: 5 gives 5000 ms, and 0 or any value below 1 falls
        ' back to 1000 ms.
        Try
            Timer_LogEntry.Interval = IIf(myRENSAZO.Software.LogInterval < 1, 1000, myRENSAZO.Software.LogInterval * 1000)
            ' The log entry is written after the interval is set, so a failure in WriteToLog does
            ' not keep the old interval.
            WriteToLog(1)
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

#End Region

#Region " Context Menu... "

    ' *********************************************************************************************************************
    ' *** SysTray Icons and Right-Click Menu... 
    ' *********************************************************************************************************************
    Private Shared Sub OpenHelp()
        System.Diagnostics.Process.Start("http://www.vendor.example/products-model.aspx?id=C_00001876")
    End Sub
    ''' <summary>
    ''' Index 0 unchecks the three mode items and index 1 unchecks the two skin items. Any other
    ''' index does nothing. UpdateSysTrayMenu only ever sets Checked to True, so this clearing must
    ''' come first or several items would stay checked.
    ''' </summary>
    Private Sub ClearMenuSelection(ByVal index As Integer)
        Try
            ' clear mode menu
            If index = 0 Then
                itemPerformance.Checked = False
                itemSilent.Checked = False
                itemUser.Checked = False
                ' clear skin menu
            ElseIf index = 1 Then
                itemNight.Checked = False
                itemOcean.Checked = False
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub
    ''' <summary>
    ''' Shared, so it reaches the window through the frmMain default instance and not through an
    ''' object reference. The action is picked by substrings of the sender's string form, which for
    ''' a menu item includes its caption, so renaming a caption changes which branch runs. The
    ''' checks are separate Ifs, not ElseIf, so a caption containing two keywords would run both
    ''' branches.
    ''' </summary>
    Private Shared Sub SysTray_MenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.ToString.Contains("Extreme") = True Then
                ' The old mode check is cleared before the new mode is stored, so the resync below
                ' leaves exactly one mode item checked.
                frmMain.ClearMenuSelection(0)
                frmMain.myRENSAZO.Software.RunningMode = rensazoModes.rensazo_mode_extreme
            End If

            If sender.ToString.Contains("Silent") = True Then
                frmMain.ClearMenuSelection(0)
                frmMain.myRENSAZO.Software.RunningMode = rensazoModes.rensazo_mode_silent
            End If

            If sender.ToString.Contains("Custom") = True Then
                frmMain.ClearMenuSelection(0)
                frmMain.myRENSAZO.Software.RunningMode = rensazoModes.rensazo_mode_User
            End If

            ' Runs on every click, not just mode clicks. It re-marks the current mode and calls
            ' UpdateKnob.
            frmMain.UpdateSysTrayMenu(0)

            If sender.ToString.Contains("Blue") = True Then
                ' The restart only happens when the skin actually changes, so picking the active
                ' skin again does not restart the program.
                If frmMain.myRENSAZO.Software.SelectedSkin <> 2 Then
                    frmMain.ClearMenuSelection(1)
                    frmMain.myRENSAZO.Software.SelectedSkin = 2
                    ' The program restarts at once, so the skin resync below does not run on this
                    ' path.
                    Application.Restart()
                End If
            End If

            If sender.ToString.Contains("Black") = True Then
                If frmMain.myRENSAZO.Software.SelectedSkin <> 1 Then
                    frmMain.ClearMenuSelection(1)
                    frmMain.myRENSAZO.Software.SelectedSkin = 1
                    Application.Restart()
                End If
            End If
            frmMain.UpdateSysTrayMenu(1)

            If sender.ToString.Contains("System Info...") = True Then
            End If
            If sender.ToString.Contains("About...") = True Then
                frmAbout.Show()
            End If
            If sender.ToString.Contains("Help...") = True Then
                OpenHelp()
            End If
            If sender.ToString.Contains("Open Control Panel") = True Then
                frmMain.Show()
            End If
            If sender.ToString.Contains("Restore factory default") = True Then
                ' Defaults are loaded and saved before the restart, so the restarted process reads
                ' the factory values and not the old settings.
                frmMain.LoadFactoryDefaults()
                frmMain.SaveMySettings()
                Application.Restart()
            End If

            If sender.ToString.Contains("Updates SW/FW...") = True Then
                ' Every other panel is hidden first, so only the firmware update panel is left
                ' visible.
                frmMain.PanelTemperature.Hide()
                frmMain.PanelFanRPM.Hide()
                frmMain.PanelGraphs.Hide()
                frmMain.PanelFanSettings.Hide()
                frmMain.PanelSystemInfo.Hide()
                frmMain.PanelSettings.Hide()
                frmMain.PanelFWUpdate.Show()
            End If
            If sender.ToString.Contains("Exit") = True Then
                ' Application.Exit lets the message loop end in the normal way, without killing
                ' the process.
                Application.Exit()
            End If

        Catch ex As Exception
            frmMain.NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub
    ''' <summary>
    ''' Show alone would leave a minimised window minimised. Setting WindowState to Normal brings it
    ''' back onto the screen.
    ''' </summary>
    Private Shared Sub SysTray_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            frmMain.Show()
            frmMain.WindowState = FormWindowState.Normal
        Catch ex As Exception
            frmMain.NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub
    ''' <summary>
    ''' Must run before any UpdateSysTrayIcons or UpdateSysTrayMenu call, because it creates the
    ''' NotifyIcon at SystrayIcons(1) that those methods change. Only slot 1 of SystrayIcons is used
    ''' here.
    ''' </summary>
    Private Sub InitializeSysTrayIcons()
        Try
            ' create the second notify icon...
            SystrayIcons(1) = New System.Windows.Forms.NotifyIcon
            ' Visibility follows the Temperature(1) flag from the start. UpdateSysTrayIcons
            ' applies it again each time it runs.
            SystrayIcons(1).Visible = myRENSAZO.Temperature(1).VisibleInSystemTray
            ' add double click handler...
            AddHandler SystrayIcons(1).DoubleClick, AddressOf SysTray_DoubleClick

            ' Draws the first icon image before the menu is attached, so the icon never shows up
            ' blank.
            UpdateSysTrayIcons()

            ' add menu item handlers
            AddHandler itemPerformance.Click, AddressOf SysTray_MenuClick
            AddHandler itemSilent.Click, AddressOf SysTray_MenuClick
            AddHandler itemUser.Click, AddressOf SysTray_MenuClick
            AddHandler itemNight.Click, AddressOf SysTray_MenuClick
            AddHandler itemOcean.Click, AddressOf SysTray_MenuClick
            AddHandler itemSystemInfo.Click, AddressOf SysTray_MenuClick
            AddHandler itemAbout.Click, AddressOf SysTray_MenuClick
            AddHandler itemHelp.Click, AddressOf SysTray_MenuClick
            AddHandler itemOpen.Click, AddressOf SysTray_MenuClick
            AddHandler itemRestore.Click, AddressOf SysTray_MenuClick
            AddHandler itemUpdate.Click, AddressOf SysTray_MenuClick
            AddHandler itemExit.Click, AddressOf SysTray_MenuClick
            ' The menu is nested: mode and skin are submenus, and the separator items split it
            ' into groups. The order of these Add calls is the order shown on screen.
            myMenu.MenuItems.Add(itemMode)
            itemMode.MenuItems.Add(itemPerformance)
            itemMode.MenuItems.Add(itemSilent)
            itemMode.MenuItems.Add(itemUser)
            myMenu.MenuItems.Add(itemSkin)
            itemSkin.MenuItems.Add(itemNight)
            itemSkin.MenuItems.Add(itemOcean)
            myMenu.MenuItems.Add(itemLine)
            myMenu.MenuItems.Add(itemAbout)
            myMenu.MenuItems.Add(itemHelp)
            myMenu.MenuItems.Add(itemLine2)
            myMenu.MenuItems.Add(itemOpen)
            myMenu.MenuItems.Add(itemRestore)
            myMenu.MenuItems.Add(itemUpdate)
            myMenu.MenuItems.Add(itemLine3)
            myMenu.MenuItems.Add(itemExit)

            ' Right-clicking the icon opens this menu, and each click inside it goes to
            ' SysTray_MenuClick.
            SystrayIcons(1).ContextMenu = myMenu

            ' Marks the current mode and skin from the loaded settings. Nothing was checked
            ' before, so no clearing is needed.
            UpdateSysTrayMenu(0)
            UpdateSysTrayMenu(1)

        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub
    ''' <summary>
    ''' Draws the reading of the "Current" indicator of TempGaugeCollection(1) into a 16x16 bitmap
    ''' and turns it into the tray icon. The text and hover tooltip come from Temperature(1). When
    ''' that temperature is hidden, only the visibility is updated and nothing is drawn.
    ''' </summary>
    Private Sub UpdateSysTrayIcons()
        Try
            Dim myText As String = "xx"
            Dim myNumber As Double = 0
            ' Brush and pen colours come from the active colour scheme, so the icon follows the
            ' selected skin.
            Dim myBrush As New System.Drawing.SolidBrush(myGraphics.ColorScheme.SysTray.NotifyIconColor.Color)
            Dim myPen As New System.Drawing.Pen(myGraphics.ColorScheme.SysTray.NotifyIconFrame.Color)

            SystrayIcons(1).Visible = myRENSAZO.Temperature(1).VisibleInSystemTray

            If myRENSAZO.Temperature(1).VisibleInSystemTray = True Then
                SystrayIcons(1).Text = myRENSAZO.Temperature(1).Name
                ' TEMP 0 ************************************************
                Dim mybmp As New Bitmap(16, 16)
                Dim myGR As Graphics = Graphics.FromImage(mybmp)
                Dim myFont As Font

                ' The frame is drawn from 0 to 15 because a 16-pixel bitmap's last pixel is 15.
                ' Drawing to 16 would clip the right and bottom edges.
                myGR.DrawRectangle(myPen, 0, 0, 15, 15)
                ' GET VALUE...
                myNumber = TempGaugeCollection(1).NumericIndicators("Current").Value
                ' SERRCH A SUITABLE FONT SIZE... 
                If myNumber > 99 Then
                    myFont = New System.Drawing.Font("Verdana", 6, FontStyle.Regular)
                Else
                    myFont = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
                End If

                ' NaN or a negative reading shows the placeholder "xx" and no number.
                If (Double.IsNaN(myNumber) Or myNumber < 0) Then
                    myGR.DrawString(myText, myFont, myBrush, -1, 1)
                Else
                    ' Math.Round rounds halves to the even number, so 42.5 shows as 42 and 43.5 as
                    ' 44. The Double result is turned into text for DrawString.
                    myGR.DrawString(Math.Round(myNumber), myFont, myBrush, -1, 1)
                End If
                myFont.Dispose()

                ' GetHicon creates a native icon handle. Icon.FromHandle wraps it without copying,
                ' and DestroyIcon releases that handle.
                Dim myhIcon As IntPtr = mybmp.GetHicon
                Dim Systray0_Icon As Icon = Icon.FromHandle(myhIcon)
                SystrayIcons(1).Icon = Systray0_Icon
                DestroyIcon(Systray0_Icon.Handle)
                mybmp.Dispose()
                myGR.Dispose()
                Systray0_Icon.Dispose()
            End If
            myBrush.Dispose()
            myPen.Dispose()

        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
            ' NotifyMsg already writes to the error log, so this line adds the same message a
            ' second time.
            WriteToErrorLog(1, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Index 1 marks the skin item for SelectedSkin 1 or 2, and index 0 marks the item for the
    ''' running mode. Other skin or mode values leave every item unchecked. Only True is ever set,
    ''' so callers clear the group first with ClearMenuSelection.
    ''' </summary>
    Private Sub UpdateSysTrayMenu(ByVal index As Integer)
        Try
            ' SKIN MENU ...
            If index = 1 Then
                System.Diagnostics.Debug.Print(myRENSAZO.Software.SelectedSkin)
                Select Case myRENSAZO.Software.SelectedSkin
                    Case 1
                        itemNight.Checked = True
                    Case 2
                        itemOcean.Checked = True
                End Select
                ' MODE MENU ...
            ElseIf index = 0 Then
                Select Case myRENSAZO.Software.RunningMode
                    Case rensazoModes.rensazo_mode_extreme
                        itemPerformance.Checked = True
                    Case rensazoModes.rensazo_mode_silent
                        itemSilent.Checked = True
                    Case rensazoModes.rensazo_mode_User
                        itemUser.Checked = True
                End Select
                ' The mode path also refreshes the knob so the window matches the mode chosen from
                ' the tray.
                UpdateKnob()
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

#End Region

#Region " Error Log & SysInfo... "

    ''' <summary>
    ''' Each WMI info method clears InfoBoxmain first, so the box only ever shows the last category
    ''' asked for. Every instance the query returns gets a header block and then one line per
    ''' property. A property that is Nothing adds its label with an empty value. Only
    ''' ManagementException is caught here, so other exceptions go back to the caller.
    ''' </summary>
    Private Sub GetSystemInfo_BIOS()
        Try
            Dim objQuery As System.Management.ManagementObjectSearcher
            Dim objItem As System.Management.ManagementObject
            objQuery = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_BIOS")
            InfoBoxmain.Items.Clear()
            For Each objItem In objQuery.Get()

                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add(" Win32 BIOS Information... ")
                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add("")

                ' BIOSVersion is a string array, so each entry gets its own line. When it is
                ' Nothing, a single line with an empty value is added.
                If objItem("BIOSVersion") Is Nothing = False Then
                    Dim collection As String()
                    collection = objItem("BIOSVersion")
                    For Each str As String In collection
                        InfoBoxmain.Items.Add("BIOSVersion: " & str)
                    Next
                Else
                    InfoBoxmain.Items.Add("BIOSVersion: " & objItem("BIOSVersion"))
                End If

                InfoBoxmain.Items.Add("BuildNumber: " & objItem("BuildNumber"))
                InfoBoxmain.Items.Add("CurrentLanguage: " & objItem("CurrentLanguage"))
                InfoBoxmain.Items.Add("Description: " & objItem("Description"))
                InfoBoxmain.Items.Add("InstallableLanguages: " & objItem("InstallableLanguages"))
                ' ListOfLanguages is an array too and is split into one line per entry, in the
                ' same way as BIOSVersion.
                If objItem("ListOfLanguages") Is Nothing = False Then
                    Dim collection As String()
                    collection = objItem("ListOfLanguages")
                    For Each str As String In collection
                        InfoBoxmain.Items.Add("ListOfLanguages: " & str)
                    Next
                Else
                    InfoBoxmain.Items.Add("ListOfLanguages: " & objItem("ListOfLanguages"))
                End If
                InfoBoxmain.Items.Add("Manufacturer: " & objItem("Manufacturer"))
                InfoBoxmain.Items.Add("Name: " & objItem("Name"))
                InfoBoxmain.Items.Add("OtherTargetOS: " & objItem("OtherTargetOS"))
                InfoBoxmain.Items.Add("PrimaryBIOS: " & objItem("PrimaryBIOS"))
                InfoBoxmain.Items.Add("ReleaseDate: " & objItem("ReleaseDate"))
                InfoBoxmain.Items.Add("SerialNumber: " & objItem("SerialNumber"))
                InfoBoxmain.Items.Add("SMBIOSBIOSVersion: " & objItem("SMBIOSBIOSVersion"))
                InfoBoxmain.Items.Add("SMBIOSMajorVersion: " & objItem("SMBIOSMajorVersion"))
                InfoBoxmain.Items.Add("SMBIOSMinorVersion: " & objItem("SMBIOSMinorVersion"))
                InfoBoxmain.Items.Add("SMBIOSPresent: " & objItem("SMBIOSPresent"))
                InfoBoxmain.Items.Add("SoftwareElementID: " & objItem("SoftwareElementID"))
                InfoBoxmain.Items.Add("SoftwareElementState: " & objItem("SoftwareElementState"))
                InfoBoxmain.Items.Add("Status: " & objItem("Status"))
                InfoBoxmain.Items.Add("TargetOperatingSystem: " & objItem("TargetOperatingSystem"))
                InfoBoxmain.Items.Add("Version: " & objItem("Version"))
            Next

        Catch err As System.Management.ManagementException
            NotifyMsg("An error occurred while querying for WMI data in " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & "Error message: " & err.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Several processors produce several header blocks one after another in the same list.
    ''' </summary>
    Private Sub GetSystemInfo_CPU()
        Try
            Dim objQuery As System.Management.ManagementObjectSearcher
            Dim objItem As System.Management.ManagementObject
            objQuery = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_Processor")
            InfoBoxmain.Items.Clear()
            For Each objItem In objQuery.Get()

                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add(" Win32 Processor Information... ")
                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add("")

                InfoBoxmain.Items.Add("Name: " & objItem("Name"))
                InfoBoxmain.Items.Add("Manufacturer: " & objItem("Manufacturer"))
                InfoBoxmain.Items.Add("Description: " & objItem("Description"))
                InfoBoxmain.Items.Add("DeviceID: " & objItem("DeviceID"))
                InfoBoxmain.Items.Add("Architecture: " & objItem("Architecture"))
                InfoBoxmain.Items.Add("AddressWidth: " & objItem("AddressWidth"))
                InfoBoxmain.Items.Add("NumberOfCores: " & objItem("NumberOfCores"))
                InfoBoxmain.Items.Add("NumberOfLogicalProcessors: " & objItem("NumberOfLogicalProcessors"))
                InfoBoxmain.Items.Add("CurrentClockSpeed: " & objItem("CurrentClockSpeed"))
                InfoBoxmain.Items.Add("MaxClockSpeed: " & objItem("MaxClockSpeed"))
                InfoBoxmain.Items.Add("L2CacheSize: " & objItem("L2CacheSize"))
                InfoBoxmain.Items.Add("L3CacheSize: " & objItem("L3CacheSize"))
                InfoBoxmain.Items.Add("Status: " & objItem("Status"))
            Next

        Catch err As System.Management.ManagementException
            NotifyMsg("An error occurred while querying for WMI data in " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & "Error message: " & err.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the motherboard details in the same way as the BIOS query.
    ''' </summary>
    Private Sub GetSystemInfo_MB()
        Try
            Dim objQuery As System.Management.ManagementObjectSearcher
            Dim objItem As System.Management.ManagementObject
            objQuery = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_BaseBoard")
            InfoBoxmain.Items.Clear()
            For Each objItem In objQuery.Get()

                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add(" Win32 Motherboard Information... ")
                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add("")

                InfoBoxmain.Items.Add("Caption: " & objItem("Caption"))
                InfoBoxmain.Items.Add("Manufacturer: " & objItem("Manufacturer"))
                InfoBoxmain.Items.Add("Product: " & objItem("Product"))
                InfoBoxmain.Items.Add("Version: " & objItem("Version"))
                InfoBoxmain.Items.Add("SerialNumber: " & objItem("SerialNumber"))
                InfoBoxmain.Items.Add("HostingBoard: " & objItem("HostingBoard"))
                InfoBoxmain.Items.Add("Status: " & objItem("Status"))
            Next

        Catch err As System.Management.ManagementException
            NotifyMsg("An error occurred while querying for WMI data in " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & "Error message: " & err.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' LastBootUpTime is shown in WMI's raw date-time string form, with no conversion.
    ''' </summary>
    Private Sub GetSystemInfo_OS()
        Try
            Dim objQuery As System.Management.ManagementObjectSearcher
            Dim objItem As System.Management.ManagementObject
            objQuery = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_OperatingSystem")
            InfoBoxmain.Items.Clear()
            For Each objItem In objQuery.Get()

                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add(" Win32 Operating System Information... ")
                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add("")

                InfoBoxmain.Items.Add("Caption: " & objItem("Caption"))
                InfoBoxmain.Items.Add("Manufacturer: " & objItem("Manufacturer"))
                InfoBoxmain.Items.Add("Version: " & objItem("Version"))
                InfoBoxmain.Items.Add("BuildNumber: " & objItem("BuildNumber"))
                InfoBoxmain.Items.Add("OSArchitecture: " & objItem("OSArchitecture"))
                InfoBoxmain.Items.Add("CSName: " & objItem("CSName"))
                InfoBoxmain.Items.Add("SerialNumber: " & objItem("SerialNumber"))
                InfoBoxmain.Items.Add("LastBootUpTime: " & objItem("LastBootUpTime"))
                InfoBoxmain.Items.Add("NumberOfProcesses: " & objItem("NumberOfProcesses"))
                ' The memory figures are shown as WMI returns them, with no unit conversion.
                InfoBoxmain.Items.Add("TotalVisibleMemorySize: " & objItem("TotalVisibleMemorySize"))
                InfoBoxmain.Items.Add("FreePhysicalMemory: " & objItem("FreePhysicalMemory"))
                InfoBoxmain.Items.Add("Status: " & objItem("Status"))
            Next

        Catch err As System.Management.ManagementException
            NotifyMsg("An error occurred while querying for WMI data in " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & "Error message: " & err.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Each sound device gets its own header block.
    ''' </summary>
    Private Sub GetSystemInfo_SOUND()
        Try
            Dim objQuery As System.Management.ManagementObjectSearcher
            Dim objItem As System.Management.ManagementObject
            objQuery = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_SoundDevice")
            InfoBoxmain.Items.Clear()
            For Each objItem In objQuery.Get()

                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add(" Win32 Sound Device Information... ")
                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add("")

                InfoBoxmain.Items.Add("Name: " & objItem("Name"))
                InfoBoxmain.Items.Add("Manufacturer: " & objItem("Manufacturer"))
                InfoBoxmain.Items.Add("Description: " & objItem("Description"))
                InfoBoxmain.Items.Add("DeviceID: " & objItem("DeviceID"))
                InfoBoxmain.Items.Add("PNPDeviceID: " & objItem("PNPDeviceID"))
                InfoBoxmain.Items.Add("Status: " & objItem("Status"))
            Next

        Catch err As System.Management.ManagementException
            NotifyMsg("An error occurred while querying for WMI data in " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & "Error message: " & err.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Each video controller gets its own header block, and the resolution shows the mode currently
    ''' in use.
    ''' </summary>
    Private Sub GetSystemInfo_VGA()
        Try
            Dim objQuery As System.Management.ManagementObjectSearcher
            Dim objItem As System.Management.ManagementObject
            objQuery = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_VideoController")
            InfoBoxmain.Items.Clear()
            For Each objItem In objQuery.Get()

                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add(" Win32 Video Controller Information... ")
                InfoBoxmain.Items.Add("")
                InfoBoxmain.Items.Add("")

                InfoBoxmain.Items.Add("Name: " & objItem("Name"))
                InfoBoxmain.Items.Add("AdapterCompatibility: " & objItem("AdapterCompatibility"))
                InfoBoxmain.Items.Add("DeviceID: " & objItem("DeviceID"))
                InfoBoxmain.Items.Add("PNPDeviceID: " & objItem("PNPDeviceID"))
                InfoBoxmain.Items.Add("InstalledDisplayDrivers: " & objItem("InstalledDisplayDrivers"))
                InfoBoxmain.Items.Add("DriverVersion: " & objItem("DriverVersion"))
                InfoBoxmain.Items.Add("VideoModeDescription: " & objItem("VideoModeDescription"))
                InfoBoxmain.Items.Add("CurrentHorizontalResolution: " & objItem("CurrentHorizontalResolution"))
                InfoBoxmain.Items.Add("CurrentVerticalResolution: " & objItem("CurrentVerticalResolution"))
                InfoBoxmain.Items.Add("Status: " & objItem("Status"))
            Next

        Catch err As System.Management.ManagementException
            NotifyMsg("An error occurred while querying for WMI data in " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbCrLf & "Error message: " & err.Message, My.Resources.iconError)
        End Try
    End Sub

#End Region

#Region " GUI - Fan & Temperature Read-Outs & Settings Panels "

    ' *********************************************************************************************************************
    ' ****** PANEL FAN RPM...
    ' *********************************************************************************************************************

    ' *********************************************************************************************************************
    ' ****** PANEL TEMPERATURE...
    ' *********************************************************************************************************************

    ' *********************************************************************************************************************
    ' ****** PANEL GRAPHS (FAN/TEMP)...
    ' *********************************************************************************************************************

    ' *********************************************************************************************************************
    ' ****** PANEL SETTINGS...
    ' *********************************************************************************************************************

    ' *********************************************************************************************************************
    ' ****** PANEL TEMPERATURE SETTINGS...
    ' *********************************************************************************************************************

    ' *********************************************************************************************************************
    ' ****** PANEL FIRMWARE UPDATE...
    ' *********************************************************************************************************************

    ' *********************************************************************************************************************
    ' ****** PANEL FAN SETTINGS...
    ' *********************************************************************************************************************

#End Region


End Class
End Namespace
