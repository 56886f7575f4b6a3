Namespace Mifare_Change_Key
    ''' <summary>
    ''' ACR1281U-C1 key commands over a connected PcscReader: load a key into the reader (FF 82) and
    ''' authenticate a MIFARE Classic block with it (FF 86). True when the reader answers 90 00.
    ''' </summary>
    Public Class Acr1281UC1
        Private _reader As PcscReader

        Public Sub New(ByVal reader As PcscReader)
            _reader = reader
        End Sub

        Public Function LoadAuthKey(ByVal keyStructure As KEY_STRUCTURE, ByVal keyNumber As Byte, ByVal key() As Byte) As Boolean
            Dim apdu(10) As Byte
            apdu(0) = &HFF
            apdu(1) = &H82
            apdu(2) = keyStructure
            apdu(3) = keyNumber
            apdu(4) = 6
            Array.Copy(key, 0, apdu, 5, 6)
            Return Succeeded(_reader.Transmit(apdu))
        End Function

        Public Function Authenticate(ByVal blockNumber As Byte, ByVal keyType As KEYTYPES, ByVal keyNumber As Byte) As Boolean
            Return Succeeded(_reader.Transmit(New Byte() {&HFF, &H86, 0, 0, 5, 1, 0, blockNumber, keyType, keyNumber}))
        End Function

        Private Function Succeeded(ByVal response() As Byte) As Boolean
            Dim n As Integer = response.Length
            Return n >= 2 AndAlso response(n - 2) = &H90 AndAlso response(n - 1) = 0
        End Function
    End Class
End Namespace
