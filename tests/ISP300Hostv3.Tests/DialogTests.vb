Imports System.IO
Imports ISP300Host_v3

''' <summary>
''' Jobs H6-H13: the dialogs opened from the main window's Setting and Tools menus, with two units
''' of the device stand-in that keep what they store under ISPSTUB_DIR.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "isp300dlg" & Guid.NewGuid().ToString("N"))
    Private ReadOnly units As String = Path.Combine(dir, "units")
    Private main As frmMain

    Public Sub New()
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("ISPSTUB_DIR", units)
        Environment.SetEnvironmentVariable("ISPSTUB_LOG", Path.Combine(dir, "unit.log"))
        Environment.SetEnvironmentVariable("ISPSTUB_UNITS", "2")
        Module1.currentBasic = New clsBasic()
        ISP300Host_v3.My.MySettings.Default.AppClose = Nothing
        UiThread.AnswerDialogs(Sub()
                                   main = ISP300Host_v3.My.MyProject.Forms.frmMain
                                   main.Show()
                               End Sub, Function(f) DialogResult.OK)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.Run(Sub() main.Close())
        Environment.SetEnvironmentVariable("ISPSTUB_DIR", Nothing)
        Environment.SetEnvironmentVariable("ISPSTUB_LOG", Nothing)
        Environment.SetEnvironmentVariable("ISPSTUB_UNITS", Nothing)
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Clicks a menu item; the dialog of type T that it opens is handed to use, whose answer
    ''' closes it (None: it closes itself); every other dialog gets OK. The texts seen return.
    ''' </summary>
    Private Function Open(Of T As Form)(ByVal item As ToolStripMenuItem, ByVal use As Func(Of T, DialogResult)) As String
        Return String.Join(" || ", UiThread.AnswerDialogs(Sub() item.PerformClick(),
                                                          Function(f) If(TypeOf f Is T, use(DirectCast(f, T)), DialogResult.OK)))
    End Function

    Private Sub ChooseCpu(ByVal cpu As String)
        UiThread.Run(Sub() HostSteps.ChooseCpu(main, cpu))
    End Sub

    ''' <summary>
    ''' Writes an S-record file of 16 bytes at address 0 to page 1 through frmTx (activated as a
    ''' window manager would) and returns what the unit was sent: the two parameter blocks (30h,
    ''' 31h) and the first two 128-byte data packets.
    ''' </summary>
    Private Function Write() As List(Of Byte())
        Dim prog = Path.Combine(dir, "prog.mot")
        File.WriteAllText(prog, "S1130000000102030405060708090A0B0C0D0E0F74" & vbCrLf & "S9030000FC" & vbCrLf)
        File.Delete(Path.Combine(dir, "unit.log"))
        UiThread.Run(Sub()
                         main.txtFile.Text = prog
                         main.cmbPage.SelectedIndex = 0
                     End Sub)
        Dim seen = UiThread.AnswerDialogs(Sub() main.btnWrite.PerformClick(), AddressOf AnswerJob)
        Assert.Contains("Verify OK", String.Join("|", seen))
        Dim sent = File.ReadAllLines(Path.Combine(dir, "unit.log")).
            Where(Function(l) l.Contains(" OUT 64: 30") OrElse l.Contains(" OUT 43: 31") OrElse l.Contains(" OUT 128: ")).
            Select(Function(l) l.Substring(l.IndexOf(": ") + 2).Split(" "c).Select(Function(h) Convert.ToByte(h, 16)).ToArray())
        Return sent.Take(4).ToList()
    End Function

    ' H6: with "All units" the setup goes to both units; the Setup dialog reads it back.
    <Fact>
    Public Sub Setup_WrittenToAllUnits_ReadBack()
        UiThread.Run(Sub() main.chkAll.Checked = True)
        Open(Of Form_SETUP)(main.mnuSetup, Function(s)
                                               s.ComboBox4.SelectedIndex = 4
                                               s.ComboBox5.SelectedIndex = 1
                                               s.Button_Write.PerformClick()
                                               Return DialogResult.Cancel
                                           End Function)
        For Each u In {"unit1", "unit2"}
            Assert.Equal(New Byte() {0, 0, 0, 4, 1}, File.ReadAllBytes(Path.Combine(units, u, "setup")).Take(5).ToArray())
        Next

        UiThread.Run(Sub() main.chkAll.Checked = False)
        Dim display As Integer = -1, eraseOn As Integer = -1
        Open(Of Form_SETUP)(main.mnuSetup, Function(s)
                                               display = s.ComboBox4.SelectedIndex
                                               eraseOn = s.ComboBox5.SelectedIndex
                                               Return DialogResult.Cancel
                                           End Function)
        Assert.Equal(4, display)
        Assert.Equal(1, eraseOn)
    End Sub

    ' H8: the second entry of ISP300div.dat splits a file into its three areas.
    <Fact>
    Public Sub Divider_SplitsFileIntoTheEntrysAreas()
        Dim input = Path.Combine(dir, "all.mot")
        Dim output = Path.Combine(dir, "out")
        Directory.CreateDirectory(output)
        File.WriteAllText(input, "S1132000A0A1A2A3A4A5A6A7A8A9AAABACADAEAF54" & vbCrLf &
                                 "S1133000B0B1B2B3B4B5B6B7B8B9BABBBCBDBEBF44" & vbCrLf &
                                 "S1134000000102030405060708090A0B0C0D0E0F34" & vbCrLf & "S9030000FC" & vbCrLf)
        Dim seen = Open(Of frmDivider)(main.mnuDivider, Function(d)
                                                            d.CPU_Combo.SelectedIndex = 1
                                                            d.FileNameText.Text = input
                                                            d.TextBox11.Text = output
                                                            ' Divide shows its result in a message box, answered by a later tick.
                                                            Dim later As New Timer With {.Interval = 10}
                                                            AddHandler later.Tick, Sub()
                                                                                       later.Stop()
                                                                                       ' An empty size box is refused with a message.
                                                                                       Dim size = d.TextBox6.Text
                                                                                       d.TextBox6.Text = ""
                                                                                       Try
                                                                                           d.Divide.PerformClick()
                                                                                       Finally
                                                                                           d.TextBox6.Text = size
                                                                                           d.Divide.PerformClick()
                                                                                       End Try
                                                                                   End Sub
                                                            later.Start()
                                                            Return DialogResult.None
                                                        End Function)
        Assert.Contains("Input start address and size in hex.", seen)
        Assert.Contains("3 Files Created", seen)
        Assert.Contains("S1134000000102030405060708090A0B0C0D0E0F34", File.ReadAllText(Path.Combine(output, "MainProg.mot")))
        Assert.Contains("S1132000A0A1A2A3A4A5A6A7A8A9AAABACADAEAF54", File.ReadAllText(Path.Combine(output, "DataBlkA.mot")))
        Assert.Contains("S1133000B0B1B2B3B4B5B6B7B8B9BABBBCBDBEBF44", File.ReadAllText(Path.Combine(output, "DataBlkB.mot")))
    End Sub

    ' H7: an SD file of the v5 page format shows its file name, CPU, clock and interface; a
    ' file that does not start with 0Ah is refused.
    <Fact>
    Public Sub SDAnalyser_ShowsPageParameters()
        Dim sd = Path.Combine(dir, "page.bin")
        Dim b(255) As Byte
        b(0) = &HA : b(1) = 21 : b(3) = &H40 : b(63) = 5
        BitConverter.GetBytes(12500000).Reverse().ToArray().CopyTo(b, 4)
        Text.Encoding.ASCII.GetBytes("prog.mot        ").CopyTo(b, 8)
        Text.Encoding.ASCII.GetBytes("RA M33        ").CopyTo(b, 47)
        File.WriteAllBytes(sd, b)
        Dim shown As String = ""
        Dim seen = UiThread.AnswerDialogs(Sub()
                                              main.mnuSDAnalyzer.PerformClick()
                                              Dim d = Application.OpenForms.OfType(Of Dialog3).Single()
                                              d.Text2.Text = sd
                                              d.Button1.PerformClick()
                                              shown = String.Join("|", d.attend_version.Text, d.filename_is.Text, d.cpuname_is.Text, d.clock_is.Text, d.interface_is.Text)
                                              b(0) = 0
                                              File.WriteAllBytes(sd, b)
                                              d.Button1.PerformClick()
                                              d.Close()
                                          End Sub, Function(f) DialogResult.OK)
        For Each part In {"This file is v5.00", "File name : prog.mot", "CPU : RA M33", "Target clock : 12.5000", "Interface : SWD"}
            Assert.Contains(part, shown)
        Next
        Assert.Contains("This file is not SD data.", String.Join("|", seen))
    End Sub

    ' H9: a serial number written to the selected unit is listed and kept by it; the main window
    ' then lists it and selects the unit the next job uses.
    <Fact>
    Public Sub Maintenance_SerialNumberWrittenAndListed()
        Dim listed As String = ""
        UiThread.Run(Sub() main.cmbSN.SelectedIndex = 1)
        Open(Of frmM1)(main.mnuMaintenance, Function(m)
                                                m.TextBox1.Text = "NEW000123"
                                                m.Button1.PerformClick()
                                                listed = CStr(m.ListBox1.Items(0))
                                                Return DialogResult.Cancel
                                            End Function)
        Assert.Equal("NEW000123", listed.Replace(ChrW(0), "").Trim())
        Assert.Equal("NEW000123", File.ReadAllText(Path.Combine(units, "unit2", "serial")))
        Assert.Equal("NEW000123", main.cmbSN.Text)
        Assert.Equal(main.cmbSN.SelectedIndex, Module1.currentDevIndex)

        ' A shorter serial number is sent padded with spaces.
        Open(Of frmM1)(main.mnuMaintenance, Function(m)
                                                m.TextBox1.Text = "AB"
                                                m.Button1.PerformClick()
                                                Return DialogResult.Cancel
                                            End Function)
        Assert.Equal("AB       ", File.ReadAllText(Path.Combine(units, "unit2", "serial")))
    End Sub

    ' H11: the slot chosen in File No. becomes the page.
    <Fact>
    Public Sub FileNo_ChosenSlotBecomesPage()
        Open(Of FormFileNo)(main.mnuFileNo, Function(f)
                                                f.TabControl1.SelectedIndex = 1
                                                f.RadioButton14.Checked = True
                                                f.Button2.PerformClick()
                                                Return DialogResult.None
                                            End Function)
        Assert.Equal(13, Module1.currentBasic.Page)
        Assert.Equal("14", main.cmbPage.Text)
    End Sub

    ' H10: the key and the protect bits set in Security & Protect go with the next write: the key
    ' in bytes 24-39 of the first block, the bits (here sectors 0 and 2) in bytes 26-29 of the
    ' second for the DW32 part.
    <Fact>
    Public Sub SecurityProtect_KeyAndBitsInNextWrite()
        ChooseCpu("PANA-DW32-128K")
        Open(Of Form4)(main.mnuSecurity, Function(s)
                                             Dim boxes = {s._Text_ID01, s._Text_ID02, s._Text_ID03, s._Text_ID04, s._Text_ID05, s._Text_ID06, s._Text_ID07, s._Text_ID08,
                                                          s._Text_ID09, s._Text_ID10, s._Text_ID11, s._Text_ID12, s._Text_ID13, s._Text_ID14, s._Text_ID15, s._Text_ID16}
                                             ' A full box moves on to the next, and leaving a box takes its value.
                                             boxes(0).Focus()
                                             For i As Integer = 0 To 15
                                                 boxes(i).Text = (&HA0 + i).ToString("X2")
                                             Next
                                             s.Button3.Focus()
                                             s.Sector0.Checked = True
                                             s.Sector2.Checked = True
                                             s.Button3.PerformClick()
                                             Return DialogResult.None
                                         End Function)
        ' An emptied box leaves the key as it was with Cancel (first byte), and is 0 with Set
        ' (second byte).
        For Each b In {0, 1}
            Open(Of Form4)(main.mnuSecurity, Function(s)
                                                 Dim box = If(b = 0, s._Text_ID01, s._Text_ID02)
                                                 Dim button = If(b = 0, s.Button2, s.Button3)
                                                 box.Focus()
                                                 box.Text = ""
                                                 button.Focus()
                                                 button.PerformClick()
                                                 Return DialogResult.None
                                             End Function)
        Next
        Dim sent = Write()
        Assert.Equal(Enumerable.Range(&HA0, 16).Select(Function(i) CByte(If(i = &HA1, 0, i))), sent(0).Skip(24).Take(16))
        ' The protect bits go high byte first.
        Assert.Equal(New Byte() {0, 0, 0, 5}, sent(1).Skip(26).Take(4))
    End Sub

    ' H13: choosing a CPU reloads its series' saved settings (MSPM0 too); a series dialog edits a
    ' copy, so Cancel leaves the settings as they were.
    <Fact>
    Public Sub ConfigDialog_CancelKeepsSettings()
        ChooseCpu("MSPM0-128K")
        ChooseCpu("M4XX-256K")
        UiThread.Run(Sub() main.chkConfEnable.Checked = True)
        Open(Of frmNuvotonM4xxConfig)(main.mnuConfig, Function(d)
                                                          d.CheckBoxXOM0.Checked = True
                                                          Return DialogResult.Cancel
                                                      End Function)
        Assert.False(NuvotonM4xxConfig.Param.XOMEnables(0))
    End Sub

    ' H13: the settings of the RL78 protocol C dialog (with the Config box) are the first bytes of
    ' the data sent; its hex box takes hex digits only. For RA M33 the dialog's flags go in byte
    ' 16 of the second block and its DLM destination in byte 170 of the data.
    <Fact>
    Public Sub ConfigDialogs_BytesInWhatTheWriteSends()
        ChooseCpu("RL78C-32K")
        Dim keys As New List(Of Boolean)
        Dim summary As String = ""
        UiThread.Run(Sub() main.chkConfEnable.Checked = True)
        Open(Of frmRL78ProtocolC_Config)(main.mnuConfig, Function(d)
                                                             d.chkAllErase.Checked = True
                                                             d.chkSecurity.Checked = True
                                                             d.chkWRPR.Checked = True
                                                             Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                             For Each c In "xA"
                                                                 Dim e As New KeyPressEventArgs(c)
                                                                 onKeyPress.Invoke(d.txtEXOP, {e})
                                                                 keys.Add(e.Handled)
                                                             Next
                                                             Return DialogResult.OK
                                                         End Function)
        Assert.Equal({True, False}, keys)
        UiThread.Run(Sub() summary = main.txtRL78ProtCConfig.Text)
        Assert.Contains("All Erase : set", summary)
        Dim data = Write()(2)
        Assert.Equal(New Byte() {1, 1, 0}, data.Take(3))
        Assert.Equal(New Byte() {1, 0, 1, 0}, data.Skip(15).Take(1).Concat(data.Skip(27).Take(3)))

        ChooseCpu("RA-M33-512K")
        UiThread.Run(Sub() main.chkConfEnable.Checked = True)
        Open(Of frmRA_M33Config)(main.mnuConfig, Function(d)
                                                     d.chkDLMEnable.Checked = True
                                                     d.chkSecurityEnable.Checked = True
                                                     Return DialogResult.OK
                                                 End Function)
        Dim sent = Write()
        Assert.Equal(&H83, sent(1)(16))
        Assert.Equal(New Byte() {2, 7}, sent(3).Skip(42).Take(2))
    End Sub

End Class
