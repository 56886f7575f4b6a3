Imports System.Data.Odbc
Partial Public Class combocard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Merges added amounts into an RF member card. It reads two card blocks, decides whether the
    ''' second block or the database record is the source of the balances, writes the merged values
    ''' back, logs each added amount and points exchange records to a rebuilt card number. Card
    ''' blocks come from RF_Read and are split into fields with SelData, and the form's text boxes
    ''' then carry those values into the SQL statements. SelReader 2 means block 6 holds a different
    ''' member number, so its own balances are used after a checksum check and written back to the
    ''' card. SelReader 1 means the numbers match, so the branch service is notified and the cardno
    ''' table supplies the balances. Any runtime error jumps to PROC_ERR, which stops RF polling and
    ''' closes open connections.
    ''' </summary>
    Public Sub RF_ComBo()
        Dim searching As Boolean = True
        ' Every runtime error from here on, whether in card reads, HTTP calls or SQL, jumps to
        ' PROC_ERR at the end.
        On Error GoTo PROC_ERR
        Dim NowMonth, Nowday, yy, CardstDate As String
        Dim FirstIssue As Boolean = False
        Dim DataStr As String
        yy = Trim(Str(Year(Today)))
        NowMonth = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        Nowday = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' CardstDate is today as yyyymmdd with no separators, e.g. 5 March 2024 gives "20240305";
        ' it is the date written back to the card.
        CardstDate = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        InsrtMSG.Visible = False

        ' RF polling is stopped first; only the read failures that restart it below turn it back
        ' on.
        _cardPolling.StopPolling()
        ResData = RF_Read(ViPIDSTR, 5, 3)
        ' A failed first read restarts RF polling and, when IC reading is on, the IC poll timer,
        ' so reading resumes.
        If ResData = "ERROR" Then
            connActive = False
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' The kind character must be "M" or "O". This exit and the later refusals leave polling
        ' stopped, unlike the read failure above.
        If SelData("C", ResData, 2, 1) <> "M" And SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindclass.Text = SelData("C", ResData, 2, 1)
        brano.Text = Trim(SelData("C", ResData, 3, 4))
        isudate.Text = Trim(HexDec(SelData("H", ResData, 7, 4)))
        ' HexDec yields the date digits, which are split into yyyy/mm/dd; "20240305" becomes
        ' "2024/03/05". The third Mid takes everything from the seventh digit on.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 11, 12)
        ' The second and third characters of the member number must be "0R" or "NR"; e.g.
        ' "X0R123456789" passes and "X1A123456789" stops here.
        If Mid(memberno.Text, 2, 2) <> "0R" And Mid(memberno.Text, 2, 2) <> "NR" Then
            connActive = False
            Msg.Text = "限VIP卡及感應Fucard使用"
            MsgBox("限VIP卡及感應Fucard使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Exit Sub
        End If
        ' When block 6 holds a different member number from block 5, the card's own balances in
        ' block 6 are used (SelReader 2); when they match, the database record is used (SelReader
        ' 1).
        If memberno.Text <> SelData("C", ResData, 34, 12) Then
            ' With RF_only set, a card whose two blocks hold different member numbers is refused.
            If RF_only Then
                connActive = False
                Msg.Text = "限使用已激活卡片"
                MsgBox("限使用已激活卡片請先激活", , "限使用已激活卡片")
                Exit Sub
            End If
            ' The first data byte decides whether block 6 holds data: "FF" and "00" both stop the
            ' merge, and only "FF" shows a message box.
            If SelData("H", ResData, 2, 1) = "FF" Then   '非激活卡
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            ElseIf SelData("H", ResData, 2, 1) = "00" Then '尚未寫入卡片基本資料
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                Exit Sub
            End If
            ' The sum starts at 2, adds the values at positions 2 to 25 and keeps the remainder
            ' mod 256; a total of 300 gives 302 Mod 256 = 46. The value at position 26 must equal
            ' it, though &HFF is also accepted.
            DataChecksum = 2
            For c = 2 To 25
                DataChecksum = DataChecksum + SelData("A", ResData, c, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If SelData("A", ResData, 26, 1) <> DataChecksum And SelData("A", ResData, 26, 1) <> &HFF Then
                connActive = False
                Msg.Text = "Checksum error"
                Exit Sub
            End If
            If Val(HexDec(SelData("H", ResData, 11, 3))) < 0 Then
                Msg.Text = "無彩票數"
                MsgBox("無彩票數", , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            kindno.Text = SelData("C", ResData, 2, 1)
            storeno.Text = HexDec(SelData("H", ResData, 3, 2))
            ' The card number is padded to eight digits, so 1234 becomes "00001234".
            cardno.Text = Strings.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 8)
            credit.Text = HexDec(SelData("H", ResData, 8, 3))
            ticket.Text = HexDec(SelData("H", ResData, 11, 3))
            level.Text = SelData("C", ResData, 14, 1)
            point.Text = Val(HexDec(SelData("H", ResData, 15, 3)))
            Flag.Text = SelData("C", ResData, 18, 1)
            ' redate gets the same yyyy/mm/dd split as isudate.
            redate.Text = Trim(HexDec(SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            ' An issue date that does not form a valid date is replaced by redate.
            If Not IsDate(isudate.Text) Then
                isudate.Text = redate.Text
            End If
            total.Text = HexDec(SelData("H", ResData, 23, 3))

            ' The tickets to add come from eticket; newtick is the sum, e.g. 120 on the card plus
            ' 30 gives 150.
            addtick.Text = Val(eticket.Text)

            newtick.Text = Val(ticket.Text) + Val(addtick.Text)
            ' SelReader 2 still checks the cardno table: a banned row or a kind other than "C"
            ' stops the merge, while a missing row lets it continue.
            SelReader = 2
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                If Pcrs.Item("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Exit Sub
                End If
                If Pcrs.Item("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Exit Sub
                End If
            End If
            Pcrs.Close()
            pConn.Close()
        Else
            SelReader = 1
        End If
        Select Case SelReader
            Case 1
                On Error GoTo PROC_ERR
                ' Block 0 is read with newViPIDSTR; a failure restarts polling and reports low
                ' tickets.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    If RF_ST Then
                        _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
                ' card_no, five entries from position 18, is both the number sent to the branch
                ' service and part of the cardno key below.
                card_no.Text = SelData("HC", ResData, 18, 5)
                ' The request body names this booth and card with value 0, e.g. booth 7 gives
                ' "mach_no":"Booth7".
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                Dim SearchCount = 0
                ' At most three posts are made, and none when CardRD is False; searching is not
                ' changed inside the loop, so only an exstatus of 0 ends it before the count does.
                While searching And CardRD And SearchCount < 3
                    SearchCount = SearchCount + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    ' A new ServerXMLHTTP object is used for each attempt. The timeouts are 10000
                    ' ms each for resolve, connect, send and receive, and Open with False makes
                    ' send synchronous.
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    ' DoEvents keeps the form responsive until readyState reaches 4, the completed
                    ' state.
                    Do Until HttpClient.readyState = 4
                        Application.DoEvents()
                    Loop
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    ' An exstatus of 0 stops RF polling and ends the search; any other value shows
                    ' the searching text and waits TimeDelay(1000) before the next post. The
                    ' database lookup below runs whatever the result.
                    If Val(Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit While
                    End If
                    Msg.Text = "尋找中......"
                    TimeDelay(1000)
                End While
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' The record is found by member number, card_no and this branch as lastbrano, the
                ' same three keys the later update uses.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                End If
                ' A negative ticket balance or a ban mark stops the merge after closing the reader
                ' and both connections.
                If Pcrs.Item("newticket") < 0 Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "無彩票數"
                    MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
                If Pcrs.Item("ban") = "*" Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已鎖卡"
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
                Flag.Text = "1" '已刷過標記緊急卡
                member_no.Text = Pcrs.Item("member_no")
                kindno.Text = Pcrs.Item("cardkind")
                storeno.Text = Pcrs.Item("storeno")
                cardno.Text = Strings.Right("00000000" & Trim(Str(Pcrs.Item("cardno"))), 8)
                ' Credit shows newcredit plus newbonus, e.g. 200 and 50 show 250; the later update
                ' writes the merged credit to newcredit and sets newbonus to '0'.
                credit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
                ticket.Text = Pcrs.Item("newticket")
                level.Text = Pcrs.Item("class")
                point.Text = Pcrs.Item("lastpoint")
                ' redate here uses "-" separators, unlike the "/" used on the card path.
                redate.Text = Trim(Str(Year(Pcrs.Item("lastdate")))) & "-" & Strings.Right("00" & Trim(Str(Month(Pcrs.Item("lastdate")))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs.Item("lastdate")))), 2)
                total.Text = Pcrs.Item("amount")
                addtick.Text = Val(eticket.Text)
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                ' FirstIssue marks a record with no tickets, credit or amount on a card whose kind
                ' is not "M"; it later takes one FUNCARD off stock.
                If Pcrs.Item("newticket") = 0 And Pcrs.Item("newcredit") + Pcrs.Item("newbonus") = 0 And Pcrs.Item("amount") = 0 And kindclass.Text <> "M" Then
                    FirstIssue = True
                End If
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()
            ' Case 2 needs no work here; its card write follows.
            Case 2
        End Select

        ' Only the card path writes back to the card, and it does so before any database change,
        ' so a failed write leaves the database untouched.
        If SelReader = 2 Then
            ' The "02," prefix is used only for the checksum pass. The fields follow the order
            ' parsed from block 6: kind 67, store, card number, credit plus ecredit, newtick, "N"
            ' for level, point plus epoint, Asc(1) for the flag, CardstDate and total plus etotal.
            ' The widths 2, 3, 3, 3, 3, 4 and 3 match the read.
            DataStr = "02," & CInt(67) & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & _
                       DecByte(3, Hex(Val(cardno.Text))) & "," & _
             DecByte(3, Hex(Val(credit.Text) + Val(ecredit.Text))) & "," & _
             DecByte(3, Hex(Val(newtick.Text))) & "," & _
             Asc("N") & "," & DecByte(3, Hex(Val(point.Text) + Val(epoint.Text))) & "," & _
             Asc(1) & "," & DecByte(4, Hex(Val(CardstDate))) & "," & _
             DecByte(3, Hex(Val(total.Text) + Val(etotal.Text)))

            ' This is the same rule as the read check: start at 2, add positions 2 to 25 and keep
            ' the result mod 256.
            DataChecksum = 2
            For c = 2 To 25
                DataChecksum = DataChecksum + SelData("A", DataStr, c, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            ' The written string drops the prefix, appends the checksum and pads with five zeros.
            DataStr = CInt(67) & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & _
                       DecByte(3, Hex(Val(cardno.Text))) & "," & _
             DecByte(3, Hex(Val(credit.Text) + Val(ecredit.Text))) & "," & _
             DecByte(3, Hex(Val(newtick.Text))) & "," & _
             Asc("N") & "," & DecByte(3, Hex(Val(point.Text) + Val(epoint.Text))) & "," & _
             Asc(1) & "," & DecByte(4, Hex(Val(CardstDate))) & "," & _
             DecByte(3, Hex(Val(total.Text) + Val(etotal.Text))) & "," & _
             DataChecksum & ",0,0,0,0,0"
            ' If the write does not return "OK", RF polling is stopped and the merge ends before
            ' any database change.
            ResData = RF_Write(ViPIDSTR, 6, DataStr)
            If ResData <> "OK" Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If
        End If
        Dim NewCard As String = ""

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' NewCard is brano followed by the card number zero-padded to fill 10 characters; brano
        ' "A12" and card 00001234 give "A120001234".
        NewCard = Trim(brano.Text) + Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' A matching branch row only fills sbranch; NewCard is rebuilt with the same value.
        If rs.Read Then
            sbranch.Text = rs.Item("branch")
            NewCard = Trim(brano.Text) + Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        If SelReader = 1 Then
            ' The database path writes the merged balances to the same member, card and branch
            ' record it read. lasttime keeps hh:mm, e.g. "09:05".
            SQL = "update CARDNO set lastdate=?,lasttime=?,newticket=?,newcredit=?,lastpoint=?,amount=?,newbonus='0' where  memberno=? and card_no=? and lastbrano=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
            pConnCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
            pConnCom.Parameters.AddWithValue("@newticket", CStr(Val(newtick.Text)))
            pConnCom.Parameters.AddWithValue("@newcredit", CStr(Val(credit.Text) + Val(ecredit.Text)))
            pConnCom.Parameters.AddWithValue("@lastpoint", CStr(Val(point.Text) + Val(epoint.Text)))
            pConnCom.Parameters.AddWithValue("@amount", CStr(Val(total.Text) + Val(etotal.Text)))
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
            pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
            pConnCom.ExecuteNonQuery()

            ' Each positive added amount writes one log row with the old value as fntick and the
            ' added value as addtick; 120 tickets plus 30 logs 120 and 30. Tickets go to
            ' rfhandcard on the WinGift connection, the other amounts to the PCOIN connection.
            If Val(eticket.Text) > 0 Then
                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno,member_no) values (?,?,'CO','IC卡彩票數合併','T','彩票',?,?,?,?,'*',?,?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("@cardno", NewCard)
                WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(ticket.Text)))
                WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(eticket.Text)))
                WinConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                WinConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            If Val(ecredit.Text) > 0 Then
                SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','代幣儲值合併','C','儲值',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", NewCard)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(credit.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(epoint.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','回饋點數合併','P','點數',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", NewCard)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(point.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(etotal.Text) > 0 Then
                SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','消費額合併','M','金額',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", NewCard)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(total.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If

            ' For a record with no prior balances, one FUNCARD is taken from stock and talking and
            ' added to beuse at this branch.
            If FirstIssue And kindclass.Text <> "M" Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='FUNCARD' and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If
            pConn.Close()
            WinConn.Close()
            '---對sqlfuncard exgcard subpaybox 更新新的資料
            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            ' Exchange and sub-payment rows stored under OldCardname are pointed to NewCard and
            ' given the member_no from the database.
            SQL = "update exgcard set newcardno=?,member_no=? where cardno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@newcardno", NewCard)
            FunCardConCom.Parameters.AddWithValue("@member_no", member_no.Text)
            FunCardConCom.Parameters.AddWithValue("@cardno", OldCardname)
            FunCardConCom.ExecuteNonQuery()
            SQL = "update subpaybox set newcardno=?,member_no=? where cardno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@newcardno", NewCard)
            FunCardConCom.Parameters.AddWithValue("@member_no", member_no.Text)
            FunCardConCom.Parameters.AddWithValue("@cardno", OldCardname)
            FunCardConCom.ExecuteNonQuery()
            FunCardCon.Close()

        Else
            ' The card path logs tickets to HANDCARD rather than rfhandcard, and without
            ' member_no.
            If Val(eticket.Text) > 0 Then
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'CO','IC卡彩票數合併','T','彩票',?,?,?,?,'*',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("@cardno", NewCard)
                WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(ticket.Text)))
                WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(eticket.Text)))
                WinConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            If Val(ecredit.Text) > 0 Then
                SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','代幣儲值合併','C','儲值',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", NewCard)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(credit.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(epoint.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','回饋點數合併','P','點數',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", NewCard)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(point.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(etotal.Text) > 0 Then
                SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'CO','消費額合併','M','金額',?,?,?,?,'*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", NewCard)
                pConnCom.Parameters.AddWithValue("@fntick", CStr(Val(total.Text)))
                pConnCom.Parameters.AddWithValue("@addtick", CStr(Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("@user", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            ' The card path keeps the cardno table in step with what was written to the card,
            ' keyed by card and store number.
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader
            If Not Pcrs.Read Then '第一次
                ' A new row takes the card's kind, level, issue date and merged balances.
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastpoint,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,?,?,?,?,?,?,?,?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
                pConnCom.Parameters.AddWithValue("@cardkind", kindno.Text)
                pConnCom.Parameters.AddWithValue("@class", level.Text)
                pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
                pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
                pConnCom.Parameters.AddWithValue("@amount", CStr(Val(total.Text) + Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("@lastpoint", CStr(Val(point.Text) + Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("@lastcredit", CStr(Val(credit.Text) + Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("@lastticket", CStr(Val(newtick.Text)))
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@issuedate", isudate.Text)
            Else
                SQL = "update CARDNO set lastdate=?,lasttime=?,memberno=?,lastticket=?,lastcredit=?,lastpoint=?,amount=?,avlcredit='0' where cardno=? and storeno=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@lastticket", CStr(Val(newtick.Text)))
                pConnCom.Parameters.AddWithValue("@lastcredit", CStr(Val(credit.Text) + Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("@lastpoint", CStr(Val(point.Text) + Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("@amount", CStr(Val(total.Text) + Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
                pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
            End If
            ' The reader is closed before the insert or update runs, since it is still open on the
            ' same connection.
            Pcrs.Close()
            pConnCom.ExecuteNonQuery()

            ' Flag comes from the card. Any value other than 1 takes one FUNCARD from stock, and
            ' the card write above stores "1" in that field.
            If Val(Flag.Text) <> 1 And kindclass.Text <> "M" Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='FUNCARD' and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If
            Pcrs.Close()
            pConn.Close()
            WinConn.Close()
            '---對sqlfuncard exgcard subpaybox 更新新的資料
            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            ' Unlike the database path, only newcardno is changed here.
            SQL = "update exgcard set newcardno=? where cardno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@newcardno", NewCard)
            FunCardConCom.Parameters.AddWithValue("@cardno", OldCardname)
            FunCardConCom.ExecuteNonQuery()
            SQL = "update subpaybox set newcardno=? where cardno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@newcardno", NewCard)
            FunCardConCom.Parameters.AddWithValue("@cardno", OldCardname)
            FunCardConCom.ExecuteNonQuery()
            FunCardCon.Close()


        End If

        ' The shown balances now include the added amounts; tickets already do through newtick.
        credit.Text = Val(credit.Text) + Val(ecredit.Text)
        point.Text = Val(point.Text) + Val(epoint.Text)
        total.Text = Val(total.Text) + Val(etotal.Text)
        Msg.Text = "完成合併"
        MsgBox("完成合併", , "完成")
        Button5.Enabled = True
        Button8.Enabled = False
PROC_EXIT:
        Exit Sub

PROC_ERR:
        ' The handler stops RF polling, hides the prompt and shows the error number followed by
        ' its description, then closes whichever connections are still open.
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, , "error")
        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        ' FunCardCon is checked for Nothing because it is created only near the end of the merge.
        If FunCardCon IsNot Nothing AndAlso FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
        GoTo PROC_EXIT
    End Sub

End Class
