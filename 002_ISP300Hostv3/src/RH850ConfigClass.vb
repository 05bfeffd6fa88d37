''' <summary>
''' RH850のコンフィグ情報クラス
''' </summary>
Friend Class RH850ConfigClass

    Inherits RV40FOptByteClass

    ''' <summary>
    ''' Passes the RH850 CPU type to the base class, then fills the base class's data bytes from the
    ''' shared RH850Config.Param settings.
    ''' </summary>
    Friend Sub New()
        MyBase.New(CPUTypeRV40FEnum.RH850)
        Try
            '現在設定されているコンフィグ状態を取得します
            Me.GetConfigurationData()

        Catch ex As Exception
            ' Any failure while filling data is rethrown as this one generic exception, so callers
            ' only see this message and not the original cause.
            Throw New Exception("Read Error Configuration Data")
        End Try
    End Sub
    ''' <summary>
    '''　リードしたコンフィグ状態をクラスにセットします
    ''' </summary>
    Private Sub GetConfigurationData()

        ' conf refers to the same object as RH850Config.Param, so this method reads the live
        ' settings and does not change them.
        Dim conf As RH850ConfigParameterClass = RH850Config.Param

        ' When ConfigFlg is False, the other settings are ignored and the Else branch writes 1 to
        ' every flag byte.
        If RH850Config.Param.ConfigFlg Then
            'Lock Bit
            data(ConfigAreaEnum.LB) = CByte(If(conf.LockBitFlg, 0, 1))

            'OTP
            data(ConfigAreaEnum.OTP) = CByte(If(conf.OTPFlg, 0, 1))

            'OPBT
            data(ConfigAreaEnum.OPTBF) = CByte(If(conf.OPBTFlg, 0, 1))

            Dim idx As Integer = 0

            ' Flattens the OPBT lists in order from OPB onward; the default of eight lists of four
            ' bytes fills 32 consecutive bytes.
            For Each itemx As List(Of Byte) In conf.OPBT
                For Each itemy As Byte In itemx
                    data(ConfigAreaEnum.OPB + idx) = itemy
                    idx += 1
                Next
            Next

            idx = 0
            ' Copies the ID bytes one after another from OCDID onward; the default ID is sixteen
            ' bytes of &HFF.
            For Each itemx As Byte In conf.ID
                data(ConfigAreaEnum.OCDID + idx) = itemx
                idx += 1
            Next

            ' Command protection mode sets SPIE_or_IDE to 1 and stores the three prohibition flags
            ' inverted, while ID authentication mode writes 0 to all four bytes.
            If conf.SecurityFlg Then
                If conf.ProtectionMode = RH850ConfigParameterClass.ProtectionModeEnum.CommandProtectionMode Then
                    data(ConfigAreaEnum.SPIE_or_IDE) = 1
                    data(ConfigAreaEnum.SEPR) = CByte(If(conf.CommandProtect.Erasure, 0, 1))
                    data(ConfigAreaEnum.WRPR) = CByte(If(conf.CommandProtect.Write, 0, 1))
                    data(ConfigAreaEnum.RDPR) = CByte(If(conf.CommandProtect.Read, 0, 1))
                Else
                    data(ConfigAreaEnum.SPIE_or_IDE) = 0
                    data(ConfigAreaEnum.SEPR) = 0
                    data(ConfigAreaEnum.WRPR) = 0
                    data(ConfigAreaEnum.RDPR) = 0
                End If

                If conf.IDFlg Then
                    data(ConfigAreaEnum.IDF) = 0
                Else
                    data(ConfigAreaEnum.IDF) = 1
                End If

            Else
                ' With security off, these five bytes get the same all-1 values as an unconfigured
                ' device.
                data(ConfigAreaEnum.SPIE_or_IDE) = 1
                data(ConfigAreaEnum.SEPR) = 1
                data(ConfigAreaEnum.WRPR) = 1
                data(ConfigAreaEnum.RDPR) = 1
                data(ConfigAreaEnum.IDF) = 1
            End If

            ' Written whether or not security is on, with Inhibition inverted like the other
            ' flags.
            data(ConfigAreaEnum.SPD_or_SPE) = CByte(If(conf.Inhibition, 0, 1))

        Else
            data(ConfigAreaEnum.SEPR) = 1
            data(ConfigAreaEnum.WRPR) = 1
            data(ConfigAreaEnum.RDPR) = 1
            data(ConfigAreaEnum.SPIE_or_IDE) = 1
            data(ConfigAreaEnum.SPD_or_SPE) = 1

            data(ConfigAreaEnum.OTP) = 1
            data(ConfigAreaEnum.LB) = 1
            data(ConfigAreaEnum.OPTBF) = 1
            data(ConfigAreaEnum.IDF) = 1

        End If

        ' Written after both branches, so these fixed positions hold 1 whatever the configuration.
        data(5) = 1
        data(6) = 1
        data(7) = 1
        data(56) = 1
        data(59) = 1

        '不定値
        For i As Integer = 0 To 3
            data(60 + i) = &HFF
        Next
        '不定値
        For j As Integer = 0 To 7
            data(64 + j) = &HFF
        Next

        data(72) = 1

        'クラスの破棄
        conf = Nothing

        '******************************************************************************************
        'チェックサム
        '******************************************************************************************
        For Each di As Byte In data
            ' sum is not cleared here, so every data byte is added onto whatever value sum held
            ' before this call.
            sum = sum + di
        Next
    End Sub
End Class
