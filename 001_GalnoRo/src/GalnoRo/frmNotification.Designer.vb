Namespace GalnoRo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotification
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents NotifyMsgIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblNotifyMessage As System.Windows.Forms.Label
    Friend WithEvents TimerNotify As System.Windows.Forms.Timer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.NotifyMsgIcon = New System.Windows.Forms.PictureBox()
        Me.lblNotifyMessage = New System.Windows.Forms.Label()
        Me.TimerNotify = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'NotifyMsgIcon
        '
        Me.NotifyMsgIcon.BackColor = System.Drawing.Color.Transparent
        Me.NotifyMsgIcon.Location = New System.Drawing.Point(12, 24)
        Me.NotifyMsgIcon.Name = "NotifyMsgIcon"
        Me.NotifyMsgIcon.Size = New System.Drawing.Size(32, 32)
        Me.NotifyMsgIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'lblNotifyMessage
        '
        Me.lblNotifyMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblNotifyMessage.ForeColor = System.Drawing.Color.White
        Me.lblNotifyMessage.Location = New System.Drawing.Point(52, 8)
        Me.lblNotifyMessage.Name = "lblNotifyMessage"
        Me.lblNotifyMessage.Size = New System.Drawing.Size(238, 64)
        Me.lblNotifyMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TimerNotify
        '
        Me.TimerNotify.Interval = 1000
        '
        'frmNotification
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(300, 80)
        Me.Controls.Add(Me.NotifyMsgIcon)
        Me.Controls.Add(Me.lblNotifyMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(10, 10)
        Me.Name = "frmNotification"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Notification"
        Me.TopMost = True
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
