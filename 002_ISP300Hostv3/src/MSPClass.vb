' Defines a serializable configuration holder and a parameter/setting pair linked by an event.
' When the parameter object calls OnChangeConfigurationMSP, the setting object's ChangeConfig
' passes the current CPU entry's Pwait_Type to ChangeConfigTxt, whose body is empty; Flags returns
' zero.
Option Explicit On
Option Strict On

<Serializable()> _
Partial Public Class MSPClass
    Inherits ConfigBase

#Region " Definition of Variables "
    Public Disp As MSPConfDisp
#End Region

    Sub New()
    End Sub

    Sub IDInit()
    End Sub
End Class

Public Class MSPConfigParameterClass
  Public Event ChangeConfigurationMSP As EventHandler

    Friend Sub New()
    End Sub

    Protected Overridable Sub OnChangeConfigurationMSP()
        RaiseEvent ChangeConfigurationMSP(Me, New EventArgs)
    End Sub

    Friend Function Clone() As MSPConfigParameterClass

        ' MemberwiseClone is shallow: the copy shares reference fields, and the event's handler
        ' list is copied along with the other fields.
        Return CType(Me.MemberwiseClone, MSPConfigParameterClass)

    End Function
End Class
Public Class MSPConfigSettingClass
    Friend WithEvents Param As New MSPConfigParameterClass

    Friend Sub New()
    End Sub

    Friend Sub ChangeConfig() Handles Param.ChangeConfigurationMSP
        ChangeConfigTxt(DAT(infoCPU.IndexCPU).Pwait_Type)
    End Sub

    Private Sub ChangeConfigTxt(ByVal flg As Byte)

    End Sub

    Public Function Flags() As Byte
        Try
            Dim b As Byte = &H0
            Return b
        Catch ex As Exception
            Throw New Exception("Output flags failed")
        End Try

    End Function

End Class
