''' <summary>
''' Base for serializable device settings: Reload raises ReloadConfig for listeners within the
''' assembly, and NonSerialized keeps those handlers out of the saved data.
''' </summary>
<Serializable()> _
Public MustInherit Class ConfigBase
    Implements IConfig

    <NonSerialized()>
    Friend Event ReloadConfig(ByVal sender As Object, ByVal e As ReloadConfigurationEventArgs)

    Public Sub Reload() Implements IConfig.Reload
        Dim ev As New ReloadConfigurationEventArgs

        RaiseEvent ReloadConfig(Me, ev)
    End Sub

    Friend Class ReloadConfigurationEventArgs
        Inherits EventArgs
    End Class

End Class
