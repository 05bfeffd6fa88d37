Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports ISPUPDT_v3.WinUsbDemo.DeviceManagement


Namespace WinUsbDemo

    Friend NotInheritable Class WinUsbDevice

        ''' <summary>
        ''' Members take 0 to 3 in declaration order. WinUsb_QueryPipe writes the raw number into
        ''' PipeType, so reordering the members changes how every pipe type is read.
        ''' </summary>
        Friend Enum USBD_PIPE_TYPE
            ' Taken from the DDK's USBDI.H file
            UsbdPipeTypeControl
            UsbdPipeTypeIsochronous
            UsbdPipeTypeBulk
            UsbdPipeTypeInterrupt
        End Enum

        ''<Summary>
        '' The types of policies that can be applied to pipes.
        ''</Summary>
        Friend Enum POLICY_TYPE As UInteger
            SHORT_PACKET_TERMINATE = 1
            AUTO_CLEAR_STALL = 2
            PIPE_TRANSFER_TIMEOUT = 3
            IGNORE_SHORT_PACKETS = 4
            ALLOW_PARTIAL_READS = 5
            AUTO_FLUSH = 6
            RAW_IO = 7
            ''' <summary>
            ''' AUTO_SUSPEND is a device power policy and goes through WinUsb_SetPowerPolicy. The
            ''' other values go through the pipe policy calls.
            ''' </summary>
            AUTO_SUSPEND = 129
        End Enum

        ''<Summary>
        '' The speed of a USB device attached to a port on a hub.
        ''</Summary>
        Friend Enum USB_DEVICE_SPEED
            ''' <summary>
            ''' Starting at 1 makes UsbFullSpeed 2 and UsbHighSpeed 3, which are the numbers
            ''' returned for a DEVICE_SPEED query.
            ''' </summary>
            UsbLowSpeed = 1
            UsbFullSpeed
            UsbHighSpeed
        End Enum

        ''<Summary>
        '' A configuration descriptor describes a configuration of the device.
        '' See Universal Serial Bus Specification, Chapter 9
        ''</Summary>
        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure USB_CONFIGURATION_DESCRIPTOR
            Friend bLength As Byte
            Friend bDescriptorType As Byte
            Friend wTotalLength As UInt16
            Friend bNumInterfaces As Byte
            Friend bConfigurationValue As Byte
            Friend iConfiguration As Byte
            Friend bmAttributes As Byte
            Friend MaxPower As Byte
        End Structure

        ''<Summary>
        '' An interface descriptor describes a specific interface on a configuration.
        '' See Universal Serial Bus Specification, chapter 9
        ''</Summary>
        Friend Structure USB_INTERFACE_DESCRIPTOR
            ''' <summary>
            ''' All nine fields are single bytes, so the marshalled layout has no padding and
            ''' matches the 9-byte descriptor that WinUsb_QueryInterfaceSettings fills in.
            ''' </summary>
            Friend bLength As Byte
            Friend bDescriptorType As Byte
            Friend bInterfaceNumber As Byte
            Friend bAlternateSetting As Byte
            Friend bNumEndpoints As Byte
            Friend bInterfaceClass As Byte
            Friend bInterfaceSubClass As Byte
            Friend bInterfaceProtocol As Byte
            Friend iInterface As Byte
        End Structure

        ''' <summary>
        ''' Field order and widths are the marshalled layout that WinUsb_QueryPipe fills in.
        ''' PipeType is a 4-byte enum, not a byte.
        ''' </summary>
        Friend Structure WINUSB_PIPE_INFORMATION
            Friend PipeType As USBD_PIPE_TYPE
            Friend PipeId As Byte
            Friend MaximumPacketSize As UInt16
            Friend Interval As Byte
        End Structure

        ''<summary>
        '' The WINUSB_SETUP_PACKET structure encapsulates the standard 8-byte EP0 setup packet
        '' used by the WinUsb_ControlTransfer function.
        ''</summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)> _
        Friend Structure WINUSB_SETUP_PACKET
            ''' <summary>
            ''' Pack:=1 pins the structure at exactly 8 bytes (1 + 1 + 2 + 2 + 2), the size of a
            ''' setup packet.
            ''' </summary>
            Friend RequestType As Byte
            Friend Request As Byte
            Friend Value As UInt16
            Friend Index As UInt16
            Friend Length As UInt16
        End Structure

        ''' <summary>
        ''' Information type passed to WinUsb_QueryDeviceInformation. The one-byte answer is a
        ''' USB_DEVICE_SPEED value.
        ''' </summary>
        Friend Const DEVICE_SPEED As UInt32 = 1

        ''' <summary>
        ''' Test a pipe ID with And. For example, &amp;H81 And &amp;H80 = &amp;H80 marks an IN pipe,
        ''' while &amp;H02 And &amp;H80 = 0 marks an OUT pipe.
        ''' </summary>
        Friend Const USB_ENDPOINT_DIRECTION_MASK As Byte = &H80S  '<-MSB=1 =>Input endpoint; MSB=0 ==> Output endpoint.


        ''' <summary>
        ''' Starts as the default structure, so its winUsbHandle is IntPtr.Zero until assigned.
        ''' Within this class, only the private SetPipePolicy overloads read it.
        ''' </summary>
        Friend myDevInfo As New devInfo



        ' Declare the WinUsb functions.  For each, CharSet and SetLastError are
        ' assigned in a DllImport attribute.

        ' ControlTransfer transfers data on the control pipe (endpoint 0) from the host to device or from the device to host.
        ' Parameters include
        ' InterfaceHandle - An open USB handle.
        ' SetupPacket - the request to be sent to the device.
        ' Buffer - The information sent or received.
        ' BufferLength - The number of bytes to transfer.
        ' LengthTransferred - the number of bytes actually transferred.
        ' Overlapped - Optionally points to an Overlapped structure or is Null.
        '
        ' If the transfer is successful, ControlTransfer returns TRUE and LengthTransferred contains the number of bytes sent or received.
        ' In case of an error, ControlTransfer returns FALSE and GetLastError returns the error code.

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_ControlTransfer(ByVal InterfaceHandle As System.IntPtr, _
                                              ByVal SetupPacket As WINUSB_SETUP_PACKET, _
                                              ByVal buffer() As Byte, _
                                              ByVal BufferLength As UInt32, _
                                              ByRef LengthTransferred As UInt32, _
                                              ByVal Overlapped As IntPtr) As Boolean
        End Function

        ' Frees resources associated with a WinUsb handle.

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_Free(ByVal InterfaceHandle As System.IntPtr) _
        As Boolean
        End Function

        ' Retrieves a WinUsb handle to the first interface of a device.
        ' DeviceHandle - handle created by calling CreateFile.
        ' InterfaceHandle - receives an handle to the first interface of the device.

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_Initialize( _
        ByVal DeviceHandle As SafeFileHandle, _
        ByRef InterfaceHandle As IntPtr) As Boolean
        End Function

        ' Returns information about a USB device.
        ' InterfaceHandle - pointer to the current Winusb handle.
        ' InformationType - contains a value from USB_DEVICE_INFORMATION_TYPE
        ' BufferLength - specifies the length of Buffer
        ' Buffer - buffer to which information is copied
        '   If InformationType contains DEVICE_SPEED, Buffer contains an enumerated constant that represents the device speed.

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_QueryDeviceInformation( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal InformationType As UInt32, _
        ByRef BufferLength As UInt32, _
        ByRef Buffer As Byte) As Boolean
        End Function


        ' <Summary>
        '  Retrieves a USB interface.
        '
        ' Parameters include
        '
        ' InterfaceHandle - An open USB handle.
        ' AlternateInterfaceNumber - the index of the alternate setting for the interface to be claimed.
        ' UsbAltInterfaceDescriptor - An interface descriptor that describes the interface.
        '
        ' If the function succeeds, the function returns TRUE and UsbAltInterfaceDescriptor contains information about the interface or alternate setting.
        ' If the function fails, the function returns FALSE and GetLastError returns the error code. </Summary>

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_QueryInterfaceSettings( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal AlternateInterfaceNumber As Byte, _
        ByRef UsbAltInterfaceDescriptor As USB_INTERFACE_DESCRIPTOR) _
        As Boolean
        End Function


        '<Summary>
        ' Retrieves information about the specified pipe.
        '
        ' Parameters include
        '
        '  InterfaceHandle - An open USB handle.
        '  AlternateInterfaceNumber - the index of the alternate setting for the interface to be queried.
        '  USB_PIPE_INFORMATION structure that contains information about the pipe.
        '
        'If the function succeeds, the function returns TRUE and PipeInformation contains information about the pipe.
        'If the function fails, the function returns FALSE and GetLastError returns the error code.</Summary>

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_QueryPipe( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal AlternateInterfaceNumber As Byte, _
        ByVal PipeIndex As Byte, _
        ByRef PipeInformation As WINUSB_PIPE_INFORMATION) _
        As Boolean
        End Function


        '<Summary>
        ' Reads data from the specified pipe.
        '
        'InterfaceHandle - Handle to a WinUsb interface.
        'PipeID - The pipe ID number
        'Buffer - The location of a buffer to receive the data.
        'BufferLength - The maximum number of bytes to read
        'LengthTransferred - The actual number of bytes read.
        'Overlapped - An optional overlapped structure.
        '
        '
        'If the function succeeds, the function returns TRUE and LengthTransferred indicates the number of bytes read.
        '
        '    WinUsb_Read supports IO completion ports.
        '
        'If the function fails, the function returns FALSE and GetLastError returns the error code.
        '</Summary>


        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_ReadPipe( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal PipeID As Byte, _
        ByVal Buffer() As Byte, _
        ByVal BufferLength As UInt32, _
        ByRef LengthTransferred As UInt32, _
        ByVal Overlapped As IntPtr) _
        As Boolean
        End Function

        ' <Summary>
        '  Changes the policy for a pipe.
        ' Parameters include:
        '
        ' InterfaceHandle - An open USB handle..
        ' PipeID - Identifies the pipe.
        ' PolicyType - Policy type to be changed.
        ' ValueLength - Length of the value to which the policy is being changed.
        ' Value - pointer to byte to which the policy is being changed.
        '
        'If the function succeeds, the function returns TRUE and ValueLength contains the length of the returned policy value.
        '    WinUsb_SetPipePolicy supports IO completion ports.
        '    If the function fails, the function returns FALSE and GetLastError returns the error code.
        '
        '</Summary>
        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_SetPipePolicy( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal PipeID As Byte, _
        ByVal PolicyType As UInt32, _
        ByVal ValueLength As UInt32, _
        ByRef Value As Byte) _
        As Boolean
        End Function

        ''' <summary>
        ''' Second import of the same entry point with a 4-byte Value, for policies such as
        ''' PIPE_TRANSFER_TIMEOUT whose value is a UInt32. ValueLength must then be 4.
        ''' </summary>
        <DllImportAttribute("winusb.dll", EntryPoint:="WinUsb_SetPipePolicy", SetLastError:=True)> _
        Friend Shared Function WinUsb_SetPipePolicy1(ByVal InterfaceHandle As System.IntPtr, _
        ByVal PipeID As Byte, _
        ByVal PolicyType As UInt32, _
        ByVal ValueLength As UInt32, _
        ByRef Value As UInt32) _
        As Boolean
        End Function

        ' <Summary>
        ' Writes data to the specified pipe.
        ' InterfacehHandle - handle to a USB interface.
        ' PipeID - the pipe ID number
        ' Buffer - a location containing the information to be written.
        ' BufferLength - the number of bytes to be written
        ' LengthTransferred - the number of bytes actually transferred.
        ' Overlapped - optionally contains a overlapped structure or is  Null.
        ' If the function succeeds, the function returns TRUE and LengthTransferred contains the number of bytes actually written.
        ' WinUsb_Write supports IO completion ports.
        ' If the function fails, the function returns FALSE and GetLastError returns the error code.
        ' </Summary>
        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_WritePipe( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal PipeID As Byte, _
        ByVal Buffer() As Byte, _
        ByVal BufferLength As UInt32, _
        ByRef LengthTransferred As UInt32, _
        ByVal Overlapped As IntPtr) _
        As Boolean
        End Function


        ''<Summary>
        '' Changes the policy for a device.
        ''
        '' Parameters include:
        ''
        '' InterfaceHandle - An open USB handle..
        '' PolicyType - Policy type to be changed.
        '' ValueLength - Length of the value to which the policy is being changed.
        '' Value - pointer to byte to which the policy is being changed.
        ''
        ''If the function succeeds, the function returns TRUE and ValueLength contains the length of the returned policy value.
        ''   If the function fails, the function returns FALSE and GetLastError returns the error code.
        ''
        ''</Summary>

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_SetPowerPolicy( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal PolicyType As UInt32, _
        ByVal ValueLength As UInt32, _
        ByRef Value As Byte) _
        As Boolean
        End Function

        ''<Summary>
        '' Flushes the contents of a pipe's transfer buffer.
        ''
        '' Parameters include:
        ''
        '' InterfaceHandle - An open USB handle.
        '' PipeID - Identifies the pipe.
        ''
        '' If the function succeeds, the function returns TRUE.
        ''If the function fails, the function returns FALSE and GetLastError returns the error code.
        ''</Summary>

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_FlushPipe( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal PipeID As Byte) _
        As Boolean
        End Function

        ''<Summary>
        '' Resets a pipe.
        ''
        '' Parameters include:
        ''
        '' InterfaceHandle - An open USB handle.
        '' PipeID - Identifies the pipe.
        ''
        '' If the function succeeds, the function returns TRUE.
        ''    If the function fails, the function returns FALSE and GetLastError returns the error code.
        ''<Summary>

        <DllImportAttribute("winusb.dll", SetLastError:=True)> _
        Friend Shared Function WinUsb_ResetPipe( _
        ByVal InterfaceHandle As System.IntPtr, _
        ByVal PipeID As Byte) _
        As Boolean
        End Function


        ''' <summary>
        ''' Returns the native result unchanged. On False, the error code is available from
        ''' Marshal.GetLastWin32Error because the import sets SetLastError.
        ''' </summary>
        Friend Function WinUsb_ResetPipe_64(ByVal InterfaceHandle As IntPtr, ByRef PipeID As Byte) As Boolean
            Try

                Dim success As Boolean = WinUsb_ResetPipe(InterfaceHandle, PipeID)
                Return success
            Catch ex As Exception
                Throw

            End Try
        End Function


        Friend Function WinUsb_FlushPipe_64(ByVal InterfaceHandle As IntPtr, ByRef PipeID As Byte) As Boolean
            Try

                Dim success As Boolean = WinUsb_FlushPipe(InterfaceHandle, PipeID)
                Return success
            Catch ex As Exception
                Throw

            End Try
        End Function


        ''<Summary>
        '' Terminates access to any remaining open interface handles and frees resources associated with the first interface handle.
        ''
        '' Parameters include:
        ''
        '' InterfaceHandle - A pointer to the current WinUsb interface handle.
        ''
        ''If the function succeeds, the function returns TRUE. If the function fails, the function returns FALSE and GetLastError returns the error code.
        ''</Summary>

        '
        ' Frees resources associated with a WinUsb handle.
        '

        Friend Function WinUsb_Free_64(ByRef winusb_handle As IntPtr) As Integer

            Dim errorNum As Integer = 10

            Try

                ' The Boolean from WinUsb_Free is not checked, so this method returns 0 whenever
                ' the call does not throw.
                WinUsb_Free(winusb_handle)

                ' winusb_handle is ByRef, so the caller's field is cleared and a later free or
                ' transfer cannot reuse the released handle.
                winusb_handle = IntPtr.Zero

                errorNum = 0

                Return errorNum

            Catch ex As Exception

                ' The handle is also cleared before rethrowing, so the caller never keeps a handle
                ' that may already have been released.
                winusb_handle = IntPtr.Zero


                errorNum = 1

                Throw

            End Try

        End Function

        ''' <summary>
        ''' Frees the WinUSB handle before closing the file handle it was created from. Returns 0
        ''' after closing, 3 when there is no device handle, 2 when it is invalid, 4 when it is
        ''' already closed, and 10 on a runtime error.
        ''' </summary>
        Friend Function CloseDeviceHandle_64(ByRef dev_info As devInfo) As Integer
            On Error GoTo ErrHndlr

            ' Free the winusb_handle
            Dim free_success As Integer = WinUsb_Free_64(dev_info.winUsbHandle)

            ' Close the device handle.

            ' If there is no handle, report it.
            If dev_info.deviceHandle Is Nothing Then

                Return 3

            End If

            ' If the handle is invalid, report an error.

            If dev_info.deviceHandle.IsInvalid = True Then

                Return 2

            End If

            ' If the device handle isn't open, there's nothing to close.
            ' Report that the handle was closed.
            If dev_info.deviceHandle.IsClosed = True Then
                Return 4
            End If

            ' Close the handle.

            dev_info.deviceHandle.Close()

            ' A throw from WinUsb_Free_64 jumps straight to ErrHndlr before the device handle
            ' checks run. On the normal path, free_success is 0.
            If free_success = 0 Then
                Return 0
            ElseIf free_success = 1 Then
                Return 1
            End If


' Runtime errors land here. Execution also falls through here when no earlier Return runs.
ErrHndlr:

            Return 10


        End Function
        ''<Summary>
        '' Opens a handle to the device with the given device path name.
        ''</Summary>
        Friend Function GetDeviceHandle_64(ByVal pathname As String, ByRef handle As SafeFileHandle) As Integer

            ' A function for opening a device.

            On Error GoTo ErrHandler

            ' Read and write access, shared read and write, open existing, overlapped with normal attributes.
            handle = FileIO.CreateFile(pathname, FileIO.GENERIC_ACCESS.GENERIC_READ Or FileIO.GENERIC_ACCESS.GENERIC_WRITE, _
                                                            FileIO.FILE_SHARE.FILE_SHARE_READ Or FileIO.FILE_SHARE.FILE_SHARE_WRITE, _
                                                            IntPtr.Zero, FileIO.CREATION_DISPOSITION.OPEN_EXISTING, FileIO.FILE_ATTRIBUTE_NORMAL Or FileIO.FILE_FLAG_OVERLAPPED, 0)

            ' WinUSB works only with handles opened for overlapped I/O, which is why the flags
            ' include FILE_FLAG_OVERLAPPED. An invalid handle shows a message and then falls through into
            ' ErrHandler, so the caller receives 1 and must not use the handle.
            If handle.IsInvalid Then

                MsgBox("GetDeviceHandle_64 ErrNo:" & Err.Number & ", " & Err.Description)
            Else
                Return 0 'success

            End If

' Reached both by falling through from an invalid handle and from any runtime error, so 1 covers
' both cases.
ErrHandler:

            Return 1 'failed

        End Function


        ''<Summary>
        '' Initialize the first interface on the device.
        ''</Summary>
        Friend Function InitializeDevice_64(ByRef dev_info As devInfo) As Integer

            On Error GoTo ErrEnd_64

            ' First, initialize the WinUsb interface for the device.
            Dim success As Boolean = WinUsb_Initialize(dev_info.deviceHandle, dev_info.winUsbHandle)

            If Not success Then

                Return 1 'failed

            End If


            ' Passed below as the transfer timeout. Being UInt32, it selects the 4-byte
            ' SetPipePolicy_64 overload, and a timeout of 0 means a transfer waits with no limit.
            Dim pipeTimeout As UInt32 = 0


            ' get pipe info
            ' see http://msdn.microsoft.com/en-us/library/ff540106(v=VS.85).aspx
            Dim idx As Integer

            ' Elements 0 and 1 receive the first two endpoints of alternate setting 0.
            Dim pipeinfo(2) As WINUSB_PIPE_INFORMATION

            ' The device must list its OUT endpoint first and its IN endpoint second, because
            ' index 0 becomes cmd_OutPipe and index 1 becomes cmd_InPipe below.
            For idx = 0 To 1

                WinUsb_QueryPipe(dev_info.winUsbHandle, 0, idx, pipeinfo(idx))

            Next idx

            ' A value of 0 turns automatic suspend off, so the device does not suspend between
            ' transfers. A failure here does not stop initialization.
            success = SetPowerPolicy_64(dev_info, POLICY_TYPE.AUTO_SUSPEND, 0)
            If Not success Then
                success = False
            End If

            dev_info.cmd_OutPipe = pipeinfo(0).PipeId
            dev_info.cmd_InPipe = pipeinfo(1).PipeId
            success = SetPipePolicy_64(dev_info, dev_info.cmd_InPipe, POLICY_TYPE.IGNORE_SHORT_PACKETS, Convert.ToByte(False))

            success = SetPipePolicy_64(dev_info, dev_info.cmd_InPipe, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, pipeTimeout)

            ' Convert.ToByte(False) is 0 and selects the Byte overload, which sends a 1-byte
            ' policy value.
            success = SetPipePolicy_64(dev_info, dev_info.cmd_OutPipe, POLICY_TYPE.IGNORE_SHORT_PACKETS, Convert.ToByte(False))


            success = SetPipePolicy_64(dev_info, dev_info.cmd_OutPipe, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, pipeTimeout)

            ' Policy results are overwritten without being checked, so 0 means only that
            ' WinUsb_Initialize succeeded and nothing threw.
            Return 0

' Reached only through On Error. Returns 10 after showing the error.
ErrEnd_64:
            InitializeDevice_64 = 10
            MsgBox("OpenAnyHandles_64 ErrNo:" & Err.Number & ", " & Err.Description)

        End Function

        ''' <summary>
        ''' Returns 0 when the write call succeeds and 1 otherwise. bytesToWrite must not exceed
        ''' buffer.Length, since the native call reads that many bytes from the array. A shorter
        ''' write that still reports success returns 0, because bytesWritten is not compared.
        ''' </summary>
        Friend Function SendViaBulkTransfer(ByRef dev_info As devInfo, ByVal pipeID As Byte, ByVal buffer() As Byte, ByVal bytesToWrite As UInt32) As Integer

            On Error GoTo errend_SendViaBulkTransfer

            Dim bytesWritten As UInt32 = 0
            Dim success As Boolean

            ' Write data to the USB device.
            success = WinUsb_WritePipe(dev_info.winUsbHandle, pipeID, buffer, bytesToWrite, bytesWritten, IntPtr.Zero)

            ' A failed write closes both handles through CloseDeviceHandle_64 (dev_info is ByRef),
            ' so the device must be reopened before the next transfer. Control then falls through
            ' to return 1.
            If Not success Then

                CloseDeviceHandle_64(dev_info)

            Else

                Return 0

            End If

errend_SendViaBulkTransfer:
            Return 1


        End Function
        ''<SUMMARY>
        '' 
        '' Read a certain amount of data from the device, if an error occur then return error
        '' 
        ''<SUMMARY>
        ' To read bulk data from a USB device, call WinUsb_ReadPipe.

        Friend Function ReadViaBulkTransfer(ByRef dev_info As devInfo, ByVal pipeID As Byte, ByVal bytesToRead As UInt32, ByRef buffer() As Byte, ByRef bytesRead As UInt32) As Integer

            ' Returns 0 on success, 1 when the read timed out, 3 when the call failed yet
            ' bytesRead equals bytesToRead, and 2 for any other failure. buffer must hold at least
            ' bytesToRead bytes.
            On Error GoTo errend_ReadViaBulkTransfer2


            ' Read data from the USB device.
            If WinUsb_ReadPipe(dev_info.winUsbHandle, pipeID, buffer, bytesToRead, bytesRead, IntPtr.Zero) = False Then

                ' Checked before the error code, so a failed call that still delivered the full
                ' count returns 3 and keeps the handles open.
                If bytesToRead = bytesRead Then GoTo errend_ReadViaBulkTransfer3

                ' LastDllError holds the Win32 code because the import sets SetLastError. On this
                ' timeout code, the handles stay open and the read can be repeated.
                If Err.LastDllError = ERROR_SEM_TIMEOUT Then
                    'A period of time has expired, but there is no error. This value is returned or expected from a system call.
                    ReadViaBulkTransfer = 1  'success
                    Exit Function
                End If


                ' Any other failure closes both handles, so the caller must reopen the device.
                CloseDeviceHandle_64(dev_info)
                GoTo errend_ReadViaBulkTransfer2


            Else

                Return 0 'success

            End If

errend_ReadViaBulkTransfer3:

            Return 3


errend_ReadViaBulkTransfer2:

            Return 2


        End Function

        ''' <summary>
        ''' value is in milliseconds and is sent as a 4-byte policy value, so 5000 gives a 5-second
        ''' limit and 0 removes the limit. dev_info is a copy, which is enough because only its
        ''' handle is read.
        ''' </summary>
        Friend Function SetPipeTimeout_64(ByVal dev_info As devInfo, ByVal pipeId As Byte, ByVal value As UInt32) As Boolean
            Try
                Dim success As Boolean = WinUsb_SetPipePolicy1(dev_info.winUsbHandle, pipeId, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, 4, value)
                Return success
            Catch ex As Exception
                Throw

            End Try

        End Function


        ''' <summary>
        ''' The overloads differ only by the type of value: Byte sends ValueLength 1 and UInt32
        ''' sends 4. The argument type picks the overload.
        ''' </summary>
        Friend Function SetPipePolicy_64(ByVal dev_info As devInfo, ByVal pipeId As Byte, ByVal policyType As UInt32, ByVal value As Byte) As Boolean
            Try
                Dim success As Boolean = WinUsb_SetPipePolicy(dev_info.winUsbHandle, pipeId, policyType, 1, value)
                Return success
            Catch ex As Exception
                Throw

            End Try
        End Function

        Private Function SetPipePolicy_64(ByVal dev_info As devInfo, ByVal pipeId As Byte, ByVal policyType As UInt32, ByVal value As UInt32) As Boolean
            Try
                Dim success As Boolean = WinUsb_SetPipePolicy1(dev_info.winUsbHandle, pipeId, policyType, 4, value)
                Return success
            Catch ex As Exception
                Throw

            End Try
        End Function


        ''' <summary>
        ''' The power policy value is one byte, so ValueLength is 1.
        ''' </summary>
        Private Function SetPowerPolicy_64(ByVal dev_info As devInfo, ByVal policyType As UInt32, ByVal value As Byte) As Boolean
            Try
                Dim success As Boolean
                success = WinUsb_SetPowerPolicy(dev_info.winUsbHandle, policyType, 1, value)
                Return success
            Catch ex As Exception
                Throw

            End Try


        End Function

        ''' <summary>
        ''' Acts on the handle stored in myDevInfo rather than on a devInfo argument.
        ''' </summary>
        Private Function SetPipePolicy(ByVal pipeId As Byte, ByVal policyType As UInt32, ByVal value As Byte) As Boolean
            Try
                Dim success As Boolean
                success = WinUsb_SetPipePolicy(myDevInfo.winUsbHandle, pipeId, policyType, 1, value)
                Return success
            Catch ex As Exception
                Throw

            End Try
        End Function

        Private Function SetPipePolicy(ByVal pipeId As Byte, ByVal policyType As UInt32, ByVal value As UInt32) As Boolean
            Try
                Dim success As Boolean
                success = WinUsb_SetPipePolicy1(myDevInfo.winUsbHandle, pipeId, policyType, 4, value)
                Return success
            Catch ex As Exception
                Throw

            End Try
        End Function
    End Class
End Namespace
