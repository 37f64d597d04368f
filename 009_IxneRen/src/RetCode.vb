' The return codes of the Metastock lookups (GetLastTickInformation and the like return 0 on success).
Public Enum RetCode
    EXC_SUCCESS = 0
End Enum
