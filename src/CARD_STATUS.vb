''' <summary>
''' Card presence states, with numeric values fixed from zero to three.
''' </summary>
Public Enum CARD_STATUS As Integer
    UNKNOWN = 0
    CARD_FOUND = 1
    CARD_NOT_FOUND = 2
    [ERROR] = 3
End Enum
