' Builds and sends the three outgoing USB datagrams (ids &H10, &H11 and &H12) and handles clicks
' and mouse-leave events for the form's menu, system-info and mode controls. Each datagram
' function clears the caller's shared byte buffer with Datagram_FLUSH, fills the id byte and its
' fields from myRENSAZO's running mode and fan 1 regulation values, and writes the buffer through
' USB.SI_Write starting at data(0). If the write is short or its status is not SI_SUCCESS, the
' function stops Timer1 and notifies the user, then returns the SI_Write status.
' MenuButtons_MouseClick switches panels and records MenuButtonIndex, which Buttons_MouseLeave
' later reads to restore the highlighted menu image. The system-info buttons pause Timer1 while
' their data is gathered.
Option Explicit On

#Region "Import Libraries"
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Timers
#End Region

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ' Create IniFile object
    ' declare main object class
    ' declare skin graphics
    ' declare menu button group
    ' declare temp button group
    ' declare fan button group

#End Region

#Region "Functions SCP Datagrams"
    ''' <summary>
    ''' Zeroes the caller's buffer in place, so any byte a datagram does not set later goes out as
    ''' 0. An exception, such as a Nothing array, is reported through NotifyMsg and is not rethrown.
    ''' </summary>
    Private Sub Datagram_FLUSH(ByRef data() As Byte)
        'PURPOSE: This Datagram is used to clear the USB data array as a safeguard. 
        'This is done to avoid stray bytes throwing off our level cycle counters.
        Try
            ' The loop covers the full array length. On an empty array its body never runs.
            For xx As Integer = 0 To data.Length - 1
                data(xx) = 0
            Next
        Catch ex As Exception
            NotifyMsg("Error in " & _
                      System.Reflection.MethodBase.GetCurrentMethod().Name & _
                      ", " & ex.Message & _
                      " testnote in end of *Datagram_FLUSH", My.Resources.iconError)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Sends the runtime-settings datagram. Bytes 1..3 are zero, the mode goes in data(6), and
    ''' data(4) and data(5) are set only in User mode. If an exception occurs before the write, rt
    ''' keeps its default of 0, and that value is returned.
    ''' </summary>
    Private Function Datagram_pc2scp_runtimesettings(ByRef handle As UInt64, ByRef data() As Byte, ByRef BytesWriteRequest As Int32, ByRef BytesSucceed As Int32) As Int32
        '		*	datagram-id: 	$10
        '		*	datagram-length:indeterminate	some datastream have a fixed length, others don't...
        Dim rt As Integer
        Try
            Datagram_FLUSH(data)

            data(0) = &H10
            data(1) = 0 '// out: fan 0
            data(2) = 0 '// out: fan 1
            data(3) = 0 '// out: fan 2
            ' A RunningMode that matches none of these cases leaves data(4..6) at 0 from the
            ' flush, which is the same mode byte that extreme mode sends.
            Select Case myRENSAZO.Software.RunningMode
                Case rensazoModes.rensazo_mode_extreme
                    data(6) = 0
                Case rensazoModes.rensazo_mode_silent
                    data(6) = 1
                Case rensazoModes.rensazo_mode_User
                    ' GetInteger defaults to 0, so a missing OEM key is treated like OEM = 0 and
                    ' gives mode byte 2. Any nonzero OEM value sends 1 instead, the same as silent
                    ' mode.
                    If objIniFile.GetInteger("OEM", "OEM", 0) = 0 Then
                        data(6) = 2
                        ' Both branches write 100 to data(4) and data(5), so the LCDActive state
                        ' does not change the bytes that are sent.
                        If myRENSAZO.Software.LCDLEDDisplays.LCDActive Then
                            data(4) = 100 'stays on if graph screensaver is active
                            data(5) = 100
                        Else
                            data(4) = 100
                            data(5) = 100
                        End If
                    Else
                        data(6) = 1
                        data(4) = 100
                        data(5) = 100
                    End If
            End Select
            data(7) = 0 ' unused
            'write the USB data
            rt = USB.SI_Write(handle, data(0), BytesWriteRequest, BytesSucceed, 0)

            ' Or evaluates both tests, so either a partial write or a failing status takes this
            ' abort path. For example, writing 5 of 8 bytes with a success status still aborts.
            If BytesSucceed <> BytesWriteRequest Or rt <> SI_SUCCESS Then
                Me.Timer1.Stop()
                ' Logs the written count, the requested count, the driver status and the success
                ' constant with code 1 before the user sees the message.
                Me.WriteToErrorLog(1, "BytesSucceed" & Str(BytesSucceed))
                Me.WriteToErrorLog(1, "BytesWriteRequest" & Str(BytesWriteRequest))
                Me.WriteToErrorLog(1, "Status" & Str(USB.Status))
                Me.WriteToErrorLog(1, "SI_SUCCESS" & Str(SI_SUCCESS))
                Me.NotifyMsg("Error writing runtime settings to device. Wrote " & Str(BytesSucceed) & _
                             " of " & Str(BytesWriteRequest) & _
                             " bytes. Application is aborting. Reset hardware and try again.", My.Resources.iconError)
                ' Timer1 was stopped first, so the timer cannot fire again while the form closes
                ' after the failed write.
                Me.Close()
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & _
                      System.Reflection.MethodBase.GetCurrentMethod().Name & _
                      ", " & ex.Message, My.Resources.iconError)
        Finally

        End Try
        Return rt
    End Function

    ''' <summary>
    ''' Sends one display line: the line number goes in data(1) and exactly 20 character codes go in
    ''' data(2) through data(21).
    ''' </summary>
    Private Function Datagram_pc2scp_displine(ByRef handle As UInt64, ByRef data() As Byte, ByRef BytesWriteRequest As Int32, ByRef BytesSucceed As Int32, ByVal lineno As Byte, ByVal text As String) As Int32
        '*	datagram-id: 	$11
        '*	datagram-length: 	13 or 21 bytes (byte 1..11 or 1..19).
        'NOTE: value 2 = line #2, etc. And value 1 = line #1
        Dim rt As Integer
        Try
            Datagram_FLUSH(data)

            data(0) = &H11
            data(1) = lineno

            If Len(text) < 20 Then
                ' Pads short text with spaces so every position from 1 to 20 exists. For example,
                ' "CPU 45" (6 characters) gets 14 spaces, and a Nothing text (no line ticked) 20.
                text &= StrDup(20 - Len(text), " ")
            End If
            Dim i As Byte
            ' &H14 is 20, and character i goes to data(i + 1). Character 1 lands in data(2) and
            ' character 20 in data(21), so the buffer needs at least 22 bytes. Text longer than 20
            ' characters is cut off, because only positions 1..20 are read.
            For i = 1 To &H14
                ' An Asc result outside 0..255 cannot be stored in a Byte. That raises an
                ' exception, which goes to the Catch before anything is written.
                data(i + 1) = Asc((Mid(text, i, 1)))
            Next
            'write the USB data
            rt = USB.SI_Write(handle, data(0), BytesWriteRequest, BytesSucceed, 0)

            ' On a failed write this path stops Timer1 and notifies the user, but unlike the
            ' runtime-settings datagram it neither logs nor closes the form.
            If BytesSucceed <> BytesWriteRequest Or rt <> SI_SUCCESS Then
                Me.Timer1.Stop()
                Me.NotifyMsg("Error writing display characters to device. Wrote " & Str(BytesSucceed) & " of " & Str(BytesWriteRequest) & _
                             " bytes. Application is aborting. Reset hardware and try again. testnote in *Datagram_pc2scp_displine", My.Resources.iconError)
            End If
        Catch ex As Exception
            NotifyMsg("Error in Datagram_pc2scp_displine, " & _
                          ex.Message & _
                          " testnote in end of *Datagram_pc2scp_displine", My.Resources.iconError)
        Finally

        End Try
        Return rt
    End Function

    ''' <summary>
    ''' Sends the user-profile datagram, which holds fan 1's setpoint in Celsius, the mode byte, and
    ''' how far the sensor reading is above the setpoint.
    ''' </summary>
    Private Function Datagram_pc2scp_userprofile(ByRef handle As UInt64, ByRef data() As Byte, ByRef BytesWriteRequest As Int32, ByRef BytesSucceed As Int32) As Int32
        '*	datagram-id: 	$12
        '*	datagram-length: 	9 bytes (byte 1..9)
        Dim rt As Integer
        Try
            Datagram_FLUSH(data)

            data(0) = &H12
            ' A Fahrenheit setpoint is converted back to Celsius. For example, 104 °F gives (104 -
            ' 32) / 1.8 = 40. IIf evaluates both branches every time, and CByte throws for results
            ' outside 0..255, such as a setpoint below 32 °F.
            data(1) = CByte(IIf(myRENSAZO.Software.ConvertToFahrenheit, _
                     (myRENSAZO.Fan(1).Regulation.Setpoint - 32) / 1.8, _
                     myRENSAZO.Fan(1).Regulation.Setpoint)) ' save the active temperature setpoint for fan 1 (2nd fan)
            data(2) = &H2D
            data(3) = &H2D
            data(4) = &H2D
            ' The mapping matches the runtime-settings datagram, except the mode byte sits in
            ' data(5). An unmatched mode leaves 0 there.
            Select Case myRENSAZO.Software.RunningMode
                Case rensazoModes.rensazo_mode_extreme
                    data(5) = 0
                Case rensazoModes.rensazo_mode_silent
                    data(5) = 1
                Case rensazoModes.rensazo_mode_User
                    If objIniFile.GetInteger("OEM", "OEM", 0) = 0 Then
                        data(5) = 2
                    Else
                        data(5) = 1
                    End If
            End Select
            ' When the reading is at or below the setpoint the byte is 1. Otherwise it is the
            ' excess in Celsius degrees. For example, Fahrenheit 113 against 104 gives 113/1.8 -
            ' 104/1.8 = 5, and Celsius 47 against 40 gives 7.
            If myRENSAZO.Fan(1).Regulation.SensorInput <= myRENSAZO.Fan(1).Regulation.Setpoint Then
                data(6) = 1
            Else
                ' No offset of 32 is needed here, because it cancels when one Fahrenheit value is
                ' subtracted from the other before the division by 1.8. CByte rounds the result to
                ' the nearest whole number.
                data(6) = CByte(IIf(myRENSAZO.Software.ConvertToFahrenheit, _
                                    (myRENSAZO.Fan(1).Regulation.SensorInput / 1.8 - myRENSAZO.Fan(1).Regulation.Setpoint / 1.8), _
                                     (myRENSAZO.Fan(1).Regulation.SensorInput - myRENSAZO.Fan(1).Regulation.Setpoint)))
            End If
            data(7) = 2
            data(8) = 3
            data(9) = 4
            'write the USB data
            rt = USB.SI_Write(handle, data(0), BytesWriteRequest, BytesSucceed, 0)

            ' A short write or a failed status stops Timer1 and notifies the user, the same as the
            ' display-line datagram.
            If BytesSucceed <> BytesWriteRequest Or rt <> SI_SUCCESS Then
                Me.Timer1.Stop()
                Me.NotifyMsg("Error writing user profile to device. Wrote " & Str(BytesSucceed) & " of " & Str(BytesWriteRequest) & _
                             " bytes. Application is aborting. Reset hardware and try again. testnote in*Datagram_pc2scp_userprofile", My.Resources.iconError)
            End If
        Catch ex As Exception
            NotifyMsg("Error in " & _
                      System.Reflection.MethodBase.GetCurrentMethod().Name & _
                      ", " & ex.Message & _
                      " testnote in end of *Datagram_pc2scp_userprofile", My.Resources.iconError)
        Finally

        End Try
        Return rt
    End Function
#End Region

#Region "Functions Subs"
    ''' <summary>
    ''' Passes every message to the base form, and reports any exception raised during that handling
    ''' through NotifyMsg instead of letting it leave the message loop.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Try
            MyBase.WndProc(m)
        Catch ex As Exception
            NotifyMsg("Error in " & _
                      System.Reflection.MethodBase.GetCurrentMethod().Name & _
                      ", " & ex.Message, My.Resources.iconError)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Fills the first Amount bytes with Value. A ByVal array parameter still refers to the
    ''' caller's array, so the caller sees the change. An Amount of zero or less does nothing, and
    ''' an Amount larger than the array throws here, because this method has no Try.
    ''' </summary>
    Public Sub MemSet(ByVal Buffer() As Byte, ByVal Value As Byte, ByVal Amount As Long)
        For i As Long = 0 To Amount - 1
            Buffer(i) = Value
        Next
    End Sub

    ''' <summary>
    ''' One handler serves many controls and dispatches on the sender's Name string, read late-bound
    ''' from an Object. Each Case compares against the name of one specific control.
    ''' </summary>
    Private Sub MenuButtons_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButton_temperature.MouseClick, menuButton_fanrpm.MouseClick, menuButton_graphs.MouseClick, menuButton_settings.MouseClick, minimizeButton.MouseClick, closeButton.MouseClick, menuButton_systeminfo.MouseClick, menuButton_fansettings.MouseClick, helpButton.MouseClick, Button_FW_SetMode.Click, SysInfoButton_VGA.MouseClick, SysInfoButton_SC.MouseClick, SysInfoButton_OS.MouseClick, SysInfoButton_MB.MouseClick, SysInfoButton_BIOS.MouseClick, SysInfoButton_CPU.MouseClick, LabelExtreme.MouseClick, LabelSilent.MouseClick, LabelUser.MouseClick
        Try
            'make panels invisible
            If sender.name <> minimizeButton.Name And _
            sender.name <> helpButton.Name And _
            sender.name <> LabelExtreme.Name And _
            sender.name <> LabelSilent.Name And _
            sender.name <> LabelUser.Name Then
                Me.PanelTemperature.Visible = False
                Me.PanelFanRPM.Visible = False
                Me.PanelGraphs.Visible = False
                Me.PanelFanSettings.Visible = False
                Me.PanelSettings.Visible = False
                Me.PanelFWUpdate.Visible = False
                Me.PanelSystemInfo.Visible = False
            End If

            Select Case sender.name
                Case helpButton.Name
                    OpenHelp()
                Case minimizeButton.Name
                    Me.Hide()

                Case closeButton.Name
                    ' SendReceive(False) runs before the form closes.
                    SendReceive(False)
                    Me.Close()

                Case Button_FW_SetMode.Name
                    SendReceive(True)

                Case menuButton_temperature.Name
                    Me.PanelTemperature.Visible = True
                    myRENSAZO.Software.MenuButtonIndex = menubuttonclasses.menubutton_temperature

                Case menuButton_fanrpm.Name
                    Me.PanelFanRPM.Visible = True
                    myRENSAZO.Software.MenuButtonIndex = menubuttonclasses.menubutton_fanrpm

                Case menuButton_graphs.Name
                    Me.PanelGraphs.Visible = True
                    myRENSAZO.Software.MenuButtonIndex = menubuttonclasses.menubutton_graphs

                Case menuButton_fansettings.Name
                    Me.PanelFanSettings.Visible = True
                    myRENSAZO.Software.MenuButtonIndex = menubuttonclasses.menubutton_fancontrolsettings

                Case menuButton_settings.Name
                    Me.PanelSettings.Visible = True
                    myRENSAZO.Software.MenuButtonIndex = menubuttonclasses.menubutton_settings

                Case menuButton_systeminfo.Name
                    ' make visible
                    Me.PanelSystemInfo.Visible = True
                    'collect data
                    myRENSAZO.Software.MenuButtonIndex = menubuttonclasses.menubutton_systeminfo
                    ' Resets the info list to a blank line plus a prompt until one of the SysInfo
                    ' buttons is pressed.
                    InfoBoxmain.Items.Clear()
                    InfoBoxmain.Items.Add("")
                    InfoBoxmain.Items.Add("Access system data via buttons on the left...")

                Case SysInfoButton_BIOS.Name

                    ' Timer1 is disabled while the synchronous GetSystemInfo call runs. Update
                    ' repaints the list at once, so "Please wait..." is visible before the
                    ' collection blocks the UI thread. If the collection throws, the Catch runs
                    ' and Timer1 is left disabled.
                    Timer1.Enabled = False
                    ' make visible
                    Me.PanelSystemInfo.Visible = True
                    'write 'please wait....
                    InfoBoxmain.Items.Clear()
                    InfoBoxmain.Items.Add("Please wait...")
                    InfoBoxmain.Update()
                    ' collect data
                    GetSystemInfo_BIOS()
                    'start timer
                    Timer1.Enabled = True

                Case SysInfoButton_CPU.Name
                    ' Same pause, prompt, collect and resume sequence as the BIOS button, for CPU
                    ' data.
                    Timer1.Enabled = False
                    'make visible
                    Me.PanelSystemInfo.Visible = True
                    'write 'please wait....
                    InfoBoxmain.Items.Clear()
                    InfoBoxmain.Items.Add("Please wait...")
                    InfoBoxmain.Update()
                    ' collect data
                    GetSystemInfo_CPU()
                    'start timer
                    Timer1.Enabled = True

                Case SysInfoButton_MB.Name
                    ' Same sequence for motherboard data.
                    Timer1.Enabled = False
                    'make visible
                    Me.PanelSystemInfo.Visible = True
                    'write 'please wait....
                    InfoBoxmain.Items.Clear()
                    InfoBoxmain.Items.Add("Please wait...")
                    InfoBoxmain.Update()
                    ' collect data
                    GetSystemInfo_MB()
                    'start timer
                    Timer1.Enabled = True

                Case SysInfoButton_OS.Name
                    ' Same sequence for operating-system data.
                    Timer1.Enabled = False
                    'make visible
                    Me.PanelSystemInfo.Visible = True
                    'write 'please wait....
                    InfoBoxmain.Items.Clear()
                    InfoBoxmain.Items.Add("Please wait...")
                    InfoBoxmain.Update()
                    ' collect data
                    GetSystemInfo_OS()
                    'start timer
                    Timer1.Enabled = True

                Case SysInfoButton_SC.Name
                    ' Same sequence for sound data, gathered by GetSystemInfo_SOUND.
                    Timer1.Enabled = False
                    'make visible
                    Me.PanelSystemInfo.Visible = True
                    'write 'please wait....
                    InfoBoxmain.Items.Clear()
                    InfoBoxmain.Items.Add("Please wait...")
                    InfoBoxmain.Update()
                    ' collect data
                    GetSystemInfo_SOUND()
                    'start timer
                    Timer1.Enabled = True

                Case SysInfoButton_VGA.Name
                    ' Same sequence for video data.
                    Timer1.Enabled = False
                    'make visible
                    Me.PanelSystemInfo.Visible = True
                    'write 'please wait....
                    InfoBoxmain.Items.Clear()
                    InfoBoxmain.Items.Add("Please wait...")
                    InfoBoxmain.Update()
                    ' collect data
                    GetSystemInfo_VGA()
                    'start timer
                    Timer1.Enabled = True

                    ' handle mode labels:
                Case LabelExtreme.Name
                    ' Changes RunningMode, which all three datagram functions read the next time
                    ' they build a packet, and then refreshes the menu selection and the tray
                    ' menu.
                    myRENSAZO.Software.RunningMode = rensazoModes.rensazo_mode_extreme
                    ClearMenuSelection(0)
                    UpdateSysTrayMenu(0)
                Case LabelSilent.Name
                    myRENSAZO.Software.RunningMode = rensazoModes.rensazo_mode_silent
                    ClearMenuSelection(0)
                    UpdateSysTrayMenu(0)
                Case LabelUser.Name
                    myRENSAZO.Software.RunningMode = rensazoModes.rensazo_mode_User
                    ClearMenuSelection(0)
                    UpdateSysTrayMenu(0)

            End Select

            ' Clears the images of menu collection entries 1 through 5 after every click.
            ' Buttons_MouseLeave restores the highlight from MenuButtonIndex once the pointer
            ' leaves.
            For k As Integer = 1 To 5
                MenuButtonCollection(k).image = Nothing
            Next

        Catch ex As Exception
            NotifyMsg("Error in " & _
                      System.Reflection.MethodBase.GetCurrentMethod().Name & _
                      ", " & ex.Message, My.Resources.iconError)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Restores button images when the pointer leaves a control. Grouped buttons are all cleared
    ''' and then the current selection is re-marked, while any other control simply loses its image.
    ''' </summary>
    Private Sub Buttons_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButton_temperature.MouseLeave, menuButton_fanrpm.MouseLeave, menuButton_graphs.MouseLeave, menuButton_settings.MouseLeave, minimizeButton.MouseLeave, closeButton.MouseLeave, menuButton_systeminfo.MouseLeave, menuButton_fansettings.MouseLeave, subMenuButton_F1.MouseLeave, subMenuButton_F2.MouseLeave, helpButton.MouseLeave, subMenuButton_T2.MouseLeave, subMenuButton_T1.MouseLeave, Button_FW_SetMode.MouseLeave, SysInfoButton_VGA.MouseLeave, SysInfoButton_SC.MouseLeave, SysInfoButton_OS.MouseLeave, SysInfoButton_MB.MouseLeave, SysInfoButton_BIOS.MouseLeave, SysInfoButton_CPU.MouseLeave, subMenuButton_Reset.MouseLeave
        Try
            Select Case sender.name
                Case subMenuButton_F1.Name, subMenuButton_F2.Name
                    ' Clears both fan sub-buttons, then marks the one at FanIndex. FanIndex is
                    ' used directly as the collection index, so a value outside the collection
                    ' raises an exception, which the Catch reports.
                    For k As Integer = 1 To 2
                        FanButtonCollection(k).image = Nothing
                    Next
                    'reset image of current item to clicked version
                    FanButtonCollection(myRENSAZO.Software.FanIndex).image = myGraphics.Buttons.Click

                Case subMenuButton_T1.Name, subMenuButton_T2.Name
                    ' Same pattern for the temperature sub-buttons, using TemperatureIndex.
                    For k As Integer = 1 To 2
                        TempButtonCollection(k).image = Nothing
                    Next
                    'reset image of current item to clicked version
                    TempButtonCollection(myRENSAZO.Software.TemperatureIndex).image = myGraphics.Buttons.Click

                Case menuButton_temperature.Name, menuButton_fanrpm.Name, menuButton_graphs.Name, _
                menuButton_fansettings.Name, menuButton_settings.Name, menuButton_systeminfo.Name
                    ' Clears entries 1 through 6, then uses whatever MenuButtonIndex holds, as set
                    ' by the last menu click, as the index of the button to highlight.
                    For k As Integer = 1 To 6
                        MenuButtonCollection(k).image = Nothing
                    Next
                    'set to prior selection
                    MenuButtonCollection(myRENSAZO.Software.MenuButtonIndex).image = myGraphics.MenuButtons.Click

                ' The Reset button, the SysInfo buttons and every other sender all just lose their
                ' hover image here.
                Case subMenuButton_Reset.Name
                    sender.image = Nothing

                Case SysInfoButton_BIOS.Name, SysInfoButton_CPU.Name, SysInfoButton_MB.Name, SysInfoButton_OS.Name, SysInfoButton_SC.Name, SysInfoButton_VGA.Name
                    sender.image = Nothing

                Case Else
                    sender.image = Nothing
            End Select

        Catch ex As Exception
            NotifyMsg("Error in " & _
                      System.Reflection.MethodBase.GetCurrentMethod().Name & _
                      ", " & ex.Message, My.Resources.iconError)
        Finally

        End Try
    End Sub
#End Region

End Class
End Namespace
