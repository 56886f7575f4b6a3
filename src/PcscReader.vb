''' <summary>
''' One PC/SC connection to a card: Connect to a named reader, Transmit APDUs, Disconnect.
''' PC/SC failures are thrown with the text of Pcoin_Data.GetScardErrMsg.
''' </summary>
Public Class PcscReader
    Private _hContext As Integer
    Private _hCard As Integer
    Private _protocol As Integer
    Private _connected As Boolean

    Public Sub New()
    End Sub

    Public ReadOnly Property Connected() As Boolean
        Get
            Return _connected
        End Get
    End Property

    ''' <summary>
    ''' Any earlier connection is closed first; on failure whatever was acquired is released and the
    ''' PC/SC error text is thrown, leaving Connected False.
    ''' </summary>
    Public Sub Connect(ByVal readerName As String)
        Dim retCode As Integer
        Disconnect()
        retCode = SCardEstablishContext(SCARD_SCOPE_USER, 0, 0, _hContext)
        If retCode = SCARD_S_SUCCESS Then
            ' _protocol receives whichever of T0 and T1 was chosen; Transmit passes it back in the
            ' request header.
            retCode = SCardConnect(_hContext, readerName, SCARD_SHARE_SHARED, SCARD_PROTOCOL_T0 Or SCARD_PROTOCOL_T1, _hCard, _protocol)
        End If
        If retCode <> SCARD_S_SUCCESS Then
            Disconnect()
            Throw New Exception(Pcoin_Data.GetScardErrMsg(retCode))
        End If
        _connected = True
    End Sub

    Public Function Transmit(ByVal apdu() As Byte) As Byte()
        Dim ioRequest As SCARD_IO_REQUEST
        Dim recv(261) As Byte
        ' In/out: the buffer size going in, the reply length coming back, which ReDim trims to; a
        ' 16-byte block read comes back as 18 bytes ending 90 00.
        Dim recvLength As Integer = recv.Length
        Dim retCode As Integer
        If Not _connected Then Throw New Exception(Pcoin_Data.GetScardErrMsg(&H80100003))
        ioRequest.dwProtocol = _protocol
        ioRequest.cbPciLength = 8
        retCode = SCardTransmit(_hCard, ioRequest, apdu, apdu.Length, IntPtr.Zero, recv, recvLength)
        If retCode <> SCARD_S_SUCCESS Then Throw New Exception(Pcoin_Data.GetScardErrMsg(retCode))
        ReDim Preserve recv(recvLength - 1)
        Return recv
    End Function

    ''' <summary>
    ''' Each step checks its handle and all handles are zeroed, so repeated calls, and the one at
    ''' the top of Connect, release nothing twice.
    ''' </summary>
    Public Sub Disconnect()
        If _connected Then SCardDisconnect(_hCard, SCARD_LEAVE_CARD)
        If _hContext <> 0 Then SCardReleaseContext(_hContext)
        _connected = False
        _hCard = 0
        _hContext = 0
    End Sub
End Class

Public Class TransmitApduEventArg
    Inherits EventArgs
    Public data() As Byte

    Public Sub New(ByVal data() As Byte)
        Me.data = data
    End Sub
End Class
