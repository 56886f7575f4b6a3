''' <summary>
''' MIFARE Classic block read (FF B0) and write (FF D6) through a connected PcscReader. The sector
''' must be authenticated first (Acr1281UC1.Authenticate).
''' </summary>
Public Class MifareClassic
    Private _reader As PcscReader

    Public Sub New(ByVal reader As PcscReader)
        _reader = reader
    End Sub

    Public Function ReadBlock(ByVal blockNumber As Byte, ByVal length As Byte) As Byte()
        Dim response() As Byte = Send(New Byte() {&HFF, &HB0, 0, blockNumber, length})
        ReDim Preserve response(response.Length - 3)
        Return response
    End Function

    Public Sub WriteBlock(ByVal blockNumber As Byte, ByVal data() As Byte)
        Dim apdu(4 + data.Length) As Byte
        apdu(0) = &HFF
        apdu(1) = &HD6
        apdu(3) = blockNumber
        apdu(4) = data.Length
        data.CopyTo(apdu, 5)
        Send(apdu)
    End Sub

    ' Sends the APDU and throws unless the card answers 90 00; returns the whole response.
    Private Function Send(ByVal apdu() As Byte) As Byte()
        Dim response() As Byte = _reader.Transmit(apdu)
        Dim n As Integer = response.Length
        If n < 2 OrElse response(n - 2) <> &H90 OrElse response(n - 1) <> 0 Then
            Throw New Exception("Block " & apdu(3) & ": card answered " & BitConverter.ToString(response, Math.Max(n - 2, 0)).Replace("-", " "))
        End If
        Return response
    End Function
End Class
