Namespace Global.DRAVANIX.Common
    ''' <summary>Which record SelectOne loads: the current key, the next one or the previous one.</summary>
    Public Enum DRAVANIXRecStatus
        CurrentRecord
        NextRecord
        PreviousRecord
        PrevRecord = PreviousRecord
    End Enum
End Namespace
