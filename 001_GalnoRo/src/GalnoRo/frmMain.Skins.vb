' Two skin routines, one dark ("night") and one blue ("ocean"), fill the shared myGraphics object
' with the bitmaps, font and colors used to paint the form's custom buttons, gauges, knobs,
' sliders, charts and frames. Both routines write the same set of myGraphics slots, so whichever
' ran last decides every slot and no value from the earlier skin survives there. The ocean routine
' also recolors the InfoBoxmain control directly, which the night routine leaves untouched. Each
' routine wraps its work in Try/Catch and reports failures through NotifyMsg instead of passing
' them to the caller.
Imports System.Management

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Skin Assignment "

    ' skin 1: background color black, font white
    Private Sub InitializeSkin_NIGHT()
        ' Everything runs inside one Try, so nothing is rolled back if a resource lookup or
        ' assignment throws partway. The slots already written keep their night values, and the
        ' rest keep whatever the previous skin put there.
        Try

            ' Every line in this block writes into the object reached through myGraphics. The
            ' method only stores images, a font and colors and makes no repaint call itself.
            With myGraphics
                .Buttons.LeftCap = My.Resources.Night_SubmenuButton_LeftCap
                .Buttons.RightCap = My.Resources.Night_SubmenuButton_RightCap
                ' The transparency caps reuse the close-button cap images, not the submenu caps
                ' assigned just above.
                .Buttons.LeftCapTransparency = My.Resources.Night_CloseButton_LeftCap
                .Buttons.RightCapTransparency = My.Resources.Night_CloseButton_RightCap
                ' The submenu click and hover images and the notify click and hover images come
                ' from unprefixed resources. The ocean skin assigns these too, so both skins share
                ' these pressed and hovered looks.
                .Buttons.Click = My.Resources.SubmenuButton_Click
                .Buttons.ClickClose = My.Resources.Night_Close_Click
                .Buttons.ClickHelp = My.Resources.Night_Help_Click
                .Buttons.ClickMinimize = My.Resources.Night_Minimize_Click
                .Buttons.ClickNotify = My.Resources.Close_Notify_Click
                .Buttons.Hover = My.Resources.SubmenuButton_Hover
                .Buttons.HoverNotify = My.Resources.Close_Notify_Hover
                ' The temperature and fan submenus share the same three images. Temperature1 and
                ' Fan1 get one bitmap, Temperature2 and Fan2 another, and both Reset slots get the
                ' reset bitmap, so replacing one resource changes both submenus.
                .Buttons.Temperature1 = My.Resources.Night_SubmenuButton_1
                .Buttons.Temperature2 = My.Resources.Night_SubmenuButton_2
                .Buttons.TemperatureReset = My.Resources.Night_SubmenuButton_Reset
                .Buttons.Fan1 = My.Resources.Night_SubmenuButton_1
                .Buttons.Fan2 = My.Resources.Night_SubmenuButton_2
                .Buttons.FanReset = My.Resources.Night_SubmenuButton_Reset
                .Buttons.ClickReset = My.Resources.SubmenuButton_Click_Reset
                .Buttons.HoverReset = My.Resources.SubmenuButton_Hover_Reset
                ' The four firmware buttons each have their own base image but share a single
                ' hover image and a single click image.
                .Buttons.FWBrowse = My.Resources.Night_Button_____
                .Buttons.FWMode = My.Resources.Night_Button_SetMode
                .Buttons.FWReset = My.Resources.Night_Button_Reset
                .Buttons.FWUpdate = My.Resources.Night_Button_Update
                .Buttons.HoverFW = My.Resources.Night_Button_FW_Hover
                .Buttons.ClickFW = My.Resources.Night_Button_FW_Click
                .Buttons.Close = My.Resources.Night_CloseButton
                .Buttons.Minimize = My.Resources.Night_MinimizeButton
                .Buttons.Help = My.Resources.Night_HelpButton

                ' Notify is the normal image of the notify close button; ClickNotify and
                ' HoverNotify above supply its pressed and hovered states.
                .Buttons.Notify = My.Resources.Night_Close_Notify
                ' Main menu buttons take their own left and right caps, separate from the submenu
                ' caps stored under .Buttons.
                .MenuButtons.LeftCap = My.Resources.Night_MenuButton_LeftCap
                .MenuButtons.RightCap = My.Resources.Night_MenuButton_RightCap

                .MenuButtons.Hover = My.Resources.Night_MenuButton_Hover
                .MenuButtons.Click = My.Resources.Night_MenuButton_Click
                ' The dashboard image is assigned to MenuButtons.Temperature, the fan-control
                ' image to FanSetup and the settings image to SoftwareSetup.
                .MenuButtons.Temperature = My.Resources.Night_MenuButton_Dashboard
                .MenuButtons.FanRPM = My.Resources.Night_MenuButton_FanRPM
                .MenuButtons.Graphs = My.Resources.Night_MenuButton_Graphs
                .MenuButtons.FanSetup = My.Resources.Night_MenuButton_Fan_Control
                .MenuButtons.SystemInfo = My.Resources.Night_MenuButton_SystemInfo
                .MenuButtons.SoftwareSetup = My.Resources.Night_MenuButton_Settings

                ' The check box is drawn from two images, one for the box and one for the tick
                ' mark.
                .CheckBox.CheckBox = My.Resources.Night_Checkbox
                .CheckBox.TickMark = My.Resources.Night_Checkmark

                ' The numeric up/down control gets a hover image and a click image for each arrow,
                ' plus one base image for the whole control.
                .NumericUpDown.HoverDown = My.Resources.Night_NumericDown_Hover
                .NumericUpDown.HoverUp = My.Resources.Night_NumericUp_Hover
                .NumericUpDown.ClickDown = My.Resources.Night_NumericDown_Click
                .NumericUpDown.ClickUp = My.Resources.Night_NumericUp_Click
                .NumericUpDown.NumericUpDown = My.Resources.Night_NumericUpDownButton
                ' System-info buttons have their own caps and one image per category slot; the
                ' slot names are used as they stand.
                .SysInfoButtons.LeftCap = My.Resources.Night_SysInfoButton_LeftCap
                .SysInfoButtons.RightCap = My.Resources.Night_SysInfoButton_RightCap
                .SysInfoButtons.CPU = My.Resources.Night_SysInfoButton_CPU
                .SysInfoButtons.BIOS = My.Resources.Night_SysInfoButton_BIOS
                .SysInfoButtons.OS = My.Resources.Night_SysInfoButton_OS
                .SysInfoButtons.MB = My.Resources.Night_SysInfoButton_Motherboard
                .SysInfoButtons.VGA = My.Resources.Night_SysInfoButton_VGA
                .SysInfoButtons.SC = My.Resources.Night_SysInfoButton_SoundCard

                ' A new Font object is built on every call, so after a skin switch myGraphics
                ' holds a fresh Verdana 10 regular instance rather than the one the other skin
                ' created.
                .ColorScheme.Font = New Font("Verdana", 10, FontStyle.Regular)

                ' The general background is black in both skins; only the text-bearing panels
                ' differ between them.
                .ColorScheme.General.Background.Color = Color.Black
                .ColorScheme.General.Text.Color = Color.White

                ' FromArgb(255, 51, 51, 51) is fully opaque (alpha 255) with red, green and blue
                ' each at 51 of 255, a dark gray. The same value recurs below for container
                ' borders, the gauge back frame and dimmed numeric text.
                .ColorScheme.Fan.Container.Border.Color = Color.FromArgb(255, 51, 51, 51)
                ' Color.Empty is a distinct value from Color.Transparent: its IsEmpty is true,
                ' while Transparent's is false. Drawing code can therefore tell an unset color
                ' apart from a transparent one.
                .ColorScheme.Fan.Container.Background.Color = Color.Empty
                .ColorScheme.Fan.Gauge.Border.Color = Color.Empty
                .ColorScheme.Fan.Gauge.BackgroundEnd.Color = Color.Black
                .ColorScheme.Fan.Gauge.BackgroundFill.Color = Color.Black
                .ColorScheme.Fan.Gauge.BackFrameFill.Color = Color.FromArgb(255, 51, 51, 51)
                .ColorScheme.Fan.Gauge.BackFrameEnd.Color = Color.Black

                ' Text and TextDimmed form a pair: white for the live value and the dark gray for
                ' the dimmed form.
                .ColorScheme.Fan.NumericDisplay.Text.Color = Color.White
                .ColorScheme.Fan.NumericDisplay.TextDimmed.Color = Color.FromArgb(255, 51, 51, 51)

                ' The fan pointer has a gray border and white fill, and its cap has a white fill
                ' with a black end color.
                .ColorScheme.Fan.Pointer.Border.Color = Color.Gray
                .ColorScheme.Fan.Pointer.PointerFill.Color = Color.White
                .ColorScheme.Fan.Pointer.PointerEnd.Color = Color.White
                .ColorScheme.Fan.Pointer.PointerCapFill.Color = Color.White
                .ColorScheme.Fan.Pointer.PointerCapEnd.Color = Color.Black

                .ColorScheme.Fan.Scale.MajorTickFill.Color = Color.White
                .ColorScheme.Fan.Scale.MajorTickBorder.Color = Color.White
                .ColorScheme.Fan.Scale.MinorTickFill.Color = Color.White
                .ColorScheme.Fan.Scale.MinorTickBorder.Color = Color.White
                .ColorScheme.Fan.Scale.Label.Color = Color.White
                .ColorScheme.Fan.Label.Text.Color = Color.White

                ' The temperature display uses the same container border and dimmed gray as the
                ' fan display and adds three range colors.
                .ColorScheme.Temperature.Container.Border.Color = Color.FromArgb(255, 51, 51, 51)
                .ColorScheme.Temperature.Container.Background.Color = Color.Empty
                .ColorScheme.Temperature.NumericDisplay.Text.Color = Color.White
                .ColorScheme.Temperature.NumericDisplay.TextDimmed.Color = Color.FromArgb(255, 51, 51, 51)
                ' Green, yellow and red are stored for the OK, caution and alert ranges. Which
                ' range a reading falls into is decided by the code that draws the display, not
                ' here.
                .ColorScheme.Temperature.NumericDisplay.RangeOK.Color = Color.Green
                .ColorScheme.Temperature.NumericDisplay.RangeCaution.Color = Color.Yellow
                .ColorScheme.Temperature.NumericDisplay.RangeAlert.Color = Color.Red

                ' The chart and legend backgrounds are set to Transparent rather than to the black
                ' general background.
                .ColorScheme.Chart.Background.Color = Color.Transparent
                .ColorScheme.Chart.Axis.Color = Color.White
                .ColorScheme.Chart.AxisText.Color = Color.White
                .ColorScheme.Chart.LegendBackground.Color = Color.Transparent
                .ColorScheme.Chart.LegendText.Color = Color.White
                ' FromArgb(255, 255, 255, 0) is opaque full red plus full green with no blue,
                ' which gives yellow, for the first data series; its shadow is white.
                .ColorScheme.Chart.ChartSeries1Color.Color = Color.FromArgb(255, 255, 255, 0)
                .ColorScheme.Chart.ChartSeriesShadow.Color = Color.White

                ' The knob uses gray 102 (FromArgb 255, 102, 102, 102, lighter than the 51 gray
                ' used elsewhere) for dimmed text and cap fill, and DarkGray for its range and
                ' scale.
                .ColorScheme.Knob.Text.Color = Color.White
                .ColorScheme.Knob.TextDimmed.Color = Color.FromArgb(255, 102, 102, 102)
                .ColorScheme.Knob.KnobFill.Color = Color.Black
                .ColorScheme.Knob.KnobEnd.Color = Color.Black
                .ColorScheme.Knob.KnobCapFill.Color = Color.FromArgb(255, 102, 102, 102)
                .ColorScheme.Knob.KnobCapEnd.Color = Color.Black
                .ColorScheme.Knob.RangeFill.Color = Color.DarkGray
                .ColorScheme.Knob.RangeEnd.Color = Color.DarkGray
                .ColorScheme.Knob.RangeBorder.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MajorTickBorder.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MajorTickFill.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MinorTickBorder.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MinorTickFill.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.Label.Color = Color.DarkGray

                ' The slider container's background and border are both black, matching the
                ' general background, while its pointer and scale are all white.
                .ColorScheme.Slider.Container.Background.Color = Color.Black
                .ColorScheme.Slider.Container.Border.Color = Color.Black
                .ColorScheme.Slider.Pointer.Border.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerCapEnd.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerCapFill.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerEnd.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerFill.Color = Color.White

                .ColorScheme.Slider.Scale.MajorTickFill.Color = Color.White
                .ColorScheme.Slider.Scale.MajorTickBorder.Color = Color.White
                .ColorScheme.Slider.Scale.MinorTickFill.Color = Color.White
                .ColorScheme.Slider.Scale.MinorTickBorder.Color = Color.White
                .ColorScheme.Slider.Scale.Label.Color = Color.White

                ' The tray icon gets a black body color and a DarkGray frame; both skins use these
                ' same values.
                .ColorScheme.SysTray.NotifyIconColor.Color = Color.Black
                .ColorScheme.SysTray.NotifyIconFrame.Color = Color.DarkGray

                ' The system info panel is black here; the ocean skin sets it to blue.
                .ColorScheme.SysInfo.Background.Color = Color.Black
                .ColorScheme.SysInfo.Text.Color = Color.White

                ' The main frame and notify frame come from night-specific resources, while the
                ' about frame uses the unprefixed Frame_small resource.
                .Frame = My.Resources.Night_Frame_Main_ChillControlIV
                .FrameAbout = My.Resources.Frame_small
                .FrameNotify = My.Resources.Night_Frame_Notify
            End With
        Catch ex As Exception
            ' GetCurrentMethod().Name returns this method's own name, so the message reads "Error
            ' in InitializeSkin_NIGHT, " followed by the exception text and is shown with the
            ' error icon.
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

    ' skin 2: background color ocean blue, font white
    Private Sub InitializeSkin_OCEAN()
        ' As in the night skin, one Try covers the whole method, so a failure partway leaves
        ' myGraphics mixing ocean values with whatever was there before.
        Try
            With myGraphics


                ' Caps, notify, submenu, firmware base and window-control images use Ocean
                ' resources, while most hover and click states below reuse Night or unprefixed
                ' resources.
                .Buttons.LeftCap = My.Resources.Ocean_SubmenuButton_LeftCap
                .Buttons.RightCap = My.Resources.Ocean_SubmenuButton_RightCap
                .Buttons.LeftCapTransparency = My.Resources.Ocean_CloseButton_LeftCap
                .Buttons.RightCapTransparency = My.Resources.Ocean_CloseButton_RightCap
                .Buttons.Hover = My.Resources.SubmenuButton_Hover
                .Buttons.Click = My.Resources.SubmenuButton_Click
                ' The window-control click images here, and the firmware hover and click images
                ' below, are taken from Night resources, so both skins show the same pressed
                ' states for these buttons.
                .Buttons.ClickClose = My.Resources.Night_Close_Click
                .Buttons.ClickHelp = My.Resources.Night_Help_Click
                .Buttons.ClickMinimize = My.Resources.Night_Minimize_Click
                ' The notify button's base image is the ocean variant; its click and hover images
                ' on the next lines are shared with the night skin.
                .Buttons.Notify = My.Resources.Ocean_Close_Notify

                .Buttons.ClickNotify = My.Resources.Close_Notify_Click
                .Buttons.HoverNotify = My.Resources.Close_Notify_Hover

                .Buttons.Temperature1 = My.Resources.Ocean_SubmenuButton_1
                .Buttons.Temperature2 = My.Resources.Ocean_SubmenuButton_2
                .Buttons.TemperatureReset = My.Resources.Ocean_SubmenuButton_Reset
                .Buttons.Fan1 = My.Resources.Ocean_SubmenuButton_1
                .Buttons.Fan2 = My.Resources.Ocean_SubmenuButton_2
                .Buttons.FanReset = My.Resources.Ocean_SubmenuButton_Reset
                .Buttons.ClickReset = My.Resources.SubmenuButton_Click_Reset
                .Buttons.HoverReset = My.Resources.SubmenuButton_Hover_Reset
                .Buttons.FWBrowse = My.Resources.Ocean_Button_____
                .Buttons.FWMode = My.Resources.Ocean_Button_SetMode
                .Buttons.FWReset = My.Resources.Ocean_Button_Reset
                .Buttons.FWUpdate = My.Resources.Ocean_Button_Update
                .Buttons.HoverFW = My.Resources.Night_Button_FW_Hover
                .Buttons.ClickFW = My.Resources.Night_Button_FW_Click

                .Buttons.Close = My.Resources.Ocean_CloseButton
                .Buttons.Minimize = My.Resources.Ocean_MinimizeButton
                .Buttons.Help = My.Resources.Ocean_HelpButton

                .MenuButtons.LeftCap = My.Resources.Ocean_MenuButton_LeftCap
                .MenuButtons.RightCap = My.Resources.Ocean_MenuButton_RightCap

                ' Menu hover and click reuse the Night images, so the two skins' main menu buttons
                ' differ only in their caps and item faces.
                .MenuButtons.Hover = My.Resources.Night_MenuButton_Hover
                .MenuButtons.Click = My.Resources.Night_MenuButton_Click

                ' The dashboard and fan-control menu faces come from Ocean_SysInfoButton_*
                ' resources, not from Ocean_MenuButton_* like the other four menu items.
                .MenuButtons.Temperature = My.Resources.Ocean_SysInfoButton_Dashboard
                .MenuButtons.FanRPM = My.Resources.Ocean_MenuButton_FanRPM
                .MenuButtons.Graphs = My.Resources.Ocean_MenuButton_Graphs
                .MenuButtons.FanSetup = My.Resources.Ocean_SysInfoButton_Fan_Control
                .MenuButtons.SystemInfo = My.Resources.Ocean_MenuButton_SystemInfo
                .MenuButtons.SoftwareSetup = My.Resources.Ocean_MenuButton_Settings

                .CheckBox.CheckBox = My.Resources.Ocean_Checkbox
                .CheckBox.TickMark = My.Resources.Ocean_Checkmark

                ' The arrow hover and click images for the numeric up/down reuse Night resources;
                ' only the base image on the fifth line is ocean-specific.
                .NumericUpDown.HoverDown = My.Resources.Night_NumericDown_Hover
                .NumericUpDown.HoverUp = My.Resources.Night_NumericUp_Hover
                .NumericUpDown.ClickDown = My.Resources.Night_NumericDown_Click
                .NumericUpDown.ClickUp = My.Resources.Night_NumericUp_Click
                .NumericUpDown.NumericUpDown = My.Resources.Ocean_NumericUpDownButton
                .SysInfoButtons.LeftCap = My.Resources.Ocean_SysInfoButton_LeftCap
                .SysInfoButtons.RightCap = My.Resources.Ocean_SysInfoButton_RightCap
                .SysInfoButtons.CPU = My.Resources.Ocean_SysInfoButton_CPU
                .SysInfoButtons.BIOS = My.Resources.Ocean_SysInfoButton_BIOS
                .SysInfoButtons.OS = My.Resources.Ocean_SysInfoButton_OS
                .SysInfoButtons.MB = My.Resources.Ocean_SysInfoButton_Motherboard
                .SysInfoButtons.VGA = My.Resources.Ocean_SysInfoButton_VGA
                .SysInfoButtons.SC = My.Resources.Ocean_SysInfoButton_SoundCard

                .ColorScheme.Font = New Font("Verdana", 10, FontStyle.Regular)

                ' The general background stays black in this skin too; the blue appears only in
                ' the system info panel and in InfoBoxmain.
                .ColorScheme.General.Background.Color = Color.Black
                .ColorScheme.General.Text.Color = Color.White

                .ColorScheme.Fan.Container.Border.Color = Color.FromArgb(255, 51, 51, 51)
                .ColorScheme.Fan.Container.Background.Color = Color.Empty
                .ColorScheme.Fan.Gauge.Border.Color = Color.Empty
                .ColorScheme.Fan.Gauge.BackgroundEnd.Color = Color.Black
                .ColorScheme.Fan.Gauge.BackgroundFill.Color = Color.Black
                .ColorScheme.Fan.Gauge.BackFrameFill.Color = Color.FromArgb(255, 51, 51, 51)
                .ColorScheme.Fan.Gauge.BackFrameEnd.Color = Color.Black

                .ColorScheme.Fan.NumericDisplay.Text.Color = Color.White
                ' Dimmed fan text is FromArgb(255, 0, 68, 204), an opaque blue (no red, green 68,
                ' blue 204). The temperature display's dimmed text below keeps the night skin's
                ' dark gray.
                .ColorScheme.Fan.NumericDisplay.TextDimmed.Color = Color.FromArgb(255, 0, 68, 204)

                .ColorScheme.Fan.Pointer.Border.Color = Color.Gray
                .ColorScheme.Fan.Pointer.PointerFill.Color = Color.White
                .ColorScheme.Fan.Pointer.PointerEnd.Color = Color.White
                .ColorScheme.Fan.Pointer.PointerCapFill.Color = Color.White
                .ColorScheme.Fan.Pointer.PointerCapEnd.Color = Color.Black

                .ColorScheme.Fan.Scale.MajorTickFill.Color = Color.White
                .ColorScheme.Fan.Scale.MajorTickBorder.Color = Color.White
                .ColorScheme.Fan.Scale.MinorTickFill.Color = Color.White
                .ColorScheme.Fan.Scale.MinorTickBorder.Color = Color.White
                .ColorScheme.Fan.Scale.Label.Color = Color.White
                .ColorScheme.Fan.Label.Text.Color = Color.White

                .ColorScheme.Temperature.Container.Border.Color = Color.FromArgb(255, 51, 51, 51)
                .ColorScheme.Temperature.Container.Background.Color = Color.Empty
                .ColorScheme.Temperature.NumericDisplay.Text.Color = Color.White
                .ColorScheme.Temperature.NumericDisplay.TextDimmed.Color = Color.FromArgb(255, 51, 51, 51)
                .ColorScheme.Temperature.NumericDisplay.RangeOK.Color = Color.Green
                .ColorScheme.Temperature.NumericDisplay.RangeCaution.Color = Color.Yellow
                .ColorScheme.Temperature.NumericDisplay.RangeAlert.Color = Color.Red

                .ColorScheme.Chart.Background.Color = Color.Transparent
                .ColorScheme.Chart.Axis.Color = Color.White
                .ColorScheme.Chart.AxisText.Color = Color.White
                .ColorScheme.Chart.LegendBackground.Color = Color.Transparent
                .ColorScheme.Chart.LegendText.Color = Color.White
                .ColorScheme.Chart.ChartSeries1Color.Color = Color.FromArgb(255, 255, 255, 0)
                .ColorScheme.Chart.ChartSeriesShadow.Color = Color.White

                .ColorScheme.Knob.Text.Color = Color.White
                .ColorScheme.Knob.TextDimmed.Color = Color.FromArgb(255, 102, 102, 102)
                ' The knob body fill is Transparent here instead of black, with a black end color
                ' as in the night skin.
                .ColorScheme.Knob.KnobFill.Color = Color.Transparent
                .ColorScheme.Knob.KnobEnd.Color = Color.Black
                .ColorScheme.Knob.KnobCapFill.Color = Color.FromArgb(255, 102, 102, 102)
                .ColorScheme.Knob.KnobCapEnd.Color = Color.Black
                .ColorScheme.Knob.RangeFill.Color = Color.DarkGray
                .ColorScheme.Knob.RangeEnd.Color = Color.DarkGray
                .ColorScheme.Knob.RangeBorder.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MajorTickBorder.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MajorTickFill.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MinorTickBorder.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.MinorTickFill.Color = Color.DarkGray
                .ColorScheme.Knob.Scale.Label.Color = Color.DarkGray

                .ColorScheme.Slider.Container.Background.Color = Color.Black
                .ColorScheme.Slider.Container.Border.Color = Color.Black
                .ColorScheme.Slider.Pointer.Border.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerCapEnd.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerCapFill.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerEnd.Color = Color.White
                .ColorScheme.Slider.Pointer.PointerFill.Color = Color.White

                .ColorScheme.Slider.Scale.MajorTickFill.Color = Color.White
                .ColorScheme.Slider.Scale.MajorTickBorder.Color = Color.White
                .ColorScheme.Slider.Scale.MinorTickFill.Color = Color.White
                .ColorScheme.Slider.Scale.MinorTickBorder.Color = Color.White
                .ColorScheme.Slider.Scale.Label.Color = Color.White

                .ColorScheme.SysTray.NotifyIconColor.Color = Color.Black
                .ColorScheme.SysTray.NotifyIconFrame.Color = Color.DarkGray

                ' The SysInfo background FromArgb(255, 0, 51, 153) is an opaque dark blue: no red,
                ' green 51, blue 153.
                .ColorScheme.SysInfo.Background.Color = Color.FromArgb(255, 0, 51, 153)
                .ColorScheme.SysInfo.Text.Color = Color.White

                ' This is the only line in either skin that sets a control property directly
                ' rather than a myGraphics slot, and it uses the same dark blue as SysInfo. The
                ' night skin never sets InfoBoxmain.BackColor, so switching back to night leaves
                ' this blue in place unless other code changes it.
                InfoBoxmain.BackColor = Color.FromArgb(255, 0, 51, 153)

                ' The about frame uses its own ocean resource here, whereas the night skin uses
                ' the unprefixed Frame_small.
                .Frame = My.Resources.Ocean_Frame_Main_ChillControlIV
                .FrameAbout = My.Resources.Frame_small_ocean
                .FrameNotify = My.Resources.Ocean_Frame_Notify

            End With

        Catch ex As Exception
            ' Errors are reported the same way as in the night skin; the reflected name here is
            ' InitializeSkin_OCEAN.
            NotifyMsg("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", " & ex.Message, My.Resources.iconError)
        End Try
    End Sub

#End Region

End Class
End Namespace
