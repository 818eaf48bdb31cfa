Namespace GalnoRo

''' <summary>
''' All user settings. The whole structure is written to settings.rensazo with the BinaryFormatter,
''' so every nested type is serializable too. Fan() and Temperature() are used at indexes 1 and 2.
''' </summary>
<Serializable()> _
Public Structure myRENSAZOSettings
    ''' <summary>
    ''' Software is a structure field, so reading it into a variable gives a copy, and changes must
    ''' be written back into the settings value. The BinaryFormatter matches fields by name, so
    ''' renaming or removing any field here stops earlier settings files from loading.
    ''' </summary>
    Public Software As mySoftwareSettings
    ''' <summary>
    ''' Declared without bounds, so a new settings value holds Nothing here until the array is
    ''' sized; using indexes 1 and 2 needs an upper bound of at least 2, which leaves index 0
    ''' unused.
    ''' </summary>
    Public Fan() As myFanSettings
    Public Temperature() As myTemperatureSettings
End Structure

<Serializable()> _
Public Structure mySoftwareSettings
    Public ConvertToFahrenheit As Boolean
    Public RunMinimized As Boolean
    Public RunOnStartup As Boolean
    Public EnableLog As Boolean
    ' seconds
    Public LogInterval As Single
    ' seconds of the Min/Max/Average window
    Public Statistics As Single
    ' 1 = Black (NIGHT), 2 = Blue (OCEAN)
    Public SelectedSkin As Integer
    ' rensazoModes
    Public RunningMode As Integer
    ' menubuttonclasses
    Public MenuButtonIndex As Integer
    Public FanIndex As Integer
    Public TemperatureIndex As Integer
    Public LCDLEDDisplays As myLCDLEDDisplaySettings
End Structure

<Serializable()> _
Public Structure myLCDLEDDisplaySettings
    Public LCDActive As Boolean
    ''' <summary>
    ''' These flag arrays also start as Nothing and must be sized before any flag is set.
    ''' </summary>
    Public LCDShow_Fan() As Boolean
    Public LCDShow_Temp() As Boolean
    Public LCDShow_User As Boolean
    Public LCDText0_19 As String
    Public LCDText20_39 As String
    Public LCDBacklight As Single
    Public LCDContrast As Single
    Public LEDActive As Boolean
    Public LEDNotify As Boolean
    Public LEDShow() As Boolean
    Public LED_ColorR As Single
    Public LED_ColorG As Single
    Public LED_ColorB As Single
End Structure

<Serializable()> _
Public Structure myAlarmSettings
    Public Enabled As Boolean
    Public Threshold As Single
    Public Delay As Single
End Structure

<Serializable()> _
Public Structure myRegulationSettings
    Public AutoControl As Boolean
    Public ConstantValue As Single
    Public P As Single
    Public I As Single
    Public D As Single
    Public Setpoint As Single
    Public SensorInput As Single
End Structure

<Serializable()> _
Public Structure myFanSettings
    Public Name As String
    ''' <summary>
    ''' Fans and temperatures share the myAlarmSettings type, and each holds its own copy of it.
    ''' </summary>
    Public Alarm As myAlarmSettings
    Public Regulation As myRegulationSettings
End Structure

<Serializable()> _
Public Structure myTemperatureSettings
    Public Name As String
    Public Alarm As myAlarmSettings
    Public VisibleInSystemTray As Boolean
End Structure

End Namespace
