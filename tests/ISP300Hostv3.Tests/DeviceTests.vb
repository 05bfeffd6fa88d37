Imports System.IO
Imports ISP300Host_v3

''' <summary>Units found and read through 002's own Module1 calls.</summary>
Public Class DeviceTests

    ' Two units: OpenAnyHandles_WinUSB sorts them by serial number (unit 2 answers STUB00010,
    ' unit 1 STUB00030), and each later command reaches the unit of its slot.
    <Fact>
    Public Sub TwoUnits_FoundSortedBySerialNumber_EachAnswers()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ispunits" & Guid.NewGuid().ToString("N"))
        ' Setup bytes for unit 2 only; unit 1 gets no setup file, so its setup reads back as
        ' zeros.
        Dim setup() As Byte = {1, 1, 0, 2, 1, 0, 0, 1, 0, 0, 0, 0, 0, 0, 0, 0}
        Directory.CreateDirectory(Path.Combine(dir, "unit2"))
        File.WriteAllBytes(Path.Combine(dir, "unit2", "setup"), setup)
        ' Both variables are set before OpenAnyHandles_WinUSB runs, so the units it finds keep
        ' their files under dir and there are two of them.
        Environment.SetEnvironmentVariable("ISPSTUB_DIR", dir)
        Environment.SetEnvironmentVariable("ISPSTUB_UNITS", "2")
        Try
            UiThread.Run(Sub()
                             Dim found As Integer
                             Try
                                 ' A return of 0 is success, and found receives the number of
                                 ' units opened.
                                 Assert.Equal(0, Module1.OpenAnyHandles_WinUSB(found))
                                 Assert.Equal(2, found)
                                 ' Slot order follows the serial numbers, not the unit numbers:
                                 ' unit 2 (STUB00010) is slot 0 and unit 1 (STUB00030) is slot 1.
                                 Assert.Equal("STUB00010", Module1.USB_Device(0).SerialNo)
                                 Assert.Equal("STUB00030", Module1.USB_Device(1).SerialNo)

                                 ' Slot 1 is unit 1, which has no setup file, so GetSetup fills 16
                                 ' zero bytes.
                                 Module1.currentDevIndex = 1
                                 Assert.Equal(0, Module1.GetISPVER_REV(0))
                                 Assert.Equal("0000BB00", Module1.ISP_nowRev.Substring(0, 8))
                                 Assert.Equal(0, Module1.GetSetup(0, 16))
                                 Assert.Equal(New Byte(15) {}, Module1.gbSetupstr.Take(16).ToArray())

                                 ' Slot 0 is unit 2, so its setup file written above comes back
                                 ' byte for byte.
                                 Module1.currentDevIndex = 0
                                 Assert.Equal(0, Module1.GetSetup(0, 16))
                                 Assert.Equal(setup, Module1.gbSetupstr.Take(16).ToArray())

                                 ' Each unit's read pipe gets the 3 s timeout; a job's own timeout
                                 ' reaches both pipes of the unit it opens.
                                 Dim usb As New WinUsbDemo.WinUsbDevice, ms As UInteger
                                 For Each d In Module1.USB_Device.Take(2)
                                     usb.GetPipePolicy(d.USB_DevInfo, d.USB_DevInfo.cmd_InPipe, 3, ms)
                                     Assert.Equal(3000UI, ms)
                                 Next
                                 ' 768000 is the job's own timeout, which then replaces the 3000
                                 ' ms on both pipes of slot 0.
                                 Assert.Equal(0, Module1.open_USB(0, 768000))
                                 Dim dev = Module1.USB_Device(0).USB_DevInfo
                                 For Each pipe In {dev.cmd_InPipe, dev.cmd_OutPipe}
                                     usb.GetPipePolicy(dev, pipe, 3, ms)
                                     Assert.Equal(768000UI, ms)
                                 Next
                             Finally
                                 ' The handles close even if an assertion fails, so later tests
                                 ' can open the units again.
                                 Module1.CloseHandles_WinUSB()
                             End Try
                         End Sub)
        Finally
            ' The variables are cleared and the directory removed, so other tests do not inherit
            ' this two-unit setup.
            Environment.SetEnvironmentVariable("ISPSTUB_DIR", Nothing)
            Environment.SetEnvironmentVariable("ISPSTUB_UNITS", Nothing)
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
