Imports System.Linq

Public Module Functions

    ''' <summary>
    ''' Convert degrees celsius to degrees Fahrenheit
    ''' </summary>
    ''' <param name="celsius">Degrees Celsius</param>
    ''' <returns>degrees Fahrenheit</returns>
    ''' <remarks>standard conversion F = 1.8*C + 32</remarks>
    Public Function Celsius2Fahrenheit(ByVal celsius As Single) As Single
        Try
            Return celsius * 1.8 + 32
        Catch ex As Exception
            Debug.Print("Celcius2Fahrenheit error: Failed to convert value: " & celsius)
            Return 0.0
        End Try

    End Function

    ''' <summary>
    ''' Convert degrees Fahrenheit to degrees celsius
    ''' </summary>
    ''' <param name="fahrenheit">Degrees Fahrenheit</param>
    ''' <returns>degrees celsius</returns>
    ''' <remarks>standard conversion C = (F-32) * 5/9</remarks>
    Public Function Fahrenheit2Celsius(ByVal fahrenheit As Single) As Single
        Const FiveOverNine As Double = 5 / 9 'Gives a little better accuracy

        Try
            Return (fahrenheit - 32) * FiveOverNine
        Catch ex As Exception
            Debug.Print("Fahrenheit2Celsius error: Faild to convert value: " & fahrenheit)
            Return 0.0
        End Try

    End Function

    ''' <summary>
    ''' Converts a percent value to PPR
    ''' </summary>
    ''' <param name="percent">input percentage. If the value is from a control collection then the value should be remaped to a 0 to 255 (byte) for standardization</param>
    ''' <returns>PPR (pumpRPM) value</returns>
    ''' <remarks></remarks>
    Public Function Percent2RPM(ByVal percent As Byte) As Integer
        Return percent * 25
    End Function
End Module
