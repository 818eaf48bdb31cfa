''' <summary>
''' Opens GalnoRo's main window in this process as the program does (its default instance, which the
''' tray menu also uses), points the device stand-in at a test device, and reaches the form's own
''' handlers and settings by name.
''' </summary>
Friend Module MainWindow
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public ReadOnly Folder As String = Application.StartupPath
    Public ReadOnly Record As String = Path.Combine(Folder, "frames.txt")

    ''' <summary>Starts the window from its factory defaults, with the given device on the bus.</summary>
    Function Open(Optional debug As Boolean = True, Optional device As String = Nothing, Optional temperature As String = "30.0") As frmMain
        File.Delete(Path.Combine(Folder, "settings.rensazo"))
        File.Delete(Record)
        Environment.SetEnvironmentVariable("SIUSBXP_DEVICES", device)
        Environment.SetEnvironmentVariable("SIUSBXP_LIQUID_TEMP", temperature)
        Environment.SetEnvironmentVariable("SIUSBXP_RECORD", Record)
        myDebugBool = debug
        myDeviceNameStr = If(device, "")
        Dim form = Global.My.MyProject.Forms.frmMain
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Closes the window (and its handle to the device) and forgets it.</summary>
    Sub Dispose()
        Global.My.MyProject.Forms.frmMain.Close()
        Global.My.MyProject.Forms.frmMain = Nothing
        hUSBDevice = 0
        Global.My.MyProject.Forms.frmNotification = Nothing
    End Sub

    ''' <summary>Calls one of the form's own methods, e.g. Call(form, "Timer1_Tick", Nothing, EventArgs.Empty).</summary>
    Function [Call](target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ''' <summary>Raises a control's event through its On... method, e.g. Raise(box, "OnClick", EventArgs.Empty).</summary>
    Sub Raise(control As Object, name As String, e As EventArgs)
        control.GetType().GetMethod(name, Flags).Invoke(control, {e})
        Application.DoEvents()
    End Sub

    ''' <summary>A copy of the form's settings (myRENSAZO), read late-bound.</summary>
    Function Settings(form As frmMain) As Object
        Return GetType(frmMain).GetField("myRENSAZO", Flags).GetValue(form)
    End Function

    ''' <summary>One second of the program: the tick of Timer1.</summary>
    Sub Tick(form As frmMain, Optional times As Integer = 1)
        For i As Integer = 1 To times
            [Call](form, "Timer1_Tick", Nothing, EventArgs.Empty)
        Next
    End Sub

    ''' <summary>The frames the device was written, one byte array each, in order.</summary>
    Function Frames() As List(Of Byte())
        Dim list As New List(Of Byte())
        If File.Exists(Record) Then
            For Each line In File.ReadAllLines(Record)
                list.Add(line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(h) Convert.ToByte(h, 16)).ToArray())
            Next
        End If
        Return list
    End Function
End Module
