Imports System.ComponentModel
Imports System.Management
Imports System.Windows.Threading

Namespace RENSAZO.ZENMEVO
    ''' <summary>
    ''' Once a second (while UpdateTimer runs) exchanges a frame with every connected device, reads
    ''' the CPU temperature sensors, and offers the readings, in the unit of the settings, to the
    ''' dashboard bindings.
    ''' </summary>
    Public Class Readings
        Implements INotifyPropertyChanged
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Public UpdateTimer As New DispatcherTimer With {.Interval = New TimeSpan(0, 0, 1)}

        Public Sub New()
            AddHandler UpdateTimer.Tick, AddressOf UpdateReadings
        End Sub

        Public Sub StartTimer()
            UpdateTimer.Start()
        End Sub

        Public Sub StopTimer()
            UpdateTimer.Stop()
        End Sub

        ''' <summary>
        ''' Each device gets an OVERRIDE frame with TxData's fan speed while manual mode is on,
        ''' otherwise a RUNTIME frame with TxData's light settings; its reply fills RxData. The
        ''' devices are left alone while a profile is being written.
        ''' </summary>
        Private Sub UpdateReadings()
            If Not WriteProfile Then
                For i As Integer = 0 To NumOfConn - 1
                    Dim Opened As Boolean = False
                    Conn.Connect2USB(ConnInfo(i), Opened)
                    If Opened Then
                        Dim TxFrame As Core.Connection.TxDataStruct = TxData
                        TxFrame.Cmd = If(TxData.Manual, Core.Connection.TXCMD.OVERRIDE, Core.Connection.TXCMD.RUNTIME)
                        Conn.WriteUSB(ConnInfo(i), TxFrame)
                        Conn.RXDataWait(ConnInfo(i))
                        Conn.ReadUSB(ConnInfo(i), RxData)
                        Conn.DisconnectUSB(ConnInfo(i))
                    End If
                Next
            End If
            ReadCPUTemperatures()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(String.Empty))
        End Sub

        ''' <summary>
        ''' CoreData gets one Celsius value per thermal zone, PackageData the hottest of them. When
        ''' no sensor answers, PackageData is 1, which makes GraphPage hide the CPU curve.
        ''' </summary>
        Private Sub ReadCPUTemperatures()
            Try
                Dim Zones As New List(Of Double)
                Using Searcher As New ManagementObjectSearcher("root\WMI", "SELECT CurrentTemperature FROM MSAcpi_ThermalZoneTemperature")
                    For Each Zone As ManagementObject In Searcher.Get()
                        ' Reported in tenths of a kelvin.
                        Zones.Add(Math.Round(CDbl(Zone("CurrentTemperature")) / 10 - 273.15, 1))
                    Next
                End Using
                CoreData = Zones.ToArray()
                PackageData = If(Zones.Count > 0, Zones.Max(), 1)
            Catch ex As Exception
                Debug.Print("CPU temperature (error): " & ex.Message)
                CoreData = New Double() {}
                PackageData = 1
            End Try
        End Sub

        Private Function CoreTemp(ByVal index As Integer) As String
            ' The bindings read before the first tick has filled CoreData.
            If CoreData Is Nothing OrElse index >= CoreData.Length Then Return "-"
            Return Math.Round(CelciusFahrenheit.InUnit(CoreData(index)), 1).ToString
        End Function

        Public ReadOnly Property FanSpeed As Double
            Get
                Return RxData.FanRPM
            End Get
        End Property

        Public ReadOnly Property PumpSpeed As Double
            Get
                Return RxData.PumpRPM
            End Get
        End Property

        Public ReadOnly Property LiquidTemp As Double
            Get
                Return Math.Round(CelciusFahrenheit.InUnit(RxData.WaterTemp), 1)
            End Get
        End Property

        Public ReadOnly Property Core1Temp As String
            Get
                Return CoreTemp(0)
            End Get
        End Property

        Public ReadOnly Property Core2Temp As String
            Get
                Return CoreTemp(1)
            End Get
        End Property

        Public ReadOnly Property Core3Temp As String
            Get
                Return CoreTemp(2)
            End Get
        End Property

        Public ReadOnly Property Core4Temp As String
            Get
                Return CoreTemp(3)
            End Get
        End Property

        Public ReadOnly Property Core5Temp As String
            Get
                Return CoreTemp(4)
            End Get
        End Property

        Public ReadOnly Property Core6Temp As String
            Get
                Return CoreTemp(5)
            End Get
        End Property

        Public ReadOnly Property Core7Temp As String
            Get
                Return CoreTemp(6)
            End Get
        End Property

        Public ReadOnly Property Core8Temp As String
            Get
                Return CoreTemp(7)
            End Get
        End Property
    End Class
End Namespace
