' Holds two MB option flags, both False when created. Reload comes from ConfigBase.
Option Explicit On


<Serializable()> _
Public Class MBClass : Inherits ConfigBase


    'Security F1
    Public SecurityF1_Checked As Boolean

    '内部データクラス
    Public OPTCheckBox01_Checked As Boolean

    Public Sub New()
        SecurityF1_Checked = False

        OPTCheckBox01_Checked = False
    End Sub
End Class
