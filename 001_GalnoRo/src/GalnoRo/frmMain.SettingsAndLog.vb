' Keeps the main form's stored settings, log files and periodic display in step with the device.
' LoadMySettings restores the shared myRENSAZO object from a binary file in the startup folder,
' and calls LoadFactoryDefaults if that fails; LoadFactoryDefaults fills the object from fixed
' values or from ini keys, and SaveMySettings writes it back. ConvertTemperatureSettings converts
' the temperature fields of myRENSAZO and the form's TEMP_ limits in place, in the direction set
' by ConvertToFahrenheit, so running it twice with the same flag converts twice. On each Timer1
' tick the device is polled, or random data is read in debug mode, and then alarms, charts and
' tray icons are refreshed from the gauges.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.FileStream
Imports System.Security.Permissions
Imports System.Reflection
Imports System.Reflection.Assembly
Imports System.Threading
Imports System.Globalization.CultureInfo
Imports System.Data.DataRow
Imports <xmlns:ns="http://dundas.com/gauges">

Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' ******************************************************************
    ' PRIVATE FIELD SPACE
    ' Contains global variables and objects
    ' Final definitions for RENSAZO
    ' ******************************************************************

    'Read Ini settings
    'Settings collection
    'Graphic skin object
    'Logfile

    'Settings Changed

    ' ******************************************************************
    ' UPDATE ROUTINES 
    ' Updating UI elements
    ' ******************************************************************

    ''' <summary>
    ''' Add Chart data to Chart series
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateChart()
        ' Builds both charts from each gauge's stored history, which GetData returns as a table
        ' with DateStamp and Value columns.
        Dim myDataSet As DataSet
        Dim myFanDataSet As DataTable, myPumpDataSet As DataTable
        Dim i As Integer, myTempRow As DataTable, myPumpRow As DataTable
        Dim myDataViewTemp As DataView, myDataViewFan As DataView

        Try
            myTempRow = TempGauge1.Values("Default").GetData
            myPumpRow = TempGauge2.Values("Default").GetData
            myFanDataSet = FanGauge1.Values("Default").GetData
            myPumpDataSet = FanGauge2.Values("Default").GetData

            ' The order of the Tables.Add calls fixes the indexes used below: 0 is TempGauge1, 1
            ' is TempGauge2, 2 is FanGauge1 and 3 is FanGauge2.
            myDataSet = New DataSet
            myDataSet.Tables.Add(myTempRow)
            myDataSet.Tables.Add(myPumpRow)
            myDataSet.Tables.Add(myFanDataSet)
            myDataSet.Tables.Add(myPumpDataSet)
            'Update Data Views
            For i = 0 To 0
                'Set Temperature DataSets
                myDataViewTemp = New DataView(myDataSet.Tables(i))
                'Databind DataView to Chart Object
                TempChart.Series.Item(i).Points.Clear()
                ' DateStamp gives the X values and Value gives the Y values, both from the same
                ' view. The series is cleared first so it holds only the rows of the current
                ' table.
                TempChart.Series.Item(i).Points.DataBindXY(myDataViewTemp, "DateStamp", myDataViewTemp, "Value")
            Next

            'Update Data Views
            For i = 0 To 0
                'Set Fan DataSets
                myDataViewFan = New DataView(myDataSet.Tables(i + 2))
                'Databind DataView to Chart Object
                FanChart.Series.Item(i).Points.Clear()
                ' The i + 2 offset skips the two temperature tables, so series 0 of FanChart is
                ' bound to FanGauge1's history.
                FanChart.Series.Item(i).Points.DataBindXY(myDataViewFan, "DateStamp", myDataViewFan, "Value")
            Next
            'Scale X-Axis
            TempChart.ChartAreas("Default").AxisX.Maximum = DateTime.Now.ToOADate
            ' Axis limits are OLE Automation dates, which match the DateTime X values bound above.
            ' Each chart shows a one-minute window that ends at the moment of this call, so points
            ' older than 60 seconds fall off the left edge.
            TempChart.ChartAreas("Default").AxisX.Minimum = DateTime.Now.AddMinutes(-1).ToOADate
            FanChart.ChartAreas("Default").AxisX.Maximum = DateTime.Now.ToOADate
            FanChart.ChartAreas("Default").AxisX.Minimum = DateTime.Now.AddMinutes(-1).ToOADate

            'Update the ChartArea
            TempChart.ChartAreas(0).ReCalc()

            'Refreshing/Invalidating/Repainting the Chart Object
            TempChart.Invalidate()
        Catch ex As Exception
            ' Any exception, such as a missing "Default" value collection or series, is reported
            ' through NotifyMsg, so a bad tick does not stop the timer.
            NotifyMsg(("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message), My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Change colors for LEDs and text
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateKnob()
        ' Every mode indicator, on the knob and on the form, is first set to dimmed, and then only
        ' the one for the current RunningMode is brightened.
        Try
            'Assign Color Scheme
            ModeKnob.Labels("Performance").TextColor = myGraphics.ColorScheme.Knob.TextDimmed.Color
            ModeKnob.Labels("Silent").TextColor = myGraphics.ColorScheme.Knob.TextDimmed.Color
            ModeKnob.Labels("User").TextColor = myGraphics.ColorScheme.Knob.TextDimmed.Color

            ' The form labels use fixed colors, while the knob labels follow the skin's color
            ' scheme.
            LabelExtreme.ForeColor = Color.DimGray
            LabelSilent.ForeColor = Color.DimGray
            LabelUser.ForeColor = Color.DimGray

            ' Any other mode leaves all three labels dimmed.
            Select Case myRENSAZO.Software.RunningMode
                ' Each case lights both the knob label and the matching form label for the same
                ' mode.
                Case rensazoModes.rensazo_mode_User
                    ModeKnob.Labels("User").TextColor = myGraphics.ColorScheme.Knob.Text.Color
                    LabelUser.ForeColor = Color.White
                Case rensazoModes.rensazo_mode_silent
                    ModeKnob.Labels("Silent").TextColor = myGraphics.ColorScheme.Knob.Text.Color
                    LabelSilent.ForeColor = Color.White
                Case rensazoModes.rensazo_mode_extreme
                    ModeKnob.Labels("Performance").TextColor = myGraphics.ColorScheme.Knob.Text.Color
                    LabelExtreme.ForeColor = Color.White
            End Select

            ' The numeric value of RunningMode is used directly as the pointer and knob position,
            ' so each rensazoModes value must match a position on the knob's scale.
            ModeKnob.CircularGauges("Default").Pointers("Default").Value = myRENSAZO.Software.RunningMode
            ModeKnob.CircularGauges("Default").Knobs("Default").Value = myRENSAZO.Software.RunningMode

            'Initialize Event Sequencer
            SettingsChanged = True
        Catch ex As Exception
            NotifyMsg(("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message), My.Resources.iconError)
        End Try
    End Sub

    ' ******************************************************************
    ' APPLICATION SETTINGS ROUTINES
    ' Read and Write Application Settings
    ' ******************************************************************

    ''' <summary>
    ''' Saves settings to files
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveMySettings()
        ' FileMode.Create makes settings.rensazo in the startup folder, or truncates it if it
        ' exists, before the current myRENSAZO is written.
        Try

            'Write Settings to file
            Dim sFile As IO.Stream = New IO.FileStream(Application.StartupPath & "\settings.rensazo", IO.FileMode.Create)
            Dim objFormatter As BinaryFormatter = New BinaryFormatter()
            ' The file holds the serialized myRENSAZOSettings object, so LoadMySettings can read it
            ' back only into a matching type.
            objFormatter.Serialize(sFile, myRENSAZO)
            sFile.Close()
        Catch ex As Exception
            ' Errors while opening or writing the file are only reported, so the previous contents
            ' may already be truncated.
            NotifyMsg(("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message), My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Loads settings from files
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadMySettings()
        ' Any failure to read settings falls through to LoadFactoryDefaults, so a first run
        ' without a file still starts with values. This covers a missing file, unreadable data,
        ' and a stored object of another type.
        Try
            ' Using closes the file even when Deserialize or the cast throws, before the defaults
            ' are loaded.
            Using sFile As IO.Stream = New IO.FileStream(Application.StartupPath & "\settings.rensazo", IO.FileMode.Open)
                Dim objFormatter As BinaryFormatter = New BinaryFormatter()
                ' CType throws InvalidCastException when the file holds a different type, and that
                ' also leads to the defaults.
                myRENSAZO = CType(objFormatter.Deserialize(sFile), myRENSAZOSettings)
            End Using

        Catch ex As Exception
            ' LoadFactoryDefaults writes into the existing myRENSAZO, so any field it does not set
            ' keeps its current value.
            LoadFactoryDefaults()
        End Try
    End Sub

    ''' <summary>
    ''' Loads factory defaults
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadFactoryDefaults()

        Dim i As Integer

        ' An OEM value of 0, which is also the result when the key is missing, selects the fixed
        ' stand-alone defaults. Any other value reads each setting from the ini file, with a
        ' fallback for each key.
        If objIniFile.GetInteger("OEM", "OEM", 0) = 0 Then

            '**Hardcoded Factory Defaults for Stand-Alone**
            'UNIT DEFAULTS
            'Store configuration options
            myRENSAZO.Software.ConvertToFahrenheit = False

            'Configure Fan
            For i = 1 To 1
                ' Only Fan(1) gets alarm and regulation defaults in this loop. Fan(2) is only
                ' given a name further down.
                myRENSAZO.Fan(i).Alarm.Enabled = False
                myRENSAZO.Fan(i).Alarm.Threshold = 200
                myRENSAZO.Fan(i).Alarm.Delay = 50
                myRENSAZO.Fan(i).Regulation.ConstantValue = 50
                myRENSAZO.Fan(i).Regulation.AutoControl = False
                myRENSAZO.Fan(i).Regulation.P = 0.0
                myRENSAZO.Fan(i).Regulation.I = 0.0
                myRENSAZO.Fan(i).Regulation.D = 0.0
                myRENSAZO.Fan(i).Regulation.SensorInput = 50
                myRENSAZO.Fan(i).Regulation.Setpoint = 40
                ' These are the same formulas ConvertTemperatureSettings uses. A setpoint of 40
                ' would become 40 * 1.8 + 32 = 104, and a sensor input of 50 would become 122.
                If myRENSAZO.Software.ConvertToFahrenheit = True Then
                    myRENSAZO.Fan(i).Regulation.Setpoint = CSng(myRENSAZO.Fan(i).Regulation.Setpoint * 1.8 + 32)
                    myRENSAZO.Fan(i).Regulation.SensorInput = CInt(myRENSAZO.Fan(i).Regulation.SensorInput * 1.8 + 32)
                End If
            Next

            'Configure Temperature
            For i = 1 To 1
                myRENSAZO.Temperature(i).Alarm.Enabled = False
                myRENSAZO.Temperature(i).Alarm.Threshold = 60
                myRENSAZO.Temperature(i).Alarm.Delay = 5
                myRENSAZO.Temperature(i).VisibleInSystemTray = True
                If myRENSAZO.Software.ConvertToFahrenheit = True Then
                    ' Delay is scaled by 1.8 without the +32 offset, as a temperature difference,
                    ' so 5 becomes 9, while Threshold 60 becomes 140.
                    myRENSAZO.Temperature(i).Alarm.Delay = CInt(myRENSAZO.Temperature(i).Alarm.Delay * 1.8)
                    myRENSAZO.Temperature(i).Alarm.Threshold = CInt(myRENSAZO.Temperature(i).Alarm.Threshold * 1.8 + 32)
                End If
            Next

            'SOFTWARE DEFAULTS
            'Skin configuration
            myRENSAZO.Software.SelectedSkin = 1

            ' The stand-alone path always starts in User mode. The ini path takes the mode from
            ' StartUpState instead.
            myRENSAZO.Software.RunningMode = rensazoModes.rensazo_mode_User

            'Set runtime configuration
            'Display on start-up
            myRENSAZO.Software.RunMinimized = False
            'Run On Start-up
            myRENSAZO.Software.RunOnStartup = False
            'Enable Log File
            myRENSAZO.Software.EnableLog = False

            myRENSAZO.Software.LogInterval = 1
            myRENSAZO.Software.Statistics = 1

            'Enable LCD Screen
            myRENSAZO.Software.LCDLEDDisplays.LCDActive = False
            ' Both display slots, 1 and 2, are cleared for fans and temperatures, even though only
            ' slot 1 of each gets regulation defaults.
            For i = 1 To 2
                myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(i) = False
                myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(i) = False
            Next
            myRENSAZO.Software.LCDLEDDisplays.LCDShow_User = False
            'Display LED Notification on Acoustic Events
            myRENSAZO.Software.LCDLEDDisplays.LEDActive = False
            For i = 1 To 2
                myRENSAZO.Software.LCDLEDDisplays.LEDShow(i) = False
            Next
            'Set LCD Text
            myRENSAZO.Software.LCDLEDDisplays.LCDText0_19 = "    Contoso Ltd.     "
            ' The two strings fill the two LCD lines, which the field names give as character
            ' positions 0 to 19 and 20 to 39.
            myRENSAZO.Software.LCDLEDDisplays.LCDText20_39 = "  ChillControl IV   "
            'Set Backlight Settings
            myRENSAZO.Software.LCDLEDDisplays.LCDBacklight = 100
            ' Backlight and contrast both start at 100, the same fallback the ini path uses.
            myRENSAZO.Software.LCDLEDDisplays.LCDContrast = 100

            'Set LED color
            myRENSAZO.Software.LCDLEDDisplays.LED_ColorR = 255
            ' With all three channels at 255 the LED defaults to white.
            myRENSAZO.Software.LCDLEDDisplays.LED_ColorG = 255
            myRENSAZO.Software.LCDLEDDisplays.LED_ColorB = 255

            'Assign fan name to user selected settings
            myRENSAZO.Fan(1) = myRENSAZO.Fan(1)
            ' These display names match the column headers WriteToLog writes: liquid temperature,
            ' noise, fan speed and pump speed.
            myRENSAZO.Fan(1).Name = "FAN SPEED"

            'Assign temperature sensor name to user selected settings
            myRENSAZO.Temperature(1) = myRENSAZO.Temperature(1)
            myRENSAZO.Temperature(1).Name = "LIQUID TEMPERATURE"

            'Assign fan name to user selected settings
            myRENSAZO.Fan(2) = myRENSAZO.Fan(2)
            myRENSAZO.Fan(2).Name = "PUMP SPEED"

            'Assign temperature sensor name to user selected settings
            myRENSAZO.Temperature(2) = myRENSAZO.Temperature(2)
            myRENSAZO.Temperature(2).Name = "SOUND LEVEL"

        Else
            'Fan Control Software Settings
            'Set SelectedSkin 
            If objIniFile.GetInteger("Layout", "LayoutSkin", 1) = 2 Then
                ' Only LayoutSkin = 2 selects skin 2. Any other value, including a missing key,
                ' gives skin 1.
                myRENSAZO.Software.SelectedSkin = 2
            Else
                myRENSAZO.Software.SelectedSkin = 1
            End If

            'Set RunningMode 
            myRENSAZO.Software.RunningMode = objIniFile.GetInteger("Layout", "StartUpState", 1)

            'Change Temperature Scale 
            If objIniFile.GetInteger("Layout", "TemperatureScale", 0) = 0 Then
                ' A TemperatureScale of 0 means Celsius, and any other value means Fahrenheit.
                myRENSAZO.Software.ConvertToFahrenheit = False
            Else
                myRENSAZO.Software.ConvertToFahrenheit = True
            End If

            'Assign fan name to user selected settings 
            myRENSAZO.Fan(1) = myRENSAZO.Fan(1)
            ' The fallback names are the same as on the stand-alone path, so a sparse ini file
            ' gives the same labels.
            myRENSAZO.Fan(1).Name = objIniFile.GetString("FanSettings", "FanName1", "FAN SPEED")
            myRENSAZO.Fan(2) = myRENSAZO.Fan(2)
            myRENSAZO.Fan(2).Name = objIniFile.GetString("FanSettings", "FanName2", "PUMP SPEED")

            'Assign temperature sensor name to user selected settings
            myRENSAZO.Temperature(1) = myRENSAZO.Temperature(1)
            myRENSAZO.Temperature(1).Name = objIniFile.GetString("SensorSettings", "SensorName1", "LIQUID TEMPERATURE")

            'Configure Fan Alarms
            myRENSAZO.Fan(1).Alarm.Threshold = objIniFile.GetInteger("FanSettings", "FanAlarmOnThreshold1", 200)
            ' Fan thresholds and delays default to 200 and 50, the same values as the stand-alone
            ' fan defaults.
            myRENSAZO.Fan(2).Alarm.Threshold = objIniFile.GetInteger("FanSettings", "FanAlarmOnThreshold2", 200)
            myRENSAZO.Fan(1).Alarm.Delay = objIniFile.GetInteger("FanSettings", "Fan1AlarmHysteresisValue", 50)
            myRENSAZO.Fan(2).Alarm.Delay = objIniFile.GetInteger("FanSettings", "Fan2AlarmHysteresisValue", 50)
            myRENSAZO.Fan(1).Alarm.Enabled = objIniFile.GetBoolean("FanSettings", "FanEnableSurveillance1", False)
            myRENSAZO.Fan(2).Alarm.Enabled = objIniFile.GetBoolean("FanSettings", "FanEnableSurveillance2", False)

            'Configure Fan Regulation Settings
            myRENSAZO.Fan(1).Regulation.SensorInput = objIniFile.GetInteger("FanSettings", "Fan1ConnectedToSensor ", 50)
            ' Fan 2 falls back to a sensor input of 10, while fan 1 falls back to 50.
            myRENSAZO.Fan(2).Regulation.SensorInput = objIniFile.GetInteger("FanSettings", "Fan2ConnectedToSensor ", 10)

            'Configure Temperature Alarms
            myRENSAZO.Temperature(1).Alarm.Threshold = objIniFile.GetInteger("SensorSettings", "SensorAlarmOnThreshold1 ", 140)
            ' Values are stored as read, with no unit conversion here. The fallback threshold of
            ' 140 is the Fahrenheit form of the stand-alone 60 (60 * 1.8 + 32).
            myRENSAZO.Temperature(1).Alarm.Delay = objIniFile.GetInteger("SensorSettings", "SensorAlarmHysteresisValue1 ", 4)
            myRENSAZO.Temperature(1).Alarm.Enabled = objIniFile.GetBoolean("SensorSettings", "SensorEnableSurveillance1 ", False)

            ' Temperature 1 is shown in the system tray unless the ini file turns it off.
            myRENSAZO.Temperature(1).VisibleInSystemTray = objIniFile.GetBoolean("RuntimeSettings", "Temperature1DisplayInTray ", True)

            'Configure Fan Regulation Settings
            myRENSAZO.Fan(1).Regulation.Setpoint = objIniFile.GetInteger("SensorSettings", "Fan1UserSP", 104)

            'Set Runtime Settings
            myRENSAZO.Software.RunMinimized = objIniFile.GetBoolean("RuntimeSettings", "StartUpMinimized ", False)
            ' These runtime flags all default to off when their keys are missing.
            myRENSAZO.Software.RunOnStartup = objIniFile.GetBoolean("RuntimeSettings", "RunOnStartup ", False)
            myRENSAZO.Software.EnableLog = objIniFile.GetBoolean("RuntimeSettings", "EnableLog ", False)
            ' With a missing key the log interval defaults to 10 here, while the stand-alone path
            ' uses 1.
            myRENSAZO.Software.LogInterval = objIniFile.GetInteger("RuntimeSettings", "LogFrequency ", 10)
            myRENSAZO.Software.Statistics = objIniFile.GetInteger("RuntimeSettings", "StatisticalCalculationTime ", 1)

            ' LEDNotify is set only on this path. The stand-alone branch leaves it untouched.
            myRENSAZO.Software.LCDLEDDisplays.LEDNotify = objIniFile.GetBoolean("LEDSettings", "EnableLEDNotification ", False)
            myRENSAZO.Software.LCDLEDDisplays.LEDActive = objIniFile.GetBoolean("LEDSettings", "CustomLED", False)
            ' The fallback LED color is mostly blue: 25, 25, 255.
            myRENSAZO.Software.LCDLEDDisplays.LED_ColorR = objIniFile.GetInteger("LEDSettings", "LEDRed", 25)
            myRENSAZO.Software.LCDLEDDisplays.LED_ColorG = objIniFile.GetInteger("LEDSettings", "LEDGreen", 25)
            myRENSAZO.Software.LCDLEDDisplays.LED_ColorB = objIniFile.GetInteger("LEDSettings", "LEDBlue", 255)

            'Set LCD Screen Settings
            myRENSAZO.Software.LCDLEDDisplays.LCDActive = objIniFile.GetBoolean("DisplaySettings", "EnableLCDDisplay ", True)
            ' Only Fan(1), Fan(2) and Temp(1) are read here. LCDShow_Temp(2) keeps its current
            ' value.
            myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(1) = objIniFile.GetBoolean("DisplaySettings", "ShowFan1 ", True)
            myRENSAZO.Software.LCDLEDDisplays.LCDShow_Fan(2) = objIniFile.GetBoolean("DisplaySettings", "ShowFan2 ", True)
            myRENSAZO.Software.LCDLEDDisplays.LCDShow_Temp(1) = objIniFile.GetBoolean("DisplaySettings", "ShowTemp1 ", True)
            myRENSAZO.Software.LCDLEDDisplays.LCDShow_User = objIniFile.GetBoolean("DisplaySettings", "ShowCustomName ", True)
            myRENSAZO.Software.LCDLEDDisplays.LCDText0_19 = objIniFile.GetString("DisplaySettings", "CustomTextLine1 ", "    OEM Text.       ")
            myRENSAZO.Software.LCDLEDDisplays.LCDText20_39 = objIniFile.GetString("DisplaySettings", "CustomTextLine2 ", "  ChillControl IV   ")
            ' CByte throws OverflowException for values outside 0 to 255. This method has no
            ' handler, so the exception reaches its caller.
            myRENSAZO.Software.LCDLEDDisplays.LCDBacklight = CByte(objIniFile.GetInteger("DisplaySettings", "LCDBacklightValue  ", 100))
            myRENSAZO.Software.LCDLEDDisplays.LCDContrast = CByte(objIniFile.GetInteger("DisplaySettings", "LCDContrastValue ", 100))
        End If

        'Assign Current Fan Index
        myRENSAZO.Software.FanIndex = 1
        ' Both paths end with fan 1 and temperature 1 selected as the current indexes.
        myRENSAZO.Software.TemperatureIndex = 1

    End Sub

    ''' <summary>
    ''' Write data to log file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteToLog(ByVal index As Integer)
        ' Does nothing unless EnableLog is set. Index 0 starts a new log with a header row, and
        ' index 1 appends one row of current gauge values. Index 0 must run first, because it is
        ' what sets myLogFile.
        Dim d As DateTime
        Try

            If myRENSAZO.Software.EnableLog Then
                Select Case index
                    Case 0 'Create application log
                        'Save data to Log
                        d = DateTime.Now
                        ' The name is the current time as yyyyMMddHHmmss, with each part below 10
                        ' padded to two digits. For example, month 4, day 3 at 9:05:07 gives
                        ' 0403090507 after the year. The path is relative, so the file is created
                        ' in the current working directory.
                        myLogFile = d.Year & _
                            IIf(d.Month < 10, "0" & d.Month, d.Month) & _
                            IIf(d.Day < 10, "0" & d.Day, d.Day) & _
                            IIf(d.Hour < 10, "0" & d.Hour, d.Hour) & _
                            IIf(d.Minute < 10, "0" & d.Minute, d.Minute) & _
                            IIf(d.Second < 10, "0" & d.Second, d.Second) & _
                            ".log"

                        ' Passing False overwrites any file with the same name, so each session's
                        ' log starts with only the header.
                        My.Computer.FileSystem.WriteAllText(myLogFile, "Date" & vbTab & "   Time" & vbTab & vbTab & "Liquid Temperature" & vbTab & "Noise" & vbTab & "Fan Speed" & vbTab & "Pump Speed" & vbCrLf, False)
                    Case 1 'Append to application log
                        ' Columns follow the header. Temperature and noise have one decimal place,
                        ' and the two speeds are whole numbers. FormatNumber and the DateTime text
                        ' follow the current culture, and the extra tabs align values under the
                        ' wider header labels.
                        My.Computer.FileSystem.WriteAllText(myLogFile, DateTime.Now.ToLocalTime & vbTab & FormatNumber(TempGauge1.Values("Default").Value, 1) & vbTab & vbTab & vbTab & FormatNumber(TempGauge2.Values("Default").Value, 1) & vbTab & FormatNumber(FanGauge1.Values("Default").Value, 0) & vbTab & vbTab & FormatNumber(FanGauge2.Values("Default").Value, 0) & vbCrLf, True)
                End Select
            End If

        Catch ex As Exception
            ' Failures, such as a directory that cannot be written, are only reported, and logging
            ' stays enabled.
            NotifyMsg(("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message), My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Write data to error log file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteToErrorLog(ByVal index As Integer, ByVal text As String)
        Dim d As DateTime
        Try
            ' Unlike the data log, the error log is always written. Index values other than 0 and
            ' 1 are ignored.
            Select Case index
                Case 0 'Create error log
                    ' Named like the data log, yyyyMMddHHmmss, with "_error.log" after it, in the
                    ' current working directory.
                    d = DateTime.Now
                    ' InvariantCulture makes the digits in the name independent of the user's
                    ' regional settings.
                    myErrorLogFile = d.ToString("yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture) & "_error.log"
                    ' Passing False overwrites an existing file, leaving just the header row.
                    My.Computer.FileSystem.WriteAllText(myErrorLogFile, "Date" & vbTab & "   Time" & vbTab & vbTab & "Error" & vbCrLf, False)
                ' myErrorLogFile is set only by index 0, so that call must come before any append.
                Case 1 'Append to error log
                    ' The text is written as given, so a message containing line breaks spreads
                    ' over several log lines.
                    My.Computer.FileSystem.WriteAllText(myErrorLogFile, DateTime.Now.ToLocalTime & vbTab & text & vbCrLf, True)
            End Select
        Catch ex As Exception
            ' NotifyMsg writes to this log first, so reporting a failure here through it would
            ' call back into this method without end.
            Debug.Print("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Load Default Settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDefaultSettings(ByVal index As Integer)
        ' Resets one settings group to the same stand-alone values LoadFactoryDefaults uses; any
        ' index other than these two changes nothing. The Temperature group covers the
        ' Temperature(1) alarm and the Fan(1) setpoint and sensor input, because those are
        ' temperatures. The Fan group covers only the Fan(1) alarm.
        Try
            Select Case index
                Case SetModes.Temperature
                    'Store configuration options
                    With myRENSAZO.Temperature(1)
                        .Alarm.Delay = 5
                        .Alarm.Enabled = False
                        .Alarm.Threshold = 60
                        .VisibleInSystemTray = True
                        If myRENSAZO.Software.ConvertToFahrenheit = True Then
                            ' In Fahrenheit mode the defaults are converted right away: Delay 5
                            ' becomes 9 and Threshold 60 becomes 140. Likewise, setpoint 40
                            ' becomes 104 and sensor input 50 becomes 122.
                            .Alarm.Delay = CInt(.Alarm.Delay * 1.8)
                            .Alarm.Threshold = CInt(.Alarm.Threshold * 1.8 + 32)
                        End If
                    End With
                    'Configure Fan
                    With myRENSAZO.Fan(1)
                        .Regulation.SensorInput = 50
                        .Regulation.Setpoint = 40
                        If myRENSAZO.Software.ConvertToFahrenheit = True Then
                            .Regulation.Setpoint = CSng(.Regulation.Setpoint * 1.8 + 32)
                            .Regulation.SensorInput = CInt(.Regulation.SensorInput * 1.8 + 32)
                        End If
                    End With

                Case SetModes.Fan
                    'Store configuration options
                    With myRENSAZO.Fan(1)
                        ' Fan alarm values are not temperatures, so this group has no unit
                        ' conversion.
                        .Alarm.Delay = 50
                        .Alarm.Enabled = False
                        .Alarm.Threshold = 200
                    End With
            End Select
        Catch ex As Exception
            NotifyMsg(("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message), My.Resources.iconError)
        End Try
    End Sub

    ''' <summary>
    ''' Convert Temperature settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConvertTemperatureSettings()
        ' Converts every stored temperature into the unit ConvertToFahrenheit now selects,
        ' assuming the values are still in the other unit. It updates the Temperature(1) and
        ' Fan(1) settings, then the form-level TEMP_ limits used elsewhere, then the unit labels,
        ' and finally refreshes both settings panels.
        Dim i As Integer

        If myRENSAZO.Software.ConvertToFahrenheit Then
            'Unit Default Conversion into Fahrenheit
            For i = 1 To 1
                'Fan
                myRENSAZO.Fan(i).Regulation.Setpoint = CSng(myRENSAZO.Fan(i).Regulation.Setpoint * 1.8 + 32)
                'Temperature
                myRENSAZO.Temperature(i).Alarm.Threshold = CInt(myRENSAZO.Temperature(i).Alarm.Threshold * 1.8 + 32)
                ' Delay is a difference, so it is scaled without the offset: 5 becomes 9.
                myRENSAZO.Temperature(i).Alarm.Delay = CInt(myRENSAZO.Temperature(i).Alarm.Delay * 1.8)
                myRENSAZO.Fan(i).Regulation.SensorInput = CInt(myRENSAZO.Fan(i).Regulation.SensorInput * 1.8 + 32)


                'Convert Temperature Definitions
                TEMP_ALARM_ON_HIGH = CSng(TEMP_ALARM_ON_HIGH * 1.8 + 32)
                TEMP_ALARM_ON_LOW = CSng(TEMP_ALARM_ON_LOW * 1.8 + 32)
                TEMP_ALARM_OFF_HIGH = CSng(TEMP_ALARM_OFF_HIGH * 1.8 + 32)
                TEMP_ALARM_OFF_LOW = CSng(TEMP_ALARM_OFF_LOW * 1.8 + 32)

                ' Setpoint limits are converted like absolute temperatures so they keep bounding
                ' the converted setpoint.
                TEMP_SETPOINT_HIGH = CSng(TEMP_SETPOINT_HIGH * 1.8 + 32)
                TEMP_SETPOINT_LOW = CSng(TEMP_SETPOINT_LOW * 1.8 + 32)

                ' Sensor-input limits are scaled without the +32 offset.
                TEMP_SENSORINPUT_HIGH = CSng(TEMP_SENSORINPUT_HIGH * 1.8)
                TEMP_SENSORINPUT_LOW = CSng(TEMP_SENSORINPUT_LOW * 1.8)

                ' The display bands are converted so the colored ranges stay at the same physical
                ' temperatures.
                TEMP_HUD_LOW = CSng(TEMP_HUD_LOW * 1.8 + 32)
                TEMP_HUD_CAUTION = CSng(TEMP_HUD_CAUTION * 1.8 + 32)
                TEMP_HUD_WARNING = CSng(TEMP_HUD_WARNING * 1.8 + 32)
                TEMP_HUD_HIGH = CSng(TEMP_HUD_HIGH * 1.8 + 32)

            Next
            ' All four unit labels are switched together so the shown units match the converted
            ' numbers.
            labelAlarmOFF.Text = "°F"
            labelAlarmON.Text = "°F"
            labelSetpoint.Text = "°F"
            Label26.Text = "°F"
        Else
            'Unit Default Conversion into Celcius
            For i = 1 To 1
                'Fan
                myRENSAZO.Fan(i).Regulation.Setpoint = CSng((myRENSAZO.Fan(i).Regulation.Setpoint - 32) / 1.8)
                'Temperature
                myRENSAZO.Temperature(i).Alarm.Threshold = CInt((myRENSAZO.Temperature(i).Alarm.Threshold - 32) / 1.8)
                ' CInt rounds to the nearest whole number, with .5 going to even, so repeated
                ' conversions can drift. A delay of 9 returns to 5 exactly, but 10 becomes 5.56,
                ' which rounds to 6, and then 10.8, which rounds to 11.
                myRENSAZO.Temperature(i).Alarm.Delay = CInt(myRENSAZO.Temperature(i).Alarm.Delay / 1.8)
                myRENSAZO.Fan(i).Regulation.SensorInput = CInt((myRENSAZO.Fan(i).Regulation.SensorInput - 32) / 1.8)

                'Convert Temperature Definitions
                TEMP_ALARM_ON_HIGH = CSng((TEMP_ALARM_ON_HIGH - 32) / 1.8)
                TEMP_ALARM_ON_LOW = CSng((TEMP_ALARM_ON_LOW - 32) / 1.8)
                TEMP_ALARM_OFF_HIGH = CSng((TEMP_ALARM_OFF_HIGH - 32) / 1.8)
                TEMP_ALARM_OFF_LOW = CSng((TEMP_ALARM_OFF_LOW - 32) / 1.8)

                TEMP_SETPOINT_HIGH = CSng((TEMP_SETPOINT_HIGH - 32) / 1.8)
                TEMP_SETPOINT_LOW = CSng((TEMP_SETPOINT_LOW - 32) / 1.8)

                ' This reverses the offset-free scaling used for these limits in the Fahrenheit
                ' branch.
                TEMP_SENSORINPUT_HIGH = CSng(TEMP_SENSORINPUT_HIGH / 1.8)
                TEMP_SENSORINPUT_LOW = CSng(TEMP_SENSORINPUT_LOW / 1.8)

                TEMP_HUD_LOW = CSng((TEMP_HUD_LOW - 32) / 1.8)
                TEMP_HUD_CAUTION = CSng((TEMP_HUD_CAUTION - 32) / 1.8)
                TEMP_HUD_WARNING = CSng((TEMP_HUD_WARNING - 32) / 1.8)
                TEMP_HUD_HIGH = CSng((TEMP_HUD_HIGH - 32) / 1.8)
            Next
            ' These labels are the same four that the Fahrenheit branch sets.
            labelAlarmOFF.Text = "°C"
            labelAlarmON.Text = "°C"
            labelSetpoint.Text = "°C"
            Label26.Text = "°C"
        End If

        'Refresh Settings
        UpdateFanSettings()
        UpdateTempSettings()
    End Sub

    ''' <summary>
    ''' Poll the device, check alarms and refresh the display
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick reads new values first and then updates alarms, charts and tray, so every step
        ' after the read sees the same sample.
        Try
            ' A zero hUSBDevice takes the no-device path.
            If hUSBDevice = 0 Then
                If Not myDebugBool Then
                    ' The timer is stopped before the modal box because the box keeps processing
                    ' messages, and further ticks would otherwise run while it is open.
                    Timer1.Enabled = False
                    ' The box has only an OK button, so the first answer ends the loop.
                    Do Until MsgBox("Cannot connect to Fan Control device." & vbCr & "Check USB connection on device and" & vbCr & "restart the Fan Control Application", MsgBoxStyle.Exclamation, Text) = MsgBoxResult.Ok
                    Loop
                    ' Close does not leave this handler, so the alarm, chart and tray steps below
                    ' still run once more.
                    Close()
                Else
                    ' In debug mode, random values stand in for device readings so the display can
                    ' run without hardware.
                    ReadRandomData()
                End If
            Else
                SendReceive(False)
            End If
            CheckAlarmSettings()
            UpdateChart()
            UpdateSysTrayIcons()
        Catch ex As Exception
            ' Any failure in the tick is reported, and the timer keeps running for the next tick.
            NotifyMsg(("Error in " & MethodBase.GetCurrentMethod().Name & ", " & ex.Message), My.Resources.iconError)
        End Try
    End Sub
End Class
End Namespace
