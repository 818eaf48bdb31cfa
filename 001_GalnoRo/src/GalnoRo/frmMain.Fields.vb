' Holds the main form's shared state: a settings file object, two tray icon slots, a tray context
' menu and its items, collections of gauges and buttons, and flags used across the partial class.
' The constructor builds the designer controls, and Dispose releases the designer's component
' container before the base form cleans up.
Imports System.Resources
Imports System.Drawing.Imaging

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The path is built from the executable's folder, so the settings file is found there whatever
    ''' the current working directory is.
    ''' </summary>
    Dim objIniFile As New IniFile(System.Windows.Forms.Application.StartupPath & "\CCIVSettings.ini")  'building Inifile object to refer to (CCIV settings.ini)
    Public msgcountdown As Integer = 0 'Determines the amount of time (in 3 sec. intervals) that the upper left message box should be displayed for.
    '============================================================================================================================================
    '= Declares updateable form classes =
    '============================================================================================================================================

    Private SystrayIcons(1) As NotifyIcon
    Public ProgramIsClosing = False
    Public FirmwareUpdate = False
    Private pointIndex As Integer = 0
    Public myShutDown As Boolean = False
    Public shutdowntime As Integer = 10
    Private myMenu As New ContextMenu ' Create the Underlying Notify Icon Menu
    Private itemMode As New System.Windows.Forms.MenuItem("Mode selection...")
    Private itemPerformance As New System.Windows.Forms.MenuItem("Extreme")
    Private itemSilent As New System.Windows.Forms.MenuItem("Silent")
    Private itemUser As New System.Windows.Forms.MenuItem("Custom")
    Private itemSkin As New System.Windows.Forms.MenuItem("Skin selection...")
    Private itemNight As New System.Windows.Forms.MenuItem("Black")
    Private itemOcean As New System.Windows.Forms.MenuItem("Blue")
    ''' <summary>
    ''' A MenuItem whose caption is a single hyphen is drawn as a separator line rather than a
    ''' clickable entry.
    ''' </summary>
    Private itemLine As New System.Windows.Forms.MenuItem("-")
    Private itemSystemInfo As New System.Windows.Forms.MenuItem("System Info...")
    Private itemAbout As New System.Windows.Forms.MenuItem("About...")
    Private itemHelp As New System.Windows.Forms.MenuItem("Help...")
    Private itemLine2 As New System.Windows.Forms.MenuItem("-")
    Private itemOpen As New System.Windows.Forms.MenuItem("Open Control Panel")
    Private itemRestore As New System.Windows.Forms.MenuItem("Restore factory default")
    Private itemUpdate As New System.Windows.Forms.MenuItem("Updates SW/FW...")
    Private itemLine3 As New System.Windows.Forms.MenuItem("-")
    Private itemExit As New System.Windows.Forms.MenuItem("Exit")

    ''' <summary>
    ''' One Random instance is kept for the form's lifetime rather than created per use.
    ''' </summary>
    Private random As System.Random = New System.Random()
    Private SettingsChanged As Boolean = True

    ''' <summary>
    ''' Microsoft.VisualBasic.Collection is indexed from 1, not 0.
    ''' </summary>
    Public TempGaugeCollection As New Microsoft.VisualBasic.Collection
    Public FanGaugeCollection As New Microsoft.VisualBasic.Collection
    Public MenuButtonCollection As New Microsoft.VisualBasic.Collection
    Public TempButtonCollection As New Microsoft.VisualBasic.Collection
    Public FanButtonCollection As New Microsoft.VisualBasic.Collection

    Private isMouseDown As Boolean = False


    Private nonNumberEntered As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so the designer-created controls exist before any other
    ''' code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
