Imports RENSAZO.ZENMEVO

Namespace RENSAZO.UI
    ''' <summary>
    ''' Popup of the fan-control page. It is opened with TxData.Manual on, so every reading tick
    ''' sends the slider's fan speed (percent) to the devices; closing it ends manual mode.
    ''' </summary>
    Partial Public Class FanControlPopup

        Public Sub New()
            InitializeComponent()
            FanSpeedSlider.Value = MyApplication.TxData.FanSpeed
        End Sub

        Private Sub FanSpeedSlider_ValueChanged() Handles FanSpeedSlider.ValueChanged
            MyApplication.TxData.FanSpeed = CByte(FanSpeedSlider.Value)
        End Sub

        Private Sub CloseButton_Click() Handles FanControlPopupCloseButton.Click
            MyApplication.hFanControl.popUpFrame.Close()
        End Sub

        ''' <summary>
        ''' Runs however the popup window is closed. A device holds an override speed until it gets
        ''' a profile, so the running profile is sent again.
        ''' </summary>
        Private Sub FanControlPopup_Unloaded() Handles Me.Unloaded
            MyApplication.TxData.Manual = False
            MyApplication.SendProfileData()
        End Sub
    End Class
End Namespace
