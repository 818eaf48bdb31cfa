Namespace GalnoRo

Public Enum rensazoModes
    rensazo_mode_User = 0
    rensazo_mode_silent = 1
    rensazo_mode_extreme = 2
End Enum

''' <summary>
''' Values are 1-based indexes into MenuButtonCollection, in the order frmMain_Load adds the
''' buttons.
''' </summary>
Public Enum menubuttonclasses
    menubutton_temperature = 1
    menubutton_fanrpm = 2
    menubutton_graphs = 3
    menubutton_fancontrolsettings = 4
    menubutton_settings = 5
    menubutton_systeminfo = 6
End Enum

Public Enum SetModes
    Temperature = 0
    Fan = 1
End Enum

''' <summary>
''' The spin button being held down, so TimerButton can repeat its step.
''' </summary>
Public Structure myButtonStatus
    Public Active As Boolean
    Public sender As Object
    Public e As System.Windows.Forms.MouseEventArgs
End Structure

Public Class myTemperatureConverter
End Class

End Namespace
