Class SPIFlashPageClass
    Friend Sub New(index As Integer)
        SetTxData(index)
    End Sub

    ''' <summary>
    ''' Fills 29 bytes, gbTxbuf(index) to gbTxbuf(index + 28), which are bytes 14 to 42 of the
    ''' second page parameter block. The layout is that of the other series, high byte first,
    ''' with the ASP lock bits (NVLB) in byte 16 and the security flag in byte 30.
    ''' </summary>
    Private Sub SetTxData(index As Integer)
        Dim bufx As Long

        With DAT(infoCPU.IndexCPU)
            gbTxbuf(index + 0) = .Type
            gbTxbuf(index + 1) = .Loop_Type
            gbTxbuf(index + 2) = frmMain.MainForm.SPIFlashConfig.ASP.NVLB
            gbTxbuf(index + 3) = .H8DF_block
            SetLong(index + 4, .H8DF_G)

            If sLeft(.BaudRate, 3) = "slc" Then
                bufx = Get_baudrate()
            Else
                bufx = Math.Min(CLng(Convert0x(.BaudRate)), &HFFFF&)
            End If
            gbTxbuf(index + 8) = CByte((bufx >> 8) And &HFF)
            gbTxbuf(index + 9) = CByte(bufx And &HFF)
            gbTxbuf(index + 10) = .Ispkind
            gbTxbuf(index + 11) = .MRomPattern

            ' Device codes: a "0x" code sends its number, any other the code of its first
            ' character.
            Dim codes() As String = {.dev_code0, .dev_code1, .dev_code2, .dev_code3}
            For i As Integer = 0 To 3
                Dim x As Object = Convert0x(codes(i))
                If TypeOf x Is String Then
                    gbTxbuf(index + 12 + i) = CByte(Asc(Trim(x)))
                ElseIf sLeft(codes(i), 2) <> "0x" Then
                    gbTxbuf(index + 12 + i) = CByte(Asc(CStr(x)))
                Else
                    gbTxbuf(index + 12 + i) = CByte(x)
                End If
            Next

            gbTxbuf(index + 16) = CByte(If(gSecuFlg, 1, 0))
            gbTxbuf(index + 17) = .hisuu
            gbTxbuf(index + 18) = .teibai0
            gbTxbuf(index + 19) = .teibai1
            SetLong(index + 20, .start_adr)

            bufx = .offsetDATA
            If bufx < 0 Then
                bufx = bufx + &H100000000L
            End If
            SetLong(index + 24, bufx)
        End With

        gbTxbuf(index + 28) = &H0

    End Sub

    Private Sub SetLong(index As Integer, value As Long)
        gbTxbuf(index + 0) = CByte((value >> 24) And &HFF)
        gbTxbuf(index + 1) = CByte((value >> 16) And &HFF)
        gbTxbuf(index + 2) = CByte((value >> 8) And &HFF)
        gbTxbuf(index + 3) = CByte(value And &HFF)
    End Sub

End Class
