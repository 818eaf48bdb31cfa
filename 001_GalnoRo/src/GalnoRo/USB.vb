Namespace GalnoRo

''' <summary>
''' Calls into the SiUSBXp driver DLL. The device handle is pointer-sized (8 bytes on 64-bit), so it
''' is kept in a UInt64.
''' </summary>
Public Module USB
    Public Const SI_SUCCESS As Integer = 0

    Public Status As Integer
    Public hUSBDevice As UInt64

    Public Declare Function SI_GetNumDevices Lib "SiUSBXp.dll" (ByRef lpdwNumDevices As Int32) As Int32
    Public Declare Function SI_GetProductString Lib "SiUSBXp.dll" (ByVal dwDeviceNum As Int32, ByRef lpvDeviceString As Byte, ByVal dwFlags As Int32) As Int32
    Public Declare Function SI_Open Lib "SiUSBXp.dll" (ByVal dwDevice As UInt32, ByRef cyHandle As UInt64) As Int32
    Public Declare Function SI_Close Lib "SiUSBXp.dll" (ByVal cyHandle As UInt64) As Int32
    Public Declare Function SI_Read Lib "SiUSBXp.dll" (ByVal cyHandle As UInt64, ByRef lpBuffer As Byte, ByVal dwBytesToRead As Int32, ByRef lpdwBytesReturned As Int32, ByVal o As IntPtr) As Int32
    Public Declare Function SI_Write Lib "SiUSBXp.dll" (ByVal cyHandle As UInt64, ByRef lpBuffer As Byte, ByVal dwBytesToWrite As Int32, ByRef lpdwBytesWritten As Int32, ByVal o As IntPtr) As Int32
    Public Declare Function SI_SetTimeouts Lib "SiUSBXp.dll" (ByVal dwReadTimeout As Int32, ByVal dwWriteTimeout As Int32) As Int32

    ''' <summary>
    ''' The text of a NUL-terminated byte buffer, up to the first NUL.
    ''' </summary>
    Public Function ConvertToVBString(ByVal bytes() As Byte) As String
        Dim length As Integer = Array.IndexOf(bytes, CByte(0))
        If length < 0 Then length = bytes.Length
        Return System.Text.Encoding.ASCII.GetString(bytes, 0, length)
    End Function
End Module

End Namespace
