' Stand-in for the firmware updater USBBootloader.exe that the control panel starts: it records
' that it ran (time, working folder and arguments, one line) and exits. The line goes to the file
' the USBBOOTLOADER_RECORD setting names, or else to USBBootloader.log beside this program.
Module Program

    Function Main(ByVal args() As String) As Integer
        Dim recordFile As String = Environment.GetEnvironmentVariable("USBBOOTLOADER_RECORD")
        If String.IsNullOrEmpty(recordFile) Then
            recordFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "USBBootloader.log")
        End If
        Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Environment.CurrentDirectory & " " & String.Join(" ", args)
        File.AppendAllText(recordFile, line.TrimEnd() & Environment.NewLine)
        Return 0
    End Function

End Module
