' Reads a binary file chosen by the user, checks its header bytes to tell which format generation
' it is, and shows its target clock, file name, CPU name and interface in labels. The path comes
' from Text2, which is filled by the browse button or by dropping a file; Button1 then loads and
' classifies the bytes. Newer formats go through refleshParams, which fills ByRef outputs, and
' then showParams, which formats them. The oldest format is parsed inline. Closing the form resets
' the shared Show_dialog3_flg.
Imports System.IO
Imports System.Text

Public Class Dialog3
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim freq_l As Long
        Dim i As Long
        Dim file_name As String
        Dim cpuname As String
        Dim FileNameBuf(18) As Byte
        ' Any error after this line, such as an unreadable path, skips to the next statement
        ' instead of leaving the handler.
        On Error Resume Next
        If Text2.Text = "" Then
            MsgBox("please select file.")
            attend_version.Text = ""
            filename_is.Text = ""
            clock_is.Text = ""
            cpuname_is.Text = ""
            interface_is.Text = ""

        Else
            Dim DataBuf() As Byte
            DataBuf = File.ReadAllBytes(Text2.Text)
            ' A file too short for the version bytes read below (up to offset 65) is no SD data.
            If DataBuf.Length < 66 OrElse DataBuf(&H0) <> &HA Then
                MsgBox("This file is not SD data.")
                attend_version.Text = ""
                filename_is.Text = ""
                clock_is.Text = ""
                cpuname_is.Text = ""
                interface_is.Text = ""
            Else


                Dim interface_name As String = ""
                ' The interface byte at offset 1 is named only when it is a defined enIFNo value;
                ' otherwise the label is cleared.
                If [Enum].IsDefined(GetType(enIFNo), DataBuf(&H1)) Then
                    interface_name = "Interface : " + IFName(DataBuf(&H1))
                End If
                interface_is.Text = interface_name


                file_name = ""
                cpuname = ""
                ' The checks run in order: byte 63 against the v5 and v4 markers, then the v2
                ' signature bytes 3 and 65, then the old marker in byte 3. A file matching several
                ' of them takes the first.
                If DataBuf(63) = PageFormat_V5 Then
                    attend_version.Text = "This file is v5.00～ format data."
                    Call refleshParams(DataBuf, freq_l, file_name, cpuname)
                    showParams(freq_l, file_name, cpuname)
                ElseIf DataBuf(63) = PageFormat_V4 Then
                    attend_version.Text = "This file is v4.00～ format data."
                    Call refleshParams(DataBuf, freq_l, file_name, cpuname)
                    showParams(freq_l, file_name, cpuname)
                ElseIf DataBuf(3) = &H40 And DataBuf(65) = &H2B Then
                    attend_version.Text = "This file is v2.00～ format data."
                    Call refleshParams(DataBuf, freq_l, file_name, cpuname)
                    showParams(freq_l, file_name, cpuname)
                ElseIf DataBuf(3) = &H6 Then
                    attend_version.Text = "This file is ～v1.00 old format data. " & Chr(13) & "Please make the file again when you use ver2.00～. "
                    'Target clock
                    freq_l = DataBuf(6) * 16777216 + DataBuf(7) * 65536 + DataBuf(8) * 256 + DataBuf(9)
                    clock_is.Text = "Target clock : " + Format(freq_l / 10000, "0.0000")
                    ' File name
                    For i = 0 To 15
                        ' Copies the 16 name bytes from offsets 10 to 25. After the loop i is 16,
                        ' so the terminator lands at index 16. All 19 buffer bytes, trailing zeros
                        ' included, are decoded as Shift-JIS (code page 932).
                        FileNameBuf(i) = DataBuf(i + 10)
                    Next
                    FileNameBuf(i) = 0
                    filename_is.Text = "File name : " + Encoding.GetEncoding(932).GetString(FileNameBuf)
                    cpuname_is.Text = "CPU : ---"
                Else
                    MsgBox("This file is not SD data.")
                    attend_version.Text = ""
                    filename_is.Text = ""
                    clock_is.Text = ""
                    cpuname_is.Text = ""
                    interface_is.Text = ""
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Newer formats keep the clock at offsets 4 to 7, the name at offsets 8 to 23, and a 14-byte
    ''' CPU name at offsets 47 to 60.
    ''' </summary>
    Private Sub refleshParams(ByVal DataBuf() As Byte, ByRef freq_l As Long, ByRef file_name As String, ByRef cpuname As String)
        Dim i As Long
        Dim FileNameBuf(18) As Byte

        ' Setting data display
        'Target clock
        freq_l = DataBuf(4) * 16777216 + DataBuf(5) * 65536 + DataBuf(6) * 256 + DataBuf(7)
        ' File name
        For i = 0 To 15
            FileNameBuf(i) = DataBuf(i + 8)
        Next
        FileNameBuf(i) = 0
        file_name = Encoding.GetEncoding(932).GetString(FileNameBuf)
        ' cpu name
        Array.Clear(FileNameBuf, 0, FileNameBuf.Length)
        For i = 0 To 13
            FileNameBuf(i) = DataBuf(47 + i)
        Next
        FileNameBuf(i) = 0

        cpuname = Encoding.GetEncoding(932).GetString(FileNameBuf)

    End Sub
    Private Sub showParams(ByVal freq_l As Long, ByVal file_name As String, ByVal cpuname As String)
        ' Newer formats store the clock in Hz. For example, 12000000 is shown as "12.0000".
        clock_is.Text = "Target clock : " + Format(freq_l / 1000000, "0.0000")
        filename_is.Text = "File name : " + file_name
        cpuname_is.Text = "CPU : " + cpuname

    End Sub


    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim filename As String = ""
        Dim path As String

        ' The dialog starts in C:\ when no path is set or its folder no longer exists.
        If Text2.Text = "" Then
            path = "C:\"
        Else
            path = System.IO.Path.GetDirectoryName(Text2.Text)
            If System.IO.Directory.Exists(path) = False Then
                path = "C:\"
            End If
        End If

        ' The text box is updated only when GetFileName_bin returns True; the chosen path comes
        ' back through the ByRef filename.
        If GetFileName_bin(filename, path) = True Then          '１:set data file name
            Text2.Text = filename
        End If
    End Sub

    Private Sub Text2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Text2.DragDrop
        ' Only the first dropped file is used.
        Text2.Text = e.Data.GetData(DataFormats.FileDrop)(0)
    End Sub

    Private Sub Text2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Text2.DragEnter
        ' Only file drops get the Copy effect, so any other dragged data is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub Dialog3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared flag so the dialog can be shown again.
        Show_dialog3_flg = 0
    End Sub
End Class
