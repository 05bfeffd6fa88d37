Imports ISP300Host_v3

''' <summary>
''' The classes that 002's page parameters hand on to: SPIFlashPageClass (bytes 14 to 42 of the
''' second block) and FunctionsNuvoton (where a Nuvoton region lies), through Module1's
''' file2Buffer, DatCnt and TransData_P2 as a write runs them.
''' </summary>
Public Class ClassTests

    Private Shared Function Cpu(ByVal name As String, ByVal series As Integer, ByVal kind As Byte) As Module1.Cpudata
        Dim c As New Module1.Cpudata
        c.Name_A = name
        c.Fam_Name = "TEST"
        c.size = &H20000
        c.Use_flg = CByte(series)
        c.Ispkind = kind
        c.BaudRate = "0"
        c.dev_code0 = "0x00" : c.dev_code1 = "0x00" : c.dev_code2 = "0x00" : c.dev_code3 = "0x00"
        Return c
    End Function

    Private Shared Sub Selects(ByVal c As Module1.Cpudata)
        DAT = {c}
        infoCPU = New clsBasicSub()
        CpuSeries = c.Use_flg
        giOffset = CInt(c.offsetROM)
        giSize = CULng(c.size)
    End Sub

    Private Shared Function Block2(ByVal first As Integer, ByVal count As Integer) As Byte()
        TransData_P2(&H31, New Byte(15) {}, 0, 0, 0, 0)
        Return gbTxbuf.Skip(first).Take(count).ToArray()
    End Function

    ' SPI flash: bytes 14 to 42 carry the CPU's row, the ASP lock bits (16) and the security
    ' flag (30), for a plain kind and one with a negative (folded) data address.
    <Fact>
    Public Sub SPIFlashPage_FillsBytes14To42()
        UiThread.Run(Sub()
                         frmMain.MainForm = New frmMain()
                         frmMain.MainForm.SPIFlashConfig.ASP.NVLB = &H5A

                         Dim c = Cpu("SPI-A", CPU_SERIES_SPIFlash, CPU_KIND_SPIFlash)
                         c.Type = &H21 : c.Loop_Type = 2 : c.H8DF_block = 3 : c.H8DF_G = &H1020304
                         c.BaudRate = "0x1C200" : c.MRomPattern = 7
                         c.dev_code0 = "0xEF" : c.dev_code1 = "A" : c.dev_code2 = "12" : c.dev_code3 = "0x40"
                         c.hisuu = 9 : c.teibai0 = 10 : c.teibai1 = 11 : c.start_adr = &H12345678 : c.offsetDATA = &H100
                         Selects(c)
                         gSecuFlg = True
                         Assert.Equal(New Byte() {&H21, 2, &H5A, 3, 1, 2, 3, 4, &HFF, &HFF, CPU_KIND_SPIFlash, 7,
                                                  &HEF, Asc("A"), Asc("1"), &H40, 1, 9, 10, 11,
                                                  &H12, &H34, &H56, &H78, 0, 0, 1, 0, 0}, Block2(14, 29))

                         c = Cpu("SPI-B", CPU_SERIES_SPIFlash, CPU_KIND_SPIFlash2)
                         c.BaudRate = "9600" : c.offsetDATA = -&H8000
                         Selects(c)
                         gSecuFlg = False
                         Dim b = Block2(14, 29)
                         Assert.Equal(New Byte() {&H25, &H80}, b.Skip(8).Take(2).ToArray())
                         Assert.Equal(0, b(16))
                         Assert.Equal(New Byte() {&HFF, &HFF, &H80, 0}, b.Skip(24).Take(4).ToArray())
                         frmMain.MainForm = Nothing
                     End Sub)
    End Sub

    ' Nuvoton: a "#" CPU is the data flash from DFBA, one starting with a space the program
    ' flash below it; the file loaded by file2Buffer starts at the DatCnt index, and the page
    ' parameters give the region's size and start.
    <Fact>
    Public Sub Nuvoton_RegionFollowsDFBA()
        Dim file = IO.Path.GetTempFileName()
        Try
            gNuvDFBA = &H1F000
            ' Eight bytes 11..88 at &H1F100 (data flash) and at &H200 (program flash).
            For Each t In {New With {.Name = "#NUC-DF", .Adr = &H1F100, .Cnt = &H100L, .Size = &H1000L, .Start = &H1F000L},
                           New With {.Name = " NUC-AP", .Adr = &H200, .Cnt = &H200L, .Size = &H1F000L, .Start = &H0L}}
                Dim rec = String.Format("{0:X2}{1:X6}1122334455667788", 12, t.Adr)
                Dim sum = 0
                For i = 0 To rec.Length - 1 Step 2
                    sum += Convert.ToInt32(rec.Substring(i, 2), 16)
                Next
                IO.File.WriteAllText(file, "S2" & rec & (Not sum And &HFF).ToString("X2") & vbCrLf & "S804000000FB" & vbCrLf)

                Selects(Cpu(t.Name, CPU_SERIES_Nuvoton, CPU_KIND_Nuvoton))
                Dim resp As Short, endadr As Integer
                ClrBuf(gbDataBuf(0), &H40000, &HFF)
                file2Buffer(resp, file, endadr)
                Assert.Equal(0, resp)

                Assert.Equal(t.Cnt, DatCnt())
                Assert.Equal(&H11, gbDataBuf(CInt(DatCnt())))
                Assert.Equal(&H88, gbDataBuf(CInt(DatCnt()) + 7))
                Dim nvt As New FunctionsNuvoton
                Assert.Equal(t.Size - 1, nvt.DFBAToEndAdr(DAT(0)))
                Assert.Equal(CInt(4 - t.Cnt / 1024), nvt.DFBAToMemNeed(4, DAT(0)))

                Dim b = Block2(2, 8)
                Assert.Equal(BitConverter.GetBytes(CUInt(t.Size)).Reverse(), b.Take(4))
                Assert.Equal(BitConverter.GetBytes(CUInt(t.Start)).Reverse(), b.Skip(4))
            Next
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
