''' <summary>
''' Holds RL78 protection settings in two forms. RL78ProtCClass is a serializable record whose Disp
''' structure keeps flags, two-byte address pairs, a 10-byte ID and a 13-byte EXOP list.
''' RL78ProtCConfigParameterClass keeps the same values behind properties whose setters raise
''' ChangeConfiguration on each assignment. Both start from matching defaults: flags False, address
''' bytes 0x00, and ID and EXOP bytes 0xFF. IdInit clears only the ID part of the record, and Clone
''' gives the parameter class a copy with its own byte lists.
''' </summary>
<Serializable()>
Public Class RL78ProtCClass
    Inherits ConfigBase
    Implements IIdInit

    ' RL78 setting
    Public ConfEnable As Boolean

#Region "Class operation display"

    ''' <summary>
    ''' Disp is a structure, so assigning it to another variable copies its booleans, but the List
    ''' fields in the copy still refer to the same lists.
    ''' </summary>
    <Serializable()>
    Public Structure RL78ProtCConfDisp
        Public AllErase As Boolean
        Public FSWFlg As Boolean
        Public FRPFlg As Boolean
        Public SCRFlg As Boolean
        Public EOPFlg As Boolean
        Public FSWS As List(Of Byte)
        Public FSWE As List(Of Byte)
        Public FSWC As Boolean
        Public FSPR As Boolean
        Public FRPS As List(Of Byte)
        Public FRPE As List(Of Byte)
        Public SWPR As Boolean
        Public IDEN As Boolean
        Public Id As List(Of Byte)
        Public SEPR As Boolean
        Public WRPR As Boolean
        Public BTPR As Boolean
        Public IFPR As Boolean
        Public EXOP As List(Of Byte)
        Public CMPR As Boolean
    End Structure
    Public Disp As RL78ProtCConfDisp

#End Region

    Public Sub New()

        ConfEnable = False
        Disp.AllErase = False
        Disp.FSWFlg = False
        Disp.FRPFlg = False
        Disp.SCRFlg = False
        Disp.EOPFlg = False
        ' Start and end addresses are two-byte lists, zero by default, matching the defaults of
        ' the parameter class.
        Disp.FSWS = New List(Of Byte) From {&H0, &H0}
        Disp.FSWE = New List(Of Byte) From {&H0, &H0}
        Disp.FSWC = False
        Disp.FSPR = False
        Disp.FRPS = New List(Of Byte) From {&H0, &H0}
        Disp.FRPE = New List(Of Byte) From {&H0, &H0}
        Disp.SWPR = False
        Disp.IDEN = False
        ' The ID list has 10 bytes and EXOP below has 13, both filled with 0xFF. IdInit recreates
        ' the ID list at the same length.
        Disp.Id = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
        Disp.SEPR = False
        Disp.WRPR = False
        Disp.BTPR = False
        Disp.IFPR = False
        Disp.EXOP = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
        Disp.CMPR = False
    End Sub

    ''' <summary>
    ''' Clears IDEN and gives Disp a new 10-byte ID list of 0xFF. Every other setting, including
    ''' ConfEnable, is kept.
    ''' </summary>
    Public Sub IdInit() Implements IIdInit.IdInit
        Disp.IDEN = False
        Disp.Id = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
    End Sub

End Class

Friend Class RL78ProtCConfigParameterClass

    ''' <summary>
    ''' Raised by every setter, including the list setters. Changing bytes inside an existing list,
    ''' such as FSWS(0), does not raise it, because no setter runs.
    ''' </summary>
    Public Event ChangeConfiguration As EventHandler

#Region "Setting parameter"

    Friend Property AllErase As Boolean
        Get
            Return _AllErase
        End Get
        Set(ByVal Value As Boolean)
            _AllErase = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _AllErase As Boolean = False


    Friend Property ConfEnable As Boolean
        Get
            Return _ConfEnable
        End Get
        Set(ByVal Value As Boolean)
            _ConfEnable = Value
            OnChangeConfiguration()
        End Set
    End Property
    ''' <summary>
    ''' ConfEnable sits among the setting properties here, while RL78ProtCClass keeps it outside
    ''' Disp.
    ''' </summary>
    Private _ConfEnable As Boolean = False

    Friend Property FSWFlg As Boolean       ' Flashshield window setting data
        Get
            Return _FSWFlg
        End Get
        Set(ByVal Value As Boolean)
            _FSWFlg = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _FSWFlg As Boolean = False

    ''' <summary>
    ''' The getter hands out the stored list itself, so a caller that edits it changes this object's
    ''' value without any event. Assign a new list to have the change reported.
    ''' </summary>
    Friend Property FSWS As List(Of Byte)               ' FLASHSHIELD Window Start Address
        Get
            Return _FSWS
        End Get
        Set(ByVal Value As List(Of Byte))
            _FSWS = Value
            OnChangeConfiguration()
        End Set
    End Property
    ''' <summary>
    ''' The constructor replaces this initial list with a list of its own, so each instance ends up
    ''' with the list created in the constructor.
    ''' </summary>
    Private _FSWS As List(Of Byte) = New List(Of Byte) From {&H0, &H0}

    Friend Property FSWE As List(Of Byte)               ' FLASHSHIELD Window End Address
        Get
            Return _FSWE
        End Get
        Set(ByVal Value As List(Of Byte))
            _FSWE = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _FSWE As List(Of Byte) = New List(Of Byte) From {&H0, &H0}

    Friend Property FSWC As Boolean                                     ' FLASHSHIELD Window Clear
        Get
            Return _FSWC
        End Get
        Set(ByVal Value As Boolean)
            _FSWC = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _FSWC As Boolean = False


    Friend Property FSPR As Boolean        ' Flash shield Window Protect setting data
        Get
            Return _FSPR
        End Get
        Set(ByVal Value As Boolean)
            _FSPR = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _FSPR As Boolean = False

    Friend Property FRPFlg As Boolean ' Flash shield Window Protect setting data
        Get
            Return _FRPFlg
        End Get
        Set(ByVal Value As Boolean)
            _FRPFlg = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _FRPFlg As Boolean = False

    Friend Property FRPS As List(Of Byte)        ' Flash shield Window Protect Start Address
        Get
            Return _FRPS
        End Get
        Set(ByVal Value As List(Of Byte))
            _FRPS = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _FRPS As List(Of Byte) = New List(Of Byte) From {&H0, &H0}

    Friend Property FRPE As List(Of Byte)        ' Flash shield Window Protect End Address
        Get
            Return _FRPE
        End Get
        Set(ByVal Value As List(Of Byte))
            _FRPE = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _FRPE As List(Of Byte) = New List(Of Byte) From {&H0, &H0}

    Friend Property SWPR As Boolean                                      ' Standard Wrote Protect
        Get
            Return _SWPR
        End Get
        Set(ByVal Value As Boolean)
            _SWPR = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _SWPR As Boolean = False

    Friend Property SCRFlg As Boolean
        Get
            Return _SCRFlg
        End Get
        Set(ByVal Value As Boolean)
            _SCRFlg = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _SCRFlg As Boolean = False

    Friend Property IDEN As Boolean                                       ' ID
        Get
            Return _IDEN
        End Get
        Set(ByVal Value As Boolean)
            _IDEN = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _IDEN As Boolean = False

    ''' <summary>
    ''' Defaults to 10 bytes of 0xFF, the same length RL78ProtCClass uses. The setter takes any list
    ''' without checking, including one of another length or Nothing.
    ''' </summary>
    Friend Property Id As List(Of Byte)                  ' ID data
        Get
            Return _Id
        End Get
        Set(ByVal Value As List(Of Byte))
            _Id = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _Id As List(Of Byte) = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    Friend Property SEPR As Boolean                                       ' Security
        Get
            Return _SEPR
        End Get
        Set(ByVal Value As Boolean)
            _SEPR = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _SEPR As Boolean = False

    Friend Property WRPR As Boolean                                 ' command protection
        Get
            Return _WRPR
        End Get
        Set(ByVal Value As Boolean)
            _WRPR = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _WRPR As Boolean = False

    Friend Property BTPR As Boolean                                 ' blockenakusyo
        Get
            Return _BTPR
        End Get
        Set(ByVal Value As Boolean)
            _BTPR = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _BTPR As Boolean = False

    Friend Property IFPR As Boolean                                 ' Programming
        Get
            Return _IFPR
        End Get
        Set(ByVal Value As Boolean)
            _IFPR = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _IFPR As Boolean = False

    Friend Property EOPFlg As Boolean
        Get
            Return _EOPFlg
        End Get
        Set(ByVal Value As Boolean)
            _EOPFlg = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _EOPFlg As Boolean = False

    Friend Property EXOP As List(Of Byte)
        Get
            Return _EXOP
        End Get
        Set(ByVal Value As List(Of Byte))
            _EXOP = Value
            OnChangeConfiguration()
        End Set
    End Property
    ''' <summary>
    ''' Thirteen bytes of 0xFF by default, matching the EXOP default of RL78ProtCClass.
    ''' </summary>
    Private _EXOP As List(Of Byte) = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    Friend Property CMPR As Boolean
        Get
            Return _CMPR
        End Get
        Set(ByVal Value As Boolean)
            _CMPR = Value
            OnChangeConfiguration()
        End Set
    End Property
    Private _CMPR As Boolean = False

#End Region

    ' Constructor
    Friend Sub New()
        ' Each of these 21 assignments goes through a setter and raises ChangeConfiguration, but
        ' no caller can have attached a handler yet, so none of them reaches a listener. The lists
        ' are new instances, separate from those made by the field initializers.
        ConfEnable = False
        AllErase = False
        FSWFlg = False
        FRPFlg = False
        SCRFlg = False
        EOPFlg = False
        FSWS = New List(Of Byte) From {&H0, &H0}
        FSWE = New List(Of Byte) From {&H0, &H0}
        FSWC = False
        FSPR = False
        FRPS = New List(Of Byte) From {&H0, &H0}
        FRPE = New List(Of Byte) From {&H0, &H0}
        SWPR = False
        IDEN = False
        Id = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
        SEPR = False
        WRPR = False
        BTPR = False
        IFPR = False
        EXOP = New List(Of Byte) From {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
        CMPR = False
    End Sub

    ''' <summary>
    ''' Overridable, so a derived class can add work to each change. An override that skips the base
    ''' call stops the event from being raised.
    ''' </summary>
    Protected Overridable Sub OnChangeConfiguration()
        Dim e As New EventArgs()
        RaiseEvent ChangeConfiguration(Me, e)
    End Sub

    ''' <summary>
    ''' The copy shares the handler list with the original, so setting a property on the copy
    ''' runs the original's handlers; each List(Of Byte) is copied, so editing FSWS bytes in place
    ''' on one does not show on the other.
    ''' </summary>
    Friend Function Clone() As RL78ProtCConfigParameterClass
        ' The booleans come across by value, and no setter runs, so making the copy raises no
        ' event.
        Dim copy As RL78ProtCConfigParameterClass = MemberwiseClone()
        ' Each List(Of Byte) field needs its own copy line here. A list field added later but left
        ' out would stay shared between copy and original.
        copy._FSWS = New List(Of Byte)(_FSWS) : copy._FSWE = New List(Of Byte)(_FSWE)
        copy._FRPS = New List(Of Byte)(_FRPS) : copy._FRPE = New List(Of Byte)(_FRPE)
        copy._Id = New List(Of Byte)(_Id) : copy._EXOP = New List(Of Byte)(_EXOP)
        Return copy
    End Function

End Class
