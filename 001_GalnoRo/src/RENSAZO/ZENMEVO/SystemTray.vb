Imports System.Windows.Forms

Namespace RENSAZO.ZENMEVO
    ''' <summary>
    ''' Tray icon: its tip names the running profile from the settings, a double-click or Open shows
    ''' the main window (hidden when the settings start the program minimized), Exit ends the
    ''' program, and the icon is removed when the program exits.
    ''' </summary>
    Public Class SystemTray
        Private Settings As Core.SharedData
        Private TrayIcon As New NotifyIcon

        Public Sub New(ByVal data As Core.SharedData)
            Settings = data
            TrayIcon.Icon = System.Drawing.Icon.ExtractAssociatedIcon(Reflection.Assembly.GetExecutingAssembly.Location)
            TrayIcon.ContextMenu = New ContextMenu(New MenuItem() {New MenuItem("Open", AddressOf OpenFrame), New MenuItem("Exit", AddressOf ExitApplication)})
            AddHandler TrayIcon.DoubleClick, AddressOf OpenFrame
            AddHandler TrayIcon.MouseMove, AddressOf ShowTip
            AddHandler Application.Current.Exit, AddressOf RemoveIcon
            ShowTip()
            TrayIcon.Visible = True
        End Sub

        Private Sub ShowTip()
            TrayIcon.Text = Reflection.Assembly.GetExecutingAssembly.GetName.Name & " - " & Settings.ProfileSettings.CurrentProfile
        End Sub

        Private Sub OpenFrame()
            hFrame.ShowInTaskbar = True
            hFrame.Show()
            hFrame.WindowState = System.Windows.WindowState.Normal
            hFrame.Activate()
        End Sub

        Private Sub ExitApplication()
            Application.Current.Shutdown()
        End Sub

        Private Sub RemoveIcon()
            TrayIcon.Dispose()
        End Sub
    End Class
End Namespace
