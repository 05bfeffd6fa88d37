''' <summary>
''' RH850のコンフィグ情報クラス
''' </summary>
Friend Class RH850ConfigClass

    Inherits RV40FOptByteClass

    Friend Sub New()
        MyBase.New(65)
        Try
            '現在設定されているコンフィグ状態を取得します
            Me.GetConfigurationData()

        Catch ex As Exception
            ' Any failure while reading the settings is reported with this one message.
            Throw New Exception("Read Error Configuration Data")
        End Try
    End Sub
    ''' <summary>
    '''　リードしたコンフィグ状態をクラスにセットします
    ''' </summary>
    Private Sub GetConfigurationData()

        ' Settings come from the shared RH850Config object, not from a parameter.
        Dim conf As RH850ConfigParameterClass = RH850Config.Param

        ' Flags are stored inverted in this block: 0 means set, 1 means unset.
        If RH850Config.Param.ConfigFlg Then
            'Lock Bit
            data(58) = CByte(If(conf.LockBitFlg, 0, 1))

            'OTP
            data(57) = CByte(If(conf.OTPFlg, 0, 1))

            'OPBT
            data(74) = CByte(If(conf.OPBTFlg, 0, 1))

            Dim idx As Integer = 0

            ' Eight OPBT entries of four bytes fill data(8) to data(39); longer lists would run
            ' into the ID area at 40.
            For Each itemx As List(Of Byte) In conf.OPBT
                For Each itemy As Byte In itemx
                    data(8 + idx) = itemy
                    idx += 1
                Next
            Next

            idx = 0
            ' Sixteen ID bytes fill data(40) to data(55).
            For Each itemx As Byte In conf.ID
                data(40 + idx) = itemx
                idx += 1
            Next

            If conf.SecurityFlg Then
                If conf.ProtectionMode = RH850ConfigParameterClass.ProtectionModeEnum.CommandProtectionMode Then
                    data(3) = 1
                    data(0) = CByte(If(conf.CommandProtect.Erasure, 0, 1))
                    data(1) = CByte(If(conf.CommandProtect.Write, 0, 1))
                    data(2) = CByte(If(conf.CommandProtect.Read, 0, 1))
                Else
                    ' ID authentication clears all four protection bytes.
                    data(3) = 0
                    data(0) = 0
                    data(1) = 0
                    data(2) = 0
                End If

                If conf.IDFlg Then
                    data(75) = 0
                Else
                    data(75) = 1
                End If

            Else
                ' Without security every protection byte and the ID flag read as unset.
                data(3) = 1
                data(0) = 1
                data(1) = 1
                data(2) = 1
                data(75) = 1
            End If

            data(4) = CByte(If(conf.Inhibition, 0, 1))

        Else
            data(0) = 1
            data(1) = 1
            data(2) = 1
            data(3) = 1
            data(4) = 1

            data(57) = 1
            data(58) = 1
            data(74) = 1
            data(75) = 1

        End If

        ' These bytes are written as 1 whatever the settings.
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
            ' The sum runs last so it covers every byte written above; sum is not cleared here,
            ' and only the constructor calls this method.
            sum = sum + di
        Next
    End Sub
End Class
