Class RL78ProtCConfigSettingClass

    Friend WithEvents Param As RL78ProtCConfigParameterClass

    Friend Sub New()
        Me.Param = New RL78ProtCConfigParameterClass()
    End Sub

End Class
