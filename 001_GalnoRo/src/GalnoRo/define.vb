Namespace GalnoRo

''' <summary>
''' Limits in degrees Celsius and RPM. The TEMP_ values are converted in place to Fahrenheit when
''' that unit is on, so they are variables.
''' </summary>
Public Module define
    Public TEMP_ALARM_ON_HIGH As Single = 70
    Public TEMP_ALARM_ON_LOW As Single = 20
    Public TEMP_ALARM_OFF_HIGH As Single = 70
    Public TEMP_ALARM_OFF_LOW As Single = 20

    Public TEMP_SETPOINT_HIGH As Single = 60
    Public TEMP_SETPOINT_LOW As Single = 20

    ' offsets above the setpoint
    Public TEMP_SENSORINPUT_HIGH As Single = 25
    Public TEMP_SENSORINPUT_LOW As Single = 5

    ' level bars of the temperature gauge
    Public TEMP_HUD_LOW As Single = 20
    Public TEMP_HUD_CAUTION As Single = 45
    Public TEMP_HUD_WARNING As Single = 60
    Public TEMP_HUD_HIGH As Single = 70

    Public FAN_ALARM_ON_HIGH As Single = 6000
    Public FAN_ALARM_ON_LOW As Single = 0

    ' level bars of the noise gauge (dB)
    Public NOISE_HUD_LOW As Single = 20

    ' seconds of the pump speed average
    Public AVERAGE_TIME As Single = 5
End Module

Public Module Globals
    ' set by -devicename= on the command line
    Public myDeviceNameStr As String = ""
    ' set by -debug: demo data when no device is found
    Public myDebugBool As Boolean = False
End Module

End Namespace
