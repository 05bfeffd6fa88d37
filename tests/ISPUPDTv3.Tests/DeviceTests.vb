Imports ISPUPDT_v3

''' <summary>The unit reached through 001's own calls, as the update and version jobs reach it.</summary>
Public Class DeviceTests

    Private Shared Sub WithDriver(ByVal driver As String, ByVal action As Action)
        Environment.SetEnvironmentVariable("ISPSTUB_DRIVER", driver)
        Try
            UiThread.Run(action)
        Finally
            Environment.SetEnvironmentVariable("ISPSTUB_DRIVER", Nothing)
        End Try
    End Sub

    ' The older driver: USBcheck opens \\.\ISP3USBK0 with CreateFileA, and the version command
    ' goes through WriteFile/ReadFile on that handle.
    <Fact>
    Public Sub OlderDriver_VersionAndRevisionRead()
        WithDriver("legacy", Sub()
                                 Dim form As New frmUpDate()
                                 Try
                                     Assert.Equal(0, form.GetISPVER_REV(1))
                                     Assert.Equal(1, Module1.flg_USBDriver)
                                     Assert.Equal("0000BB00", Module1.up_ISP_nowRev.Substring(0, 8))
                                     Assert.Equal("2.40", Module1.up_ISP_nowVer.Substring(11, 4))
                                     Assert.NotEqual(0, Module1.CloseHandle(Module1.hDeviceHandle))
                                 Finally
                                     Module1.gOpen = 0
                                     form.Dispose()
                                 End Try
                             End Sub)
    End Sub

    ' A read with no reply queued times out after the pipe timeout (as BootStart's drain read
    ' does); the handles stay open and the next command is answered.
    <Fact>
    Public Sub WinUsb_ReadWithNothingQueued_TimesOutAndKeepsHandles()
        WithDriver("winusb", Sub()
                                 Dim form As New frmUpDate()
                                 Try
                                     Assert.Equal(0, Module1.USBcheck())
                                     Dim dev As devInfo = Module1.USB_Device(0).USB_DevInfo
                                     Assert.Equal(0, Module1.SetPipeTimeout_WinUSB(dev, dev.cmd_InPipe, 300))
                                     Dim got As Integer
                                     Dim watch = Diagnostics.Stopwatch.StartNew()
                                     Assert.Equal(1, Module1.Usb_RxBulk_WinUSB(Module1.USB_Device(0).USB_DevInfo, dev.cmd_InPipe, Module1.rxbuf, 4, got))
                                     Assert.InRange(watch.ElapsedMilliseconds, 250, 3000)
                                     Assert.Equal(0, got)
                                     Assert.Equal(0, form.GetISPVER_REV(1))
                                     Assert.Equal("0000BB00", Module1.up_ISP_nowRev.Substring(0, 8))
                                 Finally
                                     Module1.CloseHandles_WinUSB()
                                     form.Dispose()
                                 End Try
                             End Sub)
    End Sub

End Class
