Namespace GalnoRo
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents myNumericUpDownTextBox_P As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_P As System.Windows.Forms.PictureBox
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDownTextBox_D As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_D As System.Windows.Forms.PictureBox
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents SysInfoVGA_capR As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoButton_VGA As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoVGA_capL As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoSC_capR As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoButton_SC As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoSC_capL As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoOS_capR As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoButton_OS As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoOS_capL As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoMB_capR As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoButton_MB As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoMB_capL As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoBIOS_capR As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoButton_BIOS As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoBIOS_capL As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoCPU_capR As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoButton_CPU As System.Windows.Forms.PictureBox
    Friend WithEvents SysInfoCPU_capL As System.Windows.Forms.PictureBox
    Friend WithEvents InfoBoxmain As System.Windows.Forms.ListBox
    Friend WithEvents TempChart As Dundas.Charting.WinControl.Chart
    Friend WithEvents DemoText As System.Windows.Forms.Label
    Friend WithEvents LabelExtreme As System.Windows.Forms.Label
    Friend WithEvents LabelSilent As System.Windows.Forms.Label
    Friend WithEvents LabelUser As System.Windows.Forms.Label
    Friend WithEvents SkinSelectBox As System.Windows.Forms.ComboBox
    Friend WithEvents MySkinPopupLabel As System.Windows.Forms.Label
    Friend WithEvents PanelFanSettings As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxNotification As System.Windows.Forms.GroupBox
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Label_Notifications As System.Windows.Forms.Label
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_FanAlarmEnabled As System.Windows.Forms.PictureBox
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDownTextBox_FanAlarmHysteresis As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_FanAlarmHysteresis As System.Windows.Forms.PictureBox
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
End Class
End Namespace
