' Runs one USB programming session for the selected page each time the form is activated, using
' globals shared with the rest of the program rather than anything passed in. The handler loads
' the image into gbDataBuf and works out the last index to send (endblk). gshTx_mode then picks
' the path: 1 only compares, 0 erases, writes and compares, and other values only erase. A page of
' 20 or more takes the thru path, which writes, reloads the file, and then reads the device back
' or resends the data. Command1 raises gshAbortFlg, and the packet loops poll it between packets
' through DoEvents. The paths finish at End_, which closes the USB handles and the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmTx
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	''' <summary>
	''' Shared instance that DefInstance hands out. A disposed form is replaced by a new one on the
	''' next read, so callers that use DefInstance after Close get a fresh form.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmTx
	''' <summary>
	''' True only while the getter below runs New frmTx().
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Lazy accessor for the shared form. The setter replaces the instance without disposing the
	''' old one.
	''' </summary>
	Public Shared Property DefInstance() As frmTx
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmTx()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmTx)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	''' <summary>
	''' Only sets the flag. The write, thru and verify loops read gshAbortFlg between packets, and a
	''' click reaches them only because those loops call DoEvents. Command1 is disabled during erase
	''' and enabled again once data transfer starts.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		gshAbortFlg = 1
	End Sub
	
	''' <summary>
	''' Sends the four bytes &amp;H20, 0, page, 4 and returns 1 when the USB send fails, otherwise
	''' the value of RespRcvs, which every caller treats as failure when nonzero. CByte raises an
	''' overflow for pages outside 0 to 255.
	''' </summary>
	Private Function EraseSend(ByVal iPageNo As Integer) As Integer
		
		gbTxbuf(0) = &H20
		gbTxbuf(1) = 0
		gbTxbuf(2) = CByte(iPageNo)
		gbTxbuf(3) = 4
		gbTxbuf(4) = 0
		
        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
			Return 1
		End If
		
		Return RespRcvs()
	End Function

    ''' <summary>
    ''' Two-phase header send: TransData_P1 fills gbTxbuf for a 64-byte packet and TransData_P2 for
    ''' a 43-byte packet, and each must get a zero RespRcvs. Returns 1 on a USB send failure, or the
    ''' nonzero response code.
    ''' </summary>
    Private Function WriteSend(ByVal Command As Byte, ByVal strb() As Byte, ByVal iPageNo As Integer, ByVal freq_l As Integer, ByVal endblk As Integer) As Integer
		Dim respd As Integer

        TransData_P1(Command, strb, iPageNo, freq_l, endblk, 0)

        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 64) <> 0 Then
			Return 1
		End If
		
		respd = RespRcvs()
		If respd <> 0 Then
			WriteSend = respd
			' The form is closed here on a rejected first packet. The caller still jumps to End_,
			' which calls Close again.
			Me.Close()
			Exit Function
		End If

        TransData_P2(Command, strb, iPageNo, freq_l, endblk, 0)

        If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 43) <> 0 Then
			Return 1
		End If
		
		Return RespRcvs()
    End Function

    ''' <summary>
    ''' Drives the whole session from activation. From the On Error Resume Next onward, a failing
    ''' statement is skipped and execution carries on, so most failures show up only through the
    ''' return codes checked below.
    ''' </summary>
    Private Sub frmTx_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Dim freq_l As Integer
        Dim ID As Short
        Dim endblk As Long
        Dim cmpOutFile As System.IO.FileStream
        Dim Num As Short
        Dim OptionBytes As Byte
        Dim start_addr As Integer
        Dim end_addr As Integer

        '.Activate後に.Showした場合の対策
        On Error Resume Next
        Dim iTT As Short
        Dim wk_i2 As Integer
        Dim wk_i As Integer
        Dim VerifySendByteNum As Integer
        Dim UserDataBuf() As Byte
        Dim ufilelen As UInteger
        Dim UserDataStr As String
        Dim wr_cnt As Integer = 0
        Dim maxregs As Integer
        Dim blkcnt As Integer
        Dim ignore_addr As Integer
        Dim disp_adr_shift As Integer
        Dim verify_err As Boolean

        ' Activated fires again whenever the form regains focus, for example after a message box.
        ' DoFlg stays at 2 in this handler, so it runs the session at most once until other code
        ' resets the flag.
        If DoFlg = 2 Then Exit Sub '二重割込み回避
        DoFlg = 2

        ' The abort and error flags are cleared per session. gshSerialErr ends as 1 on most
        ' failure paths for callers to inspect after the form closes.
        gshAbortFlg = 0
        gshSerialErr = 0

        DeviceNo = 0
        ' A return of 1 shows message 2 and a return of 2 stops silently. Any other value
        ' continues.
        Select Case open_USB(currentDevIndex, 768000)
            Case 1
                MsgDisplay(2, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
                GoTo End_
            Case 2
                gshSerialErr = 1
                GoTo End_
        End Select
        gshRxFlg = 0
        ufilelen = 0
        gshRxCnt = 0
        giLineNo = 0
        ' Mode 2 skips loading, so endblk and freq_l stay 0. That path only erases, so it does not
        ' use them.
        If gshTx_mode <> 2 Then
			' Example: a Freq of 12 gives 12000000. The value is passed to WriteSend for the
			' header packets.
			freq_l = CInt(infoCPU.Freq * 1000000.0!)
			Label2.Text = "Read File"
			' Several DoEvents calls let the label repaint before file2Buffer blocks the UI
			' thread.
			For iTT = 0 To 10
				System.Windows.Forms.Application.DoEvents()
			Next 

            '配列をクリア
            ClrBuf(gbDataBuf(0), &H800000, curtUnusedByte)

            UserDataStr = currentBasic.FileName
            On Error GoTo 0
            ' On Error GoTo 0 around this call means a runtime error inside file2Buffer is not
            ' skipped. It leaves this handler as an exception.
            file2Buffer(ID, UserDataStr, ufilelen)
            On Error Resume Next

            ' When curtUnusedByte is 0, the length read from the file is replaced by one derived
            ' from the device, so the whole device area is sent and compared. Example for the
            ' default case: size 4096 gives ufilelen 4095.
            If curtUnusedByte = 0 Then
                Dim nvt As New FunctionsNuvoton
                Select Case DAT(infoCPU.IndexCPU).Ispkind
                    Case CPU_KIND_STM8
                        ' STM8 keeps the file length.
                        ufilelen = ufilelen
                    ' Example: size 64 is raised to ufilelen 127, while size 256 gives 255.
                    Case CPU_KIND_SPIFlash2
                        If DAT(infoCPU.IndexCPU).size < 128 Then
                            ufilelen = 127
                        Else
                            ufilelen = DAT(infoCPU.IndexCPU).size - 1
                        End If
                    Case CPU_KIND_Nuvoton
                        ufilelen = nvt.DFBAToEndAdr(DAT(infoCPU.IndexCPU))
                    Case CPU_KIND_NV_M4xx
                        gNuvDFBA = frmMain.NuvotonM4xxConfigData.DFBA
                        ufilelen = nvt.DFBAToEndAdr(DAT(infoCPU.IndexCPU))
                    Case CPU_KIND_N8051
                        ' Part names starting with "L" use the gN8051LDSIZE area; other names use
                        ' the rest of size.
                        Select Case sLeft(DAT(infoCPU.IndexCPU).Name_A, 1)
                            Case "L"
                                ufilelen = gN8051LDSIZE - 1
                            Case Else
                                ufilelen = DAT(infoCPU.IndexCPU).size - gN8051LDSIZE - 1
                        End Select
                    Case Else
                        ufilelen = DAT(infoCPU.IndexCPU).size - 1
                End Select
            End If

            ' An empty result picks its message from ID: 2, 6, 8 and 4 show message 14, 3, 9 and
            ' 10 show message 33, and any other value shows message 15. None of these set
            ' gshSerialErr.
            If ufilelen = 0 Then
                If ID = 2 Then
                    MsgDisplay(14, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                If ID = 6 Then
                    MsgDisplay(14, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                If ID = 8 Then
                    MsgDisplay(14, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                If ID = 3 Then
                    MsgDisplay(33, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                If ID = 9 Then
                    MsgDisplay(33, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                If ID = 10 Then
                    MsgDisplay(33, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                If ID = 4 Then
                    MsgDisplay(14, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                MsgDisplay(15, MsgBoxStyle.OkOnly)
                GoTo End_
            End If
            ' With a nonzero length, ID -1, 1 and any value above 1 stop the run with gshSerialErr
            ' set.
            If ID = -1 Then
                MsgDisplay(15, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
                GoTo End_
            End If
            If ID = 1 Then
                MsgDisplay(10, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
                GoTo End_
            End If
            If ID > 1 Then  'I64ファイルの場合
                MsgDisplay(14, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
                GoTo End_
            End If

            ' A true result from SecuProc stops the session before any device traffic.
            If SecuProc() Then
                'セキュリティビットのデータが読まれなかった
                GoTo End_
            End If

            ' Security data is overwritten first, then the option bytes are refreshed and
            ' overwritten, in that order. Because errors are being skipped, an error raised in
            ' these calls stays in Err and is checked just below.
            Call overWriteSecurity()
            refleshGOptionBytes()
            overWriteOptionBytes()

            If Err.Number = &H80040201 Then
                MessageBox.Show("Configuration Data Read Error", "Error")
                gshSerialErr = 1
                GoTo End_
            End If

            ' endblk is an inclusive last index into gbDataBuf. The send loops run while the index
            ' is still at or below it, and bufferOffset extends it for the CPU series and kind.
            Dim unit As Integer = byteType2Unit()
            endblk = unit2Endblk(unit, ufilelen)
            endblk = endblk + bufferOffset( _
                        CpuSeries, _
                        DAT(infoCPU.IndexCPU).Ispkind _
                    )
			ProgressBar1.Value = 0
			' Progress values are buffer indexes, so the bar runs from 0 to endblk.
			ProgressBar1.Maximum = endblk
		End If
		Command1.Enabled = False
        ' Mode 1 does nothing here and falls through to ComparePC_ISP.
        If gshTx_mode = 1 Then
        Else
            If gshTx_mode = 0 Then
                Label2.Text = "Erase"
            Else
                Label2.Text = "Erase"
                Command1.Enabled = False
                Label2.Text = "Erase " & CStr(currentBasic.Page + 1)
                System.Windows.Forms.Application.DoEvents()
                If EraseSend(currentBasic.Page) <> 0 Then
                    gshSerialErr = 1
                    GoTo End_
                Else
                    GoTo End_
                End If
            End If

            ' Pages 20 and above jump to the thru path before the erase below runs.
            If currentBasic.Page >= 20 Then
                GoTo MONI_THRU_PROC
            End If

            '書込み処理
            Label2.Text = "Erase " & CStr(currentBasic.Page + 1)
            System.Windows.Forms.Application.DoEvents()
            If EraseSend(currentBasic.Page) <> 0 Then
                gshSerialErr = 1
                GoTo End_
            End If

            ' After the erase, the ISP index is read again and the device is reopened with 3000
            ' instead of 768000.
            frmMain.Read_ISP_Index(giHandleNum)
            Select Case open_USB(currentDevIndex, 3000)
                Case 1
                    MsgDisplay(2, MsgBoxStyle.OkOnly)
                    gshSerialErr = 1
                    GoTo End_
                Case 2
                    gshSerialErr = 1
                    GoTo End_
            End Select

            '書き換え範囲の最大値を取得------------------
            maxregs = (gMAX_FAT - gshFatCnt) * gSecSize

            ' The available space maxregs on the line above is compared with blkcnt. blkcnt counts
            ' 1024-byte blocks; the division gives a Double that is rounded to Integer by banker's
            ' rounding. Example: endblk 131071 gives 128, and endblk 1535 gives 1.5, which rounds
            ' to 2.
            blkcnt = (endblk + 1) / 1024
            Select Case CpuSeries
                ' A nonzero offsetROM adds the gap from offsetDATA to offsetROM in 1024-byte
                ' blocks. Example: offsetROM 8192 with offsetDATA 0 adds 8.
                Case CPU_SERIES_M16_R8C, CPU_SERIES_RX, CPU_SERIES_RenesasGenericBOOT
                    If (DAT(infoCPU.IndexCPU).offsetROM <> 0) Then
                        blkcnt = blkcnt + (DAT(infoCPU.IndexCPU).offsetROM - DAT(infoCPU.IndexCPU).offsetDATA) / 1024
                    End If
                ' Same as above plus one more block, so 8192 over 0 adds 9.
                Case CPU_SERIES_ST, CPU_SERIES_RV40F, CPU_SERIES_RA
                    If (DAT(infoCPU.IndexCPU).offsetROM <> 0) Then
                        blkcnt = blkcnt + ((DAT(infoCPU.IndexCPU).offsetROM - DAT(infoCPU.IndexCPU).offsetDATA) / 1024 + 1)
                    End If
                ' SPIFlash adds the gap even when offsetROM is 0.
                Case CPU_SERIES_SPIFlash
                    blkcnt = blkcnt + (DAT(infoCPU.IndexCPU).offsetROM - DAT(infoCPU.IndexCPU).offsetDATA) / 1024
                ' Nuvoton parts replace blkcnt through DFBAToMemNeed. For M4xx, gNuvDFBA is
                ' refreshed from the main form first, and one block is added.
                Case CPU_SERIES_Nuvoton
                    Dim nvt As New FunctionsNuvoton
                    Select Case DAT(infoCPU.IndexCPU).Ispkind
                        Case CPU_KIND_Nuvoton
                            blkcnt = nvt.DFBAToMemNeed(blkcnt, DAT(infoCPU.IndexCPU))
                        Case CPU_KIND_NV_M4xx
                            gNuvDFBA = frmMain.NuvotonM4xxConfigData.DFBA
                            blkcnt = nvt.DFBAToMemNeed(blkcnt, DAT(infoCPU.IndexCPU))
                            blkcnt = blkcnt + 1
                        Case CPU_KIND_N8051
                            Select Case sLeft(DAT(infoCPU.IndexCPU).Name_A, 1)
                                Case "L"
                                    blkcnt = blkcnt + _
                                        (DAT(infoCPU.IndexCPU).start_adr - gN8051LDSIZE - _
                                        DAT(infoCPU.IndexCPU).offsetDATA) / 1024
                                Case Else
                                    blkcnt = blkcnt + (DAT(infoCPU.IndexCPU).offsetROM - DAT(infoCPU.IndexCPU).offsetDATA) / 1024
                            End Select
                    End Select
            End Select

            '書き換え範囲チェック 

            If blkcnt > maxregs Then
                ' Message 38 stops the run before the header is written when the image needs more
                ' blocks than maxregs allows.
                MsgDisplay(38, MsgBoxStyle.OkOnly)
                gshSerialErr = 1
                GoTo End_
            End If


            ' Removes every "." from the display name, one per pass. Example: "prog.v1.hex"
            ' becomes "progv1hex" after two removals and a final pass that finds none.
            Do
                System.Windows.Forms.Application.DoEvents()
                iTT = InStr(currentBasic.FileNameDisp, ".")
                If iTT <> 0 Then
                    currentBasic.FileNameDisp = sLeft(currentBasic.FileNameDisp, iTT - 1) & Mid(currentBasic.FileNameDisp, iTT + 1)
                End If
            Loop Until iTT = 0

            ' Padding with 16 spaces and keeping the left 16 characters makes the name exactly 16
            ' characters, truncating longer names.
            currentBasic.FileNameDisp = sLeft(currentBasic.FileNameDisp & ("                "), 16)
            ' Code page 932 is Shift-JIS. Double-byte characters encode to two bytes each, so the
            ' byte array can be longer than 16.
            UserDataBuf = System.Text.Encoding.GetEncoding(932).GetBytes(currentBasic.FileNameDisp)

            If gshAbortFlg = 1 Then GoTo End_
            Label2.Text = "Erase " & CStr(currentBasic.Page + 1)
            System.Windows.Forms.Application.DoEvents()

            ' Command 48 sends the header with the page number and the encoded name through the
            ' two-packet exchange.
            If WriteSend(48, UserDataBuf, currentBasic.Page, freq_l, endblk) <> 0 Then
                gshSerialErr = 1
                GoTo End_
            End If

            Command1.Enabled = True											'caption 変更
            Label2.Text = "Transfer"
            System.Windows.Forms.Application.DoEvents()
            ' Transfer starts at the index DatCnt returns, not necessarily 0.
            wk_i = DatCnt()
            While wk_i <= endblk

                ProgressBar1.Value = wk_i
                System.Windows.Forms.Application.DoEvents()
                ' The abort check is skipped while wk_i is 0. A cancel sends CAN through RespSend
                ' before stopping.
                If wk_i > 0 Then	'ABORTの時
                    If gshAbortFlg = 1 Then
                        RespSend(enResp.CAN)
                        GoTo End_
                    End If
                End If

                ' Each data packet is preceded by the four bytes 96, 0, page, 64, and each
                ' 128-byte packet must be answered with a zero RespRcvs.
                gbTxbuf(0) = 96
                gbTxbuf(1) = 0
                gbTxbuf(2) = CByte(currentBasic.Page)
                gbTxbuf(3) = 64
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
                    gshSerialErr = 1
                    GoTo End_
                End If

                ' wk_i advances by 128 per packet, so the last packet can carry bytes past endblk.
                ' Example: start 0 and endblk 300 send packets at 0, 128 and 256, and the last
                ' covers indexes 256 to 383.
                For iTT = 0 To 127
                    gbTxbuf(iTT) = gbDataBuf(wk_i)
                    wk_i = wk_i + 1
                Next 

                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 128) <> 0 Then
                    gshSerialErr = 1
                    GoTo End_
                End If
                If RespRcvs() <> 0 Then
                    gshSerialErr = 1
                    GoTo End_
                End If
            End While

			ProgressBar1.Value = endblk
			System.Windows.Forms.Application.DoEvents() 
			' Busy wait of about 500 ms on the timeGetTime millisecond counter. There is no
			' DoEvents inside, so the form does not repaint or take a cancel during it.
			wk_i2 = timeGetTime()
			Do While timeGetTime() < wk_i2 + 500
			Loop 
			System.Windows.Forms.Application.DoEvents()
            ' The end command tells the device the page is finished. A nonzero result means either
            ' the send failed or the response was rejected.
            If TxRxSetEND(USB_Device(currentDevIndex).USB_DevInfo, currentBasic.Page) <> 0 Then
                gshSerialErr = 1
                GoTo End_
            End If
            Label2.Text = "Read File"
        End If
        ' Reached in mode 1 and after a completed write in mode 0. The returned status is not used
        ' here; ComparePC_ISP reports through message boxes and gshSerialErr.
        Call ComparePC_ISP(endblk, ufilelen)
        '終了設定
        GoTo End_
End_:

        ' Shared exit: a wait of about 2 ms with DoEvents, closing the USB handles and any dump
        ' file, a wait of about 3 ms, and then closing the form.
        System.Windows.Forms.Application.DoEvents()
        wk_i2 = timeGetTime()
        Do While timeGetTime() < wk_i2 + 2
            System.Windows.Forms.Application.DoEvents()
        Loop
        CloseHandles_WinUSB()
        ' cmpOutFile is only opened on the thru path with gTVFlg set to 1, so it is usually
        ' Nothing here.
        If cmpOutFile IsNot Nothing Then cmpOutFile.Close()
        wk_i2 = timeGetTime()
        Do While timeGetTime() < wk_i2 + 3
        Loop
        ' Clears any error skipped by Resume Next so it is not left in Err after the form closes.
        Err.Clear()
        Me.Close()
        Exit Sub

        '------------------------ ｍａｉｎ処理

MONI_THRU_PROC:

        ' Thru path. It relies on freq_l and endblk from the loading block above, so it needs a
        ' gshTx_mode other than 2.
        Command1.Enabled = False
        Do
            System.Windows.Forms.Application.DoEvents()
            iTT = InStr(currentBasic.FileNameDisp, ".")
            If iTT <> 0 Then
                currentBasic.FileNameDisp = sLeft(currentBasic.FileNameDisp, iTT - 1) & Mid(currentBasic.FileNameDisp, iTT + 1)
            End If
        Loop Until iTT = 0

        currentBasic.FileNameDisp = sLeft(currentBasic.FileNameDisp & ("                "), 16)
        UserDataBuf = System.Text.Encoding.GetEncoding(932).GetBytes(currentBasic.FileNameDisp)

        If gshAbortFlg = 1 Then GoTo End_
        Label2.Text = "Erase Thru"
        System.Windows.Forms.Application.DoEvents()


        ' Command 128 sends the header with a fixed page of 20, whatever page was selected.
        If WriteSend(128, UserDataBuf, 20, freq_l, endblk) <> 0 Then
            gshSerialErr = 1
            GoTo End_
        End If
        Command1.Enabled = True
        Label2.Text = "Transfer"
        System.Windows.Forms.Application.DoEvents()
        wk_i = DatCnt()
        ' Same packet scheme as the normal write, but the header is 96, 0, 20, 32, and the abort
        ' flag is checked before every packet, including the first.
        While wk_i <= endblk
            System.Windows.Forms.Application.DoEvents()
            ' When cancelled, a 4-byte packet starting with ABT is sent and message 34 shown,
            ' whether or not that send succeeds.
            If gshAbortFlg = 0 Then
                gbTxbuf(0) = 96
                gbTxbuf(1) = 0
                gbTxbuf(2) = 20
                gbTxbuf(3) = 32
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
                    gshSerialErr = 1
                    MsgDisplay(35, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                System.Windows.Forms.Application.DoEvents()
                For iTT = 0 To 127
                    gbTxbuf(iTT) = gbDataBuf(wk_i)
                    wk_i = wk_i + 1
                Next 
                System.Windows.Forms.Application.DoEvents()
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 128) <> 0 Then
                    gshSerialErr = 1
                    MsgDisplay(35, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                System.Windows.Forms.Application.DoEvents()
                If RespRcvs() <> 0 Then
                    gshSerialErr = 1
                    MsgDisplay(35, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                System.Windows.Forms.Application.DoEvents()
                ' ProgressBar.Value raises an exception above Maximum, and the last packet can
                ' move wk_i past endblk.
                If wk_i <= ProgressBar1.Maximum Then ProgressBar1.Value = wk_i
            Else
                gbTxbuf(0) = ABT
                gbTxbuf(1) = 0
                gbTxbuf(2) = 0
                gbTxbuf(3) = 1
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
                    gshSerialErr = 1
                End If
                MsgDisplay(34, MsgBoxStyle.OkOnly)
                GoTo End_
            End If
        End While
		ProgressBar1.Value = endblk
		System.Windows.Forms.Application.DoEvents()
        ' The end command here uses currentBasic.Page, not 20.
        If TxRxSetEND(USB_Device(currentDevIndex).USB_DevInfo, currentBasic.Page) <> 0 Then
            gshSerialErr = 1

            GoTo End_
        End If
		
		
		
		' The buffer is cleared and the file loaded again, so the comparison below uses a fresh
		' copy of the image.
		ClrBuf(gbDataBuf(0), &H800000, curtUnusedByte)
		
		UserDataStr = currentBasic.FileName
		On Error GoTo 0
		file2Buffer(ID, UserDataStr, ufilelen)
		On Error Resume Next
		
		' Same length rules as the first load, except that SPIFlash2 and NV_M4xx have no case here
		' and fall to size minus 1.
		If curtUnusedByte = 0 Then
			Dim nvt As New FunctionsNuvoton
			Select Case DAT(infoCPU.IndexCPU).Ispkind
				Case CPU_KIND_STM8
					ufilelen = ufilelen
				Case CPU_KIND_Nuvoton
					ufilelen = nvt.DFBAToEndAdr(DAT(infoCPU.IndexCPU))
				Case CPU_KIND_N8051
					Select Case sLeft(DAT(infoCPU.IndexCPU).Name_A, 1)
						Case "L"
							ufilelen = gN8051LDSIZE - 1
						Case Else
							ufilelen = DAT(infoCPU.IndexCPU).size - gN8051LDSIZE - 1
					End Select
				Case Else
					ufilelen = DAT(infoCPU.IndexCPU).size - 1
			End Select
		End If
		
		' Unlike the first load, a nonzero ID only shows a message. Execution continues into the
		' verify step.
		If ID <> 0 Then
			If ID = 2 Then
				MsgDisplay(14, MsgBoxStyle.OkOnly)
			ElseIf ID = 6 Then 
				MsgDisplay(14, MsgBoxStyle.OkOnly)
			ElseIf ID = 8 Then 
				MsgDisplay(14, MsgBoxStyle.OkOnly)
			ElseIf ID = 3 Then 
				MsgDisplay(33, MsgBoxStyle.OkOnly)
			ElseIf ID = 9 Then 
				MsgDisplay(33, MsgBoxStyle.OkOnly)
			ElseIf ID = 10 Then 
				MsgDisplay(33, MsgBoxStyle.OkOnly)
			Else
				MsgDisplay(15, MsgBoxStyle.OkOnly)
			End If
		End If
			
		Call overWriteSecurity()
        overWriteOptionBytes()
			
		' With gTVFlg set to 1, received bytes are written to this file and the byte-by-byte
		' comparison below is skipped.
		If gTVFlg = 1 Then
			cmpOutFile = New System.IO.FileStream("C:\IspCmpOut.bin", IO.FileMode.Create, IO.FileAccess.Write)
		End If
			
		If gshAbortFlg = 0 Then
            ' Five-byte verify request: command, 0, 20, 0, 1. DatToVerifyCommand returns UInt16,
            ' and CByte raises an overflow if the value is above 255.
            gbTxbuf(0) = CByte(DatToVerifyCommand(CpuSeries, DAT(infoCPU.IndexCPU).Ispkind))
			gbTxbuf(1) = 0
			gbTxbuf(2) = 20
			gbTxbuf(3) = 0
			gbTxbuf(4) = 1
				
            If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 5) <> 0 Then
                gshSerialErr = 1
                GoTo End_
            End If
		Else
			gbTxbuf(0) = ABT
			gbTxbuf(1) = 0
			gbTxbuf(2) = 0
			gbTxbuf(3) = 1
            If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
                gshSerialErr = 1
            End If
            GoTo End_
		End If
		' A response of 5 ends the thru path with a success message. Any other nonzero value shows
		' message 29, and 0 goes on to verify.
		ID = RespRcvs()
		If ID <> 0 Then
			If ID = &H5 Then
				gshSerialErr = 0
				ProgressBar1.Value = ufilelen
				MsgBox("THRU Finish!!", MsgBoxStyle.OkOnly, "THRU")
				GoTo End_
			Else
				gshSerialErr = 1
				MsgDisplay(29, MsgBoxStyle.OkOnly)
				GoTo End_
			End If
		End If
		Label2.Text = "Verify"
		ProgressBar1.Value = 0
		System.Windows.Forms.Application.DoEvents()
			
		' Total bytes expected from the device. The series cases below move the starting index
		' wk_i past leading bytes and usually subtract the same amount here.
		VerifySendByteNum = endblk + 1
		Select Case CpuSeries
            Case CPU_SERIES_H8_SH_SX, CPU_SERIES_M16_R8C, CPU_SERIES_RX, CPU_SERIES_PANA, CPU_SERIES_RenesasGenericBOOT, CPU_SERIES_RV40F
                ' The If treats any nonzero offsetROM as true. Example: offsetDATA &H3000 and
                ' offsetROM &H1000 start the comparison at index &H2000 and expect &H2000 fewer
                ' bytes.
                If (DAT(infoCPU.IndexCPU).offsetROM) Then
                    wk_i = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
                    VerifySendByteNum = VerifySendByteNum - wk_i
                Else
                    wk_i = 0
                End If
            Case CPU_SERIES_ST
                ' 1024 / 4 is a Double, stored as 256.
                wk_i = 1024 / 4
                VerifySendByteNum = VerifySendByteNum - wk_i
            Case CPU_SERIES_uPD
                Select Case DAT(infoCPU.IndexCPU).Ispkind
                    Case CPU_KIND_nec_FlowE
                        wk_i = 256
                        VerifySendByteNum = VerifySendByteNum - wk_i
                    Case Else
                        wk_i = 0
                End Select
            ' ML74xx moves the start by the bank offset but leaves the byte count unchanged.
            Case CPU_SERIES_ML74xx
                If g2BankMode = 1 Then
                    wk_i = g2BankOffset - DAT(infoCPU.IndexCPU).offsetDATA
                Else
                    wk_i = g2BankOffset - DAT(infoCPU.IndexCPU).offsetROM
                End If
            Case CPU_SERIES_SPIFlash
                wk_i = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
                VerifySendByteNum = VerifySendByteNum - wk_i
            Case CPU_SERIES_Nuvoton
                Dim nvt As New FunctionsNuvoton
                Select Case DAT(infoCPU.IndexCPU).Ispkind
                    Case CPU_KIND_Nuvoton
                        wk_i = nvt.DFBAToDatCnt(DAT(infoCPU.IndexCPU), 0)
                    Case CPU_KIND_NV_M4xx
                        gNuvDFBA = frmMain.NuvotonM4xxConfigData.DFBA
                        wk_i = nvt.DFBAToDatCnt(DAT(infoCPU.IndexCPU), &H100)
                    Case CPU_KIND_N8051
                        Select Case sLeft(DAT(infoCPU.IndexCPU).Name_A, 1)
                            Case "L"
                                wk_i = (DAT(infoCPU.IndexCPU).offsetDATA - (DAT(infoCPU.IndexCPU).start_adr - gN8051LDSIZE))
                            Case Else
                                wk_i = DAT(infoCPU.IndexCPU).offsetDATA - DAT(infoCPU.IndexCPU).offsetROM
                        End Select
                End Select
                VerifySendByteNum = VerifySendByteNum - wk_i
            ' RA starts at &H100 with the count unchanged. RA kinds then go to Verify_main_exec
            ' below.
            Case CPU_SERIES_RA
                wk_i = &H100
			Case Else
				wk_i = 0
		End Select

        ' RV40F type 194 skips a further &H100 bytes. OptionBytes comes from config byte 7 when
        ' the checkbox is ticked and otherwise stays 0, which decides the RXv2 ignore range below.
        If (CpuSeries = CPU_SERIES_RV40F) Then
            If (DAT(infoCPU.IndexCPU).Type = 194) Then
                If (frmMain.MainForm.chkRXv2Cfg.Checked = True) Then
                    Dim e8CfgCmd As RXv2ConfigClass
                    e8CfgCmd = New RXv2ConfigClass()
                    OptionBytes = e8CfgCmd.data(7)
                End If

                wk_i = wk_i + &H100
                VerifySendByteNum = VerifySendByteNum - &H100
            End If
        End If

        ' uPD and RV40F parts whose Type is not 194 resend the data instead of reading it back.
        If (CpuSeries = CPU_SERIES_uPD) OrElse (CpuSeries = CPU_SERIES_RV40F) Then
            If (DAT(infoCPU.IndexCPU).Type <> 194) Then
                GoTo Verify_main_exec
            End If
        End If

        ' These kinds also resend instead of reading back.
        Select Case DAT(infoCPU.IndexCPU).Ispkind
            Case CPU_KIND_RA, CPU_KIND_RA_M33, CPU_KIND_Lps_ML62Q1000, CPU_KIND_Lps_ML62Q2000, CPU_KIND_MSPM0
                GoTo Verify_main_exec
        End Select

        ' Sets the address ranges whose mismatches are ignored. Addresses are compared as wk_i
        ' plus offsetROM.
        If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_New8FX Then

            ' hisuu 0 ignores &HFFBC to &HFFBD, and hisuu 1 ignores &HFFBB to &HFFBD. Other values
            ' leave both bounds at 0.
            Select Case DAT(infoCPU.IndexCPU).hisuu
                Case 0
                    start_addr = &HFFBC
                    end_addr = &HFFBD
                Case 1
                    start_addr = &HFFBB
                    end_addr = &HFFBD
            End Select
        ElseIf DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_Lps_ML610Q Then
            ' The high part of Pgmadr is the start and the low 16 bits the length. Example: Pgmadr
            ' &H00120010 gives start &H12 and end &H12 + &H10 - 1 = &H21.
            start_addr = ((DAT(infoCPU.IndexCPU).Pgmadr And &HFFFFFFFFFFFF0000L) >> 16)
            end_addr = start_addr + (DAT(infoCPU.IndexCPU).Pgmadr And 65535) - 1
        ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_STM_SWD) And (isSTM_LOCK_BYTE()) Then
            ' For STM SWD parts with "#L" in the family name, every address from offsetROM plus
            ' size upward is ignored.
            start_addr = DAT(infoCPU.IndexCPU).offsetROM + DAT(infoCPU.IndexCPU).size
        End If

        ' &HFFFC (65532) is a single ignored address, applied only to New8FX.
        ignore_addr = 65532
        ' Read-back loop. Each round reads a 4-byte header and two 64-byte blocks, compares them,
        ' and then answers the device.
        While VerifySendByteNum > 0

            System.Windows.Forms.Application.DoEvents()
            ' The first byte of the header must be 96, otherwise message 25 stops the run.
            If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, _
                                USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, _
                                gbRxbuf, _
                                &H4, _
                                Num _
                            ) <> 0 Then
                gshSerialErr = 1
                MsgDisplay(29, MsgBoxStyle.OkOnly)
                GoTo End_
            End If

            System.Windows.Forms.Application.DoEvents()
            If gbRxbuf(0) <> 96 Then
                gshSerialErr = 1
                MsgDisplay(25, MsgBoxStyle.OkOnly)
                GoTo End_
            End If
            System.Windows.Forms.Application.DoEvents()
            ' Both blocks are read into separate buffers. Only the count from the second read is
            ' kept and used for both halves.
            If (Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, _
                                  USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, _
                                  gbRxbuf1, _
                                  &H40, _
                                  Num _
            ) <> 0) Then
                gshSerialErr = 1
                RespSend(enResp.CAN)

                MsgDisplay(29, MsgBoxStyle.OkOnly)
                GoTo End_
            End If

            If (Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, _
                                  USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, _
                                  gbRxbuf2, _
                                  &H40, _
                                  usb_data_count _
            ) <> 0) Then
                gshSerialErr = 1
                RespSend(enResp.CAN)

                MsgDisplay(29, MsgBoxStyle.OkOnly)
                GoTo End_
            End If

            System.Windows.Forms.Application.DoEvents()
            ' A second block shorter than 5 bytes ends the verify with message 25. The handles are
            ' closed here as well as in End_.
            If usb_data_count < 5 Then
                gshSerialErr = 1
                CloseHandles_WinUSB()
                MsgDisplay(25, MsgBoxStyle.OkOnly)
                GoTo End_
            End If
            System.Windows.Forms.Application.DoEvents()
            ' The count is subtracted here and again after the first compare loop, so each round
            ' removes twice usb_data_count. Example: two full 64-byte blocks take 128 off.
            VerifySendByteNum = VerifySendByteNum - usb_data_count

            ' The dump writes the first block and then the second, in the order they were
            ' received.
            If gTVFlg = 1 Then
                For iTT = 0 To (usb_data_count - 1)
                    cmpOutFile.WriteByte(gbRxbuf1(iTT))
                    wr_cnt = wr_cnt + 1
                Next
                For iTT = 0 To (usb_data_count - 1)
                    cmpOutFile.WriteByte(gbRxbuf2(iTT))
                    wr_cnt = wr_cnt + 1
                Next
            End If

            ' The shift only changes the address shown in the error message. wk_i &H1100 with shift
            ' &H100 is shown as 001000h.
            disp_adr_shift = 0
            Select Case CpuSeries
                Case CPU_SERIES_ST
                    disp_adr_shift = &H100
                Case CPU_SERIES_uPD
                    If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_nec_FlowE Then
                        disp_adr_shift = &H100
                    End If
                Case CPU_SERIES_Nuvoton
                    If DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_NV_M4xx Then
                        disp_adr_shift = &H100
                    End If
                Case CPU_SERIES_RA
                    disp_adr_shift = &H100
            End Select

            ' Compares the first block from wk_i onward. A mismatch counts unless it falls in an
            ' ignore range set up above.
            For iTT = 0 To (usb_data_count - 1)
                System.Windows.Forms.Application.DoEvents()
                If gTVFlg <> 1 Then
                    If gbRxbuf1(iTT) <> gbDataBuf(wk_i) Then
                        verify_err = True

                        If (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_New8FX) Then

                            If ((wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= start_addr And (wk_i + DAT(infoCPU.IndexCPU).offsetROM) <= end_addr) Then
                                verify_err = False
                            End If
                            If ((wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= ignore_addr And (wk_i + DAT(infoCPU.IndexCPU).offsetROM) <= ignore_addr) Then
                                verify_err = False
                            End If

                        ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_Lps_ML610Q) Then
                            If ((wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= start_addr And (wk_i + DAT(infoCPU.IndexCPU).offsetROM) <= end_addr) Then
                                verify_err = False
                            End If
                        ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_STM_SWD And isSTM_LOCK_BYTE()) Then
                            If (wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= start_addr Then
                                verify_err = False
                            End If
                        ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RXv2) Then
                            If (DAT(infoCPU.IndexCPU).Type = 194) Then
                                ' The And binds the upper-bound test to the rest. A mismatch is
                                ' ignored only when OptionBytes is 0 and the 20-bit masked index
                                ' lies between Pgmadr and Pgmadr + PgmLen - 1 + 256.
                                If (OptionBytes = 0 AndAlso (wk_i And 1048575) >= (DAT(infoCPU.IndexCPU).Pgmadr And 1048575)) And _
                                   (wk_i And 1048575) <= ((DAT(infoCPU.IndexCPU).Pgmadr + DAT(infoCPU.IndexCPU).PgmLen - 1 + 256) And 1048575) Then
                                    verify_err = False
                                End If
                            End If
                        End If

                        ' The first mismatch that counts sends CAN, reports the address with the
                        ' file and device bytes, and ends the session.
                        If (verify_err) Then
                            RespSend(enResp.CAN)
                            MsgBox("Verify Error  ADR:" + ((wk_i - disp_adr_shift)).ToString("X6") + _
                                   "h" + " FILE=" + gbDataBuf(wk_i).ToString("X2") + _
                                   "h" + ",ROM=" + gbRxbuf1(iTT).ToString("X2") + "h", MsgBoxStyle.OkOnly Or MsgBoxStyle.ApplicationModal, "VERIFY ERR")
                            GoTo End_
                        End If
                    End If
                End If
                wk_i = wk_i + 1
            Next
            VerifySendByteNum = VerifySendByteNum - usb_data_count
            ' The second block continues from the wk_i the first loop left off at, with the same
            ' ignore rules.
            For iTT = 0 To (usb_data_count - 1)
                System.Windows.Forms.Application.DoEvents()
                If gTVFlg <> 1 Then
                    If gbRxbuf2(iTT) <> gbDataBuf(wk_i) Then
                        verify_err = True

                        If (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_New8FX) Then

                            If ((wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= start_addr And (wk_i + DAT(infoCPU.IndexCPU).offsetROM) <= end_addr) Then
                                verify_err = False
                            End If
                            If ((wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= ignore_addr And (wk_i + DAT(infoCPU.IndexCPU).offsetROM) <= ignore_addr) Then
                                verify_err = False
                            End If

                        ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_Lps_ML610Q) Then
                            If ((wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= start_addr And (wk_i + DAT(infoCPU.IndexCPU).offsetROM) <= end_addr) Then
                                verify_err = False
                            End If
                        ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_STM_SWD And isSTM_LOCK_BYTE()) Then
                            If (wk_i + DAT(infoCPU.IndexCPU).offsetROM) >= start_addr Then
                                verify_err = False
                            End If
                        ElseIf (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RXv2) Then
                            If (DAT(infoCPU.IndexCPU).Type = 194) Then
                                If (OptionBytes = 0 AndAlso (wk_i And 1048575) >= (DAT(infoCPU.IndexCPU).Pgmadr And 1048575)) And _
                                   (wk_i And 1048575) <= ((DAT(infoCPU.IndexCPU).Pgmadr + DAT(infoCPU.IndexCPU).PgmLen - 1 + 256) And 1048575) Then
                                    verify_err = False
                                End If
                            End If
                        End If
                        If (verify_err) Then
                            RespSend(enResp.CAN)
                            MsgBox("Verify Error  ADR:" + ((wk_i - disp_adr_shift)).ToString("X6") + _
                                   "h" + " FILE=" + gbDataBuf(wk_i).ToString("X2") + _
                                   "h" + ",ROM=" + gbRxbuf2(iTT).ToString("X2") + "h", MsgBoxStyle.OkOnly Or MsgBoxStyle.ApplicationModal, "VERIFY ERR")
                            GoTo End_
                        End If
                    End If
                End If
                wk_i = wk_i + 1
            Next
            ' After each round one byte tells the device whether more follows (79) or reading is
            ' done (69). Cancel sends ABT instead.
            If gshAbortFlg = 0 Then
                If (VerifySendByteNum > 0) Then
                    gbTxbuf(0) = 79
                Else
                    gbTxbuf(0) = 69
                End If

            Else
                gbTxbuf(0) = ABT
                ' On cancel the single byte ABT replaces the 79 or 69 answer.
                Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 1)
                MsgDisplay(25, MsgBoxStyle.OkOnly)
                GoTo End_
            End If
            System.Windows.Forms.Application.DoEvents()
            ' The continue-or-done byte is sent for every round. A failed send shows message 28.
            If (Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 1) <> 0) Then
                gshSerialErr = 1
                RespSend(enResp.CAN)

                MsgDisplay(28, MsgBoxStyle.OkOnly)
                GoTo End_
            End If

            ' The bar is updated only below Maximum, because wk_i can go past endblk.
            If wk_i < ProgressBar1.Maximum Then
                ProgressBar1.Value = wk_i
            End If
        End While

        ' Only PANA series, GEN_NOR, GEN_018 and RXv2 type 194 send the end command after reading
        ' back.
        If (CpuSeries = CPU_SERIES_PANA) Or (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_GEN_NOR) Or (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_GEN_018) Or (DAT(infoCPU.IndexCPU).Ispkind = CPU_KIND_RXv2 AndAlso DAT(infoCPU.IndexCPU).Type = 194) Then
            If (TxRxSetEND(USB_Device(currentDevIndex).USB_DevInfo, currentBasic.Page) <> 0) Then
                gshSerialErr = 1
                GoTo End_
            End If

        End If
        ProgressBar1.Value = ProgressBar1.Maximum

        MsgBox("Through Write Success", MsgBoxStyle.OkOnly, "Throught")
        GoTo End_

    ' Resend path. Starting from wk_i, the image is sent again in 128-byte packets with header 96,
    ' 0, 20, 32, and each packet is checked only by RespRcvs.
    Verify_main_exec:
        While wk_i <= endblk
            System.Windows.Forms.Application.DoEvents()
            If gshAbortFlg = 0 Then
                gbTxbuf(0) = 96
                gbTxbuf(1) = 0
                gbTxbuf(2) = 20
                gbTxbuf(3) = 32

                If (Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0) Then
                    gshSerialErr = 1
                    MsgDisplay(35, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                System.Windows.Forms.Application.DoEvents()
                For iTT = 0 To 127
                    gbTxbuf(iTT) = gbDataBuf(wk_i)
                    wk_i = wk_i + 1
                Next

                System.Windows.Forms.Application.DoEvents()
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 128) <> 0 Then
                    gshSerialErr = 1
                    MsgDisplay(35, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                System.Windows.Forms.Application.DoEvents()
                If RespRcvs() <> 0 Then
                    gshSerialErr = 1
                    MsgDisplay(35, MsgBoxStyle.OkOnly)
                    GoTo End_
                End If
                System.Windows.Forms.Application.DoEvents()
                ' Progress is capped at ufilelen, since wk_i can run beyond it.
                If wk_i > ufilelen Then
                    ProgressBar1.Value = ufilelen
                Else
                    ProgressBar1.Value = wk_i
                End If
            Else
                ' The command in-pipe is cleared before the ABT packet is sent on cancel.
                ClearPipe_WinUSB(USB_Device(currentDevIndex).USB_DevInfo.winUsbHandle, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe)
                gbTxbuf(0) = ABT
                gbTxbuf(1) = 0
                gbTxbuf(2) = 0
                gbTxbuf(3) = 1
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 4) <> 0 Then
                    gshSerialErr = 1
                End If
                MsgDisplay(34, MsgBoxStyle.OkOnly)
                GoTo End_

            End If

        End While

        ' Both the resend path and the read-back path report "Through Write Success".
        If (TxRxSetEND(USB_Device(currentDevIndex).USB_DevInfo, currentBasic.Page) <> 0) Then
            gshSerialErr = 1
            GoTo End_
        End If

        ProgressBar1.Value = ufilelen
        MsgBox("Through Write Success", MsgBoxStyle.OkOnly, "Throught")
        GoTo End_

    End Sub
    ''' <summary>
    ''' Picks the verify command byte for the thru path. The series argument is compared against
    ''' CPU_TYPE values. OKI8, ML610Q4XX and NXP_XA, plus the listed ML6 kinds, get
    ''' cmd_VerifyOnIspOrTarget; everything else gets cmd_VerifyOnPC.
    ''' </summary>
    Private Function DatToVerifyCommand(
                            ByVal series As Integer,
                            ByVal kind As Byte
                            ) As UInt16
        Select Case series
            Case CPU_TYPE.CPU_TYPE_OKI8,
                CPU_TYPE.CPU_TYPE_ML610Q4XX
                Return cmd_VerifyOnIspOrTarget 'VER_DMA_CMD
            Case CPU_TYPE.CPU_TYPE_OKI412
                Select Case kind
                    Case ISPKIND_ML610332,
                         ISPKIND_ML62Q1400
                        Return cmd_VerifyOnIspOrTarget 'VER_DMA_CMD
                    Case Else
                        Return cmd_VerifyOnPC 'VER_NORMAL_CMD
                End Select
            Case CPU_TYPE.CPU_TYPE_NXP_XA '2004/08/06
                Return cmd_VerifyOnIspOrTarget 'VER_DMA_CMD
            Case Else
                Select Case kind
                    Case ISPKIND_ML62Q2000,
                         ISPKIND_ML62Q1000
                        Return cmd_VerifyOnIspOrTarget 'VER_DMA_CMD
                    Case Else
                        Return cmd_VerifyOnPC 'VER_NORMAL_CMD
                End Select
            End Select
    End Function

    ''' <summary>
    ''' Results of ComparePC_ISP. Success is 0 and the others count up from 1.
    ''' </summary>
    Public Enum ComparePC_ISP_t
        Success = 0
        ComErr
        SmallFile
        Mismatch
        Unknown
    End Enum
    ''' <summary>
    ''' Reads the page back from the device and compares it with gbDataBuf from DatCnt up to endblk.
    ''' Differences are reported by message box and return Mismatch. A failed send or receive, or an
    ''' unexpected short packet, returns ComErr, and any exception returns Unknown without a
    ''' message. endadr is used only for the progress value on the "Can not verify data" path.
    ''' </summary>
    Private Function ComparePC_ISP(
                            ByVal endblk As Long,
                            ByVal endadr As UInteger
                    ) As ComparePC_ISP_t
        Try
            Dim errstr As String = ""
            Dim idx As Integer
            Dim i As Short
            Dim verifyFailed As Boolean
            Command1.Enabled = True
            Label2.Text = "Verify"

            ' Transmit VERIFY command to Program Executive(V3)/Bootloader(V2)
            gbTxbuf(0) = cmd_VerifyOnPC
            gbTxbuf(1) = 0
            gbTxbuf(2) = CByte(currentBasic.Page)
            gbTxbuf(3) = 0
            gbTxbuf(4) = 0


            ' The five bytes are cmd_VerifyOnPC, 0, page, 0, 0. The device must accept them before
            ' any data is read.
            If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, gbTxbuf, 5) <> 0 Then
                gshSerialErr = 1
                Return ComparePC_ISP_t.ComErr
            End If
            If RespRcvs() <> 0 Then
                gshSerialErr = 1
                Return ComparePC_ISP_t.ComErr
            End If

            idx = DatCnt()
            ProgressBar1.Value = 0
            System.Windows.Forms.Application.DoEvents()
            verifyFailed = False
            While True
                If idx < endblk Then
                    ProgressBar1.Value = idx
                End If
                System.Windows.Forms.Application.DoEvents()
                ' Up to 128 bytes per read. usb_data_count holds how many arrived.
                If Usb_RxBulk_WinUSB(USB_Device(currentDevIndex).USB_DevInfo, USB_Device(currentDevIndex).USB_DevInfo.cmd_InPipe, gbRxbuf, 128, usb_data_count) <> 0 Then
                    gshSerialErr = 1
                    RespSend(enResp.CAN)
                    Return ComparePC_ISP_t.ComErr
                End If

                ' A packet shorter than 5 bytes is read as a control packet by its first byte.
                If usb_data_count < 5 Then

                    Select Case gbRxbuf(0)
                        ' &HE0 ends the read-back. Once data has arrived it is acknowledged with
                        ' ACK before the sizes are checked.
                        Case &HE0
                            If idx > 0 Then
                                If RespSend(enResp.ACK) <> 0 Then
                                    gshSerialErr = 1
                                End If
                                If verifyFailed Then
                                    Exit While
                                End If
                                ' The device has sent past endblk, so the sizes match. Example:
                                ' endblk 1023 with idx 1024 exits cleanly, while idx 512 means the
                                ' file is longer than the device data and gives "Large file".
                                If idx > endblk Then
                                    Exit While
                                End If
                                errstr = "Large file"
                                verifyFailed = True
                                Exit While
                            Else
                                If RespSend(enResp.ACK) <> 0 Then
                                    gshSerialErr = 1
                                End If
                                errstr = "Can not verify data"
                                verifyFailed = True
                                ProgressBar1.Value = endadr
                                CloseHandles_WinUSB()
                                System.Windows.Forms.Application.DoEvents()
                                MsgBox(errstr, MsgBoxStyle.OkOnly Or MsgBoxStyle.ApplicationModal, "VERIFY ERR")

                                Return ComparePC_ISP_t.Mismatch
                            End If
                        ' &H60 is accepted without further action, so the bytes of that short
                        ' packet then go through the compare loop like data.
                        Case &H60
                        Case Else
                            gshSerialErr = 1
                            Return ComparePC_ISP_t.ComErr
                    End Select
                End If
                For i = 0 To usb_data_count - 1
                    System.Windows.Forms.Application.DoEvents()
                    ' verifyFailed is set for any failure, a byte mismatch as well as a size
                    ' difference. Once it is set, later checks do not overwrite errstr.
                    If Not verifyFailed Then
                        ' Bytes past endblk mean the device returned more than the file holds,
                        ' which gives "Small file".
                        If idx <= endblk Then
                            If (gbRxbuf(i) <> gbDataBuf(idx)) Then
                                errstr = "Verify Error"
                                verifyFailed = True
                                ' Continue While leaves the For loop, so the rest of this packet
                                ' does not advance idx. Reading still goes on until &HE0.
                                Continue While  ' ブレークしない
                            End If
                        Else
                            If Not verifyFailed Then
                                errstr = "Small file"
                                verifyFailed = True
                            End If
                        End If
                    End If
                    idx = idx + 1
                Next
            End While
            ProgressBar1.Value = endblk
            System.Windows.Forms.Application.DoEvents()


            ' Busy wait of about 500 ms without DoEvents before the result is shown.
            Dim iTim As Integer = timeGetTime()
            Do While timeGetTime() < (iTim + 500)
                ' 長い間待つらしい。何ゆえ？
                ' フラッシュへの書き込み待ち、に見える。
            Loop
            System.Windows.Forms.Application.DoEvents()

            ' On failure CAN is sent and errstr shown. Success shows the VerifyOK resource
            ' message, converted to a message number with CInt.
            If verifyFailed Then
                RespSend(enResp.CAN)
                MsgBox(errstr, MsgBoxStyle.OkOnly Or MsgBoxStyle.ApplicationModal, "VERIFY ERR")
                Return ComparePC_ISP_t.Mismatch

            End If
            MsgDisplay(CInt(My.Resources.Message_VerifyOK), MsgBoxStyle.OkOnly)
            Return ComparePC_ISP_t.Success

        Catch ex As Exception
            ' gshSerialErr is not changed on this path, and no message is shown.
            Return ComparePC_ISP_t.Unknown
        End Try
    End Function
    ''' <summary>
    ''' True when the CPU family name contains "#L". That switches on the STM SWD rule that ignores
    ''' mismatches at and above offsetROM plus size.
    ''' </summary>
    Private Function isSTM_LOCK_BYTE() As Boolean
        Dim ret As Boolean = False
        If (DAT(infoCPU.IndexCPU).Fam_Name.IndexOf("#L") >= 0) Then
            ret = True
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Sends the end command and waits for the reply. Returns 2 if the send fails, 1 if RespRcvs is
    ''' nonzero, and 0 otherwise.
    ''' </summary>
    Private Function TxRxSetEND(
                            ByRef devI As devInfo,
                            ByVal page As Short
                        ) As Integer
        If TxSetEND(devI, page) <> 0 Then
            Return 2
        End If
        If RespRcvs() <> 0 Then
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Sends the four bytes &amp;HE0, 0, page, 0 and returns the USB send status. CByte raises an
    ''' overflow for pages outside 0 to 255.
    ''' </summary>
    Private Function TxSetEND(
                            ByRef devI As devInfo,
                            ByVal page As Short
                        ) As Integer
        gbTxbuf(0) = &HE0
        gbTxbuf(1) = 0
        gbTxbuf(2) = CByte(page)
        gbTxbuf(3) = 0
        Return Usb_tx_cmd_WinUSB(devI, gbTxbuf, 4)
    End Function
    ''' <summary>
    ''' Runs when the form closes. End_ has already closed the handles, so CloseHandles_WinUSB is
    ''' called a second time on the normal exit.
    ''' </summary>
    Private Sub frmTx_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		CloseHandles_WinUSB()
		Err.Clear()
	End Sub

    Private Sub frmTx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
