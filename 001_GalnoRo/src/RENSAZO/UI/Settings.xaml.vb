' A settings page that shows the shared application settings in its controls and writes every user
' change back to them. The constructor binds the two revision labels to a RevisionClass instance,
' fills each control from ZENMEVO.MyApplication.AppSettings and calls ApplySettings. Slider and
' selection events raised during that filling are ignored, because SettingChanged returns until
' the page is loaded. After loading, any change copies every control back, reapplies the settings
' and refreshes the unit and fan diagram.
Imports System.Linq.Expressions
Imports System.IO.Ports
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms

Namespace RENSAZO.UI
Partial Public Class Settings : Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' The list is taken from the skin settings when the page is constructed and becomes the skin
    ''' box's items.
    ''' </summary>
    Dim Skins As ArrayList = ZENMEVO.MyApplication.AppSettings.SkinSettings.ListofSkins
    ''' <summary>
    ''' The source for the two OneWay revision bindings, so the labels follow its SWVersion and
    ''' FWVersion values.
    ''' </summary>
    Public Revision As New RevisionClass

    Public Sub New()
        Me.InitializeComponent() 'initialize the parts   
        Dim VersionBinding As New Data.Binding("SWVersion")
        VersionBinding.Source = Revision
        VersionBinding.Mode = Data.BindingMode.OneWay
        SWRevNumberLabel.SetBinding(ContentControl.ContentProperty, VersionBinding)

        Dim VersionBinding2 As New Data.Binding("FWVersion")
        VersionBinding2.Source = Revision
        VersionBinding2.Mode = Data.BindingMode.OneWay
        FWRevNumberLabel.SetBinding(ContentControl.ContentProperty, VersionBinding2)

        SkinSelectBox.ItemsSource = Skins
        With ZENMEVO.MyApplication.AppSettings.AppSettings
            SkinSelectBox.SelectedItem = ZENMEVO.MyApplication.AppSettings.SkinSettings.DefaultSkin
            FahrenheitCheckBox.IsChecked = .IsFahrenheit
            MinimizedCheckBox.IsChecked = .IsRunMinimized
            AutostartCheckBox.IsChecked = .IsRunAtStartup
            PWMCheckBox.IsChecked = .IsPWMFanControl
            LogCheckBox.IsChecked = .IsEnableLog
            LogSlider.Value = .LogTime
            StatisticsSlider.Value = .StatisticTime
            LiquidTempNotifyCheckBox.IsChecked = .IsLiquidNotify
            LiquidTempNotifySlider.Value = .LiquidNotifyTemp
            LiquidTempNotifyToleranceSlider.Value = .LiquidNotifyTol
            FanSpeedNotifyCheckBox.IsChecked = .IsFanSpeedNotify
            FanSpeedNotifySlider.Value = .FanSpeedNotifySpeed
            FanSpeedNotifyToleranceSlider.Value = .FanSpeedNotifyTol
        End With
        ' Runs once at construction so the fan type and startup entry match the stored settings
        ' before the user changes anything.
        ApplySettings()
    End Sub

    ''' <summary>
    ''' A change by the user (the page is loaded then) goes into the settings, which MainLoop saves
    ''' every second. The liquid limit and tolerance are kept in Celsius; the skin applies at the
    ''' next start.
    ''' </summary>
    Private Sub SettingChanged() Handles SkinSelectBox.SelectionChanged, FahrenheitCheckBox.Click, MinimizedCheckBox.Click, AutostartCheckBox.Click, PWMCheckBox.Click, LogCheckBox.Click, LogSlider.ValueChanged, StatisticsSlider.ValueChanged, LiquidTempNotifyCheckBox.Click, LiquidTempNotifySlider.ValueChanged, LiquidTempNotifyToleranceSlider.ValueChanged, FanSpeedNotifyCheckBox.Click, FanSpeedNotifySlider.ValueChanged, FanSpeedNotifyToleranceSlider.ValueChanged
        ' Without this guard, setting slider values and the skin selection in the constructor
        ' would fire this handler and write half-filled controls back.
        If Not IsLoaded Then Exit Sub
        ZENMEVO.MyApplication.AppSettings.SkinSettings.DefaultSkin = SkinSelectBox.SelectedItem
        With ZENMEVO.MyApplication.AppSettings.AppSettings
            .IsFahrenheit = FahrenheitCheckBox.IsChecked
            .IsRunMinimized = MinimizedCheckBox.IsChecked
            .IsRunAtStartup = AutostartCheckBox.IsChecked
            .IsPWMFanControl = PWMCheckBox.IsChecked
            .IsEnableLog = LogCheckBox.IsChecked
            .LogTime = LogSlider.Value
            .StatisticTime = StatisticsSlider.Value
            .IsLiquidNotify = LiquidTempNotifyCheckBox.IsChecked
            .LiquidNotifyTemp = LiquidTempNotifySlider.Value
            .LiquidNotifyTol = LiquidTempNotifyToleranceSlider.Value
            .IsFanSpeedNotify = FanSpeedNotifyCheckBox.IsChecked
            .FanSpeedNotifySpeed = FanSpeedNotifySlider.Value
            .FanSpeedNotifyTol = FanSpeedNotifyToleranceSlider.Value
        End With
        ApplySettings()
        ' Unit labels, ranges and the fan curve follow the unit at once.
        ZENMEVO.MyApplication.TempUnit.UnitDegree = ""
        ZENMEVO.MyApplication.hFanControl.UpdateDiagram()
    End Sub

    ''' <summary>
    ''' Settings the devices and Windows hold: the fan type goes out in the next RUNTIME frame (0
    ''' PWM, 1 power), and the program is entered in or removed from the user's startup programs.
    ''' </summary>
    Private Sub ApplySettings()
        ' The assembly name is the value name in the Run key, so adding and removing the entry
        ' address the same value.
        Dim AppName As String = Reflection.Assembly.GetExecutingAssembly.GetName.Name
        With ZENMEVO.MyApplication.AppSettings.AppSettings
            ZENMEVO.MyApplication.TxData.fanType = If(.IsPWMFanControl, 0, 1)
            ' CreateSubKey opens the key or creates it if absent; the Using block closes it again.
            Using RunKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
                If .IsRunAtStartup Then
                    ' The path is quoted so Windows can start it from a folder whose name contains
                    ' spaces.
                    RunKey.SetValue(AppName, """" & Reflection.Assembly.GetExecutingAssembly.Location & """")
                Else
                    ' Passing False makes removal a no-op when the value was never written.
                    RunKey.DeleteValue(AppName, False)
                End If
            End Using
        End With
    End Sub

    Private Sub GeneralSettingResetButton_Click(sender As Object, e As RoutedEventArgs) Handles GeneralSettingResetButton.Click
        ' Only the general settings return to AppSetup defaults; the chosen skin in SkinSettings
        ' is kept.
        ZENMEVO.MyApplication.AppSettings.AppSettings = New Core.AppSetup()
        ' The new page's constructor reads the defaults into its controls and applies them to the
        ' fan type and Run key.
        ZENMEVO.MyApplication.hSettings = New Settings()
        ZENMEVO.MyApplication.hFrame.ChangeWindow("Settings")
    End Sub
End Class
End Namespace
