' Stand-in for the EziWebFP library's EziCommand codes: the command bytes sent to the IC card
' reader (the twin forms send the same values as literals).
Namespace Global.EziWebFP
    Public Enum EziCommand As Integer
        RDCard = 70
        ReadyCancel = 74
        REyeCatcher = 82
    End Enum
End Namespace
