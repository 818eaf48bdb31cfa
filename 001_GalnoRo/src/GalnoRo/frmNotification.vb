Namespace GalnoRo
''' <summary>
''' The popup NotifyMsg fills: an icon and a message in the upper left corner of the screen. It
''' hides itself myNOTIFYSHOW milliseconds after that value is set.
''' </summary>
Public Class frmNotification

    Private myShowTime As Integer

    Public Property myNOTIFYSHOW() As Integer
        Get
            Return myShowTime
        End Get
        Set(ByVal value As Integer)
            ' Setting it again while the popup shows starts the time over.
            myShowTime = value
            TimerNotify.Stop()
            If value > 0 Then
                TimerNotify.Interval = value
                TimerNotify.Start()
            End If
        End Set
    End Property

    ' The popup does not take the focus from the window being worked in.
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub TimerNotify_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerNotify.Tick
        TimerNotify.Stop()
        Me.Hide()
    End Sub

End Class
End Namespace
