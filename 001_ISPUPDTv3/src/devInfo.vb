' Holds per-device USB state, a file handle, WinUSB handle and pipe IDs, that initialization fills
' and transfers read.
Imports Microsoft.Win32.SafeHandles

Public Enum enMode
    None = 0
    ShowVer = 1
    ConfirmUpgrade = 2
End Enum

Structure devInfo
    Dim devicepathname As String
    Dim deviceHandle As SafeFileHandle
    ''' <summary>
    ''' Reset to zero once WinUsb_Free has run.
    ''' </summary>
    Dim winUsbHandle As IntPtr
    Dim cmd_OutPipe As Byte
    Dim cmd_InPipe As Byte
    Dim dat_InPipe As Byte


End Structure

Structure Device
    Dim USB_DevInfo As devInfo
    Dim no As Byte
End Structure
