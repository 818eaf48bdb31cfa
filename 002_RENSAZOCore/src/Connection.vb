''' <summary>
''' Drives a USB device through the native SiUSBXp.dll library: it finds devices, opens one, sends
''' command frames to it and decodes its replies. SearchUSB counts the attached devices, reads each
''' one's serial, VID and PID through DeviceInfo, and stores the indices that pass the filters in
''' CorrectDevNum. Connect2USB then puts the native handle into the DevConStruct that the caller
''' passes by reference, and that handle is what WriteUSB, ReadUSB and RXDataWait use. WriteUSB
''' packs a TxDataStruct into the shared TxBuffer according to its command byte. ReadUSB reads the
''' receive queue into the shared RxBuffer, decodes it into an RxDataStruct and FWRevision, and
''' raises DataReceived. Both buffers are zeroed and refilled on every call, so transfers from
''' different threads must not overlap.
''' </summary>
Public Class Connection

#Region "USB Declarations"

    ''' <summary>
    ''' Writes the count of attached devices into its ByRef argument; SearchUSB passes
    ''' AvailableDevNum here, so that field first holds the raw device count.
    ''' </summary>
    Private Declare Function SI_GetNumDevices Lib "SiUSBXp.dll" (ByRef lpdwNumDevices As UInt32) As Integer
    ''' <summary>
    ''' The library writes the requested string into the StringBuilder. The flag picks which string,
    ''' using the ProdStringFlags values.
    ''' </summary>
    Private Declare Function SI_GetProductString Lib "SiUSBXp.dll" (ByVal dwDeviceNum As UInt32, ByVal lpvDeviceString As System.Text.StringBuilder, ByVal dwFlags As UInt32) As Integer

    ''' <summary>
    ''' The handle comes back through the ByRef cyHandle. Connect2USB passes Device.hUSBDev, so the
    ''' handle lands in the caller's structure.
    ''' </summary>
    Private Declare Function SI_Open Lib "SiUSBXp.dll" (ByVal dwDevice As UInteger, ByRef cyHandle As IntPtr) As Integer
    Private Declare Function SI_Close Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr) As Integer
    ''' <summary>
    ''' The last argument is passed as Nothing by every caller in this class, so reads and writes
    ''' are made without an overlapped structure.
    ''' </summary>
    Private Declare Function SI_Read Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal lpBuffer() As Byte, ByVal dwBytesToRead As UInt32, ByRef lpdwBytesReturned As UInt32, ByVal o As IntPtr) As Integer
    Private Declare Function SI_Write Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal lpBuffer As Byte(), ByVal dwBytesToWrite As UInt32, ByRef lpdwBytesWritten As UInt32, ByVal o As IntPtr) As Integer

    Private Declare Function SI_DeviceIOControl Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal dwIoControlCode As UInt32, ByVal lpInBuffer As Byte(), ByVal dwBytesToRead As UInt32, ByVal lpOutBuffer As Byte(), ByVal dwBytesToWrite As UInt32, ByRef lpdwBytesSucceeded As UInt32) As Integer
    Private Declare Function SI_FlushBuffers Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal FlushTransmit As Byte, ByVal FlushReceive As Byte) As Integer
    ''' <summary>
    ''' This call takes no device handle, so the timeouts it sets are not tied to any one opened
    ''' device.
    ''' </summary>
    Private Declare Function SI_SetTimeouts Lib "SiUSBXp.dll" (ByVal dwReadTimeout As UInt32, ByVal dwWriteTimeout As UInt32) As Integer
    Private Declare Function SI_GetTimeouts Lib "SiUSBXp.dll" (ByRef lpdwReadTimeout As UInt32, ByRef lpdwWriteTimeout As UInt32) As Integer
    ''' <summary>
    ''' Reports how many bytes are waiting and a status from the SI_RX_* constants. RXDataWait and
    ''' ReadUSB rely on both outputs.
    ''' </summary>
    Private Declare Function SI_CheckRXQueue Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByRef lpdwNumBytesInQueue As UInt32, ByRef lpdwQueueStatus As UInt32) As Integer
    Private Declare Function SI_SetBaudRate Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal dwBaudRate As UInt32) As Integer
    Private Declare Function SI_SetBaudDivisor Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal wBaudDivisor As UInt16) As Integer
    Private Declare Function SI_SetLineControl Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal wLineControl As UInt16) As Integer
    Private Declare Function SI_SetFlowControl Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal bCTS_MaskCode As Byte, ByVal bRTS_MaskCode As Byte, ByVal bDTR_MaskCode As Byte, ByVal bDSR_MaskCode As Byte, ByVal bDCD_MaskCode As Byte, ByVal bFlowXonXoff As Boolean) As Integer
    Private Declare Function SI_GetModemStatus Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByRef ModemStatus As Byte) As Integer
    Private Declare Function SI_SetBreak Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal wBreakState As UInt16) As Integer
    Private Declare Function SI_ReadLatch Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByRef lpbLatch As Byte) As Integer
    Private Declare Function SI_WriteLatch Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal bMask As Byte, ByVal bLatch As Byte) As Integer
    Private Declare Function SI_GetPartNumber Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByRef lpbPartNum As Byte) As Integer
    Private Declare Function SI_GetDeviceProductString Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal lpProduct() As Byte, ByRef lpbLength As Byte, ByVal bConvertToASCII As Boolean) As Integer
    Private Declare Function SI_GetDLLVersion Lib "SiUSBXp.dll" (ByRef HighVersion As UInt32, ByRef LowVersion As UInt32) As Integer
    Private Declare Function SI_GetDriverVersion Lib "SiUSBXp.dll" (ByRef HighVersion As UInt32, ByRef LowVersion As UInt32) As Integer

    ' Type of Requested Product String
    Private Enum ProdStringFlags
        ''' <summary>
        ''' The members take the implicit values 0 to 4. DeviceInfo passes each one as the flag and
        ''' also uses it as the index into prodStrings(4), so reordering or inserting members
        ''' changes both which string is requested and where it is stored.
        ''' </summary>
        SI_RETURN_SERIAL_NUMBER
        SI_RETURN_DESCRIPTION
        SI_RETURN_LINK_NAME
        SI_RETURN_VID
        SI_RETURN_PID
    End Enum

    ''' <summary>
    ''' The status codes are compared against the Integer results of the declares. Callers that keep
    ''' the result in a Short still compare correctly, because every code fits.
    ''' </summary>
    Public Const SI_SUCCESS As Byte = 0
    Public Const SI_DEVICE_NOT_FOUND As Byte = 255
    ' 1-14 and 16 are identical to same error codes in ftdi driver. 12 (SI_SYSTEM_ERROR_CODE) is returned from NT systems only
    Public Const SI_INVALID_HANDLE As Byte = 1
    Public Const SI_READ_ERROR As Byte = 2
    Public Const SI_RX_QUEUE_NOT_READY As Byte = 3
    Public Const SI_WRITE_ERROR As Byte = 4
    Public Const SI_RESET_ERROR As Byte = 5
    Public Const SI_INVALID_PARAMETER As Byte = 6
    Public Const SI_INVALID_REQUEST_LENGTH As Byte = 7
    Public Const SI_DEVICE_IO_FAILED As Byte = 8
    Public Const SI_INVALID_BAUDRATE As Byte = 9
    Public Const SI_FUNCTION_NOT_SUPPORTED As Byte = 10
    Public Const SI_GLOBAL_DATA_ERROR As Byte = 11
    Public Const SI_SYSTEM_ERROR_CODE As Byte = 12
    Public Const SI_READ_TIMED_OUT As Byte = 13
    Public Const SI_WRITE_TIMED_OUT As Byte = 14
    Public Const SI_IO_PENDING As Byte = 15
    ''' <summary>
    ''' SI_FAILED is used as ReadUSB's starting status, so a read that never happens can never pass
    ''' as success.
    ''' </summary>
    Public Const SI_FAILED As Integer = 16

    ' SI_CheckRXQueue() will set lpdwQueueStatus to one of the following:
    Public Const SI_RX_NO_OVERRUN As Byte = 0
    ''' <summary>
    ''' SI_RX_EMPTY and SI_RX_NO_OVERRUN share the value 0, so ReadUSB's SI_RX_EMPTY case also
    ''' catches the no-overrun status.
    ''' </summary>
    Public Const SI_RX_EMPTY As Byte = 0
    Public Const SI_RX_OVERRUN As Byte = 1
    Public Const SI_RX_READY As Byte = 2

    ' Maximum string length for null terminated device string
    Public Const SI_MAX_DEVICE_STRLEN As Integer = 256

    Public Const SI_MAX_READ_SIZE As Integer = 64 * 1024
    Public Const SI_MAX_WRITE_SIZE As Integer = 4 * 1024
#End Region


    ''' <summary>
    ''' Holds one device's record. hUSBDev keeps the native handle and Connected guards the open and
    ''' close calls. Because this is a structure, a copy such as CurrentConnection, or the ByVal
    ''' argument of RXDataWait, does not see later changes to the original.
    ''' </summary>
    Public Structure DevConStruct

        Public DeviceNumber As Integer
        Public DeviceName, DeviceVID, DevicePID As String
        Public hUSBDev As IntPtr
        Public Connected As Boolean
        Public FWUptime As UInt64

        ''' <summary>
        ''' A parameterless New leaves the three strings as Nothing; this constructor sets them to
        ''' empty strings instead.
        ''' </summary>
        Public Sub New(ByVal devNumber As Integer)

            DeviceNumber = devNumber
            DeviceName = ""
            DeviceVID = ""
            DevicePID = ""
            hUSBDev = 0
            Connected = False
            FWUptime = 0

        End Sub

    End Structure

    ''' <summary>
    ''' VB array declarations give the upper bound, so CorrectDevNum and DevInfo each hold 11
    ''' entries (0 to 10). They are sized when the object is built, and changing MaxAllowedCon later
    ''' does not resize them.
    ''' </summary>
    Public MaxAllowedCon As Integer = 10
    ''' <summary>
    ''' Both buffers get indices 0 to 64, which is 65 bytes. The flush loops run up to MaxBufferSize
    ''' inclusive so that every byte is cleared.
    ''' </summary>
    Private MaxBufferSize As Integer = 64
    ''' <summary>
    ''' Sets the number of queue polls in RXDataWait. Each empty poll sleeps 50 ms, so the whole
    ''' wait lasts about 10 × 50 = 500 ms.
    ''' </summary>
    Private MaxRXQueueWait As Integer = 10
    ''' <summary>
    ''' SearchUSB fills slots 0 to count−1 with library device indices. Slots past the new count
    ''' keep the values from earlier searches.
    ''' </summary>
    Public CorrectDevNum(MaxAllowedCon) As Integer

    ''' <summary>
    ''' Starts as the library's total device count and is then replaced by the number of matching
    ''' devices, which is what NumberOfDevices reports.
    ''' </summary>
    Protected AvailableDevNum As Integer
    Protected DevInfo(MaxAllowedCon) As DevConStruct
    Protected RxBuffer(MaxBufferSize) As Byte
    Protected TxBuffer(MaxBufferSize) As Byte

    ''' <summary>
    ''' Raised by ReadUSB only after a full-length read, and only once RxData, FWRevision and
    ''' CurrentConnection.FWUptime have been updated, so handlers can read those values.
    ''' </summary>
    Public Event DataReceived()
    Public CurrentConnection As New DevConStruct
    Public FWRevision As New FWRevStruct

    ''' <summary>
    ''' Returns only byte 0 of the buffer, not the whole buffer.
    ''' </summary>
    Public ReadOnly Property prRxBuffer() As Byte
        Get
            Return RxBuffer(0)
        End Get
    End Property

    Public ReadOnly Property prTxBuffer() As Byte
        Get
            Return TxBuffer(0)
        End Get
    End Property

    Public ReadOnly Property NumberOfDevices() As Integer
        Get
            Return AvailableDevNum
        End Get
    End Property

    ''' <summary>
    ''' ReadUSB fills the four numeric parts from bytes 23 to 26 of a runtime reply.
    ''' </summary>
    Public Structure FWRevStruct

        Public Major, Minor, Revision, Build As Byte
        Public RevisionString, PrintString As String

        ''' <summary>
        ''' The argument is ignored. Every field ends up zero, the same as a default instance.
        ''' </summary>
        Public Sub New(ByVal dummy As Byte)
            Major = 0
            Minor = 0
            Revision = 0
            Build = 0
        End Sub

        Public Function GetString() As String

            Return Me.Major & "." & Minor & "." & Revision & "." & Build

        End Function

    End Structure

    ''' <summary>
    ''' Asks for all five product strings of one library index through a single reused StringBuilder
    ''' and copies serial, VID and PID into both infoStruct and CurrentConnection. The return value
    ''' is the status of the last request, the PID, so a failure on an earlier request is not
    ''' reported. Any exception returns SI_DEVICE_NOT_FOUND (255).
    ''' </summary>
    Public Function DeviceInfo(ByVal deviceNumber As Integer, ByRef infoStruct As DevConStruct) As Integer

        Try
            Dim devStatus As Integer
            Dim strProductName As New System.Text.StringBuilder
            Dim prodStrings(4) As String

            ' Gives the library room for a string of up to 256 characters before any request is
            ' made.
            strProductName.Capacity = SI_MAX_DEVICE_STRLEN

            For deviceString As ProdStringFlags = ProdStringFlags.SI_RETURN_SERIAL_NUMBER To ProdStringFlags.SI_RETURN_PID

                devStatus = SI_GetProductString(deviceNumber, strProductName, deviceString)
                ' The value is stored at the index equal to the flag's value. The description and
                ' link-name strings are fetched but never copied out.
                prodStrings(deviceString) = strProductName.ToString

            Next

            infoStruct.DeviceNumber = deviceNumber
            ' DeviceName receives the serial-number string, and SearchUSB matches pName against
            ' it.
            infoStruct.DeviceName = prodStrings(ProdStringFlags.SI_RETURN_SERIAL_NUMBER)
            infoStruct.DeviceVID = prodStrings(ProdStringFlags.SI_RETURN_VID)
            infoStruct.DevicePID = prodStrings(ProdStringFlags.SI_RETURN_PID)

            ' CurrentConnection is overwritten on every call, so after a search it describes the
            ' last device examined, not necessarily one that matched.
            CurrentConnection.DeviceNumber = deviceNumber
            CurrentConnection.DeviceName = prodStrings(ProdStringFlags.SI_RETURN_SERIAL_NUMBER)
            CurrentConnection.DeviceVID = prodStrings(ProdStringFlags.SI_RETURN_VID)
            CurrentConnection.DevicePID = prodStrings(ProdStringFlags.SI_RETURN_PID)

            Return devStatus

        Catch ex As Exception
            Debug.Print("DeviceInfo (error): Failed to get device info!")
            Return SI_DEVICE_NOT_FOUND
        End Try

    End Function

    Public Sub PrintCurrentConnection()
        ' The Integer DeviceNumber is converted to text inside the array. The output looks like
        ' "Device: 0 | serial | VID | PID".
        Dim str() As String = {"Device: ", CurrentConnection.DeviceNumber, " | ", CurrentConnection.DeviceName, " | ", _
                               CurrentConnection.DeviceVID, " | ", CurrentConnection.DevicePID}
        Debug.Print(String.Concat(str))
    End Sub

    ''' <summary>
    ''' Opens the device at Device.DeviceNumber and stores its handle in Device.hUSBDev. Any
    ''' exception is turned into an ApplicationException.
    ''' </summary>
    Public Sub Connect2USB(ByRef Device As DevConStruct, ByRef Opened As Boolean)

        Try

            ' Connected is set before SI_Open and cleared again on failure; Opened comes back True
            ' only when this call opened the device.
            If Device.Connected Then
                Opened = False
                Debug.Print("Device is already connected")
                Exit Sub
            Else
                Device.Connected = True
            End If

            Dim errStatus As Short

            Debug.Print("Device number: " & Device.DeviceNumber & " | Handle: " & Device.hUSBDev.ToString)

            ' The Integer device number is passed as the UInteger index, and SI_Open writes the
            ' handle into the caller's structure.
            errStatus = SI_Open(Device.DeviceNumber, Device.hUSBDev)
            Debug.Print("Connect2USB: Status is :" & errStatus)
            If errStatus = SI_SUCCESS Then
                Opened = True
                ' After a successful open, sets both the read and the write timeout to 1000 ms.
                errStatus = SI_SetTimeouts(1000, 1000)
            Else
                Opened = False
                Device.Connected = False
            End If

        Catch ex As Exception
            Throw New ApplicationException("Could not connect to USB device")
        End Try

    End Sub

    ''' <summary>
    ''' Closes only a device marked Connected. Connected is cleared whatever SI_Close returns, and
    ''' hUSBDev keeps the old handle value. Exceptions are only logged.
    ''' </summary>
    Public Sub DisconnectUSB(ByRef Device As DevConStruct)
        Try
            If Not Device.Connected Then
                Debug.Print("Device is not connected")
                Exit Sub
            End If

            Dim errStatus As Short
            errStatus = SI_Close(Device.hUSBDev)
            Device.Connected = False
            Debug.Print("DisconnectUSB: Status is :" & errStatus)
        Catch ex As Exception
            Debug.Print("DisconnectUSB (error): " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks until the receive queue has bytes, a queue check fails, or MaxRXQueueWait polls have
    ''' passed. It returns nothing, so the caller follows it with ReadUSB. Device is a copy, and
    ''' only its handle is used. Exceptions are swallowed.
    ''' </summary>
    Public Sub RXDataWait(ByVal Device As DevConStruct)
        Try
            Dim deviceQueue, queueStatus As UInt32
            Dim counter As UInt32

            counter = 0
            deviceQueue = 0
            While (deviceQueue <= 0 And counter < MaxRXQueueWait)
                If Not SI_CheckRXQueue(Device.hUSBDev, deviceQueue, queueStatus) = SI_SUCCESS Then
                    Exit While
                End If
                ' Sleeps only while the queue is still empty, so the loop ends at the next
                ' condition check with no extra delay once data arrives.
                If deviceQueue <= 0 Then System.Threading.Thread.Sleep(50)
                counter = counter + 1
            End While
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of devices whose VID, PID and serial equal the arguments, where an empty
    ''' argument matches anything. Their library indices are stored in CorrectDevNum.
    ''' </summary>
    Public Function SearchUSB(ByVal pVID As String, ByVal pPID As String, ByVal pName As String) As Integer
        Try
            Dim buffer(256) As Byte
            Dim errStatus As Short
            Dim i As Integer
            Dim foundDevCount As Integer = 0
            Dim tmpInfoStruct As New DevConStruct

            errStatus = SI_GetNumDevices(AvailableDevNum)
            Debug.Print("SearchUSB: Status is: " & errStatus)

            Select Case errStatus
                Case SI_SUCCESS
                    For i = 0 To AvailableDevNum - 1
                        ' Indices 0 to 10 are examined. With 15 devices attached, the loop logs
                        ' the warning at i = 11 and stops, so at most 11 devices are considered.
                        If i > MaxAllowedCon Then
                            Debug.Print("SearchUSB (Warning): The number of found devices excided the maximum allowed! - Number of found devices: " & AvailableDevNum)
                            Exit For
                        End If
                        ' A failed lookup is only logged. The match test still runs on whatever
                        ' strings DeviceInfo put into tmpInfoStruct.
                        If DeviceInfo(i, tmpInfoStruct) <> SI_SUCCESS Then
                            Debug.Print("SearchUSB (error): Failed to get device info!")
                        End If

                        ' Device matches the requested VID, PID and name (empty matches any)
                        If ((pVID = tmpInfoStruct.DeviceVID Or pVID = "") And (pPID = tmpInfoStruct.DevicePID Or pPID = "") And (pName = tmpInfoStruct.DeviceName Or pName = "")) Then
                            ' Matches fill CorrectDevNum from slot 0 in the order the library
                            ' enumerates them.
                            CorrectDevNum(foundDevCount) = i
                            foundDevCount = foundDevCount + 1
                        End If
                    Next
                    ' New Number of available dev
                    AvailableDevNum = foundDevCount
                ' When no devices are found, or the status is any other failure, the count is set
                ' to 0.
                Case SI_DEVICE_NOT_FOUND
                    AvailableDevNum = 0
                Case SI_INVALID_PARAMETER
                    Debug.Print("SearchUSB (error): Return invalid parameter!")
                    AvailableDevNum = 0
                Case Else
                    Debug.Print("SearchUSB (error): Wrong status from select case! Status=" & errStatus)
                    AvailableDevNum = 0
            End Select

            ' If an exception occurs inside the loop, the handler returns AvailableDevNum as it
            ' stands, which can still be the raw device count rather than the match count.
            Return AvailableDevNum
        Catch ex As Exception
            Debug.Print("SearchUSB (Error): An exception was thrown! " & vbCrLf & ex.StackTrace)
            Return AvailableDevNum
        End Try
    End Function

    ''' <summary>
    ''' Each value is the first byte of an outgoing frame. ReadUSB compares byte 11 of a reply with
    ''' RUNTIME and OVERRIDE to choose how to decode it.
    ''' </summary>
    Public Enum TXCMD
        RUNTIME = 16
        PROFILE = 17
        OVERRIDE = 18
    End Enum

    ''' <summary>
    ''' WriteUSB sends only the fields that belong to Cmd: colour and effect bytes for RUNTIME,
    ''' profile and set points for PROFILE, and FanSpeed for OVERRIDE.
    ''' </summary>
    Public Structure TxDataStruct

        Public Cmd As Byte                         '1 Byte:  Command
        Public RedLED, GreenLED, BlueLED, Profile, Boot As Byte
        Public SetPointsTemperature() As Byte
        Public SetPointsFanSpeed() As Byte
        Public FanSpeed As Byte
        Public Manual As Boolean
        Public isFadeEnable As Boolean
        Public fadeRed, fadeGreen, fadeBlue As Byte
        Public isHighTempEnable As Boolean
        Public highTempRed, highTempGreen, highTempBlue As Byte
        Public isThrobEnable As Boolean
        Public throbFadeInterval As Byte
        Public throbSequence As Byte
        Public highTempTemp As Byte
        Public isLightEnable As Boolean
        Public fanType As Byte

        Public Sub New(ByVal defaultProfile As Integer)

            ' A struct left at its default command is sent as a colour frame.
            Cmd = TXCMD.RUNTIME
            RedLED = 255
            GreenLED = 128
            BlueLED = 255
            ' The Integer argument is narrowed to Byte, so a value outside 0 to 255 throws an
            ' OverflowException.
            Profile = defaultProfile
            Boot = 0
            ' Each array has six entries because its upper bound is 5. The PROFILE frame packs
            ' exactly six of each, which a parameterless New would leave as Nothing.
            SetPointsTemperature = New Byte(5) {20, 24, 28, 0, 0, 0}
            SetPointsFanSpeed = New Byte(5) {30, 30, 50, 0, 0, 0}
            FanSpeed = 30 'Percent
            Manual = False
            fadeRed = 0
            fadeGreen = 255
            fadeBlue = 0

            highTempRed = 255
            highTempGreen = 0
            highTempBlue = 0

            throbFadeInterval = 10
            throbSequence = 10
            highTempTemp = 50

            isLightEnable = True
            isFadeEnable = False
            isThrobEnable = False
            isHighTempEnable = False

            fanType = 0

        End Sub

    End Structure

    ''' <summary>
    ''' Builds a frame in TxBuffer from txData.Cmd and writes that many bytes to the device handle.
    ''' Status or length mismatches and exceptions are only logged, so the caller gets no failure
    ''' signal.
    ''' </summary>
    Public Sub WriteUSB(ByRef Device As DevConStruct, ByRef txData As TxDataStruct)
        Try
            Dim i As Byte
            Dim W_NumBytesAvail As Integer = 0
            Dim W_NumBytesWritten As Integer = 0
            Dim devStatus As Short

            ' Zeroing first keeps bytes from an earlier, longer frame out of the buffer.
            FlushTxBuffer()

            '   Prepare TX data
            Select Case txData.Cmd

                Case TXCMD.RUNTIME       ' -------------  Color -------------------------------

                    ' The frame is 19 bytes, indices 0 to 18.
                    W_NumBytesAvail = 19
                    TxBuffer(0) = txData.Cmd
                    TxBuffer(1) = txData.RedLED
                    TxBuffer(2) = txData.GreenLED
                    TxBuffer(3) = txData.BlueLED
                    TxBuffer(4) = txData.fadeRed
                    TxBuffer(5) = txData.fadeGreen
                    TxBuffer(6) = txData.fadeBlue
                    TxBuffer(7) = txData.highTempRed
                    TxBuffer(8) = txData.highTempGreen
                    TxBuffer(9) = txData.highTempBlue
                    TxBuffer(10) = txData.highTempTemp
                    TxBuffer(11) = txData.throbFadeInterval
                    TxBuffer(12) = txData.throbSequence
                    ' Each Boolean flag is sent as 1 for True and 0 for False.
                    TxBuffer(13) = CByte(IIf(txData.isLightEnable, 1, 0))
                    TxBuffer(14) = CByte(IIf(txData.isFadeEnable, 1, 0))
                    TxBuffer(15) = CByte(IIf(txData.isThrobEnable, 1, 0))
                    TxBuffer(16) = CByte(IIf(txData.isHighTempEnable, 1, 0))
                    TxBuffer(17) = txData.Boot
                    TxBuffer(18) = txData.fanType

                Case TXCMD.PROFILE

                    ' The frame is 14 bytes: the command, the profile, six temperature set points
                    ' at bytes 2 to 7, and six fan-speed set points at bytes 8 to 13.
                    W_NumBytesAvail = 14
                    TxBuffer(0) = txData.Cmd
                    TxBuffer(1) = txData.Profile

                    ' With six set points, i runs from 2 to 7. At i = 2, temperature(0) goes to
                    ' byte 2 and fan(0) to byte 8; at i = 7, temperature(5) goes to byte 7 and
                    ' fan(5) to byte 13. Both arrays must have the same length.
                    For i = 2 To txData.SetPointsTemperature.Length + 1
                        TxBuffer(i) = txData.SetPointsTemperature(i - 2)
                        TxBuffer(i + 6) = txData.SetPointsFanSpeed(i - 2)
                    Next i

                Case TXCMD.OVERRIDE

                    ' The frame is two bytes: the command and the fan speed.
                    W_NumBytesAvail = 2
                    TxBuffer(0) = txData.Cmd
                    TxBuffer(1) = txData.FanSpeed

                ' For an unknown command the length stays 0, so SI_Write is still called but asked
                ' to write zero bytes.
                Case Else

                    Debug.Print("Error: Command of type: " & txData.Cmd & " is not supported!")

            End Select

            devStatus = SI_Write(Device.hUSBDev, TxBuffer, W_NumBytesAvail, W_NumBytesWritten, Nothing)

            If devStatus <> SI_SUCCESS Or W_NumBytesWritten <> W_NumBytesAvail Then
                Debug.Print("WriteUSB (error): Stutus code: " & devStatus & " - Bytes Written: " & W_NumBytesWritten & " Expected: " & W_NumBytesAvail)
            End If
        Catch ex As Exception
            Debug.Print("WriteUSB (error): Has thrown an exception!")
        End Try
    End Sub

    ''' <summary>
    ''' Takes whatever the receive queue holds, up to the buffer size, and decodes it into RxData
    ''' according to byte 11. The structure is filled and DataReceived raised only when the read
    ''' succeeded with the full length. Every other outcome, including exceptions, is only logged.
    ''' </summary>
    Public Sub ReadUSB(ByRef Device As DevConStruct, ByRef RxData As RxDataStruct)

        Try
            Dim W_NumBytesAvail, queueStatus As Integer
            Dim NumBytesTotal As Integer = 0
            ' Starting at SI_FAILED means that a queue that is empty, overrun or failing leaves
            ' this value as a failure, so the decode below is skipped.
            Dim devStatus As Short = SI_FAILED

            ' Bytes that a short reply does not fill read as zero, not as data left over from an
            ' earlier reply.
            FlushRxBuffer()

            If SI_CheckRXQueue(Device.hUSBDev, W_NumBytesAvail, queueStatus) = SI_SUCCESS Then
                Select Case queueStatus
                    Case SI_RX_READY
                        ' Data in Queue
                        If W_NumBytesAvail > RxBuffer.Length Then W_NumBytesAvail = RxBuffer.Length
                        ' The read is capped at RxBuffer.Length, which is 65 bytes.
                        devStatus = SI_Read(Device.hUSBDev, RxBuffer, W_NumBytesAvail, NumBytesTotal, Nothing)
                    Case SI_RX_OVERRUN
                        Debug.Print("SI_CheckRXQueue returned rx overrun status!")
                    Case SI_RX_EMPTY
                        Debug.Print("SI_CheckRXQueue returned empty queue!")
                    Case Else
                        Debug.Print("SI_CheckRXQueue returned unknown queue status!")
                End Select
            Else
                Debug.Print("SI_CheckRXQueue (error): Did not return succesfuly!")
            End If

            If devStatus = SI_SUCCESS And NumBytesTotal = W_NumBytesAvail Then

                ' Byte 11 selects the reply layout: the command the reply answers.
                If (RxBuffer(11) = TXCMD.RUNTIME) Then
                    '// Check Runtime response
                    RxData.FanRPM = RxBuffer(0) * 256 + RxBuffer(1)
                    ' The two RPM readings are big-endian 16-bit values; bytes 4 and 176 give 4 ×
                    ' 256 + 176 = 1200.
                    RxData.PumpRPM = RxBuffer(8) * 256 + RxBuffer(9)
                    ' Whole degrees come from byte 10 and tenths from byte 14, so 27 and 5 give
                    ' 27.5.
                    RxData.WaterTemp = CSng(RxBuffer(10) + (RxBuffer(14) * 0.1))
                    ' Byte 13 is copied to both FirmRev and CurrentConnection.FWUptime.
                    RxData.FirmRev = RxBuffer(13)

                    FWRevision.Major = RxBuffer(23)
                    FWRevision.Minor = RxBuffer(24)
                    FWRevision.Revision = RxBuffer(25)
                    FWRevision.Build = RxBuffer(26)

                    CurrentConnection.FWUptime = RxBuffer(13)

                ElseIf (RxBuffer(11) = TXCMD.OVERRIDE) Then

                    '// Check Fan Speed Overide response
                    RxData.FanRPM = RxBuffer(0) * 256 + RxBuffer(1)
                End If

                ' Raised after any successful full read, even when byte 11 matches neither command
                ' and no field was changed.
                RaiseEvent DataReceived()

            Else

                Debug.Print("ReadUSB (error): Stutus code: " & devStatus & " - Bytes Received: " & NumBytesTotal & " Expected: " & W_NumBytesAvail)

            End If

        Catch ex As Exception
            Debug.Print("ReadUSB (error): Exception was thrown")
        End Try

    End Sub

    ''' <summary>
    ''' ReadUSB fills FanRPM, PumpRPM, WaterTemp and FirmRev from the reply bytes.
    ''' </summary>
    Public Structure RxDataStruct

        Public FanRPM, PumpRPM As Short
        Public WaterTemp As Single
        Public DecTemp, SetPoint, Profile, FirmRev As Byte

        ''' <summary>
        ''' The Integer profile is narrowed to Byte, so a value outside 0 to 255 throws an
        ''' OverflowException.
        ''' </summary>
        Public Sub New(ByVal defaultProfile As Integer)

            FanRPM = 0
            PumpRPM = 0
            WaterTemp = 0
            DecTemp = 0
            SetPoint = 0
            Profile = defaultProfile
            FirmRev = 0

        End Sub

    End Structure

    ''' <summary>
    ''' The loop runs to MaxBufferSize inclusive, so all 65 entries are zeroed.
    ''' </summary>
    Public Sub FlushRxBuffer()
        Try
            Dim i As Integer
            For i = 0 To MaxBufferSize
                RxBuffer(i) = 0
            Next
        Catch ex As Exception
            Debug.Print("FlushTxBuffer (error): An exception ws thrown!")
        End Try
    End Sub

    ''' <summary>
    ''' This loop also covers all 65 entries; WriteUSB calls it before packing every frame.
    ''' </summary>
    Public Sub FlushTxBuffer()
        Try
            Dim i As Integer
            For i = 0 To MaxBufferSize
                TxBuffer(i) = 0
            Next
        Catch ex As Exception
            Debug.Print("FlushTxBuffer (error): An exception was thrown!")
        End Try
    End Sub

End Class
