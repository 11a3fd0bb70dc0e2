''' <summary>
''' Common definitions shared by every module and form: return codes, get/save modes and the
''' small conversion and string helpers.
''' </summary>
Public Module basComm

    ''' <summary>Result of the p-functions. ok must stay 0: an unset result reads as ok.</summary>
    Public Enum eRetCode
        ok = 0
        failed
        none
    End Enum

    ''' <summary>Whether a Get/Save routine reads (eGet) or writes (eSave) its settings.</summary>
    Public Enum eGetSave
        eGet = 0
        eSave
    End Enum

    Public pRetVal As eRetCode
    Public pRetMsgBox As MsgBoxResult

End Module
