' Stand-in for the SrCardReader card-data library: CardReader.BuildCardDataJson, which gives the
' block data written when a member card is issued, as rows of 32-hex-digit (16-byte) cells.
Namespace Global.SrCardReader
    Public Class CardReader
        ''' <summary>
        ''' cardKey is 4 hex digits of store and 6 of card number. Returns 4 rows, parsed by the
        ''' callers as cells (row, column): (0,1) card-number block starting with cardKey,
        ''' (1,2) ID block FFFF + cardKey, (2,0) deposit as a value block of 0 for block 8,
        ''' (3,0) member block "FU" + cardKey in ASCII. Blocks are padded with FF.
        ''' </summary>
        Public Shared Function BuildCardDataJson(ByVal cardKey As String) As String
            Dim key As String = Right("0000000000" & UCase(Trim(cardKey)), 10)
            Dim member As String = ""
            Dim c As Char
            For Each c In "FU" & key
                member = member & Hex(AscW(c))
            Next
            Return "[[""" & key & """,""" & Block(key) & """],[""" & Left(key, 4) & """,""" & Right(key, 6) & """,""" & Block("FFFF" & key) & _
                """],[""00000000FFFFFFFF0000000008F708F7""],[""" & Block(member) & """]]"
        End Function

        Private Shared Function Block(ByVal hexDigits As String) As String
            Return Left(hexDigits & New String("F"c, 32), 32)
        End Function
    End Class
End Namespace
