Namespace GalnoRo
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_LCDT3 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDT3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_LCDF2 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDF2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_LCDF4 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDF4 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_LCDF3 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDF3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_LCDF1 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_LCDF1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents myTextBox_LCDUser As System.Windows.Forms.TextBox
    Friend WithEvents myCheckBox_LCDUser As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDown_LogInterval As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_LogInterval As System.Windows.Forms.TextBox
    Friend WithEvents PanelSystemInfo As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDown_Statistics As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_Statistics As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_FanOFF As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox_FanName As System.Windows.Forms.TextBox
    Friend WithEvents subMenuButton_FCapL As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_FCapR As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_F1 As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_F2 As System.Windows.Forms.PictureBox
    Friend WithEvents Slider_FanSpeed As Dundas.Gauges.WinControl.GaugeContainer
    Friend WithEvents ModeKnob As Dundas.Gauges.WinControl.GaugeContainer
    Friend WithEvents helpButton As System.Windows.Forms.PictureBox
    Friend WithEvents Timer_LogEntry As System.Windows.Forms.Timer
    Friend WithEvents subMenuButton_T2 As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_T1 As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_TCapR As System.Windows.Forms.PictureBox
    Friend WithEvents subMenuButton_TCapL As System.Windows.Forms.PictureBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_DisplayInTaskbar As System.Windows.Forms.PictureBox
    Friend WithEvents Panel20 As System.Windows.Forms.Panel

End Class
End Namespace
