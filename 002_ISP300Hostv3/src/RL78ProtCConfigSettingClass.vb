Imports System.Text

Class RL78ProtCConfigSettingClass

    ''' <summary>
    ''' WithEvents wires ChangeConfig to every change Param raises, so the summary follows each
    ''' property set.
    ''' </summary>
    Friend WithEvents Param As RL78ProtCConfigParameterClass

    Friend Sub New()
        Me.Param = New RL78ProtCConfigParameterClass()
        Me.ChangeConfigTxt()
    End Sub

    Friend Sub ChangeConfig() Handles Param.ChangeConfiguration

        Me.ChangeConfigTxt()

    End Sub

    ''' <summary>
    ''' The summary in txtRL78ProtCConfig; a block number is shown as the dialog lists it, and
    ''' the FRP marker {1, &amp;HFF} as "All blocks allowed".
    ''' </summary>
    Private Sub ChangeConfigTxt()

        If frmMain.MainForm Is Nothing Then
            Return
        End If
        Dim txt As StringBuilder = New StringBuilder()

        With Param
            If Not .ConfEnable Then
                txt.Append("Not set configuration data.")
            Else
                txt.Append("All Erase : ").AppendLine(If(.AllErase, "set", "unset"))

                txt.Append("FSW : ")
                If .FSWFlg Then
                    txt.Append("Block").Append(.FSWS(0) * 256 + .FSWS(1)).Append(" - Block").Append(.FSWE(0) * 256 + .FSWE(1))
                    txt.Append(If(.FSWC, ", writing prohibited", ", writing allowed"))
                    txt.AppendLine(If(.FSPR, ", update disabled", ""))
                Else
                    txt.AppendLine("unset")
                End If

                txt.Append("Flash Read Protection : ")
                If .FRPFlg Then
                    If .FRPS(0) = 1 AndAlso .FRPS(1) = &HFF Then
                        txt.Append("All blocks allowed")
                    Else
                        txt.Append("Block").Append(.FRPS(0) * 256 + .FRPS(1)).Append(" - Block").Append(.FRPE(0) * 256 + .FRPE(1))
                    End If
                    txt.AppendLine(If(.SWPR, ", update disabled", ""))
                Else
                    txt.AppendLine("unset")
                End If

                txt.Append("Security :")
                If .SCRFlg Then
                    If .IDEN Then txt.Append(" ID")
                    If .SEPR Then txt.Append(" BlockErase")
                    If .WRPR Then txt.Append(" Write")
                    If .BTPR Then txt.Append(" BootCluster")
                    txt.AppendLine()
                Else
                    txt.AppendLine(" unset")
                End If

                txt.Append("Connection : ").AppendLine(If(.IFPR, "disabled", "enabled"))

                ' The last line gets no line break, unlike the ones above.
                txt.Append("Extra Option : ")
                If .EOPFlg Then
                    For Each b As Byte In .EXOP
                        txt.Append(b.ToString("X2"))
                    Next
                    txt.Append(If(.CMPR, ", update disabled", ""))
                Else
                    txt.Append("unset")
                End If
            End If
        End With

        frmMain.MainForm.txtRL78ProtCConfig.Text = txt.ToString

    End Sub

End Class
