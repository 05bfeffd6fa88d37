' Splits an input file into up to five output files by passing the input path, the output names
' and a start address and size for each row to AutoDivide2, then reports its result. On load, CPU
' presets are read from ISP300div.dat into DIVDAT and the CPU list. Choosing a preset fills the
' ten hex boxes and the area count, and the area count decides through Box_Enabler which of the
' five rows are enabled. Divide_Click and checkFilenameOutput then use each row's enabled state to
' choose which names are checked, which old files are deleted and which names are sent. Picking or
' dropping an input file rebuilds the output names from the input name and can copy its folder
' into the output folder box.
Option Strict Off
Option Explicit On

Public Class frmDivider

	''' <summary>
	''' Prefix for the output names: the input file name plus "_", or "" when the input's folder
	''' does not exist. Example: "C:\work\app.mot" gives "app.mot_", so the main output becomes
	''' "app.mot_MainProg.mot". Written only by refleshFileNameInput and read only by
	''' refleshFileNameOutput.
	''' </summary>
	Private fileNameInput As String

	Private Sub Browse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Browse.Click
		Dim FileName As String = ""

		'ファイル名取得
		If GetFileName(FileName, currentBasic.DirDefault) Then
			FileNameText.Text = FileName

			' The prefix must be rebuilt before the output names, because refleshFileNameOutput
			' reads the field this call sets.
			refleshFileNameInput()
			refleshFileNameOutput()

			pathInput2PathOutput()

		End If
	End Sub

	Private Sub refleshFileNameInput()

		fileNameInput = ""
		' A bare name such as "app.mot" has an empty directory part, so Directory.Exists is False
		' and the outputs get no prefix.
		If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(FileNameText.Text)) Then
			fileNameInput = System.IO.Path.GetFileName(FileNameText.Text) & "_"
		End If

	End Sub

	Private Sub refleshFileNameOutput()

		' Each output name is the shared prefix plus a fixed suffix. An empty prefix gives just
		' "MainProg.mot" and so on.
		txtFileNameMain.Text = fileNameInput & "MainProg.mot"
		txtFileNameA.Text = fileNameInput & "DataBlkA.mot"
		txtFileNameB.Text = fileNameInput & "DataBlkB.mot"
		txtFileNameC.Text = fileNameInput & "DataBlkC.mot"
		txtFileNameD.Text = fileNameInput & "DataBlkD.mot"

	End Sub

	Private Sub pathInput2PathOutput()

		Dim path As String

		' On No the output folder box is left as it was. On Yes it takes the input's folder, or
		' "C:\" when there is no input path or its folder is missing.
		If MsgBox("Does the output folder set to the same place?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
			If FileNameText.Text = "" Then
				TextBox11.Text = "C:\"
			Else
				'パスを取得
				path = System.IO.Path.GetDirectoryName(FileNameText.Text)
				If System.IO.Directory.Exists(path) = False Then
					TextBox11.Text = "C:\"
				Else
					TextBox11.Text = path
				End If
			End If
		End If

	End Sub

	Private Sub Divide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Divide.Click
		Dim Area As Integer 'Divide area number
		Dim StaAdr0 As Integer 'Divided file1 start address
		Dim StaAdr1 As Integer 'Divided file2 start address
		Dim StaAdr2 As Integer 'Divided file3 start address
		Dim StaAdr3 As Integer 'Divided file4 start address
		Dim StaAdr4 As Integer 'Divided file5 start address
		Dim Siz0 As Integer 'divided file1 size
		Dim Siz1 As Integer 'divided file2 size
		Dim Siz2 As Integer 'divided file3 size
		Dim Siz3 As Integer 'divided file4 size
		Dim Siz4 As Integer 'divided file5 size

		Dim fileCount As Integer
		Dim ErrOther As Integer

		Dim DLLTemp1 As Byte()
		Dim Di1Temp As Byte()
		Dim Di2Temp As Byte()
		Dim Di3Temp As Byte()
		Dim Di4Temp As Byte()

		Dim PathInput As String
		Dim Filename1, Filename2, Filename3, Filename4, Filename5 As String
		Filename1 = "" : Filename2 = "" : Filename3 = "" : Filename4 = "" : Filename5 = ""

		'Divided data getting
		Area = AreaCombo.SelectedIndex + 1
		Try
			' All ten boxes are parsed, including disabled rows. Box_Enabler sets those to "0", so
			' they parse to 0. Example: "80000" gives 524288.
			StaAdr0 = Convert.ToInt32(TextBox1.Text, &H10)
			Siz0 = Convert.ToInt32(TextBox6.Text, &H10)
			StaAdr1 = Convert.ToInt32(TextBox2.Text, &H10)
			Siz1 = Convert.ToInt32(TextBox7.Text, &H10)
			StaAdr2 = Convert.ToInt32(TextBox3.Text, &H10)
			Siz2 = Convert.ToInt32(TextBox8.Text, &H10)
			StaAdr3 = Convert.ToInt32(TextBox4.Text, &H10)
			Siz3 = Convert.ToInt32(TextBox9.Text, &H10)
			StaAdr4 = Convert.ToInt32(TextBox5.Text, &H10)
			Siz4 = Convert.ToInt32(TextBox10.Text, &H10)
		Catch ex As Exception
			' An empty box or one of more than eight hex digits is refused.
			MsgBox("Input start address and size in hex.", MsgBoxStyle.OkOnly)
			Exit Sub
		End Try

		'パス確認
		If TextBox11.Text = "" Then
			MsgBox("output directry is not selected.", MsgBoxStyle.OkOnly)
			Exit Sub
		End If
		Dim path As String = System.IO.Path.GetDirectoryName(TextBox11.Text)
		' The box text itself must be an existing folder. The parent folder computed on the line
		' above is not what is tested.
		If System.IO.Directory.Exists(TextBox11.Text) = False Then
			MsgBox("output directry doesn't exist.", MsgBoxStyle.OkOnly)
			Exit Sub
		End If

		'ファイル名確認
		path = TextBox11.Text & "\"
		' The names of the rows in use are checked, then their files cleared, before anything is
		' divided; an empty name stops the divide before any file is deleted.
		For Each txtbox As TextBox In New TextBox() {txtFileNameMain, txtFileNameA, txtFileNameB, txtFileNameC, txtFileNameD}
			If txtbox.Text = "" AndAlso checkFilenameOutput(path, txtbox, "") = False Then Exit Sub
		Next
		' Runs in row order. Each enabled row gets its full output path in FilenameN, and any
		' existing file there is deleted before AutoDivide2 runs. A disabled row leaves its
		' FilenameN as "".
		If checkFilenameOutput(path, txtFileNameMain, Filename1) = False Then Exit Sub
		If checkFilenameOutput(path, txtFileNameA, Filename2) = False Then Exit Sub
		If checkFilenameOutput(path, txtFileNameB, Filename3) = False Then Exit Sub
		If checkFilenameOutput(path, txtFileNameC, Filename4) = False Then Exit Sub
		If checkFilenameOutput(path, txtFileNameD, Filename5) = False Then Exit Sub

		'Allocating Data Buffer
		ReDim DLLTemp1(&H800000)
		ReDim Di1Temp(&H800000)
		ReDim Di2Temp(&H800000)
		ReDim Di3Temp(&H800000)
		ReDim Di4Temp(&H800000)

		'copy for sending data
		PathInput = FileNameText.Text
		' Code page 932 is Shift-JIS. The input path's bytes go at offset 0 of the first buffer,
		' with no length prefix.
		Dim byBuff() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(PathInput)

		Dim i As Integer
		For i = 0 To byBuff.Length - 1
			DLLTemp1(i + 0) = byBuff(i)
		Next i
		'
		byBuff = System.Text.Encoding.GetEncoding(932).GetBytes(Filename1)
		' Output names sit in 512-byte slots after the input path: Filename1 at 512, Filename2 at
		' 1024 (2 × 512), up to Filename5 at 2560. Bytes past each name stay zero, so a disabled
		' row's slot is all zero.
		For i = 0 To byBuff.Length - 1
			DLLTemp1(i + 512) = byBuff(i)
		Next i
		'
		byBuff = System.Text.Encoding.GetEncoding(932).GetBytes(Filename2)
		For i = 0 To byBuff.Length - 1
			DLLTemp1(i + 1024) = byBuff(i)
		Next i
		'
		byBuff = System.Text.Encoding.GetEncoding(932).GetBytes(Filename3)
		For i = 0 To byBuff.Length - 1
			DLLTemp1(i + 1536) = byBuff(i)
		Next i
		'
		byBuff = System.Text.Encoding.GetEncoding(932).GetBytes(Filename4)
		For i = 0 To byBuff.Length - 1
			DLLTemp1(i + 2048) = byBuff(i)
		Next i
		'
		byBuff = System.Text.Encoding.GetEncoding(932).GetBytes(Filename5)
		For i = 0 To byBuff.Length - 1
			DLLTemp1(i + 2560) = byBuff(i)
		Next i

		'Error Handling
		ErrOther = AutoDivide2(DLLTemp1(0), 8388608, StaAdr0, Siz0, Di1Temp(0), 8388608, _
			StaAdr1, Siz1, Di2Temp(0), 8388608, StaAdr2, Siz2, Di3Temp(0), 8388608, StaAdr3, Siz3, Di4Temp(0), _
			8388608, StaAdr4, Siz4, giLineNo, Area, fileCount, curtUnusedByte)

		' The codes -1, 1, 2, -2 and -3 each map to a fixed message number. Any other value counts
		' as success.
		If ErrOther = -1 Then
			MsgDisplay(15, MsgBoxStyle.OkOnly)
		ElseIf ErrOther = 1 Then
			MsgDisplay(10, MsgBoxStyle.OkOnly)
		ElseIf ErrOther = 2 Then
			MsgDisplay(14, MsgBoxStyle.OkOnly)
		ElseIf ErrOther = -2 Then
			MsgDisplay(18, MsgBoxStyle.OkOnly)
		ElseIf ErrOther = -3 Then
			MsgDisplay(9, MsgBoxStyle.OkOnly)
		Else
			' Str puts a leading space before a positive number, so 3 areas reads " 3 Files
			' Created". The count shown is Area, not fileCount. The form closes only on success.
			MsgBox(Str(Area) & " Files Created", MsgBoxStyle.OkOnly, "Normaly End")
			Err.Clear()
			Me.Close()
		End If

		Err.Clear()

	End Sub

	''指定されたパス内に同一ファイル名があれば削除し、textとtextboxにパスを返す
	Private Function checkFilenameOutput(ByVal path As String, ByRef txtbox As TextBox, ByRef txt As String) As Boolean
		Dim returnvalue As Boolean

		''初期化
		returnvalue = False
		''確認

		' A row that is not in use keeps its file, and its name is not sent.
		If txtbox.Enabled = False Then
			returnvalue = True
		ElseIf txtbox.Text = "" Then
			MsgBox("Input file-name.", MsgBoxStyle.OkOnly)
			txtbox.Select()
		Else

			txt = path & txtbox.Text
			' Dir returns "" when nothing matches, so Kill runs only when a file is already there.
			If Dir(txt, FileAttribute.Normal) <> "" Then
				Kill(txt)
			End If

			returnvalue = True
		End If

		Return returnvalue

	End Function

	Private Sub Divider_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' On Error Resume Next
		On Error Resume Next

		Dim Fileno As Short
		Dim TempFileName As String
		Dim Temp As Integer

		' Initialize Area Combo Box
		AreaCombo.Items.Clear()
		' Fixed choices "1" to "5", so AreaCombo.SelectedIndex + 1 is the area count.
		For Temp = 1 To 5
			AreaCombo.Items.Add(CStr(Temp))
		Next Temp

		' Read CPU divided informaion from dat. file
		TempFileName = sGetMyPath() & ("ISP300div.dat")

		Err.Clear()
		' Get file number
		Fileno = FreeFile()
		' Open Divide information file
		FileOpen(Fileno, TempFileName, OpenMode.Input, OpenAccess.Read)

		Dim numOfDatFile As Integer
		' Without the data file there are no presets, so the form shows message 17 and closes.
		If Err.Number <> 0 Then
			MsgDisplay(17, MsgBoxStyle.OkOnly)

			Err.Clear()
			FileClose(Fileno)
			Me.Close()
		Else
			' The file starts with divstr and a record count. Each record then holds a name, the
			' area count, and five address/size pairs in that order.
			Input(Fileno, divstr)
			Input(Fileno, numOfDatFile)
			' Upper bound numOfDatFile gives numOfDatFile + 1 slots.
			ReDim DIVDAT(numOfDatFile)
			'
			Temp = 0
			' Initialize CPU name Combo Box
			CPU_Combo.Items.Clear()
			Do Until (EOF(Fileno))
				Input(Fileno, DIVDAT(Temp).Name)
				Input(Fileno, DIVDAT(Temp).divnum)
				Input(Fileno, DIVDAT(Temp).adr0)
				Input(Fileno, DIVDAT(Temp).siz0)
				Input(Fileno, DIVDAT(Temp).adr1)
				Input(Fileno, DIVDAT(Temp).siz1)
				Input(Fileno, DIVDAT(Temp).adr2)
				Input(Fileno, DIVDAT(Temp).siz2)
				Input(Fileno, DIVDAT(Temp).adr3)
				Input(Fileno, DIVDAT(Temp).siz3)
				Input(Fileno, DIVDAT(Temp).adr4)
				Input(Fileno, DIVDAT(Temp).siz4)
				'
				CPU_Combo.Items.Add(DIVDAT(Temp).Name)
				'
				Temp = Temp + 1
				' The count test comes after the increment, so a count of 3 reads records 0, 1 and
				' 2. A count of 0 still reads one record unless the file is at EOF.
				If (Temp >= numOfDatFile) Then Exit Do
			Loop

			FileClose(Fileno)

			' Selecting the first preset changes the combo text, which runs CPU_Combo_TextChanged
			' and fills the hex boxes and area count.
			CPU_Combo.SelectedIndex = 0

			'
			If FileNameText.Text = "" Then
				TextBox11.Text = "C:\"
			Else
				'パスを取得
				Dim path As String = System.IO.Path.GetDirectoryName(FileNameText.Text)
				If System.IO.Directory.Exists(path) Then
					TextBox11.Text = path
					refleshFileNameInput()
					refleshFileNameOutput()
				Else
					TextBox11.Text = "C:\"
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Row i (0 = Main, 1..4 = A..D) is enabled when AreaCombo.SelectedIndex &gt;= i, so index k
	''' enables rows 0..k, matching Area = k + 1. Example: index 2 enables Main, A and B, and sets C
	''' and D to address 0, size 0 and disabled. With no selection, all five rows are disabled.
	''' </summary>
	Private Sub Box_Enabler()
		Dim i As Integer
		Dim j As Boolean
		For i = 0 To 4
			If AreaCombo.SelectedIndex >= i Then
				j = True
			Else
				j = False
			End If
			Select Case i
				Case 0
					' Disabled rows are reset to "0" so Divide_Click can still parse every box.
					If j = False Then
						TextBox1.Text = "0"
						TextBox6.Text = "0"
					End If
					TextBox1.Enabled = j
					TextBox6.Enabled = j
					txtFileNameMain.Enabled = j
				Case 1
					If j = False Then
						TextBox2.Text = "0"
						TextBox7.Text = "0"
					End If
					TextBox2.Enabled = j
					TextBox7.Enabled = j
					txtFileNameA.Enabled = j
				Case 2
					If j = False Then
						TextBox3.Text = "0"
						TextBox8.Text = "0"
					End If
					TextBox3.Enabled = j
					TextBox8.Enabled = j
					txtFileNameB.Enabled = j
				Case 3
					If j = False Then
						TextBox4.Text = "0"
						TextBox9.Text = "0"
					End If
					TextBox4.Enabled = j
					TextBox9.Enabled = j
					txtFileNameC.Enabled = j
				Case 4
					If j = False Then
						TextBox5.Text = "0"
						TextBox10.Text = "0"
					End If
					TextBox5.Enabled = j
					TextBox10.Enabled = j
					txtFileNameD.Enabled = j
			End Select
		Next i
	End Sub

	''' <summary>
	''' Hex writes the preset values in the same base that Divide_Click parses with base 16.
	''' </summary>
	Private Sub CPU_Combo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CPU_Combo.TextChanged
		Dim i As Integer
		i = CPU_Combo.SelectedIndex
		If i >= 0 Then
			TextBox1.Text = Hex(DIVDAT(i).adr0)
			TextBox2.Text = Hex(DIVDAT(i).adr1)
			TextBox3.Text = Hex(DIVDAT(i).adr2)
			TextBox4.Text = Hex(DIVDAT(i).adr3)
			TextBox5.Text = Hex(DIVDAT(i).adr4)
			TextBox6.Text = Hex(DIVDAT(i).siz0)
			TextBox7.Text = Hex(DIVDAT(i).siz1)
			TextBox8.Text = Hex(DIVDAT(i).siz2)
			TextBox9.Text = Hex(DIVDAT(i).siz3)
			TextBox10.Text = Hex(DIVDAT(i).siz4)
			' Setting the index can itself run Box_Enabler through AreaCombo_TextChanged. The
			' explicit call below covers a preset with the same area count, where the text does
			' not change. Because it runs after the fill, unused rows are overwritten with "0".
			AreaCombo.SelectedIndex = DIVDAT(i).divnum - 1
			Box_Enabler()
		End If
	End Sub

	Private Sub AreaCombo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AreaCombo.TextChanged
		' Lets the user change the area count by hand, separately from the preset.
		Box_Enabler()
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim FBD As New FolderBrowserDialog
		Dim path As String
		'タイトルの設定
		FBD.Description = "Please select the folder at the output data. "
		'ルートフォルダ
		FBD.RootFolder = Environment.SpecialFolder.MyComputer

		'パスの確認
		If TextBox11.Text = "" Then
			FBD.SelectedPath = "C:\"
		Else
			'パスを取得
			path = TextBox11.Text
			If System.IO.Directory.Exists(path) Then
				FBD.SelectedPath = path
			Else
				FBD.SelectedPath = "C:\"
			End If
		End If

		'ダイアログを表示する
		If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
			'選択されたフォルダを表示する
			TextBox11.Text = FBD.SelectedPath
		End If

		FBD.Dispose()

	End Sub

	Private Sub FileNameText_DragDrop(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DragEventArgs) Handles FileNameText.DragDrop
		'                               配列の最初の要素だけを処理

		FileNameText.Text = eventArgs.Data.GetData(DataFormats.FileDrop)(0)
		' Same sequence as Browse_Click: prefix, output names, then the output-folder question.
		refleshFileNameInput()
		refleshFileNameOutput()

		pathInput2PathOutput()

	End Sub

	Private Sub FileNameText_DragEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DragEventArgs) Handles FileNameText.DragEnter
		' Only file drops get the Copy effect. Other data keeps the default None effect, so
		' DragDrop is not raised for it.
		If eventArgs.Data.GetDataPresent(DataFormats.FileDrop) Then
			eventArgs.Effect = DragDropEffects.Copy
		End If
	End Sub

	''' <summary>
	''' TextBox1..5 hold the start addresses of rows Main and A..D, and TextBox6..10 their sizes.
	''' Each KeyPress handler lets through only 0-9, A-F, a-f and Backspace.
	''' </summary>
	Private Sub TextBox1_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		' Enter upper-cases the text and is swallowed (tempKey set to 0) instead of being typed.
		If tempKey = 13 Then
			tempKey = 0
			TextBox1.Text = TextBox1.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	''' <summary>
	''' Lower-case hex typed in the box is upper-cased when focus leaves it.
	''' </summary>
	Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
		TextBox1.Text = TextBox1.Text.ToUpper
	End Sub

	''' <summary>
	''' Same filter as TextBox1, for row A's start address.
	''' </summary>
	Private Sub TextBox2_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox2.Text = TextBox2.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
		TextBox2.Text = TextBox2.Text.ToUpper
	End Sub

	Private Sub TextBox3_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox3.Text = TextBox3.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave
		TextBox3.Text = TextBox3.Text.ToUpper
	End Sub

	''' <summary>
	''' Same filter, for row C's start address.
	''' </summary>
	Private Sub TextBox4_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox4.Text = TextBox4.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave
		TextBox4.Text = TextBox4.Text.ToUpper
	End Sub

	Private Sub TextBox5_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox5.Text = TextBox5.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Leave
		TextBox5.Text = TextBox5.Text.ToUpper
	End Sub

	''' <summary>
	''' Same filter, for the main row's size. Sizes are parsed as hex, like the addresses.
	''' </summary>
	Private Sub TextBox6_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox6.Text = TextBox6.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Leave
		TextBox6.Text = TextBox6.Text.ToUpper
	End Sub

	Private Sub TextBox7_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox7.Text = TextBox7.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Leave
		TextBox7.Text = TextBox7.Text.ToUpper
	End Sub

	Private Sub TextBox8_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox8.Text = TextBox8.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Leave
		TextBox8.Text = TextBox8.Text.ToUpper
	End Sub

	Private Sub TextBox9_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox9.Text = TextBox9.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	Private Sub TextBox9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Leave
		TextBox9.Text = TextBox9.Text.ToUpper
	End Sub

	''' <summary>
	''' Same filter, for row D's size. Box_Enabler sets it to "0" when fewer than five areas are
	''' chosen.
	''' </summary>
	Private Sub TextBox10_KeyPress(ByVal eventSender As System.Object, ByVal key As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
		Dim tempKey As Short
		' Get Pressed key(Integer-type)
		tempKey = Asc(key.KeyChar)
		If tempKey = 13 Then
			tempKey = 0
			TextBox10.Text = TextBox10.Text.ToUpper
		End If
		'
		If ((key.KeyChar < "0"c Or key.KeyChar > "9"c) And (key.KeyChar < "A"c Or key.KeyChar > "F"c) And (key.KeyChar < "a"c Or key.KeyChar > "f"c)) And key.KeyChar <> vbBack Then
			' Reject
			key.Handled = True
		End If
		'
		If tempKey = 0 Then
			key.Handled = True
		End If
	End Sub

	''' <summary>
	''' Upper-cases row D's size text when focus leaves the box.
	''' </summary>
	Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
		TextBox10.Text = TextBox10.Text.ToUpper
	End Sub
End Class
