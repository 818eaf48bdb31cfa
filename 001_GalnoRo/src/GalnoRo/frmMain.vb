' Declares the members of the main window's form class: a timer, panels, gauge and chart controls,
' picture boxes with labels, string arrays for system details, settings, skin and
' temperature-conversion objects, log file paths, a drag offset and a native icon-release call.
' Every control field is declared WithEvents, so any Sub in this class can bind to its events with
' a Handles clause. Reassigning such a field moves those bindings to the new object. Because the
' class is Partial, these members are visible to every other part of frmMain without being
' declared again.
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Dundas.Charting.ChartTypes

Namespace GalnoRo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An IContainer disposes every component added to it when it is itself disposed, so components
    ''' registered here are released together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can read and update the
    ''' gauges, chart and panels directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanelFanRPM As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each gauge container is a separate control that can hold its own gauges, so the two fan
    ''' gauges are updated independently.
    ''' </summary>
    Friend WithEvents FanGauge2 As Dundas.Gauges.WinControl.GaugeContainer
    Friend WithEvents FanGauge1 As Dundas.Gauges.WinControl.GaugeContainer
    Friend WithEvents PanelTemperature As System.Windows.Forms.Panel
    Friend WithEvents PanelGraphs As System.Windows.Forms.Panel
    Friend WithEvents TempGauge2 As Dundas.Gauges.WinControl.GaugeContainer
    Friend WithEvents FanChart As Dundas.Charting.WinControl.Chart
    Friend WithEvents PanelSettings As System.Windows.Forms.Panel
    ''' <summary>
    ''' PictureBox raises Click, MouseDown and MouseUp but draws no pressed, hover or selected state
    ''' itself, so any button appearance comes from the image assigned to it.
    ''' </summary>
    Friend WithEvents menuButton_capL As System.Windows.Forms.PictureBox
    Friend WithEvents menuButton_temperature As System.Windows.Forms.PictureBox
    Friend WithEvents menuButton_fanrpm As System.Windows.Forms.PictureBox
    Friend WithEvents menuButton_graphs As System.Windows.Forms.PictureBox
    Friend WithEvents menuButton_settings As System.Windows.Forms.PictureBox
    Friend WithEvents menuButton_capR As System.Windows.Forms.PictureBox
    Friend WithEvents minimizeButton As System.Windows.Forms.PictureBox
    Friend WithEvents closeButton As System.Windows.Forms.PictureBox
    Friend WithEvents minimizeButton_capL As System.Windows.Forms.PictureBox
    Friend WithEvents closeButton_capR As System.Windows.Forms.PictureBox
    Friend WithEvents menuButton_systeminfo As System.Windows.Forms.PictureBox
    Friend WithEvents menuButton_fansettings As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A PictureBox keeps no checked value, so the checked state of each of these picture-box check
    ''' boxes has to be stored and redrawn by code; the matching Label is a separate control with
    ''' its own events.
    ''' </summary>
    Friend WithEvents myCheckBox_Fahrenheit As System.Windows.Forms.PictureBox
    Friend WithEvents myCheckBoxLabel_Fahrenheit As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_Minimized As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_Minimized As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_EnableLED As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_EnableLED As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_EnableLog As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_EnableLog As System.Windows.Forms.PictureBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_Startup As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_Startup As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_EnableLCD As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_EnableLCD As System.Windows.Forms.PictureBox
    Friend WithEvents myCheckBoxLabel_LCDT1 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDT1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_LCDT2 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDT2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_LCDT4 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDT4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents subMenuButton_Reset As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_TempReset_RightCap As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_TempReset_LeftCap As System.Windows.Forms.PictureBox
    Friend WithEvents FanSoundIcon As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' These arrays are declared without a size, so they stay Nothing until an array is assigned;
    ''' indexing one before that throws a NullReferenceException.
    ''' </summary>
    Public Info_CPU() As String
    Public Info_VGA() As String
    Public Info_OS() As String
    Public Info_BIOS() As String
    Public Info_MB() As String

    'so we can show notifications for "x" number of seconds

    Private myRENSAZO As myRENSAZOSettings

    'paint a custom style to my form
    Friend myGraphics As mySkinGraphics

    'so we can detect when our form is closing and stop writing data


    Private myLogFile As String
    ''' <summary>
    ''' Both log file paths are Nothing until assigned, so code that writes a log must set the path
    ''' first.
    ''' </summary>
    Private myErrorLogFile As String

    'my system tray menu

    Private ButtonPressed As myButtonStatus

    'so the user saves changes to the settings

    'to convert temperature to fahrenheit (or celsius)
    Private TemperatureConversion As myTemperatureConverter

    'allows me to access my temp gauges easily from code

    'to move my window
    Private mouseOffset As Point


    ''' <summary>
    ''' Binds the user32 DestroyIcon function, which frees a native icon handle and returns False on
    ''' failure; a handle passed to it must not be used afterwards by any Icon or call.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="DestroyIcon")> _
    Private Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean
    End Function

End Class
End Namespace
