''' <summary>
''' Holds one serializable color as three byte channels, red, green and blue, each 0 to 255.
''' </summary>
<Serializable()>
Public Structure Color
    Public red As Byte
    Public green As Byte
    Public blue As Byte

    Public Sub SetColor(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
        red = r
        green = g
        blue = b
    End Sub

    Public Sub New(r As Byte, g As Byte, b As Byte)
        SetColor(r, g, b)
    End Sub

End Structure
