Imports System.Runtime.InteropServices
Imports System.IO.FileStream
Imports System.IO
Imports Microsoft.Win32.SafeHandles

Namespace WinUsbDemo
    Friend NotInheritable Class WinUsbDevice


#Region "Private Enumerations"
        ''' <summary>
        ''' Values are the WinUSB policy codes. AUTO_SUSPEND (129, &amp;H81) is a power policy for
        ''' WinUsb_SetPowerPolicy, not a pipe policy.
        ''' </summary>
        Friend Enum POLICY_TYPE As UInt32
            SHORT_PACKET_TERMINATE = 1
            AUTO_CLEAR_STALL = 2
            PIPE_TRANSFER_TIMEOUT = 3
            IGNORE_SHORT_PACKETS = 4
            ALLOW_PARTIAL_READS = 5
            AUTO_FLUSH = 6
            RAW_IO = 7
            AUTO_SUSPEND = 129
        End Enum
        ''' <summary>
        ''' Values returned in one byte by WinUsb_QueryDeviceInformation for the DEVICE_SPEED query.
        ''' </summary>
        Friend Enum USB_DEVICE_SPEED
            UsbLowSpeed = 1
            UsbFullSpeed = 2
            UsbHighSpeed = 3
        End Enum
        ''' <summary>
        ''' Members take 0 to 3 in declaration order, matching the native enum; reordering or
        ''' inserting members would misread PipeType.
        ''' </summary>
        Friend Enum USBD_PIPE_TYPE
            UsbdPipeTypeControl
            UsbdPipeTypeIsochronous
            UsbdPipeTypeBulk
            UsbdPipeTypeInterrupt
        End Enum
#End Region

#Region "Private Structures"
        ''' <summary>
        ''' Pack 1 keeps this at the native 8 bytes with no padding. It is passed by value, so any
        ''' layout change breaks every control transfer.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)> Friend Structure WINUSB_SETUP_PACKET
            Friend RequestType As Byte
            Friend Request As Byte
            Friend Value As UInt16
            Friend Index As UInt16
            Friend Length As UInt16
        End Structure
        ''' <summary>
        ''' Field order and sizes mirror the native descriptor and must not change; a VB Structure
        ''' is laid out sequentially by default.
        ''' </summary>
        Friend Structure USB_CONFIGURATION_DESCRIPTOR
            Friend bLength As Byte
            Friend bDescriptorType As Byte
            Friend wTotalLength As UInt16
            Friend bNumInterfaces As Byte
            Friend bConfigurationValue As Byte ' The Configuration number.
            Friend iConfiguration As Byte ' The index of the string descriptor describing the configuration.
            Friend bmAttributes As Byte ' Configuration characteristics.
            Friend MaxPower As Byte ' The maximum power consumption in 2 mA increments.
        End Structure
        Friend Structure USB_INTERFACE_DESCRIPTOR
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
        ''' Field order and types must match the native struct; PipeType, as an Integer-based enum,
        ''' occupies 4 bytes like the native enum.
        ''' </summary>
        Friend Structure WINUSB_PIPE_INFORMATION
            Friend PipeType As USBD_PIPE_TYPE
            Friend PipeId As Byte ' The pipe ID (PIPE_ID).
            Friend MaximumPacketSize As UInt16
            Friend Interval As Byte
        End Structure
#End Region

        ''' <summary>
        ''' Created with each instance; only SetPipePolicy reads it, while the other members work on
        ''' the devInfo passed to them.
        ''' </summary>
        Friend myDevInfo As New devInfo

#Region "Private Constants"
        ' Device speed
        Friend Const DEVICE_SPEED As UInt32 = 1
        ' An endpoint descriptor defines a transfer direction. The most significant bit (bit 7) of the bEndpointAddress
        ' represents the endpoint direction. Because this is the only difference between the device-to-host and
        ' host-to-device endpoints, you can determine the direction as follows:
        '    - Directions is IN if (bEndpointAddress & USB_ENDPOINT_DIRECTION_MASK) is nonzero, or
        '    - Directions is OUT if (bEndpointAddress & USB_ENDPOINT_DIRECTION_MASK) is 0.
        Friend Const USB_ENDPOINT_DIRECTION_MASK As Byte = &H80
#End Region

#Region "P/Invokes"
        ''' <summary>
        ''' SetLastError lets Err.LastDllError, as used in ReadViaBulkTransfer, read the Win32 error
        ''' these calls leave.
        ''' </summary>
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_ControlTransfer(ByVal InterfaceHandle As IntPtr, ByVal SetupPacket As WINUSB_SETUP_PACKET, ByVal buffer As Byte(), ByVal BufferLength As UInt32, ByRef LengthTransferred As UInt32, ByVal Overlapped As IntPtr) As Boolean
        End Function
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_Free(ByVal InterfaceHandle As IntPtr) As Boolean
        End Function
        ''' <summary>
        ''' InterfaceHandle receives a new handle that must be released with WinUsb_Free before the
        ''' device handle is closed.
        ''' </summary>
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_Initialize(ByVal DeviceHandle As SafeFileHandle, ByRef InterfaceHandle As IntPtr) As Boolean
        End Function
        ''' <summary>
        ''' Buffer is a single Byte by reference, so BufferLength must be 1 on input; that is enough
        ''' for DEVICE_SPEED.
        ''' </summary>
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_QueryDeviceInformation(ByVal InterfaceHandle As IntPtr, ByVal InformationType As UInt32, ByRef BufferLength As UInt32, ByRef Buffer As Byte) As Boolean
        End Function
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_QueryInterfaceSettings(ByVal InterfaceHandle As IntPtr, ByVal AlternateInterfaceNumber As Byte, ByRef UsbAltInterfaceDescriptor As USB_INTERFACE_DESCRIPTOR) As Boolean
        End Function
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_QueryPipe(ByVal InterfaceHandle As IntPtr, ByVal AlternateInterfaceNumber As Byte, ByVal PipeIndex As Byte, ByRef PipeInformation As WINUSB_PIPE_INFORMATION) As Boolean
        End Function
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_ReadPipe(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte, ByVal Buffer As Byte(), ByVal BufferLength As UInt32, ByRef LengthTransferred As UInt32, ByVal Overlapped As IntPtr) As Boolean
        End Function
        ''' <summary>
        ''' Two declarations share this entry point and differ only in value type; ValueLength must
        ''' match it, 1 for the Byte form and 4 for the UInt32 form.
        ''' </summary>
        <DllImport("winusb.dll", EntryPoint:="WinUsb_SetPipePolicy", SetLastError:=True)>
        Friend Shared Function WinUsb_SetPipePolicy(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte, ByVal PolicyType As UInt32, ByVal ValueLength As UInt32, ByRef Value As Byte) As Boolean
        End Function
        <DllImport("winusb.dll", EntryPoint:="WinUsb_SetPipePolicy", SetLastError:=True)>
        Friend Shared Function WinUsb_SetPipePolicy1(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte, ByVal PolicyType As UInt32, ByVal ValueLength As UInt32, ByRef Value As UInt32) As Boolean
        End Function

        ''' <summary>
        ''' ValueLength is in/out: buffer size on entry, bytes written on return.
        ''' </summary>
        <DllImport("winusb.dll", EntryPoint:="WinUsb_GetPipePolicy", SetLastError:=True)> _
        Friend Shared Function WinUsb_GetPipePolicy(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte, ByVal PolicyType As UInt32, ByRef ValueLength As UInt32, ByRef Value As UInt32) As Boolean
        End Function

        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_WritePipe(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte, ByVal Buffer As Byte(), ByVal BufferLength As UInt32, ByRef LengthTransferred As UInt32, ByVal Overlapped As IntPtr) As Boolean
        End Function
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_SetPowerPolicy(ByVal InterfaceHandle As IntPtr, ByVal PolicyType As UInt32, ByVal ValueLength As UInt32, ByRef Value As Byte) As Boolean
        End Function
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_FlushPipe(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte) As Boolean
        End Function
        <DllImport("winusb.dll", SetLastError:=True)>
        Friend Shared Function WinUsb_ResetPipe(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte) As Boolean
        End Function

        ''' <summary>
        ''' False means the native reset failed; exceptions from the P/Invoke itself propagate
        ''' unchanged.
        ''' </summary>
        Friend Function WinUsb_ResetPipe_64(ByVal InterfaceHandle As IntPtr, ByRef PipeID As Byte) As Boolean
            ' -----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' SOURCE FILE:  usb.vb
            ' COMPONENT:    CUSB
            ' PROCEDURE:    WinUsb_ResetPipe_64
            '
            ' FUNCTION:     Resets/clears the specified pipe.
            '
            ' INPUT:        ByVal InterfaceHandle As IntPtr
            '               ByRef PipeID as Byte, the pipe to reset
            '
            ' RETURNS:      Boolean, True on success
            '
            ' NOTES:        2017.05.06    Initial code.
            ' -----------------------------------------------------------------------------
            Dim bConfig As Boolean = False

            ' Throw without an argument rethrows with the original stack trace, so this Try block
            ' does not change what the caller sees.
            Try
                bConfig = WinUsb_ResetPipe(InterfaceHandle, PipeID)
            Catch ex As Exception
                Throw
            End Try

            Return bConfig
        End Function
        Friend Function WinUsb_FlushPipe_64(ByVal InterfaceHandle As IntPtr, ByRef PipeID As Byte) As Boolean
            ' -----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' SOURCE FILE:  usb.vb
            ' COMPONENT:    CUSB
            ' PROCEDURE:    WinUsb_FlushPipe_64
            '
            ' FUNCTION:     Flushes the buffer content of the specified pipe.
            '
            ' INPUT:        ByVal InterfaceHandle As IntPtr
            '               ByRef PipeID as Byte, the pipe to flush
            '
            ' RETURNS:      Boolean, True on success
            '
            ' NOTES:        2017.05.03    Initial code.
            ' -----------------------------------------------------------------------------

            Dim bConfig As Boolean = False

            Try
                bConfig = WinUsb_FlushPipe(InterfaceHandle, PipeID)
            Catch ex As Exception
                Throw
            End Try

            Return bConfig
        End Function

        ''' <summary>
        ''' The native result of WinUsb_Free is not examined, so 0 means only that the call did not
        ''' throw. The handle is zeroed on both paths, so a second call passes IntPtr.Zero rather
        ''' than a released handle.
        ''' </summary>
        Friend Function WinUsb_Free_64(ByRef winusb_handle As IntPtr) As Integer
            ' -----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' SOURCE FILE:  usb.vb
            ' COMPONENT:    CUSB
            ' PROCEDURE:    WinUsb_Free_64
            '
            ' FUNCTION:     Frees the specified WinUSB device interface handle.
            '
            ' INPUT:        ByRef winusb_handle as IntPtr, the object to free.
            '
            ' RETURNS:      Integer, error condition
            '                  0 success
            '                  1 cannot free the handle
            '                 10 unknown error
            '
            ' NOTES:        2016.06.07    Initial code.
            ' -----------------------------------------------------------------------------
            Dim lresult As Integer = 10
            Try
                ' Free the interface handle
                WinUsb_Free(winusb_handle)
                winusb_handle = IntPtr.Zero
                ' Progress
                lresult = 0
            Catch ex As Exception
                winusb_handle = IntPtr.Zero
                lresult = 1
                ' Throw rethrows, so the caller receives the exception rather than the value 1.
                Throw
            End Try

            Return lresult
        End Function
        ''' <summary>
        ''' Frees the WinUSB interface handle before touching the device handle, since WinUSB
        ''' expects the interface handle to be released while the file handle it came from is still
        ''' open. Codes 2, 3 and 4 are returned after the interface handle is already freed, and the
        ''' device handle is left as it is.
        ''' </summary>
        Friend Function CloseDeviceHandle_64(ByRef dev_info As devInfo) As Integer
            ' -----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' SOURCE FILE:  usb.vb
            ' COMPONENT:    CUSB
            ' PROCEDURE:    CloseDeviceHandle_64
            '
            ' FUNCTION:     Closes the device handle.
            '
            ' INPUT:        ByRef dev_info as devInfo, holds the device handle.
            '
            ' RETURNS:      Integer, error condition
            '                  0 success
            '                  1 system supplied failure
            '                  2 device handle not valid
            '                  3 device handle is nothing
            '                  4 closing twice
            '                 10 unknown error
            '
            ' NOTES:        2016.06.05    Initial code.
            ' -----------------------------------------------------------------------------

            On Error GoTo L0: ' anything else

            ' Free the handle
            Dim l_free_result As Integer = WinUsb_Free_64(dev_info.winUsbHandle)

            ' Is the device handle nothing?
            If dev_info.deviceHandle Is Nothing Then
                Return 3
            Else
                ' Is the device handle valid?
                If dev_info.deviceHandle.IsInvalid Then
                    Return 2
                Else
                    ' Was the device handle was previously closed
                    If dev_info.deviceHandle.IsClosed Then
                        Return 4
                    End If
                End If
            End If

            ' Close the handle
            dev_info.deviceHandle.Close()

            ' Give them colors
            Select Case l_free_result
                ' Any other value falls through to L0 and returns 10.
                Case 0
                    Return 0 ' ::::: success
                Case 1
                    Return 1 ' ::::: cannot free handle
            End Select

' Also the On Error target. An exception rethrown by WinUsb_Free_64 lands here as 10, before the
' device handle is checked or closed.
L0:
            Return 10 ' ::::: unknown error

        End Function
        ''' <summary>
        ''' FILE_FLAG_OVERLAPPED is required, because WinUsb_Initialize rejects a device handle
        ''' opened without it. Sharing read and write lets other opens of the same path succeed
        ''' while this one is held.
        ''' </summary>
        Friend Function GetDeviceHandle_64(ByVal pathname As String, ByRef handle As SafeFileHandle) As Integer
            ' -----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' MODULE:       usb.vb
            ' PROCEDURE:    GetDeviceHandle_64
            '
            ' FUNCTION:     Opens a WinUSB device handle
            '
            ' INPUT:        ByVal pathname As String
            '               ByRef handle As Microsoft.Win32.SafeHandles.SafeFileHandle
            '
            ' RETURNS:      Integer, condition error code
            '                   0 success
            '                   1 a system call failed
            '
            ' NOTES:        2016.06.18  Initial code.
            ' -----------------------------------------------------------------------------

            On Error GoTo L0:

            ' Get device handle for this device
            handle = FileIO.CreateFile(pathname,
                                      FileIO.GENERIC_ACCESS.GENERIC_READ _
                                          Or FileIO.GENERIC_ACCESS.GENERIC_WRITE,
                                      FileIO.FILE_SHARE.FILE_SHARE_READ _
                                          Or FileIO.FILE_SHARE.FILE_SHARE_WRITE,
                                      IntPtr.Zero,
                                      FileIO.CREATION_DISPOSITION.OPEN_EXISTING,
                                      FileIO.FILE_ATTRIBUTE_NORMAL Or FileIO.FILE_FLAG_OVERLAPPED,
                                      0)


            ' Did the handle get created?
            If handle.IsInvalid Then
                ' Open the device handle system error code's returned here as negative numbers 
                MsgBox(String.Concat("GetDeviceHandle_64 ErrNo:", CStr(Err.Number), ", ", Err.Description))
                Return 1
            Else
                ' ::::: done
                ' ::::: success
                Return 0
            End If

' Any runtime error returns 1; handle may then be left as it was passed in.
L0:     ' ::::: anything else
            Return 1

        End Function
        ''' <summary>
        ''' Order: initialize WinUSB, query the first two pipes of alternate setting 0, turn off
        ''' auto-suspend, then set policies and timeouts per pipe. Pipe index 0 is used as the
        ''' outgoing command pipe and index 1 as the incoming one, so the device must list its
        ''' endpoints in that order. Only a failed WinUsb_Initialize returns 1; the later calls do
        ''' not affect the return value.
        ''' </summary>
        Friend Function InitializeDevice_64(ByRef dev_info As devInfo) As Integer
            ' -----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' MODULE:       usb.vb
            ' PROCEDURE:    InitializeDevice_64
            '
            ' FUNCTION:     Initialize the winusb device
            '
            ' INPUT:        ByRef dev_info as devInfo, the object to initialize
            '
            ' RETURNS:      Integer, condition error code
            '                   0 success
            '                   1 cannot initialize
            '                  10 unknown error
            '
            ' NOTES:        2016.06.18  Initial code.
            '               2017.04.28  Added calls to set read/wr pipe timeouts.
            ' -----------------------------------------------------------------------------

            Dim lPipes(2) As WINUSB_PIPE_INFORMATION ' endpoints
            Dim setValue As UInt32
            ' Milliseconds, as PIPE_TRANSFER_TIMEOUT expects; 3000 gives each transfer 3 s.
            Dim lTimeout As UInt32 = 3000

            ' catch all else
            On Error GoTo L0

            ' Initialize winusb
            If Not WinUsb_Initialize(dev_info.deviceHandle, dev_info.winUsbHandle) Then
                ' The device handle stays open; closing it is left to the caller.
                Return 1
            End If

            ' Power policy
            ' ~~~~~ Cannot perform an I/O operation on an LPC214x internal during device suspend.

            ' read pipe endpoints
            Dim PipeNum As Integer
            ' lPipes has three elements (upper bound 2), but only 0 and 1 are filled. PipeNum
            ' narrows from Integer to the Byte PipeIndex parameter, and 0 and 1 fit.
            For PipeNum = 0 To 1
                WinUsb_QueryPipe(dev_info.winUsbHandle, 0, PipeNum, lPipes(PipeNum))
            Next

            ' Disable Auto Suspend for the Le loader.
            SetPowerPolicy_64(dev_info, POLICY_TYPE.AUTO_SUSPEND, 0)

            ' set the ID and direction of the incoming pipe
            dev_info.cmd_InPipe = lPipes(1).PipeId

            ' do not automatically handle short packets
            SetPipePolicy_64(dev_info, dev_info.cmd_InPipe, POLICY_TYPE.IGNORE_SHORT_PACKETS, Convert.ToByte(False))

            'set the read timeout of the pipe
            SetPipeTimeout_64(dev_info, dev_info.cmd_InPipe, lTimeout)

            'verifying that set pipe timeout value was set correctly to read back argument
            GetPipePolicy(dev_info, dev_info.cmd_InPipe, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, setValue)
            If lTimeout <> setValue Then
                setValue = 0
            End If

            ' set the ID and direction of the outgoing pipe
            dev_info.cmd_OutPipe = lPipes(0).PipeId

            ' do not automatically handle short packets
            SetPipePolicy_64(dev_info, dev_info.cmd_OutPipe, POLICY_TYPE.IGNORE_SHORT_PACKETS, Convert.ToByte(False))

            'set the write timeout of the pipe
            SetPipeTimeout_64(dev_info, dev_info.cmd_OutPipe, lTimeout)

            'verifying that set pipe timeout value was set correctly to read back argument
            GetPipePolicy(dev_info, dev_info.cmd_OutPipe, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, setValue)
            If lTimeout <> setValue Then
                setValue = 0
            End If

            ' Give them colors
            Return 0 ' ::::: success

' Any runtime error lands here and returns 10 after a modal MsgBox, which blocks the calling
' thread until dismissed. Handles opened so far are left open.
L0:
            InitializeDevice_64 = 10 ' ::::: unknown error
            MsgBox(String.Concat("OpenAnyHandles_64 ErrNo:", CStr(Err.Number), ", ", Err.Description))
            Exit Function

        End Function
        ''' <summary>
        ''' Same sequence as the overload above, with the caller's timeout in milliseconds in place
        ''' of the fixed 3000.
        ''' </summary>
        Friend Function InitializeDevice_64(ByRef dev_info As devInfo, ByVal timeout As UInt32) As Integer
            ' -----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' MODULE:       usb.vb
            ' PROCEDURE:    InitializeDevice_64
            '
            ' FUNCTION:     Initialize the winusb device with a timeout
            '
            ' INPUT:        ByRef dev_info as devInfo, the object to initialize
            '
            ' RETURNS:      Integer, condition error code
            '                   0 success
            '                   1 cannot initialize
            '                  10 unknown error
            '
            ' NOTES:        2016.06.18  Initial code.
            '               2017.07.26  Created a new InitializeDevice_64 function with a timeout parameter
            '-----------------------------------------------------------------------------

            Dim lPipes(2) As WINUSB_PIPE_INFORMATION ' endpoints
            Dim setValue As UInt32

            ' catch all else
            On Error GoTo L0

            ' Initialize winusb
            If Not WinUsb_Initialize(dev_info.deviceHandle, dev_info.winUsbHandle) Then
                Return 1
            End If

            ' Power policy
            ' ~~~~~ Cannot perform an I/O operation on an LPC214x internal during device suspend.

            ' read pipe endpoints
            Dim PipeNum As Integer
            ' Pipe indices 0 and 1 of alternate setting 0, as in the overload above.
            For PipeNum = 0 To 1
                WinUsb_QueryPipe(dev_info.winUsbHandle, 0, PipeNum, lPipes(PipeNum))
            Next

            ' Disable Auto Suspend for the Le loader.
            SetPowerPolicy_64(dev_info, POLICY_TYPE.AUTO_SUSPEND, 0)

            ' set the ID and direction of the incoming pipe
            dev_info.cmd_InPipe = lPipes(1).PipeId

            ' do not automatically handle short packets
            SetPipePolicy_64(dev_info, dev_info.cmd_InPipe, POLICY_TYPE.IGNORE_SHORT_PACKETS, Convert.ToByte(False))

            'set the read timeout of the pipe
            SetPipeTimeout_64(dev_info, dev_info.cmd_InPipe, timeout)

            'verifying that set pipe timeout value was set correctly to read back argument
            GetPipePolicy(dev_info, dev_info.cmd_InPipe, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, setValue)
            If timeout <> setValue Then
                setValue = 0
            End If

            ' set the ID and direction of the outgoing pipe
            dev_info.cmd_OutPipe = lPipes(0).PipeId

            ' do not automatically handle short packets
            SetPipePolicy_64(dev_info, dev_info.cmd_OutPipe, POLICY_TYPE.IGNORE_SHORT_PACKETS, Convert.ToByte(False))

            'set the write timeout of the pipe
            SetPipeTimeout_64(dev_info, dev_info.cmd_OutPipe, timeout)

            'verifying that set pipe timeout value was set correctly to read back argument
            GetPipePolicy(dev_info, dev_info.cmd_OutPipe, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, setValue)
            If timeout <> setValue Then
                setValue = 0
            End If

            ' Give them colors
            Return 0 ' ::::: success

L0:
            InitializeDevice_64 = 10 ' ::::: unknown error
            MsgBox(String.Concat("OpenAnyHandles_64 ErrNo:", CStr(Err.Number), ", ", Err.Description))
            Exit Function

        End Function

        ''' <summary>
        ''' Synchronous write of bytesToWrite bytes from buffer, which must hold at least that many.
        ''' Returns 0 whenever WinUsb_WritePipe returns True; the count actually written is not
        ''' compared with bytesToWrite. A failed write closes both handles before returning 1.
        ''' </summary>
        Friend Function SendViaBulkTransfer(ByRef dev_info As devInfo, ByVal pipeID As Byte, ByVal buffer() As Byte, ByVal bytesToWrite As UInt32) As Integer
            ' -----------------------------------------------------------------------------
            ' LIBRARY:  USB [Subsystem]
            ' SOURCE FILE:  USB.VB
            ' COMPONENT:    CUSB
            ' PROCEDURE:    SendViaBulkTransfer
            '
            ' FUNCTION:     Write to device
            '
            ' INPUT:        ByRef dev_info As devInfo, the winusb handle
            '               ByVal pipeID as Byte, the pipe id
            '               ByVal buffer() As Byte,to write
            '               ByVal bytesToWrite As UInt32, the number of bytes to write
            '
            ' RETURNS:      Integer 
            '                   0 success
            '                   1 error
            '
            ' NOTES:    	2016.10.06  Initial Code.
            '          	2017.08.01  Removed check for all zeros/ zeros returned.
            ' ----------------------------------------------------------------------------
            On Error GoTo L0:
            Dim bytes_written As UInt32
            If Not WinUsb_WritePipe(dev_info.winUsbHandle, pipeID, buffer, bytesToWrite, bytes_written, IntPtr.Zero) Then
                ' failure
                ' close the device handle
                CloseDeviceHandle_64(dev_info)
                ' The result of CloseDeviceHandle_64 is dropped; the caller sees 1 either way.
                GoTo L0:
            End If
            ' success
            Return 0
' Also the On Error target, so a runtime error returns 1 without closing the handles.
L0:
            ' failure
            Return 1
        End Function

        ''' <summary>
        ''' Reads one bulk transfer from pipeID into a caller-allocated buffer of at least
        ''' bytesToRead bytes. Return 1 leaves dev_info open. Return 2 after a failed read means
        ''' both handles were closed, and the device must be opened and initialized again before
        ''' further use.
        ''' </summary>
        Friend Function ReadViaBulkTransfer(ByRef dev_info As devInfo, ByVal pipeID As Byte, ByVal bytesToRead As UInt32, ByRef buffer() As Byte, ByRef bytesRead As UInt32) As Integer
            ' -----------------------------------------------------------------------------
            ' LIBRARY:  USB [Subsystem]
            ' SOURCE FILE:  USB.VB
            ' COMPONENT:    CUSB
            ' PROCEDURE:    ReadViaBulkTransfer
            '
            ' FUNCTION:     Read from device
            '
            ' INPUT:        ByRef dev_info As devInfo, the winusb handle
            '               ByVal pipeID as Byte, the pipe id
            '               ByVal bytesToRead As UInt32, number of bytes to read
            '               ByRef buffer() As Byte, output, the acquired buffer
            '               ByRef dim bytesRead As UInt32, output, the number of bytes actually read
            '
            ' RETURNS:      Integer 
            '               0 - within normal parameters
            '               1 - timeout expiration
            '               2 - system error
            '               3 - buffer return only zeros
            '
            ' NOTES:        2016.02.24  Initial Code.
            '               2017.06.07  Added handling for GPS exception condition on bytesRead
            '		        2017.07.19  removed lLooper, check bytes read for data, if zero or 
            '                           greater than zero to handle data.  
            '                           Timeouts hacked growing to handshake..
            '                           Acquire handle again at exception condition.
            '                           Return error types.
            ' ----------------------------------------------------------------------------
            On Error GoTo L2:
            ' Synchronous read (no OVERLAPPED); it blocks for up to the pipe's transfer timeout.
            If Not WinUsb_ReadPipe(dev_info.winUsbHandle, pipeID, buffer, bytesToRead, bytesRead, IntPtr.Zero) Then
                ' Return an I/O timeout exception.
                If bytesToRead = bytesRead Then
                    ' all zeros
                    GoTo L0:
                End If
                ' 121 is the Win32 semaphore-timeout code, which WinUSB reports when the pipe
                ' transfer timeout expires. On this path both handles stay open so the caller can
                ' simply retry the read.
                If Err.LastDllError = ERROR_SEM_TIMEOUT Then ' Timeout expiration.
                    ' exception condition
                    Return 1
                Else
                    ' failure
                    ' close the device handle
                    CloseDeviceHandle_64(dev_info)
                    GoTo L2:
                End If
            End If
            ' success
            Return 0
' Reached only when WinUsb_ReadPipe failed yet bytesRead equals bytesToRead. The buffer contents
' are not examined, so 3 does not by itself mean the data are zero. With bytesToRead = 0, any
' failure ends here.
L0:
            ' buffer contains only zeros
            Return 3
' Also the On Error target, so a runtime error returns 2 without closing the handles.
L2:
            ' failure       
            Return 2

        End Function

#End Region

        ''' <summary>
        ''' value is in milliseconds and sent as 4 bytes; WinUSB treats 0 as no timeout.
        ''' </summary>
        Friend Function SetPipeTimeout_64(ByRef dev_info As devInfo, ByVal pipeId As Byte, ByVal value As UInt32) As Boolean
            Dim bConfig As Boolean = False

            Try
                bConfig = WinUsb_SetPipePolicy1(dev_info.winUsbHandle, pipeId, POLICY_TYPE.PIPE_TRANSFER_TIMEOUT, 4, value)
            Catch ex As Exception
                Throw
            End Try

            Return bConfig
        End Function
        ''' <summary>
        ''' One-byte form for on/off policies. A Byte argument such as Convert.ToByte(False), which
        ''' is 0, picks this overload over the UInt32 one.
        ''' </summary>
        Friend Function SetPipePolicy_64(ByVal dev_info As devInfo, ByVal pipeId As Byte, ByVal policyType As UInt32, ByVal value As Byte) As Boolean
            Dim bConfig As Boolean = False

            Try
                bConfig = WinUsb_SetPipePolicy(dev_info.winUsbHandle, pipeId, policyType, 1, value)
            Catch ex As Exception
                Throw
            End Try

            Return bConfig
        End Function
        Private Function SetPipePolicy_64(ByVal dev_info As devInfo, ByVal pipeId As Byte, ByVal policyType As UInt32, ByVal value As UInt32) As Boolean
            Dim bConfig As Boolean = False

            Try
                bConfig = WinUsb_SetPipePolicy1(dev_info.winUsbHandle, pipeId, policyType, 4, value)
            Catch ex As Exception
                Throw
            End Try

            Return bConfig
        End Function
        ''' <summary>
        ''' value goes out as a single byte; InitializeDevice_64 calls this with &amp;H81
        ''' (AUTO_SUSPEND) and 0 to turn auto-suspend off.
        ''' </summary>
        Private Function SetPowerPolicy_64(ByVal dev_info As devInfo, ByVal policyType As UInt32, ByVal value As Byte) As Boolean
            '-----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' SOURCE FILE:  usb.vb
            ' COMPONENT:    CUSB
            ' PROCEDURE:    SetPowerPolicy_64
            '
            ' FUNCTION:     Sets the specified power policy parameter 
            '               for the device.
            '
            ' INPUT:        ByVal dev_info As devInfo
            '               ByVal policyType As UInt32
            '               ByVal value As Byte
            '
            ' RETURNS:      Boolean, True on success
            '
            ' NOTES:        2017.06.16  Initial code.
            ' -----------------------------------------------------------------------------

            Dim bConfig As Boolean = False

            Try
                bConfig = WinUsb_SetPowerPolicy(dev_info.winUsbHandle, policyType, 1, value)
            Catch ex As Exception
                Throw
            End Try

            Return bConfig
        End Function
        ''' <summary>
        ''' The literal 4 is passed to a ByRef parameter, so the length written back is discarded; 4
        ''' bytes suits PIPE_TRANSFER_TIMEOUT.
        ''' </summary>
        Friend Function GetPipePolicy(ByVal dev_info As devInfo, ByVal pipeId As Byte, ByVal policyType As UInt32, ByRef value As UInt32) As Boolean
            '-----------------------------------------------------------------------------
            ' LIBRARY:      USB [Subsystem]
            ' SOURCE FILE:  usb.vb
            ' COMPONENT:    CUSB
            ' PROCEDURE:    GetPipePolicy
            '
            ' FUNCTION:     Retrieves the specified policy setting 
            '               for the endpoint.
            '
            ' INPUT:        ByVal dev_info As devInfo
            '               ByVal pipeId As Byte
            '               ByVal policyType As UInt32
            '               ByRef value As UInt32, output, the policy value
            '
            ' RETURNS:      Boolean, True on success
            '
            ' NOTES:        2017.08.11  Initial code.
            ' -----------------------------------------------------------------------------

            Dim bConfig As Boolean = False

            Try
                bConfig = WinUsb_GetPipePolicy(dev_info.winUsbHandle, pipeId, policyType, 4, value)
            Catch ex As Exception
                Throw
            End Try

            Return bConfig
        End Function
        ''' <summary>
        ''' Uses myDevInfo rather than a passed devInfo, so it acts on whatever interface handle
        ''' that field holds.
        ''' </summary>
        Private Function SetPipePolicy(ByVal pipeId As Byte, ByVal policyType As UInt32, ByVal value As Byte) As Boolean
            Try
                Return WinUsb_SetPipePolicy(myDevInfo.winUsbHandle, pipeId, policyType, 1, value)
            Catch ex As Exception
                Throw
            End Try
        End Function

        ''' <summary>
        ''' No work is done here; myDevInfo is created by its field initializer.
        ''' </summary>
        Public Sub New()
            ' start -> myDevInfo initialized

        End Sub
    End Class
End Namespace
