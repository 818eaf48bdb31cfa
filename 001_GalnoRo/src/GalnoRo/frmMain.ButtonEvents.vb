' Gives visual feedback and selection behaviour to the main form's image-based buttons. Mouse
' enter, down and up swap each button's picture by matching the sender's Name against known
' controls, and any unmatched menu button falls to the generic menu images. Submenu clicks store
' the chosen fan or temperature index on myRENSAZO.Software, refresh the matching settings view,
' then repaint the two-button group so only the stored index stays highlighted. Reset reloads both
' default setting sets and flags the settings as changed. Every handler catches its own exceptions
' and reports them through NotifyMsg with its method name.
Imports GalnoRo.Declarations
Imports System.Management
Imports System.IO.Ports
Imports System.Math
Imports Microsoft.Win32
Imports Dundas.Charting.WinControl
Imports Dundas.Gauges.WinControl

Namespace GalnoRo
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	'PUBLIC collections here

#Region "TOP MENU: CLICK/HOVER/ENTER EVENTS*************************************************************************************"
	''' <summary>
	''' After release the button takes a hover image, not a resting one. The image set is chosen by
	''' the sender's Name, so a control that matches no Case gets the menu-button hover image.
	''' </summary>
	Private Sub Buttons_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles minimizeButton.MouseUp, closeButton.MouseUp, helpButton.MouseUp,
	menuButton_fanrpm.MouseUp, menuButton_graphs.MouseUp, menuButton_settings.MouseUp, menuButton_temperature.MouseUp,
	menuButton_fansettings.MouseUp, menuButton_systeminfo.MouseUp, subMenuButton_F1.MouseUp, subMenuButton_F2.MouseUp,
	subMenuButton_T1.MouseUp, subMenuButton_T2.MouseUp, subMenuButton_Reset.MouseUp, Button_FW_SetMode.MouseUp, SysInfoButton_VGA.MouseUp,
	SysInfoButton_SC.MouseUp, SysInfoButton_OS.MouseUp, SysInfoButton_MB.MouseUp, SysInfoButton_BIOS.MouseUp, SysInfoButton_CPU.MouseUp

		Try
			' sender is typed Object, so Name and Image are resolved late-bound at run time; a
			' sender without those members throws and lands in the Catch.
			Select Case sender.name
				Case helpButton.Name, closeButton.Name, minimizeButton.Name, subMenuButton_F1.Name, subMenuButton_F2.Name, subMenuButton_T1.Name, subMenuButton_T2.Name
					sender.image = myGraphics.Buttons.Hover
				Case subMenuButton_Reset.Name
					sender.image = myGraphics.Buttons.HoverReset
				Case Button_FW_SetMode.Name
					sender.image = myGraphics.Buttons.HoverFW
				Case SysInfoButton_BIOS.Name, SysInfoButton_CPU.Name, SysInfoButton_MB.Name, SysInfoButton_OS.Name, SysInfoButton_SC.Name, SysInfoButton_VGA.Name
					' On release the system-info buttons take their hover image straight from
					' My.Resources, while MouseEnter gives them myGraphics.MenuButtons.Hover.
					sender.image = My.Resources.Night_MenuButton_Hover
				Case Else
					sender.image = myGraphics.MenuButtons.Hover
			End Select
		Catch ex As Exception
			' GetCurrentMethod puts this handler's own name into the message, so the same line can
			' be copied between handlers.
			NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ", " & ex.Message, My.Resources.iconError)
		End Try
	End Sub
	Private Sub Buttons_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles minimizeButton.MouseEnter, closeButton.MouseEnter, helpButton.MouseEnter,
	menuButton_fanrpm.MouseEnter, menuButton_graphs.MouseEnter, menuButton_settings.MouseEnter, menuButton_temperature.MouseEnter,
	menuButton_fansettings.MouseEnter, menuButton_systeminfo.MouseEnter, subMenuButton_F1.MouseEnter, subMenuButton_F2.MouseEnter,
	subMenuButton_T1.MouseEnter, subMenuButton_T2.MouseEnter, subMenuButton_Reset.MouseEnter, Button_FW_SetMode.MouseEnter, SysInfoButton_VGA.MouseEnter,
	SysInfoButton_SC.MouseEnter, SysInfoButton_OS.MouseEnter, SysInfoButton_MB.MouseEnter, SysInfoButton_BIOS.MouseEnter, SysInfoButton_CPU.MouseEnter

		Try
			Select Case sender.name
				' These cases compare against string literals, so renaming a control in the
				' designer does not update them the way the .Name comparisons elsewhere are
				' updated.
				Case "helpButton", "closeButton", "minimizeButton", "subMenuButton_F1", "subMenuButton_F2", "subMenuButton_T1", "subMenuButton_T2"
					sender.image = myGraphics.Buttons.Hover
				Case "Button_FW_Reset", Button_FW_SetMode.Name
					sender.image = myGraphics.Buttons.HoverFW
				Case subMenuButton_Reset.Name
					sender.image = myGraphics.Buttons.HoverReset
				Case SysInfoButton_BIOS.Name, SysInfoButton_CPU.Name, SysInfoButton_MB.Name, SysInfoButton_OS.Name, SysInfoButton_SC.Name, SysInfoButton_VGA.Name
					sender.image = myGraphics.MenuButtons.Hover
				Case Else
					sender.image = myGraphics.MenuButtons.Hover
			End Select
		Catch ex As Exception
			NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ", " & ex.Message, My.Resources.iconError)
		End Try
	End Sub
	''' <summary>
	''' Help, close and minimize each get their own pressed image; the four submenu buttons share
	''' one, and every system-info and menu button gets the menu Click image.
	''' </summary>
	Private Sub Buttons_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles minimizeButton.MouseDown, closeButton.MouseDown, helpButton.MouseDown,
	menuButton_fanrpm.MouseDown, menuButton_graphs.MouseDown, menuButton_settings.MouseDown, menuButton_temperature.MouseDown,
	menuButton_fansettings.MouseDown, menuButton_systeminfo.MouseDown, subMenuButton_F1.MouseDown, subMenuButton_F2.MouseDown,
	subMenuButton_T1.MouseDown, subMenuButton_T2.MouseDown, subMenuButton_Reset.MouseDown, Button_FW_SetMode.MouseDown, SysInfoButton_VGA.MouseDown,
	SysInfoButton_SC.MouseDown, SysInfoButton_OS.MouseDown, SysInfoButton_MB.MouseDown, SysInfoButton_BIOS.MouseDown, SysInfoButton_CPU.MouseDown

		Try
			Select Case sender.name
				Case helpButton.Name
					sender.image = myGraphics.Buttons.ClickHelp
				Case closeButton.Name
					sender.image = myGraphics.Buttons.ClickClose
				Case minimizeButton.Name
					sender.image = myGraphics.Buttons.ClickMinimize
				Case subMenuButton_F1.Name, subMenuButton_F2.Name, subMenuButton_T1.Name, subMenuButton_T2.Name
					sender.image = myGraphics.Buttons.Click
				Case subMenuButton_Reset.Name
					sender.image = myGraphics.Buttons.ClickReset
				Case Button_FW_SetMode.Name
					sender.image = myGraphics.Buttons.ClickFW
				Case SysInfoButton_BIOS.Name, SysInfoButton_CPU.Name, SysInfoButton_MB.Name, SysInfoButton_OS.Name, SysInfoButton_SC.Name, SysInfoButton_VGA.Name
					sender.image = myGraphics.MenuButtons.Click
				Case Else
					sender.image = myGraphics.MenuButtons.Click
			End Select
		Catch ex As Exception
			NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ", " & ex.Message, My.Resources.iconError)
		End Try
	End Sub
#End Region

#Region "SUBMENU: CLICK EVENT - FAN OUTPUT FLOAT UP, TEMP PAGE OPENER*************************************************************************************"
	Private Sub subMenuButtons_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles subMenuButton_T1.MouseClick,
  subMenuButton_T2.MouseClick, subMenuButton_F1.MouseClick, subMenuButton_F2.MouseClick, subMenuButton_Reset.MouseClick
		Try
			'Set Land Button Image to clicked stage
			If sender.name = subMenuButton_Reset.Name Then
				sender.image = myGraphics.Buttons.ClickReset
			Else
				sender.image = myGraphics.Buttons.Click
			End If

			'Call subroutine to update parameters to be shown
			Select Case sender.name
				Case "subMenuButton_F1"
					' The index is later used directly as a key into FanButtonCollection, so that
					' collection must hold the fan buttons at positions 1 and 2.
					myRENSAZO.Software.FanIndex = 1
					UpdateFanSettings()
				Case "subMenuButton_F2"
					myRENSAZO.Software.FanIndex = 2
					UpdateFanSettings()

				Case "subMenuButton_T1"
					myRENSAZO.Software.TemperatureIndex = 1
					UpdateTempSettings()
				Case "subMenuButton_T2"
					myRENSAZO.Software.TemperatureIndex = 2
					UpdateTempSettings()
				Case subMenuButton_Reset.Name
					' Both default sets are loaded before either view is refreshed, so each Update
					' call shows defaults. SettingsChanged is raised only on this path in this
					' handler.
					LoadDefaultSettings(SetModes.Temperature)
					LoadDefaultSettings(SetModes.Fan)
					UpdateTempSettings()
					UpdateFanSettings()
					SettingsChanged = True
			End Select

			'Set non-reset images to original
			Select Case sender.name
				Case subMenuButton_F1.Name, subMenuButton_F2.Name
					'Set everything in F1 array back to normal
					For Index = 1 To 2 'Loop for 2 fans
						' Clearing both buttons before highlighting one keeps a single selection.
						' For example, with FanIndex 1 and a click on F2, both images are cleared
						' and only FanButtonCollection(2) gets the Click image.
						FanButtonCollection(Index).image = Nothing
					Next
					'Set earlier clicked fan button highlighted 
					FanButtonCollection(myRENSAZO.Software.FanIndex).image = myGraphics.Buttons.Click
				Case subMenuButton_T1.Name, subMenuButton_T2.Name
					For Index = 1 To 2 'Loop for 2 temperature sensors
						' Same scheme for the two temperature buttons, keyed by TemperatureIndex.
						TempButtonCollection(Index).image = Nothing
					Next
					'Set earlier clicked temperature button highlighted 
					TempButtonCollection(myRENSAZO.Software.TemperatureIndex).image = myGraphics.Buttons.Click
			End Select
		Catch ex As Exception
			NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ", " & ex.Message, My.Resources.iconError)
		End Try
	End Sub
#End Region


#Region "SETTINGS: MOUSE MOVE FOR ALL BUTTONS*************************************************************************************"
	''' <summary>
	''' A single handler serves every custom numeric up/down control and previews which arrow half
	''' the pointer is over.
	''' </summary>
	Private Sub button_NumericUpDown_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myNumericUpDown_FanAlarmHysteresis.MouseMove,
	myNumericUpDown_FanAlarmThreshold.MouseMove, myNumericUpDown_TempAlarmThreshold.MouseMove, myNumericUpDown_TempDelay.MouseMove, myNumericUpDown_LCDBacklight.MouseMove,
	myNumericUpDown_LCDContrast.MouseMove, myNumericUpDown_Statistics.MouseMove, myNumericUpDown_Setpoint.MouseMove, myNumericUpDown_SensorInput.MouseMove,
	myNumericUpDown_ColorR.MouseMove, myNumericUpDown_ColorB.MouseMove, myNumericUpDown_ColorG.MouseMove, myNumericUpDown_LogInterval.MouseMove
		Try
			' While a press is active, the hover preview is skipped so moving the mouse does not
			' replace the pressed image.
			If ButtonPressed.Active Then Exit Sub
			' The split is by vertical pointer position within the control. With e.Y of 5 the up
			' hover image is shown, and with e.Y of 12 the down one.
			sender.image = IIf(e.Y <= 11, myGraphics.NumericUpDown.HoverUp, myGraphics.NumericUpDown.HoverDown)
		Catch ex As Exception
			NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ", " & ex.Message, My.Resources.iconError)
		End Try
	End Sub

#End Region

#Region "All Components of the frmMain"

#End Region

End Class
End Namespace
