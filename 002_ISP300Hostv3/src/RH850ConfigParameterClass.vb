''' <remarks>
''' アクセス権の指定できるパラメータセット
''' </remarks>
Class RH850ConfigParameterClass
    ''' <summary>
    ''' Master switch: when False, RH850ConfigClass and the settings text ignore every other field.
    ''' </summary>
    Private _ConfigFlg As Boolean = False
    ''' <summary>Writingの禁止の設定を行う場合フラグ</summary>
    Private _LockBitFlg As Boolean = False
    ''' <summary>OTP領域の保護設定を行う場合フラグ</summary>
    Private _OTPFlg As Boolean = False
    Private _OPBTFlg As Boolean = False
    ''' <summary>
    ''' Replaced in the constructor by eight four-byte lists.
    ''' </summary>
    Private _OPBT As New List(Of List(Of Byte))
    Private _SecurityFlg As Boolean = False

    ''' <summary>
    ''' A new object starts in command protection mode with security off.
    ''' </summary>
    Private _ProtectionMode As ProtectionModeEnum = ProtectionModeEnum.CommandProtectionMode

    Friend Enum ProtectionModeEnum
        ''' <summary>コマンドプロテクション設定</summary>
        CommandProtectionMode
        ''' <summary>IDコード認証設定</summary>
        IDAuthenticationMode
    End Enum

    ''' <summary>
    ''' All three flags start False, so no command is prohibited by default.
    ''' </summary>
    Private _CommandProtect As New Command(False, False, False)

    ''' <summary>
    ''' Each True flag marks that command as prohibited, and the settings text lists it under
    ''' "Prohibition Command".
    ''' </summary>
    Friend Class Command
        Friend Erasure As Boolean
        Friend Write As Boolean
        Friend Read As Boolean

        Public Sub New(e As Boolean, w As Boolean, r As Boolean)
            Erasure = e
            Write = w
            Read = r
        End Sub
    End Class
    ''' <summary>ID設定フラグ</summary>
    Private _IDFlg As Boolean = False

    ''' <summary>
    ''' Every setter stores the value and then raises ChangeConfiguration, even when the value is
    ''' unchanged.
    ''' </summary>
    Friend Property ConfigFlg As Boolean
        Get
            Return Me._ConfigFlg
        End Get
        Set(ByVal value As Boolean)
            Me._ConfigFlg = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    Friend Property LockBitFlg As Boolean
        Get
            Return Me._LockBitFlg
        End Get
        Set(ByVal value As Boolean)
            Me._LockBitFlg = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    Friend Property OTPFlg As Boolean
        Get
            Return Me._OTPFlg
        End Get
        Set(ByVal value As Boolean)
            Me._OTPFlg = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    Friend Property OPBTFlg As Boolean
        Get
            Return Me._OPBTFlg
        End Get
        Set(ByVal value As Boolean)
            Me._OPBTFlg = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    ''' <summary>
    ''' Only assigning a new list raises ChangeConfiguration; changing bytes inside the current list
    ''' raises nothing. The same holds for ID and for the fields of CommandProtect.
    ''' </summary>
    Friend Property OPBT As List(Of List(Of Byte))
        Get
            Return Me._OPBT
        End Get
        Set(ByVal value As List(Of List(Of Byte)))
            Me._OPBT = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    Friend Property SecurityFlg As Boolean
        Get
            Return Me._SecurityFlg
        End Get
        Set(ByVal value As Boolean)
            Me._SecurityFlg = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    ''' <summary>
    ''' Choosing IDAuthenticationMode also forces IDFlg to True through the backing field, so only
    ''' one event is raised. Switching back to command protection leaves IDFlg as it was.
    ''' </summary>
    Friend Property ProtectionMode As ProtectionModeEnum
        Get
            Return Me._ProtectionMode
        End Get
        Set(ByVal value As ProtectionModeEnum)
            Me._ProtectionMode = value
            If value = ProtectionModeEnum.IDAuthenticationMode Then
                Me._IDFlg = True
            End If
            Me.OnChangeConfiguration()
        End Set
    End Property

    Friend Property CommandProtect As Command
        Get
            Return Me._CommandProtect
        End Get
        Set(ByVal value As Command)
            Me._CommandProtect = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    Friend Property IDFlg As Boolean
        Get
            Return Me._IDFlg
        End Get
        Set(ByVal value As Boolean)
            Me._IDFlg = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    ''' <summary>
    ''' The settings text reads ID(0) through ID(15), so any list assigned here needs at least
    ''' sixteen bytes.
    ''' </summary>
    Private _ID As List(Of Byte) = New List(Of Byte)(New Byte() {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF})
    Friend Property ID As List(Of Byte)
        Get
            Return Me._ID
        End Get
        Set(ByVal value As List(Of Byte))
            Me._ID = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    Private _Inhibition As Boolean = False
    Friend Property Inhibition As Boolean
        Get
            Return Me._Inhibition
        End Get
        Set(ByVal value As Boolean)
            Me._Inhibition = value
            Me.OnChangeConfiguration()
        End Set
    End Property

    ''' <summary>
    ''' Raised by every property setter.
    ''' </summary>
    Public Event ChangeConfiguration As EventHandler

    Friend Sub New()

        ' All eight OPBT entries refer to this one list, so changing a byte through any entry
        ' changes all eight until Clone gives each entry its own copy.
        Dim opbtBytes As List(Of Byte) = New List(Of Byte)(New Byte() {&HFF, &HFF, &HFF, &HFF})
        ' Goes through the OPBT property, so ChangeConfiguration fires here before the caller
        ' holds the object and can subscribe.
        Me.OPBT = New List(Of List(Of Byte))(New List(Of Byte)() {opbtBytes, opbtBytes, opbtBytes, opbtBytes, opbtBytes, opbtBytes, opbtBytes, opbtBytes})

    End Sub

    ''' <summary>
    ''' Overridable, so a derived class can act on every change before or instead of raising the
    ''' event.
    ''' </summary>
    Protected Overridable Sub OnChangeConfiguration()
        Dim e As EventArgs = New EventArgs()
        RaiseEvent ChangeConfiguration(Me, e)

    End Sub
    ''' <summary>
    ''' クラスの複製を作成します
    ''' </summary>
    ''' <returns></returns>
    Friend Function Clone() As RH850ConfigParameterClass

        ' MemberwiseClone copies fields only: the event's handler list stays shared with the
        ' original, while OPBT, ID and CommandProtect get copies of their own.
        Dim copy = DirectCast(Me.MemberwiseClone(), RH850ConfigParameterClass)
        ' Each inner list is copied separately, so the clone's OPBT entries no longer share one
        ' list with each other or with the original.
        copy._OPBT = _OPBT.Select(Function(b) New List(Of Byte)(b)).ToList()
        copy._ID = New List(Of Byte)(_ID)
        copy._CommandProtect = New Command(_CommandProtect.Erasure, _CommandProtect.Write, _CommandProtect.Read)
        Return copy

    End Function
End Class
