Namespace GalnoRo
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDown_TempStatistics As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_TempStatistics As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_TempName As System.Windows.Forms.TextBox
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDown_ColorB As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDown_ColorG As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_ColorG As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_ColorR As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_ColorR As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDownTextBox_ColorB As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents myTextBox_LCDUser2 As System.Windows.Forms.TextBox
    Friend WithEvents PanelFWUpdate As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button_FW_LeftCap As System.Windows.Forms.PictureBox
    Friend WithEvents Button_FW_RightCap As System.Windows.Forms.PictureBox
    Friend WithEvents Button_FW_SetMode As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Timer_Display As System.Windows.Forms.Timer
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents myCheckBoxLabel_EnableLEDNotify As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_EnableLEDNotify As System.Windows.Forms.PictureBox
    Friend WithEvents TimerButton As System.Windows.Forms.Timer
    Friend WithEvents PictureBox_LEDColor As System.Windows.Forms.PictureBox
    Friend WithEvents TempGauge1 As Dundas.Gauges.WinControl.GaugeContainer
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents myNumericUpDown_LCDBacklight As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_LCDBacklight As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDown_LCDContrast As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_LCDContrast As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDownTextBox_I As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_I As System.Windows.Forms.PictureBox
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
End Namespace
