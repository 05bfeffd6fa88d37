''' <summary>
''' EraseMode_t values are pinned to 0 and 1, so reordering its members keeps them.
''' </summary>
Public Module MSPEnums

    ''' <summary> Type of erase the user code. </summary>
    Public Enum EraseMode_t
        ''' <summary> Reset to factory roles(suggested). </summary>
        FactoryReset = 0
        ''' <summary> Erase specific bank. </summary>
        Bank = 1
    End Enum
 
End Module

Public Interface IConfig
    Sub Reload()
End Interface

Public Interface IIdInit
    Sub IdInit()
End Interface
