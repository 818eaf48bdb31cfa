' Starts and drives a desktop monitor for a USB device whose pump, fan and liquid readings arrive
' in RxData. Run loads settings, builds the UI pages, merges resource dictionaries, wires data
' bindings and then starts a one-second DispatcherTimer. Each tick runs MainLoop, a small state
' machine: it first searches for devices through Connect, then shows the main frame and opens the
' log, and afterwards checks readings against notification thresholds, shows queued notifications,
' logs and saves settings. The module's public fields are shared state read by the UI pages and by
' ProfileTXObj, which SendProfileData runs on one thread per found device while WriteProfile is
' set.
Imports System.IO
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports Microsoft.Win32
Namespace RENSAZO.ZENMEVO
Module MyApplication
    Public sPath As String
    Public commandArgs As String() = Environment.GetCommandLineArgs()
    ''' <summary>
    ''' Set by Connect once DeviceInfo succeeds for any found device and never cleared here;
    ''' MainLoop's Connect state moves on during the tick after it turns True.
    ''' </summary>
    Public Connected As Boolean
    Public Conn As New Core.Connection
    ''' <summary>
    ''' Declared with upper bound Conn.MaxAllowedCon, so it holds MaxAllowedCon + 1 entries; Connect
    ''' fills slots 0 to NumOfConn - 1 and ProfileTXObj reads them by device index.
    ''' </summary>
    Public ConnInfo(Conn.MaxAllowedCon) As Core.Connection.DevConStruct
    Public CoreData() As Double
    Public PackageData As Double
    Public AppSettings As Core.SharedData
    Public MyRes As ResourceDictionary
    Public RxData As Core.Connection.RxDataStruct
    Public TxData As New Core.Connection.TxDataStruct(0)
    Public Log As Core.Log
    ''' <summary>
    ''' Ticks on the UI dispatcher, so MainLoop runs on the UI thread and can touch windows
    ''' directly; Run sets a one-second interval.
    ''' </summary>
    Public MainTimer As New System.Windows.Threading.DispatcherTimer
    Private Enum ApplicationState As Byte
        Connect
        LoadSetting
        LoadProfile
        SearchSkins
        NormalOperation
    End Enum
    ''' <summary>
    ''' Not assigned before the first tick, so it starts at its zero value, Connect, the first enum
    ''' member.
    ''' </summary>
    Private AppState As ApplicationState
    ''' <summary>
    ''' Earliest time the next queued notification may be shown; MainLoop sets it 5 seconds ahead at
    ''' startup and 15 seconds ahead after each shown notification.
    ''' </summary>
    Public NextTimeNotify As DateTime
    Public NotifyHandler As New Core.NotifyMgmt
    Public TempUnit As CelciusFahrenheit
    Public hInitialize As UI.Initialize
    Public hFrame As UI.Frame
    Public hDashboard As UI.Dashboard
    Public hGraph As UI.GraphPage
    Public hFanControl As UI.FanControl
    Public hLightControl As UI.LightControl
    Public hSettings As UI.Settings
    Public ZENMEVOTray As SystemTray
    Public Updater As New Readings
    Public WriteProfile As Boolean 'True when writing profile
    ''' <summary>
    ''' Device count from the last SearchUSB call; it bounds the per-device loops in Connect and
    ''' SendProfileData.
    ''' </summary>
    Public NumOfConn As Integer
    Sub Run()
        ' Lets the reading timer pause on suspend and restart on resume, see PowerModeChanged.
        AddHandler Microsoft.Win32.SystemEvents.PowerModeChanged, AddressOf PowerModeChanged
        Debug.Print("Initializing (Starting application)")
        Debug.Print("Get command line arguments:")
        For Each Argument As String In commandArgs
            Debug.Print(Argument)
        Next
        ' Settings are loaded before the pages and bindings are built and before the tray is
        ' created with them.
        AppSettings.LoadSettings()
        TempUnit = New CelciusFahrenheit
        ' The pages must exist before InitializeBindings, which binds their controls.
        InitializePages()

        ' String resources are merged into the application resources so TryFindResource can find
        ' keys such as sConnectFail and FanType.
        MyRes.Source = New Uri("pack://application:,,,/StringDictionary.xaml", UriKind.Absolute)
        Application.Current.Resources.MergedDictionaries.Add(MyRes)
        Application.Current.Resources.MergedDictionaries.Add(New ResourceDictionary With {.Source = New Uri("pack://application:,,,/Properties.xaml", UriKind.Absolute)})
        InitializeBindings()

        ZENMEVOTray = New SystemTray(AppSettings)

        ' GetFirmwareRevision handles every DataReceived event until it sees a real revision, then
        ' removes itself.
        AddHandler Conn.DataReceived, AddressOf GetFirmwareRevision
        AddHandler MainTimer.Tick, AddressOf MainLoop
        ' TimeSpan(0, 0, 0, 1) is one second, the period of MainLoop's state steps and threshold
        ' checks.
        MainTimer.Interval = New TimeSpan(0, 0, 0, 1)
        MainTimer.Start()
    End Sub
    Private Sub GetFirmwareRevision()
        If Conn.FWRevision.GetString <> "0.0.0.0" Then
            If Conn.FWRevision.GetString = "17.34.51.68" Then
                Conn.FWRevision.PrintString = "0.4.0.0"
            Else
                Conn.FWRevision.PrintString = Conn.FWRevision.GetString
            End If
            RemoveHandler Conn.DataReceived, AddressOf GetFirmwareRevision 'Unsubscribe to handler once finished. First returned value is 0.0.0.0
            hSettings.Revision.FWVersion = Conn.FWRevision.PrintString
            Debug.Print("Update revision: " & Conn.FWRevision.PrintString)
        End If
    End Sub
    ''' <summary>
    ''' One step of the startup state machine per timer tick: Connect repeats until Connected is
    ''' True, LoadSetting runs once, and NormalOperation then runs on every later tick.
    ''' </summary>
    Private Sub MainLoop()
        Dim sAppName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        Select Case AppState
            Case ApplicationState.Connect
                If Connected = False Then
                    Debug.Print("Connecting to USB device")
                    ' Connect stops the timer and restarts it only on success, so a failed search
                    ' shuts the app down or leaves the timer stopped instead of retrying every
                    ' second.
                    Connect()
                Else
                    Debug.Print("Device has been connected")
                    ' Live readings start only once a device is recorded, one tick after the
                    ' successful connect.
                    Updater.StartTimer()
                    Updater.UpdateTimer.Start()
                    AppState = ApplicationState.LoadSetting
                End If
            Case ApplicationState.LoadSetting
                ' The state is moved on before the window work, so this setup block runs only
                ' once.
                AppState = ApplicationState.NormalOperation
                hFrame.ContentFrame.Navigate(hDashboard)
                ' When starting minimized, the frame is also hidden and removed from the taskbar;
                ' otherwise it is shown normally. In both cases the initialization window is
                ' hidden afterwards.
                If AppSettings.AppSettings.IsRunMinimized = True Then
                    hFrame.WindowState = WindowState.Minimized
                    hFrame.ShowInTaskbar = False
                    hFrame.Hide()
                Else
                    hFrame.WindowState = WindowState.Normal
                    hFrame.Show()
                End If
                hInitialize.Hide()
                ' Holds back the first notification for 5 seconds after the dashboard appears.
                NextTimeNotify = DateTime.Now
                NextTimeNotify = NextTimeNotify.AddSeconds(5)
                ' With a debugger attached, logs go to the working directory; otherwise they go to
                ' a folder named after the assembly under My Documents.
                If Debugger.IsAttached Then
                    Log = New Core.Log(Environment.CurrentDirectory, "LOG")
                Else
                    Log = New Core.Log(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & Path.DirectorySeparatorChar & sAppName, "LOG")
                End If
                Debug.Print("Fan Type is: " & Application.Current.TryFindResource("FanType"))
            Case ApplicationState.NormalOperation
                With AppSettings
                    ' A pump speed of 0 is reported as a lost USB connection, and the error is
                    ' queued on every tick while the speed stays at 0.
                    If RxData.PumpRPM = 0 Then
                        NotifyHandler.AddNotification(New Core.NotifyObj("USB connection lost!", Core.MessageType.ErrorMessage, Core.NotifyID.Other))
                    End If
                    ' Warns when the liquid reading exceeds LiquidNotifyTemp plus LiquidNotifyTol;
                    ' for example, 40 and 2 give a warning only above 42.
                    If .AppSettings.IsLiquidNotify Then
                        If AppSettings.AppSettings.IsFahrenheit Then
                            If RxData.WaterTemp > (.AppSettings.LiquidNotifyTemp + .AppSettings.LiquidNotifyTol) Then
                                NotifyHandler.AddNotification(New Core.NotifyObj("Water temperature is above threshold.", Core.MessageType.WarningMessage, Core.NotifyID.LiquidTemp))
                            End If
                        Else
                            If RxData.WaterTemp > (.AppSettings.LiquidNotifyTemp + .AppSettings.LiquidNotifyTol) Then
                                NotifyHandler.AddNotification(New Core.NotifyObj("Water temperature is above threshold.", Core.MessageType.WarningMessage, Core.NotifyID.LiquidTemp))
                            End If
                        End If
                    End If
                    ' Warns when FanRPM falls below FanSpeedNotifySpeed minus FanSpeedNotifyTol;
                    ' for example, 1000 and 100 give a warning only below 900.
                    If .AppSettings.IsFanSpeedNotify Then
                        If RxData.FanRPM < (.AppSettings.FanSpeedNotifySpeed - .AppSettings.FanSpeedNotifyTol) Then
                            NotifyHandler.AddNotification(New Core.NotifyObj("Fan speed is below threshold.", Core.MessageType.WarningMessage, Core.NotifyID.FanSpeed))
                        End If
                    End If
                    ' At most one notification is shown per 15 seconds. After one is dequeued,
                    ' NextTimeNotify moves 15 s ahead, so three queued messages appear about 0, 15
                    ' and 30 seconds apart, rounded to the one-second tick.
                    If (NotifyHandler.NotifyQueue.Count > 0) And (NextTimeNotify < DateTime.Now) Then
                        NextTimeNotify = DateTime.Now
                        NextTimeNotify = NextTimeNotify.AddSeconds(15)
                        Dim NotifyObj As Core.NotifyObj = NotifyHandler.NotifyQueue.Dequeue()
                        ' The window takes the dequeued message's type and text; no reference to
                        ' it is kept here.
                        Dim NotifyWindow As New UI.Notify(NotifyObj.Type, NotifyObj.Message)
                    End If
                    Debug.Print("Firmware uptime: " & Conn.CurrentConnection.FWUptime)
                    ' Logging and saving run on every NormalOperation tick, once a second.
                    WriteLog()
                    AppSettings.SaveSettings()
                End With

        End Select
    End Sub
    ''' <summary>
    ''' Writes the current readings to Log when logging is enabled. Log is created in MainLoop's
    ''' LoadSetting step, so this relies on that step having run.
    ''' </summary>
    Public Sub WriteLog()
        'RxData.WaterTemp must be in celsius
        If AppSettings.AppSettings.IsEnableLog Then
            Dim LogData As Core.Connection.RxDataStruct
            LogData = RxData
            If AppSettings.AppSettings.IsFahrenheit Then
                ' Reads the Celsius value from RxData and writes the converted value into LogData,
                ' the record handed to Log.WriteLog along with the LogTime setting.
                LogData.WaterTemp = Core.Functions.Celsius2Fahrenheit(RxData.WaterTemp)
            End If
            Log.WriteLog(LogData, AppSettings.AppSettings.LogTime)
        End If
    End Sub
    ''' <summary>
    ''' Creates each page once; the module fields keep them for navigation and binding.
    ''' </summary>
    Private Sub InitializePages()
        hFrame = New UI.Frame()
        hDashboard = New UI.Dashboard()
        hGraph = New UI.GraphPage()
        hFanControl = New UI.FanControl()
        hLightControl = New UI.LightControl()
        hSettings = New UI.Settings()
    End Sub
    ''' <summary>
    ''' Searches for devices and records their info in ConnInfo. If no device is found, it shows an
    ''' error and shuts down. If devices are found, it fills ConnInfo and sets Connected when any
    ''' DeviceInfo call succeeds. If devices were found but none succeeded, the app also shuts down.
    ''' </summary>
    Public Sub Connect()
        Dim i As Integer
        Dim NumOfConnected As Integer = 0
        i = 0
        ' Stopped so that no tick runs MainLoop during the search or any modal message box; only
        ' the success path restarts it.
        MainTimer.Stop()
        ' The two string arguments are passed to SearchUSB as given; its result is taken as the
        ' number of matching devices.
        NumOfConn = Conn.SearchUSB("2433", "b200", "")
        Debug.Print("Number of Device found: " & NumOfConn)
        Select Case NumOfConn
            Case 0
                Debug.Print("String dictionary: " & Application.Current.TryFindResource("sConnectFail"))
                MsgBox("Could not connect to device! Please make sure that the device is connected and try again.", MsgBoxStyle.Critical)
                Application.Current.Shutdown()
            Case 1
                ' The single-device case always uses slot 0, since NumOfConnected is 0.
                ConnInfo(NumOfConnected) = Nothing
                ' The index goes through Conn.CorrectDevNum before DeviceInfo; only an SI_SUCCESS
                ' result marks the app as connected.
                If Conn.DeviceInfo(Conn.CorrectDevNum(NumOfConnected), ConnInfo(NumOfConnected)) = Core.Connection.SI_SUCCESS Then
                    Debug.Print("Connecting to: " & ConnInfo(NumOfConnected).DeviceName)
                    Connected = True
                Else
                    Debug.Print("Could not connect to device number: " & i)
                End If
            Case Is > 1
                ' Each found device i uses slot i; one success is enough to set Connected.
                For i = 0 To NumOfConn - 1
                    ConnInfo(i) = Nothing
                    If Conn.DeviceInfo(Conn.CorrectDevNum(i), ConnInfo(i)) = Core.Connection.SI_SUCCESS Then
                        Debug.Print("(" & i & ") Connecting to: " & ConnInfo(i).DeviceName)
                        Connected = True
                    Else
                        Debug.Print("Could not connect to device number: " & NumOfConnected)
                    End If
                Next
            ' Reached only for a negative count; nothing is shut down, and because Connected stays
            ' False the timer stays stopped.
            Case Else
                Debug.Print("Error! Unknown connection case.")
        End Select
        If Connected = True Then
            MainTimer.Start()
        ElseIf Connected = False And NumOfConn > 0 Then
            Debug.Print("Could not connect to device. Device may already be in use.")
            MsgBox("Could not connect to device! Device may already be in use.", MsgBoxStyle.Critical)
            Application.Current.Shutdown()
        End If
    End Sub
    ''' <summary>
    ''' Builds one PROFILE command from the control points in the current profile, sends it to each
    ''' found device on its own thread, and returns only after all threads end.
    ''' </summary>
    Public Sub SendProfileData()
        Dim Profile As New Core.Connection.TxDataStruct(0)
        Dim ControlPointList As ArrayList = AppSettings.ProfileSettings.Profile.ControlPoints
        Dim ProfileLoop As Byte = 0
        WriteProfile = True
        Profile.Cmd = Core.Connection.TXCMD.PROFILE
        ' Control points fill the set-point slots in list order, starting at slot 0.
        For Each ControlPoint As Core.ControlPoint In ControlPointList
            Profile.SetPointsFanSpeed(ProfileLoop) = ControlPoint.FanSpeed
            Profile.SetPointsTemperature(ProfileLoop) = ControlPoint.Temperature
            ProfileLoop += CByte(1)
        Next
        ' One thread per device lets the writes run in parallel; each ProfileTXObj keeps its own
        ' device index.
        Dim TXThreads As New List(Of Thread)
        For i As Integer = 0 To NumOfConn - 1
            Dim ProfileSender As New ProfileTXObj(i, Profile)
            Dim TXThread As New Thread(AddressOf ProfileSender.SendProfileHelper)
            TXThread.Start()
            TXThreads.Add(TXThread)
        Next
        ' The readings leave the devices alone until every write has ended.
        For Each TXThread As Thread In TXThreads
            TXThread.Join()
        Next
        ' Cleared only after every Join; with NumOfConn at 0 no thread starts, so it is set and
        ' cleared at once.
        WriteProfile = False
    End Sub
    ''' <summary>
    ''' Binds dashboard and graph controls to Updater for live values and to TempUnit for unit
    ''' symbols and temperature ranges; the pages must exist, so this runs after InitializePages.
    ''' </summary>
    Private Sub InitializeBindings()
        Dim FanSpeedBinding As New System.Windows.Data.Binding("FanSpeed")
        FanSpeedBinding.Source = Updater
        System.Windows.Data.BindingOperations.SetBinding(hDashboard.CircularGaugeFanSpeedValue, DevExpress.Xpf.Gauges.ValueIndicatorBase.ValueProperty, FanSpeedBinding)

        Dim PumpSpeedBinding As New System.Windows.Data.Binding("PumpSpeed")
        PumpSpeedBinding.Source = Updater
        System.Windows.Data.BindingOperations.SetBinding(hDashboard.CircularGaugePumpSpeedValue, DevExpress.Xpf.Gauges.ValueIndicatorBase.ValueProperty, PumpSpeedBinding)


        ' The liquid temperature feeds both a text readout and the bar value, and the bar's range
        ' comes from TempUnit, so it follows the chosen unit.
        Dim LiquidTempBinding As New System.Windows.Data.Binding("LiquidTemp")
        LiquidTempBinding.Source = Updater
        LiquidTempBinding.Mode = BindingMode.OneWay
        hDashboard.TemperatureOut.SetBinding(ContentControl.ContentProperty, LiquidTempBinding)

        Dim LiquidTemperatureBarBinding As New System.Windows.Data.Binding("LiquidTemp")
        LiquidTemperatureBarBinding.Source = Updater
        LiquidTemperatureBarBinding.Mode = BindingMode.OneWay
        hDashboard.LiquidTemperatureBar.SetBinding(Primitives.RangeBase.ValueProperty, LiquidTemperatureBarBinding)

        Dim LiquidTemperatureBarMaxBinding As New System.Windows.Data.Binding("BarRangeMax")
        LiquidTemperatureBarMaxBinding.Source = TempUnit
        LiquidTemperatureBarMaxBinding.Mode = BindingMode.OneWay
        hDashboard.LiquidTemperatureBar.SetBinding(Primitives.RangeBase.MaximumProperty, LiquidTemperatureBarMaxBinding)

        Dim LiquidTemperatureBarMinBinding As New System.Windows.Data.Binding("BarRangeMin")
        LiquidTemperatureBarMinBinding.Source = TempUnit
        LiquidTemperatureBarMinBinding.Mode = BindingMode.OneWay
        hDashboard.LiquidTemperatureBar.SetBinding(Primitives.RangeBase.MinimumProperty, LiquidTemperatureBarMinBinding)
       
        ' Eight CPU core readouts, each bound to its own CoreNTemp property on Updater.
        Dim CPUTemperatureBindingCore1 As New System.Windows.Data.Binding("Core1Temp")
        CPUTemperatureBindingCore1.Source = Updater
        CPUTemperatureBindingCore1.Mode = BindingMode.OneWay
        hDashboard.CPUBox1.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore1)

        Dim CPUTemperatureBindingCore2 As New System.Windows.Data.Binding("Core2Temp")
        CPUTemperatureBindingCore2.Source = Updater
        CPUTemperatureBindingCore2.Mode = BindingMode.OneWay
        hDashboard.CPUBox2.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore2)

        Dim CPUTemperatureBindingCore3 As New System.Windows.Data.Binding("Core3Temp")
        CPUTemperatureBindingCore3.Source = Updater
        CPUTemperatureBindingCore3.Mode = BindingMode.OneWay
        hDashboard.CPUBox3.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore3)

        Dim CPUTemperatureBindingCore4 As New System.Windows.Data.Binding("Core4Temp")
        CPUTemperatureBindingCore4.Source = Updater
        CPUTemperatureBindingCore4.Mode = BindingMode.OneWay
        hDashboard.CPUBox4.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore4)

        Dim CPUTemperatureBindingCore5 As New System.Windows.Data.Binding("Core5Temp")
        CPUTemperatureBindingCore5.Source = Updater
        CPUTemperatureBindingCore5.Mode = BindingMode.OneWay
        hDashboard.CPUBox5.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore5)

        Dim CPUTemperatureBindingCore6 As New System.Windows.Data.Binding("Core6Temp")
        CPUTemperatureBindingCore6.Source = Updater
        CPUTemperatureBindingCore6.Mode = BindingMode.OneWay
        hDashboard.CPUBox6.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore6)

        Dim CPUTemperatureBindingCore7 As New System.Windows.Data.Binding("Core7Temp")
        CPUTemperatureBindingCore7.Source = Updater
        CPUTemperatureBindingCore7.Mode = BindingMode.OneWay
        hDashboard.CPUBox7.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore7)

        Dim CPUTemperatureBindingCore8 As New System.Windows.Data.Binding("Core8Temp")
        CPUTemperatureBindingCore8.Source = Updater
        CPUTemperatureBindingCore8.Mode = BindingMode.OneWay
        hDashboard.CPUBox8.SetBinding(ContentControl.ContentProperty, CPUTemperatureBindingCore8)

        ' The liquid readout and all eight core labels show TempUnit's unit symbol.
        Dim DegreeBindingOut As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingOut.Source = TempUnit
        DegreeBindingOut.Mode = BindingMode.OneWay
        hDashboard.TempOutLiquidDashboard.SetBinding(ContentControl.ContentProperty, DegreeBindingOut)

        Dim DegreeBindingLabel1 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel1.Source = TempUnit
        DegreeBindingLabel1.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel1.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel1)

        Dim DegreeBindingLabel2 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel2.Source = TempUnit
        DegreeBindingLabel2.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel2.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel2)

        Dim DegreeBindingLabel3 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel3.Source = TempUnit
        DegreeBindingLabel3.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel3.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel3)

        Dim DegreeBindingLabel4 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel4.Source = TempUnit
        DegreeBindingLabel4.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel4.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel4)

        Dim DegreeBindingLabel5 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel5.Source = TempUnit
        DegreeBindingLabel5.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel5.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel5)

        Dim DegreeBindingLabel6 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel6.Source = TempUnit
        DegreeBindingLabel6.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel6.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel6)

        Dim DegreeBindingLabel7 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel7.Source = TempUnit
        DegreeBindingLabel7.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel7.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel7)

        Dim DegreeBindingLabel8 As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLabel8.Source = TempUnit
        DegreeBindingLabel8.Mode = BindingMode.OneWay
        hDashboard.CPUUnitLabel8.SetBinding(ContentControl.ContentProperty, DegreeBindingLabel8)

        ' The graph's temperature axis uses the same range as the dashboard bar, plus BarRangeTick
        ' for grid spacing.
        Dim GraphDegreeBinding As New System.Windows.Data.Binding("UnitDegreeGraph")
        GraphDegreeBinding.Source = TempUnit
        GraphDegreeBinding.Mode = BindingMode.OneWay
        hGraph.GraphLabelTemp.SetBinding(ContentControl.ContentProperty, GraphDegreeBinding)

        Dim GraphTempAxisMaxBinding As New System.Windows.Data.Binding("BarRangeMax")
        GraphTempAxisMaxBinding.Source = TempUnit
        GraphTempAxisMaxBinding.Mode = BindingMode.OneWay
        hGraph.TemperatureAxisRange.SetBinding(DevExpress.Xpf.Charts.AxisRange.MaxValueProperty, GraphTempAxisMaxBinding)

        Dim GraphTempAxisMinBinding As New System.Windows.Data.Binding("BarRangeMin")
        GraphTempAxisMinBinding.Source = TempUnit
        GraphTempAxisMinBinding.Mode = BindingMode.OneWay
        hGraph.TemperatureAxisRange.SetBinding(DevExpress.Xpf.Charts.AxisRange.MinValueProperty, GraphTempAxisMinBinding)

        Dim GraphTempAxisTickBinding As New System.Windows.Data.Binding("BarRangeTick")
        GraphTempAxisTickBinding.Source = TempUnit
        GraphTempAxisTickBinding.Mode = BindingMode.OneWay
        hGraph.TemperatureAxis.SetBinding(DevExpress.Xpf.Charts.Axis.GridSpacingProperty, GraphTempAxisTickBinding)

        ' Settings-page bindings are attached before the starting unit is set, so every unit
        ' binding exists when UnitDegree is assigned.
        InitializeSettingsBindings()
        TempUnit.UnitDegree = ZENMEVO.CelciusFahrenheit.Unit.Celcius
   
    End Sub
    ''' <summary>
    ''' Binds unit labels and fan-control chart ranges on the Settings, LightControl and FanControl
    ''' pages to TempUnit.
    ''' </summary>
    Public Sub InitializeSettingsBindings()
        Dim DegreeBindingSettingsLiquidTemp As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingSettingsLiquidTemp.Source = TempUnit
        DegreeBindingSettingsLiquidTemp.Mode = BindingMode.OneWay
        hSettings.LiquidTempNotifyLabel.SetBinding(ContentControl.ContentProperty, DegreeBindingSettingsLiquidTemp)

        Dim DegreeBindingSettingsLTT As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingSettingsLTT.Source = TempUnit
        DegreeBindingSettingsLTT.Mode = BindingMode.OneWay
        hSettings.LiquidTempNotifyToleranceLabel.SetBinding(ContentControl.ContentProperty, DegreeBindingSettingsLTT)

        Dim DegreeBindingLightControlHighTemp As New System.Windows.Data.Binding("UnitDegree")
        DegreeBindingLightControlHighTemp.Source = TempUnit
        DegreeBindingLightControlHighTemp.Mode = BindingMode.OneWay
        hLightControl.HighTempColorLabel.SetBinding(ContentControl.ContentProperty, DegreeBindingLightControlHighTemp)

        Dim GraphFanControlDegreeBinding As New System.Windows.Data.Binding("UnitDegreeGraph")
        GraphFanControlDegreeBinding.Source = TempUnit
        GraphFanControlDegreeBinding.Mode = BindingMode.OneWay

        hFanControl.FanControlYLabel.SetBinding(ContentControl.ContentProperty, GraphFanControlDegreeBinding)

        Dim GraphFanControlTempAxisMaxBinding As New System.Windows.Data.Binding("BarRangeMax")
        GraphFanControlTempAxisMaxBinding.Source = TempUnit
        GraphFanControlTempAxisMaxBinding.Mode = BindingMode.OneWay
        hFanControl.FanControlTempRange.SetBinding(DevExpress.Xpf.Charts.AxisRange.MaxValueProperty, GraphFanControlTempAxisMaxBinding)

        ' The fan-control axis minimum uses FanControlRangeMin, while the graph and bar use
        ' BarRangeMin; its maximum and tick spacing match theirs.
        Dim GraphFanControlTempAxisMinBinding As New System.Windows.Data.Binding("FanControlRangeMin")
        GraphFanControlTempAxisMinBinding.Source = TempUnit
        GraphFanControlTempAxisMinBinding.Mode = BindingMode.OneWay
        hFanControl.FanControlTempRange.SetBinding(DevExpress.Xpf.Charts.AxisRange.MinValueProperty, GraphFanControlTempAxisMinBinding)

        Dim GraphFanControlTempAxisTickBinding As New System.Windows.Data.Binding("BarRangeTick")
        GraphFanControlTempAxisTickBinding.Source = TempUnit
        GraphFanControlTempAxisTickBinding.Mode = BindingMode.OneWay
        hFanControl.FanControlTempAxis.SetBinding(DevExpress.Xpf.Charts.Axis.GridSpacingProperty, GraphFanControlTempAxisTickBinding)
    End Sub
    ''' <summary>
    ''' Only Updater is stopped and restarted around sleep; MainTimer is left running.
    ''' </summary>
    Private Sub PowerModeChanged(ByVal Sender As Object, ByVal e As Microsoft.Win32.PowerModeChangedEventArgs)
        If e.Mode = Microsoft.Win32.PowerModes.Suspend Then
            Updater.StopTimer()
            Debug.Print("Entering sleep")
        ElseIf e.Mode = Microsoft.Win32.PowerModes.Resume Then
            Updater.StartTimer()
            Debug.Print("Resume from sleep")
        End If
    End Sub
   
End Module

''' <summary>
''' Carries one device index and the profile to a worker thread, because the parameterless thread
''' start method can take no arguments.
''' </summary>
Public Class ProfileTXObj
    Private DeviceNum As Integer
    Private Profile As Core.Connection.TxDataStruct
    Public Sub New(ByVal DevNum As Integer, ByVal txProfile As Core.Connection.TxDataStruct)
        DeviceNum = DevNum
        Profile = txProfile
    End Sub
    ''' <summary>
    ''' Opens the device at ConnInfo(DeviceNum), writes the profile and disconnects; the write is
    ''' skipped when Connect2USB leaves Connected False. The local Connected shadows the module
    ''' flag, so a failed write leaves the app's connection state unchanged, and all threads use the
    ''' module's shared Conn object.
    ''' </summary>
    Public Sub SendProfileHelper()
        Dim Connected As Boolean = False
        Conn.Connect2USB(ConnInfo(DeviceNum), Connected)
        If Connected = True Then
            Conn.WriteUSB(ConnInfo(DeviceNum), Profile)
            Conn.DisconnectUSB(ConnInfo(DeviceNum))
        End If
    End Sub
End Class
End Namespace
