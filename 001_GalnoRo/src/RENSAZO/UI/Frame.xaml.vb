Imports System.Windows
Imports System.Windows.Controls

Imports RENSAZO.ZENMEVO

Namespace RENSAZO.UI
    ''' <summary>
    ''' Main window: the profile knob, one button per page, and ContentFrame, which shows the page.
    ''' </summary>
    Partial Public Class Frame
        Inherits Window

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Shows the page named by its class name. The pages are read from MyApplication each time,
        ''' because the reset buttons replace them.
        ''' </summary>
        Public Sub ChangeWindow(ByVal name As String)
            Select Case name
                Case "Dashboard"
                    ContentFrame.Navigate(MyApplication.hDashboard)
                Case "GraphPage"
                    ContentFrame.Navigate(MyApplication.hGraph)
                Case "FanControl"
                    ContentFrame.Navigate(MyApplication.hFanControl)
                Case "LightControl"
                    ContentFrame.Navigate(MyApplication.hLightControl)
                Case "Settings"
                    ContentFrame.Navigate(MyApplication.hSettings)
            End Select
        End Sub

        Private Sub PageButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ChangeWindow(CType(sender, Button).Tag)
        End Sub

        ''' <summary>
        ''' When first shown, the knob shows the profile names and stands on the running profile.
        ''' </summary>
        Private Sub Frame_Loaded() Handles Me.Loaded
            KnobControl.ExtremeName = "Trigger"
            KnobControl.SilentName = "Trigger"
            KnobControl.CustomName = "Trigger"
            With MyApplication.AppSettings.ProfileSettings
                KnobControl.CurrentSwitchPosition = [Enum].Parse(GetType(Core.ProfileMgmt.ProfileType), .GetDefaultName(.CurrentProfile))
            End With
        End Sub

        ''' <summary>
        ''' Turning the knob makes its profile the running one: the fan-control page shows it and
        ''' every device receives it.
        ''' </summary>
        Private Sub KnobControl_SwitchPositionChanged(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles KnobControl.SwitchPositionChanged
            MyApplication.hFanControl.fanControlObj.SelectedProfile = MyApplication.AppSettings.ProfileSettings(KnobControl.CurrentSwitchPosition.ToString)
            MyApplication.SendProfileData()
        End Sub

        ''' <summary>
        ''' Closing only hides the window; the tray icon shows it again or ends the program.
        ''' </summary>
        Private Sub Frame_Closing(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles Me.Closing
            e.Cancel = True
            Hide()
        End Sub
    End Class
End Namespace
