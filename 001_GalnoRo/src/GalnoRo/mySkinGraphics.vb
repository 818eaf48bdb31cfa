Imports System.Drawing

Namespace GalnoRo

''' <summary>
''' Images and colours of one skin, filled by InitializeSkin_NIGHT or InitializeSkin_OCEAN.
''' </summary>
Public Structure mySkinGraphics
    ''' <summary>
    ''' Image, like Font below, is a reference type, so copying a skin structure copies only
    ''' references: every copy draws the same image objects, and disposing one through any copy
    ''' affects them all.
    ''' </summary>
    Public Buttons As mySkinButtons
    Public MenuButtons As mySkinMenuButtons
    Public SysInfoButtons As mySkinSysInfoButtons
    Public CheckBox As mySkinCheckBox
    Public NumericUpDown As mySkinNumericUpDown
    ''' <summary>
    ''' All nesting here is by value, so a colour is set through a local variable, as in
    ''' scheme.Fan.Gauge.Border.Color = Color.Red. VB rejects that assignment when the chain passes
    ''' through a property or function result, because it would change a temporary copy.
    ''' </summary>
    Public ColorScheme As mySkinColorScheme
    Public Frame As Image
    Public FrameAbout As Image
    Public FrameNotify As Image
End Structure

Public Structure mySkinButtons
    ''' <summary>
    ''' Each button family has its own LeftCap and RightCap, and the menu and system-information
    ''' structures below carry separate caps, so a skin must fill all three pairs.
    ''' </summary>
    Public LeftCap As Image
    Public RightCap As Image
    Public LeftCapTransparency As Image
    Public RightCapTransparency As Image
    Public Click As Image
    Public ClickClose As Image
    Public ClickHelp As Image
    Public ClickMinimize As Image
    Public ClickNotify As Image
    Public ClickReset As Image
    Public ClickFW As Image
    Public Hover As Image
    Public HoverNotify As Image
    Public HoverReset As Image
    Public HoverFW As Image
    Public Temperature1 As Image
    Public Temperature2 As Image
    Public TemperatureReset As Image
    Public Fan1 As Image
    Public Fan2 As Image
    Public FanReset As Image
    Public FWBrowse As Image
    Public FWMode As Image
    Public FWReset As Image
    Public FWUpdate As Image
    Public Close As Image
    Public Minimize As Image
    Public Help As Image
    Public Notify As Image
End Structure

Public Structure mySkinMenuButtons
    Public LeftCap As Image
    Public RightCap As Image
    Public Hover As Image
    Public Click As Image
    Public Temperature As Image
    Public FanRPM As Image
    Public Graphs As Image
    Public FanSetup As Image
    Public SystemInfo As Image
    Public SoftwareSetup As Image
End Structure

Public Structure mySkinSysInfoButtons
    Public LeftCap As Image
    Public RightCap As Image
    Public CPU As Image
    Public BIOS As Image
    Public OS As Image
    Public MB As Image
    Public VGA As Image
    Public SC As Image
End Structure

Public Structure mySkinCheckBox
    Public CheckBox As Image
    Public TickMark As Image
End Structure

Public Structure mySkinNumericUpDown
    Public NumericUpDown As Image
    Public HoverUp As Image
    Public HoverDown As Image
    Public ClickUp As Image
    Public ClickDown As Image
End Structure

''' <summary>
''' Wrapping the Color in a structure means any entry a skin does not set keeps the default Color
''' value, which equals Color.Empty (all channels zero, alpha zero).
''' </summary>
Public Structure mySkinColor
    Public Color As Color
End Structure

Public Structure mySkinColorScheme
    ''' <summary>
    ''' Font is a reference type as well, so the scheme holds the same font object that was assigned
    ''' to it.
    ''' </summary>
    Public Font As Font
    Public General As mySkinGeneralColors
    Public Fan As mySkinFanColors
    Public Temperature As mySkinTemperatureColors
    Public Chart As mySkinChartColors
    Public Knob As mySkinKnobColors
    Public Slider As mySkinSliderColors
    Public SysTray As mySkinSysTrayColors
    ''' <summary>
    ''' System information reuses the general pair, a Background and a Text colour, as its own
    ''' separate copy.
    ''' </summary>
    Public SysInfo As mySkinGeneralColors
End Structure

Public Structure mySkinGeneralColors
    Public Background As mySkinColor
    Public Text As mySkinColor
End Structure

''' <summary>
''' Fan, Temperature and Slider colours each embed this pair independently, so changing one border
''' leaves the other two unchanged.
''' </summary>
Public Structure mySkinContainerColors
    Public Border As mySkinColor
    Public Background As mySkinColor
End Structure

Public Structure mySkinGaugeColors
    Public Border As mySkinColor
    Public BackgroundFill As mySkinColor
    Public BackgroundEnd As mySkinColor
    Public BackFrameFill As mySkinColor
    Public BackFrameEnd As mySkinColor
End Structure

''' <summary>
''' Numeric display colours appear in both Fan and Temperature, again as separate copies.
''' </summary>
Public Structure mySkinNumericDisplayColors
    Public Text As mySkinColor
    Public TextDimmed As mySkinColor
    Public RangeOK As mySkinColor
    Public RangeCaution As mySkinColor
    Public RangeAlert As mySkinColor
End Structure

''' <summary>
''' Fan and Slider share this type, and each holds its own copy.
''' </summary>
Public Structure mySkinPointerColors
    Public Border As mySkinColor
    Public PointerFill As mySkinColor
    Public PointerEnd As mySkinColor
    Public PointerCapFill As mySkinColor
    Public PointerCapEnd As mySkinColor
End Structure

''' <summary>
''' Fan, Knob and Slider each hold their own copy of these scale colours, so a skin that wants one
''' look for all three must set each one.
''' </summary>
Public Structure mySkinScaleColors
    Public MajorTickFill As mySkinColor
    Public MajorTickBorder As mySkinColor
    Public MinorTickFill As mySkinColor
    Public MinorTickBorder As mySkinColor
    Public Label As mySkinColor
End Structure

Public Structure mySkinLabelColors
    Public Text As mySkinColor
End Structure

Public Structure mySkinFanColors
    Public Container As mySkinContainerColors
    Public Gauge As mySkinGaugeColors
    Public NumericDisplay As mySkinNumericDisplayColors
    Public Pointer As mySkinPointerColors
    Public Scale As mySkinScaleColors
    Public Label As mySkinLabelColors
End Structure

''' <summary>
''' Temperature colours have only a container and a numeric display, with no gauge, pointer or scale
''' entries.
''' </summary>
Public Structure mySkinTemperatureColors
    Public Container As mySkinContainerColors
    Public NumericDisplay As mySkinNumericDisplayColors
End Structure

Public Structure mySkinChartColors
    Public Background As mySkinColor
    Public Axis As mySkinColor
    Public AxisText As mySkinColor
    Public LegendBackground As mySkinColor
    Public LegendText As mySkinColor
    ''' <summary>
    ''' The chart scheme names a single series colour, plus one shadow colour.
    ''' </summary>
    Public ChartSeries1Color As mySkinColor
    Public ChartSeriesShadow As mySkinColor
End Structure

Public Structure mySkinKnobColors
    Public Text As mySkinColor
    Public TextDimmed As mySkinColor
    Public KnobFill As mySkinColor
    Public KnobEnd As mySkinColor
    Public KnobCapFill As mySkinColor
    Public KnobCapEnd As mySkinColor
    Public RangeFill As mySkinColor
    Public RangeEnd As mySkinColor
    Public RangeBorder As mySkinColor
    Public Scale As mySkinScaleColors
End Structure

Public Structure mySkinSliderColors
    Public Container As mySkinContainerColors
    Public Pointer As mySkinPointerColors
    Public Scale As mySkinScaleColors
End Structure

Public Structure mySkinSysTrayColors
    Public NotifyIconColor As mySkinColor
    Public NotifyIconFrame As mySkinColor
End Structure

End Namespace
