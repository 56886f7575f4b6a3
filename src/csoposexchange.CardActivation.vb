Imports System.IO.Ports
Imports System.Data.Odbc
Imports SrCardReader
Imports QRCoder
Imports System.Security.Cryptography
Imports EZWeb
Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activates a member card that is on the RF reader, in a fixed order. It reads sectors 5 and 6
    ''' with the ViPIDSTR key and checks the member number, status and earlier activation. It
    ''' derives the new card numbers, writes sectors 0 to 4 and re-keys them. It then writes sector
    ''' 6 and updates the cardno and member rows in the PCOINStr database, moves paper tickets in
    ''' the WinGiftStr database, and updates the FunCardStr database. Last, it posts the new numbers
    ''' to HostURL.
    ''' </summary>
    Private Sub ReNewRf_Card()
        Dim CardJson As String = ""
        Dim TmpData2 As String = ""
        Dim VipQrcode As String = ""
        Dim CardData(4, 4) As String
        Dim CardNo As String
        Dim OldCardNo As String
        Dim CardBrano As String
        Dim I, J, K, Flag, N As Integer
        Dim TmpStr, SectorStr, CardMem, CardData5, CardData6 As String
        Dim CardNp As Long
        Dim CardData3, CardData7 As String
        Dim CardStoreNo As Double
        Dim CardNum As Double
        Dim CardPoint As Long
        ' LogDay is built by hand as yyyy-MM-dd. Str puts a leading space on positive numbers, so
        ' each part is trimmed before it is padded, and month 3 becomes "03".
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' Vtime is the year minus 1991 as two hex digits, then the month as one hex digit. A year
        ' 33 past 1991 gives "21", and month 10 gives "A", so Vtime is "21A" and always 3
        ' characters long.
        Dim Vtime As String = Strings.Right("00" & Hex(Val(Mid(LogDay, 1, 4)) - 1991), 2) & Hex(Val(Mid(LogDay, 6, 2)))
        ' LogTime is HH:mm here. Inside the ticket branch it is rebuilt as HH:mm:ss.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
        ' CardData3 is the same day as yyyyMMdd with no separators. It is later written to the
        ' card as a 4-byte number.
        CardData3 = Trim(Str(Year(CDate(LogDay)))) & Strings.Right("00" & Trim(Str(Month(CDate(LogDay)))), 2) & Strings.Right("00" & Trim(Str(DateAndTime.Day(CDate(LogDay)))), 2)
        InsrtMSG.Visible = False
        OldCardNo = ""

        ' Any runtime error, including CardData overflow and database errors, lands at ErrRead,
        ' which clears ProCard and the fields.
        On Error GoTo ErrRead
        ' ProCard blocks re-entry. DoEvents below can let the polling fire again while the card is
        ' half written.
        If ProCard = False Then
            ' The flag is set before the first card access. Every exit path below resets it,
            ' either directly or through ErrRead.
            ProCard = True
            ' Sector 5 holds the member number and the branch code. Only the literal "ERROR"
            ' result counts as a failed read.
            ResData = RF_Read(ViPIDSTR, 5, 3)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
            ' Only member numbers with "0R" or "NR" at positions 2 to 3 are accepted. A blank read
            ' is rejected too.
            If (Mid(memberno.Text, 2, 2) <> "0R" And Mid(memberno.Text, 2, 2) <> "NR") Or Trim(memberno.Text) = "" Then
                _cardPolling.StopPolling()
                MsgBox("卡片非會員卡或FUNd83無法激活使用", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            ' CardBrano is the 4-wide field at offset 3 of sector 5, trimmed. Its length sets the
            ' padding of OldCardNo below.
            CardBrano = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))

            ' Sector 6 holds the status, the store and card numbers, the ticket count and the
            ' member number of an earlier activation.
            ResData = RF_Read(ViPIDSTR, 6, 3)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            ' The 1-wide field at offset 2 of sector 6 must be "C". Any other status rejects the
            ' card before anything is written.
            If Pcoin_Data.SelData("C", ResData, 2, 1) <> "C" Then
                _cardPolling.StopPolling()
                MsgBox("卡片非正常卡無法使用", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            ' If the member number at offset 34 of sector 6 already matches, this card was
            ' reactivated before.
            If memberno.Text = Pcoin_Data.SelData("C", ResData, 34, 12) Then
                _cardPolling.StopPolling()
                MsgBox("卡片重覆激活", MsgBoxStyle.OkOnly, "Error")
                _cardPolling.StopPolling()
                ProCard = False
                Call ClearData()
                Exit Sub
            Else
                ' The number is padded to 7 - (Len(CardBrano) - 3) digits, so OldCardNo is 10
                ' characters whenever CardBrano is 3 to 10 characters long. A 4-character CardBrano
                ' gets 6 digits.
                OldCardNo = CardBrano & Strings.Right("0000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 7 - (Len(CardBrano) - 3))
            End If
            ' CardStoreNo comes from the 2 hex bytes at offset 3. It feeds card_no, member_no and
            ' the storeno key of the cardno table.
            CardStoreNo = CDbl(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2)))
            ' CardNum reads the same 3-byte field that OldCardNo uses. The 8-digit padding does
            ' not change the value once CDbl converts it.
            CardNum = CDbl(Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8))
            ' CardNp is the 3-byte count at offset 11. It becomes newticket in cardno and the
            ' amount moved in the ticket tables.
            CardNp = CLng(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3)))
            CardPoint = CLng(Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4))))
            ' This is 4 hex digits of CardStoreNo (2 bytes) plus 6 hex digits of CardNum (3 bytes).
            ' CardStoreNo 1 and CardNum 255 give "00010000FF".
            CardNo = Strings.Right("0000" & Hex(CardStoreNo), 4) & Strings.Right("000000" & Hex(CardNum), 6)
            card_no.Text = CardNo
            ' This is the same 4 hex digits, then the 3-character Vtime, then a 6-digit random
            ' number from 1 to 999998, for 13 characters.
            member_no.Text = Strings.Right("0000" & Hex(CardStoreNo), 4) & Vtime & Strings.Right(Pcoin_Data.FillChar(6, "0") & Trim(Str(rnd.Next(1, 999999))), 6)
            ' The JSON for the new card is built from the hex card number. The loop below flattens
            ' it into the 5 by 5 CardData grid.
            CardJson = SrCardReader.CardReader.BuildCardDataJson(CardNo)
            ' K is the row, J is the field within the row, and Flag marks that a "]" has just been
            ' seen. For [["a","b"],["c"]] the loop stores CardData(0,0)="a", CardData(0,1)="b",
            ' CardData(1,0)="c" and, from the closing bracket, CardData(2,0)="".
            K = 0 : J = 0 : Flag = 0
            TmpStr = ""
            ' Parsing starts at the second character and drops quotes and "[". A comma ends a
            ' field and "]" ends a row. After a "]", Flag is 2, so the comma between rows only
            ' resets Flag and stores nothing. A row or field past index 4 overflows CardData and
            ' jumps to ErrRead.
            For I = 2 To Len(CardJson)
                Select Case Mid(CardJson, I, 1)
                    Case "["
                    Case "]"
                        Flag = 1 : Flag = Flag + 1
                        If Flag <= 4 Then
                            CardData(K, J) = TmpStr : TmpStr = ""
                            K = K + 1 : J = 0
                        End If
                    Case """"
                    Case ","
                        If Flag = 0 Then
                            ' Debug.Print writes each stored field to the debug output only.
                            ' Release builds drop it.
                            CardData(K, J) = TmpStr : Debug.Print(CStr(K) & "  " & CStr(J) & "   " & TmpStr) : TmpStr = "" : J = J + 1
                        End If : Flag = 0
                    Case Else
                        TmpStr = TmpStr & Mid(CardJson, I, 1)
                End Select
            Next

            ' These four grid cells are the only parsed values the writes use: row 0 field 1, row
            ' 1 field 2, and field 0 of rows 2 and 3.
            CardMem = CardData(0, 1)
            CardData6 = CardData(3, 0)
            CardData5 = CardData(2, 0)
            CardData7 = "32303030313030303033FFFFFFFFFF1F"
            TmpData2 = "733C696168574805C95CD7187C23AEB2"
            VipQrcode = CardData(1, 2)
            ' DoEvents lets the form repaint before the long write sequence. Any re-entry it
            ' allows returns early because ProCard is still True.
            System.Windows.Forms.Application.DoEvents()

            ' All five sectors are written with ViPIDSTR before any key is changed. The Change_ID
            ' calls below re-key sectors 0 to 4, so these writes have to come first.
            If Write_Sector(ViPIDSTR, 0, 1, Pcoin_Data.HexSTR(CardMem & CardMem)) <> "OK" Then
                _cardPolling.StopPolling()
                MsgBox("發卡有誤(A)", MsgBoxStyle.OkOnly, "error") : ProCard = False : Call ClearData() : Exit Sub
            End If

            If Write_Sector(ViPIDSTR, 1, 4, Pcoin_Data.HexSTR(CardMem & CardMem & VipQrcode)) <> "OK" Then
                _cardPolling.StopPolling()
                MsgBox("發卡有誤(B)", MsgBoxStyle.OkOnly, "error") : ProCard = False : Call ClearData() : Exit Sub
            End If

            If Write_Sector(ViPIDSTR, 2, 8, Pcoin_Data.HexSTR(CardData5 & VipQrcode & VipQrcode)) <> "OK" Then
                _cardPolling.StopPolling()
                MsgBox("發卡有誤(C)", MsgBoxStyle.OkOnly, "error") : ProCard = False : Call ClearData() : Exit Sub
            End If

            If Write_Sector(ViPIDSTR, 3, 12, Pcoin_Data.HexSTR(CardMem & CardMem & CardMem)) <> "OK" Then
                _cardPolling.StopPolling()
                MsgBox("發卡有誤(D)", MsgBoxStyle.OkOnly, "error") : ProCard = False : Call ClearData() : Exit Sub
            End If
            ' Sector 4 takes the grid cell from row 3 plus the two fixed hex strings that are
            ' declared above.
            If Write_Sector(ViPIDSTR, 4, 16, Pcoin_Data.HexSTR(CardData6 & TmpData2 & CardData7)) <> "OK" Then
                _cardPolling.StopPolling()
                MsgBox("發卡有誤(E)", MsgBoxStyle.OkOnly, "error") : ProCard = False : Call ClearData() : Exit Sub
            End If
            ' codeB is set before each group of key changes. Sectors 0 to 3 get newViPIDSTR and
            ' sector 4 gets newViPIDSTR2, so codeB is switched before that call.
            codeB = newViPIDSTR
            ' Each Change_ID call takes the current key, the new key and a sector number. Every
            ' key change runs only after all five data writes have returned "OK".
            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 0)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 1)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 2)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            ResData = Change_ID(ViPIDSTR, newViPIDSTR, 3)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            codeB = newViPIDSTR2
            ResData = Change_ID(ViPIDSTR, newViPIDSTR2, 4)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("轉卡有誤", MsgBoxStyle.OkOnly, "error")
                ProCard = False
                Call ClearData()
                Exit Sub
            End If
            ' The loop sums fields 2 to 25, which are the 24 data bytes after the leading "02"
            ' (assuming DecByte(n, …) yields n bytes). Seeding DataChecksum with 2 counts that
            ' lead byte, so the checksum is (2 + sum of the data bytes) Mod 256.
            SectorStr = "02," & CStr(&H43) & "," & Pcoin_Data.DecByte(2, Hex(Val(CardStoreNo))) & "," & Pcoin_Data.DecByte(3, Hex(Val(CardNum))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & &H4E & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & &H31 & "," & Pcoin_Data.DecByte(4, Hex(Val(CardData3))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0)))
            DataChecksum = 2
            For N = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", SectorStr, N, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            ' This is the written form of the checksummed data: the leading "02" is dropped and
            ' the checksum and seven zero bytes are appended. Under the same byte-count assumption
            ' that is 24 + 1 + 7 = 32 bytes, and the next line adds 12 + 4 more, for 48.
            SectorStr = CStr(&H43) & "," & Pcoin_Data.DecByte(2, Hex(Val(CardStoreNo))) & "," & Pcoin_Data.DecByte(3, Hex(Val(CardNum))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & &H4E & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & &H31 & "," & Pcoin_Data.DecByte(4, Hex(Val(CardData3))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & DataChecksum & ",0,0,0,0,0,0,0"
            ' Sector 6 is still written with ViPIDSTR, because only sectors 0 to 4 were re-keyed.
            ' The member number is padded with spaces or cut to exactly 12 characters.
            ResData = Write_Sector(ViPIDSTR, 6, 24, SectorStr & "," & Pcoin_Data.Mem_Data(12, Strings.Left(memberno.Text & Space(12), 12)) & ",0,0,0,0")
            If ResData = "ERROR" Then
                Msg.Text = "發卡有誤"
                MsgBox("發卡有誤...", MsgBoxStyle.OkOnly, "Error") : _cardPolling.StopPolling() : ProCard = False : Call ClearData() : Exit Sub
            End If
            ' The storeno and cardno parameters are the decimal strings of the numbers read from
            ' the card.
            pConn = New OdbcConnection(PCOINStr) : pConn.Open()
            SQL = "Select * from cardno where storeno=? and cardno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
            pConnCom.Parameters.AddWithValue("cardno", CStr(CardNum))
            rs = pConnCom.ExecuteReader()
            ' An existing storeno/cardno row is deleted and re-inserted, so issuedate restarts at
            ' today. storeno and cardno hold decimal forms, while card_no holds the hex form.
            If rs.Read = False Then
                SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) values (?,?,?,?,'N','C',?,?,?,?,?,?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("issuedate", LogDay)
                pConnCom.Parameters.AddWithValue("lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("lasttime", LogTime)
                pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
                pConnCom.Parameters.AddWithValue("cardno", CStr(CardNum))
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("member_no", member_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO & "")
                ' newticket keeps the paper ticket count read from the card, even though that
                ' count is moved out below.
                pConnCom.Parameters.AddWithValue("newticket", CStr(CardNp))
                pConnCom.ExecuteNonQuery()
            Else
                SQL = "delete from cardno where storeno=? and cardno=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
                pConnCom.Parameters.AddWithValue("cardno", CStr(CardNum))
                pConnCom.ExecuteNonQuery()
                SQL = "insert into cardno(issuedate,lastdate,memberno,lasttime,class,cardkind,storeno,cardno,card_no,member_no,lastbrano,newticket) values (?,?,?,?,'N','C',?,?,?,?,?,?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("issuedate", LogDay)
                pConnCom.Parameters.AddWithValue("lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("lasttime", LogTime)
                pConnCom.Parameters.AddWithValue("storeno", CStr(CardStoreNo))
                pConnCom.Parameters.AddWithValue("cardno", CStr(CardNum))
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("member_no", member_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO & "")
                pConnCom.Parameters.AddWithValue("newticket", CStr(CardNp))
                pConnCom.ExecuteNonQuery()
            End If
            ' The reader from the existence check stays open until both branches have run their
            ' commands.
            rs.Close()
            ' The member row is found by the member number read from the card and gets the new hex
            ' card_no and the generated member_no.
            SQL = "update member set card_no=?,member_no=? where memberno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
            pConnCom.Parameters.AddWithValue("member_no", member_no.Text)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.ExecuteNonQuery() : pConn.Close()
            ' Paper tickets move only when CardNp is positive. HANDCARD gets the negative amount
            ' against the old card number, and rfhandcard gets the same amount as e-tickets.
            If Val(CardNp) > 0 Then
                ' Both values are re-read from the clock, and LogTime now includes seconds for the
                ' vtime columns.
                LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
                LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'DE','激活舊卡','T','彩票',?,?,?,?,'*',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", LogDay)
                WinConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
                ' Both ticket rows are keyed by OldCardNo, the branch code plus the padded card
                ' number. They are not keyed by the new hex card_no.
                WinConnCom.Parameters.AddWithValue("cardno", OldCardNo)
                WinConnCom.Parameters.AddWithValue("fntick", CStr(Val(CardNp)))
                WinConnCom.Parameters.AddWithValue("addtick", CStr((-1) * Val(CardNp)))
                ' tTransfer converts the user name, and the result is cut to 10 characters.
                WinConnCom.Parameters.AddWithValue("user", Strings.Left(tTransfer(userlogin.Branch_User), 10))
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
                ' The second row is stamped two seconds later than the first. LogDay and LogTime
                ' keep this later time for the cardno update in the FunCardStr database below.
                Dim VDate As Date = DateAdd("S", 2, Now())
                LogDay = Trim(Str(Year(VDate))) & "-" & Strings.Right("00" & Trim(Str(Month(VDate))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(VDate))), 2)
                LogTime = Strings.Right("00" & Trim(Str(Hour(VDate))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(VDate))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(VDate))), 2)
                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno,member_no) values (?,?,'CO','轉存電子票','T','彩票',?,?,?,?,'*',?,?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", LogDay)
                WinConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("cardno", OldCardNo)
                WinConnCom.Parameters.AddWithValue("fntick", CStr(Val(0)))
                WinConnCom.Parameters.AddWithValue("addtick", CStr(Val(CardNp)))
                WinConnCom.Parameters.AddWithValue("user", Strings.Left(tTransfer(userlogin.Branch_User), 10))
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.Parameters.AddWithValue("member_no", member_no.Text)
                WinConnCom.ExecuteNonQuery()
                WinConn.Close()
            End If

            ' The FunCardStr connection is opened for both member types, because the lastticket
            ' update below runs for "NR" members too.
            FunCardCon = New OdbcConnection(FunCardStr) : FunCardCon.Open()
            ' Only "0R" members have a record in the FunCard member table to copy the birthday
            ' from. "NR" members skip this step.
            If Mid(memberno.Text, 2, 2) = "0R" Then
                SQL = "Select * from member where memberno=?"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                FunCardRs = FunCardConCom.ExecuteReader()
                If FunCardRs.Read() = True Then
                    pConn = New OdbcConnection(PCOINStr) : pConn.Open()
                    ' The birthday goes to the PCOINStr cardno row that was just inserted, matched
                    ' by member number and written as yyyy-MM-dd.
                    SQL = "update cardno set bday=? where memberno=?"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("bday", Format(FunCardRs.Item("birthday"), "yyyy-MM-dd"))
                    pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    pConnCom.ExecuteNonQuery()
                    pConn.Close()
                End If
                FunCardRs.Close()
            End If
            ' The ticket count in this cardno table starts at 0, since the tickets now live on the
            ' new card.
            SQL = "update cardno set lastticket=?,lastdate=?,lasttime=? where memberno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("lastticket", CStr(0))
            FunCardConCom.Parameters.AddWithValue("lastdate", LogDay)
            ' Mid keeps HH:mm whether LogTime holds HH:mm from the start or HH:mm:ss from the
            ' ticket branch.
            FunCardConCom.Parameters.AddWithValue("lasttime", Mid(LogTime, 1, 5))
            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
            FunCardConCom.ExecuteNonQuery() : FunCardCon.Close()
            ' The request body is built by string concatenation. giftcard_no is always sent empty,
            ' and lastbrano is the login branch.
            Txt_Str = "{""method"":""central.renewcardinfo"",""data"":{""memberno"":""" & memberno.Text & """,""member_no"":""" & member_no.Text & """,""card_no"":""" & card_no.Text & """,""giftcard_no"":"""",""lastbrano"":""" & userlogin.Branch_NO & """}}"
            ' The request uses the late-bound MSXML2.ServerXMLHTTP COM object, so its members are
            ' resolved at run time.
            HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
            ' The timeouts are in milliseconds, 10 s each for resolve, connect, send and receive.
            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
            ' The third argument, False, makes the request synchronous.
            HttpClient.Open("POST", HostURL, False)
            HttpClient.setRequestHeader("Content-Type", "application/json")
            PostData = Txt_Str
            HttpClient.send(PostData)
            ' The open call is synchronous, so send has already returned. This loop is a guard
            ' that keeps the form responsive until readyState is 4.
            While HttpClient.readyState <> 4
                System.Windows.Forms.Application.DoEvents()
            End While
            ' The raw response is parsed only for its exstatus field.
            Rec_Data = HttpClient.responseText
            CardJson = Rec_Data
            ' A nonzero exstatus only warns. The card and local records are already updated, so
            ' the card keeps working at this branch.
            If Val(Json("exstatus", CardJson)) <> 0 Then MsgBox("雲端更新失敗,限本店使用", MsgBoxStyle.OkOnly, "Error")

            ' The flag is cleared only after every write and the cloud call have finished.
            ProCard = False
        End If
        ' This is reached after a full run. It is also reached directly when ProCard was already
        ' True on entry.
        _cardPolling.StopPolling()
        MsgBox("激活完成", MsgBoxStyle.OkOnly, "結束")
        Exit Sub
' The handler hides the prompt, clears both busy flags and the three number fields, and asks for
' the card to be placed again.
ErrRead:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False : ProCard = False : CardRD = False
        Msg.Text = "讀卡有誤請重放卡"
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        card_no.Text = "" : memberno.Text = "" : member_no.Text = ""
        ' Any connection left open by the failed step is closed, so the next card opens fresh
        ' ones.
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If FunCardCon IsNot Nothing AndAlso FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()
    End Sub
End Class
