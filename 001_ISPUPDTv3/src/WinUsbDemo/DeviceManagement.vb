Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Namespace WinUsbDemo

    Friend NotInheritable Class DeviceManagement

        ''' <summary>
        ''' Declared as a class so an instance is a reference that Marshal.StructureToPtr can copy
        ''' into unmanaged memory. dbcc_size must hold the marshalled size before the structure is
        ''' passed to RegisterDeviceNotification.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Friend Class DEV_BROADCAST_DEVICEINTERFACE
            Friend dbcc_size As Integer
            Friend dbcc_devicetype As Integer
            Friend dbcc_reserved As Integer
            Friend dbcc_classguid As Guid
            ' GUID, 16 bytes
            Friend dbcc_name As Short
        End Class

        ''' <summary>
        ''' CharSet.Auto makes dbcc_name use two-byte characters on Unicode Windows, giving 12 + 16
        ''' + 255 * 2 = 538 bytes of fields. The class GUID is kept as 16 raw bytes rather than a
        ''' Guid.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
        Friend Class DEV_BROADCAST_DEVICEINTERFACE_1
            Friend dbcc_size As Integer
            Friend dbcc_devicetype As Integer
            Friend dbcc_reserved As Integer

            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16, ArraySubType:=UnmanagedType.U1)> _
            Friend dbcc_classguid() As Byte

            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=255)> _
            Friend dbcc_name() As Char
        End Class

        ''' <summary>
        ''' Every DEV_BROADCAST structure begins with these three fields, so dbch_devicetype can be
        ''' read before deciding which larger structure to marshal.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Friend Class DEV_BROADCAST_HDR
            Friend dbch_size As Integer
            Friend dbch_devicetype As Integer
            Friend dbch_reserved As Integer
        End Class

        Friend Structure SP_DEVICE_INTERFACE_DATA
            Friend cbSize As Integer
            Friend InterfaceClassGuid As Guid
            Friend Flags As Integer
            ''' <summary>
            ''' Reserved is pointer-sized, which is why cbSize below differs between 32-bit and
            ''' 64-bit processes.
            ''' </summary>
            Friend Reserved As IntPtr
        End Structure

        Friend Structure SP_DEVICE_INTERFACE_DETAIL_DATA
            Friend cbSize As Integer
            Friend DevicePath As String
        End Structure

        Friend Structure SP_DEVINFO_DATA
            Friend cbSize As Integer
            Friend ClassGuid As Guid
            Friend DevInst As Integer
            Friend Reserved As Integer
        End Structure

        Friend Const DBT_DEVICEARRIVAL As Integer = &H8000
        Friend Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
        Friend Const DBT_DEVTYP_DEVICEINTERFACE As Integer = 5
        Friend Const DBT_DEVTYP_HANDLE As Integer = 6
        Friend Const DEVICE_NOTIFY_ALL_INTERFACE_CLASSES As Integer = 4
        Friend Const DEVICE_NOTIFY_SERVICE_HANDLE As Integer = 1
        Friend Const DEVICE_NOTIFY_WINDOW_HANDLE As Integer = 0
        ''' <summary>
        ''' 537 is &amp;H219.
        ''' </summary>
        Friend Const WM_DEVICECHANGE As Integer = 537

        ' Constants for interpreting flag values.
        ' See SetupDiGetClassDevs documentation in online help.
        Friend Const DIGCF_PRESENT As Integer = 2
        ''' <summary>
        ''' DIGCF_PRESENT limits the set to attached devices. DIGCF_DEVICEINTERFACE makes myGuid an
        ''' interface class rather than a setup class.
        ''' </summary>
        Friend Const DIGCF_DEVICEINTERFACE As Integer = &H10

        ' --------------------------  API declarations  --------------------------------

        ' Routine needed to detect devices.
        <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Public Shared Function RegisterDeviceNotification( _
        ByVal hRecipient As IntPtr, _
        ByVal NotificationFilter As IntPtr, _
        ByVal Flags As Int32) As IntPtr
        End Function

        ' Routine needed to detect devices
        <DllImport("user32.dll", SetLastError:=True)> _
        Public Shared Function UnregisterDeviceNotification(ByVal Handle As IntPtr) As Boolean
        End Function

        ' Library needed to work with devices.
        <DllImport("setupapi.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Public Shared Function SetupDiGetDeviceInterfaceDetail( _
                        ByVal DeviceInfoSet As IntPtr, _
                        ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA, _
                        ByVal DeviceInterfaceDetailData As IntPtr, _
                        ByVal DeviceInterfaceDetailDataSize As Integer, _
                        ByRef RequiredSize As Integer, _
                        ByVal DeviceInfoData As IntPtr) As Boolean
        End Function

        <DllImport("setupapi.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Public Shared Function SetupDiGetClassDevs( _
            ByRef ClassGuid As Guid, _
            ByVal Enumerator As IntPtr, _
            ByVal hwndParent As IntPtr, _
            ByVal Flags As Integer) As IntPtr
        End Function

        ' Required to enumerate interfaces.

        <DllImport("setupapi.dll", SetLastError:=True)> _
        Public Shared Function SetupDiEnumDeviceInterfaces( _
        ByVal DeviceInfoSet As IntPtr, _
        ByVal DeviceInfoData As IntPtr, _
        ByRef InterfaceClassGuid As Guid, _
        ByVal MemberIndex As Integer, _
        ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
        End Function

        ' Required to find a device.

        <DllImport("setupapi.dll", SetLastError:=True)> _
        Public Shared Function SetupDiCreateDeviceInfoList( _
        ByRef ClassGuid As Guid, _
        ByVal hwndParent As Integer) As Integer
        End Function

        ' Required to find a device.

        <DllImport("setupapi.dll", SetLastError:=True)> _
        Public Shared Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Integer
        End Function


        Public Sub New()


        End Sub

        ''<Summary>
        '' Use SetupDi API functions to retrieve the device path names of the
        '' attached devices that expose the specific GUID in use by the device.
        '' Returns the number of distinct path names stored in pathname.
        ''<SUMMARy>
        Friend Function FindDeviceFromGuid_64(ByRef pathname() As String, ByVal myGuid As Guid) As Integer

            ' pathname must be allocated by the caller with a slot for every distinct path.
            ' Entries are written by index without resizing, so one path too many raises
            ' IndexOutOfRangeException, which is rethrown once the set and the buffer are freed.
            Dim bufferSize As Integer
            Dim detailDataBuffer As IntPtr
            Dim deviceInfoSet As IntPtr
            Dim lastDevice As Boolean
            Dim memberIndex As Integer
            Dim myDeviceInterfaceData As SP_DEVICE_INTERFACE_DATA
            Dim success As Boolean
            Try
                ' ***
                ' API function:  SetupDiGetClassDevs
                '   http://msdn.microsoft.com/en-us/library/windows/hardware/ff551069(v=vs.85).aspx
                '
                ' Purpose:  Retrieves a handle to a device information set for a specified group of devices.
                '
                ' Accepts:
                '  A pointer to the class GUID for a device set.
                '
                '  A pointer to a null-terminated string that specifies a PCI bus name. Not used.
                '
                '  A handle to the top-level window to be used for a user interface. Not used.
                '
                '  Flags that limit the returned information to currently present devicesin the specific device class.
                '
                ' Returns:  An HDEVINFO handle to a device information set for the specified group of devices.
                ' ***

                deviceInfoSet = SetupDiGetClassDevs(myGuid, IntPtr.Zero, IntPtr.Zero, DIGCF_PRESENT Or DIGCF_DEVICEINTERFACE)

                ' memberIndex counts every enumerated interface, duplicates included, while chk
                ' counts only the distinct paths stored.
                memberIndex = 0

                Dim chk As Integer = 0

                Do
                    ' The cbSize element of the MyDeviceInterfaceData structure must be set to
                    ' the structure's size in bytes.
                    ' The size is 28 bytes for 32-bit code and 32 bytes for 64-bit code.

                    myDeviceInterfaceData.cbSize = Marshal.SizeOf(myDeviceInterfaceData)

                    ' ***
                    '  API function: SetupDiEnumDeviceInterfaces
                    '  http://msdn.microsoft.com/en-us/library/windows/hardware/ff551015(v=vs.85).aspx
                    '
                    '  Purpose:  Enumerates the device interfaces that are contained in a device information set.
                    '
                    '  Accepts:
                    '  A pointer to a DEVICE_INFO_SET structure. Returned from SetupDiGetClassDevs
                    '
                    '  A pointer to an SP_DEVINFO_DATA structure that specifies a device information element in DeviceInfoSet.
                    '
                    '  A pointer to a GUID that specifies the device interface class for the requested interface.
                    '
                    '  A zero-based index into the list of interfaces in the device information set.
                    '
                    '  A pointer to a caller-allocated buffer that contains, on return, a completed SP_DEVICE_INTERFACE_DATA structure
                    '  that identifies an interface that meets the search parameters.
                    ' ***

                    success = SetupDiEnumDeviceInterfaces(deviceInfoSet, IntPtr.Zero, myGuid, memberIndex, myDeviceInterfaceData)

                    ' Any failure ends the loop. When the set is exhausted, the call reports that
                    ' there are no more items.
                    If Not success Then
                        lastDevice = True

                    Else
                        ' Find out the buffersize for the device details.
                        ' The first call returns an error condition, and passes bufferSize the buffer size.
                        SetupDiGetDeviceInterfaceDetail(deviceInfoSet, myDeviceInterfaceData, IntPtr.Zero, 0, bufferSize, IntPtr.Zero)

                        ' ***
                        '  API function:  SetupDiGetDeviceInterfaceDetail
                        '  http://msdn.microsoft.com/en-us/library/windows/hardware/ff551120(v=vs.85).aspx
                        '
                        '  Purpose:   Returns an SP_DEVICE_INTERFACE_DETAIL_DATA structure
                        '  containing information about a device.
                        '  To retrieve the information, call this function twice.
                        '
                        '  The first time returns the size of the structure.
                        '
                        '  Then, allocate a buffer big enough to hold the requested structure.
                        '  Call the function again to fill the buffer with the data.
                        '
                        '  Accepts:

                        '  A pointer to a DEVICE_INFO_SET structure.
                        '  Returned from SetupDiGetClassDevs.

                        '  A pointer to an SP_DEVICE_INTERFACE_DATA structure that specifies a device interface in DeviceInfoSet.
                        '  Returned from SetupDiEnumDeviceInterfaces
                        '
                        '  A pointer to a caller-allocated buffer that contains a completed SP_DEVICE_INTERFACE_DETAIL_DATA structure
                        '  that contains information about the specified interface.

                        '  The size of the SP_DEVICE_INTERFACE_DETAIL_DATA structure.

                        '  Optionally returns the required buffer size. Not used.

                        '  Optionally returns the SP_DEVINFO_DATA structure. Not used.
                        ' ***
                        ' Allocate memory for the SP_DEVICE_INTERFACE_DETAIL_DATA structure using the returned buffer size.

                        detailDataBuffer = Marshal.AllocHGlobal(bufferSize)

                        ' Store cbSize in the first bytes of the array. The number of bytes varies with 32- and 64-bit systems.
                        Marshal.WriteInt32(detailDataBuffer, IIf(IntPtr.Size = 4, 4 + Marshal.SystemDefaultCharSize, 8))

                        ' Call SetupDiGetDeviceInterfaceDetail again.
                        ' This time, pass a pointer to DetailDataBuffer
                        ' and the returned required buffer size.
                        success = SetupDiGetDeviceInterfaceDetail(deviceInfoSet, myDeviceInterfaceData, detailDataBuffer, bufferSize, bufferSize, IntPtr.Zero)

                        ' Skip over cbsize (4 bytes) to get the address of the devicePathName.

                        Dim pDevicePathName As New IntPtr(detailDataBuffer.ToInt64 + 4)


                        ' Get the String containing the devicePathName.
                        Dim devicePathName As String
                        ' PtrToStringAuto uses the same character width as the CharSet.Auto import
                        ' and stops at the null terminator. The path starts at offset 4 on both
                        ' 32-bit and 64-bit, while cbSize is 6 on 32-bit Unicode (4 + 2) and 8 on
                        ' 64-bit because of padding.
                        If success Then devicePathName = Marshal.PtrToStringAuto(pDevicePathName)


                        ' The first path is stored without a duplicate check because the list is
                        ' still empty. A failed second call (the device went away) leaves no path.
                        If Not success Then
                        ElseIf chk < 1 Then
                            pathname(chk) = devicePathName
                            chk = chk + 1
                        Else
                            Dim i As Integer = 0

                            Dim isthere As Boolean = False


                            ' Skip path names that are already in the list.
                            For i = 0 To chk - 1 Step 1

                                ' A path already in the list is skipped, so a device reported
                                ' under several interface entries is counted once.
                                If (pathname(i) = devicePathName) Then

                                    isthere = True
                                    Exit For

                                End If
                            Next
                            If (isthere) Then
                                isthere = True

                            Else
                                pathname(chk) = devicePathName
                                chk = chk + 1
                            End If

                        End If
                        ' Freed on each pass because every interface gets its own buffer, sized by
                        ' the first detail call.
                        Marshal.FreeHGlobal(detailDataBuffer)
                        detailDataBuffer = IntPtr.Zero


                        ' Advances only after a successful enumeration. The loop ends at the first
                        ' index that fails.
                        memberIndex = memberIndex + 1

                    End If
                Loop Until (lastDevice = True)

                ' Releases the set from SetupDiGetClassDevs once enumeration has finished.
                SetupDiDestroyDeviceInfoList(deviceInfoSet)

                ' This is the number of distinct paths written to pathname(0) through pathname(chk
                ' - 1), and 0 when no device is present.
                Return chk

            Catch ex As Exception
                Marshal.FreeHGlobal(detailDataBuffer)
                SetupDiDestroyDeviceInfoList(deviceInfoSet)
                Throw


            End Try
        End Function


    End Class
End Namespace
