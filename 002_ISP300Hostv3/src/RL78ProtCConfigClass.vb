''' <summary>
''' The 256-byte configuration block of RL78 protocol C, built from RL78ProtCConfig.Param in the
''' order of ConfigAreaEnum. A flag is 1 when set, 0 when not; the block numbers go high byte
''' first; the bytes past CMPR keep curtUnusedByte.
''' </summary>
Friend Class RL78ProtCConfigClass
    Public data() As Byte

    Enum ConfigAreaEnum
        ConfEnable = 0
        AllErase = 1
        FSWFlg = 2
        FSWS = 3 '2bytes
        FSWE = 5 '2bytes
        FSWC = 7
        FSPR = 8
        FRPFlg = 9
        FRPS = 10 '2bytes
        FRPE = 12 '2bytes
        SWPR = 14
        SCRFlg = 15
        IDEN = 16
        Id = 17 '10bytes
        SEPR = 27
        WRPR = 28
        BTPR = 29
        IFPR = 30
        EOPFlg = 31
        EXOP = 32 '13bytes
        CMPR = 45
    End Enum

    Friend Sub New()
        ReDim data(&HFF)
        For i As Integer = 0 To &HFF
            data(i) = curtUnusedByte
        Next

        With RL78ProtCConfig.Param
            SetFlag(ConfigAreaEnum.ConfEnable, .ConfEnable)
            SetFlag(ConfigAreaEnum.AllErase, .AllErase)
            SetFlag(ConfigAreaEnum.FSWFlg, .FSWFlg)
            .FSWS.CopyTo(data, ConfigAreaEnum.FSWS)
            .FSWE.CopyTo(data, ConfigAreaEnum.FSWE)
            SetFlag(ConfigAreaEnum.FSWC, .FSWC)
            SetFlag(ConfigAreaEnum.FSPR, .FSPR)
            SetFlag(ConfigAreaEnum.FRPFlg, .FRPFlg)
            .FRPS.CopyTo(data, ConfigAreaEnum.FRPS)
            .FRPE.CopyTo(data, ConfigAreaEnum.FRPE)
            SetFlag(ConfigAreaEnum.SWPR, .SWPR)
            SetFlag(ConfigAreaEnum.SCRFlg, .SCRFlg)
            SetFlag(ConfigAreaEnum.IDEN, .IDEN)
            .Id.CopyTo(data, ConfigAreaEnum.Id)
            SetFlag(ConfigAreaEnum.SEPR, .SEPR)
            SetFlag(ConfigAreaEnum.WRPR, .WRPR)
            SetFlag(ConfigAreaEnum.BTPR, .BTPR)
            SetFlag(ConfigAreaEnum.IFPR, .IFPR)
            SetFlag(ConfigAreaEnum.EOPFlg, .EOPFlg)
            .EXOP.CopyTo(data, ConfigAreaEnum.EXOP)
            SetFlag(ConfigAreaEnum.CMPR, .CMPR)
        End With
    End Sub

    Private Sub SetFlag(ByVal area As ConfigAreaEnum, ByVal flg As Boolean)
        data(area) = CByte(If(flg, 1, 0))
    End Sub

End Class
