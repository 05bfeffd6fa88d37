Imports ISP300Host_v3

''' <summary>Steps on 002's main window that the job and the dialog tests share; run on the UI thread.</summary>
Friend Module HostSteps

    ''' <summary>Chooses the CPU by family and name, as a user does.</summary>
    Friend Sub ChooseCpu(ByVal main As frmMain, ByVal cpu As String)
        For f As Integer = 0 To main.cmbFam.Items.Count - 1
            main.cmbFam.SelectedIndex = f
            If main.cmbCPU.Items.Contains(cpu) Then Exit For
        Next
        main.cmbCPU.SelectedItem = cpu
    End Sub

    ''' <summary>
    ''' The answer to a job's dialogs: frmTx runs the job when activated, as a window manager
    ''' activates it, and closes itself; every other dialog gets OK.
    ''' </summary>
    Friend Function AnswerJob(ByVal f As Form) As DialogResult
        If TypeOf f IsNot frmTx Then Return DialogResult.OK
        Dim onActivated = GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        f.BeginInvoke(New Action(Sub() onActivated.Invoke(f, {EventArgs.Empty})))
        Return DialogResult.None
    End Function

End Module
