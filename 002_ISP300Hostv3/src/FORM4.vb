' Edits a 16-byte ID and a 32-bit sector protection mask held in the globals gbID and
' glProtectData. Load copies gbID into the id array and sixteen hex text boxes, and unpacks
' glProtectData into the checkboxes Sector0 to Sector31. It then uses the DAT entry selected by
' infoCPU.IndexCPU to decide which boxes can be edited and whether the extra Sector32 box appears.
' Each text box's Leave handler parses its hex text into id, while the KeyPress and TextChanged
' handlers move focus along the row. Button3 writes id back to gbID and repacks the checkboxes
' into glProtectData. Button2 closes without writing anything, and Button1 resets only the form's
' own copies.
Option Strict Off
Option Explicit On
Public Class Form4
    Inherits System.Windows.Forms.Form 'Form
    ''' <summary>
    ''' Working copy of the ID bytes, one per text box: _Text_IDnn maps to id(nn-1), so only indices
    ''' 0 to 15 are used. It reaches gbID only when Button3 is clicked.
    ''' </summary>
    Dim id(16) As Integer
    ''' <summary>
    ''' Indexable view of the checkboxes Sector0 to Sector32, filled in Load so that loops and
    ''' handlers can address a sector by number. Slots 0 to 31 mirror bits of glProtectData, and
    ''' slot 32 is the extra box that is never packed into the mask.
    ''' </summary>
    Dim SectorArray(32) As CheckBox
    ''' <summary>
    ''' Array index of the first box in the DAT sector range (teibai0 - hisuu). It is also the box
    ''' that Sector32 drives when the name starts with "B".
    ''' </summary>
    Dim sNo As Integer
    ''' <summary>
    ''' Array index of the last box in the DAT sector range (teibai1 - hisuu). A change on the box
    ''' at this index is copied into Sector32 when Loop_Type is nonzero.
    ''' </summary>
    Dim BTsect As Integer
    ''' <summary>
    ''' Fills the form from the globals and sets the visibility and enabled state of each sector
    ''' box. The ID boxes are filled first, then SectorArray, then sNo and BTsect, and only then the
    ''' loop that sets Checked. The order matters because setting Checked raises CheckedChanged, and
    ''' those handlers read SectorArray, sNo and BTsect.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SectorCount As Integer
        Dim SectorNo As Integer
        Dim i As Integer
        Dim j As Integer

        ' Each byte is shown as two hex digits: the value is prefixed with "0" and passed to
        ' sRight with a length of 2, so 10 becomes "0A" and 255 stays "FF". The same byte is
        ' copied into id so that cancelling leaves gbID untouched.
        _Text_ID01.Text = sRight("0" & Hex(gbID(0)), 2) : id(0) = gbID(0)
        _Text_ID02.Text = sRight("0" & Hex(gbID(1)), 2) : id(1) = gbID(1)
        _Text_ID03.Text = sRight("0" & Hex(gbID(2)), 2) : id(2) = gbID(2)
        _Text_ID04.Text = sRight("0" & Hex(gbID(3)), 2) : id(3) = gbID(3)
        _Text_ID05.Text = sRight("0" & Hex(gbID(4)), 2) : id(4) = gbID(4)
        _Text_ID06.Text = sRight("0" & Hex(gbID(5)), 2) : id(5) = gbID(5)
        _Text_ID07.Text = sRight("0" & Hex(gbID(6)), 2) : id(6) = gbID(6)
        _Text_ID08.Text = sRight("0" & Hex(gbID(7)), 2) : id(7) = gbID(7)
        _Text_ID09.Text = sRight("0" & Hex(gbID(8)), 2) : id(8) = gbID(8)
        _Text_ID10.Text = sRight("0" & Hex(gbID(9)), 2) : id(9) = gbID(9)
        _Text_ID11.Text = sRight("0" & Hex(gbID(10)), 2) : id(10) = gbID(10)
        _Text_ID12.Text = sRight("0" & Hex(gbID(11)), 2) : id(11) = gbID(11)
        _Text_ID13.Text = sRight("0" & Hex(gbID(12)), 2) : id(12) = gbID(12)
        _Text_ID14.Text = sRight("0" & Hex(gbID(13)), 2) : id(13) = gbID(13)
        _Text_ID15.Text = sRight("0" & Hex(gbID(14)), 2) : id(14) = gbID(14)
        _Text_ID16.Text = sRight("0" & Hex(gbID(15)), 2) : id(15) = gbID(15)

        ' The array has to be filled before any Checked assignment below, because the per-sector
        ' CheckedChanged handlers write through SectorArray(32).
        SectorArray(0) = Sector0 : SectorArray(1) = Sector1 : SectorArray(2) = Sector2
        SectorArray(3) = Sector3 : SectorArray(4) = Sector4 : SectorArray(5) = Sector5
        SectorArray(6) = Sector6 : SectorArray(7) = Sector7 : SectorArray(8) = Sector8
        SectorArray(9) = Sector9 : SectorArray(10) = Sector10 : SectorArray(11) = Sector11
        SectorArray(12) = Sector12 : SectorArray(13) = Sector13 : SectorArray(14) = Sector14
        SectorArray(15) = Sector15 : SectorArray(16) = Sector16 : SectorArray(17) = Sector17
        SectorArray(18) = Sector18 : SectorArray(19) = Sector19 : SectorArray(20) = Sector20
        SectorArray(21) = Sector21 : SectorArray(22) = Sector22 : SectorArray(23) = Sector23
        SectorArray(24) = Sector24 : SectorArray(25) = Sector25 : SectorArray(26) = Sector26
        SectorArray(27) = Sector27 : SectorArray(28) = Sector28 : SectorArray(29) = Sector29
        SectorArray(30) = Sector30 : SectorArray(31) = Sector31 : SectorArray(32) = Sector32


        ' The range is inclusive at both ends. For example, with teibai0 = 4 and teibai1 = 7, four
        ' boxes fall inside the range.
        SectorCount = DAT(infoCPU.IndexCPU).teibai1 - DAT(infoCPU.IndexCPU).teibai0 + 1
        ' Both ends of the range are shifted by hisuu to become array indices. Continuing the
        ' example with hisuu = 2, sNo is 2 and BTsect is 5, so boxes 2 to 5 form the range.
        sNo = DAT(infoCPU.IndexCPU).teibai0 - DAT(infoCPU.IndexCPU).hisuu
        BTsect = DAT(infoCPU.IndexCPU).teibai1 - DAT(infoCPU.IndexCPU).hisuu

        ' SectorNo counts how many boxes have been visited since the range started. j becomes 1
        ' once the loop reaches sNo and stays 1 after that.
        SectorNo = 0
        j = 0

        ' Sector32 starts out disabled and is enabled only by the "B" branch below. When Loop_Type
        ' is 0 it is also hidden, although the "B" branch can make it visible again.
        SectorArray(32).Enabled = False
        If DAT(infoCPU.IndexCPU).Loop_Type = 0 Then
            SectorArray(32).Visible = False
        End If

        ' Three cases are handled per index: boxes before sNo stay visible but read-only, the
        ' first SectorCount boxes from sNo on are in range, and any boxes after that are hidden.
        For i = 0 To 31
            ' Bit i of glProtectData sets the box. For example, a value of 5 (binary 101) checks
            ' Sector0 and Sector2 and clears all the others.
            If (glProtectData And (2 ^ i)) Then
                SectorArray(i).Checked = True
            Else
                SectorArray(i).Checked = False
            End If

            ' If sNo is negative or above 31, j never becomes 1, so every box falls into the last
            ' branch and is shown read-only.
            If i = sNo Then
                j = 1
            End If

            If j = 1 Then
                ' While fewer than SectorCount boxes have been placed, the current box is in
                ' range. In the example, i = 2 to 5 pass this test and i = 6 onward does not.
                If SectorNo < SectorCount Then
                    ' For names starting with "B", the in-range boxes themselves are locked, and
                    ' Sector32 becomes the single control that the user can change.
                    If sLeft(DAT(infoCPU.IndexCPU).Name_A, 1) = "B" Then
                        SectorArray(i).Enabled = False
                        SectorArray(32).Enabled = True
                        SectorArray(32).Visible = True
                        ' Sector32 takes the state of the first range box. Setting it raises
                        ' Sector32_CheckedChanged, which writes the same value back to
                        ' SectorArray(sNo), so no further change event follows.
                        If SectorArray(sNo).Checked = True Then
                            SectorArray(32).Checked = True
                        Else
                            SectorArray(32).Checked = False
                        End If
                    Else
                        SectorArray(i).Visible = True
                        SectorArray(i).Enabled = True
                    End If
                    ' The caption is the two-digit box index, so box 5 reads "05" whatever the
                    ' teibai values are.
                    SectorArray(i).Text = sRight("00" & i.ToString, 2)
                Else
                    ' Boxes past the end of the range are hidden and disabled, but they keep the
                    ' Checked state loaded from glProtectData, and Button3 still packs them.
                    SectorArray(i).Visible = False
                    SectorArray(i).Enabled = False
                End If

                SectorNo += 1
            Else
                ' Boxes before the range are shown but cannot be edited, so their bits pass
                ' through Button3 unchanged unless Button1 cleared them.
                SectorArray(i).Visible = True
                SectorArray(i).Enabled = False
            End If
        Next


    End Sub

    ''' <summary>
    ''' Cancel: only the form's copies were changed, so gbID and glProtectData stay as they were.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the form to all 255 ID bytes and no protected sectors. Nothing is written to the
    ''' globals until Button3 is clicked.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim SectorNo As Integer

        ' The text and id are set together here because setting Text from code does not raise
        ' Leave, which is the only other place id is updated.
        _Text_ID01.Text = "FF" : id(0) = 255
        _Text_ID02.Text = "FF" : id(1) = 255
        _Text_ID03.Text = "FF" : id(2) = 255
        _Text_ID04.Text = "FF" : id(3) = 255
        _Text_ID05.Text = "FF" : id(4) = 255
        _Text_ID06.Text = "FF" : id(5) = 255
        _Text_ID07.Text = "FF" : id(6) = 255
        _Text_ID08.Text = "FF" : id(7) = 255
        _Text_ID09.Text = "FF" : id(8) = 255
        _Text_ID10.Text = "FF" : id(9) = 255
        _Text_ID11.Text = "FF" : id(10) = 255
        _Text_ID12.Text = "FF" : id(11) = 255
        _Text_ID13.Text = "FF" : id(12) = 255
        _Text_ID14.Text = "FF" : id(13) = 255
        _Text_ID15.Text = "FF" : id(14) = 255
        _Text_ID16.Text = "FF" : id(15) = 255

        ' Sector32 is cleared along with the others. Each change still raises its handler, but
        ' every target box is also being cleared, so the mirrored states end up false.
        For SectorNo = 0 To 32
            SectorArray(SectorNo).Checked = False

        Next
    End Sub

    ''' <summary>
    ''' Commits the edits and closes the form. id holds what each text box contained when it last
    ''' lost focus, because only the Leave handlers update it.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim SectorNo As Integer
        ' All sixteen bytes are copied, including any still at the 255 that Button1 set.
        For SectorNo = 0 To 15        'Securety ID
            gbID(SectorNo) = id(SectorNo)
        Next

        ' The mask is rebuilt from zero rather than updated, so every bit reflects a checkbox.
        ' Sector32 is not included.
        glProtectData = 0

        For SectorNo = 0 To 31            'Sector data
            If SectorArray(SectorNo).Checked = True Then
                ' Checked boxes add their bit values. For example, boxes 1 and 3 give 2 + 8 = 10.
                glProtectData += 2 ^ SectorNo
            End If
        Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Sector0 to Sector31 handlers all follow one pattern: when Loop_Type is nonzero and this
    ''' box is the last one in the range (BTsect), its state is copied into Sector32. Only the
    ''' handler whose index equals BTsect ever acts.
    ''' </summary>
    Private Sub Sector0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector0.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 0 Then
            SectorArray(32).Checked = Sector0.Checked
        End If
    End Sub

    ''' <summary>
    ''' Acts only when BTsect is 1. Like the other handlers in this group, it also runs when Load or
    ''' Button1 sets Checked from code.
    ''' </summary>
    Private Sub Sector1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector1.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 1 Then
            SectorArray(32).Checked = Sector1.Checked
        End If
    End Sub

    Private Sub Sector2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector2.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 2 Then
            SectorArray(32).Checked = Sector2.Checked
        End If
    End Sub

    Private Sub Sector3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector3.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 3 Then
            SectorArray(32).Checked = Sector3.Checked
        End If
    End Sub

    Private Sub Sector4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector4.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 4 Then
            SectorArray(32).Checked = Sector4.Checked
        End If
    End Sub

    ''' <summary>
    ''' When BTsect is 5, which matches the end of the example range in Load, this box feeds
    ''' Sector32.
    ''' </summary>
    Private Sub Sector5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector5.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 5 Then
            SectorArray(32).Checked = Sector5.Checked
        End If
    End Sub

    Private Sub Sector6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector6.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 6 Then
            SectorArray(32).Checked = Sector6.Checked
        End If
    End Sub

    Private Sub Sector7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector7.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 7 Then
            SectorArray(32).Checked = Sector7.Checked
        End If
    End Sub

    Private Sub Sector8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector8.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 8 Then
            SectorArray(32).Checked = Sector8.Checked
        End If
    End Sub

    Private Sub Sector9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector9.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 9 Then
            SectorArray(32).Checked = Sector9.Checked
        End If
    End Sub

    ''' <summary>
    ''' Acts only when BTsect is 10.
    ''' </summary>
    Private Sub Sector10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector10.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 10 Then
            SectorArray(32).Checked = Sector10.Checked
        End If
    End Sub

    Private Sub Sector11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector11.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 11 Then
            SectorArray(32).Checked = Sector11.Checked
        End If
    End Sub

    Private Sub Sector12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector12.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 12 Then
            SectorArray(32).Checked = Sector12.Checked
        End If
    End Sub

    Private Sub Sector13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector13.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 13 Then
            SectorArray(32).Checked = Sector13.Checked
        End If
    End Sub

    Private Sub Sector14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector14.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 14 Then
            SectorArray(32).Checked = Sector14.Checked
        End If
    End Sub

    ''' <summary>
    ''' Acts only when BTsect is 15. If the range fits in one box, BTsect equals sNo, so this box
    ''' and Sector32 drive each other. The chain stops because setting Checked to the value it
    ''' already has raises no event.
    ''' </summary>
    Private Sub Sector15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector15.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 15 Then
            SectorArray(32).Checked = Sector15.Checked
        End If
    End Sub

    Private Sub Sector16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector16.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 16 Then
            SectorArray(32).Checked = Sector16.Checked
        End If
    End Sub

    Private Sub Sector17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector17.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 17 Then
            SectorArray(32).Checked = Sector17.Checked
        End If
    End Sub

    Private Sub Sector18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector18.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 18 Then
            SectorArray(32).Checked = Sector18.Checked
        End If
    End Sub

    Private Sub Sector19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector19.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 19 Then
            SectorArray(32).Checked = Sector19.Checked
        End If
    End Sub

    ''' <summary>
    ''' Acts only when BTsect is 20.
    ''' </summary>
    Private Sub Sector20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector20.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 20 Then
            SectorArray(32).Checked = Sector20.Checked
        End If
    End Sub

    Private Sub Sector21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector21.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 21 Then
            SectorArray(32).Checked = Sector21.Checked
        End If
    End Sub

    Private Sub Sector22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector22.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 22 Then
            SectorArray(32).Checked = Sector22.Checked
        End If
    End Sub

    Private Sub Sector23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector23.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 23 Then
            SectorArray(32).Checked = Sector23.Checked
        End If
    End Sub

    Private Sub Sector24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector24.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 24 Then
            SectorArray(32).Checked = Sector24.Checked
        End If
    End Sub

    ''' <summary>
    ''' Acts only when BTsect is 25.
    ''' </summary>
    Private Sub Sector25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector25.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 25 Then
            SectorArray(32).Checked = Sector25.Checked
        End If
    End Sub

    Private Sub Sector26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector26.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 26 Then
            SectorArray(32).Checked = Sector26.Checked
        End If
    End Sub

    Private Sub Sector27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector27.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 27 Then
            SectorArray(32).Checked = Sector27.Checked
        End If
    End Sub

    Private Sub Sector28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector28.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 28 Then
            SectorArray(32).Checked = Sector28.Checked
        End If
    End Sub

    Private Sub Sector29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector29.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 29 Then
            SectorArray(32).Checked = Sector29.Checked
        End If
    End Sub

    ''' <summary>
    ''' Acts only when BTsect is 30.
    ''' </summary>
    Private Sub Sector30_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector30.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 30 Then
            SectorArray(32).Checked = Sector30.Checked
        End If

    End Sub

    ''' <summary>
    ''' This is the highest index whose state can reach Sector32. A BTsect outside 0 to 31 leaves
    ''' Sector32 unlinked to every box.
    ''' </summary>
    Private Sub Sector31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector31.CheckedChanged
        If DAT(infoCPU.IndexCPU).Loop_Type <> 0 And BTsect = 31 Then
            SectorArray(32).Checked = Sector31.Checked
        End If
    End Sub

    ''' <summary>
    ''' This is the reverse link: for names starting with "B", Sector32 drives the first range box,
    ''' which Load locked. This lets that bit change even though its own box is disabled. The test
    ''' uses Name_A, while the handlers above use Loop_Type.
    ''' </summary>
    Private Sub Sector32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sector32.CheckedChanged
        If sLeft(DAT(infoCPU.IndexCPU).Name_A, 1) = "B" Then
            SectorArray(sNo).Checked = Sector32.Checked
        End If
    End Sub

    ''' <summary>
    ''' Enter selects the current text and moves focus to the next box. The first box has no
    ''' previous box, so unlike the others it has no Backspace branch.
    ''' </summary>
    Private Sub _Text_ID01_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID01.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        ' Setting KeyAscii to 0 marks the key for suppression below, so the Enter character is not
        ' passed on to the text box.
        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID01.SelectAll()
            _Text_ID02.Focus()
        End If
        ' Any key not changed above keeps Handled false and goes through to the box as typed.
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Once the box is full, focus moves on automatically. The limit is the box's MaxLength, not a
    ''' fixed count. Setting Text from Load or Button1 also raises this event.
    ''' </summary>
    Private Sub _Text_ID01_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID01.TextChanged
        If _Text_ID01.TextLength = _Text_ID01.MaxLength Then
            _Text_ID02.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits this box into id(0). An empty box stores 0 but stays blank on screen.
    ''' </summary>
    Private Sub _Text_ID01_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID01.Leave
        ' This local has the same name as the field id, so the field is reached through Me.id.
        Dim id As Short
        If _Text_ID01.Text = "" Then
            Me.id(0) = 0
        Else
            ' The text is read as hex by prefixing "&h". For example, "1f" becomes 31 and "a"
            ' becomes 10.
            id = CShort(Val("&h" & _Text_ID01.Text))
            ' Values above 255 are capped at 255, so every stored entry fits in one byte.
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(0) = id
            ' The value is redisplayed as two upper-case hex digits: 10 becomes "0A" and 31
            ' becomes "1F".
            If id <= 15 Then
                _Text_ID01.Text = "0" & Hex(id)
            Else
                _Text_ID01.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 3. Backspace in an already empty box moves focus back to box 1.
    ''' </summary>
    Private Sub _Text_ID02_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID02.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID02.SelectAll()
            _Text_ID03.Focus()
        End If
        ' The Backspace key is not suppressed; only focus moves, and only when the box is already
        ' empty.
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID02.Text = "" Then
                _Text_ID01.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Focus moves on to box 3 once the box reaches its MaxLength.
    ''' </summary>
    Private Sub _Text_ID02_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID02.TextChanged
        If _Text_ID02.TextLength = _Text_ID02.MaxLength Then
            _Text_ID03.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 2 into id(1). The parsing, capping and display follow box 1.
    ''' </summary>
    Private Sub _Text_ID02_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID02.Leave
        Dim id As Short
        If _Text_ID02.Text = "" Then
            Me.id(1) = 0
        Else
            id = CShort(Val("&h" & _Text_ID02.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(1) = id
            If id <= 15 Then
                _Text_ID02.Text = "0" & Hex(id)
            Else
                _Text_ID02.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 4, and Backspace on an empty box moves it back to box 2.
    ''' </summary>
    Private Sub _Text_ID03_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID03.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID03.SelectAll()
            _Text_ID04.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID03.Text = "" Then
                _Text_ID02.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID03_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID03.TextChanged
        If _Text_ID03.TextLength = _Text_ID03.MaxLength Then
            _Text_ID04.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 3 into id(2). For example, "7" is stored as 7 and redisplayed as "07".
    ''' </summary>
    Private Sub _Text_ID03_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID03.Leave
        Dim id As Short
        If _Text_ID03.Text = "" Then
            Me.id(2) = 0
        Else
            id = CShort(Val("&h" & _Text_ID03.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(2) = id
            If id <= 15 Then
                _Text_ID03.Text = "0" & Hex(id)
            Else
                _Text_ID03.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 5, and Backspace on an empty box moves it back to box 3.
    ''' </summary>
    Private Sub _Text_ID04_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID04.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID04.SelectAll()
            _Text_ID05.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID04.Text = "" Then
                _Text_ID03.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID04_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID04.TextChanged
        If _Text_ID04.TextLength = _Text_ID04.MaxLength Then
            _Text_ID05.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 4 into id(3). If the box is cleared and left, the stored value is 0.
    ''' </summary>
    Private Sub _Text_ID04_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID04.Leave
        Dim id As Short
        If _Text_ID04.Text = "" Then
            Me.id(3) = 0
        Else
            id = CShort(Val("&h" & _Text_ID04.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(3) = id
            If id <= 15 Then
                _Text_ID04.Text = "0" & Hex(id)
            Else
                _Text_ID04.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 6, and Backspace on an empty box moves it back to box 4.
    ''' </summary>
    Private Sub _Text_ID05_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID05.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID05.SelectAll()
            _Text_ID06.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID05.Text = "" Then
                _Text_ID04.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID05_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID05.TextChanged
        If _Text_ID05.TextLength = _Text_ID05.MaxLength Then
            _Text_ID06.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 5 into id(4).
    ''' </summary>
    Private Sub _Text_ID05_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID05.Leave
        Dim id As Short
        If _Text_ID05.Text = "" Then
            Me.id(4) = 0
        Else
            id = CShort(Val("&h" & _Text_ID05.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(4) = id
            If id <= 15 Then
                _Text_ID05.Text = "0" & Hex(id)
            Else
                _Text_ID05.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 7, and Backspace on an empty box moves it back to box 5.
    ''' </summary>
    Private Sub _Text_ID06_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID06.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID06.SelectAll()
            _Text_ID07.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID06.Text = "" Then
                _Text_ID05.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID06_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID06.TextChanged
        If _Text_ID06.TextLength = _Text_ID06.MaxLength Then
            _Text_ID07.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 6 into id(5).
    ''' </summary>
    Private Sub _Text_ID06_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID06.Leave
        Dim id As Short
        If _Text_ID06.Text = "" Then
            Me.id(5) = 0
        Else
            id = CShort(Val("&h" & _Text_ID06.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(5) = id
            If id <= 15 Then
                _Text_ID06.Text = "0" & Hex(id)
            Else
                _Text_ID06.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 8, and Backspace on an empty box moves it back to box 6.
    ''' </summary>
    Private Sub _Text_ID07_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID07.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID07.SelectAll()
            _Text_ID08.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID07.Text = "" Then
                _Text_ID06.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other boxes, this one auto-advances only when box 8 is visible, so a hidden box 8
    ''' never receives focus this way.
    ''' </summary>
    Private Sub _Text_ID07_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID07.TextChanged
        If _Text_ID07.TextLength = _Text_ID07.MaxLength Then
            If _Text_ID08.Visible = True Then
                _Text_ID08.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits box 7 into id(6).
    ''' </summary>
    Private Sub _Text_ID07_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID07.Leave
        Dim id As Short
        If _Text_ID07.Text = "" Then
            Me.id(6) = 0
        Else
            id = CShort(Val("&h" & _Text_ID07.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(6) = id
            If id <= 15 Then
                _Text_ID07.Text = "0" & Hex(id)
            Else
                _Text_ID07.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 9 without a visibility check, and Backspace on an empty box moves
    ''' it back to box 7.
    ''' </summary>
    Private Sub _Text_ID08_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID08.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID08.SelectAll()
            _Text_ID09.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID08.Text = "" Then
                _Text_ID07.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID08_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID08.TextChanged
        If _Text_ID08.TextLength = _Text_ID08.MaxLength Then
            _Text_ID09.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 8 into id(7). This runs whenever box 8 loses focus, whatever its visibility.
    ''' </summary>
    Private Sub _Text_ID08_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID08.Leave
        Dim id As Short
        If _Text_ID08.Text = "" Then
            Me.id(7) = 0
        Else
            id = CShort(Val("&h" & _Text_ID08.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(7) = id
            If id <= 15 Then
                _Text_ID08.Text = "0" & Hex(id)
            Else
                _Text_ID08.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 10, and Backspace on an empty box moves it back to box 8.
    ''' </summary>
    Private Sub _Text_ID09_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID09.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID09.SelectAll()
            _Text_ID10.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID09.Text = "" Then
                _Text_ID08.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID09_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID09.TextChanged
        If _Text_ID09.TextLength = _Text_ID09.MaxLength Then
            _Text_ID10.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 9 into id(8).
    ''' </summary>
    Private Sub _Text_ID09_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID09.Leave
        Dim id As Short
        If _Text_ID09.Text = "" Then
            Me.id(8) = 0
        Else
            id = CShort(Val("&h" & _Text_ID09.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(8) = id
            If id <= 15 Then
                _Text_ID09.Text = "0" & Hex(id)
            Else
                _Text_ID09.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 11, and Backspace on an empty box moves it back to box 9.
    ''' </summary>
    Private Sub _Text_ID10_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID10.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID10.SelectAll()
            _Text_ID11.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID10.Text = "" Then
                _Text_ID09.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID10.TextChanged
        If _Text_ID10.TextLength = _Text_ID10.MaxLength Then
            _Text_ID11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 10 into id(9). For example, "ff" is stored as 255 and redisplayed as "FF".
    ''' </summary>
    Private Sub _Text_ID10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID10.Leave
        Dim id As Short
        If _Text_ID10.Text = "" Then
            Me.id(9) = 0
        Else
            id = CShort(Val("&h" & _Text_ID10.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(9) = id
            If id <= 15 Then
                _Text_ID10.Text = "0" & Hex(id)
            Else
                _Text_ID10.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 12, and Backspace on an empty box moves it back to box 10.
    ''' </summary>
    Private Sub _Text_ID11_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID11.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID11.SelectAll()
            _Text_ID12.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID11.Text = "" Then
                _Text_ID10.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID11.TextChanged
        If _Text_ID11.TextLength = _Text_ID11.MaxLength Then
            _Text_ID12.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 11 into id(10).
    ''' </summary>
    Private Sub _Text_ID11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID11.Leave
        Dim id As Short
        If _Text_ID11.Text = "" Then
            Me.id(10) = 0
        Else
            id = CShort(Val("&h" & _Text_ID11.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(10) = id
            If id <= 15 Then
                _Text_ID11.Text = "0" & Hex(id)
            Else
                _Text_ID11.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 13, and Backspace on an empty box moves it back to box 11.
    ''' </summary>
    Private Sub _Text_ID12_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID12.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID12.SelectAll()
            _Text_ID13.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID12.Text = "" Then
                _Text_ID11.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID12.TextChanged
        If _Text_ID12.TextLength = _Text_ID12.MaxLength Then
            _Text_ID13.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 12 into id(11).
    ''' </summary>
    Private Sub _Text_ID12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID12.Leave
        Dim id As Short
        If _Text_ID12.Text = "" Then
            Me.id(11) = 0
        Else
            id = CShort(Val("&h" & _Text_ID12.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(11) = id
            If id <= 15 Then
                _Text_ID12.Text = "0" & Hex(id)
            Else
                _Text_ID12.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 14, and Backspace on an empty box moves it back to box 12.
    ''' </summary>
    Private Sub _Text_ID13_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID13.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID13.SelectAll()
            _Text_ID14.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID13.Text = "" Then
                _Text_ID12.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID13.TextChanged
        If _Text_ID13.TextLength = _Text_ID13.MaxLength Then
            _Text_ID14.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 13 into id(12).
    ''' </summary>
    Private Sub _Text_ID13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID13.Leave
        Dim id As Short
        If _Text_ID13.Text = "" Then
            Me.id(12) = 0
        Else
            id = CShort(Val("&h" & _Text_ID13.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(12) = id
            If id <= 15 Then
                _Text_ID13.Text = "0" & Hex(id)
            Else
                _Text_ID13.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 15, and Backspace on an empty box moves it back to box 13.
    ''' </summary>
    Private Sub _Text_ID14_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID14.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID14.SelectAll()
            _Text_ID15.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID14.Text = "" Then
                _Text_ID13.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID14.TextChanged
        If _Text_ID14.TextLength = _Text_ID14.MaxLength Then
            _Text_ID15.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 14 into id(13).
    ''' </summary>
    Private Sub _Text_ID14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID14.Leave
        Dim id As Short
        If _Text_ID14.Text = "" Then
            Me.id(13) = 0
        Else
            id = CShort(Val("&h" & _Text_ID14.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(13) = id
            If id <= 15 Then
                _Text_ID14.Text = "0" & Hex(id)
            Else
                _Text_ID14.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to box 16, and Backspace on an empty box moves it back to box 14.
    ''' </summary>
    Private Sub _Text_ID15_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID15.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID15.SelectAll()
            _Text_ID16.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID15.Text = "" Then
                _Text_ID14.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    Private Sub _Text_ID15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID15.TextChanged
        If _Text_ID15.TextLength = _Text_ID15.MaxLength Then
            _Text_ID16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 15 into id(14).
    ''' </summary>
    Private Sub _Text_ID15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID15.Leave
        Dim id As Short
        If _Text_ID15.Text = "" Then
            Me.id(14) = 0
        Else
            id = CShort(Val("&h" & _Text_ID15.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(14) = id
            If id <= 15 Then
                _Text_ID15.Text = "0" & Hex(id)
            Else
                _Text_ID15.Text = Hex(id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The last box sends Enter to Button3 rather than to another box. Leaving this box first
    ''' commits id(15), so a following click on Button3 copies the new value.
    ''' </summary>
    Private Sub _Text_ID16_KeyPress(ByVal sender As Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _Text_ID16.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)

        If KeyAscii = 13 Then
            KeyAscii = 0
            _Text_ID16.SelectAll()
            Button3.Focus()
        End If
        If KeyAscii = 8 Then ' 若不為兩字元時, 游標保持在原來的位置, 使得無法做刪除動作
            If _Text_ID16.Text = "" Then
                _Text_ID15.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' A full last box moves focus to Button3, which runs the Leave handler below before any
    ''' commit.
    ''' </summary>
    Private Sub _Text_ID16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Text_ID16.TextChanged
        If _Text_ID16.TextLength = _Text_ID16.MaxLength Then
            Button3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits box 16 into id(15), the last entry that Button3 copies into gbID.
    ''' </summary>
    Private Sub _Text_ID16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Text_ID16.Leave
        Dim id As Short
        If _Text_ID16.Text = "" Then
            Me.id(15) = 0
        Else
            id = CShort(Val("&h" & _Text_ID16.Text))
            If id > &HFFS Then
                id = &HFFS
                If id < 0 Then
                    id = 0
                End If
            End If
            Me.id(15) = id
            If id <= 15 Then
                _Text_ID16.Text = "0" & Hex(id)
            Else
                _Text_ID16.Text = Hex(id)
            End If
        End If
    End Sub
End Class
