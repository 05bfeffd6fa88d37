Imports ISP300Host_v3

Public Class StartTests

    ' H1: the program starts as the framework starts it for a user: the splash first, then
    ' frmMain, which is the shown window that frmMain.MainForm names.
    <Fact>
    Public Sub Start_ShowsSplashThenMainWindow()
        Dim seen As New List(Of String)
        Dim mainIsShown As Boolean = False
        ' The framework ends its thread's message loop when frmMain closes, so it runs on a thread
        ' of its own, not on UiThread's. The windows shown are watched from another thread, since
        ' the framework's thread is busy loading frmMain while the splash shows.
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim ui As New Threading.Thread(Sub() ISP300Host_v3.My.MyProject.Application.Run(New String() {}))
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        Dim until As Date = Now.AddSeconds(60)
        Do While Now < until
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.Visible AndAlso Not before.Contains(f) AndAlso Not seen.Contains(f.Name) Then seen.Add(f.Name)
            Next
            Dim main As frmMain = frmMain.MainForm
            If main IsNot Nothing AndAlso Not before.Contains(main) AndAlso main.Visible AndAlso Not Application.OpenForms.OfType(Of SplashScreen1).Any(Function(s) s.Visible) Then
                mainIsShown = main.Text.StartsWith("I.S.P-300 Series Host Program")
                main.Invoke(New Action(AddressOf main.Close))
                Exit Do
            End If
            Threading.Thread.Sleep(10)
        Loop
        Assert.True(ui.Join(60000))
        Assert.Equal("SplashScreen1", seen.First())
        Assert.Contains("frmMain", seen)
        Assert.True(mainIsShown)
    End Sub

End Class
