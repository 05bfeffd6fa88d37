Imports System.IO
Imports ISP300Host_v3

''' <summary>
''' Jobs H2-H5 and H15 from the main window, through frmTx as the program joins them, on the
''' device stand-in with one unit that keeps its pages as files under ISPSTUB_DIR.
''' </summary>
Public Class JobTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "isp300jobs" & Guid.NewGuid().ToString("N"))
    Private ReadOnly unitDir As String = Path.Combine(dir, "units", "unit1")
    Private ReadOnly file As String = Path.Combine(dir, "prog.mot")
    Private main As frmMain

    Public Sub New()
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("ISPSTUB_DIR", Path.Combine(dir, "units"))
        Environment.SetEnvironmentVariable("ISPSTUB_LOG", Path.Combine(dir, "unit.log"))
        Environment.SetEnvironmentVariable("ISPSTUB_UNITS", "1")
        Module1.currentBasic = New clsBasic()
        ISP300Host_v3.My.MySettings.Default.AppClose = Nothing
        Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.Run(Sub() main.Close())
        Environment.SetEnvironmentVariable("ISPSTUB_DIR", Nothing)
        Environment.SetEnvironmentVariable("ISPSTUB_LOG", Nothing)
        Directory.Delete(dir, True)
    End Sub

    Private Sub Open()
        UiThread.AnswerDialogs(Sub()
                                   main = ISP300Host_v3.My.MyProject.Forms.frmMain
                                   main.Show()
                               End Sub, Function(f) DialogResult.OK)
    End Sub

    ''' <summary>S2 records of data from address 0, 32 bytes a line, and an S8 end.</summary>
    Private Shared Function SRec(ByVal data() As Byte) As String
        Dim sb As New Text.StringBuilder
        For a As Integer = 0 To data.Length - 1 Step 32
            Dim rec As New List(Of Byte) From {CByte(Math.Min(32, data.Length - a) + 4), CByte(a >> 16 And &HFF), CByte(a >> 8 And &HFF), CByte(a And &HFF)}
            rec.AddRange(data.Skip(a).Take(32))
            sb.Append("S2").Append(String.Concat(rec.Select(Function(b) b.ToString("X2"))))
            sb.Append((Not rec.Sum(Function(b) CInt(b)) And &HFF).ToString("X2")).Append(vbCrLf)
        Next
        Return sb.Append("S804000000FB" & vbCrLf).ToString()
    End Function

    Private Shared Function Pattern(ByVal n As Integer) As Byte()
        Return Enumerable.Range(0, n).Select(Function(i) CByte((i * 7 + 3) And &HFF)).ToArray()
    End Function

    ''' <summary>Chooses the CPU by family and name, the program file and the page, as a user does.</summary>
    Private Sub Choose(ByVal cpu As String, ByVal data() As Byte, ByVal page As Integer)
        IO.File.WriteAllText(file, SRec(data))
        UiThread.Run(Sub()
                         ChooseCpu(main, cpu)
                         main.txtFile.Text = file
                         main.cmbPage.SelectedIndex = page
                     End Sub)
    End Sub

    Private Function Click(ByVal button As Button) As String
        Return String.Join(" || ", UiThread.AnswerDialogs(Sub() button.PerformClick(), AddressOf AnswerJob))
    End Function

    ' H2: erase, write and verify of an S-record file into a page; the unit holds the bytes.
    <Fact>
    Public Sub Write_EndsInVerifyOK_UnitHoldsBytes()
        Dim data = Pattern(1024)
        Choose("GENERIC-256K", data, 2)
        Assert.Contains("Verify OK", Click(main.btnWrite))
        Assert.Equal(data, IO.File.ReadAllBytes(Path.Combine(unitDir, "page02")).Take(1024).ToArray())
        Assert.Equal("Free: 63 / 64", main.lblFree.Text)
    End Sub

    ' H3: verifying the page against a changed file reports the mismatch.
    <Fact>
    Public Sub Verify_ChangedFile_ReportsMismatch()
        Dim data = Pattern(1024)
        Choose("GENERIC-256K", data, 0)
        Assert.Contains("Verify OK", Click(main.btnWrite))
        data(100) = CByte(data(100) Xor &HFF)
        Choose("GENERIC-256K", data, 0)
        Dim seen = Click(main.btnVerify)
        Assert.Contains("Verify Error", seen)
        Assert.DoesNotContain("Verify OK", seen)
    End Sub

    ' H4: erasing the page frees its slots.
    <Fact>
    Public Sub Erase_FreesSlots()
        Choose("GENERIC-256K", Pattern(1024), 1)
        Click(main.btnWrite)
        Assert.Equal("Free: 63 / 64", main.lblFree.Text)
        Click(main.btnErase)
        Assert.Equal("Free: 64 / 64", main.lblFree.Text)
        Assert.False(IO.File.Exists(Path.Combine(unitDir, "page01")))
    End Sub

    ' H5: THRU (page 20 on) writes straight to the target; the generic part is compared on the
    ' host (&H40), the ML62Q1000 part in the unit (&H42).
    <Theory>
    <InlineData("GENERIC-256K", "40 00 14 00 01")>
    <InlineData("ML62Q1000-64K", "42 00 14 00 01")>
    Public Sub Thru_WritesAndVerifies(ByVal cpu As String, ByVal verifyCommand As String)
        Choose(cpu, Pattern(512), 20)
        Assert.Contains("Through Write Success", Click(main.btnWrite))
        Assert.Contains(verifyCommand, IO.File.ReadAllText(Path.Combine(dir, "unit.log")))
    End Sub

    ' H2: a file larger than the free slots is refused before anything is written.
    <Fact>
    Public Sub Write_LargerThanFreeSlots_Refused()
        Dim slots(255) As Byte
        For s As Integer = 0 To 62
            slots(2 * s + 1) = 51
        Next
        Directory.CreateDirectory(unitDir)
        IO.File.WriteAllBytes(Path.Combine(unitDir, "slots"), slots)
        Choose("GENERIC-256K", Pattern(&H40000), 3)
        Assert.Contains("Flash memory Full", Click(main.btnWrite))
        Assert.False(IO.File.Exists(Path.Combine(unitDir, "page03")))

        ' A THRU page is not erased, and nothing is written with a zero clock; each says why.
        Choose("GENERIC-256K", Pattern(16), 20)
        Assert.Contains("Cannot erase on THRU", Click(main.btnErase))
        UiThread.Run(Sub() main.txtClock.Text = "0")
        Assert.Contains("P-Clock is Zero", Click(main.btnWrite))
    End Sub

    ' H15: the choices are saved on close and restored at the next start.
    <Fact>
    Public Sub Settings_RestoredAfterRestart()
        Choose("RL78-64K", Pattern(16), 5)
        UiThread.Run(Sub()
                         main.txtClock.Text = "20"
                         main._Option2_1.Checked = True
                         main.Close()
                     End Sub)
        Module1.currentBasic = New clsBasic()
        ISP300Host_v3.My.MySettings.Default.Reload()
        Open()
        Assert.Equal("RL78-64K", main.cmbCPU.Text)
        Assert.Equal("I.S.P-300 Series Host Program [RL78-64K]", main.Text)
        Assert.Equal(file, main.txtFile.Text)
        Assert.Equal(5, main.cmbPage.SelectedIndex)
        Assert.Equal("20", main.txtClock.Text)
        Assert.True(main._Option2_1.Checked)
    End Sub

    ' H15: a CPU-series dialog's settings are restored too, when its CPU is chosen at the start,
    ' and so is the configuration file that the last RXv2 write read.
    <Fact>
    Public Sub ConfigDialog_RestoredAfterRestart()
        Dim cfg = Path.Combine(dir, "rxcfg.mot")
        IO.File.WriteAllText(cfg, "S30D0012000011223344556677887C" & vbCrLf & "S70500000000FA" & vbCrLf)
        Choose("RXV2-512K", Pattern(16), 1)
        UiThread.Run(Sub()
                         main.RXv2ConfigFileNameTextBox.Text = cfg
                         main.chkRXv2Cfg.Checked = True
                     End Sub)
        Assert.Contains("Verify OK", Click(main.btnWrite))
        Choose("RL78C-32K", Pattern(16), 0)
        UiThread.Run(Sub() main.chkConfEnable.Checked = True)
        UiThread.AnswerDialogs(Sub() main.mnuConfig.PerformClick(),
                               Function(f)
                                   If TypeOf f Is frmRL78ProtocolC_Config Then DirectCast(f, frmRL78ProtocolC_Config).chkAllErase.Checked = True
                                   Return DialogResult.OK
                               End Function)
        UiThread.Run(Sub() main.Close())
        Module1.currentBasic = New clsBasic()
        ISP300Host_v3.My.MySettings.Default.Reload()
        Open()
        Dim summary As String = ""
        UiThread.Run(Sub() summary = main.txtRL78ProtCConfig.Text)
        Assert.Contains("All Erase : set", summary)
        Assert.Equal(cfg, main.RXv2ConfigFileNameTextBox.Text)
    End Sub

End Class
