' On load, checks the running OS and closes the splash at once, skipping the text setup, when the
' platform is Win32Windows or is Win32NT at version 5.0. Otherwise an empty application title is
' replaced by the assembly name without its extension. Version.Text then serves as a format string
' and is filled with the application's major and minor version numbers. The panel's paint handler
' does nothing.
NotInheritable Partial Class SplashScreen1

#Region " START UP PROCEDURES "

    'スプラッシュスクリーンのロード（作成時）の処理
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '動作環境を調べる
        With System.Environment.OSVersion
            Select Case .Platform
                Case System.PlatformID.Win32Windows
                    Me.Close()
                    Exit Sub
                Case System.PlatformID.Win32NT
                    Select Case .Version.Major
                        Case 5
                            Select Case .Version.Minor
                                Case 0
                                    Me.Close()
                                    Exit Sub
                            End Select
                    End Select
            End Select
        End With


        If My.Application.Info.Title = "" Then
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)

    End Sub
    Private Sub MainLayoutPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MainLayoutPanel.Paint

    End Sub

#End Region

End Class
