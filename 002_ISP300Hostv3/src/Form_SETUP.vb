' A settings dialog that reads a USB-connected unit's configuration into eight combo boxes and
' writes it back as one 16-byte command. On load it first asks the unit for its version, which
' sets how many setup bytes are read and whether a third clock choice is offered. It then fills
' the lists with defaults and overwrites them with the unit's current values. Every exchange opens
' the unit at currentDevIndex, transfers data, waits about 3 ms and closes the WinUSB handles.
' gshSerialErr reports open failures to the caller, and Setup_Start is -1 while the form is open
' and 0 after it closes.
Option Strict Off
Option Explicit On
Public Class Form_SETUP
    ''' <summary>
    ''' Number of setup bytes ReadSetup requests. Load sets it to 6 for version 10 and to 16 for any
    ''' other version.
    ''' </summary>
    Dim InfoLength As Integer

    Private Sub Button_Write_Click(sender As Object, e As System.EventArgs) Handles Button_Write.Click
        On Error Resume Next
        Dim selected As Integer = currentDevIndex
        If frmMain.chkAll.Checked = True Then
            For index = 0 To UBound(USB_Device)

                ' Only units with an entry in cmbSN are written. For example, if
                ' UBound(USB_Device) is 3 but cmbSN lists two serials, only indexes 0 and 1 are
                ' written.
                If (frmMain.cmbSN.Items.Count - 1) < index Then
                    Exit For
                End If
                ' currentDevIndex is shared; the selected unit is restored after the loop.
                currentDevIndex = index

                ' Writing stops at the first unit that fails, and later units are left unchanged.
                ' A failure, or an error skipped here, is reported.
                If procWriteSetting() = False Then
                    MsgDisplay(9, MsgBoxStyle.OkOnly)
                    Exit For
                End If
            Next
            currentDevIndex = selected

        Else
            ' Without chkAll, only the unit already at currentDevIndex is written.
            If procWriteSetting() = False Then
                MsgDisplay(9, MsgBoxStyle.OkOnly)
            End If
        End If

        Err.Clear()


    End Sub

    ''' <summary>
    ''' Returns True only when the unit opened, the 16-byte send returned 0 and RespRcvs returned 0.
    ''' Any open failure leaves the result False.
    ''' </summary>
    Private Function procWriteSetting() As Boolean
        Dim t As Integer
        Dim r As Integer
        Dim i As Integer
        Dim standbyTime As Integer
        Dim ret As Integer

        procWriteSetting = False

        'open USB device

        gshSerialErr = 0
        'USBチェック
        ret = open_USB(currentDevIndex, 3000)

        ' A result of 1 shows message 2 and sets gshSerialErr. A result of 2 sets gshSerialErr
        ' silently. Any other value is treated as an open unit.
        Select Case ret
            Case 1 'device disconnected
                MsgDisplay(2, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
            Case 2 '書き込みエラー
                gshSerialErr = 1
            Case Else 'open 成功
                'USBが検出された場合

                gbTxbuf(0) = &HF4 'This is CMD
                ' Bytes 1, 2, 4 and 5 carry the raw list indexes of their combo boxes.
                gbTxbuf(1) = CByte(ComboBox1.SelectedIndex)
                gbTxbuf(2) = CByte(ComboBox2.SelectedIndex)
                ' The clock choice fills two bytes. Fix gives 1,0, Auto gives 0,0 and Hispeed
                ' gives 0,1 in bytes 3 and 6.
                If ComboBox3.SelectedIndex = 0 Then
                    gbTxbuf(3) = &H1
                    gbTxbuf(6) = &H0
                ElseIf ComboBox3.SelectedIndex = 1 Then
                    gbTxbuf(3) = &H0
                    gbTxbuf(6) = &H0
                Else
                    gbTxbuf(3) = &H0
                    gbTxbuf(6) = &H1
                End If

                gbTxbuf(4) = CByte(ComboBox4.SelectedIndex)
                gbTxbuf(5) = CByte(ComboBox5.SelectedIndex)

                ' Byte 7 follows ComboBox6.Enabled, which ReadSetup sets from the unit's
                ' auto-standby flag. Bytes 8 and 9 are still filled from the disabled list.
                If ComboBox6.Enabled = True Then
                    gbTxbuf(7) = &H1
                Else
                    gbTxbuf(7) = &H0
                End If
                i = ComboBox6.SelectedIndex
                ' Any index outside 0 to 4, such as -1 when nothing is selected, leaves
                ' standbyTime at 0.
                Select Case i
                    Case 0
                        standbyTime = 0
                    Case 1
                        standbyTime = 600
                    Case 2
                        standbyTime = 1200
                    Case 3
                        standbyTime = 6000
                    Case 4
                        standbyTime = 12000
                End Select
                ' The count is sent high byte first. For example, 6000 becomes 23 (6000 \ 256) and
                ' 112 (6000 - 5888).
                gbTxbuf(8) = CByte(standbyTime \ 256)
                gbTxbuf(9) = CByte(standbyTime Mod 256)
                ' One flag bit per option: Auto is &H1, Hispeed &H2, ComboBox1 Yes &H4, ComboBox2
                ' index 1 &H8, ComboBox5 Yes &H10, ComboBox7 ON &H20 and ComboBox8 PROG only &H40.
                ' For example, Auto, Yes and PROG only give 1+4+64=69, so byte 10 is 0 and byte 11
                ' is 69.
                r = 0
                If ComboBox3.SelectedIndex = 1 Then

                    r = r Or &H1
                ElseIf ComboBox3.SelectedIndex = 2 Then

                    r = r Or &H2
                End If
                If ComboBox1.SelectedIndex = 1 Then

                    r = r Or &H4
                End If
                If ComboBox2.SelectedIndex = 1 Then

                    r = r Or &H8
                End If
                If ComboBox5.SelectedIndex = 1 Then


                    r = r Or &H10
                End If

                If ComboBox7.SelectedIndex = 1 Then


                    r = r Or &H20
                End If

                If ComboBox8.SelectedIndex = 1 Then


                    r = r Or &H40
                End If

                gbTxbuf(10) = CByte(r \ 256)
                gbTxbuf(11) = CByte(r Mod 256)

                ' Sixteen bytes are sent, but bytes 12 to 15 are not set here and keep whatever
                ' the shared gbTxbuf already holds.
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 16) = 0 Then

                    If RespRcvs() = 0 Then

                        procWriteSetting = True
                    End If
                End If
        End Select

        ' This busy-wait runs on every path, including a failed open. It spins until timeGetTime
        ' has moved on by at least 3 ms before the handles are closed.
        t = timeGetTime
        'polling
        Do Until timeGetTime >= t + 3
        Loop

        CloseHandles_WinUSB()

    End Function

    ''' <summary>
    ''' Load sets Setup_Start to -1, and closing the form resets it here.
    ''' </summary>
    Private Sub Form_SETUP_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Setup_Start = 0
    End Sub

    Private Sub Form_SETUP_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' The version is read before any list is filled. If the open failed, gshSerialErr is 1 and
        ' the form closes with empty lists.
        ISP_V = ReadVersion()
        If (gshSerialErr = 1) Then
            Me.Close()
            Exit Sub
        End If
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("No")
        ComboBox1.Items.Add("Yes ")
        ComboBox1.SelectedIndex = 1
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("Low")
        ComboBox2.Items.Add("Z  ")
        ComboBox2.SelectedIndex = 1

        ComboBox3.Items.Clear()


        ComboBox3.Items.Add("Fix")
        ComboBox3.Items.Add("Auto")
        ' Version 11 gets the 16-byte read but only two clock choices. Hispeed is offered only
        ' above 11.
        If ISP_V = 10 Then
            InfoLength = 6
        Else
            InfoLength = 16
            If ISP_V > 11 Then ComboBox3.Items.Add("Hispeed")
        End If
        ComboBox3.SelectedIndex = 0
        ComboBox4.Items.Clear()
        ComboBox4.Items.Add(" 1")
        ComboBox4.Items.Add(" 2")
        ComboBox4.Items.Add(" 3")
        ComboBox4.Items.Add(" 4")
        ComboBox4.Items.Add(" 5")
        ComboBox4.Items.Add(" 6")
        ComboBox4.Items.Add(" 7")
        ComboBox4.Items.Add(" 8")
        ComboBox4.Items.Add(" 9")
        ComboBox4.Items.Add("10")
        ComboBox4.Items.Add("11")
        ComboBox4.Items.Add("12")
        ComboBox4.Items.Add("13")
        ComboBox4.Items.Add("14")
        ComboBox4.Items.Add("15")
        ComboBox4.Items.Add("16")
        ComboBox4.SelectedIndex = 5
        ' ComboBox5 gets no default here, so its selection comes only from ReadSetup.
        ComboBox5.Items.Clear()
        ComboBox5.Items.Add("No")
        ComboBox5.Items.Add("Yes")


        ComboBox6.Items.Clear()
        ComboBox6.Items.Add("OFF")
        ComboBox6.Items.Add("30sec")
        ComboBox6.Items.Add(" 1min")
        ComboBox6.Items.Add(" 5min")
        ComboBox6.Items.Add("10min")
        ComboBox6.SelectedIndex = 1


        ComboBox7.Items.Clear()
        ComboBox7.Items.Add("OFF")
        ComboBox7.Items.Add("ON")
        ComboBox7.SelectedIndex = 1
        ComboBox8.Items.Clear()
        ComboBox8.Items.Add("Normal   ")
        ComboBox8.Items.Add("PROG only")
        ComboBox8.SelectedIndex = 1

        Setup_Start = -1
        ' The defaults set above remain only for values ReadSetup fails to apply.
        Call ReadSetup()
    End Sub


    Private Sub Button_Read_Click(sender As Object, e As System.EventArgs) Handles Button_Read.Click

        Call ReadSetup()
    End Sub

    ''' <summary>
    ''' Reads InfoLength bytes into gbSetupstr through GetSetup and maps them onto the lists. Bytes
    ''' 0, 1, 3 and 4 are used directly as list indexes. An out-of-range value raises an error that
    ''' On Error Resume Next skips, which leaves the earlier selection in place.
    ''' </summary>
    Private Sub ReadSetup()
        Dim t As Integer
        Dim ret As Integer

        On Error Resume Next
        gshSerialErr = 0

        'USBチェック
        ret = open_USB(currentDevIndex, 3000)

        Select Case ret
            Case 1 'device disconnected
                MsgDisplay(2, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
            Case 2 '書き込みエラー
                gshSerialErr = 1
            Case Else 'open 成功
                'USBが検出された場合

                Call GetSetup(0, InfoLength)

                ComboBox1.SelectedIndex = gbSetupstr(0)
                ComboBox2.SelectedIndex = gbSetupstr(1)
                ' Any pair other than 1,0 or 0,0 selects index 2. On units where the list has only
                ' two items, that assignment fails and is skipped.
                If gbSetupstr(2) = 1 And gbSetupstr(5) = 0 Then ' clock ext and polling
                    ComboBox3.SelectedIndex = 0
                ElseIf gbSetupstr(2) = 0 And gbSetupstr(5) = 0 Then 'Clock OSC and polling
                    ComboBox3.SelectedIndex = 1
                Else
                    ComboBox3.SelectedIndex = 2
                End If
                ComboBox4.SelectedIndex = gbSetupstr(3)
                ComboBox5.SelectedIndex = gbSetupstr(4)
                ' A nonzero byte 7 enables the three standby lists, so the next write sends byte 7
                ' as 1.
                If gbSetupstr(7) <> 0 Then 'auto stand by=ON
                    Dim i As Integer
                    Dim r As Integer
                    ComboBox6.Enabled = True
                    ComboBox7.Enabled = True
                    ComboBox8.Enabled = True
                    ' The standby count is rebuilt high byte first. For example, bytes 4 and 176
                    ' give 1200, which selects index 2, and an unknown count falls back to index
                    ' 1.
                    i = gbSetupstr(8) * 256 + gbSetupstr(9)
                    Select Case i
                        Case 0
                            ComboBox6.SelectedIndex = 0
                        Case 600
                            ComboBox6.SelectedIndex = 1
                        Case 1200
                            ComboBox6.SelectedIndex = 2
                        Case 6000
                            ComboBox6.SelectedIndex = 3
                        Case 12000
                            ComboBox6.SelectedIndex = 4
                        Case Else
                            ComboBox6.SelectedIndex = 1
                    End Select

                    ' Only bits &H20 and &H40 of this word are read back. The clock and other
                    ' options are decoded from the earlier bytes.
                    r = gbSetupstr(10) * 256 + gbSetupstr(11)
                    If (r And &H40) <> 0 Then
                        ComboBox8.SelectedIndex = 1
                    Else
                        ComboBox8.SelectedIndex = 0
                    End If
                    If (r And &H20) <> 0 Then
                        ComboBox7.SelectedIndex = 1
                    Else
                        ComboBox7.SelectedIndex = 0
                    End If
                Else 'auto stand by=OFF
                    ' With the flag at 0, the lists are reset to defaults and disabled, so a later
                    ' write sends byte 7 as 0.
                    ComboBox6.SelectedIndex = 1
                    ComboBox6.Enabled = False
                    ComboBox7.SelectedIndex = 1
                    ComboBox7.Enabled = False
                    ComboBox8.SelectedIndex = 1
                    ComboBox8.Enabled = False

                End If
        End Select


        t = timeGetTime
        'polling
        Do Until timeGetTime >= t + 3
        Loop


        CloseHandles_WinUSB()

        Err.Clear()


    End Sub

    ''' <summary>
    ''' Returns GetVersionInfo(0) when the unit opens. On a failed open the result stays at the
    ''' Integer default 0, and Load detects the failure through gshSerialErr.
    ''' </summary>
    Private Function ReadVersion() As Integer
        Dim ret As Integer
        On Error Resume Next
        gshSerialErr = 0
        'USBチェック
        ret = open_USB(currentDevIndex, 3000)

        Select Case ret
            Case 1 'device disconnected
                MsgDisplay(2, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
            Case 2 '書き込みエラー
                gshSerialErr = 1
            Case Else 'open 成功
                'USBが検出された場合
                ReadVersion = GetVersionInfo(0)
        End Select


        Dim t As Integer
        t = timeGetTime
        'polling
        Do Until timeGetTime >= t + 3
        Loop


        CloseHandles_WinUSB()

        Err.Clear()
    End Function

    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

    End Sub

End Class
