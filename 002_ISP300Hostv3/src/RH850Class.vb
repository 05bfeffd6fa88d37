''' <summary>
''' Holds RH850 device settings: a 16-byte ID and a display structure of option, security and ID
''' choices, all starting at 0xFF or False. IdInit returns only the ID parts to those defaults and
''' leaves the other settings alone.
''' </summary>
<Serializable()>
Public Class RH850Class
    Inherits ConfigBase
    Implements IIdInit

    ' RH850 ID
    Public RHId(15) As Byte

    ' RH850 setting
    Public ConfEnable As Boolean

#Region "Class operation display"

    <Serializable()>
    Public Structure RH850ConfDisp
        Public LockBit As Boolean
        Public Otp As Boolean
        Public OpbtEnable As Boolean
        Public OpbtList As List(Of List(Of Byte))
        Public SecurityEnable As Boolean
        Public CommandProtection As Boolean
        Public BlockErasure As Boolean
        Public Programming As Boolean
        Public [Read] As Boolean
        Public IdSettingEnable As Boolean
        Public Id As List(Of Byte)
        Public Connection As Boolean
    End Structure
    Public Disp As RH850ConfDisp

#End Region

    Public Sub New()

        For Cnt As Integer = 0 To 15
            RHId(Cnt) = &HFF
        Next

        ConfEnable = False

        Disp.LockBit = False
        Disp.Otp = False
        Disp.OpbtEnable = False

        Dim BufArray As New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF}

        ' All eight entries refer to the same BufArray list, so changing bytes in one entry in
        ' place changes every entry. To change one entry alone, replace it with a new list.
        Disp.OpbtList = New List(Of List(Of Byte)) From {BufArray, BufArray, BufArray, BufArray, BufArray, BufArray, BufArray, BufArray}

        Disp.SecurityEnable = False
        Disp.CommandProtection = False
        Disp.BlockErasure = False
        Disp.Programming = False
        Disp.Read = False

        Disp.IdSettingEnable = False
        Disp.Id = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

        Disp.Connection = False

    End Sub

    ''' <summary>
    ''' Resets both RHId and Disp.Id, and gives Disp.Id a fresh list rather than refilling the old
    ''' one.
    ''' </summary>
    Public Sub IdInit() Implements IIdInit.IdInit
        For cnt As Integer = 0 To 15
            RHId(cnt) = &HFF
        Next
        Disp.IdSettingEnable = False
        Disp.Id = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
    End Sub

End Class
