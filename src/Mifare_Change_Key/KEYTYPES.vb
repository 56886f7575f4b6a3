Namespace Mifare_Change_Key
''' <summary>
''' Types of available keys while performing authentication
''' </summary>
''' <remarks></remarks>
Public Enum KEYTYPES As Integer
    ''' <summary>
    ''' 0x60 and 0x61 are the Mifare Classic authenticate command codes for key A and key B.
    ''' </summary>
    ACR122_KEYTYPE_A = &H60
    ACR122_KEYTYPE_B = &H61
End Enum
End Namespace
