''' <summary>
''' Pairs a devInfo connection record with the device's serial number.
''' </summary>
Structure Device
    Public USB_DevInfo As devInfo
    Public SerialNo As String
End Structure
