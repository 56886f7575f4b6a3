''' <summary>
''' Value block operations: store, increment, decrement, numbered zero to two.
''' </summary>
Public Enum VALUEBLOCKOPERATION As Integer
    STORE = 0
    INCREMENT = 1
    DECREMENT = 2
End Enum
