Namespace GalnoRo

''' <summary>
''' Reads values from an INI file: [Section] lines and Key=Value lines, ';' or '#' starts a
''' comment line. Section and key names match without regard to case or surrounding blanks.
''' A missing file, section or key, or a value that does not parse, gives the default.
''' </summary>
Public Class IniFile
    Private myPath As String

    Public Sub New(ByVal path As String)
        ' Callers build the path with "\", which is the directory separator only on Windows.
        myPath = path.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
    End Sub

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        Dim value As String = ReadValue(section, key)
        If value Is Nothing Then Return [default]
        Return value
    End Function

    Public Function GetInteger(ByVal section As String, ByVal key As String, ByVal [default] As Integer) As Integer
        Dim result As Integer
        If Integer.TryParse(ReadValue(section, key), result) Then Return result
        Return [default]
    End Function

    ''' <summary>
    ''' A number is True when not 0; the words True and False are read as well.
    ''' </summary>
    Public Function GetBoolean(ByVal section As String, ByVal key As String, ByVal [default] As Boolean) As Boolean
        Dim value As String = ReadValue(section, key)
        Dim number As Integer
        Dim result As Boolean
        If Integer.TryParse(value, number) Then Return number <> 0
        If Boolean.TryParse(value, result) Then Return result
        Return [default]
    End Function

    Private Function ReadValue(ByVal section As String, ByVal key As String) As String
        If Not System.IO.File.Exists(myPath) Then Return Nothing
        Dim inSection As Boolean = False
        For Each rawLine As String In System.IO.File.ReadAllLines(myPath)
            Dim line As String = rawLine.Trim()
            If line = "" OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), section.Trim(), StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso line.Contains("=") Then
                Dim pos As Integer = line.IndexOf("="c)
                If String.Equals(line.Substring(0, pos).Trim(), key.Trim(), StringComparison.OrdinalIgnoreCase) Then
                    Return line.Substring(pos + 1).Trim()
                End If
            End If
        Next
        Return Nothing
    End Function
End Class

End Namespace
