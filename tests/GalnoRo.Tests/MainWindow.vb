''' <summary>
''' Opens GalnoRo's main window in this process as the program does (its default instance, which the
''' tray menu also uses), points the device stand-in at a test device, and reaches the form's own
''' handlers and settings by name.
''' </summary>
Friend Module MainWindow
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public ReadOnly Folder As String = Application.StartupPath
    Public ReadOnly Record As String = Path.Combine(Folder, "frames.txt")
    ' The limits in define as the program starts with them: the Fahrenheit switch converts them in place.
    Private ReadOnly Limits As Dictionary(Of FieldInfo, Object) = GetType(define).GetFields().ToDictionary(Function(f) f, Function(f) f.GetValue(Nothing))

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
        ' what a test gave the program and the stand-ins
        For Each limit In Limits
            limit.Key.SetValue(Nothing, limit.Value)
        Next
        File.Delete(Path.Combine(Folder, "CCIVSettings.ini"))
        For Each name In {"SIUSBXP_FAIL_READ", "SIUSBXP_FAIL_WRITE", "SIUSBXP_FAN_STALL", "WMI_ROOT", "USBBOOTLOADER_RECORD", "BROWSER_RECORD"}
            Environment.SetEnvironmentVariable(name, Nothing)
        Next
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

    ''' <summary>One of the form's own fields, e.g. Field(form, "itemAbout").</summary>
    Function Field(form As frmMain, name As String) As Object
        Return GetType(frmMain).GetField(name, Flags).GetValue(form)
    End Function

    ''' <summary>A copy of the form's settings (myRENSAZO), read late-bound.</summary>
    Function Settings(form As frmMain) As Object
        Return Field(form, "myRENSAZO")
    End Function

    Sub Click(control As Control)
        Raise(control, "OnClick", EventArgs.Empty)
    End Sub

    Sub MouseClick(control As Control)
        Raise(control, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>Types a value into a text box and leaves it.</summary>
    Sub Type(box As TextBox, text As String)
        box.Text = text
        Raise(box, "OnLostFocus", EventArgs.Empty)
    End Sub

    ''' <summary>The settings saved in a folder's settings.rensazo.</summary>
    Function Saved(location As String) As myRENSAZOSettings
        Using stream = File.OpenRead(Path.Combine(location, "settings.rensazo"))
            Return CType(New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(stream), myRENSAZOSettings)
        End Using
    End Function

    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > until Then Return False
            Threading.Thread.Sleep(200)
            Application.DoEvents()
        Loop
        Return True
    End Function

    ''' <summary>Runs a shell script and gives its output.</summary>
    Function Script(text As String) As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, text)
        Using shell = Process.Start(New ProcessStartInfo("sh", file) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = shell.StandardOutput.ReadToEnd()
            shell.WaitForExit()
            IO.File.Delete(file)
            Return output.Trim()
        End Using
    End Function

    ''' <summary>A folder with a copy of the program (no settings), where it may restart.</summary>
    Function CopyOfProgram() As String
        Dim copy = Path.Combine(Path.GetTempPath(), "galnoro-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(copy)
        For Each file In Directory.GetFiles(Folder).Where(Function(f) f.EndsWith(".exe") Or f.EndsWith(".dll"))
            IO.File.Copy(file, Path.Combine(copy, Path.GetFileName(file)))
        Next
        Return copy
    End Function

    ''' <summary>Starts the program with -debug in a process of its own, in the given folder.</summary>
    Function StartProgram(location As String, Optional home As String = Nothing) As Process
        Dim start As New ProcessStartInfo("mono", "App.exe -debug") With {.WorkingDirectory = location, .UseShellExecute = False}
        start.EnvironmentVariables.Remove("SIUSBXP_DEVICES")
        If home IsNot Nothing Then start.EnvironmentVariables("HOME") = home
        Return Process.Start(start)
    End Function

    ''' <summary>The ids of the programs running in a folder (a restart runs there too).</summary>
    Function Programs(location As String) As Integer()
        Return Script("for p in /proc/[0-9]*; do [ ""$(readlink $p/cwd)"" = '" & location & "' ] && grep -qa App.exe $p/cmdline && echo ${p#/proc/}; done").
            Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(id) CInt(id)).ToArray()
    End Function

    ''' <summary>Ends the programs running in a folder and deletes the folder.</summary>
    Sub RemoveProgram(location As String)
        For Each id In Programs(location)
            Script("kill " & id)
        Next
        WaitFor(Function() Programs(location).Length = 0, 5)
        Directory.Delete(location, True)
    End Sub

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
