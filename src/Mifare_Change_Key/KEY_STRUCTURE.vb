Namespace Mifare_Change_Key
''' <summary>
''' The key structure byte value being used while loading authentication key
''' </summary>
''' <remarks></remarks>
Public Enum KEY_STRUCTURE As Integer
    ''' <summary>
    ''' Value 0 is the enum default, so an unset field loads a volatile key.
    ''' </summary>
    VOLATILE = &H0
    NON_VOLATILE = &H20
End Enum
End Namespace
