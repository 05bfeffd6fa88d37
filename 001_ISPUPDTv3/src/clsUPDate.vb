''' <summary>
''' Serializable holder for one integer count, exposed through a property that reads and writes the
''' public field directly.
''' </summary>
<System.Serializable()>
Public Class clsUPDate

    ''' <summary>
    ''' Starts at zero; the property and direct field access share this value.
    ''' </summary>
    Public PGMcntMOT As Integer = 0

    Public Sub New()

    End Sub

    <Global.System.Configuration.UserScopedSettingAttribute()>
    Public Property PGMcnt_() As Integer
        Get
            Return PGMcntMOT
        End Get

        Set(ByVal value As Integer)
            PGMcntMOT = value
        End Set
    End Property
End Class
