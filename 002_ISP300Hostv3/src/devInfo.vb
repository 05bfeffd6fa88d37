' Holds a USB device's path, file handle, WinUSB handle and pipe IDs.
Imports Microsoft.Win32.SafeHandles

Structure devInfo
    Public devicepathname As String
    Public deviceHandle As SafeFileHandle
    Public winUsbHandle As IntPtr
    Public cmd_OutPipe As Byte
    Public cmd_InPipe As Byte
    Public dat_InPipe As Byte
End Structure
