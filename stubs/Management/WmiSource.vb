' Stand-in for System.Management (WMI): the answers to "SELECT * FROM Win32_X", read from the machine's
' own files (/sys, /proc, /etc) under the folder named by the environment variable WMI_ROOT (default "/").
' An unknown class gives no objects; a missing file leaves its properties out (they read as Nothing).
Namespace System.Management

    ''' <summary>
    ''' Query maps the class name, in any case, to one builder per class, and wraps the
    ''' single-object classes in a one-item list. Every builder fills a case-insensitive dictionary
    ''' through shared readers that turn a missing or unreadable file into no lines or Nothing.
    ''' </summary>
    Friend Module WmiSource

        Public Function Query(className As String) As List(Of Dictionary(Of String, Object))
            Select Case className.ToLowerInvariant()
                Case "win32_bios" : Return New List(Of Dictionary(Of String, Object)) From {Bios()}
                Case "win32_baseboard" : Return New List(Of Dictionary(Of String, Object)) From {BaseBoard()}
                Case "win32_operatingsystem" : Return New List(Of Dictionary(Of String, Object)) From {OperatingSystem()}
                Case "win32_processor" : Return Processors()
                Case "win32_sounddevice" : Return SoundDevices()
                Case "win32_videocontroller" : Return VideoControllers()
            End Select
            ' An unknown class gives an empty list here, unlike WMI, which throws a
            ' ManagementException for an invalid class when the query is enumerated.
            Return New List(Of Dictionary(Of String, Object))
        End Function

        ' A path under the root folder (an absolute path found by listing a folder is kept as it is).
        Private Function PathOf(relative As String) As String
            Dim root = Environment.GetEnvironmentVariable("WMI_ROOT")
            Return Path.Combine(If(String.IsNullOrEmpty(root), "/", root), relative)
        End Function

        Private Function ReadLines(relative As String) As String()
            Try
                Return File.ReadAllLines(PathOf(relative))
            Catch ex As Exception
                Return New String() {}
            End Try
        End Function

        ' The first line of a file, trimmed; Nothing when the file is missing or empty.
        Private Function ReadValue(relative As String) As String
            Dim lines = ReadLines(relative)
            If lines.Length = 0 OrElse lines(0).Trim() = "" Then Return Nothing
            Return lines(0).Trim()
        End Function

        ' "name=value" (os-release, uevent) or "name: value" (meminfo, cpuinfo) lines.
        Private Function ReadPairs(lines As IEnumerable(Of String), separator As Char) As Dictionary(Of String, String)
            Dim pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line In lines
                Dim i = line.IndexOf(separator)
                If i > 0 Then pairs(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim().Trim(""""c)
            Next
            Return pairs
        End Function

        Private Function Value(pairs As Dictionary(Of String, String), name As String) As String
            Dim v As String = Nothing
            pairs.TryGetValue(name, v)
            Return v
        End Function

        Private Function Number(text As String) As Object
            Dim m = Regex.Match(If(text, ""), "\d+(\.\d+)?")
            If Not m.Success Then Return Nothing
            Return CULng(Math.Round(Double.Parse(m.Value, CultureInfo.InvariantCulture)))
        End Function

        ' WMI's date-time text: yyyymmddHHMMSS.mmmmmm and the offset from UTC in minutes.
        Private Function DmtfDate(t As DateTime, offsetMinutes As Integer) As String
            Return t.ToString("yyyyMMddHHmmss.ffffff", CultureInfo.InvariantCulture) & If(offsetMinutes < 0, "-", "+") & Math.Abs(offsetMinutes).ToString("000")
        End Function

        Private Function NewObject() As Dictionary(Of String, Object)
            Return New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        End Function

        Private Function Bios() As Dictionary(Of String, Object)
            Dim o = NewObject()
            Dim vendor = ReadValue("sys/class/dmi/id/bios_vendor"), version = ReadValue("sys/class/dmi/id/bios_version")
            Dim release = ReadValue("sys/class/dmi/id/bios_release"), released As DateTime
            Dim entry As Byte() = Nothing
            Try
                entry = File.ReadAllBytes(PathOf("sys/firmware/dmi/tables/smbios_entry_point"))
            Catch ex As Exception
            End Try
            ' SMBIOS 3 entry point "_SM3_" has the version at bytes 7-8, SMBIOS 2 "_SM_" at bytes 6-7.
            Dim anchor = If(entry Is Nothing OrElse entry.Length < 9, "", Text.Encoding.ASCII.GetString(entry, 0, 5))
            If anchor = "_SM3_" Then o("SMBIOSMajorVersion") = CUShort(entry(7)) : o("SMBIOSMinorVersion") = CUShort(entry(8))
            If anchor.StartsWith("_SM_") Then o("SMBIOSMajorVersion") = CUShort(entry(6)) : o("SMBIOSMinorVersion") = CUShort(entry(7))
            o("SMBIOSPresent") = o.ContainsKey("SMBIOSMajorVersion") OrElse vendor IsNot Nothing OrElse version IsNot Nothing
            If vendor Is Nothing AndAlso version Is Nothing Then Return o
            o("Manufacturer") = vendor
            o("Name") = version : o("Description") = version : o("SMBIOSBIOSVersion") = version : o("SoftwareElementID") = version
            o("Version") = vendor & " - " & version
            o("BIOSVersion") = If(release Is Nothing, New String() {o("Version")}, New String() {o("Version"), "Release " & release})
            If DateTime.TryParseExact(ReadValue("sys/class/dmi/id/bios_date"), "MM/dd/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, released) Then o("ReleaseDate") = DmtfDate(released, 0)
            o("SerialNumber") = ReadValue("sys/class/dmi/id/product_serial")
            o("PrimaryBIOS") = True : o("Status") = "OK" : o("SoftwareElementState") = 3US : o("TargetOperatingSystem") = 0US
            Return o
        End Function

        Private Function BaseBoard() As Dictionary(Of String, Object)
            Dim o = NewObject()
            o("Manufacturer") = ReadValue("sys/class/dmi/id/board_vendor")
            o("Product") = ReadValue("sys/class/dmi/id/board_name")
            o("Version") = ReadValue("sys/class/dmi/id/board_version")
            o("SerialNumber") = ReadValue("sys/class/dmi/id/board_serial")
            If o("Manufacturer") Is Nothing AndAlso o("Product") Is Nothing Then Return o
            o("Caption") = "Base Board" : o("Name") = "Base Board" : o("Tag") = "Base Board"
            o("HostingBoard") = True : o("Status") = "OK"
            Return o
        End Function

        Private Function OperatingSystem() As Dictionary(Of String, Object)
            Dim o = NewObject()
            Dim release = ReadPairs(ReadLines("etc/os-release"), "="c), memory = ReadPairs(ReadLines("proc/meminfo"), ":"c)
            Dim arch = ReadValue("proc/sys/kernel/arch")
            o("Caption") = If(Value(release, "PRETTY_NAME"), Value(release, "NAME"))
            o("Name") = o("Caption")
            o("Manufacturer") = If(Value(release, "VENDOR_NAME"), Value(release, "NAME"))
            o("Version") = ReadValue("proc/sys/kernel/osrelease")
            o("BuildNumber") = ReadValue("proc/sys/kernel/version")
            o("CSName") = ReadValue("proc/sys/kernel/hostname")
            o("SerialNumber") = ReadValue("etc/machine-id")
            If arch IsNot Nothing Then o("OSArchitecture") = If(arch.EndsWith("64"), "64-bit", "32-bit")
            o("TotalVisibleMemorySize") = Number(Value(memory, "MemTotal"))
            o("FreePhysicalMemory") = Number(If(Value(memory, "MemAvailable"), Value(memory, "MemFree")))
            Dim uptime = Number(ReadValue("proc/uptime"))
            If uptime IsNot Nothing Then
                Dim boot = DateTime.Now.AddSeconds(-CDbl(uptime))
                o("LastBootUpTime") = DmtfDate(boot, CInt(TimeZoneInfo.Local.GetUtcOffset(boot).TotalMinutes))
            End If
            Try
                o("NumberOfProcesses") = CUInt(Directory.GetDirectories(PathOf("proc")).Count(Function(d) Regex.IsMatch(Path.GetFileName(d), "^\d+$")))
            Catch ex As Exception
            End Try
            If o("Caption") IsNot Nothing Then o("Status") = "OK"
            Return o
        End Function

        ' One object per physical package in /proc/cpuinfo (blocks of "name : value" lines, one per logical processor).
        Private Function Processors() As List(Of Dictionary(Of String, Object))
            Dim blocks As New List(Of Dictionary(Of String, String)), lines As New List(Of String)
            For Each line In ReadLines("proc/cpuinfo").Concat({""})
                If line.Trim() <> "" Then lines.Add(line) : Continue For
                Dim block = ReadPairs(lines, ":"c)
                If block.ContainsKey("processor") Then blocks.Add(block)
                lines.Clear()
            Next
            Dim arch = ReadValue("proc/sys/kernel/arch"), result As New List(Of Dictionary(Of String, Object))
            For Each package In blocks.GroupBy(Function(b) If(Value(b, "physical id"), "0"))
                Dim first = package.First(), o = NewObject(), vendor = Value(first, "vendor_id")
                o("DeviceID") = "CPU" & result.Count
                o("Name") = If(Value(first, "model name"), Value(first, "cpu model"))
                o("Manufacturer") = vendor
                If Value(first, "cpu family") IsNot Nothing Then
                    Dim family = If(arch <> "x86_64", "x86", If(vendor = "GenuineIntel", "Intel64", "AMD64"))
                    o("Description") = family & " Family " & Value(first, "cpu family") & " Model " & Value(first, "model") & " Stepping " & Value(first, "stepping")
                    o("Caption") = o("Description")
                End If
                Select Case If(arch, "")
                    Case "x86_64" : o("Architecture") = 9US
                    Case "aarch64" : o("Architecture") = 12US
                    Case "i386", "i486", "i586", "i686" : o("Architecture") = 0US
                End Select
                If arch IsNot Nothing Then o("AddressWidth") = If(arch.EndsWith("64"), 64US, 32US)
                ' The processor counts, clock speeds and cache sizes are boxed as ULong (UInt64)
                ' in this stub, unlike WMI, whose Win32_Processor gives these properties as
                ' UInt32, so a DirectCast to UInteger fails here.
                o("NumberOfCores") = If(Number(Value(first, "cpu cores")), CULng(package.Count()))
                o("NumberOfLogicalProcessors") = CULng(package.Count())
                o("CurrentClockSpeed") = Number(Value(first, "cpu MHz"))
                Dim cpu = "sys/devices/system/cpu/cpu" & Value(first, "processor")
                Dim maxKHz = Number(ReadValue(cpu & "/cpufreq/cpuinfo_max_freq"))
                o("MaxClockSpeed") = If(maxKHz Is Nothing, o("CurrentClockSpeed"), CULng(maxKHz \ 1000UL))
                For Each level In {2, 3}
                    For i = 0 To 9
                        If ReadValue(cpu & "/cache/index" & i & "/level") = CStr(level) Then o("L" & level & "CacheSize") = Number(ReadValue(cpu & "/cache/index" & i & "/size"))
                    Next
                Next
                o("Status") = "OK"
                result.Add(o)
            Next
            Return result
        End Function

        ' /proc/asound/cards: " 0 [PCH            ]: HDA-Intel - HDA Intel PCH" and a second line with its location.
        Private Function SoundDevices() As List(Of Dictionary(Of String, Object))
            Dim lines = ReadLines("proc/asound/cards"), result As New List(Of Dictionary(Of String, Object))
            For i = 0 To lines.Length - 1
                Dim m = Regex.Match(lines(i), "^\s*(\d+)\s+\[([^\]]*)\]:\s*(.*?)\s+-\s+(.*)$")
                If Not m.Success Then Continue For
                Dim o = NewObject()
                o("Name") = m.Groups(4).Value.Trim() : o("Caption") = o("Name") : o("ProductName") = o("Name")
                If i + 1 < lines.Length Then o("Description") = lines(i + 1).Trim()
                o("DeviceID") = "card" & m.Groups(1).Value
                PciDevice("sys/class/sound/card" & m.Groups(1).Value & "/device", o)
                o("Status") = "OK"
                result.Add(o)
            Next
            Return result
        End Function

        ' PCI display controllers (class 0x03xxxx) and the modes of their connected outputs.
        Private Function VideoControllers() As List(Of Dictionary(Of String, Object))
            Dim result As New List(Of Dictionary(Of String, Object)), devices As String() = {}
            Try
                devices = Directory.GetDirectories(PathOf("sys/bus/pci/devices")).OrderBy(Function(d) d).ToArray()
            Catch ex As Exception
            End Try
            For Each device In devices
                Dim relative = "sys/bus/pci/devices/" & Path.GetFileName(device)
                If Not If(ReadValue(relative & "/class"), "").StartsWith("0x03") Then Continue For
                Dim o = NewObject()
                o("DeviceID") = "VideoController" & (result.Count + 1)
                Dim driver = PciDevice(relative, o)
                If Not o.ContainsKey("Name") Then o("Name") = "Video Controller (" & Path.GetFileName(device) & ")"
                o("Caption") = o("Name") : o("Description") = o("Name")
                If o.ContainsKey("Manufacturer") Then o("AdapterCompatibility") = o("Manufacturer")
                If driver IsNot Nothing Then
                    o("InstalledDisplayDrivers") = driver
                    o("DriverVersion") = If(ReadValue("sys/module/" & driver & "/version"), ReadValue("proc/sys/kernel/osrelease"))
                End If
                Dim outputs As String() = {}
                Try
                    outputs = Directory.GetDirectories(Path.Combine(device, "drm"), "card*").SelectMany(Function(c) Directory.GetDirectories(c, "card*-*")).OrderBy(Function(c) c).ToArray()
                Catch ex As Exception
                End Try
                For Each output In outputs
                    If ReadValue(output & "/status") <> "connected" OrElse o.ContainsKey("VideoModeDescription") Then Continue For
                    Dim m = Regex.Match(If(ReadValue(output & "/modes"), ""), "(\d+)x(\d+)")
                    If Not m.Success Then Continue For
                    o("CurrentHorizontalResolution") = CUInt(m.Groups(1).Value) : o("CurrentVerticalResolution") = CUInt(m.Groups(2).Value)
                    o("VideoModeDescription") = m.Groups(1).Value & " x " & m.Groups(2).Value
                Next
                o("Status") = "OK"
                result.Add(o)
            Next
            Return result
        End Function

        ' A PCI device folder's ids (vendor, device, subsystem_*, revision) and, where the machine has the
        ' pci.ids list, the vendor and device names; returns the driver its uevent names.
        Private Function PciDevice(relative As String, o As Dictionary(Of String, Object)) As String
            Dim id = Function(name As String) If(ReadValue(relative & "/" & name), "0x").Substring(2).ToUpperInvariant()
            Dim vendor = id("vendor"), device = id("device")
            If vendor = "" Then Return Nothing
            o("PNPDeviceID") = "PCI\VEN_" & vendor & "&DEV_" & device & "&SUBSYS_" & id("subsystem_device") & id("subsystem_vendor") & "&REV_" & id("revision")
            Dim inVendor = False
            For Each line In ReadLines("usr/share/misc/pci.ids").Concat(ReadLines("usr/share/hwdata/pci.ids"))
                If line.StartsWith("#") OrElse line.Trim() = "" Then Continue For
                If Not line.StartsWith(vbTab) Then
                    If inVendor Then Exit For
                    inVendor = line.StartsWith(vendor.ToLowerInvariant() & "  ")
                    If inVendor Then o("Manufacturer") = line.Substring(6).Trim()
                ElseIf inVendor AndAlso line.StartsWith(vbTab & device.ToLowerInvariant() & "  ") AndAlso Not o.ContainsKey("Name") Then
                    o("Name") = line.Substring(7).Trim()
                End If
            Next
            Return Value(ReadPairs(ReadLines(relative & "/uevent"), "="c), "DRIVER")
        End Function

    End Module

End Namespace
