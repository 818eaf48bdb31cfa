Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading

Namespace RENSAZO.UI
    ''' <summary>
    ''' Notification window: shows the message in the lower right corner above other windows and
    ''' closes itself after 10 seconds.
    ''' </summary>
    Public Class Notify
        Inherits Window
        ''' <summary>
        ''' Tick is raised on the dispatcher thread that created the timer, the window's UI thread,
        ''' so CloseNotify may call Close directly.
        ''' </summary>
        Private CloseTimer As New DispatcherTimer With {.Interval = New TimeSpan(0, 0, 10)}

        Public Sub New(ByVal type As Core.MessageType, ByVal message As String)
            Select Case type
                Case Core.MessageType.ErrorMessage
                    Title = "Error"
                Case Core.MessageType.WarningMessage
                    Title = "Warning"
                Case Else
                    Title = "Message"
            End Select
            Content = New TextBlock With {.Text = message, .Margin = New Thickness(10), .TextWrapping = TextWrapping.Wrap}
            Width = 300
            Height = 100
            WindowStyle = WindowStyle.ToolWindow
            Topmost = True
            ' With ShowActivated False the window appears without taking focus from the window the
            ' user is working in.
            ShowActivated = False
            ' WorkArea excludes the taskbar, so the window's right and bottom edges meet it; a
            ' work area ending at 1920 by 1040 gives Left 1620 and Top 940.
            Left = SystemParameters.WorkArea.Right - Width
            Top = SystemParameters.WorkArea.Bottom - Height
            AddHandler CloseTimer.Tick, AddressOf CloseNotify
            CloseTimer.Start()
            Show()
        End Sub

        Private Sub CloseNotify()
            CloseTimer.Stop()
            Close()
        End Sub
    End Class
End Namespace
