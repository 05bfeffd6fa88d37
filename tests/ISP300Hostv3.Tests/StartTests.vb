Imports ISP300Host_v3

Public Class StartTests

    ' H1: the program starts as the framework starts it for a user: the splash first, then
    ' frmMain, which is the shown window that frmMain.MainForm names.
    <Fact>
    Public Sub Start_ShowsSplashThenMainWindow()
        Dim seen As New List(Of String)
        Dim mainIsShown As Boolean = False
        ' The framework ends its thread's message loop when frmMain closes, so it runs on a thread
        ' of its own, not on UiThread's.
        Dim ui As New Threading.Thread(Sub()
                         Dim timer As New Windows.Forms.Timer()
                         timer.Interval = 50
                         AddHandler timer.Tick, Sub()
                                                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is SplashScreen1 OrElse Not x.InvokeRequired).ToList()
                                                        If f.Modal Then
                                                            f.DialogResult = DialogResult.OK
                                                        ElseIf f.Visible AndAlso (seen.Count = 0 OrElse seen.Last() <> f.Name) Then
                                                            seen.Add(f.Name)
                                                        End If
                                                    Next
                                                    Dim main As frmMain = frmMain.MainForm
                                                    If main IsNot Nothing AndAlso main.Visible AndAlso Not Application.OpenForms.OfType(Of SplashScreen1).Any(Function(s) s.Visible) Then
                                                        mainIsShown = Application.OpenForms.Cast(Of Form).Contains(main) AndAlso main.Text.StartsWith("I.S.P-300 Series Host Program")
                                                        timer.Stop()
                                                        main.Close()
                                                    End If
                                                End Sub
                         timer.Start()
                         ISP300Host_v3.My.MyProject.Application.Run(New String() {})
                         timer.Dispose()
                     End Sub)
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        Assert.True(ui.Join(60000))
        Assert.Equal("SplashScreen1", seen.First())
        Assert.Contains("frmMain", seen)
        Assert.True(mainIsShown)
    End Sub

End Class
