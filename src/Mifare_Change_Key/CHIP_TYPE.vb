' Card chip families, numbered from zero (unknown) to three.
Namespace Mifare_Change_Key
Public Enum CHIP_TYPE As Integer
    UNKNOWN = 0
    MIFARE_1K = 1
    MIFARE_4K = 2
    MIFARE_ULTRALIGHT = 3
End Enum
End Namespace
