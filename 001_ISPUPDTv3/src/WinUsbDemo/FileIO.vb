Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Namespace WinUsbDemo

    ''' <summary>
    ''' Opens a device path for WinUsb_Initialize; 001 and 002 both compile this file.
    ''' </summary>
    Friend NotInheritable Class FileIO

        Friend Enum GENERIC_ACCESS As UInteger
            GENERIC_READ = &H80000000UI
            GENERIC_WRITE = &H40000000UI
        End Enum

        Friend Enum FILE_SHARE As UInteger
            FILE_SHARE_READ = 1
            FILE_SHARE_WRITE = 2
        End Enum

        Friend Enum CREATION_DISPOSITION As UInteger
            OPEN_EXISTING = 3
        End Enum

        Friend Const FILE_ATTRIBUTE_NORMAL As UInteger = &H80
        Friend Const FILE_FLAG_OVERLAPPED As UInteger = &H40000000

        <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Friend Shared Function CreateFile( _
            ByVal lpFileName As String, _
            ByVal dwDesiredAccess As UInteger, _
            ByVal dwShareMode As UInteger, _
            ByVal lpSecurityAttributes As IntPtr, _
            ByVal dwCreationDisposition As UInteger, _
            ByVal dwFlagsAndAttributes As UInteger, _
            ByVal hTemplateFile As Int32) As SafeFileHandle
        End Function

    End Class

End Namespace
