''' <summary>
''' Edits the generic CPU settings: two 6-bit masks (gbOut for output levels, gbEne for enables), a
''' generator type (gbgentype) and a ROM start address. Load decodes the global masks into two
''' parallel control sets: checkbox pairs, and setX checkboxes with outX "H"/"L" toggles. The radio
''' buttons choose which group box is editable. The OK handlers re-encode the masks, parse the hex
''' address into offsetROM, giOffset and giSize, set gRet to 1 and close. The search box lists
''' family names from DAT, and picking one fills in that family's ROM address via GetPageParam.
''' </summary>
Public Class frmSetGeneric
    ''' <summary>
    ''' 2^32 (4294967296), the size of a 32-bit address space; used to fold addresses above
    ''' Integer.MaxValue into negative values and to unfold them again.
    ''' </summary>
    Private Const GENERIC_MAX_SIZE As Long = &H100000000&
    ''' <summary>
    ''' 8 MiB (8388608), the upper limit written to giSize.
    ''' </summary>
    Private Const ISPBUFF_MAX_SIZE As Long = &H800000&

    ''' <summary>
    ''' Bit map shared with Load: CheckBox1/7 = &amp;H1, 6/12 = &amp;H2, 5/11 = &amp;H4, 3/9 =
    ''' &amp;H8, 4/10 = &amp;H10, 2/8 = &amp;H20; changing one side without the other breaks the
    ''' round trip.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '出力およびイネーブル信号の設定値を変数に格納
        gbOut = 0
        gbEne = 0

        ' Checked is read even when the box is disabled, so an output bit is still stored while
        ' its enable partner is off.
        If CheckBox1.Checked = True Then
            gbOut = gbOut + &H1
        End If
        If CheckBox2.Checked = True Then
            gbOut = gbOut + &H20
        End If
        If CheckBox3.Checked = True Then
            gbOut = gbOut + &H8
        End If
        If CheckBox4.Checked = True Then
            gbOut = gbOut + &H10
        End If
        If CheckBox5.Checked = True Then
            gbOut = gbOut + &H4
        End If
        If CheckBox6.Checked = True Then
            gbOut = gbOut + &H2
        End If

        If CheckBox7.Checked = True Then
            gbEne = gbEne + &H1
        End If
        If CheckBox8.Checked = True Then
            gbEne = gbEne + &H20
        End If
        If CheckBox9.Checked = True Then
            gbEne = gbEne + &H8
        End If
        If CheckBox10.Checked = True Then
            gbEne = gbEne + &H10
        End If
        If CheckBox11.Checked = True Then
            gbEne = gbEne + &H4
        End If
        If CheckBox12.Checked = True Then
            gbEne = gbEne + &H2
        End If

        ' Only the OK handlers set gRet to 1; Load sets it to 0, so any other way of closing
        ' reports 0.
        gRet = 1
        Dim kekka As Object

        ' The typed hex digits get a "0x" prefix before Convert0x parses them.
        kekka = Convert0x("0x" & Romaddr.Text)

        Dim kekka_long As Long
        ' Keeps the unfolded value; Rest below needs it even after kekka is turned negative.
        kekka_long = kekka

        Const KEKKA_MAX As Integer = Integer.MaxValue


        If IsNumeric(kekka) = True Then
            ' Folds to a signed 32-bit reading: "FFFF0000" = 4294901760 > 2147483647, so
            ' 4294967296 - 4294901760 = 65536, giving -65536.
            If kekka > KEKKA_MAX Then
                kekka = GENERIC_MAX_SIZE - kekka
                kekka = (-1) * kekka
            End If
            ' offsetROM of the currently selected CPU entry receives the signed value.
            DAT(infoCPU.IndexCPU).offsetROM = kekka
            giOffset = kekka
            Dim Rest As Long = 0
            ' Bytes left from the address to the top of the 4 GiB space: FFFF0000 gives 65536
            ' (kept), while 00000000 gives 4294967296, which is capped to 8388608.
            Rest = GENERIC_MAX_SIZE - CULng(kekka_long)
            If Rest > ISPBUFF_MAX_SIZE Then
                Rest = ISPBUFF_MAX_SIZE
            End If
            giSize = Rest
        Else
            DAT(infoCPU.IndexCPU).offsetROM = 0
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without touching gbOut, gbEne or the ROM settings.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        gRet = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each enable checkbox (7 to 12) decides whether its output checkbox (1 to 6), which shares
    ''' the same bit, can be edited.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        CheckBox1.Enabled = CheckBox7.Checked
    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        CheckBox2.Enabled = CheckBox8.Checked
    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        CheckBox3.Enabled = CheckBox9.Checked
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        CheckBox4.Enabled = CheckBox10.Checked
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        CheckBox5.Enabled = CheckBox11.Checked
    End Sub

    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        CheckBox6.Enabled = CheckBox12.Checked
    End Sub

    ''' <summary>
    ''' Each setX checkbox shows or hides its outX level toggle.
    ''' </summary>
    Private Sub setC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setC.CheckedChanged
        outC.Visible = setC.Checked
    End Sub

    Private Sub setA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setA.CheckedChanged
        outA.Visible = setA.Checked
    End Sub

    Private Sub setE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setE.CheckedChanged
        outE.Visible = setE.Checked
    End Sub

    Private Sub setB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setB.CheckedChanged
        outB.Visible = setB.Checked
    End Sub

    Private Sub setF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setF.CheckedChanged
        outF.Visible = setF.Checked
    End Sub

    Private Sub setD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setD.CheckedChanged
        outD.Visible = setD.Checked
    End Sub

    ''' <summary>
    ''' Closing from the title bar leaves gRet at the 0 set in Load.
    ''' </summary>
    Private Sub frmSetGeneric_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ''ウィンドウを閉じるボタンが押されたとき
    End Sub

    Private Sub frmSetGeneric_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset first, so the caller sees 0 unless an OK handler runs.
        gRet = 0

        ' The enable and output checkboxes are set from the masks using the same bit map that
        ' Button1_Click encodes.
        If (gbEne And &H20) = 0 Then
            CheckBox8.Checked = False
        Else
            CheckBox8.Checked = True
        End If
        If (gbEne And &H10) = 0 Then
            CheckBox10.Checked = False
        Else
            CheckBox10.Checked = True
        End If
        If (gbEne And &H8) = 0 Then
            CheckBox9.Checked = False
        Else
            CheckBox9.Checked = True
        End If
        If (gbEne And &H4) = 0 Then
            CheckBox11.Checked = False
        Else
            CheckBox11.Checked = True
        End If
        If (gbEne And &H2) = 0 Then
            CheckBox12.Checked = False
        Else
            CheckBox12.Checked = True
        End If
        If (gbEne And &H1) = 0 Then
            CheckBox7.Checked = False
        Else
            CheckBox7.Checked = True
        End If

        If (gbOut And &H20) = 0 Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If
        If (gbOut And &H10) = 0 Then
            CheckBox4.Checked = False
        Else
            CheckBox4.Checked = True
        End If
        If (gbOut And &H8) = 0 Then
            CheckBox3.Checked = False
        Else
            CheckBox3.Checked = True
        End If
        If (gbOut And &H4) = 0 Then
            CheckBox5.Checked = False
        Else
            CheckBox5.Checked = True
        End If
        If (gbOut And &H2) = 0 Then
            CheckBox6.Checked = False
        Else
            CheckBox6.Checked = True
        End If
        If (gbOut And &H1) = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        ' Set explicitly because CheckedChanged fires only when Checked actually changes; a box
        ' already at the loaded value would not update its partner.
        CheckBox1.Enabled = CheckBox7.Checked
        CheckBox2.Enabled = CheckBox8.Checked
        CheckBox3.Enabled = CheckBox9.Checked
        CheckBox4.Enabled = CheckBox10.Checked
        CheckBox5.Enabled = CheckBox11.Checked
        CheckBox6.Enabled = CheckBox12.Checked

        ' The second control set decodes the same bits: &H1 = C, &H2 = A, &H4 = E, &H8 = B, &H10 =
        ' F, &H20 = D.
        If (gbEne And &H20) = 0 Then
            setD.Checked = False
        Else
            setD.Checked = True
        End If
        If (gbEne And &H10) = 0 Then
            setF.Checked = False
        Else
            setF.Checked = True
        End If
        If (gbEne And &H8) = 0 Then
            setB.Checked = False
        Else
            setB.Checked = True
        End If
        If (gbEne And &H4) = 0 Then
            setE.Checked = False
        Else
            setE.Checked = True
        End If
        If (gbEne And &H2) = 0 Then
            setA.Checked = False
        Else
            setA.Checked = True
        End If
        If (gbEne And &H1) = 0 Then
            setC.Checked = False
        Else
            setC.Checked = True
        End If

        ' A set bit shows "H" and a clear bit shows "L"; method2ok_Click reads these texts back.
        If (gbOut And &H20) = 0 Then
            outD.Text = "L"
        Else
            outD.Text = "H"
        End If
        If (gbOut And &H10) = 0 Then
            outF.Text = "L"
        Else
            outF.Text = "H"
        End If
        If (gbOut And &H8) = 0 Then
            outB.Text = "L"
        Else
            outB.Text = "H"
        End If
        If (gbOut And &H4) = 0 Then
            outE.Text = "L"
        Else
            outE.Text = "H"
        End If
        If (gbOut And &H2) = 0 Then
            outA.Text = "L"
        Else
            outA.Text = "H"
        End If
        If (gbOut And &H1) = 0 Then
            outC.Text = "L"
        Else
            outC.Text = "H"
        End If

        ' 0 selects RadioButton1 and any other value selects RadioButton2; the radio handlers then
        ' write 0 or 1 back to gbgentype.
        If gbgentype = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

    End Sub

    Private Sub outC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outC.Click
        ' Any text other than "H" turns into "H", so a label always ends as "H" or "L".
        If outC.Text = "H" Then
            outC.Text = "L"
        Else
            outC.Text = "H"
        End If
    End Sub

    Private Sub outA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outA.Click
        If outA.Text = "H" Then
            outA.Text = "L"
        Else
            outA.Text = "H"
        End If
    End Sub

    Private Sub outE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outE.Click
        If outE.Text = "H" Then
            outE.Text = "L"
        Else
            outE.Text = "H"
        End If
    End Sub

    Private Sub outB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outB.Click
        If outB.Text = "H" Then
            outB.Text = "L"
        Else
            outB.Text = "H"
        End If
    End Sub

    Private Sub outF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outF.Click
        If outF.Text = "H" Then
            outF.Text = "L"
        Else
            outF.Text = "H"
        End If
    End Sub

    Private Sub outD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outD.Click
        If outD.Text = "H" Then
            outD.Text = "L"
        Else
            outD.Text = "H"
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Button1_Click for the setX/outX controls, using the same bit values, so either
    ''' path produces the same mask layout.
    ''' </summary>
    Private Sub method2ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '出力およびイネーブル信号の設定値を変数に格納
        gbOut = 0
        gbEne = 0

        ' A label counts as a set bit when it reads "H", even if it is hidden because its setX box
        ' is off.
        If outC.Text = "H" Then
            gbOut = gbOut + &H1
        End If
        If outD.Text = "H" Then
            gbOut = gbOut + &H20
        End If
        If outB.Text = "H" Then
            gbOut = gbOut + &H8
        End If
        If outF.Text = "H" Then
            gbOut = gbOut + &H10
        End If
        If outE.Text = "H" Then
            gbOut = gbOut + &H4
        End If
        If outA.Text = "H" Then
            gbOut = gbOut + &H2
        End If

        If setC.Checked = True Then
            gbEne = gbEne + &H1
        End If
        If setD.Checked = True Then
            gbEne = gbEne + &H20
        End If
        If setB.Checked = True Then
            gbEne = gbEne + &H8
        End If
        If setF.Checked = True Then
            gbEne = gbEne + &H10
        End If
        If setE.Checked = True Then
            gbEne = gbEne + &H4
        End If
        If setA.Checked = True Then
            gbEne = gbEne + &H2
        End If

        gRet = 1

        Dim kekka As Object

        ' From here on, the address handling is the same as in Button1_Click: fold to signed, then
        ' cap the size at 8 MiB.
        kekka = Convert0x("0x" & Romaddr.Text)

        Dim kekka_long As Long
        kekka_long = kekka

        Const KEKKA_MAX As Integer = Integer.MaxValue


        If IsNumeric(kekka) = True Then
            If kekka > KEKKA_MAX Then
                kekka = GENERIC_MAX_SIZE - kekka
                kekka = (-1) * kekka
            End If

            DAT(infoCPU.IndexCPU).offsetROM = kekka

            giOffset = kekka
            Dim Rest As Long = 0
            Rest = GENERIC_MAX_SIZE - CULng(kekka_long)
            If Rest > ISPBUFF_MAX_SIZE Then
                Rest = ISPBUFF_MAX_SIZE
            End If
            giSize = Rest
        Else
            DAT(infoCPU.IndexCPU).offsetROM = 0
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both radio handlers set the same state, so whichever one fires leaves exactly one group box
    ''' enabled; gbgentype changes at once and is not restored by Cancel.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            GroupBox1.Enabled = True
            GroupBox2.Enabled = False
            gbgentype = 0
        Else
            GroupBox2.Enabled = True
            GroupBox1.Enabled = False
            gbgentype = 1
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            GroupBox2.Enabled = True
            GroupBox1.Enabled = False
            gbgentype = 1
        Else
            GroupBox1.Enabled = True
            GroupBox2.Enabled = False
            gbgentype = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists each Fam_Name that contains the keyword; Like treats characters such as ?, # and [ in
    ''' the keyword as pattern characters.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim i As Integer
        Dim tmpstr As String = ""
        Dim keyword As String = ""

        ListBox1.Items.Clear()

        keyword = UCase(TextBox1.Text)

        Dim searchcnt As Integer = 0
        ' The number of DAT entries scanned depends on flgModeV2.
        If flgModeV2 = True Then
            searchcnt = cpunumV2
        Else
            searchcnt = cpunumV3
        End If


        For i = 0 To searchcnt - 1
            If DAT(i).Fam_Name Like "*" & keyword & "*" Then

                ' Only back-to-back repeats are dropped: names A, A, B, A list as A, B, A.
                If tmpstr <> DAT(i).Fam_Name Then
                    ListBox1.Items.Add(DAT(i).Fam_Name)
                End If
                tmpstr = DAT(i).Fam_Name
            End If
        Next i

        ' The placeholder matches no Fam_Name, so selecting it makes the selection handler exit
        ' early.
        If ListBox1.Items.Count = 0 Then
            ListBox1.Items.Add("Search result none.")
        End If
    End Sub




    ''' <summary>
    ''' Finds the first DAT index whose Fam_Name equals the selected text, runs GetPageParam for
    ''' that index, then reads pub_NowReadOffset_buff into the address fields.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        'No.Aの処理と同じに選択されたIndexCPU(i)で有効ページ数と有効ページアドレスを求める

        Dim wPage(0 To 4) As Byte
        Dim lwFPaddr As Long
        Dim vFPaddr As Object
        Dim searchcnt As Integer = 0
        If flgModeV2 = True Then
            searchcnt = cpunumV2
        Else
            searchcnt = cpunumV3
        End If

        Dim i As Integer
        For i = 0 To searchcnt - 1
            If ListBox1.SelectedItem = DAT(i).Fam_Name Then
                Exit For
            End If
        Next i

        ' When no name matched, the loop leaves i at searchcnt.
        If i > searchcnt - 1 Then
            Exit Sub
        End If

        '有効ページの取得
        Dim j As Integer
        ' IndexCPU is swapped only for the GetPageParam call and restored right after, so the
        ' current CPU selection is kept.
        j = infoCPU.IndexCPU
        infoCPU.IndexCPU = i

        Call GetPageParam()

        infoCPU.IndexCPU = j

        pub_NowReadOffset_buff = Trim(pub_NowReadOffset_buff)

        ' Hex text is used as given, left-padded to 8 digits: "0x1F00" becomes "00001F00"; longer
        ' strings keep their rightmost 8 characters.
        If sLeft(pub_NowReadOffset_buff, 2) = "0x" Then
            vFPaddr = sRight(pub_NowReadOffset_buff, Len(pub_NowReadOffset_buff) - 2)
            Label19.Text = "ROM adr : " & sRight(("0000000" & UCase(vFPaddr)), 8) & "(hex)"
            Romaddr.Text = sRight(("0000000" & UCase(vFPaddr)), 8)
        Else
            ' Any other text is parsed as a number and shown as 8 hex digits.
            If 0 = Convert0x(pub_NowReadOffset_buff) Then
                Label19.Text = "ROM adr : 00000000(hex)"
                Romaddr.Text = "00000000"
            Else
                lwFPaddr = Convert0x(pub_NowReadOffset_buff)
                ' Undoes the fold done on OK: -65536 + 4294967296 = 4294901760, shown as
                ' "FFFF0000".
                If lwFPaddr < 0 Then
                    lwFPaddr = lwFPaddr + GENERIC_MAX_SIZE
                End If
                Label19.Text = "ROM adr : " & lwFPaddr.ToString("X8") & "(hex)"
                Romaddr.Text = lwFPaddr.ToString("X8")
            End If
        End If

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter in the keyword box runs the same search as the button.
        If e.KeyCode = Keys.Enter Then
            btnSearch_Click(sender, e)
        End If
    End Sub

    Private Sub Romaddr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Romaddr.TextChanged

    End Sub

    Private Sub Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
