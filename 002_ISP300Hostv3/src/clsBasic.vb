''' <summary>
''' Holds the host's serializable basic settings: the loaded file and its display name, a default
''' directory, a page number, an unused-byte value, save name and path, and two clsBasicSub sets
''' selected alongside a V2 flag. Each underscore-suffixed property only reads or writes its
''' matching public field and carries UserScopedSettingAttribute, so callers reach the same state
''' either through the fields or through the setting properties. clsBasicSub repeats this
''' field-plus-wrapper pattern for frequency, divider, index and CPU-name values.
''' </summary>
<Serializable()> Public Class clsBasic

    Public FileName As String = "" '読み込んだファイル名(フルパス)
    Public FileNameDisp As String = "" 'ファイル名（表示用）
    Public DirDefault As String = "C:\"
    Public flgV2 As Boolean = False
    ''' <summary>
    ''' confV2 and confV3 each start as their own clsBasicSub instance, so neither is Nothing until
    ''' a setter replaces it; the confV2_ and confV3_ setters store the reference they are given.
    ''' </summary>
    Public confV2 As New clsBasicSub()
    Public confV3 As New clsBasicSub()

    Public Page As Short = 0
    ''' <summary>
    ''' The field is an Integer but is exposed through the Byte property UnusedByte_. The default
    ''' &amp;HFF is 255, the largest Byte value, and the getter's narrowing conversion needs the
    ''' field to stay within 0 to 255.
    ''' </summary>
    Public UnusedByte As Integer = &HFF


#If True Then
    '2012/10/05 config保存用変数
    <Configuration.UserScopedSettingAttribute()> _
    Public Property Config As New ConfigSaveClass()
#End If


    ''' <summary>
    ''' SaveFileName, SaveFilePath and flgCHKALL have no wrapper properties here, so they are not
    ''' exposed as setting properties the way the other fields are.
    ''' </summary>
    Public SaveFileName As String = ""
    Public SaveFilePath As String = ""
    Public flgCHKALL As Boolean = False



    <Configuration.UserScopedSettingAttribute()> _
    Public Property flgV2_ As Boolean
        Get
            Return flgV2
        End Get
        Set(ByVal value As Boolean)
            flgV2 = value
        End Set
    End Property

    <Configuration.UserScopedSettingAttribute()> _
    Public Property confV2_ As clsBasicSub
        Get
            Return confV2
        End Get
        Set(value As clsBasicSub)
            confV2 = value
        End Set
    End Property

    <Configuration.UserScopedSettingAttribute()> _
    Public Property confV3_ As clsBasicSub
        Get
            Return confV3
        End Get
        Set(value As clsBasicSub)
            confV3 = value
        End Set
    End Property


    <Configuration.UserScopedSettingAttribute()> _
    Public Property FileName_ As String
        Get
            Return FileName
        End Get
        Set(ByVal value As String)
            FileName = value
        End Set
    End Property

    <Configuration.UserScopedSettingAttribute()> _
    Public Property FileNameDisp_ As String
        Get
            Return FileNameDisp
        End Get
        Set(ByVal value As String)
            FileNameDisp = value
        End Set
    End Property

    <Configuration.UserScopedSettingAttribute()> _
    Public Property DirDefault_ As String
        Get
            Return DirDefault
        End Get
        Set(ByVal value As String)
            DirDefault = value
        End Set
    End Property

    ''' <summary>
    ''' The property is named PageCurrent_ but wraps the field Page, so the setting name and the
    ''' field name refer to one shared value.
    ''' </summary>
    <Configuration.UserScopedSettingAttribute()> _
    Public Property PageCurrent_ As Short
        Get
            Return Page
        End Get
        Set(ByVal value As Short)
            Page = value
        End Set
    End Property
    <Configuration.UserScopedSettingAttribute()> _
    Public Property UnusedByte_ As Byte
        Get
            Return UnusedByte
        End Get
        Set(ByVal value As Byte)
            UnusedByte = value
        End Set
    End Property

End Class


''' <summary>
''' Each instance holds one settings set. Pdiv defaults to 1, while the other numbers default to 0
''' and CPUName defaults to an empty string.
''' </summary>
<Serializable()> Public Class clsBasicSub
    Public Freq As Single = 0.0
    Public Pdiv As Short = 1
    Public IndexIF As Integer = 0
    Public IndexFam As Integer = 0
    Public IndexCPU As Integer = 0
    Public CPUName As String = ""

    <Configuration.UserScopedSettingAttribute()> _
    Public Property Freq_() As Single
        Get
            Return Freq
        End Get
        Set(value As Single)
            Freq = value
        End Set
    End Property
    <Configuration.UserScopedSettingAttribute()> _
    Public Property Pdiv_() As Short
        Get
            Return Pdiv
        End Get
        Set(value As Short)
            Pdiv = value
        End Set
    End Property

    <Configuration.UserScopedSettingAttribute()> _
    Public Property IndexIF_() As Integer
        Get
            Return IndexIF
        End Get
        Set(value As Integer)
            IndexIF = value
        End Set
    End Property
    <Configuration.UserScopedSettingAttribute()> _
    Public Property IndexFam_() As Integer
        Get
            Return IndexFam
        End Get
        Set(value As Integer)
            IndexFam = value
        End Set
    End Property
    <Configuration.UserScopedSettingAttribute()> _
    Public Property IndexCPU_() As Integer
        Get
            Return IndexCPU
        End Get
        Set(value As Integer)
            IndexCPU = value
        End Set
    End Property
    <Configuration.UserScopedSettingAttribute()> _
    Public Property CPUName_() As String
        Get
            Return CPUName
        End Get
        Set(value As String)
            CPUName = value
        End Set
    End Property

End Class
