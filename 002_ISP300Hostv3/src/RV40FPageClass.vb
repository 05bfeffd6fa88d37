''' <summary>
''' Writes a thirteen-byte block into the shared gbTxbuf, from index through index+12, using the CPU
''' record DAT(infoCPU.IndexCPU). For an RXv2-kind CPU, the block starts with &amp;HC1 or &amp;HC2
''' depending on Type. It then holds the config checkbox, whether any gbDataBuf byte in the program
''' range differs from curtUnusedByte, the lock-bit checkbox and the endianness choice. Any other
''' CPU gets &amp;H41, ConfigFlg and LockBitFlg from RH850Config.Param, and zeros in place of those
''' values. Both cases then write curtUnusedByte, the big-endian 16-bit length 128×2^byte_type
''' (byte_type 3 gives 1024, stored as 04 00), the big-endian 32-bit offsetDATA and a closing zero.
''' </summary>
Class RV40FPageClass
    Friend Sub New(index As Integer)
        SetTxData(index)
    End Sub

    Private Sub SetTxData(index As Integer)

        Dim pgmLen As Int64
        Dim pgmad As Int64

        If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RXv2 Then
            If DAT(infoCPU.IndexCPU).Type = &HC1 Then
                'R7F701503の場合
                gbTxbuf(index + 0) = &HC1
            Else
                gbTxbuf(index + 0) = &HC2
            End If

            gbTxbuf(index + 1) = CType(If(frmMain.MainForm.chkRXv2Cfg.Checked, 1, 0), Byte)
            pgmad = DAT(infoCPU.IndexCPU).Pgmadr - (DAT(infoCPU.IndexCPU).offsetROM Xor &HFFFFFFFF00000000) + &H100
            pgmLen = DAT(infoCPU.IndexCPU).PgmLen + pgmad - 1
            Dim isUsed As Boolean = False
            For i As Int64 = pgmad To pgmLen
                If gbDataBuf(i) <> curtUnusedByte Then
                    isUsed = True
                    Exit For
                End If
            Next
            gbTxbuf(index + 2) = CType(If(isUsed, 1, 0), Byte)
            gbTxbuf(index + 3) = (If(frmMain.MainForm.RXv2LBCheckBox.Checked, 1, 0))
            'little endian
            gbTxbuf(index + 4) = (If(frmMain.MainForm.RXv2LittleEndianRadioButton.Checked, 1, 0))

        Else
            gbTxbuf(index + 0) = &H41
            'コンフィグレーション指標(1:実施,0:未実施)
            gbTxbuf(index + 1) = CType(If(RH850Config.Param.ConfigFlg, 1, 0), Byte)
            gbTxbuf(index + 2) = &H0
            'アンロック・ロック(0:アンロック,1:ロック)
            gbTxbuf(index + 3) = (If(RH850Config.Param.LockBitFlg, 1, 0))
            gbTxbuf(index + 4) = &H0
        End If

        gbTxbuf(index + 5) = curtUnusedByte

        pgmLen = 128 * (2 ^ DAT(infoCPU.IndexCPU).byte_type)

        gbTxbuf(index + 6) = CType((pgmLen >> 8) And &HFF, Byte)
        gbTxbuf(index + 7) = CType(pgmLen And &HFF, Byte)

        pgmad = DAT(infoCPU.IndexCPU).offsetDATA
        gbTxbuf(index + 8) = CType((pgmad >> 24) And &HFF, Byte)
        gbTxbuf(index + 9) = CType((pgmad >> 16) And &HFF, Byte)
        gbTxbuf(index + 10) = CType((pgmad >> 8) And &HFF, Byte)
        gbTxbuf(index + 11) = CType((pgmad >> 0) And &HFF, Byte)


        gbTxbuf(index + 12) = &H0

    End Sub

End Class
