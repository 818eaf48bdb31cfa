''' <summary>
''' Writes a log to disk in TSF file format in the settings directory.
''' e.g. C:\Users\RENSAZOUser\AppData\Roaming\RENSAZO\
''' </summary>
''' <remarks>As there will be performance and stablity issues with RENSAZO.UI due to the sequential file acesses, it is not recommened to write to disk. Instead, a large buffer can be used for storing the temperature and RPM values. At relativley safe shutdown times (ie after saving settings or exiting the application), the data buffer can be write to disk. Making the class obsolete.</remarks>
Public Class Log
    'Holds the directory info
    Private File As IO.StreamWriter
    Private Path As String
    Private Name As String
    Private OldTime As Date

    ''' <summary>
    ''' Create a log instance
    ''' </summary>
    ''' <param name="path">Path to directory to store the log in</param>
    ''' <param name="name">Name of the file</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal path As String, ByVal name As String)
        If Not IO.Directory.Exists(path) Then
            IO.Directory.CreateDirectory(path)
        End If

        Me.Path = path & IO.Path.DirectorySeparatorChar & name & ".txt"

        File = My.Computer.FileSystem.OpenTextFileWriter(Me.Path, False)

        File.WriteLine("Date and Time" & vbTab & vbTab & "Liquid Tempareature" & vbTab & "Fan Speed" & vbTab & "Pump Speed")
        File.Close()

        OldTime = Date.Now
    End Sub


    ''' <summary>
    ''' Write a row of data to the log
    ''' </summary>
    ''' <param name="data">data write</param>
    ''' <param name="frequency">seconds between log points</param>
    ''' <remarks></remarks>
    Public Sub WriteLog(ByVal data As Connection.RxDataStruct, ByVal frequency As Byte)
        Dim time As Date

        time = OldTime.AddSeconds(frequency)
        'write log output every n seconds
        If time > Date.Now Then
            Exit Sub
        Else
            File = My.Computer.FileSystem.OpenTextFileWriter(Path, True)
            File.WriteLine(Date.Now & vbTab & vbTab & data.WaterTemp & vbTab & vbTab & data.FanRPM & vbTab & vbTab & data.PumpRPM)
            OldTime = Date.Now
            File.Close()
        End If
    End Sub

    ''' <summary>
    ''' Save name of log
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>C:\Users\LCLCUSER\Appdata\roaming\LCSv4\Log1.csv</remarks>
    Property GetPath() As String
        Get
            Return Me.Path
        End Get

        Set(ByVal value As String)
            Path = value
        End Set
    End Property
End Class
