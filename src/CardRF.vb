Imports ALDERIX.Mifare_Change_Key

''' <summary>
''' Mode argument of RF_Read. CardCode reads the three data blocks of a sector.
''' </summary>
Public Enum e_SelMode As Integer
    CardCode = 3
End Enum

''' <summary>
''' MIFARE Classic 1K access on the RF (PC/SC) reader, shared by the screens. A screen's InitReader
''' sets RfReaderName. Every call connects, authenticates the sector with the key given as text
''' ("C8 E3 95 55 11 27", tried as key A, then key B), does its work and disconnects. A failure
''' of any kind gives "ERROR"; nothing throws.
''' </summary>
Public Module CardRF
    Public RfReaderName As String

    Private Function RfKey(ByVal key As String) As Byte()
        Dim h As String = Replace(key, " ", "")
        Dim k(5) As Byte
        For i As Integer = 0 To 5
            k(i) = CByte("&H" & Mid(h, 2 * i + 1, 2))
        Next
        Return k
    End Function

    ' Connects and authenticates the sector; False when the key fits neither as A nor as B.
    Private Function RfOpen(ByVal r As PcscReader, ByVal key As String, ByVal sector As Integer) As Boolean
        r.Connect(RfReaderName)
        Dim acr As New Acr1281UC1(r)
        Dim blk As Byte = CByte(sector * 4)
        If Not acr.LoadAuthKey(KEY_STRUCTURE.VOLATILE, 0, RfKey(key)) Then Return False
        Return acr.Authenticate(blk, KEYTYPES.ACR122_KEYTYPE_A, 0) OrElse acr.Authenticate(blk, KEYTYPES.ACR122_KEYTYPE_B, 0)
    End Function

    Private Sub RfClose(ByVal r As PcscReader)
        Try
            r.Disconnect()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads the sector's three data blocks: "48,b0,b1,…,b47" in decimal. The leading field is
    ''' the byte count; callers skip it, so SelData field k is byte k - 2.
    ''' </summary>
    Public Function RF_Read(ByVal key As String, ByVal sector As Integer, ByVal mode As Integer) As String
        Dim r As New PcscReader
        Try
            If Not RfOpen(r, key, sector) Then Return "ERROR"
            Dim mc As New MifareClassic(r)
            Dim s As String = "48"
            For b As Integer = 0 To 2
                Dim d() As Byte = mc.ReadBlock(CByte(sector * 4 + b), 16)
                For i As Integer = 0 To 15
                    s &= "," & d(i)
                Next
            Next
            Return s
        Catch
            Return "ERROR"
        Finally
            RfClose(r)
        End Try
    End Function

    ''' <summary>
    ''' Writes the decimal values from firstBlock on, 16 to a block, the last block padded with 0.
    ''' A write that would reach the sector trailer is refused. "OK" or "ERROR".
    ''' </summary>
    Public Function Write_Sector(ByVal key As String, ByVal sector As Integer, ByVal firstBlock As Integer, ByVal csv As String) As String
        Dim r As New PcscReader
        Try
            Dim v() As String = Split(csv, ",")
            Dim n As Integer = (v.Length + 15) \ 16
            If firstBlock \ 4 <> sector Or firstBlock + n - 1 >= sector * 4 + 3 Then Return "ERROR"
            Dim data(n * 16 - 1) As Byte
            For i As Integer = 0 To v.Length - 1
                data(i) = CByte(Val(v(i)))
            Next
            If Not RfOpen(r, key, sector) Then Return "ERROR"
            Dim mc As New MifareClassic(r)
            For b As Integer = 0 To n - 1
                Dim blk(15) As Byte
                Array.Copy(data, b * 16, blk, 0, 16)
                mc.WriteBlock(CByte(firstBlock + b), blk)
            Next
            Return "OK"
        Catch
            Return "ERROR"
        Finally
            RfClose(r)
        End Try
    End Function

    ''' <summary>
    ''' Writes the purse from the sector's first block. The 30 values fill two blocks, so the
    ''' third block (member-number copy) is left alone. "OK" or "ERROR".
    ''' </summary>
    Public Function RF_Write(ByVal key As String, ByVal sector As Integer, ByVal csv As String) As String
        Return Write_Sector(key, sector, sector * 4, csv)
    End Function

    ''' <summary>
    ''' Re-keys the sector: its trailer gets newKey as key A and key B, and keeps the card's own
    ''' access bits. "OK" or "ERROR".
    ''' </summary>
    Public Function Change_ID(ByVal oldKey As String, ByVal newKey As String, ByVal sector As Integer) As String
        Dim r As New PcscReader
        Try
            Dim k() As Byte = RfKey(newKey)
            If Not RfOpen(r, oldKey, sector) Then Return "ERROR"
            Dim mc As New MifareClassic(r)
            Dim t As Byte = CByte(sector * 4 + 3)
            Dim cur() As Byte = mc.ReadBlock(t, 16)
            Dim blk(15) As Byte
            Array.Copy(k, 0, blk, 0, 6)
            Array.Copy(cur, 6, blk, 6, 4)
            Array.Copy(k, 0, blk, 10, 6)
            mc.WriteBlock(t, blk)
            Return "OK"
        Catch
            Return "ERROR"
        Finally
            RfClose(r)
        End Try
    End Function
End Module
