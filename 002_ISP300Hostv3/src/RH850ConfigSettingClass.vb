' Keeps an RH850ConfigParameterClass and renders its settings as readable text in the main form's
' RH850ConfigTextBox. The constructor creates the parameters and renders once. After that, every
' property setter raises ChangeConfiguration, which is handled by ChangeConfig and re-renders the
' whole text. Rendering is skipped while frmMain.MainForm is Nothing.
Imports System.Text

Class RH850ConfigSettingClass

    ''' <summary>
    ''' WithEvents keeps the ChangeConfig handler bound to whichever object is assigned here,
    ''' including a replacement.
    ''' </summary>
    Friend WithEvents Param As RH850ConfigParameterClass

    Friend Sub New()
        Me.Param = New RH850ConfigParameterClass()
        Me.ChangeConfigTxt()
    End Sub

    Friend Sub ChangeConfig() Handles Param.ChangeConfiguration

        Me.ChangeConfigTxt()

    End Sub

    Private Sub ChangeConfigTxt()

        ' No text is drawn before the main form exists; the next change after it exists redraws
        ' everything.
        If frmMain.MainForm Is Nothing Then
            Return
        End If
        Dim txt As StringBuilder = New StringBuilder()

        With Param
            If Not .ConfigFlg Then
                txt.Append("Not set configuration data.")
            Else
                txt.Append("Lock Bit : ")
                txt.Append(If(.LockBitFlg, "set", "unset")).AppendLine()

                txt.Append("OTP : ")
                txt.Append(If(.OTPFlg, "set", "unset")).AppendLine()

                If .OPBTFlg Then
                    Dim bi As Integer = 0
                    For Each itemx As List(Of Byte) In .OPBT
                        ' Entries are numbered from 0, giving OPBT0 to OPBT7 for the default eight
                        ' lists.
                        txt.Append("OPBT").Append(CStr(bi)).Append(" : ")
                        Dim s As StringBuilder = New StringBuilder()
                        For Each itemy As Byte In itemx
                            ' Each byte is prepended, so a list is shown in reverse: FF 01 02 03
                            ' becomes "030201FF".
                            s = New StringBuilder().Append(itemy.ToString("X2")).Append(s)
                        Next
                        txt.AppendLine(s.ToString())
                        bi += 1
                    Next

                Else
                    txt.Append("OPBT : unset").AppendLine()
                End If

                txt.Append("Security Mode : ")
                If .SecurityFlg Then

                    Select Case .ProtectionMode
                        Case RH850ConfigParameterClass.ProtectionModeEnum.CommandProtectionMode '0:Command Protection Mode
                            txt.Append("Command Protection Mode").AppendLine()
                            txt.Append("Prohibition Command :")

                            Dim setflag As Boolean = False
                            ' The output order is Read, Erase, Write; if no flag is set, the line
                            ' ends with " unset".
                            If .CommandProtect.Read Then
                                txt.Append(" Read")
                                setflag = True
                            End If

                            If .CommandProtect.Erasure Then
                                txt.Append(" Erase")
                                setflag = True
                            End If

                            If .CommandProtect.Write Then
                                txt.Append(" Write")
                                setflag = True
                            End If

                            If setflag Then
                                txt.AppendLine()
                            Else
                                txt.AppendLine(" unset")
                            End If

                        Case RH850ConfigParameterClass.ProtectionModeEnum.IDAuthenticationMode  '1: ID Authentication Mode
                            txt.Append("ID Authentication Mode").AppendLine()

                        Case Else
                            ' Reached only by a ProtectionMode value outside the two named
                            ' members.
                            Throw New Exception("Mode Select Error.")
                    End Select

                    ' The ID line is shown in both protection modes whenever security is on.
                    txt.Append("ID : ")

                    If .IDFlg Then
                        ' Shows the sixteen ID bytes in two lines of two four-byte groups. The
                        ' five-space indent lines the second line up under the text after "ID : ".
                        txt.Append(.ID(0).ToString("X2")).Append(.ID(1).ToString("X2")).Append(.ID(2).ToString("X2")).Append(.ID(3).ToString("X2")).Append(" ")
                        txt.Append(.ID(4).ToString("X2")).Append(.ID(5).ToString("X2")).Append(.ID(6).ToString("X2")).Append(.ID(7).ToString("X2")).AppendLine()
                        txt.Append("     ")
                        txt.Append(.ID(8).ToString("X2")).Append(.ID(9).ToString("X2")).Append(.ID(10).ToString("X2")).Append(.ID(11).ToString("X2")).Append(" ")
                        txt.Append(.ID(12).ToString("X2")).Append(.ID(13).ToString("X2")).Append(.ID(14).ToString("X2")).Append(.ID(15).ToString("X2")).AppendLine()
                    Else
                        txt.AppendLine("unset")
                    End If

                Else
                    txt.AppendLine("unset")
                End If

                ' Shown whenever ConfigFlg is set, whether or not security is on.
                txt.AppendLine("Prohibition of conncection of")
                txt.AppendLine("a dedicated flash memory")
                txt.Append("programmer : ")
                If .Inhibition Then
                    txt.Append("set")
                Else
                    txt.Append("unset")
                End If

            End If
        End With

        ' Replaces the whole text box contents each time.
        frmMain.MainForm.RH850ConfigTextBox.Text = txt.ToString

    End Sub

End Class
