' Gathers one settings object per device family into a single serializable object that is saved
' and loaded as a unit. Reload reads the current CPU entry, DAT(infoCPU.IndexCPU), and calls
' Reload on only the matching settings object, which raises that object's ReloadConfig event.
' IdInit resets ID data on a fixed subset of those objects. Every field is built by its default
' constructor, so none is Nothing after construction.
Option Explicit On

'◆WatchThisCodeChange: ConfigClassのメンバー(要素)を増加させたらここでもメンバーを追加してください。
<Serializable()> _
Public Class ConfigSaveClass : Implements IConfig
    Implements IIdInit

    Public SPIFlashConfig As New SPIFlashClass
    Public MBConfig As New MBClass
    Public IICConfig As New IICClass
    Public STConfig As New STClass
    Public TX03Config As New TX03Class
    Public GenericConfig As New GenericClass
    Public SHConfig As New SHClass 'Rev5.61
    Public RH850ConfigData As New RH850Class
    Public RL78ProtCConfig As New RL78ProtCClass
    Public RAConfigData As New RAClass
    Public RA_M33ConfigData As New RA_M33Class
    Public RXv2Config As New RXv2Class 'Rev6.00
    Public ML74Config As New ML74Class
    Public PanaConfig As New PanaClass
    Public RXConfig As New RXClass
    Public uPConfig As New uPClass
    Public NuvotonConfig As New NuvotonClass
    Public NuvotonM4xxConfigData As New NuvotonM4xxClass
    Public N8051Config As New N8051Class
    Public PACConfig As New PACClass
    Public MSPConfig As New MSPClass

    '一応ここ
    Public Sub Reload() Implements IConfig.Reload
        ' Use_flg picks the family, and where families share a flag, Ispkind picks the settings
        ' object. Only the chosen object raises its event, and an unknown flag falls to Case Else,
        ' so nothing reloads.
        Select Case DAT(infoCPU.IndexCPU).Use_flg
            Case &H1 'SH
                SHConfig.Reload()
            Case &H2 'TX
                TX03Config.Reload()
            Case &H3 'RX 02.04 add  Rev4.12
                RXConfig.Reload()
            Case &H11 'RA
                ' Any Ispkind other than CPU_KIND_RA under flag &H11 goes to RA_M33ConfigData.
                If (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RA) Then
                    RAConfigData.Reload()
                Else
                    RA_M33ConfigData.Reload()
                End If
            Case &H4 'M16C, R8C MB 'Rev4.50
                MBConfig.Reload()
            Case &H5 '16F
                If (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RL78_ProtC) Then 'Rev.4.40 uPD78f054対応
                    RL78ProtCConfig.Reload()
                Else
                    uPConfig.Reload()
                End If
            Case &H6 '78K0R 'Rev4.01
                ' Flags &H2, &H6 and &HA all reload TX03Config, so those families share one
                ' settings object and one event.
                TX03Config.Reload()
            Case &H7 'AN 02.04 Rev4.13
                PanaConfig.Reload()
            Case &H8 'GENERIC
                GenericConfig.Reload() 'Rev.4.70
            Case &H9 'STM8xx Rev5.21
                STConfig.Reload()
            Case &HA '78K0 04.03
                TX03Config.Reload()
            Case &HC 'IIC
                IICConfig.Reload()
            Case &HB 'MB/SPI FLASH
                If (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_SPIFlash) Then 'Rev5.50 971用に追加
                    ' CPU_KIND_SPIFlash and CPU_KIND_SPIFlash3 both use MBConfig, and only
                    ' CPU_KIND_SPIFlash2 uses SPIFlashConfig. Any other kind under &HB reloads
                    ' nothing.
                    MBConfig.Reload()
                ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_SPIFlash2) Then 'ASP
                    SPIFlashConfig.Reload()
                ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_SPIFlash3) Then '990用（2013.11.13 Rev5.55）
                    MBConfig.Reload()
                End If
            Case &HD 'ML74Class 03.19追加 Rev4.20
                ML74Config.Reload()
            Case &HE 'RXv2，RH850
                ' An Ispkind that matches no branch here, or under &HF below, reloads nothing.
                If (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RXv2) Then
                    RXv2Config.Reload()
                ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RH850) Then
                    RH850ConfigData.Reload()
                End If
            Case &HF 'Nuvoton
                If (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_Nuvoton) Then
                    NuvotonConfig.Reload()
                ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_NV_M4xx) Then
                    NuvotonM4xxConfigData.Reload()
                ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_N8051) Then
                    N8051Config.Reload()
                End If
            Case &H10
                PACConfig.Reload() 'PAC (2014.6.30 Rev5.66 追加)
            ' 18 is decimal, that is &H12, one above the RA flag &H11.
            Case 18 'MSP
                MSPConfig.Reload() 'MSP(2014.8.18 Rev5.75 追加)
            Case Else
                'なにもしない
        End Select
    End Sub
    '20160824 Add
    Public Property LoadFlag() As Boolean
        Set(value As Boolean)
            _LoadFlag = value
        End Set
        Get
            Return _LoadFlag
        End Get
    End Property
    ''' <summary>
    ''' Backing field for LoadFlag. It is serialized with the other fields and starts as False.
    ''' </summary>
    Private _LoadFlag As Boolean

    ''' <summary>
    ''' Resets ID data in a fixed order. MBConfig, IICConfig, SHConfig, RA_M33ConfigData,
    ''' NuvotonConfig, N8051Config, PACConfig and MSPConfig are not called and keep their values,
    ''' and for the SPI flash settings only the ASP member is reset.
    ''' </summary>
    Public Sub IdInit() Implements IIdInit.IdInit

        GenericConfig.IdInit()
        TX03Config.IdInit()
        RXConfig.IdInit()
        uPConfig.IdInit()
        PanaConfig.IdInit()
        STConfig.IdInit()
        ML74Config.IdInit()
        RXv2Config.IdInit()
        RH850ConfigData.IdInit()
        RL78ProtCConfig.IdInit()
        SPIFlashConfig.ASP.IdInit()
        NuvotonM4xxConfigData.IdInit()
        RAConfigData.IdInit() 'RA追加 2019.5.23
    End Sub
End Class
