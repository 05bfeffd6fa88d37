' Keeps the RA_M33 configuration choices and a text summary of them on the main form in step.
' Every property setter in the parameter class raises ChangeConfigurationRA_M33. The setting class
' handles that event through its WithEvents Param field and rebuilds the whole summary from the
' current values. Key and boundary settings are strings, and a non-empty string marks the setting
' as present. Flags packs eight of these booleans into one byte, one bit each.
Imports System.Text

Public Class RA_M33ConfigParameterClass
    Public Const DLM_NAME_LCK_DBG As String = "LCK_DBG"
    Public Const DLM_NAME_LCK_BOOT As String = "LCK_BOOT"

    Public Event ChangeConfigurationRA_M33 As EventHandler

    ''' <summary>
    ''' Maps DLMDestination values to the names shown in the summary. The constructor fills keys 2
    ''' through 6, and any destination outside them makes the summary lookup throw when DLM is
    ''' enabled.
    ''' </summary>
    Friend DLMDic As Dictionary(Of Integer, String)

    '---------------------------
    ' Setting parameter
    '--------------------------- 
    Friend Property ConfEnable As Boolean
        Get
            Return _ConfEnable
        End Get
        Set(ByVal Value As Boolean)
            _ConfEnable = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _ConfEnable As Boolean

    Friend Property DLMEnable As Boolean
        Get
            Return _DLMEnable
        End Get
        Set(ByVal value As Boolean)
            _DLMEnable = value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _DLMEnable As Boolean

    Friend Property DLMDestination As Integer
        Get
            Return _DLMDestination
        End Get
        Set(ByVal value As Integer)
            _DLMDestination = value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _DLMDestination As Integer

    Friend Property DLMKeysEnable As Boolean
        Get
            Return _DLMKeysEnable
        End Get
        Set(ByVal Value As Boolean)
            _DLMKeysEnable = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _DLMKeysEnable As Boolean

    ''' <summary>
    ''' True when SECDBGKey is neither Nothing nor empty. The constructor sets the key to an empty
    ''' string, so this starts False; it feeds bit 8 of Flags.
    ''' </summary>
    Friend ReadOnly Property SECDBGKeyEnable As Boolean
        Get
            Return Not String.IsNullOrEmpty(SECDBGKey)
        End Get
    End Property

    Friend Property SECDBGKey As String
        Get
            Return _SECDBGKey
        End Get
        Set(ByVal Value As String)
            _SECDBGKey = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _SECDBGKey As String

    Friend ReadOnly Property NONSECDBGKeyEnable As Boolean
        Get
            Return Not String.IsNullOrEmpty(NONSECDBGKey)
        End Get
    End Property

    Friend Property NONSECDBGKey As String
        Get
            Return _NONSECDBGKey
        End Get
        Set(ByVal Value As String)
            _NONSECDBGKey = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _NONSECDBGKey As String

    Friend Property BoundaryEnable As Boolean
        Get
            Return _BoundaryEnable
        End Get
        Set(ByVal Value As Boolean)
            _BoundaryEnable = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _BoundaryEnable As Boolean

    ''' <summary>
    ''' True when a boundary path string is present, whatever BoundaryEnable holds. Flags reports
    ''' the two separately, in bits 32 and 64.
    ''' </summary>
    Friend ReadOnly Property BoundaryFileEnable As Boolean
        Get
            Return Not String.IsNullOrEmpty(Boundary)
        End Get
    End Property

    Friend Property Boundary As String ' option
        Get
            Return _Boundary
        End Get
        Set(ByVal Value As String) ' option
            _Boundary = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _Boundary As String

    Friend Property SecurityEnable As Boolean
        Get
            Return _SecurityEnable
        End Get
        Set(ByVal Value As Boolean)
            _SecurityEnable = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _SecurityEnable As Boolean

    Friend Property InitializeCommandDisable As Boolean
        Get
            Return _InitializeCommandDisable
        End Get
        Set(ByVal Value As Boolean)
            _InitializeCommandDisable = Value
            OnChangeConfigurationRA_M33()
        End Set
    End Property
    Private _InitializeCommandDisable As Boolean

    ''' <summary>
    ''' Each assignment below goes through a setter and raises the change event, but no caller can
    ''' have attached a handler yet, so none of these events reaches a listener. DLMDestination
    ''' starts at 2, the first dictionary key.
    ''' </summary>
    Friend Sub New()
        DLMDic = New Dictionary(Of Integer, String)
        DLMDic.Add(2, "SSD")
        DLMDic.Add(3, "NSECSD")
        DLMDic.Add(4, "DPL")
        DLMDic.Add(5, DLM_NAME_LCK_DBG)
        DLMDic.Add(6, DLM_NAME_LCK_BOOT)

        ConfEnable = False
        DLMEnable = False
        DLMDestination = 2 ' DLM_SSD
        DLMKeysEnable = False
        SECDBGKey = ""
        NONSECDBGKey = ""
        BoundaryEnable = False
        Boundary = ""
        SecurityEnable = False
        InitializeCommandDisable = False
    End Sub

    Protected Overridable Sub OnChangeConfigurationRA_M33()
        Dim e As New EventArgs()
        RaiseEvent ChangeConfigurationRA_M33(Me, e)
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies the event's handler field and the DLMDic reference, so the copy
    ''' shares both with the original. Reassigning a string or boolean on one object does not affect
    ''' the other.
    ''' </summary>
    Friend Function Clone() As RA_M33ConfigParameterClass
        Return MemberwiseClone()
    End Function

End Class


Friend Class RA_M33ConfigSettingClass

    ''' <summary>
    ''' WithEvents attaches ChangeConfig to whichever object this field holds, so assigning a new
    ''' parameter object moves the handler to it.
    ''' </summary>
    Friend WithEvents Param As New RA_M33ConfigParameterClass

    ''' <summary>
    ''' Param's own constructor runs before the handler is attached, so the summary is built here
    ''' once to show the initial values.
    ''' </summary>
    Friend Sub New()
        ChangeConfigTxt()
    End Sub

    Friend Sub ChangeConfig() Handles Param.ChangeConfigurationRA_M33
        ChangeConfigTxt()
    End Sub

    Private Sub ChangeConfigTxt()

        ' Before the main form exists there is nowhere to write, so the summary is skipped and is
        ' rebuilt only on a later change.
        If frmMain.MainForm Is Nothing Then Exit Sub

        Dim sb As StringBuilder = New StringBuilder

        With Param

            If Not .ConfEnable Then
                sb.Append("Not set configuration data.")
            Else


                sb.Append("DLM Setting : ")
                sb.Append(If(.DLMEnable, "set", "unset")).AppendLine()
                If .DLMEnable Then
                    sb.Append("DLM Destination : ")
                    ' Throws when DLMDestination is not a DLMDic key, for example 7. With the
                    ' default of 2, this line shows SSD.
                    sb.Append(.DLMDic(.DLMDestination)).AppendLine()
                End If

                sb.Append("DLM Keys : ")
                sb.Append(If(.DLMKeysEnable, "set", "unset")).AppendLine()
                ' The two key lines and their paths appear only when DLM keys are on. Each key's
                ' set or unset state comes from whether its path string is empty.
                If .DLMKeysEnable Then
                    sb.Append("SECDBG Key : ")
                    sb.Append(If(.SECDBGKeyEnable, "set", "unset")).AppendLine()

                    If .SECDBGKeyEnable Then
                        sb.Append("SECDBG Key path : ")
                        sb.Append(.SECDBGKey).AppendLine()
                    End If

                    sb.Append("NONSECDBG Key : ")
                    sb.Append(If(.NONSECDBGKeyEnable, "set", "unset")).AppendLine()

                    If .NONSECDBGKeyEnable Then
                        sb.Append("NONSECDBG Key path : ")
                        sb.Append(.NONSECDBGKey).AppendLine()
                    End If
                End If

                sb.Append("Boundary : ")
                sb.Append(If(.BoundaryEnable, "set", "unset")).AppendLine()

                If .BoundaryEnable Then
                    sb.Append("Boundary path : ")
                    sb.Append(.Boundary).AppendLine()
                End If

                sb.Append("Security : ")
                sb.Append(If(.SecurityEnable, "set", "unset")).AppendLine()

                If .SecurityEnable Then
                    sb.Append("Initialize command : ")
                    sb.Append(If(.InitializeCommandDisable, "disable", "enable")).AppendLine()
                End If

            End If

        End With

        frmMain.MainForm.txtRA_M33Config.Text = sb.ToString
    End Sub

    ''' <summary>
    ''' Bits from low to high are ConfEnable, DLMEnable, DLMKeysEnable, SECDBG key present,
    ''' NONSECDBG key present, BoundaryEnable, boundary path present and SecurityEnable. For
    ''' example, ConfEnable, DLMEnable and SecurityEnable give 1 + 2 + 128 = 131, and all eight give
    ''' 255, so the sum fits in a Byte.
    ''' </summary>
    Public Function Flags() As Byte
        Try

            Dim res As Byte

            res = 0

            ' Reads through RA_M33Config.Param rather than Me.Param; the two are the same object
            ' only if RA_M33Config refers to this instance.
            If RA_M33Config.Param.ConfEnable Then res += 1
            If RA_M33Config.Param.DLMEnable Then res += 2
            If RA_M33Config.Param.DLMKeysEnable Then res += 4
            If RA_M33Config.Param.SECDBGKeyEnable Then res += 8
            If RA_M33Config.Param.NONSECDBGKeyEnable Then res += 16
            If RA_M33Config.Param.BoundaryEnable Then res += 32
            If RA_M33Config.Param.BoundaryFileEnable Then res += 64
            If RA_M33Config.Param.SecurityEnable Then res += 128

            Return res

        Catch ex As Exception
            ' Any failure, such as RA_M33Config being Nothing, is replaced by this one message,
            ' and the original exception is not attached.
            Throw New Exception("Output flags failed")
        End Try
    End Function

End Class
