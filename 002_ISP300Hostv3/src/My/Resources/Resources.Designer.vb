Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ISP300Host_v3.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Message_AddressMismatch() As String
            Get
                Return ResourceManager.GetString("Message_AddressMismatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_AlreadyOpened() As String
            Get
                Return ResourceManager.GetString("Message_AlreadyOpened", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_AlreadyProgramRunning() As String
            Get
                Return ResourceManager.GetString("Message_AlreadyProgramRunning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CannotEraseOnThrough() As String
            Get
                Return ResourceManager.GetString("Message_CannotEraseOnThrough", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CannotErasePage() As String
            Get
                Return ResourceManager.GetString("Message_CannotErasePage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CannotRead() As String
            Get
                Return ResourceManager.GetString("Message_CannotRead", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CannotVerifyOnThrough() As String
            Get
                Return ResourceManager.GetString("Message_CannotVerifyOnThrough", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CannotVerifyPage() As String
            Get
                Return ResourceManager.GetString("Message_CannotVerifyPage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CannotWrite() As String
            Get
                Return ResourceManager.GetString("Message_CannotWrite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CheckSumError() As String
            Get
                Return ResourceManager.GetString("Message_CheckSumError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_ClosingHandleInFault() As String
            Get
                Return ResourceManager.GetString("Message_ClosingHandleInFault", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CommunicationError() As String
            Get
                Return ResourceManager.GetString("Message_CommunicationError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CPUDataFileNotFound() As String
            Get
                Return ResourceManager.GetString("Message_CPUDataFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_CPUNotFound() As String
            Get
                Return ResourceManager.GetString("Message_CPUNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_DataFileNotFound() As String
            Get
                Return ResourceManager.GetString("Message_DataFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_DataSumError() As String
            Get
                Return ResourceManager.GetString("Message_DataSumError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_DividerDataFileNotFound() As String
            Get
                Return ResourceManager.GetString("Message_DividerDataFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_ErasingAllMemory() As String
            Get
                Return ResourceManager.GetString("Message_ErasingAllMemory", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FileDataError() As String
            Get
                Return ResourceManager.GetString("Message_FileDataError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FileNotFound() As String
            Get
                Return ResourceManager.GetString("Message_FileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FileOpenError() As String
            Get
                Return ResourceManager.GetString("Message_FileOpenError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FlashMemoryCapacityIsShort() As String
            Get
                Return ResourceManager.GetString("Message_FlashMemoryCapacityIsShort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FlashMemoryError() As String
            Get
                Return ResourceManager.GetString("Message_FlashMemoryError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FlashMemoryFull() As String
            Get
                Return ResourceManager.GetString("Message_FlashMemoryFull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_ISP300NotFound() As String
            Get
                Return ResourceManager.GetString("Message_ISP300NotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_OutOfAddressArea() As String
            Get
                Return ResourceManager.GetString("Message_OutOfAddressArea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_PClockIsZero() As String
            Get
                Return ResourceManager.GetString("Message_PClockIsZero", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_ProcessError() As String
            Get
                Return ResourceManager.GetString("Message_ProcessError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_SerialMemoryError() As String
            Get
                Return ResourceManager.GetString("Message_SerialMemoryError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_TransferAbort() As String
            Get
                Return ResourceManager.GetString("Message_TransferAbort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_TransferError() As String
            Get
                Return ResourceManager.GetString("Message_TransferError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_UserFileNotFound() As String
            Get
                Return ResourceManager.GetString("Message_UserFileNotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_VerifyAbort() As String
            Get
                Return ResourceManager.GetString("Message_VerifyAbort", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_VerifyError() As String
            Get
                Return ResourceManager.GetString("Message_VerifyError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_VerifyOK() As String
            Get
                Return ResourceManager.GetString("Message_VerifyOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_VerifyRxError() As String
            Get
                Return ResourceManager.GetString("Message_VerifyRxError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_VerifyTxError() As String
            Get
                Return ResourceManager.GetString("Message_VerifyTxError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_VISP200DLLNotFound() As String
            Get
                Return ResourceManager.GetString("Message_VISP200DLLNotFound", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
