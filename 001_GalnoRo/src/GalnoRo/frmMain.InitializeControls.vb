' Sets up the look and layout of the main form from the theme images and colors in myGraphics and
' from the settings in objIniFile. The content panels are stacked into one shared rectangle and
' hidden, and then only the temperature panel is shown. Button strips are laid out left to right
' by moving a running point by each button's width. The main menu row is either a fixed layout or
' one built from INI switches. Each method wraps its work in Try and reports failures through
' NotifyMsg with its own name, so an error ends that method but not the caller.
Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Initialize"
    ''' <summary>
    ''' Gives every listed panel and InfoBox the same 460x260 rectangle at (9,84) and hides it, so
    ''' the panels overlap exactly and switching views means showing one of them. Names that do not
    ''' match fall through to the empty Case Else.
    ''' </summary>
    Private Sub InitializePanels()
        Try
            For Each ctrl In Me.Controls
                Select Case ctrl.name
                    Case "PanelTemperature", "PanelFanRPM", "PanelGraphs", _
                        "PanelSettings", "PanelFanSettings", "PanelSystemInfo", "PanelFWUpdate", _
                        "InfoBox"
                        With ctrl
                            .BackColor = Color.Transparent
                            .Width = 460
                            .Height = 260
                            .Top = 84
                            .Left = 9
                            .hide()
                        End With
                    Case Else
                End Select

                ' Runs for every top-level control, matched or not, so the whole form surface ends
                ' up transparent over the frame image.
                ctrl.backcolor = Color.Transparent
            Next

            'Set Font Color for Criterion Settings Textboxes
            For Each ctrl In PanelSettings.Controls

                ' Reaches only direct children of PanelSettings, so controls nested in a
                ' sub-container keep their own fore color.
                With ctrl
                    .forecolor = myGraphics.ColorScheme.General.Text.Color
                End With

            Next
            ' This must come after the hiding loop, or it would be hidden again; it makes the
            ' temperature view the one visible at start.
            PanelTemperature.Show()
        Catch ex As Exception
            ' GetCurrentMethod puts this method's name into the message, so the same pattern in
            ' each method tells which step failed.
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Applies theme images and positions to every button strip, then marks the starting
    ''' selections. All positions come from one running Point, so the order of the With blocks is
    ''' the left-to-right order on screen.
    ''' </summary>
    Private Sub InitializeButtons()
        Try
            'Set Images for system info buttons
            SysInfoBIOS_capL.BackgroundImage = myGraphics.SysInfoButtons.LeftCap
            SysInfoOS_capL.BackgroundImage = myGraphics.SysInfoButtons.LeftCap
            SysInfoCPU_capL.BackgroundImage = myGraphics.SysInfoButtons.LeftCap
            SysInfoMB_capL.BackgroundImage = myGraphics.SysInfoButtons.LeftCap
            SysInfoVGA_capL.BackgroundImage = myGraphics.SysInfoButtons.LeftCap
            SysInfoSC_capL.BackgroundImage = myGraphics.SysInfoButtons.LeftCap
            SysInfoBIOS_capR.BackgroundImage = myGraphics.SysInfoButtons.RightCap
            SysInfoOS_capR.BackgroundImage = myGraphics.SysInfoButtons.RightCap
            SysInfoCPU_capR.BackgroundImage = myGraphics.SysInfoButtons.RightCap
            SysInfoMB_capR.BackgroundImage = myGraphics.SysInfoButtons.RightCap
            SysInfoVGA_capR.BackgroundImage = myGraphics.SysInfoButtons.RightCap
            SysInfoSC_capR.BackgroundImage = myGraphics.SysInfoButtons.RightCap
            SysInfoButton_BIOS.BackgroundImage = myGraphics.SysInfoButtons.BIOS
            SysInfoButton_CPU.BackgroundImage = myGraphics.SysInfoButtons.CPU
            SysInfoButton_OS.BackgroundImage = myGraphics.SysInfoButtons.OS
            SysInfoButton_MB.BackgroundImage = myGraphics.SysInfoButtons.MB
            SysInfoButton_SC.BackgroundImage = myGraphics.SysInfoButtons.SC
            SysInfoButton_VGA.BackgroundImage = myGraphics.SysInfoButtons.VGA

            'Initialize Main Frame
            '#########################################################################################
            With Me
                ' The form is sized to 480x380 and made borderless, so the frame image supplies
                ' the visible edge and the title buttons drawn below.
                .Height = 380
                .Width = 480
                .BackgroundImageLayout = ImageLayout.Center

                'Set Design for ThemeMode
                '#####################################################################################
                .BackgroundImage = myGraphics.Frame

                .BackColor = Color.FromArgb(&HFFFFAAAA)
                .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            End With
            ' Point is a structure, so each .Location = _Location stores a copy, and moving X
            ' afterwards does not move a button already placed.
            Dim _Location As New Point

            _Location.X = 370
            _Location.Y = 2

            'Set Default Location
            With Me.minimizeButton_capL
                'Set Design for ThemeMode
                .BackgroundImage = myGraphics.Buttons.LeftCapTransparency

                'Set Location
                .Location = _Location
                ' Advancing by Width - 1 makes the next button start one pixel inside this one, so
                ' neighbors overlap by a pixel. For example, a 10-pixel cap at X=370 puts help at
                ' X=379.
                _Location.X += .Width - 1
            End With

            With Me.helpButton
                'Set Design for ThemeMode
                .BackgroundImage = myGraphics.Buttons.Help

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1

            End With

            With Me.minimizeButton
                'Set Design for ThemeMode
                .BackgroundImage = myGraphics.Buttons.Minimize

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1
            End With


            With Me.closeButton
                'Set Design for ThemeMode
                .BackgroundImage = myGraphics.Buttons.Close

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1
            End With


            With Me.closeButton_capR
                'Set Design for ThemeMode
                .BackgroundImage = myGraphics.Buttons.RightCapTransparency

                'Set Location
                .Location = _Location
            End With


            'Initialize PanelTemperature Buttons
            '#########################################################################################
            _Location.X = 10
            ' The fan submenu group starts at (10,225) inside the temperature panel.
            _Location.Y = 225
            With Me.subMenuButton_FCapL
                .BackgroundImage = myGraphics.Buttons.LeftCap

                'Set Location
                .Location = _Location
                ' This cap is followed with a two-pixel overlap, not the one pixel used elsewhere.
                _Location.X += .Width - 2
            End With

            With Me.subMenuButton_F1
                .BackgroundImage = myGraphics.Buttons.Fan1

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1

            End With

            With Me.subMenuButton_F2
                .BackgroundImage = myGraphics.Buttons.Fan2

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1

            End With

            With Me.subMenuButton_FCapR
                .BackgroundImage = myGraphics.Buttons.RightCap

                'Set Location
                .Location = _Location
                _Location.X += .Width + 10
            End With

            ' X is reset here, so the Width + 10 added by the right cap above has no effect on the
            ' temperature group, which starts at (320,245).
            _Location.X = 320
            _Location.Y = 245

            With Me.subMenuButton_TCapL
                .BackgroundImage = myGraphics.Buttons.LeftCap

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1
            End With

            With Me.subMenuButton_T1
                .BackgroundImage = myGraphics.Buttons.Temperature1

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1

            End With
            With Me.subMenuButton_T2
                .BackgroundImage = myGraphics.Buttons.Temperature2

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1

            End With

            With Me.subMenuButton_TCapR
                .BackgroundImage = myGraphics.Buttons.RightCap

                'Set Location
                .Location = _Location
                ' The + 10 leaves a 10-pixel gap between the temperature selector group and the
                ' reset button group on the same row.
                _Location.X += .Width + 10
            End With

            With Me.subMenuButton_TempReset_LeftCap
                .BackgroundImage = myGraphics.Buttons.LeftCap

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1
            End With

            With Me.subMenuButton_Reset
                .BackgroundImage = myGraphics.Buttons.TemperatureReset

                'Set Location
                .Location = _Location
                _Location.X += .Width - 1
            End With

            With Me.subMenuButton_TempReset_RightCap
                .BackgroundImage = myGraphics.Buttons.RightCap

                'Set Location
                .Location = _Location
            End With

            'Initialize FanRPM Buttons
            '#########################################################################################

            _Location.X = Me.subMenuButton_FCapL.Location.X
            ' The firmware mode strip starts at the fan group's start point, so it has to run
            ' after subMenuButton_FCapL is placed, and the two groups share the same spot.
            _Location.Y = Me.subMenuButton_FCapL.Location.Y

            With Me.Button_FW_LeftCap
                .BackgroundImage = myGraphics.Buttons.LeftCap
                .Location = _Location
                _Location.X += .Width - 1
            End With
            With Me.Button_FW_SetMode
                .BackgroundImage = myGraphics.Buttons.FWMode
                .Location = _Location
                _Location.X += .Width - 1
            End With
            With Me.Button_FW_RightCap
                .BackgroundImage = myGraphics.Buttons.RightCap
                .Location = _Location
            End With

            Debug.Print(0 = objIniFile.GetInteger("OEM", "OEM", 1))

            ' An OEM value of 0 (also the default when the key is absent) gives the fixed menu
            ' row; any other value builds the row from the MainButtons switches.
            If 0 = objIniFile.GetInteger("OEM", "OEM", 0) Then


                _Location.X = 35
                _Location.Y = 355


                ' The fixed layout shifts the start by 33 + 32 = 65, from 35 to 100. This matches
                ' the shift the other branch applies for two hidden buttons. The fixed layout
                ' places no FanRPM or SystemInfo button.
                _Location.X += 33
                _Location.X += 32
                With Me.menuButton_capL
                    .BackgroundImage = myGraphics.MenuButtons.LeftCap
                    .Location = _Location
                    _Location.X += .Width - 1
                End With

                With Me.menuButton_temperature
                    .BackgroundImage = myGraphics.MenuButtons.Temperature
                    .Location = _Location
                    _Location.X += .Width - 1

                End With

                With Me.menuButton_graphs
                    .BackgroundImage = myGraphics.MenuButtons.Graphs

                    .Location = _Location
                    _Location.X += .Width - 1
                End With

                With Me.menuButton_fansettings
                    .BackgroundImage = myGraphics.MenuButtons.FanSetup

                    .Location = _Location
                    _Location.X += .Width - 1
                End With

                With Me.menuButton_settings
                    .BackgroundImage = myGraphics.MenuButtons.SoftwareSetup

                    .Location = _Location
                    _Location.X += .Width - 1
                End With

                With Me.menuButton_capR
                    .BackgroundImage = myGraphics.MenuButtons.RightCap
                    .Location = _Location
                End With

            Else

                ' Each absent button moves the row start right by half a button width, alternating
                ' 33 and 32, so the remaining buttons stay centered. With only the defaults
                ' (FanSensorSettingButton and SettingsButton off), X = 35 + 32 + 33 = 100, the
                ' same start as the fixed layout.
                _Location.X = 35
                _Location.Y = 355

                ' A shift is added whenever the value is not 1, so this pass and the placement
                ' pass below agree only for values of 0 or 1.
                If 1 = objIniFile.GetInteger("MainButtons", "TemperatureButton", 1) Then

                Else
                    _Location.X += 33
                End If
                If 1 = objIniFile.GetInteger("MainButtons", "FanRPMButton", 1) Then

                Else
                    _Location.X += 32
                End If
                If 1 = objIniFile.GetInteger("MainButtons", "StatisticGrafButton", 1) Then

                Else
                    _Location.X += 33
                End If
                ' These two keys default to 0, unlike the others, so fan setup and software setup
                ' are hidden unless the INI file turns them on.
                If 1 = objIniFile.GetInteger("MainButtons", "FanSensorSettingButton", 0) Then

                Else
                    _Location.X += 32
                End If
                If 1 = objIniFile.GetInteger("MainButtons", "SettingsButton", 0) Then

                Else
                    _Location.X += 33
                End If
                If 1 = objIniFile.GetInteger("MainButtons", "SystemInfoButton", 1) Then

                Else
                    _Location.X += 32
                End If
                'Left Cap
                With Me.menuButton_capL
                    .BackgroundImage = myGraphics.MenuButtons.LeftCap
                    .Location = _Location
                    _Location.X += .Width - 1
                End With
                ' Buttons that are switched off are hidden, so they neither show nor take clicks
                ' where the designer put them.
                If 0 = objIniFile.GetInteger("MainButtons", "TemperatureButton", 1) Then
                    Me.menuButton_temperature.Hide()
                Else
                    With Me.menuButton_temperature
                        .BackgroundImage = myGraphics.MenuButtons.Temperature

                        .Location = _Location
                        _Location.X += .Width - 1
                    End With
                End If
                If 0 = objIniFile.GetInteger("MainButtons", "FanRPMButton", 1) Then
                    Me.menuButton_fanrpm.Hide()
                Else
                    With Me.menuButton_fanrpm
                        .BackgroundImage = myGraphics.MenuButtons.FanRPM
                        .Location = _Location
                        _Location.X += .Width - 1
                    End With
                End If
                If 0 = objIniFile.GetInteger("MainButtons", "StatisticGrafButton", 1) Then
                    Me.menuButton_graphs.Hide()
                Else
                    With Me.menuButton_graphs
                        .BackgroundImage = myGraphics.MenuButtons.Graphs

                        .Location = _Location
                        _Location.X += .Width - 1
                    End With
                End If
                ' Polarity is reversed here: the button is shown only for exactly 1 and hidden for
                ' anything else, matching the default of 0.
                If 1 = objIniFile.GetInteger("MainButtons", "FanSensorSettingButton", 0) Then

                    With Me.menuButton_fansettings
                        .BackgroundImage = myGraphics.MenuButtons.FanSetup

                        .Location = _Location
                        _Location.X += .Width - 1

                    End With
                Else
                    Me.menuButton_fansettings.Hide()
                End If
                If 1 = objIniFile.GetInteger("MainButtons", "SettingsButton", 0) Then
                    'Settings
                    With Me.menuButton_settings
                        .BackgroundImage = myGraphics.MenuButtons.SoftwareSetup

                        .Location = _Location
                        _Location.X += .Width - 1
                    End With
                Else
                    Me.menuButton_settings.Hide()
                End If
                ' The SystemInfoButton key decides the menuButton_systeminfo button.
                If 0 = objIniFile.GetInteger("MainButtons", "SystemInfoButton", 1) Then
                    Me.menuButton_systeminfo.Hide()
                Else
                    With Me.menuButton_systeminfo
                        .BackgroundImage = myGraphics.MenuButtons.SystemInfo

                        .Location = _Location
                        _Location.X += .Width - 1
                    End With
                End If
                'Right Cap
                With Me.menuButton_capR
                    .BackgroundImage = myGraphics.MenuButtons.RightCap
                    .Location = _Location
                End With

            End If


            ' The numbered Debug.Print markers only trace how far the selection setup got before
            ' an exception, and the catch prints "stop".
            Debug.Print("start")


            ' The menu and fan selections are reset to index 1, while TemperatureIndex keeps
            ' whatever value it already had. The three lines below then draw the Click image on
            ' the button at each index in its collection.
            myRENSAZO.Software.MenuButtonIndex = 1
            myRENSAZO.Software.FanIndex = 1

            Debug.Print("start1")
            MenuButtonCollection.Item(myRENSAZO.Software.MenuButtonIndex).image = myGraphics.MenuButtons.Click
            Debug.Print("start2")
            FanButtonCollection.Item(myRENSAZO.Software.FanIndex).image = myGraphics.Buttons.Click
            Debug.Print("start3")
            ' If TemperatureIndex is not a valid key of TempButtonCollection, this throws and the
            ' catch reports it. Since it is the last step, nothing else is skipped.
            TempButtonCollection.Item(myRENSAZO.Software.TemperatureIndex).image = myGraphics.Buttons.Click
            Debug.Print("start4")
        Catch ex As Exception
            Debug.Print("stop")
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the spin box and checkbox images by name prefix, searching only the third and fourth
    ''' levels below the form: children of panels inside top-level controls, and their children.
    ''' Controls placed directly on the form or directly in a top-level container are not touched.
    ''' </summary>
    Private Sub InitializeGraphicControls()

        Try

            For Each ctrl In Me.Controls

                For Each panel In ctrl.controls

                    For Each control In panel.controls

                        ' Left returns the whole name when it is shorter than the count, so short
                        ' names simply fail to match. The counts 16 and 11 equal the lengths of
                        ' the two prefixes.
                        If Microsoft.VisualBasic.Left(control.name, 16) = "myNumericUpDown_" Then
                            control.backgroundimage = myGraphics.NumericUpDown.NumericUpDown
                        End If

                        If Microsoft.VisualBasic.Left(control.name, 11) = "myCheckBox_" Then
                            control.backgroundimage = myGraphics.CheckBox.CheckBox
                        End If

                    Next

                    ' This iterates the same panel.controls again, this time as containers, to
                    ' reach one level deeper. Controls with no children just yield an empty loop.
                    For Each subPanel In panel.controls

                        For Each control In subPanel.controls

                            If Microsoft.VisualBasic.Left(control.name, 16) = "myNumericUpDown_" Then
                                control.backgroundimage = myGraphics.NumericUpDown.NumericUpDown
                            End If

                            If Microsoft.VisualBasic.Left(control.name, 11) = "myCheckBox_" Then
                                control.backgroundimage = myGraphics.CheckBox.CheckBox
                            End If

                        Next

                    Next

                Next

            Next

        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the four gauge setups in a fixed order. An exception that reaches this handler skips
    ''' every setup after the failing one.
    ''' </summary>
    Private Sub InitializeDundas()
        Try
            InitializeDundasTemperature()
            InitializeDundasFan()
            InitializeDundasChart()
            InitializeDundasKnob()
        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Positions and colors the mode knob. Top = -10 places it partly above the form's top edge, in
    ''' the same right-hand area as the title buttons.
    ''' </summary>
    Private Sub InitializeDundasKnob()


        'Initialize ModeKnob
        '#########################################################################################
        Try
            ' Labels, gauges and scales are looked up by the names "Performance", "Silent", "User"
            ' and "Default", and the ring by index 0. Any of them missing from the control throws,
            ' and that error is reported here.
            With Me.ModeKnob
                .Left = 340
                .Top = -10
                .Width = 125
                ' Height follows Width, so the knob stays square at 125x125.
                .Height = .Width

                ''Set Colors
                '' Set label color
                .Labels("Performance").TextColor = myGraphics.ColorScheme.Knob.TextDimmed.Color
                .Labels("Silent").TextColor = myGraphics.ColorScheme.Knob.TextDimmed.Color
                .Labels("User").TextColor = myGraphics.ColorScheme.Knob.TextDimmed.Color

                ' Set knob color
                .CircularGauges("Default").Knobs("Default").FillColor = myGraphics.ColorScheme.Knob.KnobFill.Color
                .CircularGauges("Default").Knobs("Default").FillGradientEndColor = myGraphics.ColorScheme.Knob.KnobEnd.Color
                .CircularGauges("Default").Knobs("Default").CapFillColor = myGraphics.ColorScheme.Knob.KnobCapFill.Color
                .CircularGauges("Default").Knobs("Default").CapFillGradientEndColor = myGraphics.ColorScheme.Knob.KnobCapEnd.Color

                'Scale
                ' Set Ticks
                CType(.CircularGauges("Default").Scales("Default").MajorTickMark, Dundas.Gauges.WinControl.CustomTickMark).FillColor = myGraphics.ColorScheme.Knob.Scale.MajorTickFill.Color
                ' MajorTickMark is cast to CustomTickMark to reach its fill and border colors. A
                ' different tick mark type would fail the cast and end the styling here.
                CType(.CircularGauges("Default").Scales("Default").MajorTickMark, Dundas.Gauges.WinControl.CustomTickMark).BorderColor = myGraphics.ColorScheme.Knob.Scale.MajorTickBorder.Color

                ' Set Rings
                CType(.CircularGauges("Default").Ranges(0), Dundas.Gauges.WinControl.RangeBase).BorderColor = myGraphics.ColorScheme.Knob.RangeBorder.Color
                ' The first range is cast to RangeBase to set its colors. If the gauge has no
                ' ranges, index 0 throws and the remaining fill settings are skipped.
                CType(.CircularGauges("Default").Ranges(0), Dundas.Gauges.WinControl.RangeBase).FillColor = myGraphics.ColorScheme.Knob.RangeFill.Color
                CType(.CircularGauges("Default").Ranges(0), Dundas.Gauges.WinControl.RangeBase).FillGradientEndColor = myGraphics.ColorScheme.Knob.RangeEnd.Color
            End With

        Catch ex As Exception
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub
#End Region

End Class
End Namespace
