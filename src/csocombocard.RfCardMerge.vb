' Merges extra ticket, credit, point and spending amounts (the eticket, ecredit, epoint and etotal
' fields) into a contactless member card and logs the merge in several ODBC databases. RF_ComBo
' reads two blocks of the card, checks its type, member number and checksum, and then takes one of
' two paths held in SelReader. In path 2, the card's own block holds the balances: the totals are
' written back to the card, and then the cardno row is inserted or updated by store and card
' number. In path 1, the balances come from the cardno row found by member number, reader card
' number and branch, after an HTTP "reader.incard" request; only the database is updated. Both
' paths add audit rows for each non-zero extra amount and point the exgcard and subpaybox rows for
' OldCardname at the new card number. Shared form fields, connections and polling state are used
' throughout, and a single On Error handler cleans up any failure.
Partial Public Class csocombocard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the card on the reader, picks the card path or the database path, adds the e* amounts
    ''' to the current balances, and saves the sums to the card and/or the databases. Every
    ''' rejection shows a message and returns before anything is written. The card is written before
    ''' any database row, so a failed card write leaves the databases unchanged.
    ''' </summary>
    Sub RF_ComBo()
        ' Only read by the HTTP retry loop in path 1; together with CardRD and the attempt count,
        ' it controls whether the loop runs.
        Dim searching As Boolean = True
        On Error GoTo RF_ERROR
        ' Set only in path 1 when the database row has zero tickets, credit, bonus and amount; it
        ' then causes one FUNCARD unit to be taken from tmat stock.
        Dim FirstIssue As Boolean = False
        Dim mnText As String, thisMonth As String, thisYear As String, mText As String, CardRecord As String, VipLastDate As String, thisDay As String
        thisYear = Trim(Str(Year(Today)))
        thisMonth = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        thisDay = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Today as an eight-digit yyyymmdd string, with month and day zero-padded ("3" becomes
        ' "03"). Val turns it into a number, and its hex form is packed into four bytes as the
        ' last-use date in the record written to the card.
        VipLastDate = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        InsrtMSG.Visible = False
        ' Polling is stopped before the card is read. Only the read-failure path just below
        ' restarts it (for RF_ST or VIP_ST); the later early returns leave it stopped.
        _cardPolling.StopPolling()
        ' RF_Read returns the literal "ERROR" on failure; otherwise SelData extracts fields from
        ' the result by position and length.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Return
        End If
        ' The card-type character at position 2 must be "M" or "O". It is kept in kindclass, and
        ' later an "M" card skips the FUNCARD stock decrement.
        If SelData("C", ResData, 2, 1) <> "M" And SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        kindclass.Text = SelData("C", ResData, 2, 1)
        brano.Text = Trim(SelData("C", ResData, 3, 4))
        ' The four bytes at position 7 decode to an eight-digit yyyymmdd value, which is
        ' reformatted as yyyy/mm/dd. Mid(...,7,8) just takes the rest of the string.
        isudate.Text = Trim(HexDec(SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 11, 12)
        ' Characters 2 and 3 of the 12-character member number must be "0R" or "NR"; any other
        ' member number is rejected before block 6 is read.
        If Mid(memberno.Text, 2, 2) <> "0R" And Mid(memberno.Text, 2, 2) <> "NR" Then
            connActive = False
            Msg.Text = "限VIP卡及感應Fucard使用"
            MsgBox("限VIP卡及感應Fucard使用", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        ' Block 6 holds the balances. At position 34, it also holds a copy of the member number,
        ' which is compared next to choose the path.
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Return
        End If

        ' If that member number differs from the one in block 5, path 2 is taken and the balances
        ' in this block are used. If they match, the code skips to path 1 (SelReader = 1), where
        ' the balances come from the database instead.
        If memberno.Text <> SelData("C", ResData, 34, 12) Then
            ' With RF_only set, path 2 is not allowed at all: only cards whose block 6 member
            ' number matches are accepted.
            If RF_only Then
                connActive = False
                Msg.Text = "限使用已激活卡片"
                MsgBox("限使用已激活卡片請先激活", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "限使用已激活卡片")
                Return
            End If
            ' A first data byte of FF or 00 is rejected before the checksum test.
            If SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Return
            End If
            If SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                Return
            End If
            ' The checksum starts at 2, adds the bytes at positions 2 to 25 and keeps the sum mod
            ' 256. For example, a raw sum of 600 gives 600 mod 256 = 88. The stored byte at
            ' position 26 must equal this value or be 255; 255 passes without comparison.
            DataChecksum = 2
            For I = 2 To 25
                DataChecksum = DataChecksum + SelData("A", ResData, I, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If SelData("A", ResData, 26, 1) <> DataChecksum And SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                Return
            End If
            If Val(HexDec(SelData("H", ResData, 11, 3))) < 0 Then
                Msg.Text = "無彩票數"
                MsgBox("無彩票數", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Return
            End If
            kindno.Text = SelData("C", ResData, 2, 1)
            storeno.Text = HexDec(SelData("H", ResData, 3, 2))
            ' The three-byte card number is zero-padded to eight digits, so 1234 becomes
            ' "00001234".
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 8)
            credit.Text = HexDec(SelData("H", ResData, 8, 3))
            ticket.Text = HexDec(SelData("H", ResData, 11, 3))
            level.Text = SelData("C", ResData, 14, 1)
            point.Text = Val(HexDec(SelData("H", ResData, 15, 3)))
            Flag.Text = SelData("C", ResData, 18, 1)
            ' The last-use date is decoded like the issue date. If the issue date in block 5 does
            ' not form a valid date, this date replaces it, so the issuedate saved later is still
            ' a date.
            redate.Text = Trim(HexDec(SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            If Not IsDate(isudate.Text) Then
                isudate.Text = redate.Text
            End If
            total.Text = HexDec(SelData("H", ResData, 23, 3))
            ' newtick holds the ticket total to be stored: the card's tickets plus the tickets
            ' being merged in, e.g. 120 + 30 = 150.
            addtick.Text = Val(eticket.Text)
            newtick.Text = Val(ticket.Text) + Val(addtick.Text)
            SelReader = 2
            ' Looks up the existing database row for this card by card and store number. A banned
            ' row, or one whose cardkind is not "C", stops the merge. If no row is found, the
            ' merge continues and the row is inserted later.
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("?", CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Return
                End If
                If Pcrs("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Return
                End If
            End If
            Pcrs.Close()
            pConn.Close()
        Else
            SelReader = 1
        End If
        Select Case SelReader
            Case 1
                On Error GoTo RF_ERROR
                ' Path 1 reads block 0 through newViPIDSTR. A read failure here restarts polling
                ' and reports msgticketlow.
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
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Return
                End If
                ' card_no is the five bytes at position 18 in SelData's "HC" form. It is both sent
                ' to the HTTP service and used as a key in the cardno lookup.
                card_no.Text = SelData("HC", ResData, 18, 5)
                Dim SearchCount As Integer, DataFlag As Boolean = False
                ' JSON request body. mach_no is "Booth" followed by the booth number (booth 3
                ' gives "Booth3"), and value is always 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                SearchCount = 0
                ' At most three attempts, each a synchronous POST with 10-second timeouts, waiting
                ' for readyState 4 while keeping the UI responsive. An exstatus of 0 ends the
                ' loop. Otherwise the code waits one second and tries again. The database lookup
                ' below runs whatever the outcome.
                Do While searching = True And CardRD And SearchCount < 3
                    SearchCount = SearchCount + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    Do Until HttpClient.readyState = 4
                        Application.DoEvents()
                    Loop
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If Val(Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit Do
                    End If
                    Msg.Text = "尋找中......"
                    TimeDelay(1000)
                Loop
                WinConn = New Odbc.OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New Odbc.OdbcConnection(PCOINStr)
                pConn.Open()
                ' The row must match the member number from block 5, the card_no from block 0 and
                ' the logged-in branch. No match, a negative ticket count or a ban stops the
                ' merge.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", memberno.Text)
                pConnCom.Parameters.AddWithValue("?", card_no.Text)
                pConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Return
                Else
                    If Pcrs("newticket") < 0 Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "無彩票數"
                        MsgBox("無彩票數", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        Return
                    End If
                    If Pcrs("ban") = "*" Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "已鎖卡"
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        Return
                    Else
                        ' Flag is forced to "1" and the displayed balances are replaced with the
                        ' database values. credit is newcredit plus newbonus, which is why the
                        ' update below stores the sum as newcredit and resets newbonus to 0.
                        Flag.Text = "1"
                        member_no.Text = Pcrs("member_no")
                        kindno.Text = Pcrs("cardkind")
                        storeno.Text = Pcrs("storeno")
                        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                        credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                        ticket.Text = Pcrs("newticket")
                        level.Text = Pcrs("class")
                        point.Text = Pcrs("lastpoint")
                        ' The database date is shown as yyyy-mm-dd, with dashes, unlike the slash
                        ' format used in path 2.
                        redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                        total.Text = Pcrs("amount")
                        addtick.Text = Val(eticket.Text)
                        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                        ' A row with no tickets, credit, bonus or spending, on a card whose type
                        ' is not "M", counts as a first issue.
                        If Pcrs("newticket") = 0 And Pcrs("newcredit") + Pcrs("newbonus") = 0 And Pcrs("amount") = 0 And Not kindclass.Text = "M" Then
                            FirstIssue = True
                        End If
                        Pcrs.Close()
                        pConn.Close()
                        WinConn.Close()
                    End If
                End If
                Exit Select
        End Select
        If SelReader = 2 Then
            ' This copy of the record starts with an extra "02," item and is used only to compute
            ' the checksum: as on the read side, the sum starts at 2 and covers positions 2 to 25,
            ' mod 256. Asc("C") is 67, Asc("N") is 78, and Asc(1) is Asc("1"), which is 49.
            CardRecord = "02," & Asc("C") & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text) + Val(ecredit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & Asc("N") & "," & DecByte(3, Hex(Val(point.Text) + Val(epoint.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(VipLastDate))) & "," & DecByte(3, Hex(Val(total.Text) + Val(etotal.Text)))
            DataChecksum = 2
            For I = 2 To 25
                DataChecksum = DataChecksum + SelData("A", CardRecord, I, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            ' The record actually written has no leading "02,", has the checksum appended after
            ' the spending total, and is padded with five zero fields. Every balance written is
            ' the card value plus the matching e* amount.
            CardRecord = Asc("C") & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text) + Val(ecredit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & Asc("N") & "," & DecByte(3, Hex(Val(point.Text) + Val(epoint.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(VipLastDate))) & "," & DecByte(3, Hex(Val(total.Text) + Val(etotal.Text))) & "," & CByte(DataChecksum) & ",0,0,0,0,0"
            ' Anything other than "OK" from RF_Write stops the merge before any database change.
            ResData = RF_Write(ViPIDSTR, 6, CardRecord)
            If ResData <> "OK" Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Return
            End If
        End If
        Dim NewCard As String = ""
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' The new card number is the trimmed branch code followed by the card number, left-padded
        ' so the result is 10 characters. For example, branch "AB" with card 1234 gives
        ' "AB00001234".
        NewCard = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        SQL = "select * from branch where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' If the branch is found, its name is shown. NewCard is rebuilt with the same formula, so
        ' its value does not change.
        If rs.Read Then
            sbranch.Text = rs("branch")
            NewCard = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        If SelReader = 1 Then
            ' Path 1 updates the same row found earlier. Tickets, credit, points and amount become
            ' the merged sums, the bonus is cleared because it is now included in newcredit, and
            ' the date and time (time cut to hh:mm) are refreshed.
            SQL = "update CARDNO set lastdate=?,lasttime=?,newticket=?,newcredit=?,lastpoint=?,amount=?,newbonus='0' where  memberno=? and card_no=? and lastbrano=?"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", LogDay)
            pConnCom.Parameters.AddWithValue("?", Microsoft.VisualBasic.Left(LogTime, 5))
            pConnCom.Parameters.AddWithValue("?", CStr(Val(newtick.Text)))
            pConnCom.Parameters.AddWithValue("?", CStr(Val(credit.Text) + Val(ecredit.Text)))
            pConnCom.Parameters.AddWithValue("?", CStr(Val(point.Text) + Val(epoint.Text)))
            pConnCom.Parameters.AddWithValue("?", CStr(Val(total.Text) + Val(etotal.Text)))
            pConnCom.Parameters.AddWithValue("?", memberno.Text)
            pConnCom.Parameters.AddWithValue("?", card_no.Text)
            pConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            pConnCom.ExecuteNonQuery()
            ' Each non-zero merged amount gets its own audit row of kind "CO". fntick holds the
            ' balance before the merge and addtick holds the amount added. In path 1, the ticket
            ' row goes to rfhandcard on the WinGift connection and also records member_no.
            If Val(eticket.Text) > 0 Then
                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno,member_no) values (?,?,'" & "CO" & "','" & "IC卡彩票數合併" & "','" & "T" & "','" & "彩票" & "',?,?,?,?,'" & "*" & "',?,?)"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("?", NewCard)
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(ticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(eticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                WinConnCom.Parameters.AddWithValue("?", memberno.Text)
                WinConnCom.Parameters.AddWithValue("?", member_no.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            If Val(ecredit.Text) > 0 Then
                SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" & "CO" & "','" & "代幣儲值合併" & "','" & "C" & "','" & "儲值" & "',?,?,?,?,'" & "*" & "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", LogDay)
                pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("?", NewCard)
                pConnCom.Parameters.AddWithValue("?", CStr(Val(credit.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(epoint.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" & "CO" & "','" & "回饋點數合併" & "','" & "P" & "','" & "點數" & "',?,?,?,?,'" & "*" & "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", LogDay)
                pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("?", NewCard)
                pConnCom.Parameters.AddWithValue("?", CStr(Val(point.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(etotal.Text) > 0 Then
                SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" & "CO" & "','" & "消費額合併" & "','" & "M" & "','" & "金額" & "',?,?,?,?,'" & "*" & "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", LogDay)
                pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("?", NewCard)
                pConnCom.Parameters.AddWithValue("?", CStr(Val(total.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            ' On a first issue, one FUNCARD unit is moved from stock to used for the logged-in
            ' branch.
            If FirstIssue And Not kindclass.Text = "M" Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='" & "FUNCARD" & "' and logbrano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If
            pConn.Close()
            WinConn.Close()
            ' Rows in exgcard and subpaybox keyed by OldCardname are repointed to NewCard. In path
            ' 1, they also get the member_no taken from the database row.
            FunCardCon = New Odbc.OdbcConnection(FunCardStr)
            FunCardCon.Open()
            SQL = "update exgcard set newcardno=?,member_no=? where cardno=?"
            FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("?", NewCard)
            FunCardConCom.Parameters.AddWithValue("?", member_no.Text)
            FunCardConCom.Parameters.AddWithValue("?", CStr(OldCardname))
            FunCardConCom.ExecuteNonQuery()
            SQL = "update subpaybox set newcardno=?,member_no=? where cardno=?"
            FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("?", NewCard)
            FunCardConCom.Parameters.AddWithValue("?", member_no.Text)
            FunCardConCom.Parameters.AddWithValue("?", CStr(OldCardname))
            FunCardConCom.ExecuteNonQuery()
            FunCardCon.Close()
        Else
            ' In path 2, the ticket audit row goes to HANDCARD instead, without member_no. The
            ' credit, point and spending rows are the same as in path 1.
            If Val(eticket.Text) > 0 Then
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'" & "CO" & "','" & "IC卡彩票數合併" & "','" & "T" & "','" & "彩票" & "',?,?,?,?,'" & "*" & "',?)"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", LogDay)
                WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("?", NewCard)
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(ticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", CStr(Val(eticket.Text)))
                WinConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                WinConnCom.Parameters.AddWithValue("?", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            If Val(ecredit.Text) > 0 Then
                SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" & "CO" & "','" & "代幣儲值合併" & "','" & "C" & "','" & "儲值" & "',?,?,?,?,'" & "*" & "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", LogDay)
                pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("?", NewCard)
                pConnCom.Parameters.AddWithValue("?", CStr(Val(credit.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(Val(ecredit.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(epoint.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" & "CO" & "','" & "回饋點數合併" & "','" & "P" & "','" & "點數" & "',?,?,?,?,'" & "*" & "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", LogDay)
                pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("?", NewCard)
                pConnCom.Parameters.AddWithValue("?", CStr(Val(point.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(Val(epoint.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            If Val(etotal.Text) > 0 Then
                SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" & "CO" & "','" & "消費額合併" & "','" & "M" & "','" & "金額" & "',?,?,?,?,'" & "*" & "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", LogDay)
                pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
                pConnCom.Parameters.AddWithValue("?", NewCard)
                pConnCom.Parameters.AddWithValue("?", CStr(Val(total.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(Val(etotal.Text)))
                pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
                pConnCom.ExecuteNonQuery()
            End If
            ' The cardno row is inserted or updated by card and store number. Either way, it
            ' receives the merged balances and the member number from block 5.
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("?", CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader
            Dim CardNoValues As Object()
            If Not Pcrs.Read Then
                ' A new row also stores the card kind, level and issue date. The issue date falls
                ' back to the last-use date if block 5 held no valid date.
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastpoint,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,?,?,?,?,?,?,?,?)"
                CardNoValues = New Object() {LogDay, Microsoft.VisualBasic.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text) + Val(etotal.Text)), CStr(Val(point.Text) + Val(epoint.Text)), CStr(Val(credit.Text) + Val(ecredit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text}
            Else
                ' An existing row has avlcredit reset to 0 and keeps its card kind and level.
                SQL = "update CARDNO set lastdate=?,lasttime=?,memberno=?,lastticket=?,lastcredit=?,lastpoint=?,amount=?,avlcredit='0' where cardno=? and storeno=?"
                CardNoValues = New Object() {LogDay, Microsoft.VisualBasic.Left(LogTime, 5), memberno.Text, CStr(Val(newtick.Text)), CStr(Val(credit.Text) + Val(ecredit.Text)), CStr(Val(point.Text) + Val(epoint.Text)), CStr(Val(total.Text) + Val(etotal.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
            End If
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            ' ODBC binds "?" markers by position, so the order of CardNoValues must match the
            ' order of the markers in whichever statement was chosen.
            For Each CardNoValue In CardNoValues
                pConnCom.Parameters.AddWithValue("?", CardNoValue)
            Next
            pConnCom.ExecuteNonQuery()
            ' The flag character read from the card (position 18) decides this decrement. The
            ' record just written sets that byte to "1", so the same card does not trigger it
            ' again.
            If Val(Flag.Text) <> 1 And Not kindclass.Text = "M" Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='" & "FUNCARD" & "' and logbrano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If
            Pcrs.Close()
            pConn.Close()
            WinConn.Close()
            FunCardCon = New Odbc.OdbcConnection(FunCardStr)
            FunCardCon.Open()
            ' Unlike path 1, path 2 updates only newcardno and leaves member_no unchanged.
            SQL = "update exgcard set newcardno=? where cardno=?"
            FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("?", NewCard)
            FunCardConCom.Parameters.AddWithValue("?", CStr(OldCardname))
            FunCardConCom.ExecuteNonQuery()
            SQL = "update subpaybox set newcardno=? where cardno=?"
            FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("?", NewCard)
            FunCardConCom.Parameters.AddWithValue("?", CStr(OldCardname))
            FunCardConCom.ExecuteNonQuery()
            FunCardCon.Close()
        End If
        ' The form now shows the merged totals. newtick already holds the merged ticket count.
        credit.Text = Val(credit.Text) + Val(ecredit.Text)
        point.Text = Val(point.Text) + Val(epoint.Text)
        total.Text = Val(total.Text) + Val(etotal.Text)
        Msg.Text = "完成合併"
        MsgBox("完成合併", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "完成")
        ' After a merge, Button5 is enabled and Button8 is disabled.
        Button5.Enabled = True
        Button8.Enabled = False
        ' Leaves before the error label, so a successful run never enters the handler.
        Exit Sub
' Any runtime error lands here. Polling stops, the error number and text are shown, and the
' open connections are closed.
RF_ERROR:
        ' Polling is not restarted here. Whatever state RF_ST or VIP_ST would call for is left as
        ' it is.
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        ' FunCardCon is tested for Nothing because it is created only near the end of the method.
        If FunCardCon IsNot Nothing AndAlso FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()
    End Sub

End Class
