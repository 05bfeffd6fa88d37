' Updates a USB-attached device in two stages. It first queries the device's version and revision
' strings, then picks the newest matching .mot and .rpd files under the Firm folder beside the
' executable and asks the user to confirm. HardwareUpdate then streams the .rpd image, after which
' SoftwareUpdate writes the loader, main program and library module through OBprogram, which first
' uploads a DLL-built image with BootStart when the mode needs one. Every exchange shares the
' module buffers txbuf, rxbuf and txbuf2, and flg_USBDriver picks one of two transport paths;
' gOpen = -1 marks an open handle, which HardwareUpdate, SoftwareUpdate and GetVersionInfo close
' before returning. getVersetDLL must fill ModuleImage and ModuleImage_FFB000 before any OBprogram
' call, and giPGMcnt persists across runs through My.Settings.
Imports ISPUPDT_v3.Module1
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility

Friend Class frmUpDate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results of getFilenameFirm; UNKNOWN_ERR is 0 and is the starting value there, and procUpdate
    ''' shows the same "RPD file not found" message for it and for NO_RDP_FILE.
    ''' </summary>
    Public Enum engetFilenameFirmRes As System.Byte
        UNKNOWN_ERR = 0
        OK
        NO_RDP_FILE
        ISP300
        ISP310_V231
    End Enum

    ''' <summary>
    ''' Default-instance support: m_vb6FormDefInstance holds the shared form, and
    ''' m_InitializingDefInstance tells New that the DefInstance getter is the caller, so the new
    ''' object stores itself.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmUpDate
    Private Shared m_InitializingDefInstance As Boolean

    Private Const REV_M95110 As UInteger = &H233F
    ''' <summary>
    ''' Set True only by Ctrl+Shift+K followed by an OK from frmPassWord; while True, procUpdate
    ''' skips the device version checks and getFilenameFirm searches for REVB*.rpd alone, and the
    ''' flag is also handed to frmConfirm.
    ''' </summary>
    Private KOnly As Boolean = False

    ''' <summary>
    ''' The main area runs from 0 for &amp;H80000 (524288) bytes; the module area span from
    ''' ADR_START_MODULE to ADR_END_MODULE is &amp;H20000, or 131072 bytes, the same as the 128 *
    ''' 1024 module size SoftwareUpdate puts in DIVDAT.
    ''' </summary>
    Private Const ADR_START_MAIN As Long = &H0
    Private Const ADR_END_MAIN As Long = &H80000  '512KB
    Private Const ADR_START_MODULE As Long = &H1E0000
    Private Const ADR_END_MODULE As Long = &H200000

	''' <summary>
	''' Base value for ProgressBar1 during OBprogram; SoftwareUpdate sets it to 50 and 75 before its
	''' later stages (procUpdate sets 25 first), and OBprogram adds percent / 10 while writing and
	''' 12.5 + percent / 10 while verifying, so each stage fills about 22 units above its base.
	''' </summary>
	Private progress As Integer

    ' _____Win API 32 OK _____________________________________________________
    ' this Alternative of "WritePrivateProfileSection" API starts to use.
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias _
    "WritePrivateProfileString" _
     (lpAppName As String, _
      lpKeyName As String, _
      lpString As String, _
      lpFileName As String) As Integer

    ''' <summary>
    ''' Windows INI-file reader; the caller supplies a StringBuilder whose capacity must be at least
    ''' nSize characters for the returned value.
    ''' </summary>
    Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias _
    "GetPrivateProfileString" _
      (ByVal lpAppName As String, _
       ByVal lpKeyName As String, _
       ByVal lpDefault As String, _
       ByVal lpReturnedString As System.Text.StringBuilder, _
       ByVal nSize As Int32, _
       ByVal lpFileName As String) As Int32


    ''' <summary>
    ''' Windows INI-file reader that returns a key's integer value, or nDefault when the key is
    ''' absent.
    ''' </summary>
    Declare Auto Function GetPrivateProfileInt Lib "KERNEL32.DLL" _
       (ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal nDefault As Int32, _
        ByVal lpFileName As String) As Int32


    ''' <summary>
    ''' Only the first instance can become the default: either the one the DefInstance getter is
    ''' building, or the one created as the entry point's declaring type; a reflection failure is
    ''' swallowed and leaves no default.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'スタートアップ フォームは最初のインスタンスを既定のインスタンスにする
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds the form when the stored instance is Nothing or disposed; the flag is raised around
    ''' the constructor so New registers the object instead of checking the entry point.
    ''' </summary>
    Public Shared Property DefInstance() As frmUpDate
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmUpDate()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmUpDate)
            m_vb6FormDefInstance = Value
        End Set
    End Property

	''' <summary>
	''' Forwards to mnuFileExit_Click, so this also closes the form and runs frmUpDate_Closed.
	''' </summary>
	Public Sub mnuFileExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		mnuFileExit_Click(eventSender, eventArgs)
	End Sub

	Public Sub mnuFileExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Me.Close()
	End Sub

	''' <summary>
	''' Reads version and revision, then has the matching DLL routines fill ModuleImage,
	''' ModuleImage_FFB000 and their sizes, which BootStart uploads later. A failed read ends the
	''' whole process with End.
	''' </summary>
	Private Function getVersetDLL() As Boolean
		' The result stays False only in name; a failed query ends the process before any return,
		' so every return yields True.
		Dim retBool As Boolean = False
		Dim ret As Integer

		'ISP300と310をUSB接続すると両方が見えてしまう。そのため、いったん振り分ける必要がある。
		ret = GetISPVER_REV(1)

		' GetISPVER_REV also fills up_ISP_nowRev, which the parse below needs; End terminates at
		' once, so frmUpDate_Closed does not run and giPGMcnt is not saved on this path.
		If ret <> 0 Then
			End    '終了
		End If

		Dim moduleSize As Short
		Dim moduleSizeFFB000 As Short
		Dim moduleVer As Short

		'CPLDリビジョンにより、DLLに渡す鉄板数を変更する。
		'M95110以降のCPLDは、鉄板数上位1byteを別に渡すため。
		'M95102  〜　REV=9035
		'M95110TQとJは混在しているため、CPLDリビジョンでは区別できない。

		'BootやLoaderの書き込みチェックは、ここで決める

		Dim rev As Integer = Convert.ToUInt32(Module1.up_ISP_nowRev.Substring(0, 8), 16)
		' rev is the first 8 characters of up_ISP_nowRev as hex; for example "0000A100" gives
		' &HA100, which falls in &HA000..&HAFFF and selects the S1D pair, while "0000B100" selects
		' the M95110 pair.
		If CPLD_IS_M95110(rev) Then
			'M95110, M95110Q rev>=9024
			' CPLD Revsn問わず実施　すべてのライブラリで実装したため、ここでは時限措置は削除　H29.9.28
			DLL1653F_M95110_FFB000(ModuleImage_FFB000(0), moduleSizeFFB000, moduleVer)
			DLL1653F_M95110(ModuleImage(0), moduleSize, moduleVer)
		Else
			'旧LIB 長らく１本運用されていたため、帰還創出する場合も古い版wの仕様でよい
			DLL1653F_S1D_FFB000(ModuleImage_FFB000(0), moduleSizeFFB000, moduleVer)
			DLL1653F_S1D(ModuleImage(0), moduleSize, moduleVer)
		End If
		' The Short sizes are widened into the module fields BootStart later sends as the 4-byte
		' length of its "U" command.
		iModuleSize = moduleSize
		iModuleSize_FFB000 = moduleSizeFFB000
		retBool = True


		Return retBool

	End Function


    ''' <summary>
    ''' False for any revision below &amp;H9000 or from &amp;HA000 to &amp;HAFFF, True otherwise;
    ''' for example &amp;H8FFF and &amp;HA500 give False, &amp;H9000, &amp;HB000 and &amp;HBB00 give
    ''' True.
    ''' </summary>
    Private Function CPLD_IS_M95110(ByVal cpld_rev As Integer) As Boolean
        Dim ret As Boolean = True

        If (cpld_rev < &H9000) Or _
            ((&HA000 <= cpld_rev) And (cpld_rev < &HB000)) Then
            ret = False
        End If

        Return ret
    End Function

	Private Sub frmUpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KOnly is reset first, so opening the dialog and cancelling it turns the mode off even if
        ' it was on before.
        If e.KeyCode = Keys.K AndAlso e.Control = True AndAlso e.Shift = True Then
            KOnly = False
            Dim ret As DialogResult = frmPassWord.ShowDialog()
            If ret = DialogResult.OK Then
                KOnly = True
            End If
        End If
    End Sub

	Private Sub frmUpDate_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim ret As Short
		Dim mseg As New StringBuilder(1000)
		'２重起動禁止にする
		If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
			MsgBox("Already Program Running    ", MsgBoxStyle.OkOnly, "ERROR")
			End
		End If
		ret = TestDLL()
		' 524288 is 512KB, the size of the main area; showErrDialog prints this value in its
		' data-error message.
		lSize = 524288

		' When no saved UpDate exists, currentUpdate keeps whatever it already holds.
		If My.Settings.UpDate IsNot Nothing Then currentUpdate = My.Settings.UpDate

		' Seeds the counter from the saved settings; frmUpDate_Closed writes it back.
		giPGMcnt = currentUpdate.PGMcntMOT

		' Both file searches recurse under this folder.
		PathLocal = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\Firm"

		'リミットは一旦固定 1MB (M95110:0x100000,M95110Q = 0x80000 byte)
		ReDim MOTdat(1024 * 1024) 'ファームファイルから読んだデータ格納

		lblIndicator.Text = ""
		' The count is left-padded with spaces to 5 characters, e.g. 42 shows as "   42";
		' SoftwareUpdate wraps the counter after 99999 so it stays within that width.
		lblCount.Text = "PGM Count:" + sRight("     " + CStr(giPGMcnt), 5)
		' SoftwareUpdate skips the write whenever WRmode is nonzero, so it must start at 0.
		WRmode = 0 'ROMライト禁止モードリセット

		' Load just ends here; getFilenameSoft later catches the directory error and procUpdate
		' reports the MOT file as missing.
		If System.IO.Directory.Exists(PathLocal) = False Then
			Exit Sub
		End If

	End Sub


    'UPGRADE_NOTE: フォーム オブジェクトの外観が破棄されるとき、Form_Unload は新しいオブジェクト 'Me の外観にアクセスする可能性があります。
    Private Sub frmUpDate_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed

        Dim ret As Integer

        ' gOpen = -1 marks an open handle. flg_USBDriver USBDriverold closes it with CloseHandle, and
        ' USBDriver4103 closes it through CloseHandles_WinUSB.
        If gOpen = -1 Then
            ' Select Case
            Select Case flg_USBDriver
                Case USBDriverold
                    If CloseHandle(hDeviceHandle) = 0 Then
                        ret = 1 'close error
                    Else
                        ret = 0 ' no error
                    End If
                Case USBDriver4103
                    CloseHandles_WinUSB()
                    ret = 0 ' no error
            End Select

            If ret <> 0 Then
                MsgBox("Closing Handle in Fault", MsgBoxStyle.Exclamation, "CLOSE ERROR")
            End If
            ' Clearing gOpen marks the handle closed so no later close is attempted on it.
            gOpen = 0
        End If

		' Saves the program counter, including a reset from btnClrCnt, for the next run.
		currentUpdate.PGMcntMOT = giPGMcnt
		My.Settings.UpDate = currentUpdate
		My.Settings.Save()
	End Sub

	Private Sub btnStartUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartUpdate.Click

		' The update pumps messages with DoEvents, so controls are disabled for the whole run to
		' keep a second update or a legacy toggle from starting meanwhile.
		enableCtrls(False)

		Call procUpdate(enMode.ConfirmUpgrade)

		enableCtrls(True)

	End Sub

	''' <summary>
	''' Validates device and files, confirms, then runs HardwareUpdate and SoftwareUpdate in that
	''' order; every failure path clears the status labels at ExitProc, and write failures also
	''' reset the progress bar at Err1.
	''' </summary>
	Private Sub procUpdate(ByVal mode As enMode)

		Dim Ret As Integer

		' getVersetDLL queries the device again, which replaces these dashes on success and ends
		' the process on failure.
		If KOnly Then '使い始め以外は、コマンドでファーム情報を読み出す。
			up_ISP_nowVer = "------"
			up_ISP_nowRev = "------"
			Call getVersetDLL()
		Else
			Call getVersetDLL()
			' A second version query; unlike the one inside getVersetDLL, a nonzero result here
			' shows a message and returns instead of ending the process.
			If GetISPVER_REV(1) <> 0 Then
				MsgBox("Target not found.")
				GoTo ExitProc
			End If
		End If

		ispNowVersion.Text = up_ISP_nowVer & ".mot"
		ispNowRev.Text = "REV:" & up_ISP_nowRev & ".rpd"

		'一覧からbootとlibとsoftを決定する
		'一覧からファームを決定する
		If getFilenameSoft() = False Then 'mot
			MessageBox.Show("MOT file not found." & vbCr & "Reinstall host program.")
			GoTo ExitProc
		End If
		' The .mot search runs first and returns False when the Firm folder is missing, so this
		' .rpd search only runs once that folder was found.
		Select Case getFilenameFirm() 'rpd
			Case engetFilenameFirmRes.OK
			Case engetFilenameFirmRes.ISP300
				MessageBox.Show("This application is an updater of I.S.P-310." & vbCrLf &
								"I.S.P-300 is not supported." & vbCrLf &
								vbCrLf &
								"Update the I.S.P-300 with updater version 4.xx or less.",
								"Device model is I.S.P-300")
				GoTo ExitProc
			Case engetFilenameFirmRes.NO_RDP_FILE, engetFilenameFirmRes.UNKNOWN_ERR
				MessageBox.Show("RPD file not found." & vbCr & "Reinstall host program.")
				GoTo ExitProc
			Case engetFilenameFirmRes.ISP310_V231
				MessageBox.Show("I.S.P-310 version is older than V2.31.", "I.S.P-310 is an older version")
				GoTo ExitProc
			Case Else
				MessageBox.Show("RPD file not found." & vbCr & "Reinstall host program.")
				GoTo ExitProc
		End Select
		' In KOnly mode GetVersionInfo is skipped, so VerInfo keeps whatever value it already
		' holds, and HardwareUpdate uses it to choose its start command.
		If KOnly Then '使い始め
		Else
			VerInfo = GetVersionInfo()
			' GetVersionInfo returns 10 to 13 for recognised answers, 2, 3, 5 or 6 for failures,
			' and 0 when the device acknowledges with a type byte it does not list; all values
			' below 10 stop here.
			If VerInfo < 10 Then
				MessageBox.Show("Farmware not found!")
				GoTo ExitProc
			End If
		End If

		' From here on an exception, such as a failed slice or hex parse of the FPGA file name,
		' lands at Err1 and shows "Write Error!".
		On Error GoTo Err1 'ファームの頭4byteを読むため

		Dim revStr As String = sRight(FileNameFPGA, 8) 'FPGA file name
		Dim modstr As String = sRight(FileNameFPGA, 3) 'FPGA MOD file name
		Dim verStr As String = sRight(FileNameFPGA, 11) 'Version string
		verStr = sLeft(verStr, 3) '3文字目に版情報
		revStr = sLeft(revStr, 4) 'FPGA rev

		Dim iRev As Integer
		If KOnly Then

		Else
			' The four-character revision slice is parsed as hex; text that is not hex raises an
			' error, which On Error sends to Err1.
			iRev = Convert.ToInt32(revStr, 16)

			' VerInfo 10 and 11 need a revision below &H8000, 12 needs at least &HBB00, and 13
			' needs at least &H8000; for example &HB100 passes for 13 but fails for 12, and any
			' other VerInfo skips the check.
			Select Case VerInfo
				Case 10
					If iRev >= &H8000 Then '8000以上
						MessageBox.Show("Can not Write ! Version mismatch! FileName[" + FileNameFPGA + "]")
						GoTo ExitProc
					End If
				Case 11
					If iRev >= &H8000 Then '8000以上
						MessageBox.Show("CCan not Write ! Version mismatch!  FileName[" + FileNameFPGA + "]")
						GoTo ExitProc
					End If
				Case 12
					If iRev < &HBB00 Then 'ISP-312はREV=BB00以上が必要
						MessageBox.Show("Can not Write ! Version mismatch! FileName[" + FileNameFPGA + "]")
						GoTo ExitProc
					End If
				Case 13
					If iRev < &H8000 Then '8000未満は不可
						MessageBox.Show("Can not Write ! Version mismatch! FileName[" + FileNameFPGA + "]")
						GoTo ExitProc
					End If
			End Select
		End If
		' Mode is ConfirmUpgrade from the start button and ShowVer from version_ch; in both cases
		' only an OK result continues to the write.
		Dim confirmForm As New frmConfirm(KOnly)

		confirmForm.Mode = mode
		If confirmForm.ShowDialog() <> DialogResult.OK Then
			GoTo ExitProc
		End If

		attend1.Text = "Doing Update! Do not interrupt the update. And, do not turn off the power of I.S.P while doing update."
		' Lets the warning text paint before the long blocking transfer starts.
		System.Windows.Forms.Application.DoEvents()
		ProgressBar1.Visible = True

		' Error trapping is turned off for the call, so an exception that leaves HardwareUpdate is
		' not caught by Err1 here; it is re-armed before the result is checked.
		On Error GoTo 0 'restore error
		Ret = HardwareUpdate()
		On Error GoTo Err1

		If Ret <> 0 Then
			GoTo Err1
		End If
		' SoftwareUpdate writes the loader under this base, then raises it to 50 and 75;
		' HardwareUpdate used 0 to 16 of the bar.
		progress = 25
		Ret = SoftwareUpdate()
		If Ret <> 0 Then
			GoTo Err1
		End If
		' Success jumps over Err1, so the bar is left as the last stage set it.
		GoTo ExitProc
Err1:
		ProgressBar1.Value = 0
		ProgressBar1.Visible = False
		MessageBox.Show("Write Error!")
ExitProc:
		attend1.Text = ""
		lblIndicator.Text = ""
	End Sub


    ''' <summary>
    ''' Picks the newest isp3*.mot file (legacy box checked) or isp5*.mot file and stores it in
    ''' FileNameMOT; a failed directory search or an empty result returns False.
    ''' </summary>
    Private Function getFilenameSoft() As Boolean
        Dim result As Boolean = False
        Dim legacyFlag As Boolean = chkLegacy.Checked
        Dim filelist() As String

        Dim lastFile As String = ""
        Dim fileCount As Integer
        Dim stmp As String
        Dim iii As Integer

        Dim j As Integer
        Dim verTemp As String

        Try
            If legacyFlag = True Then
                filelist = Directory.GetFiles(PathLocal, "isp3*.mot", System.IO.SearchOption.AllDirectories)
            Else
                filelist = Directory.GetFiles(PathLocal, "isp5*.mot", System.IO.SearchOption.AllDirectories)
            End If
        Catch ex As Exception
            Exit Function
        End Try

        fileCount = filelist.Length
        If fileCount < 1 Then
            Exit Function
        Else

            'Select max version file
            For iii = 0 To filelist.Length - 1
                verTemp = ver(filelist(iii))
                For j = iii + 1 To filelist.Length - 1
                    Dim fileVer As String = ver(filelist(j))
                    If (later(fileVer, verTemp) = True) Then
                        stmp = filelist(iii)  '一時保管
                        filelist(iii) = filelist(j)
                        filelist(j) = stmp
                        verTemp = fileVer
                    End If
                Next

            Next

            FileNameMOT = filelist(0)

            result = True
        End If
        Return result
    End Function
    ''' <summary>
    ''' Strips the folder, the last four characters (the extension) and the first three characters;
    ''' "isp5B02.mot" becomes "5B02" and "REVB100.rpd" becomes "B100".
    ''' </summary>
    Private Function ver(ByVal str As String) As String
        Dim version As String = str

        version = System.IO.Path.GetFileName(version)
        version = version.Substring(0, version.Length - 4)
        version = version.Substring(3)

        Return version
    End Function

    ''' <summary>
    ''' Strictly greater only, so of two equal versions the one found first stays in front.
    ''' </summary>
    Private Function later(ByVal a As String, ByVal b As String) As Boolean
        Dim ret As Boolean = False
        Dim int_a As Integer
        Dim int_b As Integer

        int_a = numVer(a)
        int_b = numVer(b)

        If int_a > int_b Then
            ret = True
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Pads to at least four characters with spaces and packs the codes of the first four
    ''' characters, first one highest, into an Integer; "5B02" gives &amp;H35423032, so versions
    ''' compare character by character and anything after the fourth character is ignored.
    ''' </summary>
    Private Function numVer(ByVal ver As String) As Integer
        Dim uniq As String
        Dim ret As Integer

        uniq = ver.PadRight(4, " "c)
        ret = Asc(uniq.Substring(0, 1)) << 24
        ret += Asc(uniq.Substring(1, 1)) << 16
        ret += Asc(uniq.Substring(2, 1)) << 8
        ret += Asc(uniq.Substring(3, 1))

        Return ret

    End Function

	''' <summary>
	''' Sends the single byte sig and expects the same byte back; returns 0 only on a matching echo
	''' and 1 on any send, receive or, on the WinUSB path, length failure. It overwrites txbuf(0)
	''' and rxbuf(0), which callers share.
	''' </summary>
	Private Function standbyParrot(ByVal sig As Byte) As Integer
		Dim usb_data_count As Integer

		Dim ret As Integer = 1    '戻り値

		txbuf(0) = sig
		Select Case flg_USBDriver
			Case USBDriverold
				If usb_tx(txbuf, 1) Then
					Return ret
				End If
				If usb_rx(rxbuf, 1) Then
					Return ret
				End If
			Case USBDriver4103
                If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 1) Then Return ret
                If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                           USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                           rxbuf, 1, usb_data_count) Then
                    Return ret
                End If
				If usb_data_count <> 1 Then
					Return ret
				End If
		End Select
		If rxbuf(0) = sig Then
			ret = 0
		End If

		Return ret

	End Function


	''' <summary>
	''' Runs after HardwareUpdate. It writes the loader first, then the main program at 0, then the
	''' library module at &amp;H1E0000. The program count goes up only when the module write returns
	''' 0. Returns 1 by default, 0 when WRmode is already nonzero, otherwise the result of the last
	''' OBprogram call or of the "L" echo.
	''' </summary>
	Private Function SoftwareUpdate() As Integer
		Dim ret As Short
		Dim closeRet As Integer

		'DATA
		Dim fileErr As Object
		Dim dat As Object
		Dim prot As Short
		Dim modEndAdr As Object

		Dim i As Integer
		Dim ip As Integer
		Dim serialblock As Integer
		Dim modblock As Integer

		' The default result stays 1 unless a later step assigns another value.
		SoftwareUpdate = 1

		' WRmode nonzero means a write is already marked as running; this path returns 0 without
		' writing but still closes an open handle at Err1.
		If WRmode <> 0 Then
			SoftwareUpdate = 0
			GoTo Err1
		End If

		' Needs the handle closed on entry; HardwareUpdate closes it before returning, so the
		' normal order meets this, otherwise PGMStop is raised and the function returns 1.
		If gOpen Then
			PGMStop = 1
			GoTo Err1
		End If

		'USB通信
		WRmode = 1

		' USBcheck results above 1 count as failure; WRmode is cleared again so a later attempt is
		' not refused.
		If USBcheck() > 1 Then
			WRmode = 0
			GoTo Err1
		End If

		'BootとLoader相当をFLASHに書く
		Loader = My.Resources.Loader

		' adr2blk rounds the length to the last index of a 256-byte block, e.g. 1000 bytes give
		' 1023; Loader is then extended with zero bytes so the 64-byte copies in OBprogram stay
		' inside the array.
		dat = Loader.Length
		serialblock = adr2blk(dat)
		ReDim Preserve Loader(serialblock * 256)

		Dim JMPadr As Integer = 0 'コマンドアドレス値

		' Start address 0 with LOADER mode, so OBprogram first uploads ModuleImage_FFB000 through
		' BootStart and then writes the Loader bytes.
		ret = OBprogram(JMPadr, serialblock, enUpdateMode.LOADER)
		If ret <> 0 Then GoTo Fin

		' After the loader write the device must echo "L" before the main program is sent.
		ret = standbyParrot(Asc("L"))
		If ret <> 0 Then GoTo Fin


		progress = 50

		'________モジュールファイルを分割する__________
		ReDim DIVDAT(1) ' Data size divide(Dividefile)
		DIVDAT(0).divnum = 2      'DATA devide size
		DIVDAT(0).adr0 = ADR_START_MAIN
		DIVDAT(0).siz0 = ADR_END_MAIN
		DIVDAT(0).adr1 = ADR_START_MODULE
		DIVDAT(0).siz1 = 128 * 1024

		Call fileDivide2(0)


		'**** Update Main Software ********************
		' A. fileread

		fileErr = Nothing
		dat = 0
		i = 0
		' 524288 bytes, the full main area, indexes 0 to 524287.
		ReDim MOTmain(524287)

		prot = FILEread(dat, i)

		prot = FILEread2(tmpfile0, MOTmain, dat, i, DIVDAT(0).adr0)
		' showErrDialog turns status -1, 1 or anything above 1 into a message, clears WRmode and
		' returns False; 0 continues to the write.
		If showErrDialog(prot, i, fileErr) = False Then GoTo Err1

		' B. write
		serialblock = adr2blk(dat)

		ret = OBprogram(DIVDAT(0).adr0, serialblock, enUpdateMode.ROM)
		If ret <> 0 Then GoTo Fin


		progress = 75

		'---mod-----

		' A.
		modEndAdr = 0

		'   読み飛ばせるよう、すべてに&HFFを充填する。
		ip = 0
		' Sized from siz1, so indexes 0 to 131071.
		ReDim MOTmod(DIVDAT(0).siz1 - 1)
		For iii As Integer = 0 To MOTmod.Length - 1
			MOTmod(iii) = &HFF
		Next

		prot = FILEread2(tmpfile1, MOTmod, modEndAdr, ip, DIVDAT(0).adr1)
		If showErrDialog(prot, ip, fileErr) = False Then GoTo Err1


		' B.
		modblock = adr2blk(modEndAdr)

		' The counter counts only runs whose module write finished with 0; after 99999 it restarts
		' at 0.
		ret = OBprogram(DIVDAT(0).adr1, modblock, enUpdateMode.FROM)
		If ret = 0 Then
			giPGMcnt = giPGMcnt + 1
			If (giPGMcnt > 99999) Then
				giPGMcnt = 0
			End If
			lblCount.Text = "PGM Count:" + sRight("     " + CStr(giPGMcnt), 5)
		End If

		progress = 100

		'**** SoftwareUpdate Done *************

Fin:
		' Fin is reached both after success and when a write or the "L" echo fails; ret carries
		' that result out, and the restart prompt appears only for 0.
		PGMStop = 0
		WRmode = 0
		SoftwareUpdate = ret
		If ret = 0 Then
			MsgBox("Please Restart I.S.P-300/310")
		End If

Err1:
		' Fin falls through to here, so every path except WRmode nonzero and the file-error paths
		' before the module write also hides the bar and closes the handle.
		If gOpen = -1 Then
			' Select Case
			Select Case flg_USBDriver
				Case USBDriverold
					If CloseHandle(hDeviceHandle) = 0 Then
						closeRet = 1 'close error
					Else
						closeRet = 0 ' no error
					End If
				Case USBDriver4103
					CloseHandles_WinUSB()
					closeRet = 0 ' no error
			End Select

			If closeRet <> 0 Then
				MsgBox("Closing Handle in Fault", MsgBoxStyle.Exclamation, "CLOSE ERROR")
			End If
			gOpen = 0
		End If

		ProgressBar1.Value = 0
		ProgressBar1.Visible = False

	End Function

	''' <summary>
	''' Returns the last index of the 256-byte block that holds adr + 1 bytes: 0 gives 255, 255
	''' stays 255, 256 gives 511, and 1000 gives 1023.
	''' </summary>
	Private Function adr2blk(ByVal adr As Integer) As Integer
	    If ((adr + 1) Mod 256) <> 0 Then
	        adr2blk = Int((adr + 1) / 256) * 256
	        adr2blk = adr2blk + 256 - 1
	    Else
	        adr2blk = adr
	    End If
	End Function

	''' <summary>
	''' Status -1 means the data file was not found, 1 a checksum error at lineno, and anything
	''' above 1 a data error; each sets serial_err, clears WRmode and returns False, while 0 or
	''' other negative values return True.
	''' </summary>
	Private Function showErrDialog(ByVal resp As Short, ByVal lineno As Integer, ByRef serial_err As Object) As Boolean
			If resp = -1 Then
				MsgBox("Data File not Found", MsgBoxStyle.Exclamation, "OPEN ERROR")
				serial_err = 1
				WRmode = 0
				Return False
			ElseIf resp = 1 Then
				MsgBox("Check SUM error. Line:" & Str(lineno), MsgBoxStyle.OkOnly, "SUM ERR")
				serial_err = 1
				WRmode = 0
				Return False
			ElseIf resp > 1 Then
				MsgBox("Data error. Line:" & Str(lineno) & "Size:" & Str(lSize) & " Ret:" & Str(resp), MsgBoxStyle.OkOnly, "ADR ERR")
				serial_err = 1
				WRmode = 0
				Return False
			End If
			Return True
	End Function

	''' <summary>
	''' Writes one area of device memory. BootStart uploads ModuleImage for ROM or
	''' ModuleImage_FFB000 for LOADER; FROM uploads nothing. The device must then answer "R", the
	''' host sends "O" with the start address and endblk, and the device must answer "S". Data goes
	''' in 64-byte chunks, "V" must be echoed, and the device sends the data back for verify.
	''' Returns 0 only when every step succeeds.
	''' </summary>
	Private Function OBprogram(ByVal startadr As Integer, ByRef endblk As Integer, ByVal updateMode As enUpdateMode) As Short

		Dim retry_count As Short
		Dim usb_data_count As Integer

		Dim dataCount As Integer
		Dim block As Object
		Dim addr As Integer
		Dim readData As Object
		Dim dat As Object
		Dim ret As Short
		Dim rxRet As Integer
		Dim percent As Short
		Dim byteData() As Byte

		'----------
		OBprogram = 1

		'initialize
		block = endblk

		' FROM mode skips BootStart, so the module write relies on the image uploaded during the
		' ROM step.
		If updateMode = enUpdateMode.ROM Then
			If BootStart(ModuleImage, iModuleSize) = 1 Then
				GoTo Err1
			End If
		ElseIf updateMode = enUpdateMode.LOADER Then
			If BootStart(ModuleImage_FFB000, iModuleSize_FFB000) = 1 Then
				GoTo Err1
			End If
		End If

		Select Case flg_USBDriver
			Case USBDriverold
				If usb_rx(rxbuf, 4) Then GoTo Err1
			Case USBDriver4103

				If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
								   USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
								   rxbuf, 4, usb_data_count) Then
					GoTo Err1
				End If
		End Select

		' The 4-byte reply must start with "R" (82); any other value leaves the function with 1
		' and nothing further is sent.
		If rxbuf(0) = 82 Then ' "R"

			txbuf(0) = Asc("O")
			' ---  start  ---
			byteData = BitConverter.GetBytes(startadr)
			Array.Reverse(byteData)
			Array.Copy(byteData, 0, txbuf, 1, 4)

			' --- end block
			byteData = BitConverter.GetBytes(endblk)
			Array.Reverse(byteData)
			Array.Copy(byteData, 0, txbuf, 5, 4)

			' --- 100%
			Dim roundup As Integer = endblk / 100

			txbuf(9) = (roundup And &HFF00) \ 256
			txbuf(10) = roundup Mod 256

			Select Case flg_USBDriver
				Case USBDriverold
					If usb_tx(txbuf, 11) Then
						GoTo Err1
					End If
				Case USBDriver4103
					If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 11) Then
						GoTo Err1
					End If
			End Select

			Select Case flg_USBDriver
				Case USBDriverold
					If usb_rx(rxbuf, 1) Then
						GoTo Err1
					End If
				Case USBDriver4103
					If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
							   USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
							   rxbuf, 1, usb_data_count) Then
						GoTo Err1
					End If
			End Select

			' The device must then answer "S" (83), or the function returns 1.
			If rxbuf(0) = 83 Then ' "S"

				block = endblk
				dat = 0
				percent = 0

				' block counts down from endblk in steps of 64 and dat is the source offset; a
				' block of 1023 runs 16 times.
				While block > 0

					'件表示
					If updateMode = enUpdateMode.LOADER Then
						lblIndicator.Text = "Loader Program : " & sRight("    " & CStr(percent), 3) & "%"
					ElseIf updateMode = enUpdateMode.ROM Then
						lblIndicator.Text = "Software Program : " & sRight("    " & CStr(percent), 3) & "%"
					Else
						lblIndicator.Text = "Library Program : " & sRight("    " & CStr(percent), 3) & "%"
					End If
					' For example with base 50 and percent 40 the bar shows 54.
					ProgressBar1.Value = progress + percent / 10

' A reply other than "O" or "F" rewinds dat by 64 and resends the same chunk; retry_count is kept
' across the whole call, so a second unexpected reply in any chunk ends the write.
L_1:
					' B
					If updateMode = enUpdateMode.ROM Then
						Array.Copy(MOTmain, dat, txbuf, 0, 64)
					ElseIf updateMode = enUpdateMode.LOADER Then
						Array.Copy(Loader, dat, txbuf, 0, 64)
					Else
						Array.Copy(MOTmod, dat, txbuf, 0, 64)
					End If
					dat = dat + 64
					Select Case flg_USBDriver
						Case USBDriverold
							If usb_tx(txbuf, 64) Then
								GoTo Err1
							End If

							' D. receive
							If usb_rx(rxbuf, 1) Then
								GoTo Err1
							End If
						Case USBDriver4103
							If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 64) Then
								GoTo Err1
							End If
                            If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                       USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                       rxbuf, 1, usb_data_count) Then
                                GoTo Err1
                            End If

					End Select


					' Pumps messages 11 times per chunk so the form stays responsive and PGMStop
					' can be seen; PGMStop = 1 jumps to NextR, which leaves with the result still
					' 1.
					For ret = 0 To 10
						System.Windows.Forms.Application.DoEvents()
						If PGMStop = 1 Then
							GoTo NextR
						End If
					Next

					If rxbuf(0) = 79 Then ' "O"

						' E.
						block = block - 64
						dataCount = dataCount + 64
						' dataCount and percent both start at 0 because they are only declared,
						' never assigned, before this loop; percent is a Short, so the Double is
						' rounded.
						percent = dataCount / endblk * 100
					ElseIf rxbuf(0) = 70 Then ' "F"
						GoTo Err1
					Else
						dat = dat - 64
						retry_count = retry_count + 1
						If retry_count >= 2 Then
							GoTo Err1
						End If
						GoTo L_1
					End If

				End While

				' check sum
				If standbyParrot(Asc("V")) <> 0 Then GoTo Err1

				' C
				block = endblk
				' Verify phase: the device sends each 64-byte block back, the host compares it
				' with its own copy and answers "O" for the next block or "E" after the last one.
				dat = 0
				percent = 0
				dataCount = 0

				While (block > 0)

					If updateMode = enUpdateMode.LOADER Then
						lblIndicator.Text = "Loader Verify : " & sRight("    " & CStr(percent), 3) & "%"
					ElseIf updateMode = enUpdateMode.ROM Then
						lblIndicator.Text = "Software Verify : " & sRight("    " & CStr(percent), 3) & "%"
					Else
						lblIndicator.Text = "Library Verify : " & sRight("    " & CStr(percent), 3) & "%"
					End If
					' Verify uses the upper half of the stage, e.g. base 25 and percent 40 give
					' 41.5, which is stored as 42.
					ProgressBar1.Value = progress + 12.5 + percent / 10

					' E. receive
					Select Case flg_USBDriver
						Case USBDriverold
							rxRet = usb_rx(rxbuf, 64)
						Case USBDriver4103
                            rxRet = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                       USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                       rxbuf, 64, usb_data_count)
					End Select
					' On the WinUSB path only the call result is checked here, not how many bytes
					' arrived.
					If rxRet <> 0 Then
						GoTo Err1
					End If

					For ret = 0 To 10
						System.Windows.Forms.Application.DoEvents()
						If PGMStop = 1 Then
							GoTo NextR
						End If
					Next

					' In ROM mode the reported address is dat alone; SoftwareUpdate passes 0 as
					' the ROM start address, so it matches. The other modes add startadr, so a
					' module mismatch at offset &H10 shows as &H1E0010.
					If updateMode = enUpdateMode.ROM Then
						For ret = 0 To 63
							If rxbuf(ret) <> MOTmain(dat) Then
								addr = dat
								readData = rxbuf(ret)
								Dim errmsg As String = "Verify Error " & VB6.Format(addr, "00000#") & "h " & VB6.Format(Hex(MOTmain(dat)), "0#") & ":" & VB6.Format(Hex(readData), "0#")
								MsgBox(errmsg, MsgBoxStyle.Exclamation, "Verify Error")
								GoTo Err1
							End If
							dat = dat + 1
						Next
					ElseIf updateMode = enUpdateMode.LOADER Then
						For ret = 0 To 63
							If rxbuf(ret) <> Loader(dat) Then
								addr = dat + startadr
								readData = rxbuf(ret)
								Dim firm As Byte = Loader(dat)
								Dim other As Byte = rxbuf(ret + 1)
								Dim third As Byte = Loader(dat + 1)
								MsgBox("Verify Error " & addr.ToString("X6") & "h " & firm.ToString("X2") & ":" & rxbuf(ret).ToString("X2"), MsgBoxStyle.Exclamation, "Verify Error")
								GoTo Err1
							End If
							dat = dat + 1
						Next
					Else
						For ret = 0 To 63
							If rxbuf(ret) <> MOTmod(dat) Then
								addr = dat + startadr
								readData = rxbuf(ret)
								Dim firm As Byte = MOTmod(dat)
								Dim other As Byte = rxbuf(ret + 1)
								Dim third As Byte = MOTmod(dat + 1)
								MsgBox("Verify Error " & addr.ToString("X6") & "h " & firm.ToString("X2") & ":" & rxbuf(ret).ToString("X2"), MsgBoxStyle.Exclamation, "Verify Error")
								GoTo Err1
							End If
							dat = dat + 1
						Next
					End If

					' F
					block = block - 64
					dataCount = dataCount + 64
					percent = dataCount / endblk * 100
					' block still above 0 asks for the next block with "O"; after the last block
					' "E" ends the exchange.
					If block > 0 Then
						txbuf(0) = Asc("O")
						Select Case flg_USBDriver
							Case USBDriverold
								If usb_tx(txbuf, 1) Then
									GoTo Err1
								End If
							Case USBDriver4103
								If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 1) Then
									GoTo Err1
								End If
						End Select
					Else
						txbuf(0) = Asc("E")
						Select Case flg_USBDriver
							Case USBDriverold
								If usb_tx(txbuf, 1) Then GoTo Err1
							Case USBDriver4103
								If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 1) Then GoTo Err1
						End Select
					End If

				End While

				'1. update
				WRmode = 0
				' Only this path returns 0; it also clears WRmode, which SoftwareUpdate clears
				' again at Fin.
				OBprogram = 0

				Exit Function
' Reached only from the PGMStop checks; control falls through to Err1 with the result still 1.
NextR:
			Else
				GoTo Err1

			End If

		End If

' Every failure path ends here with the result left at 1.
Err1:
	End Function

	''' <summary>
	''' Uploads an image: sends "U" with the 4-byte big-endian size, waits for 6, streams the bytes
	''' in chunks of up to 64, then sends &amp;HE0 with a checksum and returns 0 only when the
	''' device acknowledges with 6. Failures return 1, mostly after a message box.
	''' </summary>
	Public Function BootStart(ByVal updater() As Byte, ByVal updater_size As Integer) As Short
		'updateModeがROMの時に、ローダーが渡される場合とモジュールが渡される場合がある。
		'updaterの大きさ
		'両方を渡して判断する（でかいか小さいか)

		Dim a As Object
		Dim b As Short
		Dim e As Byte
		Dim j As Integer
		Dim usb_data_count As Integer
		'---------- variations end

		BootStart = 1

		txbuf(0) = Asc("U")
		' Big-endian size, e.g. 4096 (&H1000) goes out as 00 00 10 00 in txbuf(1) to txbuf(4).
		txbuf(1) = (updater_size And &HFF000000) \ &H1000000
		txbuf(2) = (updater_size And &HFF0000) \ &H10000
		txbuf(3) = (updater_size And &HFF00&) \ &H100
		txbuf(4) = updater_size Mod &H100

		Dim bret As Boolean
		Dim ret As Integer

		' The WinUSB in-pipe is cleared on both transport paths before the command is sent.
		With USB_Device(current_Target).USB_DevInfo
			bret = ClearPipe_WinUSB(.winUsbHandle, .cmd_InPipe)
		End With
		' Zeroing the first four reply bytes keeps bytes left from an earlier reply from being
		' read as this reply's acknowledgement.
		rxbuf(0) = 0
		rxbuf(1) = 0
		rxbuf(2) = 0
		rxbuf(3) = 0

		Select Case flg_USBDriver
			Case USBDriverold
				If usb_tx(txbuf, 5) Then
					Exit Function
				End If
                If usb_rx(rxbuf, 4) Then
                    Exit Function
                End If
			' Reads one pending 4-byte reply with a 2000 timeout set, ignores its result, and sets
			' the timeout back to 0 before the real command is sent.
			Case USBDriver4103

				'(2009/10/16)
				ret = SetPipeTimeout_WinUSB(USB_Device(current_Target).USB_DevInfo, _
										  USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
										  2000)

                ret = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                          USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                          rxbuf, 4, usb_data_count)

                ret = SetPipeTimeout_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                          USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                          0)

                If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 5) Then
                    Exit Function
                End If

                If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                          USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                          rxbuf, 4, usb_data_count) Then
                    Exit Function
                End If
        End Select

		' 6 (ASCII ACK) starts the upload; 255 is reported as a parameter error and anything else
		' as "boot ERROR 1", both returning 1.
		If rxbuf(0) = 6 Then  '

			ProgressBar1.Value = ProgressBar1.Value + 3

			b = 0
			a = 0

			Dim sum As Integer = 0
			Dim dsum As Integer = 0
			' Each chunk is preceded by the 4-byte header &H60, 0, 0, count and followed by a
			' 4-byte reply whose content is not checked; 150 bytes go out as 64, 64 and 22. b is a
			' Short, so the image this loop can walk is limited to 32767 bytes.
			Do
				e = updater(b)

				txbuf(a) = e
				sum = sum + e
				dsum = dsum + e    'D-sum
				a = a + 1
				b = b + 1
				If (a = 64) Or (b >= updater_size) Then
					txbuf2(0) = &H60
					txbuf2(1) = 0
					txbuf2(2) = 0
					txbuf2(3) = a
					Select Case flg_USBDriver
						Case USBDriverold
							If usb_tx(txbuf2, 4) Then
								MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "boot ERRPR")
								Exit Function
							End If
							If usb_tx(txbuf, Val(a)) Then
								MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "boot ERRPR")
								Exit Function
							End If
						Case USBDriver4103
							If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf2, 4) Then
								MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "boot ERRPR")
								Exit Function
							End If
							If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, Val(a)) Then
								MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "boot ERRPR")
								Exit Function
							End If
					End Select

					a = 0
					j = CShort(Not dsum And &HFF) + 1
					dsum = 0
					Select Case flg_USBDriver
						Case USBDriverold
							If usb_rx(rxbuf, 4) Then
								GoTo Err1
							End If
						Case USBDriver4103
                            If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                              USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                              rxbuf, 4, usb_data_count) Then
                                GoTo Err1
                            End If
					End Select


				End If
			Loop While (b < updater_size)

			' checkSum_buffer
			' _____sum_______________________OK_____________

			ProgressBar1.Value = ProgressBar1.Value + 3

			' Two's complement of the low byte of the byte sum: a sum of &H1234 has low byte &H34,
			' Not gives &HCB, +1 gives &HCC, and &H34 + &HCC leaves 0; the final And &HFF turns a
			' low byte of 0 into 0 instead of 256.
			e = (CShort(Not sum And &HFF) + 1) And &HFF
			txbuf(0) = &HE0
			txbuf(1) = e
			txbuf(2) = 0
			txbuf(3) = 0


			Select Case flg_USBDriver
				Case USBDriverold
					If usb_tx(txbuf, 4) Then
						GoTo Err1
					End If

					' 受信データを解析
					If usb_rx(rxbuf, 4) Then
						GoTo Err1
					End If

				Case USBDriver4103
					If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 4) Then
						GoTo Err1
					End If
                    If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                      USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                      rxbuf, 4, usb_data_count) Then
                        GoTo Err1
                    End If
            End Select

            ' Each of the three acknowledged steps adds 3 to the bar, so a full BootStart adds 9
            ' on top of the caller's progress.
            If rxbuf(0) = 6 Then  '

                ' _____SUM OK________________________OK_____________

                ProgressBar1.Value = ProgressBar1.Value + 3
                BootStart = 0
                Exit Function

			ElseIf rxbuf(0) = 255 Then  '
				MsgBox("sum ERROR", MsgBoxStyle.Exclamation, "boot ERROR")
			Else
				MsgBox("boot ERROR 2", MsgBoxStyle.Exclamation, "boot ERROR")
			End If

		ElseIf rxbuf(0) = 255 Then  '

			MsgBox("パラメータエラー", MsgBoxStyle.Exclamation, "boot ERRPR")
		Else
			MsgBox("boot ERROR 1", MsgBoxStyle.Exclamation, "boot ERRPR")

		End If

Err1:
		Exit Function

	End Function

	''' <summary>
	''' Picks the FPGA file. With KOnly it always looks for REVB*.rpd. Otherwise a revision below
	''' &amp;H8000 returns ISP300, CPLD_IS_M95110 chooses REV9/REVB over REV8/REVA, and chkLegacy
	''' picks the first of each pair. The newest match by hex revision becomes FileNameFPGA.
	''' </summary>
	Private Function getFilenameFirm() As engetFilenameFirmRes

		Dim result As engetFilenameFirmRes = engetFilenameFirmRes.UNKNOWN_ERR
		Dim nameType As String = ""

		Dim filelist() As String
		Dim fileCount As Integer
		Dim stmp As String

		Dim iii As Integer   'count
		Dim j As Integer

		If KOnly Then
			nameType = "REVB*.rpd"
		Else
			' The revision is the first 8 characters of up_ISP_nowRev as hex; an all-F revision
			' reported as "00000000" by GetISPVER_REV becomes 0 and returns ISP300.
			Dim rev As Integer = Convert.ToUInt32(up_ISP_nowRev.Substring(0, 8), 16)
			If rev < 32768 Then   ' 0x8000
				'ISP-300はサポートしない
				result = engetFilenameFirmRes.ISP300
				GoTo okurikaeri

			ElseIf CPLD_IS_M95110(rev) = False Then
				If chkLegacy.Checked = True Then
					' REV8*
					nameType = "REV8*.rpd"
				Else
					' REVA*
					nameType = "REVA*.rpd"
				End If
			Else
				If chkLegacy.Checked = True Then
					' REV9*
					nameType = "REV9*.rpd"
				Else
					' REVB*			' CPLD_IS_M95110
					nameType = "REVB*.rpd"
				End If
			End If

			' Characters 12 to 15 of the version string are parsed as a number; "2.30" returns
			' ISP310_V231, while text that does not parse skips the check. This local is scoped to
			' the Else block, so the ver(...) calls below reach the ver function.
			Dim ver As String = up_ISP_nowVer.Substring(11, 4)
			Dim verno As Double
			If Double.TryParse(ver, verno) Then
				If verno < 2.31 Then
					' isp-310 V2.31より前のバージョンならエラー表示
					result = engetFilenameFirmRes.ISP310_V231
					GoTo okurikaeri
				End If
			End If

		End If

		' Every name matched between "REV" and ".rpd" must be hex text, since laterRev converts it
		' with Convert.ToUInt32.
		filelist = Directory.GetFiles(PathLocal, nameType, System.IO.SearchOption.AllDirectories)

		fileCount = filelist.Length
		If fileCount < 1 Then
			result = engetFilenameFirmRes.NO_RDP_FILE
		Else

			'Select max version file
			For iii = 0 To filelist.Length - 1
				Dim verTemp As String = ver(filelist(iii))
				For j = iii + 1 To filelist.Length - 1
					Dim fileRev As String = ver(filelist(j))
					If (laterRev(fileRev, verTemp) = True) Then
						stmp = filelist(iii)  '一時保管
						filelist(iii) = filelist(j)
						filelist(j) = stmp
						verTemp = fileRev
					End If
				Next

			Next

			FileNameFPGA = filelist(0)
			result = engetFilenameFirmRes.OK

		End If


okurikaeri:
		Return result

	End Function

	Private Function rev(ByVal str As String) As String
		Dim version As String = str

		version = System.IO.Path.GetFileName(version)
		version = version.Substring(0, version.Length - 4)
		version = version.Substring(3)

		Return version
	End Function

	''' <summary>
	''' The UInt32 values are assigned to Integers, so the revisions compared must stay at or below
	''' &amp;H7FFFFFFF; four-digit names such as "B100" are well inside.
	''' </summary>
	Private Function laterRev(ByVal a As String, ByVal b As String) As Boolean
		Dim ret As Boolean = False
		Dim int_a As Integer
		Dim int_b As Integer

		int_a = Convert.ToUInt32(a, 16)
		int_b = Convert.ToUInt32(b, 16)


		If int_a > int_b Then
			ret = True
		End If
		Return ret
	End Function

	''' <summary>
	''' Streams the .rpd file: loads it into MOTdat, sends "V" or "X" with the size, sends 64-byte
	''' chunks that must each be acknowledged with 6, sends &amp;HE0 with a checksum, then sends "W"
	''' and compares the device's read-back, answering 6 per matching block or &amp;HD0 on the first
	''' mismatch. Returns 0 on success and 1 on most failures, closes the handle and waits 50 ms
	''' before returning.
	''' </summary>
	Public Function HardwareUpdate() As Integer
		'2009/06/09

		Dim i As Integer
		Dim size As Long
		Dim fp As Object
		Dim j As Long
		Dim ii As Long
		Dim verifyIdx As Long
		Dim dat As Byte
		Dim sum As Integer
		Dim dsum As Integer
		Dim ret As Integer
		Dim usb_data_count As Integer

		Dim IsVerifyError As Boolean
		Dim errorAdr As Long
		Dim errorPos As Long
		Dim percent As Short

		' get a_length
		Dim fpgaFileInfo As System.IO.FileInfo = New System.IO.FileInfo(FileNameFPGA)
		' The length is read before On Error Resume Next, so a missing file raises an error out of
		' this function rather than being skipped.
		size = fpgaFileInfo.Length

		' From here every failing statement is skipped and execution goes on, so errors have to be
		' found through Err.Number or the return codes checked below.
		On Error Resume Next

		HardwareUpdate = 0

		'OPENPORT
		If gOpen <> -1 Then
			If USBcheck() > 1 Then
				HardwareUpdate = 1
				Exit Function
			End If
		End If

		'*** File read *********************************
		ClrBuf(MOTdat(0), 1024 * 1024, &HFF)

		' Reads the file one byte at a time into MOTdat(0) to MOTdat(size - 1); a failure anywhere
		' in the read shows up in Err.Number below.
		fp = FreeFile()

		FileOpen(fp, FileNameFPGA, OpenMode.Binary, OpenAccess.Read, OpenShare.LockRead, -1) ' Open file.
		For ii = 1 To size
			FileGet(fp, MOTdat(ii - 1))
		Next
		FileClose(fp) ' Close file.
		If Err.Number <> 0 Then
			HardwareUpdate = 1
			GoTo Err1
		End If
		'---------------------------------------------------------------

		If VerInfo = 10 Then
			txbuf(0) = &H56    ' V
		Else
			txbuf(0) = &H58    ' X
		End If
		' Big-endian size, e.g. &H5A000 goes out as 00 05 A0 00.
		txbuf(1) = (size And &HFF000000) \ &H1000000
		txbuf(2) = (size And &HFF0000) \ &H10000
		txbuf(3) = (size And &HFF00&) \ &H100
		txbuf(4) = size Mod &H100

		' Select Case
		Select Case flg_USBDriver
			Case USBDriverold
				If usb_tx(txbuf, 5) Then
					GoTo Err1
				End If
				If usb_rx(rxbuf, 4) Then
					GoTo Err1
				End If
			Case USBDriver4103
                If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 5) Then
                    GoTo Err1
                End If
                If Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                          USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                          rxbuf, 4, usb_data_count) Then
                    GoTo Err1
                End If
        End Select

        ' A 22 reply jumps to cleanup with the result still 0, as do transport failures of this
        ' first exchange, so procUpdate goes on to SoftwareUpdate; 6 continues and anything else
        ' returns 1.
        If rxbuf(0) = 22 Then
			GoTo Err1
		ElseIf rxbuf(0) = 6 Then

		Else
			If rxbuf(0) = 255 Then  '
				MsgBox("パラメータエラー", MsgBoxStyle.Exclamation, "boot ERRPR")
			Else
				MsgBox("boot ERROR 3", MsgBoxStyle.Exclamation, "boot ERRPR")
			End If
			HardwareUpdate = 1
			GoTo Err1
		End If

		'-------------------
		' read and write
		j = 0
		ii = 0
		dsum = 0
		sum = 0
		IsVerifyError = False
		percent = 0
		Do
			lblIndicator.Text = "Firmware Program : " & sRight("    " & CStr(percent), 3) & "%"
			System.Windows.Forms.Application.DoEvents()

			dat = MOTdat(j)
			txbuf(ii) = dat
			sum = sum + dat
			dsum = dsum + dat
			ii = ii + 1
			j = j + 1
			' Same chunk framing as BootStart: header &H60, 0, 0, count, then the data, and each
			' chunk must get a 4-byte reply starting with 6.
			If (ii = 64) Or (j >= size) Then
				txbuf2(0) = &H60
				txbuf2(1) = 0
				txbuf2(2) = 0
				txbuf2(3) = ii
				' Select Case
				Select Case flg_USBDriver
					Case USBDriverold
						If usb_tx(txbuf2, 4) Then
							MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "ERROR")
							HardwareUpdate = 1
							GoTo Err1
						End If

						If usb_tx(txbuf, Val(ii)) Then
							MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "ERROR")
							HardwareUpdate = 1
							GoTo Err1
						End If

					Case USBDriver4103
                        If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf2, 4) Then
                            MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "ERROR")
                            HardwareUpdate = 1
                            GoTo Err1
                        End If

                        With USB_Device(current_Target).USB_DevInfo
                            If Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, Val(ii)) Then
                                MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "ERROR")
                                HardwareUpdate = 1
                                GoTo Err1
                            End If
                        End With
                End Select

                ii = 0
                i = CShort(Not dsum And &HFF) + 1
                dsum = 0
				' Select Case
				Select Case flg_USBDriver
					Case USBDriverold
						ret = usb_rx(rxbuf, 4)
                    Case USBDriver4103
                        ret = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                       USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                       rxbuf, 4, usb_data_count)
                End Select
				If ret <> 0 Then
					GoTo Err1
				End If

				If rxbuf(0) = 6 Then  '取り込み確認

				Else
					MsgBox("transfer ERROR", MsgBoxStyle.Exclamation, "ERROR")
					HardwareUpdate = 1
					GoTo Err1
				End If
			End If

			' The write fills bar units 0 to 8; for example half the file gives 4.
			percent = (j * 100) / size
			'updated on 2010/06/08
			ProgressBar1.Value = percent * 8 / 100
		Loop While (j < size)


		percent = 100
		ProgressBar1.Value = percent * 8 / 100
		lblIndicator.Text = "Firmware Program : " & sRight("    " & CStr(percent), 3) & "%"

		' checkSum_buffer
		' _____sum_______________________OK_____________
		dat = (CShort(Not sum And &HFF) + 1) And &HFF
		txbuf(0) = &HE0
		txbuf(1) = dat
		txbuf(2) = 0
		txbuf(3) = 0
		' Select Case
		Select Case flg_USBDriver
			Case USBDriverold
				ret = usb_tx(txbuf, 4)
			Case USBDriver4103
                ret = Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 4)
        End Select

        If ret <> 0 Then
			HardwareUpdate = 1
			GoTo Err1
		End If

		' Select Case
		Select Case flg_USBDriver
			Case USBDriverold
				ret = usb_rx(rxbuf, 4)
			Case USBDriver4103
                ret = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                          USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                          rxbuf, 4, usb_data_count)
        End Select

        If ret <> 0 Then
			HardwareUpdate = 1
			GoTo Err1
		End If

		If rxbuf(0) = 6 Then   '

			' _____SUM OK________________________OK_____________
		Else

			If rxbuf(0) = 255 Then   '
				MsgBox("sum ERROR", MsgBoxStyle.Exclamation, "ERROR")
			Else
				MsgBox("boot ERROR 4", MsgBoxStyle.Exclamation, "ERROR")
			End If

			HardwareUpdate = 1
			GoTo Err1
		End If

		'*** FPGA 書き込み後のベリファイ **************************
		System.Windows.Forms.Application.DoEvents()
		' "W" with the same big-endian size asks the device to send the written image back.
		txbuf(0) = &H57    ' W
		txbuf(1) = (size And &HFF000000) \ &H1000000
		txbuf(2) = (size And &HFF0000) \ &H10000
		txbuf(3) = (size And &HFF00&) \ &H100
		txbuf(4) = size Mod &H100

		' Select Case
		Select Case flg_USBDriver
			Case USBDriverold
				ret = usb_tx(txbuf, 5)
			Case USBDriver4103
                ret = Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 5)
        End Select

        If ret <> 0 Then
			HardwareUpdate = 1
			GoTo Err1
		End If

		' Select Case
		Select Case flg_USBDriver
			Case USBDriverold
				ret = usb_rx(rxbuf, 4)
			Case USBDriver4103
                ret = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                          USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                          rxbuf, 4, usb_data_count)
        End Select

        If ret <> 0 Then
			HardwareUpdate = 1
			GoTo Err1
		End If

		j = 0    '転送数
		verifyIdx = 0
		IsVerifyError = False
		' The acknowledgement is sent as 4 bytes, 6 or &HD0 followed by three zero bytes.
		txbuf(1) = 0
		txbuf(2) = 0
		txbuf(3) = 0
		percent = 0

		Do
			lblIndicator.Text = "Firmware Verify : " & sRight("    " & CStr(percent), 3) & "%"
			System.Windows.Forms.Application.DoEvents()

			' Select Case
			Select Case flg_USBDriver
				Case USBDriverold
					ret = usb_rx(rxbuf, 64)
				Case USBDriver4103
                    ret = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                                           USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                                           rxbuf, 64, _
                                           Module1.usb_data_count)
			End Select
			If ret <> 0 Then
				HardwareUpdate = 1
				GoTo Err1
			End If
			' The count checked is Module1.usb_data_count, the one the WinUSB read above fills,
			' not the local usb_data_count.
			If Module1.usb_data_count < 5 Then
				HardwareUpdate = 1
				GoTo Err1
			End If

			ii = 1
			' All 64 bytes are compared even in the last partial block, so bytes past the file end
			' are compared with whatever MOTdat holds there; only the first mismatch is recorded.
			Do
                If IsVerifyError = False Then
                    If rxbuf(ii - 1) <> MOTdat(verifyIdx) Then
                        errorPos = ii
                        errorAdr = verifyIdx
                        IsVerifyError = True
                    End If
				End If
				verifyIdx = verifyIdx + 1
				ii = ii + 1
			Loop While ii <= 64


			If IsVerifyError = False Then
				txbuf(0) = 6
				' Select Case
				Select Case flg_USBDriver
					Case USBDriverold
						ret = usb_tx(txbuf, 4)
					Case USBDriver4103
						ret = Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 4)
				End Select

				If ret <> 0 Then
					GoTo Err1
				End If
			Else
				' &HD0 reports the mismatch to the device; its send result is ignored and the loop
				' stops.
				txbuf(0) = &HD0
				HardwareUpdate = 1
				' Select Case
				Select Case flg_USBDriver
					Case USBDriverold
						usb_tx(txbuf, 4)
					Case USBDriver4103
						Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 4)
				End Select

				Exit Do
			End If

			j = j + 64
			percent = (j * 100) / size
			'2010/06/08 upd
			ProgressBar1.Value = 8 + percent * 8 / 100
		Loop While (j < size)

		' The loop stops at the failing block, so rxbuf still holds it and errorPos - 1 indexes
		' the mismatched byte in it.
		If IsVerifyError = True Then
			Dim errStr As String = "Verify Error " _
			& " ADR:" & errorAdr.ToString("X6") & "h " _
			& "FILE=" & MOTdat(errorAdr).ToString("X2") & "h," _
			& "ROM=" & rxbuf(errorPos - 1).ToString("X2") & "h"

			MsgBox(errStr, MsgBoxStyle.OkOnly, "VERIFY ERR")
			HardwareUpdate = 1
		End If
Err1:
		If gOpen = -1 Then
			' Select Case
			Select Case flg_USBDriver
				Case USBDriverold
					If CloseHandle(hDeviceHandle) = 0 Then
						ret = 1 'close error
					Else
						ret = 0 ' no error
					End If
				Case USBDriver4103
					CloseHandles_WinUSB()
					ret = 0 ' no error
			End Select
			If ret <> 0 Then
				MsgBox("Closing Handle in Fault", MsgBoxStyle.Exclamation, "CLOSE ERROR")
				HardwareUpdate = 1
			End If
			gOpen = 0
		End If

		' Waits 50 ms after closing the handle before returning to the caller.
		Threading.Thread.Sleep(50)
	End Function

	Private Sub version_ch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles version_ch.Click
		enableCtrls(False)
		' Runs the same checks and confirmation as the start button; only the mode passed to
		' frmConfirm differs.
		procUpdate(enMode.ShowVer)
		enableCtrls(True)
	End Sub
	''' <summary>
	''' Sends &amp;HEE and reads a 27-byte reply: bytes 0 to 16 become up_ISP_nowVer and bytes 18 to
	''' 25 the revision. Returns 0 on success, 1 on a transfer failure, 6 when the port cannot be
	''' opened and 99 when the device answers 22. It leaves the handle open.
	''' </summary>
	Public Function GetISPVER_REV(ByVal iHandleNum As Integer) As Integer

		Dim Ret As Integer
		' _____Check_______________________OK_____________
		Dim usb_data_count As Integer
		Dim buf(18) As Byte
		Dim i As Integer

		If gOpen <> -1 Then
			If USBcheck() > 1 Then
				GetISPVER_REV = 6
				Exit Function
			End If
		End If

		txbuf(0) = &HEE
		txbuf(1) = 0
		txbuf(2) = 0
		txbuf(3) = 0

		Select Case flg_USBDriver
			Case USBDriverold
				Ret = usb_tx(txbuf, 4)
			Case USBDriver4103
                Ret = Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 4)
        End Select

        If Ret <> 0 Then
			GetISPVER_REV = 1
			gOpen = 0
			ispNowVersion.Text = "I.S.P-version"
			ispNowRev.Text = "REV: --------"
		Else

			' receive data analysis

			Select Case flg_USBDriver
				Case USBDriverold
					Ret = usb_rx(rxbuf, 27)
				Case USBDriver4103
                    Ret = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                              USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                              rxbuf, 27, usb_data_count)
            End Select

            If Ret <> 0 Then
				GetISPVER_REV = 1
			ElseIf rxbuf(0) = 22 Then
				GetISPVER_REV = 99
				ispNowVersion.Text = "Version call is"
				ispNowRev.Text = "V2.03～"
			Else
				'_____Firmware version to str_______________________OK_____________
				For i = 0 To 16
					buf(i) = rxbuf(i)
				Next
				buf(i) = 0
				' Decoded with code page 932 (Shift-JIS); buf(17) is 0, so the string ends with a
				' NUL character.
				up_ISP_nowVer = System.Text.Encoding.GetEncoding(932).GetString(buf)

				'_____Firmware Revision to str_______________________confirm_____________

				Dim j As Integer = 0
				Dim result As Integer = 1
				' Revision bytes that are all &H46 (ASCII "F") are reported as "00000000".
				For i = 18 To 25 '
					If rxbuf(i) <> &H46 Then
						result = 0
					End If
				Next
				If result = 1 Then
					buf(0) = &H30
					buf(1) = &H30
					buf(2) = &H30
					buf(3) = &H30
					buf(4) = &H30
					buf(5) = &H30
					buf(6) = &H30
					buf(7) = &H30
					buf(8) = 0
				Else
					' Nine bytes are copied and then buf(8) is set to 0, so the revision has 8
					' characters; the rest of buf still holds version bytes, and callers read only
					' Substring(0, 8).
					For i = 18 To 26
						buf(j) = rxbuf(i)
						j = j + 1
					Next i
					buf(8) = 0
				End If
				up_ISP_nowRev = System.Text.Encoding.GetEncoding(932).GetString(buf)

				GetISPVER_REV = 0
			End If
		End If

	End Function

	''' <summary>
	''' Sends &amp;HEF and maps the reply: 22 gives 10, 6 followed by 11, 12 or 13 gives that
	''' number, and 6 with any other second byte gives 0. Failures give 2 (send), 3 (receive), 5
	''' (other first byte) or 6 (port). Closes an open handle before returning.
	''' </summary>
	Private Function GetVersionInfo() As Integer
		' _____Version Info_______________________OK_____________

		Dim retBuf(15) As Byte
		Dim ret As Integer
		Dim Usb_Length As Integer

		If gOpen <> -1 Then
			If USBcheck() > 1 Then
				GetVersionInfo = 6
				Exit Function
			End If
		End If
		txbuf(0) = &HEF
		txbuf(1) = 0
		txbuf(2) = 0
		txbuf(3) = 0
		' Select Case
		Select Case flg_USBDriver
			Case USBDriverold
				ret = usb_tx(txbuf, 4)
			Case USBDriver4103
                ret = Usb_tx_cmd_WinUSB(USB_Device(current_Target).USB_DevInfo, txbuf, 4)
        End Select

        If ret <> 0 Then
			GetVersionInfo = 2 '送信失敗
		Else
			' Select Case
			Select Case flg_USBDriver
				Case USBDriverold
					ret = usb_rx(rxbuf, 4)
				Case USBDriver4103
                    ret = Usb_RxBulk_WinUSB(USB_Device(current_Target).USB_DevInfo, _
                              USB_Device(current_Target).USB_DevInfo.cmd_InPipe, _
                              rxbuf, 4, Usb_Length)
            End Select

            If ret <> 0 Then
				GetVersionInfo = 3 '受信失敗
			ElseIf rxbuf(0) = 22 Then
				GetVersionInfo = 10
			ElseIf rxbuf(0) = 6 Then
				' Versionswitch
				Select Case rxbuf(1)
					Case 11
						GetVersionInfo = 11
					Case 12
						GetVersionInfo = 12
					Case 13
						GetVersionInfo = 13
				End Select
			Else
				GetVersionInfo = 5
			End If
		End If

		If gOpen = -1 Then
			' Select Case
			Select Case flg_USBDriver
				Case USBDriverold
					If CloseHandle(hDeviceHandle) = 0 Then
						ret = 1 'close error
					Else
						ret = 0 ' no error
					End If
				Case USBDriver4103
					CloseHandles_WinUSB()
					ret = 0 ' no error
			End Select
			If ret <> 0 Then
				MsgBox("Closing Handle in Fault", MsgBoxStyle.Exclamation, "CLOSE ERROR")
			End If
			gOpen = 0
		End If
		
	End Function

	Private Sub closeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me.Close()
	End Sub


	''' <summary>
	''' Toggles all controls that can start or change an update as one group.
	''' </summary>
	Public Sub enableCtrls(ByVal enable As Boolean)
		version_ch.Enabled = enable
		btnClrCnt.Enabled = enable
		btnStartUpdate.Enabled = enable
		chkLegacy.Enabled = enable
	End Sub

	Private Sub btnClrCnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrCnt.Click
		enableCtrls(False)

		' Only the in-memory counter is cleared; frmUpDate_Closed saves it.
		giPGMcnt = 0
		lblCount.Text = "PGM Count:" + sRight("     " + CStr(giPGMcnt), 5)

		enableCtrls(True)

	End Sub


	Private Sub lblIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIndicator.Click

	End Sub

	Private Sub attend1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles attend1.Click

	End Sub


End Class
