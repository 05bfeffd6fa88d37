' Lets code signal that saved settings finished loading: LoadFinishRise raises LoadFinishConfig
' with empty arguments, and handlers are left out of serialization.
Option Explicit On

'↓★Rev5.40 この実装方法は今回でダメ。
<Serializable()> _
Public Class LoadFinish

#Region "Implementation of AfterLoadISP300Config_Rise"
    '★セーブした情報をファイルからロード終了したことを通知するイベント
    <NonSerialized()> _
    Public Event LoadFinishConfig(ByVal sender As Object, ByVal e As LoadFinishEventArgs)

    Public Sub LoadFinishRise()
        Dim ev As New LoadFinishEventArgs

        RaiseEvent LoadFinishConfig(Me, ev)
    End Sub

    Public Class LoadFinishEventArgs : Inherits EventArgs
    End Class
#End Region


End Class
