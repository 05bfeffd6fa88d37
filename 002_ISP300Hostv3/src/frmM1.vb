''' <summary>
''' Reads the serial number from the connected USB device into a list and lets the user write a new
''' one back. Loading fills the list through GetNowSerialNoList. Selecting an entry copies its index
''' into Mpage and its text into the text box. The button sends that text as a ten-byte command and
''' reads the list again when neither the send nor RespRcvs returns True.
''' </summary>
Public Class frmM1
    ''' <summary>
    ''' Index of the last selected list entry; Button1 copies it into giHandleNum.
    ''' </summary>
    Dim Mpage As Short ''massage no

    Private Sub frmM1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GetNowSerialNoList()
        Mpage = 0
    End Sub

    Private Sub GetNowSerialNoList()

        Dim iRet As Integer
        Dim Acttimer As Integer


        On Error Resume Next

        gshSerialErr = 0

        ' A result of 1 shows message 2 and sets gshSerialErr, 2 sets it silently, and any other
        ' value lists only GetSerialNo(0).
        Select Case (OpenAnyHandles_WinUSB(iRet))

            Case 1
                Call MsgDisplay(2, vbOKOnly)
                gshSerialErr = 1

            Case 2
                gshSerialErr = 1
            Case Else
                ListBox1.Items.Clear()
                ListBox1.Items.Add(GetSerialNo(0))
        End Select

        ' Spins until timeGetTime has moved 3 past the start value, then closes the handles.
        Acttimer = timeGetTime
        Do While (timeGetTime < Acttimer + 3)
        Loop

        Call CloseHandles_WinUSB()

        Err.Clear()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Acttimer As Integer

        ''from maintenance dao take serial no
        Dim tmp() As Byte

        On Error Resume Next

        gshSerialErr = 0

        Select Case (open_USB(currentDevIndex, 3000))
            Case 1
                Call MsgDisplay(2, vbOKOnly)
                gshSerialErr = 1
            Case 2
                gshSerialErr = 1
            Case Else

                giHandleNum = Mpage

                ' Only the first nine bytes of the code page 932 encoding are sent; a shorter
                ' serial number is padded with spaces, as the list shows it.
                tmp = System.Text.Encoding.GetEncoding(932).GetBytes(TextBox1.Text & Space(9))
                ' Command byte &HC1 plus nine serial bytes; "AB12" is sent as A, B, 1, 2 and five
                ' spaces.
                gbTxbuf(0) = &HC1

                gbTxbuf(1) = tmp(0)
                gbTxbuf(2) = tmp(1)
                gbTxbuf(3) = tmp(2)
                gbTxbuf(4) = tmp(3)
                gbTxbuf(5) = tmp(4)
                gbTxbuf(6) = tmp(5)
                gbTxbuf(7) = tmp(6)
                gbTxbuf(8) = tmp(7)
                gbTxbuf(9) = tmp(8)

                ' A True result skips the list refresh.
                If Usb_tx_cmd_WinUSB(USB_Device(currentDevIndex).USB_DevInfo,
                    gbTxbuf, 10) Then
                    Exit Select
                End If

                If RespRcvs() Then
                    Exit Select
                End If

                GetNowSerialNoList()

                '' redisplay list box

        End Select

        Acttimer = timeGetTime

        Do While (timeGetTime < Acttimer + 3)

        Loop

        Call CloseHandles_WinUSB()

        Err.Clear()

    End Sub


    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' SelectedIndex is -1 when the selection is cleared.
        Mpage = ListBox1.SelectedIndex
        TextBox1.Text = ListBox1.SelectedItem
    End Sub
End Class
