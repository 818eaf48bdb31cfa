Imports System.Windows.Media

<Serializable()> _
Public Class Light
    'Holds all light visual settings and profile data. This is the main class that is used to set all colors in the system and the UI as the rest of profile should be invisible to the user.
    Public LightColor As Color
    Public IsLightOn As Boolean
    Public IsStrobeOn As Boolean
    Public IsHighColorTemp As Boolean
    Public IsFadeTo As Boolean

    'Holds the direct fade color. It is the color that the fade rules will fade to.
    Public FadeToColor As Color

    'Start color of the rules. Should be the same as HighColorMap only dimmer. It is a factor used to find the HighColorMap values.
    Public StartColor As Color

    'Holds max scale color for the high color map. HighColorScale can be contolled by adjusting the brightness level
    Public HighTempColor As Color

    'Throb sequence and interval pulse light and dark modes with 0 being very dim and 255 being pure white. Controls how intense the fade to color is when apply the rules. Higher intervals increase the apparent brightness.
    Public ThrobSeq As Byte
    Public ThrobInt As Byte

    'Sets fading to color to what color to scale to when the HighColor is reached.
    Public HighTempColorTemp As Byte

    ''' <summary>
    ''' Factory defaults, the same as a new TxDataStruct sends: light on, no effects.
    ''' </summary>
    Public Sub New()
        LightColor = New Color(255, 128, 255)
        FadeToColor = New Color(0, 255, 0)
        HighTempColor = New Color(255, 0, 0)
        IsLightOn = True
        ThrobSeq = 10
        ThrobInt = 10
        HighTempColorTemp = 50
    End Sub
End Class
