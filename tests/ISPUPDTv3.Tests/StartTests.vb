Imports ISPUPDT_v3

Public Class StartTests

    ' U1: the window opens as the program opens it, and its Load shows the saved PGM count.
    <Fact>
    Public Sub Start_ShowsSavedCount()
        UiThread.Run(Sub()
                         Dim saved As New clsUPDate()
                         saved.PGMcntMOT = 7
                         ISPUPDT_v3.My.MySettings.Default.UpDate = saved

                         Dim form As New frmUpDate()
                         form.Show()
                         Try
                             Assert.Equal("PGM Count:    7", form.lblCount.Text)
                         Finally
                             form.Close()
                         End Try
                     End Sub)
    End Sub

End Class
