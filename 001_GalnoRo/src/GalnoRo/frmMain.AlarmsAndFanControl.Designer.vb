Namespace GalnoRo
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents myCheckBox_TempAlarmEnabled As System.Windows.Forms.PictureBox
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents labelAlarmON As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDownTextBox_TempAlarmThreshold As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_TempAlarmThreshold As System.Windows.Forms.PictureBox
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents labelAlarmOFF As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDownTextBox_TempDelay As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_TempDelay As System.Windows.Forms.PictureBox
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDownTextBox_FanAlarmThreshold As System.Windows.Forms.TextBox
    Friend WithEvents myNumericUpDown_FanAlarmThreshold As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxFan As System.Windows.Forms.GroupBox
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label_MinFanSpeed As System.Windows.Forms.Label
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelFanRampSpeed As System.Windows.Forms.Label
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelMaxFanSpeed As System.Windows.Forms.Label
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents labelSetpoint As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDown_Setpoint As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_Setpoint As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents myNumericUpDown_SensorInput As System.Windows.Forms.PictureBox
    Friend WithEvents myNumericUpDownTextBox_SensorInput As System.Windows.Forms.TextBox
End Class
End Namespace
