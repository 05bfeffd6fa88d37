''' <summary>
''' Lets the user pick one file number from 0 to 49 using radio buttons laid out ten to a tab page,
''' on up to five tab pages. The shared SD_PAGE_NUM sets how many pages stay visible. On load the
''' form removes the extra pages, then shows the page and checks the button that match the shared
''' gsFileNo, so the dialog opens on the current choice. OK writes the chosen number back to
''' gsFileNo and sets gRet to 1. Cancel sets gRet to 0 and leaves gsFileNo as it was. The form hands
''' back its result only through these shared variables, so gsFileNo should hold the current number
''' before the form is shown.
''' </summary>
Public Class FormFileNo

    ''' <summary>
    ''' Runs once as the form opens. The tab set is trimmed to SD_PAGE_NUM pages before anything is
    ''' selected, so the selection step works on the control that is already trimmed.
    ''' </summary>
    Private Sub FormFileNo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pages are removed from the highest index downward. Removing index 1 first would shift
        ' the later pages down, and RemoveAt(4) would then fail on a collection of four. For
        ' example, SD_PAGE_NUM = 3 removes index 4 and then index 3, keeping pages 0 to 2, which
        ' hold files 0 to 29.
        Select Case SD_PAGE_NUM
            Case 1
                ' One page: only page 0 stays, so only files 0 to 9 can be picked.
                TabControl1.TabPages.RemoveAt(4)
                TabControl1.TabPages.RemoveAt(3)
                TabControl1.TabPages.RemoveAt(2)
                TabControl1.TabPages.RemoveAt(1)
            Case 2
                TabControl1.TabPages.RemoveAt(4)
                TabControl1.TabPages.RemoveAt(3)
                TabControl1.TabPages.RemoveAt(2)
            Case 3
                TabControl1.TabPages.RemoveAt(4)
                TabControl1.TabPages.RemoveAt(3)
            Case 4
                TabControl1.TabPages.RemoveAt(4)
            ' Five pages: every page stays and files 0 to 49 are all reachable.
            Case 5
                ' Nothing
            Case Else
                ' Any other SD_PAGE_NUM (zero, negative or above 5) gives the same single-page
                ' layout as case 1, with a different caption.
                TabControl1.TabPages.RemoveAt(4)
                TabControl1.TabPages.RemoveAt(3)
                TabControl1.TabPages.RemoveAt(2)
                TabControl1.TabPages.RemoveAt(1)
                ' Only this fallback layout changes the caption of the remaining page. The layouts
                ' for 1 to 5 keep their captions as they are.
                TabControl1.TabPages(0).Text = "Select SD Page"
        End Select

        ' Only a page count from 1 to 5 uses the paged mapping. The fallback single-page layout
        ' goes to the Else branch below, which only deals with the first ten buttons.
        If (SD_PAGE_NUM = 1) Or (SD_PAGE_NUM = 2) Or (SD_PAGE_NUM = 3) Or (SD_PAGE_NUM = 4) Or (SD_PAGE_NUM = 5) Then
            ' The tab index is gsFileNo \ 10. The button is position gsFileNo Mod 10 on that page,
            ' and the form numbers its buttons from 1. For example, gsFileNo = 23 selects tab 2
            ' and checks RadioButton24. Selecting the tab as well as checking the button makes the
            ' dialog open on the page that holds the current file.
            Select Case gsFileNo
                Case 0
                    TabControl1.SelectedIndex = 0
                    RadioButton1.Checked = True
                Case 1
                    TabControl1.SelectedIndex = 0
                    RadioButton2.Checked = True
                Case 2
                    TabControl1.SelectedIndex = 0
                    RadioButton3.Checked = True
                Case 3
                    TabControl1.SelectedIndex = 0
                    RadioButton4.Checked = True
                Case 4
                    TabControl1.SelectedIndex = 0
                    RadioButton5.Checked = True
                Case 5
                    TabControl1.SelectedIndex = 0
                    RadioButton6.Checked = True
                Case 6
                    TabControl1.SelectedIndex = 0
                    RadioButton7.Checked = True
                Case 7
                    TabControl1.SelectedIndex = 0
                    RadioButton8.Checked = True
                Case 8
                    TabControl1.SelectedIndex = 0
                    RadioButton9.Checked = True
                Case 9
                    TabControl1.SelectedIndex = 0
                    RadioButton10.Checked = True
                Case 10
                    TabControl1.SelectedIndex = 1
                    RadioButton11.Checked = True
                Case 11
                    TabControl1.SelectedIndex = 1
                    RadioButton12.Checked = True
                Case 12
                    TabControl1.SelectedIndex = 1
                    RadioButton13.Checked = True
                Case 13
                    TabControl1.SelectedIndex = 1
                    RadioButton14.Checked = True
                Case 14
                    TabControl1.SelectedIndex = 1
                    RadioButton15.Checked = True
                Case 15
                    TabControl1.SelectedIndex = 1
                    RadioButton16.Checked = True
                Case 16
                    TabControl1.SelectedIndex = 1
                    RadioButton17.Checked = True
                Case 17
                    TabControl1.SelectedIndex = 1
                    RadioButton18.Checked = True
                Case 18
                    TabControl1.SelectedIndex = 1
                    RadioButton19.Checked = True
                Case 19
                    TabControl1.SelectedIndex = 1
                    RadioButton20.Checked = True
                Case 20
                    TabControl1.SelectedIndex = 2
                    RadioButton21.Checked = True
                Case 21
                    TabControl1.SelectedIndex = 2
                    RadioButton22.Checked = True
                Case 22
                    TabControl1.SelectedIndex = 2
                    RadioButton23.Checked = True
                Case 23
                    TabControl1.SelectedIndex = 2
                    RadioButton24.Checked = True
                Case 24
                    TabControl1.SelectedIndex = 2
                    RadioButton25.Checked = True
                Case 25
                    TabControl1.SelectedIndex = 2
                    RadioButton26.Checked = True
                Case 26
                    TabControl1.SelectedIndex = 2
                    RadioButton27.Checked = True
                Case 27
                    TabControl1.SelectedIndex = 2
                    RadioButton28.Checked = True
                Case 28
                    TabControl1.SelectedIndex = 2
                    RadioButton29.Checked = True
                Case 29
                    TabControl1.SelectedIndex = 2
                    RadioButton30.Checked = True
                Case 30
                    TabControl1.SelectedIndex = 3
                    RadioButton31.Checked = True
                Case 31
                    TabControl1.SelectedIndex = 3
                    RadioButton32.Checked = True
                Case 32
                    TabControl1.SelectedIndex = 3
                    RadioButton33.Checked = True
                Case 33
                    TabControl1.SelectedIndex = 3
                    RadioButton34.Checked = True
                Case 34
                    TabControl1.SelectedIndex = 3
                    RadioButton35.Checked = True
                Case 35
                    TabControl1.SelectedIndex = 3
                    RadioButton36.Checked = True
                Case 36
                    TabControl1.SelectedIndex = 3
                    RadioButton37.Checked = True
                Case 37
                    TabControl1.SelectedIndex = 3
                    RadioButton38.Checked = True
                Case 38
                    TabControl1.SelectedIndex = 3
                    RadioButton39.Checked = True
                Case 39
                    TabControl1.SelectedIndex = 3
                    RadioButton40.Checked = True
                Case 40
                    TabControl1.SelectedIndex = 4
                    RadioButton41.Checked = True
                Case 41
                    TabControl1.SelectedIndex = 4
                    RadioButton42.Checked = True
                Case 42
                    TabControl1.SelectedIndex = 4
                    RadioButton43.Checked = True
                Case 43
                    TabControl1.SelectedIndex = 4
                    RadioButton44.Checked = True
                Case 44
                    TabControl1.SelectedIndex = 4
                    RadioButton45.Checked = True
                Case 45
                    TabControl1.SelectedIndex = 4
                    RadioButton46.Checked = True
                Case 46
                    TabControl1.SelectedIndex = 4
                    RadioButton47.Checked = True
                Case 47
                    TabControl1.SelectedIndex = 4
                    RadioButton48.Checked = True
                Case 48
                    TabControl1.SelectedIndex = 4
                    RadioButton49.Checked = True
                Case 49
                    TabControl1.SelectedIndex = 4
                    RadioButton50.Checked = True
                ' A gsFileNo outside 0 to 49 resets the view to the first tab and its first
                ' button. Pressing OK without changing anything then returns 0.
                Case Else
                    TabControl1.SelectedIndex = 0
                    RadioButton1.Checked = True
            End Select
        Else
            ' With the single fallback page, only files 0 to 9 can be shown. For example, gsFileNo
            ' = 7 checks RadioButton8, and any other value checks RadioButton1.
            Select Case gsFileNo
                Case 0
                    RadioButton1.Checked = True
                Case 1
                    RadioButton2.Checked = True
                Case 2
                    RadioButton3.Checked = True
                Case 3
                    RadioButton4.Checked = True
                Case 4
                    RadioButton5.Checked = True
                Case 5
                    RadioButton6.Checked = True
                Case 6
                    RadioButton7.Checked = True
                Case 7
                    RadioButton8.Checked = True
                Case 8
                    RadioButton9.Checked = True
                Case 9
                    RadioButton10.Checked = True
                Case Else
                    RadioButton1.Checked = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Cancel reports 0 through gRet and closes without writing gsFileNo, so the number chosen
    ''' before the form opened is kept.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click  'CANCEL
        gRet = 0   'Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK reads only the buttons on the visible tab. Each tab page is its own container, so
    ''' WinForms lets one radio button per page be checked at the same time. Reading every page
    ''' would let an old choice on a hidden page overwrite the visible one, because later
    ''' assignments replace earlier ones.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click 'OK

        ' The result is the tab index times 10, plus the checked button's position on that page,
        ' minus one. For example, on tab 3 with RadioButton36 checked, gsFileNo becomes 35. If no
        ' button on the visible tab is checked, none of the assignments runs and gsFileNo keeps
        ' its earlier value. No Case Else is needed because the control never has more than five
        ' pages.
        Select Case TabControl1.SelectedIndex
            Case 0
                ' On the first tab, the button position maps directly to the number: RadioButton1
                ' gives 0 and RadioButton10 gives 9. This is also the only tab in the fallback
                ' layout.
                If RadioButton1.Checked = True Then gsFileNo = 0
                If RadioButton2.Checked = True Then gsFileNo = 1
                If RadioButton3.Checked = True Then gsFileNo = 2
                If RadioButton4.Checked = True Then gsFileNo = 3
                If RadioButton5.Checked = True Then gsFileNo = 4
                If RadioButton6.Checked = True Then gsFileNo = 5
                If RadioButton7.Checked = True Then gsFileNo = 6
                If RadioButton8.Checked = True Then gsFileNo = 7
                If RadioButton9.Checked = True Then gsFileNo = 8
                If RadioButton10.Checked = True Then gsFileNo = 9
            Case 1
                If RadioButton11.Checked = True Then gsFileNo = 10
                If RadioButton12.Checked = True Then gsFileNo = 11
                If RadioButton13.Checked = True Then gsFileNo = 12
                If RadioButton14.Checked = True Then gsFileNo = 13
                If RadioButton15.Checked = True Then gsFileNo = 14
                If RadioButton16.Checked = True Then gsFileNo = 15
                If RadioButton17.Checked = True Then gsFileNo = 16
                If RadioButton18.Checked = True Then gsFileNo = 17
                If RadioButton19.Checked = True Then gsFileNo = 18
                If RadioButton20.Checked = True Then gsFileNo = 19
            Case 2
                If RadioButton21.Checked = True Then gsFileNo = 20
                If RadioButton22.Checked = True Then gsFileNo = 21
                If RadioButton23.Checked = True Then gsFileNo = 22
                If RadioButton24.Checked = True Then gsFileNo = 23
                If RadioButton25.Checked = True Then gsFileNo = 24
                If RadioButton26.Checked = True Then gsFileNo = 25
                If RadioButton27.Checked = True Then gsFileNo = 26
                If RadioButton28.Checked = True Then gsFileNo = 27
                If RadioButton29.Checked = True Then gsFileNo = 28
                If RadioButton30.Checked = True Then gsFileNo = 29
            Case 3
                If RadioButton31.Checked = True Then gsFileNo = 30
                If RadioButton32.Checked = True Then gsFileNo = 31
                If RadioButton33.Checked = True Then gsFileNo = 32
                If RadioButton34.Checked = True Then gsFileNo = 33
                If RadioButton35.Checked = True Then gsFileNo = 34
                If RadioButton36.Checked = True Then gsFileNo = 35
                If RadioButton37.Checked = True Then gsFileNo = 36
                If RadioButton38.Checked = True Then gsFileNo = 37
                If RadioButton39.Checked = True Then gsFileNo = 38
                If RadioButton40.Checked = True Then gsFileNo = 39
            Case 4
                If RadioButton41.Checked = True Then gsFileNo = 40
                If RadioButton42.Checked = True Then gsFileNo = 41
                If RadioButton43.Checked = True Then gsFileNo = 42
                If RadioButton44.Checked = True Then gsFileNo = 43
                If RadioButton45.Checked = True Then gsFileNo = 44
                If RadioButton46.Checked = True Then gsFileNo = 45
                If RadioButton47.Checked = True Then gsFileNo = 46
                If RadioButton48.Checked = True Then gsFileNo = 47
                If RadioButton49.Checked = True Then gsFileNo = 48
                If RadioButton50.Checked = True Then gsFileNo = 49
        End Select
        ' gRet is set to 1 only after gsFileNo has been updated, and then the form closes. Both
        ' shared values are therefore final by the time the form is gone.
        gRet = 1 'OK
        Me.Close()
    End Sub
End Class
