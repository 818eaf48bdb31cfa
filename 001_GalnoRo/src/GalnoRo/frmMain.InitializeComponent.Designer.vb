Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Creates the form's controls: the seven panels share one area and InitializePanels shows one
    'at a time; InitializeButtons, InitializeDundas and the skin place and colour the rest.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_LogEntry = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Display = New System.Windows.Forms.Timer(Me.components)
        Me.TimerButton = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PanelFanRPM = New System.Windows.Forms.Panel()
        Me.FanGauge2 = New Dundas.Gauges.WinControl.GaugeContainer()
        Me.FanGauge1 = New Dundas.Gauges.WinControl.GaugeContainer()
        Me.PanelTemperature = New System.Windows.Forms.Panel()
        Me.PanelGraphs = New System.Windows.Forms.Panel()
        Me.TempGauge2 = New Dundas.Gauges.WinControl.GaugeContainer()
        Me.FanChart = New Dundas.Charting.WinControl.Chart()
        Me.PanelSettings = New System.Windows.Forms.Panel()
        Me.menuButton_capL = New System.Windows.Forms.PictureBox()
        Me.menuButton_temperature = New System.Windows.Forms.PictureBox()
        Me.menuButton_fanrpm = New System.Windows.Forms.PictureBox()
        Me.menuButton_graphs = New System.Windows.Forms.PictureBox()
        Me.menuButton_settings = New System.Windows.Forms.PictureBox()
        Me.menuButton_capR = New System.Windows.Forms.PictureBox()
        Me.minimizeButton = New System.Windows.Forms.PictureBox()
        Me.closeButton = New System.Windows.Forms.PictureBox()
        Me.minimizeButton_capL = New System.Windows.Forms.PictureBox()
        Me.closeButton_capR = New System.Windows.Forms.PictureBox()
        Me.menuButton_systeminfo = New System.Windows.Forms.PictureBox()
        Me.menuButton_fansettings = New System.Windows.Forms.PictureBox()
        Me.myCheckBox_Fahrenheit = New System.Windows.Forms.PictureBox()
        Me.myCheckBoxLabel_Fahrenheit = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_Minimized = New System.Windows.Forms.Label()
        Me.myCheckBox_Minimized = New System.Windows.Forms.PictureBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_EnableLED = New System.Windows.Forms.Label()
        Me.myCheckBox_EnableLED = New System.Windows.Forms.PictureBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_EnableLog = New System.Windows.Forms.Label()
        Me.myCheckBox_EnableLog = New System.Windows.Forms.PictureBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_Startup = New System.Windows.Forms.Label()
        Me.myCheckBox_Startup = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_EnableLCD = New System.Windows.Forms.Label()
        Me.myCheckBox_EnableLCD = New System.Windows.Forms.PictureBox()
        Me.myCheckBoxLabel_LCDT1 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDT1 = New System.Windows.Forms.PictureBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_LCDT2 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDT2 = New System.Windows.Forms.PictureBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_LCDT4 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDT4 = New System.Windows.Forms.PictureBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.subMenuButton_Reset = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_TempReset_RightCap = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_TempReset_LeftCap = New System.Windows.Forms.PictureBox()
        Me.FanSoundIcon = New System.Windows.Forms.PictureBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_LCDT3 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDT3 = New System.Windows.Forms.PictureBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_LCDF2 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDF2 = New System.Windows.Forms.PictureBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_LCDF4 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDF4 = New System.Windows.Forms.PictureBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_LCDF3 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDF3 = New System.Windows.Forms.PictureBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_LCDF1 = New System.Windows.Forms.Label()
        Me.myCheckBox_LCDF1 = New System.Windows.Forms.PictureBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.myTextBox_LCDUser = New System.Windows.Forms.TextBox()
        Me.myCheckBox_LCDUser = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDown_LogInterval = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_LogInterval = New System.Windows.Forms.TextBox()
        Me.PanelSystemInfo = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.myNumericUpDown_Statistics = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_Statistics = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.myCheckBox_FanOFF = New System.Windows.Forms.PictureBox()
        Me.TextBox_FanName = New System.Windows.Forms.TextBox()
        Me.subMenuButton_FCapL = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_FCapR = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_F1 = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_F2 = New System.Windows.Forms.PictureBox()
        Me.Slider_FanSpeed = New Dundas.Gauges.WinControl.GaugeContainer()
        Me.ModeKnob = New Dundas.Gauges.WinControl.GaugeContainer()
        Me.helpButton = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_T2 = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_T1 = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_TCapR = New System.Windows.Forms.PictureBox()
        Me.subMenuButton_TCapL = New System.Windows.Forms.PictureBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.myCheckBox_DisplayInTaskbar = New System.Windows.Forms.PictureBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.myNumericUpDown_TempStatistics = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_TempStatistics = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_TempName = New System.Windows.Forms.TextBox()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.myNumericUpDown_ColorB = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDown_ColorG = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_ColorG = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_ColorR = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_ColorR = New System.Windows.Forms.TextBox()
        Me.myNumericUpDownTextBox_ColorB = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.myTextBox_LCDUser2 = New System.Windows.Forms.TextBox()
        Me.PanelFWUpdate = New System.Windows.Forms.Panel()
        Me.Button_FW_LeftCap = New System.Windows.Forms.PictureBox()
        Me.Button_FW_RightCap = New System.Windows.Forms.PictureBox()
        Me.Button_FW_SetMode = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.myCheckBoxLabel_EnableLEDNotify = New System.Windows.Forms.Label()
        Me.myCheckBox_EnableLEDNotify = New System.Windows.Forms.PictureBox()
        Me.PictureBox_LEDColor = New System.Windows.Forms.PictureBox()
        Me.TempGauge1 = New Dundas.Gauges.WinControl.GaugeContainer()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.myNumericUpDown_LCDBacklight = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_LCDBacklight = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.myNumericUpDown_LCDContrast = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_LCDContrast = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.myNumericUpDownTextBox_I = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_I = New System.Windows.Forms.PictureBox()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.myNumericUpDownTextBox_P = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_P = New System.Windows.Forms.PictureBox()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.myNumericUpDownTextBox_D = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_D = New System.Windows.Forms.PictureBox()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.SysInfoVGA_capR = New System.Windows.Forms.PictureBox()
        Me.SysInfoButton_VGA = New System.Windows.Forms.PictureBox()
        Me.SysInfoVGA_capL = New System.Windows.Forms.PictureBox()
        Me.SysInfoSC_capR = New System.Windows.Forms.PictureBox()
        Me.SysInfoButton_SC = New System.Windows.Forms.PictureBox()
        Me.SysInfoSC_capL = New System.Windows.Forms.PictureBox()
        Me.SysInfoOS_capR = New System.Windows.Forms.PictureBox()
        Me.SysInfoButton_OS = New System.Windows.Forms.PictureBox()
        Me.SysInfoOS_capL = New System.Windows.Forms.PictureBox()
        Me.SysInfoMB_capR = New System.Windows.Forms.PictureBox()
        Me.SysInfoButton_MB = New System.Windows.Forms.PictureBox()
        Me.SysInfoMB_capL = New System.Windows.Forms.PictureBox()
        Me.SysInfoBIOS_capR = New System.Windows.Forms.PictureBox()
        Me.SysInfoButton_BIOS = New System.Windows.Forms.PictureBox()
        Me.SysInfoBIOS_capL = New System.Windows.Forms.PictureBox()
        Me.SysInfoCPU_capR = New System.Windows.Forms.PictureBox()
        Me.SysInfoButton_CPU = New System.Windows.Forms.PictureBox()
        Me.SysInfoCPU_capL = New System.Windows.Forms.PictureBox()
        Me.InfoBoxmain = New System.Windows.Forms.ListBox()
        Me.TempChart = New Dundas.Charting.WinControl.Chart()
        Me.DemoText = New System.Windows.Forms.Label()
        Me.LabelExtreme = New System.Windows.Forms.Label()
        Me.LabelSilent = New System.Windows.Forms.Label()
        Me.LabelUser = New System.Windows.Forms.Label()
        Me.SkinSelectBox = New System.Windows.Forms.ComboBox()
        Me.MySkinPopupLabel = New System.Windows.Forms.Label()
        Me.PanelFanSettings = New System.Windows.Forms.Panel()
        Me.GroupBoxNotification = New System.Windows.Forms.GroupBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Label_Notifications = New System.Windows.Forms.Label()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.myCheckBox_FanAlarmEnabled = New System.Windows.Forms.PictureBox()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.myNumericUpDownTextBox_FanAlarmHysteresis = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_FanAlarmHysteresis = New System.Windows.Forms.PictureBox()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.myCheckBox_TempAlarmEnabled = New System.Windows.Forms.PictureBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.labelAlarmON = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.myNumericUpDownTextBox_TempAlarmThreshold = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_TempAlarmThreshold = New System.Windows.Forms.PictureBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.labelAlarmOFF = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.myNumericUpDownTextBox_TempDelay = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_TempDelay = New System.Windows.Forms.PictureBox()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.myNumericUpDownTextBox_FanAlarmThreshold = New System.Windows.Forms.TextBox()
        Me.myNumericUpDown_FanAlarmThreshold = New System.Windows.Forms.PictureBox()
        Me.GroupBoxFan = New System.Windows.Forms.GroupBox()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label_MinFanSpeed = New System.Windows.Forms.Label()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LabelFanRampSpeed = New System.Windows.Forms.Label()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.LabelMaxFanSpeed = New System.Windows.Forms.Label()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.labelSetpoint = New System.Windows.Forms.Label()
        Me.myNumericUpDown_Setpoint = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_Setpoint = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.myNumericUpDown_SensorInput = New System.Windows.Forms.PictureBox()
        Me.myNumericUpDownTextBox_SensorInput = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'PanelTemperature
        '
        Me.PanelTemperature.Controls.Add(Me.TempGauge1)
        Me.PanelTemperature.Controls.Add(Me.TempGauge2)
        Me.PanelTemperature.Controls.Add(Me.FanGauge1)
        Me.PanelTemperature.Controls.Add(Me.FanGauge2)
        Me.PanelTemperature.Controls.Add(Me.FanSoundIcon)
        Me.PanelTemperature.Location = New System.Drawing.Point(9, 84)
        Me.PanelTemperature.Name = "PanelTemperature"
        Me.PanelTemperature.Size = New System.Drawing.Size(460, 260)
        Me.PanelTemperature.ForeColor = System.Drawing.Color.White
        '
        'TempGauge1
        '
        Me.TempGauge1.Location = New System.Drawing.Point(5, 5)
        Me.TempGauge1.Name = "TempGauge1"
        Me.TempGauge1.Size = New System.Drawing.Size(225, 120)
        '
        'items of TempGauge1
        '
        Dim InputValue1 As New Dundas.Gauges.WinControl.InputValue()
        InputValue1.Name = "Default"
        Dim CalculatedValueMin1 As New Dundas.Gauges.WinControl.CalculatedValueMin()
        CalculatedValueMin1.Name = "Min"
        InputValue1.CalculatedValues.Add(CalculatedValueMin1)
        Dim CalculatedValueMax1 As New Dundas.Gauges.WinControl.CalculatedValueMax()
        CalculatedValueMax1.Name = "Max"
        InputValue1.CalculatedValues.Add(CalculatedValueMax1)
        Dim CalculatedValueAverage1 As New Dundas.Gauges.WinControl.CalculatedValueAverage()
        CalculatedValueAverage1.Name = "Average"
        InputValue1.CalculatedValues.Add(CalculatedValueAverage1)
        Me.TempGauge1.Values.Add(InputValue1)
        Dim NumericIndicator1 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator1.Name = "Caption"
        NumericIndicator1.Location = New Dundas.Gauges.WinControl.GaugeLocation(3!, 3!)
        NumericIndicator1.Size = New Dundas.Gauges.WinControl.GaugeSize(94!, 14!)
        Me.TempGauge1.NumericIndicators.Add(NumericIndicator1)
        Dim NumericIndicator2 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator2.Name = "Current"
        NumericIndicator2.ValueSource = "Default"
        NumericIndicator2.Location = New Dundas.Gauges.WinControl.GaugeLocation(3!, 18!)
        NumericIndicator2.Size = New Dundas.Gauges.WinControl.GaugeSize(45!, 14!)
        Me.TempGauge1.NumericIndicators.Add(NumericIndicator2)
        Dim NumericIndicator3 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator3.Name = "Average"
        NumericIndicator3.ValueSource = "Default.Average"
        NumericIndicator3.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 18!)
        NumericIndicator3.Size = New Dundas.Gauges.WinControl.GaugeSize(47!, 14!)
        Me.TempGauge1.NumericIndicators.Add(NumericIndicator3)
        Dim NumericIndicator4 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator4.Name = "Min"
        NumericIndicator4.ValueSource = "Default.Min"
        NumericIndicator4.Location = New Dundas.Gauges.WinControl.GaugeLocation(3!, 33!)
        NumericIndicator4.Size = New Dundas.Gauges.WinControl.GaugeSize(45!, 14!)
        Me.TempGauge1.NumericIndicators.Add(NumericIndicator4)
        Dim NumericIndicator5 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator5.Name = "Max"
        NumericIndicator5.ValueSource = "Default.Max"
        NumericIndicator5.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 33!)
        NumericIndicator5.Size = New Dundas.Gauges.WinControl.GaugeSize(47!, 14!)
        Me.TempGauge1.NumericIndicators.Add(NumericIndicator5)
        '
        'TempGauge2
        '
        Me.TempGauge2.Location = New System.Drawing.Point(5, 130)
        Me.TempGauge2.Name = "TempGauge2"
        Me.TempGauge2.Size = New System.Drawing.Size(225, 120)
        '
        'items of TempGauge2
        '
        Dim InputValue2 As New Dundas.Gauges.WinControl.InputValue()
        InputValue2.Name = "Default"
        Dim CalculatedValueMin2 As New Dundas.Gauges.WinControl.CalculatedValueMin()
        CalculatedValueMin2.Name = "Min"
        InputValue2.CalculatedValues.Add(CalculatedValueMin2)
        Dim CalculatedValueMax2 As New Dundas.Gauges.WinControl.CalculatedValueMax()
        CalculatedValueMax2.Name = "Max"
        InputValue2.CalculatedValues.Add(CalculatedValueMax2)
        Dim CalculatedValueAverage2 As New Dundas.Gauges.WinControl.CalculatedValueAverage()
        CalculatedValueAverage2.Name = "Average"
        InputValue2.CalculatedValues.Add(CalculatedValueAverage2)
        Me.TempGauge2.Values.Add(InputValue2)
        Dim NumericIndicator6 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator6.Name = "Caption"
        NumericIndicator6.Location = New Dundas.Gauges.WinControl.GaugeLocation(3!, 3!)
        NumericIndicator6.Size = New Dundas.Gauges.WinControl.GaugeSize(94!, 14!)
        Me.TempGauge2.NumericIndicators.Add(NumericIndicator6)
        Dim NumericIndicator7 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator7.Name = "Current"
        NumericIndicator7.ValueSource = "Default"
        NumericIndicator7.Location = New Dundas.Gauges.WinControl.GaugeLocation(3!, 18!)
        NumericIndicator7.Size = New Dundas.Gauges.WinControl.GaugeSize(45!, 14!)
        Me.TempGauge2.NumericIndicators.Add(NumericIndicator7)
        Dim NumericIndicator8 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator8.Name = "Average"
        NumericIndicator8.ValueSource = "Default.Average"
        NumericIndicator8.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 18!)
        NumericIndicator8.Size = New Dundas.Gauges.WinControl.GaugeSize(47!, 14!)
        Me.TempGauge2.NumericIndicators.Add(NumericIndicator8)
        Dim NumericIndicator9 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator9.Name = "Min"
        NumericIndicator9.ValueSource = "Default.Min"
        NumericIndicator9.Location = New Dundas.Gauges.WinControl.GaugeLocation(3!, 33!)
        NumericIndicator9.Size = New Dundas.Gauges.WinControl.GaugeSize(45!, 14!)
        Me.TempGauge2.NumericIndicators.Add(NumericIndicator9)
        Dim NumericIndicator10 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator10.Name = "Max"
        NumericIndicator10.ValueSource = "Default.Max"
        NumericIndicator10.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 33!)
        NumericIndicator10.Size = New Dundas.Gauges.WinControl.GaugeSize(47!, 14!)
        Me.TempGauge2.NumericIndicators.Add(NumericIndicator10)
        '
        'FanGauge1
        '
        Me.FanGauge1.Location = New System.Drawing.Point(235, 5)
        Me.FanGauge1.Name = "FanGauge1"
        Me.FanGauge1.Size = New System.Drawing.Size(225, 120)
        '
        'items of FanGauge1
        '
        Dim InputValue3 As New Dundas.Gauges.WinControl.InputValue()
        InputValue3.Name = "Default"
        Dim CalculatedValueMin3 As New Dundas.Gauges.WinControl.CalculatedValueMin()
        CalculatedValueMin3.Name = "Min"
        InputValue3.CalculatedValues.Add(CalculatedValueMin3)
        Dim CalculatedValueMax3 As New Dundas.Gauges.WinControl.CalculatedValueMax()
        CalculatedValueMax3.Name = "Max"
        InputValue3.CalculatedValues.Add(CalculatedValueMax3)
        Dim CalculatedValueAverage3 As New Dundas.Gauges.WinControl.CalculatedValueAverage()
        CalculatedValueAverage3.Name = "Average"
        InputValue3.CalculatedValues.Add(CalculatedValueAverage3)
        Me.FanGauge1.Values.Add(InputValue3)
        Dim CircularGauge1 As New Dundas.Gauges.WinControl.CircularGauge()
        CircularGauge1.Name = "Default"
        CircularGauge1.Location = New Dundas.Gauges.WinControl.GaugeLocation(0!, 2!)
        CircularGauge1.Size = New Dundas.Gauges.WinControl.GaugeSize(50!, 96!)
        Dim CircularScale1 As New Dundas.Gauges.WinControl.CircularScale()
        CircularScale1.Name = "Default"
        CircularScale1.Minimum = 0
        CircularScale1.Maximum = 3000
        CircularScale1.Interval = 1000
        CircularGauge1.Scales.Add(CircularScale1)
        Dim CircularPointer1 As New Dundas.Gauges.WinControl.CircularPointer()
        CircularPointer1.Name = "Default"
        CircularPointer1.ValueSource = "Default"
        CircularGauge1.Pointers.Add(CircularPointer1)
        Me.FanGauge1.CircularGauges.Add(CircularGauge1)
        Dim GaugeLabel1 As New Dundas.Gauges.WinControl.GaugeLabel()
        GaugeLabel1.Name = "RPM"
        GaugeLabel1.Text = "RPM"
        GaugeLabel1.Parent = "CircularGauges.Default"
        GaugeLabel1.Location = New Dundas.Gauges.WinControl.GaugeLocation(35!, 64!)
        GaugeLabel1.Size = New Dundas.Gauges.WinControl.GaugeSize(30!, 12!)
        Me.FanGauge1.Labels.Add(GaugeLabel1)
        Dim NumericIndicator11 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator11.Name = "Caption"
        NumericIndicator11.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 4!)
        NumericIndicator11.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge1.NumericIndicators.Add(NumericIndicator11)
        Dim NumericIndicator12 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator12.Name = "Current"
        NumericIndicator12.ValueSource = "Default"
        NumericIndicator12.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 20!)
        NumericIndicator12.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 16!)
        Me.FanGauge1.NumericIndicators.Add(NumericIndicator12)
        Dim NumericIndicator13 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator13.Name = "Min"
        NumericIndicator13.ValueSource = "Default.Min"
        NumericIndicator13.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 45!)
        NumericIndicator13.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge1.NumericIndicators.Add(NumericIndicator13)
        Dim NumericIndicator14 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator14.Name = "Max"
        NumericIndicator14.ValueSource = "Default.Max"
        NumericIndicator14.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 60!)
        NumericIndicator14.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge1.NumericIndicators.Add(NumericIndicator14)
        Dim NumericIndicator15 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator15.Name = "Average"
        NumericIndicator15.ValueSource = "Default.Average"
        NumericIndicator15.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 75!)
        NumericIndicator15.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge1.NumericIndicators.Add(NumericIndicator15)
        '
        'FanGauge2
        '
        Me.FanGauge2.Location = New System.Drawing.Point(235, 130)
        Me.FanGauge2.Name = "FanGauge2"
        Me.FanGauge2.Size = New System.Drawing.Size(225, 120)
        '
        'items of FanGauge2
        '
        Dim InputValue4 As New Dundas.Gauges.WinControl.InputValue()
        InputValue4.Name = "Default"
        Dim CalculatedValueMin4 As New Dundas.Gauges.WinControl.CalculatedValueMin()
        CalculatedValueMin4.Name = "Min"
        InputValue4.CalculatedValues.Add(CalculatedValueMin4)
        Dim CalculatedValueMax4 As New Dundas.Gauges.WinControl.CalculatedValueMax()
        CalculatedValueMax4.Name = "Max"
        InputValue4.CalculatedValues.Add(CalculatedValueMax4)
        Dim CalculatedValueAverage4 As New Dundas.Gauges.WinControl.CalculatedValueAverage()
        CalculatedValueAverage4.Name = "Average"
        InputValue4.CalculatedValues.Add(CalculatedValueAverage4)
        Me.FanGauge2.Values.Add(InputValue4)
        Dim CircularGauge2 As New Dundas.Gauges.WinControl.CircularGauge()
        CircularGauge2.Name = "Default"
        CircularGauge2.Location = New Dundas.Gauges.WinControl.GaugeLocation(0!, 2!)
        CircularGauge2.Size = New Dundas.Gauges.WinControl.GaugeSize(50!, 96!)
        Dim CircularScale2 As New Dundas.Gauges.WinControl.CircularScale()
        CircularScale2.Name = "Default"
        CircularScale2.Minimum = 0
        CircularScale2.Maximum = 3000
        CircularScale2.Interval = 1000
        CircularGauge2.Scales.Add(CircularScale2)
        Dim CircularPointer2 As New Dundas.Gauges.WinControl.CircularPointer()
        CircularPointer2.Name = "Default"
        CircularPointer2.ValueSource = "Default"
        CircularGauge2.Pointers.Add(CircularPointer2)
        Me.FanGauge2.CircularGauges.Add(CircularGauge2)
        Dim GaugeLabel2 As New Dundas.Gauges.WinControl.GaugeLabel()
        GaugeLabel2.Name = "RPM"
        GaugeLabel2.Text = "RPM"
        GaugeLabel2.Parent = "CircularGauges.Default"
        GaugeLabel2.Location = New Dundas.Gauges.WinControl.GaugeLocation(35!, 64!)
        GaugeLabel2.Size = New Dundas.Gauges.WinControl.GaugeSize(30!, 12!)
        Me.FanGauge2.Labels.Add(GaugeLabel2)
        Dim NumericIndicator16 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator16.Name = "Caption"
        NumericIndicator16.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 4!)
        NumericIndicator16.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge2.NumericIndicators.Add(NumericIndicator16)
        Dim NumericIndicator17 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator17.Name = "Current"
        NumericIndicator17.ValueSource = "Default"
        NumericIndicator17.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 20!)
        NumericIndicator17.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 16!)
        Me.FanGauge2.NumericIndicators.Add(NumericIndicator17)
        Dim NumericIndicator18 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator18.Name = "Min"
        NumericIndicator18.ValueSource = "Default.Min"
        NumericIndicator18.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 45!)
        NumericIndicator18.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge2.NumericIndicators.Add(NumericIndicator18)
        Dim NumericIndicator19 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator19.Name = "Max"
        NumericIndicator19.ValueSource = "Default.Max"
        NumericIndicator19.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 60!)
        NumericIndicator19.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge2.NumericIndicators.Add(NumericIndicator19)
        Dim NumericIndicator20 As New Dundas.Gauges.WinControl.NumericIndicator()
        NumericIndicator20.Name = "Average"
        NumericIndicator20.ValueSource = "Default.Average"
        NumericIndicator20.Location = New Dundas.Gauges.WinControl.GaugeLocation(50!, 75!)
        NumericIndicator20.Size = New Dundas.Gauges.WinControl.GaugeSize(49!, 12!)
        Me.FanGauge2.NumericIndicators.Add(NumericIndicator20)
        '
        'FanSoundIcon
        '
        Me.FanSoundIcon.Location = New System.Drawing.Point(210, 232)
        Me.FanSoundIcon.Name = "FanSoundIcon"
        Me.FanSoundIcon.Size = New System.Drawing.Size(16, 16)
        '
        'PanelFanRPM
        '
        Me.PanelFanRPM.Controls.Add(Me.Slider_FanSpeed)
        Me.PanelFanRPM.Controls.Add(Me.GroupBoxFan)
        Me.PanelFanRPM.Controls.Add(Me.Panel26)
        Me.PanelFanRPM.Controls.Add(Me.Panel27)
        Me.PanelFanRPM.Controls.Add(Me.Panel28)
        Me.PanelFanRPM.Controls.Add(Me.Panel33)
        Me.PanelFanRPM.Location = New System.Drawing.Point(9, 84)
        Me.PanelFanRPM.Name = "PanelFanRPM"
        Me.PanelFanRPM.Size = New System.Drawing.Size(460, 260)
        Me.PanelFanRPM.ForeColor = System.Drawing.Color.White
        '
        'Slider_FanSpeed
        '
        Me.Slider_FanSpeed.Location = New System.Drawing.Point(5, 5)
        Me.Slider_FanSpeed.Name = "Slider_FanSpeed"
        Me.Slider_FanSpeed.Size = New System.Drawing.Size(450, 50)
        '
        'items of Slider_FanSpeed
        '
        Dim LinearGauge1 As New Dundas.Gauges.WinControl.LinearGauge()
        LinearGauge1.Name = "Default"
        LinearGauge1.Location = New Dundas.Gauges.WinControl.GaugeLocation(2!, 10!)
        LinearGauge1.Size = New Dundas.Gauges.WinControl.GaugeSize(96!, 80!)
        Dim LinearScale1 As New Dundas.Gauges.WinControl.LinearScale()
        LinearScale1.Name = "Default"
        LinearScale1.Minimum = 0
        LinearScale1.Maximum = 100
        LinearGauge1.Scales.Add(LinearScale1)
        Dim LinearPointer1 As New Dundas.Gauges.WinControl.LinearPointer()
        LinearPointer1.Name = "Default"
        LinearGauge1.Pointers.Add(LinearPointer1)
        Me.Slider_FanSpeed.LinearGauges.Add(LinearGauge1)
        '
        'GroupBoxFan
        '
        Me.GroupBoxFan.Controls.Add(Me.Panel41)
        Me.GroupBoxFan.Controls.Add(Me.Panel39)
        Me.GroupBoxFan.Controls.Add(Me.Panel40)
        Me.GroupBoxFan.Location = New System.Drawing.Point(5, 60)
        Me.GroupBoxFan.Name = "GroupBoxFan"
        Me.GroupBoxFan.Size = New System.Drawing.Size(228, 110)
        Me.GroupBoxFan.Text = "Fan speed"
        Me.GroupBoxFan.ForeColor = System.Drawing.Color.White
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.Label35)
        Me.Panel41.Controls.Add(Me.TextBox3)
        Me.Panel41.Controls.Add(Me.PictureBox3)
        Me.Panel41.Controls.Add(Me.Label_MinFanSpeed)
        Me.Panel41.Location = New System.Drawing.Point(5, 16)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(218, 24)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(0, 4)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 16)
        Me.Label35.Text = "Minimum"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(112, 2)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(45, 20)
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(160, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(12, 24)
        '
        'Label_MinFanSpeed
        '
        Me.Label_MinFanSpeed.Location = New System.Drawing.Point(176, 4)
        Me.Label_MinFanSpeed.Name = "Label_MinFanSpeed"
        Me.Label_MinFanSpeed.Size = New System.Drawing.Size(45, 16)
        Me.Label_MinFanSpeed.Text = "%"
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.Label9)
        Me.Panel39.Controls.Add(Me.TextBox1)
        Me.Panel39.Controls.Add(Me.PictureBox1)
        Me.Panel39.Controls.Add(Me.LabelFanRampSpeed)
        Me.Panel39.Location = New System.Drawing.Point(5, 44)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(218, 24)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(0, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 16)
        Me.Label9.Text = "Ramp"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(112, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(45, 20)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(160, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 24)
        '
        'LabelFanRampSpeed
        '
        Me.LabelFanRampSpeed.Location = New System.Drawing.Point(176, 4)
        Me.LabelFanRampSpeed.Name = "LabelFanRampSpeed"
        Me.LabelFanRampSpeed.Size = New System.Drawing.Size(45, 16)
        Me.LabelFanRampSpeed.Text = "%/s"
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.Label27)
        Me.Panel40.Controls.Add(Me.TextBox2)
        Me.Panel40.Controls.Add(Me.PictureBox2)
        Me.Panel40.Controls.Add(Me.LabelMaxFanSpeed)
        Me.Panel40.Location = New System.Drawing.Point(5, 72)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(218, 24)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(0, 4)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 16)
        Me.Label27.Text = "Maximum"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(112, 2)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(45, 20)
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(160, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(12, 24)
        '
        'LabelMaxFanSpeed
        '
        Me.LabelMaxFanSpeed.Location = New System.Drawing.Point(176, 4)
        Me.LabelMaxFanSpeed.Name = "LabelMaxFanSpeed"
        Me.LabelMaxFanSpeed.Size = New System.Drawing.Size(45, 16)
        Me.LabelMaxFanSpeed.Text = "%"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Label12)
        Me.Panel26.Controls.Add(Me.myNumericUpDownTextBox_P)
        Me.Panel26.Controls.Add(Me.myNumericUpDown_P)
        Me.Panel26.Location = New System.Drawing.Point(240, 65)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(225, 24)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(0, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 16)
        Me.Label12.Text = "P"
        '
        'myNumericUpDownTextBox_P
        '
        Me.myNumericUpDownTextBox_P.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_P.Name = "myNumericUpDownTextBox_P"
        Me.myNumericUpDownTextBox_P.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_P
        '
        Me.myNumericUpDown_P.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_P.Name = "myNumericUpDown_P"
        Me.myNumericUpDown_P.Size = New System.Drawing.Size(12, 24)
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.Label11)
        Me.Panel27.Controls.Add(Me.myNumericUpDownTextBox_I)
        Me.Panel27.Controls.Add(Me.myNumericUpDown_I)
        Me.Panel27.Location = New System.Drawing.Point(240, 90)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(225, 24)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(0, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 16)
        Me.Label11.Text = "I"
        '
        'myNumericUpDownTextBox_I
        '
        Me.myNumericUpDownTextBox_I.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_I.Name = "myNumericUpDownTextBox_I"
        Me.myNumericUpDownTextBox_I.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_I
        '
        Me.myNumericUpDown_I.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_I.Name = "myNumericUpDown_I"
        Me.myNumericUpDown_I.Size = New System.Drawing.Size(12, 24)
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.Label13)
        Me.Panel28.Controls.Add(Me.myNumericUpDownTextBox_D)
        Me.Panel28.Controls.Add(Me.myNumericUpDown_D)
        Me.Panel28.Location = New System.Drawing.Point(240, 115)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(225, 24)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(0, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 16)
        Me.Label13.Text = "D"
        '
        'myNumericUpDownTextBox_D
        '
        Me.myNumericUpDownTextBox_D.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_D.Name = "myNumericUpDownTextBox_D"
        Me.myNumericUpDownTextBox_D.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_D
        '
        Me.myNumericUpDown_D.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_D.Name = "myNumericUpDown_D"
        Me.myNumericUpDown_D.Size = New System.Drawing.Size(12, 24)
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.myCheckBox_FanOFF)
        Me.Panel33.Location = New System.Drawing.Point(240, 140)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_FanOFF
        '
        Me.myCheckBox_FanOFF.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_FanOFF.Name = "myCheckBox_FanOFF"
        Me.myCheckBox_FanOFF.Size = New System.Drawing.Size(16, 16)
        '
        'PanelGraphs
        '
        Me.PanelGraphs.Controls.Add(Me.TempChart)
        Me.PanelGraphs.Controls.Add(Me.FanChart)
        Me.PanelGraphs.Location = New System.Drawing.Point(9, 84)
        Me.PanelGraphs.Name = "PanelGraphs"
        Me.PanelGraphs.Size = New System.Drawing.Size(460, 260)
        Me.PanelGraphs.ForeColor = System.Drawing.Color.White
        '
        'TempChart
        '
        Me.TempChart.Location = New System.Drawing.Point(5, 5)
        Me.TempChart.Name = "TempChart"
        Me.TempChart.Size = New System.Drawing.Size(450, 122)
        '
        'items of TempChart
        '
        Dim ChartArea1 As New Dundas.Charting.WinControl.ChartArea()
        ChartArea1.Name = "Default"
        Me.TempChart.ChartAreas.Add(ChartArea1)
        Dim Legend1 As New Dundas.Charting.WinControl.Legend()
        Legend1.Name = "Default"
        Me.TempChart.Legends.Add(Legend1)
        Dim Series1 As New Dundas.Charting.WinControl.Series()
        Series1.Name = "Series1"
        Series1.ChartArea = "Default"
        Series1.Legend = "Default"
        Series1.ChartType = Dundas.Charting.WinControl.SeriesChartType.Line
        Series1.XValueType = Dundas.Charting.WinControl.ChartValueTypes.DateTime
        Me.TempChart.Series.Add(Series1)
        '
        'FanChart
        '
        Me.FanChart.Location = New System.Drawing.Point(5, 132)
        Me.FanChart.Name = "FanChart"
        Me.FanChart.Size = New System.Drawing.Size(450, 122)
        '
        'items of FanChart
        '
        Dim ChartArea2 As New Dundas.Charting.WinControl.ChartArea()
        ChartArea2.Name = "Default"
        Me.FanChart.ChartAreas.Add(ChartArea2)
        Dim Legend2 As New Dundas.Charting.WinControl.Legend()
        Legend2.Name = "Default"
        Me.FanChart.Legends.Add(Legend2)
        Dim Series2 As New Dundas.Charting.WinControl.Series()
        Series2.Name = "Series1"
        Series2.ChartArea = "Default"
        Series2.Legend = "Default"
        Series2.ChartType = Dundas.Charting.WinControl.SeriesChartType.Line
        Series2.XValueType = Dundas.Charting.WinControl.ChartValueTypes.DateTime
        Me.FanChart.Series.Add(Series2)
        '
        'PanelSettings
        '
        Me.PanelSettings.Controls.Add(Me.Panel3)
        Me.PanelSettings.Controls.Add(Me.Panel7)
        Me.PanelSettings.Controls.Add(Me.Panel4)
        Me.PanelSettings.Controls.Add(Me.Panel8)
        Me.PanelSettings.Controls.Add(Me.Panel22)
        Me.PanelSettings.Controls.Add(Me.Panel23)
        Me.PanelSettings.Controls.Add(Me.Panel6)
        Me.PanelSettings.Controls.Add(Me.Panel34)
        Me.PanelSettings.Controls.Add(Me.Panel36)
        Me.PanelSettings.Controls.Add(Me.Panel5)
        Me.PanelSettings.Controls.Add(Me.Panel15)
        Me.PanelSettings.Controls.Add(Me.Panel12)
        Me.PanelSettings.Controls.Add(Me.Panel11)
        Me.PanelSettings.Controls.Add(Me.Panel10)
        Me.PanelSettings.Controls.Add(Me.Panel16)
        Me.PanelSettings.Controls.Add(Me.Panel35)
        Me.PanelSettings.Controls.Add(Me.Panel37)
        Me.PanelSettings.Controls.Add(Me.Panel38)
        Me.PanelSettings.Controls.Add(Me.Panel14)
        Me.PanelSettings.Controls.Add(Me.Panel13)
        Me.PanelSettings.Controls.Add(Me.Panel9)
        Me.PanelSettings.Controls.Add(Me.Panel18)
        Me.PanelSettings.Location = New System.Drawing.Point(9, 84)
        Me.PanelSettings.Name = "PanelSettings"
        Me.PanelSettings.Size = New System.Drawing.Size(460, 260)
        Me.PanelSettings.ForeColor = System.Drawing.Color.White
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.myCheckBox_Fahrenheit)
        Me.Panel3.Controls.Add(Me.myCheckBoxLabel_Fahrenheit)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_Fahrenheit
        '
        Me.myCheckBox_Fahrenheit.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_Fahrenheit.Name = "myCheckBox_Fahrenheit"
        Me.myCheckBox_Fahrenheit.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_Fahrenheit
        '
        Me.myCheckBoxLabel_Fahrenheit.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_Fahrenheit.Name = "myCheckBoxLabel_Fahrenheit"
        Me.myCheckBoxLabel_Fahrenheit.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_Fahrenheit.Text = "Temperature in Fahrenheit"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.myCheckBox_Minimized)
        Me.Panel7.Controls.Add(Me.myCheckBoxLabel_Minimized)
        Me.Panel7.Location = New System.Drawing.Point(0, 25)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_Minimized
        '
        Me.myCheckBox_Minimized.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_Minimized.Name = "myCheckBox_Minimized"
        Me.myCheckBox_Minimized.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_Minimized
        '
        Me.myCheckBoxLabel_Minimized.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_Minimized.Name = "myCheckBoxLabel_Minimized"
        Me.myCheckBoxLabel_Minimized.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_Minimized.Text = "Start minimized"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.myCheckBox_Startup)
        Me.Panel4.Controls.Add(Me.myCheckBoxLabel_Startup)
        Me.Panel4.Location = New System.Drawing.Point(0, 50)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_Startup
        '
        Me.myCheckBox_Startup.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_Startup.Name = "myCheckBox_Startup"
        Me.myCheckBox_Startup.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_Startup
        '
        Me.myCheckBoxLabel_Startup.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_Startup.Name = "myCheckBoxLabel_Startup"
        Me.myCheckBoxLabel_Startup.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_Startup.Text = "Run at system start"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.myCheckBox_EnableLog)
        Me.Panel8.Controls.Add(Me.myCheckBoxLabel_EnableLog)
        Me.Panel8.Controls.Add(Me.Label30)
        Me.Panel8.Controls.Add(Me.myNumericUpDownTextBox_LogInterval)
        Me.Panel8.Controls.Add(Me.myNumericUpDown_LogInterval)
        Me.Panel8.Location = New System.Drawing.Point(0, 75)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_EnableLog
        '
        Me.myCheckBox_EnableLog.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_EnableLog.Name = "myCheckBox_EnableLog"
        Me.myCheckBox_EnableLog.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_EnableLog
        '
        Me.myCheckBoxLabel_EnableLog.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_EnableLog.Name = "myCheckBoxLabel_EnableLog"
        Me.myCheckBoxLabel_EnableLog.Size = New System.Drawing.Size(60, 16)
        Me.myCheckBoxLabel_EnableLog.Text = "Data log"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(84, 4)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(64, 16)
        Me.Label30.Text = "every (s)"
        '
        'myNumericUpDownTextBox_LogInterval
        '
        Me.myNumericUpDownTextBox_LogInterval.Location = New System.Drawing.Point(150, 2)
        Me.myNumericUpDownTextBox_LogInterval.Name = "myNumericUpDownTextBox_LogInterval"
        Me.myNumericUpDownTextBox_LogInterval.Size = New System.Drawing.Size(40, 20)
        '
        'myNumericUpDown_LogInterval
        '
        Me.myNumericUpDown_LogInterval.Location = New System.Drawing.Point(193, 0)
        Me.myNumericUpDown_LogInterval.Name = "myNumericUpDown_LogInterval"
        Me.myNumericUpDown_LogInterval.Size = New System.Drawing.Size(12, 24)
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.Label6)
        Me.Panel22.Controls.Add(Me.myNumericUpDownTextBox_Statistics)
        Me.Panel22.Controls.Add(Me.myNumericUpDown_Statistics)
        Me.Panel22.Controls.Add(Me.Label5)
        Me.Panel22.Controls.Add(Me.myNumericUpDownTextBox_TempStatistics)
        Me.Panel22.Controls.Add(Me.myNumericUpDown_TempStatistics)
        Me.Panel22.Controls.Add(Me.Label7)
        Me.Panel22.Location = New System.Drawing.Point(0, 100)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(225, 24)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 16)
        Me.Label6.Text = "Statistics (s)"
        '
        'myNumericUpDownTextBox_Statistics
        '
        Me.myNumericUpDownTextBox_Statistics.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_Statistics.Name = "myNumericUpDownTextBox_Statistics"
        Me.myNumericUpDownTextBox_Statistics.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_Statistics
        '
        Me.myNumericUpDown_Statistics.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_Statistics.Name = "myNumericUpDown_Statistics"
        Me.myNumericUpDown_Statistics.Size = New System.Drawing.Size(12, 24)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(176, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(10, 16)
        Me.Label5.Visible = False
        '
        'myNumericUpDownTextBox_TempStatistics
        '
        Me.myNumericUpDownTextBox_TempStatistics.Location = New System.Drawing.Point(186, 2)
        Me.myNumericUpDownTextBox_TempStatistics.Name = "myNumericUpDownTextBox_TempStatistics"
        Me.myNumericUpDownTextBox_TempStatistics.Size = New System.Drawing.Size(20, 20)
        Me.myNumericUpDownTextBox_TempStatistics.Visible = False
        '
        'myNumericUpDown_TempStatistics
        '
        Me.myNumericUpDown_TempStatistics.Location = New System.Drawing.Point(208, 0)
        Me.myNumericUpDown_TempStatistics.Name = "myNumericUpDown_TempStatistics"
        Me.myNumericUpDown_TempStatistics.Size = New System.Drawing.Size(12, 24)
        Me.myNumericUpDown_TempStatistics.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(176, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 16)
        Me.Label7.Visible = False
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.MySkinPopupLabel)
        Me.Panel23.Controls.Add(Me.SkinSelectBox)
        Me.Panel23.Location = New System.Drawing.Point(0, 125)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(225, 24)
        '
        'MySkinPopupLabel
        '
        Me.MySkinPopupLabel.Location = New System.Drawing.Point(0, 4)
        Me.MySkinPopupLabel.Name = "MySkinPopupLabel"
        Me.MySkinPopupLabel.Size = New System.Drawing.Size(110, 16)
        Me.MySkinPopupLabel.Text = "Skin"
        '
        'SkinSelectBox
        '
        Me.SkinSelectBox.Location = New System.Drawing.Point(112, 1)
        Me.SkinSelectBox.Name = "SkinSelectBox"
        Me.SkinSelectBox.Size = New System.Drawing.Size(100, 21)
        Me.SkinSelectBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SkinSelectBox.ForeColor = System.Drawing.Color.White
        Me.SkinSelectBox.Items.AddRange(New Object() {"Black", "Blue"})
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.myCheckBox_EnableLED)
        Me.Panel6.Controls.Add(Me.myCheckBoxLabel_EnableLED)
        Me.Panel6.Location = New System.Drawing.Point(0, 150)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_EnableLED
        '
        Me.myCheckBox_EnableLED.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_EnableLED.Name = "myCheckBox_EnableLED"
        Me.myCheckBox_EnableLED.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_EnableLED
        '
        Me.myCheckBoxLabel_EnableLED.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_EnableLED.Name = "myCheckBoxLabel_EnableLED"
        Me.myCheckBoxLabel_EnableLED.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_EnableLED.Text = "Custom LED colour"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.Label21)
        Me.Panel34.Controls.Add(Me.myNumericUpDownTextBox_ColorR)
        Me.Panel34.Controls.Add(Me.myNumericUpDown_ColorR)
        Me.Panel34.Controls.Add(Me.Label22)
        Me.Panel34.Controls.Add(Me.myNumericUpDownTextBox_ColorG)
        Me.Panel34.Controls.Add(Me.myNumericUpDown_ColorG)
        Me.Panel34.Controls.Add(Me.Label23)
        Me.Panel34.Controls.Add(Me.myNumericUpDownTextBox_ColorB)
        Me.Panel34.Controls.Add(Me.myNumericUpDown_ColorB)
        Me.Panel34.Controls.Add(Me.PictureBox_LEDColor)
        Me.Panel34.Location = New System.Drawing.Point(0, 175)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(232, 50)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(0, 4)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 16)
        Me.Label21.Text = "R"
        '
        'myNumericUpDownTextBox_ColorR
        '
        Me.myNumericUpDownTextBox_ColorR.Location = New System.Drawing.Point(15, 2)
        Me.myNumericUpDownTextBox_ColorR.Name = "myNumericUpDownTextBox_ColorR"
        Me.myNumericUpDownTextBox_ColorR.Size = New System.Drawing.Size(40, 20)
        '
        'myNumericUpDown_ColorR
        '
        Me.myNumericUpDown_ColorR.Location = New System.Drawing.Point(58, 0)
        Me.myNumericUpDown_ColorR.Name = "myNumericUpDown_ColorR"
        Me.myNumericUpDown_ColorR.Size = New System.Drawing.Size(12, 24)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(75, 4)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(14, 16)
        Me.Label22.Text = "G"
        '
        'myNumericUpDownTextBox_ColorG
        '
        Me.myNumericUpDownTextBox_ColorG.Location = New System.Drawing.Point(90, 2)
        Me.myNumericUpDownTextBox_ColorG.Name = "myNumericUpDownTextBox_ColorG"
        Me.myNumericUpDownTextBox_ColorG.Size = New System.Drawing.Size(40, 20)
        '
        'myNumericUpDown_ColorG
        '
        Me.myNumericUpDown_ColorG.Location = New System.Drawing.Point(133, 0)
        Me.myNumericUpDown_ColorG.Name = "myNumericUpDown_ColorG"
        Me.myNumericUpDown_ColorG.Size = New System.Drawing.Size(12, 24)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(150, 4)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 16)
        Me.Label23.Text = "B"
        '
        'myNumericUpDownTextBox_ColorB
        '
        Me.myNumericUpDownTextBox_ColorB.Location = New System.Drawing.Point(165, 2)
        Me.myNumericUpDownTextBox_ColorB.Name = "myNumericUpDownTextBox_ColorB"
        Me.myNumericUpDownTextBox_ColorB.Size = New System.Drawing.Size(40, 20)
        '
        'myNumericUpDown_ColorB
        '
        Me.myNumericUpDown_ColorB.Location = New System.Drawing.Point(208, 0)
        Me.myNumericUpDown_ColorB.Name = "myNumericUpDown_ColorB"
        Me.myNumericUpDown_ColorB.Size = New System.Drawing.Size(12, 24)
        '
        'PictureBox_LEDColor
        '
        Me.PictureBox_LEDColor.Location = New System.Drawing.Point(0, 28)
        Me.PictureBox_LEDColor.Name = "PictureBox_LEDColor"
        Me.PictureBox_LEDColor.Size = New System.Drawing.Size(230, 20)
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.myCheckBox_EnableLEDNotify)
        Me.Panel36.Controls.Add(Me.myCheckBoxLabel_EnableLEDNotify)
        Me.Panel36.Location = New System.Drawing.Point(0, 230)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_EnableLEDNotify
        '
        Me.myCheckBox_EnableLEDNotify.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_EnableLEDNotify.Name = "myCheckBox_EnableLEDNotify"
        Me.myCheckBox_EnableLEDNotify.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_EnableLEDNotify
        '
        Me.myCheckBoxLabel_EnableLEDNotify.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_EnableLEDNotify.Name = "myCheckBoxLabel_EnableLEDNotify"
        Me.myCheckBoxLabel_EnableLEDNotify.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_EnableLEDNotify.Text = "LED notification"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.myCheckBox_EnableLCD)
        Me.Panel5.Controls.Add(Me.myCheckBoxLabel_EnableLCD)
        Me.Panel5.Location = New System.Drawing.Point(232, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_EnableLCD
        '
        Me.myCheckBox_EnableLCD.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_EnableLCD.Name = "myCheckBox_EnableLCD"
        Me.myCheckBox_EnableLCD.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_EnableLCD
        '
        Me.myCheckBoxLabel_EnableLCD.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_EnableLCD.Name = "myCheckBoxLabel_EnableLCD"
        Me.myCheckBoxLabel_EnableLCD.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_EnableLCD.Text = "LCD display"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.myCheckBox_LCDF1)
        Me.Panel15.Controls.Add(Me.myCheckBoxLabel_LCDF1)
        Me.Panel15.Location = New System.Drawing.Point(232, 25)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_LCDF1
        '
        Me.myCheckBox_LCDF1.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDF1.Name = "myCheckBox_LCDF1"
        Me.myCheckBox_LCDF1.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDF1
        '
        Me.myCheckBoxLabel_LCDF1.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDF1.Name = "myCheckBoxLabel_LCDF1"
        Me.myCheckBoxLabel_LCDF1.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDF1.Text = "LCD: fan speed"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.myCheckBox_LCDF2)
        Me.Panel12.Controls.Add(Me.myCheckBoxLabel_LCDF2)
        Me.Panel12.Location = New System.Drawing.Point(232, 50)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_LCDF2
        '
        Me.myCheckBox_LCDF2.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDF2.Name = "myCheckBox_LCDF2"
        Me.myCheckBox_LCDF2.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDF2
        '
        Me.myCheckBoxLabel_LCDF2.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDF2.Name = "myCheckBoxLabel_LCDF2"
        Me.myCheckBoxLabel_LCDF2.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDF2.Text = "LCD: pump speed"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.myCheckBox_LCDT1)
        Me.Panel11.Controls.Add(Me.myCheckBoxLabel_LCDT1)
        Me.Panel11.Location = New System.Drawing.Point(232, 75)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_LCDT1
        '
        Me.myCheckBox_LCDT1.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDT1.Name = "myCheckBox_LCDT1"
        Me.myCheckBox_LCDT1.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDT1
        '
        Me.myCheckBoxLabel_LCDT1.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDT1.Name = "myCheckBoxLabel_LCDT1"
        Me.myCheckBoxLabel_LCDT1.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDT1.Text = "LCD: liquid temperature"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.myCheckBox_LCDT2)
        Me.Panel10.Controls.Add(Me.myCheckBoxLabel_LCDT2)
        Me.Panel10.Location = New System.Drawing.Point(232, 100)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_LCDT2
        '
        Me.myCheckBox_LCDT2.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDT2.Name = "myCheckBox_LCDT2"
        Me.myCheckBox_LCDT2.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDT2
        '
        Me.myCheckBoxLabel_LCDT2.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDT2.Name = "myCheckBoxLabel_LCDT2"
        Me.myCheckBoxLabel_LCDT2.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDT2.Text = "LCD: sound level"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.myCheckBox_LCDUser)
        Me.Panel16.Controls.Add(Me.myTextBox_LCDUser)
        Me.Panel16.Location = New System.Drawing.Point(232, 125)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_LCDUser
        '
        Me.myCheckBox_LCDUser.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDUser.Name = "myCheckBox_LCDUser"
        Me.myCheckBox_LCDUser.Size = New System.Drawing.Size(16, 16)
        '
        'myTextBox_LCDUser
        '
        Me.myTextBox_LCDUser.Location = New System.Drawing.Point(24, 2)
        Me.myTextBox_LCDUser.Name = "myTextBox_LCDUser"
        Me.myTextBox_LCDUser.Size = New System.Drawing.Size(195, 20)
        Me.myTextBox_LCDUser.MaxLength = 20
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.myTextBox_LCDUser2)
        Me.Panel35.Location = New System.Drawing.Point(232, 150)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(225, 24)
        '
        'myTextBox_LCDUser2
        '
        Me.myTextBox_LCDUser2.Location = New System.Drawing.Point(24, 2)
        Me.myTextBox_LCDUser2.Name = "myTextBox_LCDUser2"
        Me.myTextBox_LCDUser2.Size = New System.Drawing.Size(195, 20)
        Me.myTextBox_LCDUser2.MaxLength = 20
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.Label32)
        Me.Panel37.Controls.Add(Me.myNumericUpDownTextBox_LCDBacklight)
        Me.Panel37.Controls.Add(Me.myNumericUpDown_LCDBacklight)
        Me.Panel37.Controls.Add(Me.Label31)
        Me.Panel37.Location = New System.Drawing.Point(232, 175)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(225, 24)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(0, 4)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 16)
        Me.Label32.Text = "LCD backlight (%)"
        '
        'myNumericUpDownTextBox_LCDBacklight
        '
        Me.myNumericUpDownTextBox_LCDBacklight.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_LCDBacklight.Name = "myNumericUpDownTextBox_LCDBacklight"
        Me.myNumericUpDownTextBox_LCDBacklight.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_LCDBacklight
        '
        Me.myNumericUpDown_LCDBacklight.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_LCDBacklight.Name = "myNumericUpDown_LCDBacklight"
        Me.myNumericUpDown_LCDBacklight.Size = New System.Drawing.Size(12, 24)
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(176, 4)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(45, 16)
        Me.Label31.Text = ""
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.Label33)
        Me.Panel38.Controls.Add(Me.myNumericUpDownTextBox_LCDContrast)
        Me.Panel38.Controls.Add(Me.myNumericUpDown_LCDContrast)
        Me.Panel38.Controls.Add(Me.Label34)
        Me.Panel38.Location = New System.Drawing.Point(232, 200)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(225, 24)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(0, 4)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 16)
        Me.Label33.Text = "LCD contrast (%)"
        '
        'myNumericUpDownTextBox_LCDContrast
        '
        Me.myNumericUpDownTextBox_LCDContrast.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_LCDContrast.Name = "myNumericUpDownTextBox_LCDContrast"
        Me.myNumericUpDownTextBox_LCDContrast.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_LCDContrast
        '
        Me.myNumericUpDown_LCDContrast.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_LCDContrast.Name = "myNumericUpDown_LCDContrast"
        Me.myNumericUpDown_LCDContrast.Size = New System.Drawing.Size(12, 24)
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(176, 4)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(45, 16)
        Me.Label34.Text = ""
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.myCheckBox_LCDF3)
        Me.Panel14.Controls.Add(Me.myCheckBoxLabel_LCDF3)
        Me.Panel14.Location = New System.Drawing.Point(232, 225)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(225, 24)
        Me.Panel14.Visible = False
        '
        'myCheckBox_LCDF3
        '
        Me.myCheckBox_LCDF3.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDF3.Name = "myCheckBox_LCDF3"
        Me.myCheckBox_LCDF3.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDF3
        '
        Me.myCheckBoxLabel_LCDF3.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDF3.Name = "myCheckBoxLabel_LCDF3"
        Me.myCheckBoxLabel_LCDF3.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDF3.Text = "LCDF3"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.myCheckBox_LCDF4)
        Me.Panel13.Controls.Add(Me.myCheckBoxLabel_LCDF4)
        Me.Panel13.Location = New System.Drawing.Point(232, 225)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(225, 24)
        Me.Panel13.Visible = False
        '
        'myCheckBox_LCDF4
        '
        Me.myCheckBox_LCDF4.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDF4.Name = "myCheckBox_LCDF4"
        Me.myCheckBox_LCDF4.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDF4
        '
        Me.myCheckBoxLabel_LCDF4.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDF4.Name = "myCheckBoxLabel_LCDF4"
        Me.myCheckBoxLabel_LCDF4.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDF4.Text = "LCDF4"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.myCheckBox_LCDT3)
        Me.Panel9.Controls.Add(Me.myCheckBoxLabel_LCDT3)
        Me.Panel9.Location = New System.Drawing.Point(232, 225)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(225, 24)
        Me.Panel9.Visible = False
        '
        'myCheckBox_LCDT3
        '
        Me.myCheckBox_LCDT3.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDT3.Name = "myCheckBox_LCDT3"
        Me.myCheckBox_LCDT3.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDT3
        '
        Me.myCheckBoxLabel_LCDT3.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDT3.Name = "myCheckBoxLabel_LCDT3"
        Me.myCheckBoxLabel_LCDT3.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDT3.Text = "LCDT3"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.myCheckBox_LCDT4)
        Me.Panel18.Controls.Add(Me.myCheckBoxLabel_LCDT4)
        Me.Panel18.Controls.Add(Me.Label18)
        Me.Panel18.Location = New System.Drawing.Point(232, 225)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(225, 24)
        Me.Panel18.Visible = False
        '
        'myCheckBox_LCDT4
        '
        Me.myCheckBox_LCDT4.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_LCDT4.Name = "myCheckBox_LCDT4"
        Me.myCheckBox_LCDT4.Size = New System.Drawing.Size(16, 16)
        '
        'myCheckBoxLabel_LCDT4
        '
        Me.myCheckBoxLabel_LCDT4.Location = New System.Drawing.Point(24, 4)
        Me.myCheckBoxLabel_LCDT4.Name = "myCheckBoxLabel_LCDT4"
        Me.myCheckBoxLabel_LCDT4.Size = New System.Drawing.Size(199, 16)
        Me.myCheckBoxLabel_LCDT4.Text = "LCDT4"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(200, 4)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(20, 16)
        '
        'PanelFanSettings
        '
        Me.PanelFanSettings.Controls.Add(Me.GroupBoxNotification)
        Me.PanelFanSettings.Controls.Add(Me.Panel30)
        Me.PanelFanSettings.Controls.Add(Me.Panel19)
        Me.PanelFanSettings.Controls.Add(Me.Panel1)
        Me.PanelFanSettings.Controls.Add(Me.Panel17)
        Me.PanelFanSettings.Controls.Add(Me.Panel20)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_FCapL)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_F1)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_F2)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_FCapR)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_TCapL)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_T1)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_T2)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_TCapR)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_TempReset_LeftCap)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_Reset)
        Me.PanelFanSettings.Controls.Add(Me.subMenuButton_TempReset_RightCap)
        Me.PanelFanSettings.Location = New System.Drawing.Point(9, 84)
        Me.PanelFanSettings.Name = "PanelFanSettings"
        Me.PanelFanSettings.Size = New System.Drawing.Size(460, 260)
        Me.PanelFanSettings.ForeColor = System.Drawing.Color.White
        '
        'GroupBoxNotification
        '
        Me.GroupBoxNotification.Controls.Add(Me.Panel24)
        Me.GroupBoxNotification.Controls.Add(Me.Panel32)
        Me.GroupBoxNotification.Controls.Add(Me.Panel25)
        Me.GroupBoxNotification.Controls.Add(Me.Panel21)
        Me.GroupBoxNotification.Controls.Add(Me.Panel29)
        Me.GroupBoxNotification.Controls.Add(Me.Panel31)
        Me.GroupBoxNotification.Controls.Add(Me.Label_Notifications)
        Me.GroupBoxNotification.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxNotification.Name = "GroupBoxNotification"
        Me.GroupBoxNotification.Size = New System.Drawing.Size(228, 220)
        Me.GroupBoxNotification.Text = "Fan"
        Me.GroupBoxNotification.ForeColor = System.Drawing.Color.White
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.Label8)
        Me.Panel24.Controls.Add(Me.TextBox_FanName)
        Me.Panel24.Location = New System.Drawing.Point(5, 16)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(218, 24)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(0, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 16)
        Me.Label8.Text = "Name"
        '
        'TextBox_FanName
        '
        Me.TextBox_FanName.Location = New System.Drawing.Point(52, 2)
        Me.TextBox_FanName.Name = "TextBox_FanName"
        Me.TextBox_FanName.Size = New System.Drawing.Size(160, 20)
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.myCheckBox_FanAlarmEnabled)
        Me.Panel32.Controls.Add(Me.Label19)
        Me.Panel32.Location = New System.Drawing.Point(5, 41)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(218, 24)
        '
        'myCheckBox_FanAlarmEnabled
        '
        Me.myCheckBox_FanAlarmEnabled.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_FanAlarmEnabled.Name = "myCheckBox_FanAlarmEnabled"
        Me.myCheckBox_FanAlarmEnabled.Size = New System.Drawing.Size(16, 16)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(24, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(192, 16)
        Me.Label19.Text = "Fan alarm"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.Label10)
        Me.Panel25.Controls.Add(Me.myNumericUpDownTextBox_FanAlarmThreshold)
        Me.Panel25.Controls.Add(Me.myNumericUpDown_FanAlarmThreshold)
        Me.Panel25.Controls.Add(Me.Label24)
        Me.Panel25.Location = New System.Drawing.Point(5, 66)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(218, 24)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(0, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 16)
        Me.Label10.Text = "Alarm below"
        '
        'myNumericUpDownTextBox_FanAlarmThreshold
        '
        Me.myNumericUpDownTextBox_FanAlarmThreshold.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_FanAlarmThreshold.Name = "myNumericUpDownTextBox_FanAlarmThreshold"
        Me.myNumericUpDownTextBox_FanAlarmThreshold.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_FanAlarmThreshold
        '
        Me.myNumericUpDown_FanAlarmThreshold.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_FanAlarmThreshold.Name = "myNumericUpDown_FanAlarmThreshold"
        Me.myNumericUpDown_FanAlarmThreshold.Size = New System.Drawing.Size(12, 24)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(176, 4)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(45, 16)
        Me.Label24.Text = "RPM"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.Label3)
        Me.Panel21.Controls.Add(Me.myNumericUpDownTextBox_FanAlarmHysteresis)
        Me.Panel21.Controls.Add(Me.myNumericUpDown_FanAlarmHysteresis)
        Me.Panel21.Controls.Add(Me.Label28)
        Me.Panel21.Location = New System.Drawing.Point(5, 91)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(218, 24)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 16)
        Me.Label3.Text = "Alarm delay"
        '
        'myNumericUpDownTextBox_FanAlarmHysteresis
        '
        Me.myNumericUpDownTextBox_FanAlarmHysteresis.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_FanAlarmHysteresis.Name = "myNumericUpDownTextBox_FanAlarmHysteresis"
        Me.myNumericUpDownTextBox_FanAlarmHysteresis.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_FanAlarmHysteresis
        '
        Me.myNumericUpDown_FanAlarmHysteresis.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_FanAlarmHysteresis.Name = "myNumericUpDown_FanAlarmHysteresis"
        Me.myNumericUpDown_FanAlarmHysteresis.Size = New System.Drawing.Size(12, 24)
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(176, 4)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(45, 16)
        Me.Label28.Text = "RPM"
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.Label2)
        Me.Panel29.Controls.Add(Me.myNumericUpDownTextBox_Setpoint)
        Me.Panel29.Controls.Add(Me.myNumericUpDown_Setpoint)
        Me.Panel29.Controls.Add(Me.labelSetpoint)
        Me.Panel29.Location = New System.Drawing.Point(5, 116)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(218, 24)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 16)
        Me.Label2.Text = "Setpoint"
        '
        'myNumericUpDownTextBox_Setpoint
        '
        Me.myNumericUpDownTextBox_Setpoint.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_Setpoint.Name = "myNumericUpDownTextBox_Setpoint"
        Me.myNumericUpDownTextBox_Setpoint.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_Setpoint
        '
        Me.myNumericUpDown_Setpoint.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_Setpoint.Name = "myNumericUpDown_Setpoint"
        Me.myNumericUpDown_Setpoint.Size = New System.Drawing.Size(12, 24)
        '
        'labelSetpoint
        '
        Me.labelSetpoint.Location = New System.Drawing.Point(176, 4)
        Me.labelSetpoint.Name = "labelSetpoint"
        Me.labelSetpoint.Size = New System.Drawing.Size(45, 16)
        Me.labelSetpoint.Text = "°C"
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.Label14)
        Me.Panel31.Controls.Add(Me.myNumericUpDownTextBox_SensorInput)
        Me.Panel31.Controls.Add(Me.myNumericUpDown_SensorInput)
        Me.Panel31.Controls.Add(Me.Label26)
        Me.Panel31.Location = New System.Drawing.Point(5, 141)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(218, 24)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(0, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 16)
        Me.Label14.Text = "Full speed at"
        '
        'myNumericUpDownTextBox_SensorInput
        '
        Me.myNumericUpDownTextBox_SensorInput.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_SensorInput.Name = "myNumericUpDownTextBox_SensorInput"
        Me.myNumericUpDownTextBox_SensorInput.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_SensorInput
        '
        Me.myNumericUpDown_SensorInput.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_SensorInput.Name = "myNumericUpDown_SensorInput"
        Me.myNumericUpDown_SensorInput.Size = New System.Drawing.Size(12, 24)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(176, 4)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 16)
        Me.Label26.Text = "°C"
        '
        'Label_Notifications
        '
        Me.Label_Notifications.Location = New System.Drawing.Point(8, 168)
        Me.Label_Notifications.Name = "Label_Notifications"
        Me.Label_Notifications.Size = New System.Drawing.Size(212, 48)
        Me.Label_Notifications.Text = "Setpoint and full speed temperature drive the fan in Custom mode. Alarms show a notification."
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.Label4)
        Me.Panel30.Controls.Add(Me.TextBox_TempName)
        Me.Panel30.Location = New System.Drawing.Point(235, 16)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(225, 24)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 16)
        Me.Label4.Text = "Name"
        '
        'TextBox_TempName
        '
        Me.TextBox_TempName.Location = New System.Drawing.Point(52, 2)
        Me.TextBox_TempName.Name = "TextBox_TempName"
        Me.TextBox_TempName.Size = New System.Drawing.Size(165, 20)
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.myCheckBox_TempAlarmEnabled)
        Me.Panel19.Controls.Add(Me.Label20)
        Me.Panel19.Location = New System.Drawing.Point(235, 41)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_TempAlarmEnabled
        '
        Me.myCheckBox_TempAlarmEnabled.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_TempAlarmEnabled.Name = "myCheckBox_TempAlarmEnabled"
        Me.myCheckBox_TempAlarmEnabled.Size = New System.Drawing.Size(16, 16)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(24, 4)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(199, 16)
        Me.Label20.Text = "Temperature alarm"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.myNumericUpDownTextBox_TempAlarmThreshold)
        Me.Panel1.Controls.Add(Me.myNumericUpDown_TempAlarmThreshold)
        Me.Panel1.Controls.Add(Me.labelAlarmON)
        Me.Panel1.Location = New System.Drawing.Point(235, 66)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(225, 24)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 16)
        Me.Label1.Text = "Alarm above"
        '
        'myNumericUpDownTextBox_TempAlarmThreshold
        '
        Me.myNumericUpDownTextBox_TempAlarmThreshold.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_TempAlarmThreshold.Name = "myNumericUpDownTextBox_TempAlarmThreshold"
        Me.myNumericUpDownTextBox_TempAlarmThreshold.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_TempAlarmThreshold
        '
        Me.myNumericUpDown_TempAlarmThreshold.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_TempAlarmThreshold.Name = "myNumericUpDown_TempAlarmThreshold"
        Me.myNumericUpDown_TempAlarmThreshold.Size = New System.Drawing.Size(12, 24)
        '
        'labelAlarmON
        '
        Me.labelAlarmON.Location = New System.Drawing.Point(176, 4)
        Me.labelAlarmON.Name = "labelAlarmON"
        Me.labelAlarmON.Size = New System.Drawing.Size(45, 16)
        Me.labelAlarmON.Text = "°C"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Label16)
        Me.Panel17.Controls.Add(Me.myNumericUpDownTextBox_TempDelay)
        Me.Panel17.Controls.Add(Me.myNumericUpDown_TempDelay)
        Me.Panel17.Controls.Add(Me.labelAlarmOFF)
        Me.Panel17.Location = New System.Drawing.Point(235, 91)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(225, 24)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(0, 4)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 16)
        Me.Label16.Text = "Alarm delay"
        '
        'myNumericUpDownTextBox_TempDelay
        '
        Me.myNumericUpDownTextBox_TempDelay.Location = New System.Drawing.Point(112, 2)
        Me.myNumericUpDownTextBox_TempDelay.Name = "myNumericUpDownTextBox_TempDelay"
        Me.myNumericUpDownTextBox_TempDelay.Size = New System.Drawing.Size(45, 20)
        '
        'myNumericUpDown_TempDelay
        '
        Me.myNumericUpDown_TempDelay.Location = New System.Drawing.Point(160, 0)
        Me.myNumericUpDown_TempDelay.Name = "myNumericUpDown_TempDelay"
        Me.myNumericUpDown_TempDelay.Size = New System.Drawing.Size(12, 24)
        '
        'labelAlarmOFF
        '
        Me.labelAlarmOFF.Location = New System.Drawing.Point(176, 4)
        Me.labelAlarmOFF.Name = "labelAlarmOFF"
        Me.labelAlarmOFF.Size = New System.Drawing.Size(45, 16)
        Me.labelAlarmOFF.Text = "°C"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.myCheckBox_DisplayInTaskbar)
        Me.Panel20.Controls.Add(Me.Label17)
        Me.Panel20.Location = New System.Drawing.Point(235, 116)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(225, 24)
        '
        'myCheckBox_DisplayInTaskbar
        '
        Me.myCheckBox_DisplayInTaskbar.Location = New System.Drawing.Point(3, 4)
        Me.myCheckBox_DisplayInTaskbar.Name = "myCheckBox_DisplayInTaskbar"
        Me.myCheckBox_DisplayInTaskbar.Size = New System.Drawing.Size(16, 16)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(24, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(199, 16)
        Me.Label17.Text = "Show in system tray"
        '
        'subMenuButton_FCapL
        '
        Me.subMenuButton_FCapL.Location = New System.Drawing.Point(10, 225)
        Me.subMenuButton_FCapL.Name = "subMenuButton_FCapL"
        Me.subMenuButton_FCapL.Size = New System.Drawing.Size(6, 15)
        '
        'subMenuButton_F1
        '
        Me.subMenuButton_F1.Location = New System.Drawing.Point(15, 225)
        Me.subMenuButton_F1.Name = "subMenuButton_F1"
        Me.subMenuButton_F1.Size = New System.Drawing.Size(20, 15)
        '
        'subMenuButton_F2
        '
        Me.subMenuButton_F2.Location = New System.Drawing.Point(34, 225)
        Me.subMenuButton_F2.Name = "subMenuButton_F2"
        Me.subMenuButton_F2.Size = New System.Drawing.Size(20, 15)
        '
        'subMenuButton_FCapR
        '
        Me.subMenuButton_FCapR.Location = New System.Drawing.Point(53, 225)
        Me.subMenuButton_FCapR.Name = "subMenuButton_FCapR"
        Me.subMenuButton_FCapR.Size = New System.Drawing.Size(6, 15)
        '
        'subMenuButton_TCapL
        '
        Me.subMenuButton_TCapL.Location = New System.Drawing.Point(320, 245)
        Me.subMenuButton_TCapL.Name = "subMenuButton_TCapL"
        Me.subMenuButton_TCapL.Size = New System.Drawing.Size(6, 15)
        '
        'subMenuButton_T1
        '
        Me.subMenuButton_T1.Location = New System.Drawing.Point(325, 245)
        Me.subMenuButton_T1.Name = "subMenuButton_T1"
        Me.subMenuButton_T1.Size = New System.Drawing.Size(20, 15)
        '
        'subMenuButton_T2
        '
        Me.subMenuButton_T2.Location = New System.Drawing.Point(344, 245)
        Me.subMenuButton_T2.Name = "subMenuButton_T2"
        Me.subMenuButton_T2.Size = New System.Drawing.Size(20, 15)
        '
        'subMenuButton_TCapR
        '
        Me.subMenuButton_TCapR.Location = New System.Drawing.Point(363, 245)
        Me.subMenuButton_TCapR.Name = "subMenuButton_TCapR"
        Me.subMenuButton_TCapR.Size = New System.Drawing.Size(6, 15)
        '
        'subMenuButton_TempReset_LeftCap
        '
        Me.subMenuButton_TempReset_LeftCap.Location = New System.Drawing.Point(368, 245)
        Me.subMenuButton_TempReset_LeftCap.Name = "subMenuButton_TempReset_LeftCap"
        Me.subMenuButton_TempReset_LeftCap.Size = New System.Drawing.Size(6, 15)
        '
        'subMenuButton_Reset
        '
        Me.subMenuButton_Reset.Location = New System.Drawing.Point(373, 245)
        Me.subMenuButton_Reset.Name = "subMenuButton_Reset"
        Me.subMenuButton_Reset.Size = New System.Drawing.Size(40, 15)
        '
        'subMenuButton_TempReset_RightCap
        '
        Me.subMenuButton_TempReset_RightCap.Location = New System.Drawing.Point(412, 245)
        Me.subMenuButton_TempReset_RightCap.Name = "subMenuButton_TempReset_RightCap"
        Me.subMenuButton_TempReset_RightCap.Size = New System.Drawing.Size(6, 15)
        '
        'PanelSystemInfo
        '
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoBIOS_capL)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoButton_BIOS)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoBIOS_capR)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoCPU_capL)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoButton_CPU)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoCPU_capR)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoMB_capL)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoButton_MB)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoMB_capR)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoOS_capL)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoButton_OS)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoOS_capR)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoSC_capL)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoButton_SC)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoSC_capR)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoVGA_capL)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoButton_VGA)
        Me.PanelSystemInfo.Controls.Add(Me.SysInfoVGA_capR)
        Me.PanelSystemInfo.Controls.Add(Me.InfoBoxmain)
        Me.PanelSystemInfo.Location = New System.Drawing.Point(9, 84)
        Me.PanelSystemInfo.Name = "PanelSystemInfo"
        Me.PanelSystemInfo.Size = New System.Drawing.Size(460, 260)
        Me.PanelSystemInfo.ForeColor = System.Drawing.Color.White
        '
        'SysInfoBIOS_capL
        '
        Me.SysInfoBIOS_capL.Location = New System.Drawing.Point(5, 5)
        Me.SysInfoBIOS_capL.Name = "SysInfoBIOS_capL"
        Me.SysInfoBIOS_capL.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoButton_BIOS
        '
        Me.SysInfoButton_BIOS.Location = New System.Drawing.Point(12, 5)
        Me.SysInfoButton_BIOS.Name = "SysInfoButton_BIOS"
        Me.SysInfoButton_BIOS.Size = New System.Drawing.Size(100, 20)
        '
        'SysInfoBIOS_capR
        '
        Me.SysInfoBIOS_capR.Location = New System.Drawing.Point(111, 5)
        Me.SysInfoBIOS_capR.Name = "SysInfoBIOS_capR"
        Me.SysInfoBIOS_capR.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoCPU_capL
        '
        Me.SysInfoCPU_capL.Location = New System.Drawing.Point(5, 30)
        Me.SysInfoCPU_capL.Name = "SysInfoCPU_capL"
        Me.SysInfoCPU_capL.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoButton_CPU
        '
        Me.SysInfoButton_CPU.Location = New System.Drawing.Point(12, 30)
        Me.SysInfoButton_CPU.Name = "SysInfoButton_CPU"
        Me.SysInfoButton_CPU.Size = New System.Drawing.Size(100, 20)
        '
        'SysInfoCPU_capR
        '
        Me.SysInfoCPU_capR.Location = New System.Drawing.Point(111, 30)
        Me.SysInfoCPU_capR.Name = "SysInfoCPU_capR"
        Me.SysInfoCPU_capR.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoMB_capL
        '
        Me.SysInfoMB_capL.Location = New System.Drawing.Point(5, 55)
        Me.SysInfoMB_capL.Name = "SysInfoMB_capL"
        Me.SysInfoMB_capL.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoButton_MB
        '
        Me.SysInfoButton_MB.Location = New System.Drawing.Point(12, 55)
        Me.SysInfoButton_MB.Name = "SysInfoButton_MB"
        Me.SysInfoButton_MB.Size = New System.Drawing.Size(100, 20)
        '
        'SysInfoMB_capR
        '
        Me.SysInfoMB_capR.Location = New System.Drawing.Point(111, 55)
        Me.SysInfoMB_capR.Name = "SysInfoMB_capR"
        Me.SysInfoMB_capR.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoOS_capL
        '
        Me.SysInfoOS_capL.Location = New System.Drawing.Point(5, 80)
        Me.SysInfoOS_capL.Name = "SysInfoOS_capL"
        Me.SysInfoOS_capL.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoButton_OS
        '
        Me.SysInfoButton_OS.Location = New System.Drawing.Point(12, 80)
        Me.SysInfoButton_OS.Name = "SysInfoButton_OS"
        Me.SysInfoButton_OS.Size = New System.Drawing.Size(100, 20)
        '
        'SysInfoOS_capR
        '
        Me.SysInfoOS_capR.Location = New System.Drawing.Point(111, 80)
        Me.SysInfoOS_capR.Name = "SysInfoOS_capR"
        Me.SysInfoOS_capR.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoSC_capL
        '
        Me.SysInfoSC_capL.Location = New System.Drawing.Point(5, 105)
        Me.SysInfoSC_capL.Name = "SysInfoSC_capL"
        Me.SysInfoSC_capL.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoButton_SC
        '
        Me.SysInfoButton_SC.Location = New System.Drawing.Point(12, 105)
        Me.SysInfoButton_SC.Name = "SysInfoButton_SC"
        Me.SysInfoButton_SC.Size = New System.Drawing.Size(100, 20)
        '
        'SysInfoSC_capR
        '
        Me.SysInfoSC_capR.Location = New System.Drawing.Point(111, 105)
        Me.SysInfoSC_capR.Name = "SysInfoSC_capR"
        Me.SysInfoSC_capR.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoVGA_capL
        '
        Me.SysInfoVGA_capL.Location = New System.Drawing.Point(5, 130)
        Me.SysInfoVGA_capL.Name = "SysInfoVGA_capL"
        Me.SysInfoVGA_capL.Size = New System.Drawing.Size(8, 20)
        '
        'SysInfoButton_VGA
        '
        Me.SysInfoButton_VGA.Location = New System.Drawing.Point(12, 130)
        Me.SysInfoButton_VGA.Name = "SysInfoButton_VGA"
        Me.SysInfoButton_VGA.Size = New System.Drawing.Size(100, 20)
        '
        'SysInfoVGA_capR
        '
        Me.SysInfoVGA_capR.Location = New System.Drawing.Point(111, 130)
        Me.SysInfoVGA_capR.Name = "SysInfoVGA_capR"
        Me.SysInfoVGA_capR.Size = New System.Drawing.Size(8, 20)
        '
        'InfoBoxmain
        '
        Me.InfoBoxmain.Location = New System.Drawing.Point(130, 5)
        Me.InfoBoxmain.Name = "InfoBoxmain"
        Me.InfoBoxmain.Size = New System.Drawing.Size(325, 250)
        Me.InfoBoxmain.BackColor = System.Drawing.Color.Black
        Me.InfoBoxmain.ForeColor = System.Drawing.Color.White
        Me.InfoBoxmain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.InfoBoxmain.HorizontalScrollbar = True
        '
        'PanelFWUpdate
        '
        Me.PanelFWUpdate.Controls.Add(Me.Panel2)
        Me.PanelFWUpdate.Controls.Add(Me.Button_FW_LeftCap)
        Me.PanelFWUpdate.Controls.Add(Me.Button_FW_SetMode)
        Me.PanelFWUpdate.Controls.Add(Me.Button_FW_RightCap)
        Me.PanelFWUpdate.Location = New System.Drawing.Point(9, 84)
        Me.PanelFWUpdate.Name = "PanelFWUpdate"
        Me.PanelFWUpdate.Size = New System.Drawing.Size(460, 260)
        Me.PanelFWUpdate.ForeColor = System.Drawing.Color.White
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Location = New System.Drawing.Point(10, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(440, 100)
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(440, 100)
        Me.Label25.Text = "Set Mode puts the device into firmware update mode and starts the update program. This program closes."
        '
        'Button_FW_LeftCap
        '
        Me.Button_FW_LeftCap.Location = New System.Drawing.Point(10, 225)
        Me.Button_FW_LeftCap.Name = "Button_FW_LeftCap"
        Me.Button_FW_LeftCap.Size = New System.Drawing.Size(6, 15)
        '
        'Button_FW_SetMode
        '
        Me.Button_FW_SetMode.Location = New System.Drawing.Point(15, 225)
        Me.Button_FW_SetMode.Name = "Button_FW_SetMode"
        Me.Button_FW_SetMode.Size = New System.Drawing.Size(80, 15)
        '
        'Button_FW_RightCap
        '
        Me.Button_FW_RightCap.Location = New System.Drawing.Point(94, 225)
        Me.Button_FW_RightCap.Name = "Button_FW_RightCap"
        Me.Button_FW_RightCap.Size = New System.Drawing.Size(6, 15)
        '
        'minimizeButton_capL
        '
        Me.minimizeButton_capL.Location = New System.Drawing.Point(370, 2)
        Me.minimizeButton_capL.Name = "minimizeButton_capL"
        Me.minimizeButton_capL.Size = New System.Drawing.Size(8, 20)
        '
        'helpButton
        '
        Me.helpButton.Location = New System.Drawing.Point(377, 2)
        Me.helpButton.Name = "helpButton"
        Me.helpButton.Size = New System.Drawing.Size(30, 20)
        '
        'minimizeButton
        '
        Me.minimizeButton.Location = New System.Drawing.Point(406, 2)
        Me.minimizeButton.Name = "minimizeButton"
        Me.minimizeButton.Size = New System.Drawing.Size(30, 20)
        '
        'closeButton
        '
        Me.closeButton.Location = New System.Drawing.Point(435, 2)
        Me.closeButton.Name = "closeButton"
        Me.closeButton.Size = New System.Drawing.Size(30, 20)
        '
        'closeButton_capR
        '
        Me.closeButton_capR.Location = New System.Drawing.Point(464, 2)
        Me.closeButton_capR.Name = "closeButton_capR"
        Me.closeButton_capR.Size = New System.Drawing.Size(8, 20)
        '
        'menuButton_capL
        '
        Me.menuButton_capL.Location = New System.Drawing.Point(35, 355)
        Me.menuButton_capL.Name = "menuButton_capL"
        Me.menuButton_capL.Size = New System.Drawing.Size(8, 20)
        '
        'menuButton_temperature
        '
        Me.menuButton_temperature.Location = New System.Drawing.Point(42, 355)
        Me.menuButton_temperature.Name = "menuButton_temperature"
        Me.menuButton_temperature.Size = New System.Drawing.Size(65, 20)
        '
        'menuButton_fanrpm
        '
        Me.menuButton_fanrpm.Location = New System.Drawing.Point(106, 355)
        Me.menuButton_fanrpm.Name = "menuButton_fanrpm"
        Me.menuButton_fanrpm.Size = New System.Drawing.Size(65, 20)
        '
        'menuButton_graphs
        '
        Me.menuButton_graphs.Location = New System.Drawing.Point(170, 355)
        Me.menuButton_graphs.Name = "menuButton_graphs"
        Me.menuButton_graphs.Size = New System.Drawing.Size(65, 20)
        '
        'menuButton_fansettings
        '
        Me.menuButton_fansettings.Location = New System.Drawing.Point(234, 355)
        Me.menuButton_fansettings.Name = "menuButton_fansettings"
        Me.menuButton_fansettings.Size = New System.Drawing.Size(65, 20)
        '
        'menuButton_settings
        '
        Me.menuButton_settings.Location = New System.Drawing.Point(298, 355)
        Me.menuButton_settings.Name = "menuButton_settings"
        Me.menuButton_settings.Size = New System.Drawing.Size(65, 20)
        '
        'menuButton_systeminfo
        '
        Me.menuButton_systeminfo.Location = New System.Drawing.Point(362, 355)
        Me.menuButton_systeminfo.Name = "menuButton_systeminfo"
        Me.menuButton_systeminfo.Size = New System.Drawing.Size(65, 20)
        '
        'menuButton_capR
        '
        Me.menuButton_capR.Location = New System.Drawing.Point(426, 355)
        Me.menuButton_capR.Name = "menuButton_capR"
        Me.menuButton_capR.Size = New System.Drawing.Size(8, 20)
        '
        'LabelExtreme
        '
        Me.LabelExtreme.Location = New System.Drawing.Point(240, 30)
        Me.LabelExtreme.Name = "LabelExtreme"
        Me.LabelExtreme.Size = New System.Drawing.Size(80, 15)
        Me.LabelExtreme.Text = "Extreme"
        Me.LabelExtreme.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSilent
        '
        Me.LabelSilent.Location = New System.Drawing.Point(240, 46)
        Me.LabelSilent.Name = "LabelSilent"
        Me.LabelSilent.Size = New System.Drawing.Size(80, 15)
        Me.LabelSilent.Text = "Silent"
        Me.LabelSilent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelUser
        '
        Me.LabelUser.Location = New System.Drawing.Point(240, 62)
        Me.LabelUser.Name = "LabelUser"
        Me.LabelUser.Size = New System.Drawing.Size(80, 15)
        Me.LabelUser.Text = "Custom"
        Me.LabelUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DemoText
        '
        Me.DemoText.Location = New System.Drawing.Point(12, 62)
        Me.DemoText.Name = "DemoText"
        Me.DemoText.Size = New System.Drawing.Size(230, 16)
        Me.DemoText.Text = "DEMO MODE: random data"
        Me.DemoText.ForeColor = System.Drawing.Color.Orange
        '
        'ModeKnob
        '
        Me.ModeKnob.Location = New System.Drawing.Point(340, -10)
        Me.ModeKnob.Name = "ModeKnob"
        Me.ModeKnob.Size = New System.Drawing.Size(125, 125)
        '
        'items of ModeKnob
        '
        Dim CircularGauge3 As New Dundas.Gauges.WinControl.CircularGauge()
        CircularGauge3.Name = "Default"
        CircularGauge3.Location = New Dundas.Gauges.WinControl.GaugeLocation(30!, 26!)
        CircularGauge3.Size = New Dundas.Gauges.WinControl.GaugeSize(40!, 48!)
        Dim CircularScale3 As New Dundas.Gauges.WinControl.CircularScale()
        CircularScale3.Name = "Default"
        CircularScale3.Minimum = 0
        CircularScale3.Maximum = 2
        CircularScale3.Interval = 1
        CircularScale3.StartAngle = 90
        CircularScale3.SweepAngle = 180
        CircularGauge3.Scales.Add(CircularScale3)
        Dim CircularPointer3 As New Dundas.Gauges.WinControl.CircularPointer()
        CircularPointer3.Name = "Default"
        CircularGauge3.Pointers.Add(CircularPointer3)
        Dim Knob1 As New Dundas.Gauges.WinControl.Knob()
        Knob1.Name = "Default"
        Knob1.SnappingInterval = 1
        CircularGauge3.Knobs.Add(Knob1)
        Dim CircularRange1 As New Dundas.Gauges.WinControl.CircularRange()
        CircularRange1.Name = "Range1"
        CircularRange1.StartValue = 0
        CircularRange1.EndValue = 2
        CircularGauge3.Ranges.Add(CircularRange1)
        Me.ModeKnob.CircularGauges.Add(CircularGauge3)
        Dim GaugeLabel3 As New Dundas.Gauges.WinControl.GaugeLabel()
        GaugeLabel3.Name = "User"
        GaugeLabel3.Text = "Custom"
        GaugeLabel3.Font = New System.Drawing.Font("Verdana", 6.0!)
        GaugeLabel3.Location = New Dundas.Gauges.WinControl.GaugeLocation(0!, 45!)
        GaugeLabel3.Size = New Dundas.Gauges.WinControl.GaugeSize(30!, 10!)
        Me.ModeKnob.Labels.Add(GaugeLabel3)
        Dim GaugeLabel4 As New Dundas.Gauges.WinControl.GaugeLabel()
        GaugeLabel4.Name = "Silent"
        GaugeLabel4.Text = "Silent"
        GaugeLabel4.Font = New System.Drawing.Font("Verdana", 6.0!)
        GaugeLabel4.Location = New Dundas.Gauges.WinControl.GaugeLocation(40!, 62!)
        GaugeLabel4.Size = New Dundas.Gauges.WinControl.GaugeSize(24!, 7!)
        Me.ModeKnob.Labels.Add(GaugeLabel4)
        Dim GaugeLabel5 As New Dundas.Gauges.WinControl.GaugeLabel()
        GaugeLabel5.Name = "Performance"
        GaugeLabel5.Text = "Extreme"
        GaugeLabel5.Font = New System.Drawing.Font("Verdana", 6.0!)
        GaugeLabel5.Location = New Dundas.Gauges.WinControl.GaugeLocation(72!, 45!)
        GaugeLabel5.Size = New Dundas.Gauges.WinControl.GaugeSize(28!, 10!)
        Me.ModeKnob.Labels.Add(GaugeLabel5)
        '
        'Timers
        '
        Me.Timer1.Interval = 1000
        Me.Timer_LogEntry.Interval = 1000
        Me.Timer_Display.Interval = 1000
        Me.TimerButton.Interval = 250
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(480, 380)
        Me.Controls.Add(Me.PanelTemperature)
        Me.Controls.Add(Me.PanelFanRPM)
        Me.Controls.Add(Me.PanelGraphs)
        Me.Controls.Add(Me.PanelSettings)
        Me.Controls.Add(Me.PanelFanSettings)
        Me.Controls.Add(Me.PanelSystemInfo)
        Me.Controls.Add(Me.PanelFWUpdate)
        Me.Controls.Add(Me.minimizeButton_capL)
        Me.Controls.Add(Me.helpButton)
        Me.Controls.Add(Me.minimizeButton)
        Me.Controls.Add(Me.closeButton)
        Me.Controls.Add(Me.closeButton_capR)
        Me.Controls.Add(Me.menuButton_capL)
        Me.Controls.Add(Me.menuButton_temperature)
        Me.Controls.Add(Me.menuButton_fanrpm)
        Me.Controls.Add(Me.menuButton_graphs)
        Me.Controls.Add(Me.menuButton_fansettings)
        Me.Controls.Add(Me.menuButton_settings)
        Me.Controls.Add(Me.menuButton_systeminfo)
        Me.Controls.Add(Me.menuButton_capR)
        Me.Controls.Add(Me.LabelExtreme)
        Me.Controls.Add(Me.LabelSilent)
        Me.Controls.Add(Me.LabelUser)
        Me.Controls.Add(Me.DemoText)
        Me.Controls.Add(Me.ModeKnob)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fan Control"
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
