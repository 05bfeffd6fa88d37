' Holds the shared state and helpers for finding, opening and talking to a USB programming device,
' and for loading and splitting .mot files. USBcheck picks the access route. It first tries
' kernel32 CreateFile on numbered device names, which usb_tx and usb_rx then use through
' hDeviceHandle. If that fails, it enumerates WinUSB devices by interface GUID through
' OpenAnyHandles_WinUSB, and records the outcome in flg_USBDriver. Opened WinUSB devices sit in
' USB_Device, with number_of_ISP310, current_Target and gOpen as state shared across calls; every
' open routine closes existing handles first. FILEread, FILEread2 and fileDivide2 pass buffers and
' file paths to native routines; fileDivide2 needs DIVDAT filled beforehand.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Net.Sockets.Socket
Imports System.Text.Encoding
Imports ISPUPDT_v3.WinUsbDemo
Imports Microsoft.Win32.SafeHandles
Imports System.ComponentModel
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module Module1
    '20120928
    Public currentUpdate As New clsUPDate
    '20120928 
    Enum enUpdateMode As Integer
        ROM = 0
        FROM = 1
        LOADER = 2
    End Enum

    ''' <summary>
    ''' ANSI CreateFile, used only by USBcheck; the handle comes back as a plain Int32 and is
    ''' compared against INVALID_HANDLE_VALUE.
    ''' </summary>
    Public Declare Function CreateFile Lib "Kernel32" _
                Alias "CreateFileA" _
                (ByVal lpFileName As String, _
                  ByVal dwDesiredAccess As Integer, _
                  ByVal dwShareMode As Integer, _
                  ByVal lpSecurityAttributes As Integer, _
                  ByVal dwCreationDistribution As Integer, _
                  ByVal dwFlagsAndAttributes As Integer, _
                  ByVal hTemplateFile As Integer _
                  ) As Integer
    Public Declare Function CloseHandle Lib "Kernel32" (ByVal hCommDev As Integer) As Integer
    ' Declarations for API functions used listing Imports users
    ' Windows Common Constants, Structures, and Declares
    Public Const ERROR_SEM_TIMEOUT As Integer = &H79
    ''' <summary>
    ''' Upper limit on opened WinUSB devices: it sizes USB_Device to one slot and stops
    ''' OpenAnyHandles_WinUSB after the first device that initializes.
    ''' </summary>
    Public Const MAX_ISP310 As Byte = &H1
    ''' <summary>
    ''' Count of opened WinUSB devices; CloseHandles_WinUSB does nothing while it is 0, and every
    ''' close routine resets it to 0.
    ''' </summary>
    Public number_of_ISP310 As Int32
    ''' <summary>
    ''' Set to -1 by clr_USB_Device_WinUSB and to 0 after OpenAnyHandles_WinUSB succeeds.
    ''' </summary>
    Public current_Target As Int32
    Public Const GENERIC_READ As Int32 = &H80000000
    Public Const GENERIC_WRITE As Int32 = &H40000000
    Public Const OPEN_EXISTING As Int16 = 3
    Public Const RESLEN As Int16 = 4
    '20130629 USB Driver no 4103 or <=4102
    Public Const USBDriver4103 As Int32 = &H0
    Public Const USBDriverold As Int32 = &H1
    '20130629
    Public hDeviceHandle As Int32
    ''' <summary>
    ''' Holds 0 when nothing is open and -1 (the Int32 value of &amp;HFFFFFFFF) once a device is
    ''' open; USBcheck tests against &amp;HFFFFFFFF, so both spellings match.
    ''' </summary>
    Public gOpen As Int32
    Public Declare Function GetLastError Lib "Kernel32" () As Int32
    ''' <summary>
    ''' Synchronous calls (lpOverlapped 0); callers pass buf(0) ByRef so the native side gets the
    ''' start of the array.
    ''' </summary>
    Public Declare Function WriteFile Lib "Kernel32" _
        (ByVal hFile As Int32, ByRef lpBuffer As Byte, _
        ByVal nNumberOfBytesToWrite As Int32, _
        ByRef lpNumberOfBytesWritten As Int32, _
        ByVal lpOverlapped As Int32) As Int32
    Public Declare Function ReadFile Lib "Kernel32" _
        (ByVal hFile As Int32, ByRef lpBuffer As Byte, ByVal nNumberOfBytesToRead As Int32, _
        ByRef lpNumberOfBytesRead As Int32, _
        ByVal lpOverlapped As Int32) As Int32

    ''' <summary>
    ''' &amp;HFFFFS is the Int16 value -1, which widens to the Int32 -1 that CreateFile returns on
    ''' failure, so the comparisons in USBcheck work.
    ''' </summary>
    Public Const INVALID_HANDLE_VALUE As Int16 = &HFFFFS
    Public Const CTRL_EP As Int16 = &H0&
    Public Const WR_DATA As Int16 = &H2&
    Public Const RD_DATA As Int16 = &H1&
    Public VerInfo As Int32
    Public FileNameMOT As String   'MOT file name
    Public FileNameFPGA As String  'FPGA File name
    Public lSize As Int32
    Public up_ISP_nowVer As String
    Public up_ISP_nowRev As String
    Public mypath As String
    Public usb_data_count As Int32
    Public DeviceNo As Int16
    Public DeviceName As String
    Public MOTdat() As Byte
    Public iModuleSize As Int32
    Public iModuleSize_FFB000 As Int32
    Public PathLocal As String
    Public MOTmain() As Byte
    Public MOTmod() As Byte
    Public WRmode As Int16
    Public PGMStop As Int16
    Public giPGMcnt As Int32
    Public Declare Function TestDLL Lib "VISP_200.DLL" () As Int16
    ''' <summary>
    ''' One split layout for fileDivide2: divnum plus up to five address/size pairs, narrowed to
    ''' Int32 before the native call.
    ''' </summary>
    Public Structure Divdata
        Dim Name As String
        Dim divnum As Int32
        Dim adr0 As Int64
        Dim siz0 As Int64
        Dim adr1 As Int64
        Dim siz1 As Int64
        Dim adr2 As Int64
        Dim siz2 As Int64
        Dim adr3 As Int64
        Dim siz3 As Int64
        Dim adr4 As Int64
        Dim siz4 As Int64
    End Structure
    Public DIVDAT() As Divdata
    Public giLineNo As Int32

    ''' <summary>
    ''' Loads a file into buf starting at OffSet; lineno and endadr are passed by reference so the
    ''' native routine can report back through them.
    ''' </summary>
    Public Declare Function MakeBuf Lib "VISP_200.DLL" (ByRef buf As Byte, _
                                    ByVal FileName As String, ByRef endadr As Int32, _
                                    ByVal byte_type As Int32, ByRef lineno As Int32, _
                                    ByVal lSize As Int32, ByVal OffSet As Int32, _
                                    ByRef startadr As Int64, ByVal rangeError As Int16) As Int16
    Public Declare Sub ClrBuf Lib "VISP_200.DLL" (ByRef buf As Byte, ByVal cnt As Int32, ByVal dat As Int32)
    ''' <summary>
    ''' Takes five buffers, each with its size, target address and length, and reports divnum and
    ''' div_flg back by reference; dat is passed as &amp;HFF by fileDivide2.
    ''' </summary>
    Public Declare Function AutoDivide2 Lib "VISP_200.DLL" (ByRef buf0 As Byte, ByVal size0 As Int32, ByVal adr0 As Int32, ByVal siz0 As Int32, _
            ByRef buf1 As Byte, ByVal size1 As Int32, ByVal adr1 As Int32, ByVal siz1 As Int32, _
            ByRef buf2 As Byte, ByVal size2 As Int32, ByVal adr2 As Int32, ByVal siz2 As Int32, _
            ByRef buf3 As Byte, ByVal size3 As Int32, ByVal adr3 As Int32, ByVal siz3 As Int32, _
            ByRef buf4 As Byte, ByVal size4 As Int32, ByVal adr4 As Int32, ByVal siz4 As Int32, _
            ByRef lineno As Int32, ByRef divnum As Int32, ByRef div_flg As Int32, ByVal dat As Int32) As Int16

    ''' <summary>
    ''' Indexed 0 to MAX_ISP310 - 1, so only index 0 exists while MAX_ISP310 is 1.
    ''' </summary>
    Public USB_Device(MAX_ISP310 - 1) As Device
    Public txbuf(256), txbuf2(256), rxbuf(256) As Byte
    Public ModuleImage(10000) As Byte
    Public ModuleImage_FFB000(10000) As Byte
    Public Loader(10000) As Byte
    ''' <summary>
    ''' USBcheck sets it to USBDriverold when the CreateFile route opens, and to USBDriver4103 when
    ''' the WinUSB route opens.
    ''' </summary>
    Public flg_USBDriver As Int32 = 0 '20130629
    Private myDeviceManagement As New DeviceManagement
    Private myWinUSBDevice As New WinUsbDemo.WinUsbDevice
    Private deviceNotificationHandle As IntPtr
    Private Const WINUSB_DEMO_GUID_STRING As String = "{11333A37-895E-4eec-9EF6-716705524A02}"
    Public Declare Sub DLL1653F_M95110 Lib "DLL1653F_M95110.dll" _
        (ByRef lpBuffer As Byte, ByRef sSize As Int16, ByRef ModuleVer As Int16)
    Public Declare Sub DLL1653F_M95110_FFB000 Lib "DLL1653F_M95110_FFB000.dll" _
    (ByRef lpBuffer As Byte, ByRef sSize As Int16, ByRef ModuleVer As Int16)

    Public Declare Sub DLL1653F_S1D Lib "DLL1653F_S1D.dll" _
        (ByRef lpBuffer As Byte, ByRef sSize As Int16, ByRef ModuleVer As Int16)

    Public Declare Sub DLL1653F_S1D_FFB000 Lib "DLL1653F_S1D_FFB000.dll" _
        (ByRef lpBuffer As Byte, ByRef sSize As Int16, ByRef ModuleVer As Int16)

    ''' <summary>
    ''' Receives the divnum reported by AutoDivide2 when fileDivide2 succeeds.
    ''' </summary>
    Public autoDivNum As Int32 = 0
    Public areaTransedMAX As Int32 = 0
    Public areaTransed As Int32 = 0
    Public pageTransed As Int32 = 0

    ''' <summary>
    ''' Returns 0 on success, 1 or 2 for the transfer errors reported by USB_cmd_WinUSB, and 3 if an
    ''' exception reaches ExitCmd; each error also shows a message box.
    ''' </summary>
    Public Function TxRxCMD(ByVal dev_info As devInfo, ByVal cmd As Byte) As Int32
        'Send CMD to ISP3DLL
        'if Error, Return 1

        On Error GoTo ExitCmd

        Select Case USB_cmd_WinUSB(dev_info, cmd)
            ' Falls through to Exit Function, which returns the default Int32 value 0.
            Case 0 '' returned by DLL (given 255)

            Case 1
                MsgBox("USB TxERR")
                Return 1 'Tx Error 
            Case 2
                MsgBox("USB RxERR")
                Return 2 'Rx Error 
        End Select
        Exit Function

ExitCmd:
        MsgBox("USB ComERR")
        Return 3     'other error()
    End Function

    ''' <summary>
    ''' A deviceno outside 0 to 3, or any exception, jumps to ErrExit and returns 3; a failed open
    ''' returns 2.
    ''' </summary>
    Public Function open_USB(ByVal deviceno As Byte) As Int32
        Dim foundDevices As Int32
        '
        On Error GoTo ErrExit
        '
        Select Case deviceno
            Case 0 To 3
                foundDevices = OpenHandle_WinUSB(USB_Device(deviceno))
            Case Else
                GoTo ErrExit
        End Select
        '
        If foundDevices = 0 Then
            Return 0
        End If
        '
        MsgBox("Can't Open USB")
        Return 2
ErrExit:
        MsgBox("Can't Open USB")
        Return 3
    End Function

    Public Function ClearPipe_WinUSB(ByVal InterfaceHandle As IntPtr, ByVal PipeID As Byte) As Boolean
        ClearPipe_WinUSB = myWinUSBDevice.WinUsb_FlushPipe_64(InterfaceHandle, PipeID)
    End Function

    ''' <summary>
    ''' On Error Resume Next means a failing close is skipped silently; the count and gOpen are
    ''' reset whatever the close calls returned.
    ''' </summary>
    Public Sub CloseHandles_WinUSB()
        Dim Index1, result As Int32
        Dim i As Int32
        '
        On Error Resume Next
        If (number_of_ISP310 = 0) Then Exit Sub

        i = 0
        For Index1 = 0 To 0
            result = myWinUSBDevice.CloseDeviceHandle_64(USB_Device(Index1).USB_DevInfo)
            If result = 0 Then
                i = i + 1
                If i > (number_of_ISP310 - 1) Then Exit For
            End If
        Next Index1
        number_of_ISP310 = 0
        gOpen = 0
    End Sub
    ''' <summary>
    ''' Also resets number_of_ISP310, so callers that close a single device during a scan must set
    ''' the count again afterwards.
    ''' </summary>
    Public Sub CloseHandle_WinUSB(ByRef dev_info As devInfo)
        Dim result As Int32

        On Error Resume Next
        result = myWinUSBDevice.CloseDeviceHandle_64(dev_info)
        number_of_ISP310 = 0
    End Sub

    ''' <summary>
    ''' Returns the number of device paths written to pathNames, or 0 on an exception.
    ''' </summary>
    Private Function GUID2DevicePath(ByRef pathNames() As String) As Int32
        Dim usbdemoGuid As New System.Guid(WINUSB_DEMO_GUID_STRING)

        On Error GoTo Error0
        Return (myDeviceManagement.FindDeviceFromGuid_64(pathNames, usbdemoGuid))
Error0:
        Return (0)
    End Function

    ''' <summary>
    ''' Returns 0 for a valid handle, 1 for an invalid one, and 10 if the call throws.
    ''' </summary>
    Private Function Path2DevHandle(ByVal pathname As String, ByRef dev_handle As SafeFileHandle) As Int32

        On Error GoTo Error0

        Call myWinUSBDevice.GetDeviceHandle_64(pathname, dev_handle)
        If dev_handle.IsInvalid Then
            Return (1)
        Else
            Return (0)
        End If
Error0:
        Return (10)
    End Function

    '*****************************************************************************************************
    ' PipeTimeout_WinUSB
    ' unit : ms 
    ' set range 16ms - 49710 days 
    '*****************************************************************************************************

    Public Function SetPipeTimeout_WinUSB(ByVal dev_info As devInfo, ByVal pipe As Byte, ByVal value As UInteger) As Integer

        On Error GoTo ErrExit

        ' A False result from the wrapper is treated like an exception: it shows the message box
        ' and returns 1.
        If (myWinUSBDevice.SetPipeTimeout_64(dev_info, pipe, value) = True) Then
        Else
            GoTo ErrExit
        End If

        Return (0)
ErrExit:
        MsgBox("SetPipeTimeout_WinUSB ErrNo:" & Err.Number & ", " & Err.Description)

        Return (1)

    End Function

    ''' <summary>
    ''' Any nonzero result from InitializeDevice_64 counts as failure and gives 1; an exception
    ''' gives 10.
    ''' </summary>
    Private Function InitializeWinUSBDevice(ByRef dev_info As devInfo) As Int32
        Dim ret_code As Int32


        On Error GoTo Error0

        ret_code = myWinUSBDevice.InitializeDevice_64(dev_info)
        If (ret_code) Then
            Return (1)
        Else
            Return (0)
        End If
Error0:
        Return (10)
    End Function

    ''' <summary>
    ''' Falls back to a fixed date literal when the text cannot be converted.
    ''' </summary>
    Private Function String2Date(ByVal str As String) As Date
        Try
            String2Date = CType(str, System.DateTime)
        Catch ex As Exception
            String2Date = CType("2011/01/01 00:00:00", System.DateTime)
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 with found_device set, 2 when no device path matches the GUID, 3 when no path
    ''' initializes, and 10 on an exception. The existing handles and the USB_Device table are
    ''' cleared first, so a failed call leaves nothing open.
    ''' </summary>
    Public Function OpenAnyHandles_WinUSB(ByRef found_device As Int32) As Int32
        Dim result, i, j As Int32
        Dim deviceHandle As New SafeFileHandle(IntPtr.Zero, False)
        Dim d_info As New devInfo()
        Dim Deviceenumber As Int32
        Dim DevicePathName(127) As String
        Dim usbdevice(1) As Device
        '
        On Error GoTo Error0
        '
        found_device = 0
        '
        CloseHandles_WinUSB()
        '
        clr_USB_Device_WinUSB()
        '
        Deviceenumber = GUID2DevicePath(DevicePathName)
        If Deviceenumber < 1 Then Return (2) '' No device
        '
        i = 0
        j = 0
        ' Devices that initialize are collected in a local array first and copied into USB_Device
        ' only after the scan.
        For i = 0 To Deviceenumber - 1
            '
            result = Path2DevHandle(DevicePathName(i), deviceHandle)
            If Not result = 0 Then Continue For
            d_info.devicepathname = DevicePathName(i)
            d_info.deviceHandle = deviceHandle
            result = InitializeWinUSBDevice(d_info)
            ' CloseHandle_WinUSB zeroes number_of_ISP310 here; this is harmless because the count
            ' is assigned only after the loop.
            If Not result = 0 Then
                CloseHandle_WinUSB(d_info)
            Else
                usbdevice(j).USB_DevInfo = d_info
                j = j + 1
                ' With MAX_ISP310 = 1, the loop stops at the first device that initializes.
                If j > MAX_ISP310 - 1 Then Exit For
            End If
            '
        Next
        '
        For i = 0 To j - 1
            USB_Device(i) = usbdevice(i)
        Next i
        If j < 1 Then Return (3)
        '
        found_device = j
        ' Setting the count, current_Target and gOpen = -1 marks the device as open; USBcheck
        ' reads gOpen to decide success.
        number_of_ISP310 = found_device
        '
        current_Target = 0
        gOpen = -1
        '
        Return (0)
Error0:
        MsgBox("OpenAnyHandles_WinUSB ErrNo:" & Err.Number & ", " & Err.Description)
        Return (10)
    End Function

    ''' <summary>
    ''' Same scan as OpenAnyHandles_WinUSB, but it writes the first device that initializes straight
    ''' into the given slot. It returns 2 when none works and sets number_of_ISP310 to 1 on success.
    ''' </summary>
    Public Function OpenHandle_WinUSB(ByRef device As Device) As Int32
        Dim Deviceenumber As Int32
        Dim deviceHandle As New SafeFileHandle(IntPtr.Zero, False)
        Dim d_info As New devInfo()
        Dim result As Int32
        Dim DevicePathName(127) As String

        CloseHandles_WinUSB()

        Deviceenumber = GUID2DevicePath(DevicePathName)

        If Deviceenumber < 1 Then Return (2) '' No device

        ' found 1 or more devices. Number ofDevices returned from function
        Dim i, j As Int32
        i = 0
        j = 0

        For i = 0 To Deviceenumber - 1
            '
            result = Path2DevHandle(DevicePathName(i), deviceHandle)
            If Not result = 0 Then Continue For
            d_info.devicepathname = DevicePathName(i)
            d_info.deviceHandle = deviceHandle
            result = InitializeWinUSBDevice(d_info)
            If Not result = 0 Then
                CloseHandle_WinUSB(d_info)
            Else
                device.USB_DevInfo = d_info
                j = j + 1
                Exit For
            End If
            '
        Next
        If j < 1 Then Return (2)
        '
        number_of_ISP310 = 1
        Return (0)

    End Function

    Public Function USB_cmd_WinUSB(ByVal dev_info As devInfo, ByVal cmd As Byte) As Integer
        Dim rcms(10) As String

        USB_cmd_WinUSB = 0
    End Function

    ''' <summary>
    ''' Overwrites each slot's USB_DevInfo with one freshly constructed devInfo and sets
    ''' current_Target to -1; returns 1 if this throws.
    ''' </summary>
    Public Function clr_USB_Device_WinUSB() As Int32
        '
        On Error GoTo ExitClr
        Dim i As Byte
        Dim dev_info As New devInfo()
        '
        For i = 0 To MAX_ISP310 - 1
            With USB_Device(i)
                .USB_DevInfo = dev_info
            End With
        Next i
        '
        current_Target = -1
        '
        Return (0)
        '
ExitClr:
        current_Target = -1
        MsgBox("clr_USB_Device_64 ErrNo:" & Err.Number & ", " & Err.Description)
        Return (1)
    End Function

    ''' <summary>
    ''' Sends cnt bytes of buf on the device's command OUT pipe; a nonzero result from the wrapper
    ''' and an exception both return 1.
    ''' </summary>
    Public Function Usb_tx_cmd_WinUSB(ByRef dev_info As devInfo, ByRef buf() As Byte, ByRef cnt As Int32) As Int32
        Dim ret_code As Int32
        '
        On Error GoTo ExitTx
        '
        '' send commmand
        ret_code = myWinUSBDevice.SendViaBulkTransfer(dev_info, dev_info.cmd_OutPipe, buf, cnt)
        '
        If (ret_code = 0) Then
            Return (0)
        End If
        '
ExitTx:
        Return (1)
        '
    End Function

    ''' <summary>
    ''' buf is ByVal, but an array is a reference, so the data read lands in the caller's array; the
    ''' wrapper's own result is returned, or 10 on an exception.
    ''' </summary>
    Public Function Usb_RxBulk_WinUSB(ByRef dev_info As devInfo, _
                ByVal Pipe As Byte, _
                ByVal buf() As Byte, _
                ByVal cnt As Int32, _
                ByRef bytesRead As Int32) As Int32
        On Error GoTo ExitRx

        Usb_RxBulk_WinUSB = myWinUSBDevice.ReadViaBulkTransfer(dev_info, Pipe, cnt, buf, bytesRead)
        Exit Function

ExitRx:
        Usb_RxBulk_WinUSB = 10
        Exit Function
    End Function

    ''' <summary>
    ''' Uses the CreateFile handle from USBcheck; the byte count actually transferred goes to
    ''' usb_data_count, and failure shows a message box and returns 1.
    ''' </summary>
    Public Function usb_rx(ByRef buf() As Byte, ByRef cnt As Int16) As Int16
        If (ReadFile(hDeviceHandle, buf(0), cnt, usb_data_count, 0) = 0) Then
            MsgBox("Cannot Read", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Rx ERROR")
            Return (&H1)
        End If
        Return (&H0)
    End Function

    Public Function usb_tx(ByRef buf() As Byte, ByRef cnt As Int32) As Int16
        On Error Resume Next
        If (WriteFile(hDeviceHandle, buf(0), cnt, usb_data_count, 0) = 0) Then
            MsgBox("Cannot Write", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Tx ERROR")
            Return (&H1)
        End If
        Return (&H0)
    End Function

    ''' <summary>
    ''' Returns 1 when the CreateFile route opens a device, 0 when the WinUSB route opens one, and 2
    ''' when neither does.
    ''' </summary>
    Public Function USBcheck() As Int16
        Dim i As Int32
        Dim dmysize As Int32
        Dim DvName As String

        gOpen = 0
        DeviceName = "\\.\ISP3USBK"
        DeviceNo = 0
Dev_cont1:
        ' Builds names such as \\.\ISP3USBK0 up to \\.\ISP3USBK127; format "##0" gives no leading
        ' zeros, so device 5 becomes "…ISP3USBK5".
        DvName = DeviceName & VB6.Format(DeviceNo, "##0")
        i = CreateFile(DvName, GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
        ' Each name is tried twice before moving on to the next number.
        If (i = INVALID_HANDLE_VALUE) Then
            i = CreateFile(DvName, GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
        End If
        hDeviceHandle = i
        If (hDeviceHandle <> INVALID_HANDLE_VALUE) Then
            gOpen = &HFFFFFFFF
            GoTo Dev_cont2
        End If
        DeviceNo = DeviceNo + 1
        If (DeviceNo <= 127) Then
            GoTo Dev_cont1
        End If
Dev_cont2:
        ' A second full pass over the same 128 names runs only when the first pass found nothing.
        If (gOpen <> &HFFFFFFFF) Then
            gOpen = 0
            DeviceName = "\\.\ISP3USBK"
            DeviceNo = 0
Dev_cont3:
            DvName = DeviceName & VB6.Format(DeviceNo, "##0")
            i = CreateFile(DvName, GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
            If (i = INVALID_HANDLE_VALUE) Then
                i = CreateFile(DvName, GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
            End If
            hDeviceHandle = i
            If (hDeviceHandle <> INVALID_HANDLE_VALUE) Then
                gOpen = &HFFFFFFFF
                GoTo Dev_cont4
            End If
            DeviceNo = DeviceNo + 1
            If (DeviceNo <= 127) Then
                GoTo Dev_cont3
            End If
        End If
Dev_cont4:
        Dim fd As Int32
        ' gOpen still 0 means the CreateFile route failed, so the WinUSB scan runs and sets gOpen
        ' to -1 if it succeeds; otherwise the function returns 1 right away.
        If (gOpen <> &HFFFFFFFF) Then
            '20130625 USB Driver check
            fd = OpenAnyHandles_WinUSB(dmysize)
        Else
            USBcheck = &H1
            flg_USBDriver = USBDriverold
            Exit Function
            '20130625
        End If
        ' Reaching here with gOpen = -1 means OpenAnyHandles_WinUSB opened a device.
        If (gOpen <> &HFFFFFFFF) Then
            MsgBox("Taget Not Found", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "DEVICE OPEN ERROR")
            USBcheck = &H2
        Else
            USBcheck = &H0
            flg_USBDriver = USBDriver4103
        End If
    End Function
    ''' <summary>
    ''' Reads FileNameMOT into MOTdat, which must hold at least &amp;H100000 bytes because that
    ''' count is passed to ClrBuf first; the line number is copied through an Int32 and written back
    ''' to the caller.
    ''' </summary>
    Public Function FILEread(ByRef endadrROM As Object, ByRef linenoROM As Object) As Int16
        Dim rtn1 As Int16
        Dim strdata As String
        Dim startadr As Int64
        Dim istartadr As Int32
        Dim ilinenoROM As Int32

        strdata = FileNameMOT
        ClrBuf(MOTdat(0), &H100000, &HFF)
        ilinenoROM = CType(linenoROM, System.Int32)

        ' istartadr is never assigned, so the offset passed is 0.
        rtn1 = MakeBuf(MOTdat(0), strdata, endadrROM, 0, ilinenoROM, lSize, istartadr, startadr, 1)
        linenoROM = ilinenoROM
        Return rtn1

    End Function

    ''' <summary>
    ''' Like FILEread, but it uses the caller's file, buffer and offset, and passes the whole buffer
    ''' length to ClrBuf.
    ''' </summary>
    Public Function FILEread2(ByVal fileName As String, ByRef buf() As Byte, ByRef endadrROM As Object, ByRef linenoROM As Object, ByVal OffSet As Int32) As Int16
        Dim rtn1 As Int16
        Dim strdata As String
        Dim startadr As Int64
        Dim ilinenoROM As Int32

        strdata = fileName
        ClrBuf(buf(0), buf.Length, &HFF)
        ilinenoROM = CType(linenoROM, System.Int32)

        rtn1 = MakeBuf(buf(0), strdata, endadrROM, 0, ilinenoROM, lSize, OffSet, startadr, 1)
        linenoROM = ilinenoROM
        Return rtn1

    End Function
    ''' <summary>
    ''' Returns stTarget unchanged when it is shorter than iLength; for example, sRight("ABCDE", 2)
    ''' gives iStart 3 and returns "DE".
    ''' </summary>
    Public Function sRight(ByVal stTarget As String, ByVal iLength As Int32) As String

        Dim iStart As Int32

        Dim stReturn As String

        '  引数をチェック
        If stTarget.Length < iLength Then
            sRight = stTarget
            Exit Function
        End If

        iStart = stTarget.Length - iLength

        stReturn = stTarget.Substring(iStart)

        sRight = stReturn

    End Function
    ''' <summary>
    ''' Returns stTarget unchanged when it is shorter than iLength; for example, sLeft("ABCDE", 2)
    ''' returns "AB".
    ''' </summary>
    Public Function sLeft(ByVal stTarget As String, ByVal iLength As Int32) As String

        Dim stReturn As String

        '  引数をチェック
        If stTarget.Length < iLength Then
            sLeft = stTarget
        Else
            '  指定した長さで左から部分文字列を取得する
            stReturn = stTarget.Substring(0, iLength)

            sLeft = stReturn
        End If
    End Function
    Public tmpfile0 As String = ""
    Public tmpfile1 As String = ""
    Public tmpfile2 As String = ""
    Public tmpfile3 As String = ""
    Public tmpfile4 As String = ""
    Public flgNofile As Boolean = False
    ''' <summary>
    ''' The upper bound is 8388608, so the array holds 8388609 bytes; fileDivide2 passes 8388608 to
    ''' ClrBuf.
    ''' </summary>
    Public gbDataBuf(8388608) As Byte
    ''' <summary>
    ''' Splits FileNameMOT into up to five .mot files in a per-application folder, using the layout
    ''' in DIVDAT(index). Returns True and sets autoDivNum only when AutoDivide2 returns a code
    ''' outside -3, -2, -1, 1 and 2.
    ''' </summary>
    Public Function fileDivide2(ByVal index As Int32) As Boolean
        Dim fileDivide2_ret As Boolean = False ' NG
        tmpfile0 = ""
        tmpfile1 = ""
        tmpfile2 = ""
        tmpfile3 = ""
        tmpfile4 = ""

        Dim divnum As Int32 = DIVDAT(index).divnum
        ' Each Int64 field is narrowed to Int32 here, so a value outside the Int32 range raises an
        ' overflow exception.
        Dim adr0 As Int32 = DIVDAT(index).adr0
        Dim adr1, adr2, adr3, adr4 As Int32
        Dim siz0 As Int32 = DIVDAT(index).siz0
        adr1 = DIVDAT(index).adr1
        Dim siz1 As Int32 = DIVDAT(index).siz1
        adr2 = DIVDAT(index).adr2
        Dim siz2 As Int32 = DIVDAT(index).siz2
        adr3 = DIVDAT(index).adr3
        Dim siz3 As Int32 = DIVDAT(index).siz3
        adr4 = DIVDAT(index).adr4
        Dim siz4 As Int32 = DIVDAT(index).siz4

        ClrBuf(gbDataBuf(0), 8388608, 255)

        Dim ret_code As Int32
        Dim DumFilename As String
        Dim divFlg As Int32

        DumFilename = FileNameMOT

        Dim tmpFolder As Object

        'From AssemblyInfo
        tmpFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        ' The folder is the user's application-data folder plus the assembly name; the five output
        ' paths inside it are fixed.
        tmpFolder = tmpFolder + "\" + My.Application.Info.AssemblyName

        tmpfile0 = tmpFolder + "\" + "MainProg.mot"
        tmpfile1 = tmpFolder + "\" + "DataBlkA.mot"
        tmpfile2 = tmpFolder + "\" + "DataBlkB.mot"
        tmpfile3 = tmpFolder + "\" + "DataBlkC.mot"
        tmpfile4 = tmpFolder + "\" + "DataBlkD.mot"

        Dim DumByte(8388608) As Byte
        Dim DumByte1(8388608) As Byte
        Dim DumByte2(8388608) As Byte
        Dim DumByte3(8388608) As Byte
        Dim DumByte4(8388608) As Byte

        Dim vbyte() As Byte
        Dim i As Int32

        ' Each path is encoded in code page 932 into its own 512-byte slot of DumByte: the source
        ' at 0, then outputs at 512, 1024, 1536, 2048 and 2560. The untouched zero bytes end each
        ' string, provided its encoded length stays under 512.
        vbyte = System.Text.Encoding.GetEncoding(932).GetBytes((DumFilename))
        For i = 0 To vbyte.Length - 1
            DumByte(0 + i) = vbyte(i)
        Next
        vbyte = System.Text.Encoding.GetEncoding(932).GetBytes((tmpfile0))
        For i = 0 To vbyte.Length - 1
            DumByte(0 + 512 + i) = vbyte(i)
        Next
        vbyte = System.Text.Encoding.GetEncoding(932).GetBytes((tmpfile1))
        For i = 0 To vbyte.Length - 1
            DumByte(1024 + i) = vbyte(i)
        Next
        vbyte = System.Text.Encoding.GetEncoding(932).GetBytes((tmpfile2))
        For i = 0 To vbyte.Length - 1
            DumByte(1536 + i) = vbyte(i)
        Next
        vbyte = System.Text.Encoding.GetEncoding(932).GetBytes((tmpfile3))
        For i = 0 To vbyte.Length - 1
            DumByte(2048 + i) = vbyte(i)
        Next
        vbyte = System.Text.Encoding.GetEncoding(932).GetBytes((tmpfile4))
        For i = 0 To vbyte.Length - 1
            DumByte(2560 + i) = vbyte(i)
        Next

        ' CreateDirectory leaves an existing folder in place; every file already in it is then
        ' deleted, so no output from an earlier split remains.
        Dim NewDir As DirectoryInfo = Directory.CreateDirectory(tmpFolder)

        For Each file As String In System.IO.Directory.GetFiles(tmpFolder)
            System.IO.File.Delete(file)
        Next 'file

        ' divnum is passed by reference, so the value copied to autoDivNum below is the one
        ' AutoDivide2 reports.
        ret_code = AutoDivide2(DumByte(0), DumByte.Length - 1, adr0, siz0, DumByte1(0), DumByte1.Length - 1, adr1, siz1, DumByte2(0), DumByte2.Length - 1, adr2, siz2, DumByte3(0), DumByte3.Length - 1, adr3, siz3, DumByte4(0), DumByte4.Length - 1, adr4, siz4, giLineNo, divnum, divFlg, &HFF)

        If ret_code = -1 Then
        ElseIf ret_code = 1 Then
        ElseIf ret_code = 2 Then
        ElseIf ret_code = -2 Then
        ElseIf ret_code = -3 Then
        Else
            fileDivide2_ret = True
            autoDivNum = divnum
            Err.Clear()
        End If

        Err.Clear()
        Return fileDivide2_ret

    End Function
End Module
