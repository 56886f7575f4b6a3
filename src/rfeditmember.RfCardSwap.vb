' Swaps a member's card for a blank card. RF_Start reads the card on the reader and checks that it
' carries a member number and an unused data block. It takes the next card number from the branch
' table, writes member and balance data to the card, and then calls Change_ID for indexes 0 to 4.
' Next it records the swap over three ODBC connections: the branch stock count, the old and new
' card and member rows in PCOIN and VIPCARD, a MEMPROMO entry, and the links in exgcard and
' subpaybox. The steps run in a fixed order, so a failure part way leaves the earlier steps in
' place. A failed card call after the connections open closes them and returns; a runtime error
' jumps to L3.
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    Private Sub RF_Start()
        ' These counters hold the parse state for the JSON loop below: FN is the row, C is the
        ' column, and L marks a bracket that has just closed. i and t1 drive the checksum loop.
        Dim L, FN, C, i, j, t1 As Integer
        Dim Xnote, as2, CardJson, KeyData, Temp, NewCardname, TempStr As String

        Dim rnd As New Random
        ' Data_Temp(4, 4) has indices 0 to 4 in both dimensions, so the parse holds at most five
        ' rows of five fields. A sixth row or field raises an index error, which On Error sends to
        ' L3.
        Dim Data_Temp(4, 4) As String
        Dim acc, f, dp, fstr, tempc As String

        CardJson = ""
        KeyData = ""
        Temp = ""

        ' IssueMonth is built from LogDay before the next lines refresh it, so it uses whatever
        ' value LogDay held on entry. The year part is Hex(year - 1911) kept to two digits, and
        ' the month is one hex digit. For example, a year giving 113 becomes "71" and month 11
        ' becomes "B", which gives "71B".
        Dim IssueMonth As String = Strings.Right("00" & Hex(Val(Mid(LogDay, 1, 4)) - 1911), 2) & Hex(Val(Mid(LogDay, 6, 2)))
        ' LogTime, LogDay and IsueLogDay are zero-padded to HH:MM:SS, yyyy-MM-dd and yyyyMMdd.
        ' Later code takes the first five characters of LogTime and converts IsueLogDay from
        ' decimal to hex.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        IsueLogDay = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        Msg.Text = "換卡中..."
        ' Polling is stopped before the reader is used directly, and nothing in this method starts
        ' it again.
        _cardPolling.StopPolling()
        ' From here on, any runtime error jumps to L3, including a failed connection open, a
        ' failed SQL statement or an index overflow. L3 closes whichever connections are open and
        ' shows the error number and text.
        On Error GoTo L3
        ' The read with 0 and 3 supplies two things. One is the card's member number, 12
        ' characters from position 18. The other is the as2 fields, whose last character is
        ' dropped and which are written unchanged at the end of the 5, 20 block below.
        ResData = RF_Read(ViPIDSTR, 0, 3)
        If ResData = "ERROR" Then
            Msg.Text = "無法讀取出廠序號"
            MsgBox("無法讀取出廠序號請重讀或換卡", , GLang(userlogin.Area_Loca, "msgerror"))
            newData.Visible = False
            Exit Sub
        Else
            ememberno.Text = Pcoin_Data.SelData("C", ResData, 18, 12)
            as2 = Pcoin_Data.SelData("D", ResData, 2, 16)
            as2 = Strings.Left(as2, Len(as2) - 1)
            ' Only member numbers with "0R" in characters 2 and 3 are accepted as member cards.
            If Mid(ememberno.Text, 2, 2) <> "0R" Then
                MsgBox("非會員卡", , "Error")
                newData.Visible = False
                Exit Sub
            End If
        End If
        ' The 5, 3 read checks the card's sector 5 before anything is written there. It must look
        ' unused to pass the three checks below.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
            newData.Visible = False
            Exit Sub
        End If
        ' The card is refused when the character at position 2 is M, O or D. Unlike the other
        ' refusals, this path leaves newData visible.
        If Pcoin_Data.SelData("C", ResData, 2, 1) = "M" Or Pcoin_Data.SelData("C", ResData, 2, 1) = "O" Or Pcoin_Data.SelData("C", ResData, 2, 1) = "D" Then
            MsgBox("非新會員卡", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' The same position must also read as hex "00" or "FF". Any other value means the block
        ' already holds data.
        If Pcoin_Data.SelData("H", ResData, 2, 1) <> "00" And Pcoin_Data.SelData("H", ResData, 2, 1) <> "FF" Then
            MsgBox("非新會員卡", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' This rejects a card whose sector 5 already carries the member number read from the first
        ' block, so a card cannot be swapped onto itself.
        If ememberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12) Then
            MsgBox("非新會員卡", , GLang(userlogin.Area_Loca, "msgerror"))
            newData.Visible = False
            Exit Sub
        End If
        ' The three connections are opened only after every card check has passed. From here on,
        ' each return path closes them, and so does L3.
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()

        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()

        VIPConn = New Odbc.OdbcConnection(VIPCARDStr)
        VIPConn.Open()

        ' The new card number is the branch's icissue counter plus one. A missing branch row stops
        ' the swap before anything is written.
        SQL = "select * from branch where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", ebrano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ecardno.Text = rs("icissue") + 1
        Else
            MsgBox("branch id error", , GLang(userlogin.Area_Loca, "msgerror"))
            rs.Close()
            PConn.Close()
            VIPConn.Close()
            WinConn.Close()
            If (_cardPolling.isBusy()) Then
                _cardPolling.StopPolling()
            End If
            Exit Sub
        End If
        rs.Close()
        ' The counter is incremented before any card write. If a card write fails later, that card
        ' number stays used.
        SQL = "update branch set icissue=icissue+1 where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", ebrano.Text)
        WinConnCom.ExecuteNonQuery()

        ' eCard_no is four hex digits of the store number followed by six hex digits of the card
        ' number. Store 12 and card 300 give "000C" & "00012C" = "000C00012C". Strings.Right drops
        ' the higher digits when a value needs more than its width.
        eCard_no.Text = Strings.Right("0000" & Hex(Val(estoreno.Text)), 4) & Strings.Right("000000" & Hex(Val(ecardno.Text)), 6)
        If emember_no.Text = "" Then
            ' Built only when the form has no member_no: four hex digits of the store, the
            ' three-character IssueMonth, then six characters of a random number. rnd.Next(1,
            ' 999999) returns 1 to 999998 because the upper bound is exclusive. Hex is given the
            ' text itself here, so a non-numeric store number raises an error.
            emember_no.Text = Strings.Right("0000" & Hex(estoreno.Text), 4) & IssueMonth & Strings.Right(Pcoin_Data.FillChar(6, "0") & Trim(Str(rnd.Next(1, 999999))), 6)
        End If

        ' BuildCardDataJson is called with the new card number. The loop below splits its result
        ' into Data_Temp, which supplies the values written to the card.
        CardJson = SrCardReader.CardReader.BuildCardDataJson(eCard_no.Text)

        FN = 0
        C = 0
        L = 0
        TempStr = ""

        ' The scan starts at the second character and ignores "[" and quotes. Other characters
        ' build TempStr; "," ends a field and "]" ends a row. On "]", L becomes 2, so the pending
        ' field is stored and the "," that follows only resets L. Tracing [["A","B"],["C"]] gives
        ' (0,0)="A", (0,1)="B" and (1,0)="C", and the final "]" stores an empty (2,0).
        For j = 2 To Len(CardJson)
            Select Case Mid(CardJson, j, 1)
                Case "["
                Case "]"
                    L = 1
                    L = L + 1
                    If L <= 4 Then
                        Data_Temp(FN, C) = TempStr
                        TempStr = ""
                        FN = FN + 1
                        C = 0
                    End If
                Case """"
                Case ","
                    If L = 0 Then
                        Data_Temp(FN, C) = TempStr
                        TempStr = ""
                        C = C + 1
                    End If
                    L = 0
                Case Else
                    TempStr = TempStr + Mid(CardJson, j, 1)
            End Select
        Next j

        ' The card blocks use acc from row 0 field 1, Temp from row 1 field 2, fstr from row 2
        ' field 0 and f from row 3 field 0. A field the JSON lacks stays Nothing, which joins as
        ' empty text.
        acc = Data_Temp(0, 1)
        f = Data_Temp(3, 0)
        fstr = Data_Temp(2, 0)

        '-----------week pass-----------
        dp = "32303030313030303033FFFFFFFFFF1F"
        ' KeyData and dp are fixed hex strings, written unchanged after f into the sector 4 block.
        KeyData = "733C696168574805C95CD7187C23AEB2"
        Temp = Data_Temp(1, 2)

        ' DoEvents lets the form handle pending messages before the card writes begin, so Msg can
        ' repaint.
        System.Windows.Forms.Application.DoEvents()
        '---------- 寫入 Sector 20 區 ----------
        tempc = Pcoin_Data.Mem_Data(1, "M") & "," & Pcoin_Data.Mem_Data(4, Strings.Left(ebrano.Text & Space(4), 4)) & "," & Pcoin_Data.DecByte(4, Hex(Val(IsueLogDay))) & "," & Pcoin_Data.Mem_Data(12, Strings.Left(ememberno.Text & Space(12), 12)) & "," & Pcoin_Data.Mem_Data(3, Space(3)) & ",0,0,0,0,0,0,0,0"
        ' The 5, 20 data is joined with commas in this order: "M", the branch number padded to
        ' four characters, IsueLogDay as hex, the member number padded to twelve, three spaces,
        ' eight zeros, and then the as2 fields from the first block.
        ResData = Write_Sector(ViPIDSTR, 5, 20, tempc & "," & as2)
        If ResData = "ERROR" Then
            PConn.Close()
            VIPConn.Close()
            WinConn.Close()
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgwrerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' This first tempc is built only to compute the checksum. It begins with "02", which the
        ' written version drops. Asc(1) converts 1 to the text "1" and yields 49.
        tempc = "02" & "," & 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(estoreno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(ecardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(IsueLogDay))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0)))
        ' i starts at 2, the value of the leading "02". The loop then adds what SelData returns
        ' for fields 2 to 25 of tempc.
        i = 2
        For t1 = 2 To 25
            i = i + Pcoin_Data.SelData("A", tempc, t1, 1)
        Next t1

        ' Mod 256 keeps the checksum to one byte; for example, a sum of 600 becomes 600 - 512 =
        ' 88.
        i = i Mod 256

        ' The written tempc repeats the checksummed fields without the leading "02". It then adds
        ' i and seven zeros, and the write appends the padded member number and four zeros.
        tempc = 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(estoreno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(ecardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(IsueLogDay))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & i & ",0,0,0,0,0,0,0"

        ' In these writes the third argument is four times the second (5 with 20, 6 with 24, 1
        ' with 4 and so on). The only exception is the first amount write, which pairs 0 with 1.
        ResData = Write_Sector(ViPIDSTR, 6, 24, tempc & "," & Pcoin_Data.Mem_Data(12, Strings.Left(ememberno.Text & Space(12), 12)) & ",0,0,0,0")
        If ResData = "ERROR" Then
            PConn.Close()
            VIPConn.Close()
            WinConn.Close()
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgwrerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If


        '---------- 寫入 Amount ----------
        If Write_Sector(ViPIDSTR, 0, 1, Pcoin_Data.HexSTR(acc & acc)) <> "OK" Then
            ' Reached when writing acc twice with 0, 1 fails. This check and the next four treat
            ' any result other than "OK" as failure, and each stops polling again before closing
            ' the connections.
            _cardPolling.StopPolling()
            MsgBox("發卡有誤(A)", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ' The 1, 4 block holds acc twice followed by Temp, each converted through HexSTR.
        If Write_Sector(ViPIDSTR, 1, 4, Pcoin_Data.HexSTR(acc & acc & Temp)) <> "OK" Then
            _cardPolling.StopPolling()
            MsgBox("發卡有誤(B)", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ' The 2, 8 block holds fstr followed by Temp twice.
        If Write_Sector(ViPIDSTR, 2, 8, Pcoin_Data.HexSTR(fstr & Temp & Temp)) <> "OK" Then
            _cardPolling.StopPolling()
            MsgBox("發卡有誤(C)", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ' The 3, 12 block repeats acc three times.
        If Write_Sector(ViPIDSTR, 3, 12, Pcoin_Data.HexSTR(acc & acc & acc)) <> "OK" Then
            _cardPolling.StopPolling()
            MsgBox("發卡有誤(D)", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ' The 4, 16 block holds f from the JSON, then the fixed KeyData and dp.
        If Write_Sector(ViPIDSTR, 4, 16, Pcoin_Data.HexSTR(f & KeyData & dp)) <> "OK" Then
            _cardPolling.StopPolling()
            MsgBox("發卡有誤(E)", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If


        '-------------new VIP--------------
        codeB = newViPIDSTR
        ' Change_ID runs only after every Write_Sector call has returned success. It runs for
        ' indexes 0 to 3 with newViPIDSTR and index 4 with newViPIDSTR2, and each call passes
        ' ViPIDSTR first. A failure here leaves the written data and any earlier indexes changed.
        ResData = Change_ID(ViPIDSTR, newViPIDSTR, 0)
        If ResData = "ERROR" Then
            _cardPolling.StopPolling()
            MsgBox("轉卡有誤", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ResData = Change_ID(ViPIDSTR, newViPIDSTR, 1)
        If ResData = "ERROR" Then
            _cardPolling.StopPolling()
            MsgBox("轉卡有誤", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ResData = Change_ID(ViPIDSTR, newViPIDSTR, 2)
        If ResData = "ERROR" Then
            _cardPolling.StopPolling()
            MsgBox("轉卡有誤", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ResData = Change_ID(ViPIDSTR, newViPIDSTR, 3)
        If ResData = "ERROR" Then
            _cardPolling.StopPolling()
            MsgBox("轉卡有誤", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If

        ' codeB follows the value passed to Change_ID, so it is switched to newViPIDSTR2 just
        ' before the index 4 call.
        codeB = newViPIDSTR2
        ResData = Change_ID(ViPIDSTR, newViPIDSTR2, 4)
        If ResData = "ERROR" Then
            _cardPolling.StopPolling()
            MsgBox("轉卡有誤", , "error")
            WinConn.Close()
            PConn.Close()
            VIPConn.Close()
            Exit Sub
        End If
        ' The VIPCARD gift row for this branch gains one in beuse and loses one in both stock and
        ' talking.
        SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where logbrano=? and giftno='VIPCARD'"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("logbrano", ebrano.Text)
        WinConnCom.ExecuteNonQuery()

        ' SelKind decides how the VIPCARD member row is found. With 1 it matches member_no to
        ' AccountNO; with 2 it matches memberno to the old number and also rewrites member_no. Any
        ' other value skips all card and member rows, but the MEMPROMO and link updates below
        ' still run.
        Select Case SelKind
            Case 1
                ' Xnote keeps the last 250 characters, so for a long note the start is cut and the
                ' old member number and date appended at the end survive.
                Xnote = Strings.Right(Trim(note.Text) & " " & memberno.Text & "(" & LogDay & ")", 250)
                SQL = "update CARDNO set ban='*' where storeno=? and cardno=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                ' Val followed by CStr drops leading zeros, so a store number typed as "0012" is
                ' sent as "12".
                pConnCom.Parameters.AddWithValue("storeno", CStr(Val(storeno.Text)))
                pConnCom.Parameters.AddWithValue("cardno", CStr(Val(cardno.Text)))
                pConnCom.ExecuteNonQuery()
                ' There are 17 columns and 17 placeholders. The ODBC provider binds "?" by
                ' position, so the AddWithValue calls must follow the column order, and the
                ' parameter names play no part.
                SQL = "insert into cardno " & _
                    "(lastdate," & _
                    "lasttime," & _
                    "cardkind," & _
                    "class," & _
                    "storeno," & _
                    "cardno," & _
                    "newcredit," & _
                    "newbonus," & _
                    "newticket," & _
                    "lastpoint," & _
                    "amount," & _
                    "memberno," & _
                    "issuedate," & _
                    "card_no," & _
                    "member_no," & _
                    "lastbrano," & _
                    "bday" & _
                    ") " & _
                    "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("lasttime", Mid(LogTime, 1, 5))
                pConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                pConnCom.Parameters.AddWithValue("class", level.Text)
                pConnCom.Parameters.AddWithValue("storeno", CStr(Val(estoreno.Text)))
                pConnCom.Parameters.AddWithValue("cardno", CStr(Val(ecardno.Text)))
                pConnCom.Parameters.AddWithValue("newcredit", CStr(Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("newbonus", CStr(Val(ebonus.Text)))
                pConnCom.Parameters.AddWithValue("newticket", CStr(Val(eticket.Text)))
                pConnCom.Parameters.AddWithValue("lastpoint", CStr(Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("amount", CStr(Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                pConnCom.Parameters.AddWithValue("issuedate", LogDay)
                pConnCom.Parameters.AddWithValue("card_no", eCard_no.Text)
                pConnCom.Parameters.AddWithValue("member_no", emember_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", ebrano.Text)
                pConnCom.Parameters.AddWithValue("bday", birthday)
                pConnCom.ExecuteNonQuery()
                ' The old PCOIN member row is closed with class 'X' and the combined note, matched
                ' by the old member number.
                SQL = "update member set class='X',note=? where memberno=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("note", tTransfer(Xnote))
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.ExecuteNonQuery()
                ' The new PCOIN member row copies the personal fields from the form under the new
                ' member and card numbers. It has 20 columns and 20 positional parameters.
                SQL = "insert into member (date,memberno,birthday,storeno,cardno,sex,fullname,nickname,email,certificateno,tel,address,note,checkforeign,certificate,cityarea,card_no,member_no,checkgift,msg) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("date", LogDay)
                pConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                pConnCom.Parameters.AddWithValue("birthday", birthday)
                pConnCom.Parameters.AddWithValue("storeno", estoreno.Text)
                pConnCom.Parameters.AddWithValue("cardno", ecardno.Text)
                pConnCom.Parameters.AddWithValue("sex", sex.Text)
                pConnCom.Parameters.AddWithValue("fullname", tTransfer(fullname.Text))
                pConnCom.Parameters.AddWithValue("nickname", tTransfer(nickname.Text))
                pConnCom.Parameters.AddWithValue("email", tTransfer(mail.Text))
                pConnCom.Parameters.AddWithValue("certificateno", tTransfer(id.Text))
                pConnCom.Parameters.AddWithValue("tel", tTransfer(ltel.Text))
                pConnCom.Parameters.AddWithValue("address", tTransfer(road.Text))
                pConnCom.Parameters.AddWithValue("note", tTransfer(Xnote))
                pConnCom.Parameters.AddWithValue("checkforeign", CStr(Foreign))
                pConnCom.Parameters.AddWithValue("certificate", tTransfer(citycode.Text))
                pConnCom.Parameters.AddWithValue("cityarea", tTransfer(cityname.Text))
                pConnCom.Parameters.AddWithValue("card_no", tTransfer(eCard_no.Text))
                pConnCom.Parameters.AddWithValue("member_no", tTransfer(emember_no.Text))
                pConnCom.Parameters.AddWithValue("checkgift", CStr(Cgift))
                pConnCom.Parameters.AddWithValue("msg", CStr(Cmsg))
                pConnCom.ExecuteNonQuery()
                ' In VIPCARD the old card is banned as well, with edittime set to LogDay.
                SQL = "update CARDNO set ban='*',edittime=? where storeno=? and cardno=?"
                VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("edittime", LogDay)
                VIPConnCom.Parameters.AddWithValue("storeno", CStr(Val(storeno.Text)))
                VIPConnCom.Parameters.AddWithValue("cardno", CStr(Val(cardno.Text)))
                VIPConnCom.ExecuteNonQuery()
                ' The SET list has seven placeholders, with brano appearing twice. By position,
                ' the first brano takes ebrano and the second takes the login branch; the value
                ' added as "brano2" fills the second. AccountNO is the key, and an empty member_no
                ' never matches.
                SQL = "update member set class='M',card_no=?,memberno=?,note=?,brano=?,storeno=?,cardno=?,brano=? where member_no=? and member_no<>''"
                VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("card_no", eCard_no.Text)
                VIPConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                VIPConnCom.Parameters.AddWithValue("note", tTransfer(Xnote))
                VIPConnCom.Parameters.AddWithValue("brano", ebrano.Text)
                VIPConnCom.Parameters.AddWithValue("storeno", CStr(Val(estoreno.Text)))
                VIPConnCom.Parameters.AddWithValue("cardno", CStr(Val(ecardno.Text)))
                VIPConnCom.Parameters.AddWithValue("brano2", userlogin.Branch_NO)
                VIPConnCom.Parameters.AddWithValue("member_no", AccountNO.Text)
                VIPConnCom.ExecuteNonQuery()

                ' The VIPCARD cardno row adds an eighteenth column, brano, bound to the login
                ' branch.
                SQL = "insert into cardno " & _
                    "(lastdate," & _
                    "lasttime," & _
                    "cardkind," & _
                    "class," & _
                    "storeno," & _
                    "cardno," & _
                    "newcredit," & _
                    "newbonus," & _
                    "newticket," & _
                    "lastpoint," & _
                    "amount," & _
                    "memberno," & _
                    "issuedate," & _
                    "card_no," & _
                    "member_no," & _
                    "lastbrano," & _
                    "bday," & _
                    "brano" & _
                    ") " & _
                    "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("lastdate", LogDay)
                VIPConnCom.Parameters.AddWithValue("lasttime", Mid(LogTime, 1, 5))
                VIPConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                VIPConnCom.Parameters.AddWithValue("class", level.Text)
                VIPConnCom.Parameters.AddWithValue("storeno", CStr(Val(estoreno.Text)))
                VIPConnCom.Parameters.AddWithValue("cardno", CStr(Val(ecardno.Text)))
                VIPConnCom.Parameters.AddWithValue("newcredit", CStr(Val(ecredit.Text)))
                VIPConnCom.Parameters.AddWithValue("newbonus", CStr(Val(ebonus.Text)))
                VIPConnCom.Parameters.AddWithValue("newticket", CStr(Val(eticket.Text)))
                VIPConnCom.Parameters.AddWithValue("lastpoint", CStr(Val(epoint.Text)))
                VIPConnCom.Parameters.AddWithValue("amount", CStr(Val(etotal.Text)))
                VIPConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                VIPConnCom.Parameters.AddWithValue("issuedate", LogDay)
                VIPConnCom.Parameters.AddWithValue("card_no", eCard_no.Text)
                VIPConnCom.Parameters.AddWithValue("member_no", emember_no.Text)
                VIPConnCom.Parameters.AddWithValue("lastbrano", ebrano.Text)
                VIPConnCom.Parameters.AddWithValue("bday", birthday)
                VIPConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO)
                VIPConnCom.ExecuteNonQuery()

            ' Case 2 makes the same PCOIN changes as case 1, but it closes the old member row
            ' before inserting the new card row.
            Case 2
                Xnote = Strings.Right(Trim(note.Text) & " " & memberno.Text & "(" & LogDay & ")", 250)
                SQL = "update CARDNO set ban='*' where storeno=? and cardno=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("storeno", CStr(Val(storeno.Text)))
                pConnCom.Parameters.AddWithValue("cardno", CStr(Val(cardno.Text)))
                pConnCom.ExecuteNonQuery()
                SQL = "update member set class='X',note=? where memberno=?"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("note", tTransfer(Xnote))
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.ExecuteNonQuery()

                SQL = "insert into cardno " & _
                    "(lastdate," & _
                    "lasttime," & _
                    "cardkind," & _
                    "class," & _
                    "storeno," & _
                    "cardno," & _
                    "newcredit," & _
                    "newbonus," & _
                    "newticket," & _
                    "lastpoint," & _
                    "amount," & _
                    "memberno," & _
                    "issuedate," & _
                    "card_no," & _
                    "member_no," & _
                    "lastbrano," & _
                    "bday" & _
                    ") " & _
                    "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("lasttime", Mid(LogTime, 1, 5))
                pConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                pConnCom.Parameters.AddWithValue("class", level.Text)
                pConnCom.Parameters.AddWithValue("storeno", CStr(Val(estoreno.Text)))
                pConnCom.Parameters.AddWithValue("cardno", CStr(Val(ecardno.Text)))
                pConnCom.Parameters.AddWithValue("newcredit", CStr(Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("newbonus", CStr(Val(ebonus.Text)))
                pConnCom.Parameters.AddWithValue("newticket", CStr(Val(eticket.Text)))
                pConnCom.Parameters.AddWithValue("lastpoint", CStr(Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("amount", CStr(Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                pConnCom.Parameters.AddWithValue("issuedate", LogDay)
                pConnCom.Parameters.AddWithValue("card_no", eCard_no.Text)
                pConnCom.Parameters.AddWithValue("member_no", emember_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", ebrano.Text)
                pConnCom.Parameters.AddWithValue("bday", birthday)
                pConnCom.ExecuteNonQuery()
                SQL = "insert into member (date,memberno,birthday,storeno,cardno,sex,fullname,nickname,email,certificateno,tel,address,note,checkforeign,certificate,cityarea,card_no,member_no,checkgift,msg) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                pConnCom = New Odbc.OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("date", LogDay)
                pConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                pConnCom.Parameters.AddWithValue("birthday", birthday)
                pConnCom.Parameters.AddWithValue("storeno", estoreno.Text)
                pConnCom.Parameters.AddWithValue("cardno", ecardno.Text)
                pConnCom.Parameters.AddWithValue("sex", sex.Text)
                pConnCom.Parameters.AddWithValue("fullname", tTransfer(fullname.Text))
                pConnCom.Parameters.AddWithValue("nickname", tTransfer(nickname.Text))
                pConnCom.Parameters.AddWithValue("email", tTransfer(mail.Text))
                pConnCom.Parameters.AddWithValue("certificateno", tTransfer(id.Text))
                pConnCom.Parameters.AddWithValue("tel", tTransfer(ltel.Text))
                pConnCom.Parameters.AddWithValue("address", tTransfer(road.Text))
                pConnCom.Parameters.AddWithValue("note", tTransfer(Xnote))
                pConnCom.Parameters.AddWithValue("checkforeign", CStr(Foreign))
                pConnCom.Parameters.AddWithValue("certificate", tTransfer(citycode.Text))
                pConnCom.Parameters.AddWithValue("cityarea", tTransfer(cityname.Text))
                pConnCom.Parameters.AddWithValue("card_no", tTransfer(eCard_no.Text))
                pConnCom.Parameters.AddWithValue("member_no", tTransfer(emember_no.Text))
                pConnCom.Parameters.AddWithValue("checkgift", CStr(Cgift))
                pConnCom.Parameters.AddWithValue("msg", CStr(Cmsg))
                pConnCom.ExecuteNonQuery()

                SQL = "update CARDNO set ban='*',edittime=? where storeno=? and cardno=?"
                VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("edittime", LogDay)
                VIPConnCom.Parameters.AddWithValue("storeno", CStr(Val(storeno.Text)))
                VIPConnCom.Parameters.AddWithValue("cardno", CStr(Val(cardno.Text)))
                VIPConnCom.ExecuteNonQuery()
                ' This statement has eight SET placeholders followed by the old member number as
                ' the key. By position, the value added as "oldmemberno" fills the WHERE, and an
                ' empty old number never matches.
                SQL = "update member set class='M',card_no=?,memberno=?,note=?,member_no=?,brano=?,storeno=?,cardno=?,brano=?  where memberno=?  and memberno<>''"
                VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("card_no", eCard_no.Text)
                VIPConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                VIPConnCom.Parameters.AddWithValue("note", tTransfer(Xnote))
                VIPConnCom.Parameters.AddWithValue("member_no", emember_no.Text)
                VIPConnCom.Parameters.AddWithValue("brano", ebrano.Text)
                VIPConnCom.Parameters.AddWithValue("storeno", CStr(Val(estoreno.Text)))
                VIPConnCom.Parameters.AddWithValue("cardno", CStr(Val(ecardno.Text)))
                VIPConnCom.Parameters.AddWithValue("brano2", userlogin.Branch_NO)
                VIPConnCom.Parameters.AddWithValue("oldmemberno", memberno.Text)
                VIPConnCom.ExecuteNonQuery()

                SQL = "insert into cardno " & _
                    "(lastdate," & _
                    "lasttime," & _
                    "cardkind," & _
                    "class," & _
                    "storeno," & _
                    "cardno," & _
                    "newcredit," & _
                    "newbonus," & _
                    "newticket," & _
                    "lastpoint," & _
                    "amount," & _
                    "memberno," & _
                    "issuedate," & _
                    "card_no," & _
                    "member_no," & _
                    "lastbrano," & _
                    "bday," & _
                    "brano" & _
                    ") " & _
                    "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
                VIPConnCom.Parameters.AddWithValue("lastdate", LogDay)
                VIPConnCom.Parameters.AddWithValue("lasttime", Mid(LogTime, 1, 5))
                VIPConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                VIPConnCom.Parameters.AddWithValue("class", level.Text)
                VIPConnCom.Parameters.AddWithValue("storeno", CStr(Val(estoreno.Text)))
                VIPConnCom.Parameters.AddWithValue("cardno", CStr(Val(ecardno.Text)))
                VIPConnCom.Parameters.AddWithValue("newcredit", CStr(Val(ecredit.Text)))
                VIPConnCom.Parameters.AddWithValue("newbonus", CStr(Val(ebonus.Text)))
                VIPConnCom.Parameters.AddWithValue("newticket", CStr(Val(eticket.Text)))
                VIPConnCom.Parameters.AddWithValue("lastpoint", CStr(Val(epoint.Text)))
                VIPConnCom.Parameters.AddWithValue("amount", CStr(Val(etotal.Text)))
                VIPConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
                VIPConnCom.Parameters.AddWithValue("issuedate", LogDay)
                VIPConnCom.Parameters.AddWithValue("card_no", eCard_no.Text)
                VIPConnCom.Parameters.AddWithValue("member_no", emember_no.Text)
                VIPConnCom.Parameters.AddWithValue("lastbrano", ebrano.Text)
                VIPConnCom.Parameters.AddWithValue("bday", birthday)
                VIPConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO)
                VIPConnCom.ExecuteNonQuery()
        End Select

        ' One PCOIN MEMPROMO row logs the swap with the fixed promono '1002' and total '1'. It
        ' also stores the date, time, new card, login branch and user.
        SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,total,user) values  (?,?,?,?,?,'1002','換發會員卡',?,?,'1',?)"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("date", LogDay)
        pConnCom.Parameters.AddWithValue("time", LogTime)
        pConnCom.Parameters.AddWithValue("memberno", ememberno.Text)
        pConnCom.Parameters.AddWithValue("storeno", CStr(Val(estoreno.Text)))
        pConnCom.Parameters.AddWithValue("cardno", CStr(Val(ecardno.Text)))
        pConnCom.Parameters.AddWithValue("localbranch", CStr(userlogin.Branch_SerNO))
        pConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
        pConnCom.Parameters.AddWithValue("user", tTransfer(userlogin.User_Name))
        pConnCom.ExecuteNonQuery()

        ' Every VIPCARD MEMPROMO row filed under the old member number moves to the new one.
        SQL = "update MEMPROMO set memberno=? where memberno=?"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("newmemberno", ememberno.Text)
        VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        VIPConnCom.ExecuteNonQuery()

        ' NewCardname pads the card number so that the branch plus the card is ten characters
        ' long. For example, branch "A1" and card 345 give "A1" & "00000345" = "A100000345".
        NewCardname = Trim(ebrano.Text) & Strings.Right("0000000" & Trim(Str(Val(ecardno.Text))), 10 - Len(Trim(ebrano.Text)))

        ' Only rows for the old card whose newcardno is still empty are linked, so a row already
        ' linked is never overwritten. The subpaybox update below follows the same rule.
        SQL = "update exgcard set newcardno=?,member_no=? where cardno=? and newcardno=''"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("newcardno", NewCardname)
        VIPConnCom.Parameters.AddWithValue("member_no", emember_no.Text)
        VIPConnCom.Parameters.AddWithValue("cardno", Cardname)
        VIPConnCom.ExecuteNonQuery()

        SQL = "update subpaybox set newcardno=?,member_no=? where cardno=? and newcardno=''"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("newcardno", NewCardname)
        VIPConnCom.Parameters.AddWithValue("member_no", emember_no.Text)
        VIPConnCom.Parameters.AddWithValue("cardno", Cardname)
        VIPConnCom.ExecuteNonQuery()

        ' The success path closes all three connections, clears the form, and leaves Button1
        ' enabled with GroupBox3 locked.
        PConn.Close()
        VIPConn.Close()
        WinConn.Close()
        Msg.Text = "已更新完成"
        MsgBox("已更新完成", , "Done")
        Cleardata()
        Button1.Enabled = True
        GroupBox3.Enabled = False
        newData.Visible = False
        ' Exit Sub keeps the success path from running into the L3 handler.
        Exit Sub
L3:
        ' The handler checks each connection's State, so it closes only those still open when the
        ' error occurred.
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If PConn.State = ConnectionState.Open Then
            PConn.Close()
        End If
        If VIPConn.State = ConnectionState.Open Then
            VIPConn.Close()
        End If
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub
End Class
