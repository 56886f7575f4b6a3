' Clears the ticket, credit, point and total balances of a member card and records what was
' cleared. RF_Zero stops card polling, reads area 5 of the card for kind, branch, issue date and
' member number, checks them, and then reads area 6. If area 6 does not repeat the member number,
' balances come from the card itself and area 6 is later rewritten with zeros (SelReader 2).
' Otherwise the card number read with newViPIDSTR is posted to the web service at URL, and
' balances come from the server card table (SelReader 1). Both paths write log rows and zero the
' card rows in the databases behind PCOINStr, WinGiftStr and FunCardStr, sharing the form's
' class-level connections, commands and text fields.
Partial Public Class combocard
    Inherits Form

    Sub RF_Zero()
        Dim i As Integer, j As Integer
        Dim Temp2, rcardno As String
        Dim Crt_Year, Crt_Month, Crt_Day, Crt_Date As String
        Dim searching As Boolean = True

        On Error GoTo err_trap

        ' Crt_Date is the four-digit year followed by two-digit month and day, each left-padded
        ' with "0" through Right("00"+n, 2), so month 3 and day 7 give the year followed by
        ' "0307"; only Crt_Date is used later, as the date written back to the card.
        Crt_Year = Trim(Str(Year(Today)))
        Crt_Month = Strings.Right("00" + Trim(Str(Month(Today))), 2)
        Crt_Day = Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        Crt_Date = Trim(Str(Year(Today))) + Strings.Right("00" + Trim(Str(Month(Today))), 2) + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        InsrtMSG.Visible = False

        ' Polling is halted so the reader is not polled while this routine reads and writes the
        ' card; only a failed card read restarts it, and other early exits leave it stopped.
        _cardPolling.StopPolling()

        ' RF_Read returns the literal "ERROR" on failure, otherwise a record that SelData slices
        ' by 1-based position and width, with "C", "H" and "A" picking the form of the returned
        ' field.
        ResData = RF_Read(ViPIDSTR, 5, 3)

        If ResData = "ERROR" Then
            connActive = False

            If RF_ST = True Then
                _cardPolling.start(Me.cbReader)
            End If

            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If

            Exit Sub
        End If

        ' Only kinds "M" and "O" at position 2 of area 5 are accepted; anything else ends the
        ' routine with the language-specific "not VIP" message.
        If SelData("C", ResData, 2, 1) <> "M" And SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        kindclass.Text = SelData("C", ResData, 2, 1)
        brano.Text = Trim(SelData("C", ResData, 3, 4))
        ' The four bytes at positions 7-10 hold the issue date as an eight-digit number, so a
        ' value abcdefgh is reshaped to abcd/ef/gh on the next line.
        isudate.Text = Trim(HexDec(SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) + "/" + Mid(isudate.Text, 5, 2) + "/" + Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 11, 12)

        If kindclass.Text <> "O" And kindclass.Text <> "M" Then
            connActive = False
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' Characters 2-3 of the member number must be "NR" or "0R"; in area "T", operators other
        ' than a supervisor are further limited to "NR".
        If Mid(memberno.Text, 2, 2) <> "NR" And Mid(memberno.Text, 2, 2) <> "0R" Then
            connActive = False
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If userlogin.Area_Loca = "T" Then
            If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then
                If Mid(memberno.Text, 2, 2) <> "NR" Then
                    connActive = False
                    Msg.Text = "限Funcard使用"
                    MsgBox("限Funcard使用", , GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            End If
        End If

        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False

            Exit Sub
        End If

        ' Area 6 must start with kind "C" at position 2 before its contents are trusted.
        If SelData("C", ResData, 2, 1) <> "C" Then
            connActive = False
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' The branch point of the routine: a member number repeated at positions 34-45 of area 6
        ' sends the card to the server path (SelReader 1). A mismatch means the balances are read
        ' from area 6 itself, provided its first data byte is neither FF nor 00.
        If memberno.Text <> SelData("C", ResData, 34, 12) Then
            If SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If

            If SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                Exit Sub
            End If

            ' The checksum is 2 plus the bytes at positions 2 through 25, modulo 256; for bytes
            ' summing to 300 it is 302 mod 256 = 46. Position 26 must match it or hold 255,
            ' otherwise the card is rejected.
            DataChecksum = 2
            For i = 2 To 25
                DataChecksum = DataChecksum + SelData("A", ResData, i, 1)
            Next i
            DataChecksum = DataChecksum Mod 256

            If SelData("A", ResData, 26, 1) <> DataChecksum And SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                Exit Sub
            End If

            ' A card whose ticket field at positions 11-13 is zero has nothing to clear on this
            ' path and is refused before any field is filled.
            If Val(HexDec(SelData("H", ResData, 11, 3))) <= 0 Then
                Msg.Text = "無彩票數"
                MsgBox("無彩票數", , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If

            kindno.Text = SelData("C", ResData, 2, 1)
            storeno.Text = HexDec(SelData("H", ResData, 3, 2))
            ' The three-byte card number is decoded and left-padded to eight digits, so 1234
            ' becomes "00001234".
            cardno.Text = Strings.Right("00000000" + Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 8)
            credit.Text = HexDec(SelData("H", ResData, 8, 3))
            ticket.Text = HexDec(SelData("H", ResData, 11, 3))
            level.Text = SelData("C", ResData, 14, 1)
            point.Text = Val(HexDec(SelData("H", ResData, 15, 3)))
            ' Point values above 100000 are displayed and handled as 0, so no HANDPOINT row is
            ' written for them later.
            If Val(point.Text) > 100000 Then
                point.Text = 0
            End If

            Flag.Text = SelData("C", ResData, 18, 1)

            ' The redemption date at positions 19-22 is reshaped like the issue date, and it
            ' replaces the issue date when the latter does not parse as a date.
            redate.Text = Trim(HexDec(SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) + "/" + Mid(redate.Text, 5, 2) + "/" + Mid(redate.Text, 7, 8)
            If IsDate(isudate.Text) = False Then
                isudate.Text = redate.Text
            End If

            total.Text = HexDec(SelData("H", ResData, 23, 3))

            ' addtick is the negative of the ticket balance, so newtick always comes out as 0 and
            ' shows the balance after clearing.
            addtick.Text = -1 * Val(ticket.Text)

            newtick.Text = Val(ticket.Text) + Val(addtick.Text)


            SelReader = 2

            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()

            ' Looks up the local card row by numeric card and store number; a missing row is
            ' allowed and is inserted later, while a locked ("*") row or one whose cardkind is not
            ' "C" stops the routine.
            SQL = "select * from cardno where cardno='" + CStr(Val(cardno.Text)) + "' and storeno='" + CStr(Val(storeno.Text)) + "'"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader()

            If Pcrs.Read() = True Then
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLang(userlogin.Area_Loca, "msglocked"), , GLang(userlogin.Area_Loca, "msgerror"))

                    connActive = False
                    Exit Sub

                End If

                If Pcrs("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", , GLang(userlogin.Area_Loca, "msgerror"))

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
                ' Reaching Case 1 means area 6 carried the member number, so the card's own
                ' balances are not used; the card number is read separately with the newViPIDSTR
                ' key.
                On Error GoTo err_trap

                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False

                    If RF_ST = True Then
                        _cardPolling.start(Me.cbReader)
                    End If

                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                    MsgBox(GLang(userlogin.Area_Loca, "msgticketlow"), , GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If

                ' The five "HC" bytes at position 18 become card_no, which keys both the web
                ' request and the server card rows.
                card_no.Text = SelData("HC", ResData, 18, 5)

                ' JSON body for the "reader.incard" method, naming the booth as "Booth" plus the
                ' booth number and sending value 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"

                Dim Retry As Integer

                Retry = 0
                ' Up to three tries, each waiting one second when the reply's exstatus is not 0.
                ' The loop also ends when searching is false or CardRD is false, and the database
                ' lookup below runs whether or not the service answered with 0.
                Do While (searching = True) And (CardRD = True) And (Retry < 3)
                    Retry = Retry + 1

                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()

                    ' Open is called with async False, so send blocks; the readyState loop only
                    ' pumps UI messages until state 4 (completed).
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")

                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str

                    'Send the information to the page
                    HttpClient.send(PostData)
                    'Wait until the request is completed, before going on
                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop

                    'Read the response as text
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data

                    ' Val of a missing or non-numeric exstatus is 0, which counts as success here
                    ' and also stops polling.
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

                ' The server row must match member number, card number and the operator's branch
                ' (lastbrano); no match ends the routine and clears the member number on the form.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader()

                If Pcrs.Read() <> True Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()

                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", , "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                End If

                ' The card is refused only when tickets are zero or less and credit plus bonus is
                ' also zero or less; a card with any balance goes on.
                If Pcrs("newticket") <= 0 And Pcrs("newcredit") + Pcrs("newbonus") <= 0 Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "無彩票數及點數"
                    MsgBox("無彩票數及點數", , GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If

                If Pcrs("ban") = "*" Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已鎖卡"
                    MsgBox(GLang(userlogin.Area_Loca, "msglocked"), , GLang(userlogin.Area_Loca, "msgerror"))

                    Exit Sub

                End If

                ' RF_only is set here and nowhere else in this routine.
                RF_only = True

                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Strings.Right("00000000" + Trim(Str(Pcrs("cardno"))), 8)
                ' Credit shown for a server card is newcredit plus newbonus, so both are cleared
                ' together by the update below.
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                ' The server's lastdate is formatted with dashes as year-mm-dd, unlike the slash
                ' form used for dates decoded from the card.
                redate.Text = Trim(Str(Year(Pcrs("lastdate")))) + "-" + Strings.Right("00" + Trim(Str(Month(Pcrs("lastdate")))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                total.Text = Pcrs("amount")

                addtick.Text = -1 * Val(ticket.Text)

                newtick.Text = Val(ticket.Text) + Val(addtick.Text)

                Pcrs.Close()
                pConn.Close()
                WinConn.Close()
            Case 2
        End Select

        ' Only the card-data path rewrites area 6; Case 2 above is empty because its reading was
        ' done earlier.
        If SelReader = 2 Then
            ' This first string carries a leading "02" element so that SelData positions 2 to 25
            ' line up with the read layout checked earlier. The fields are kind 67 ("C"), 2-byte
            ' store, 3-byte card number, zero credit and ticket, level 78 ("N"), zero points, flag
            ' Asc("1"), today's date in 4 bytes, and zero total.
            Temp2 = "02" & "," & CStr(67) & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(0))) & "," & DecByte(3, Hex(Val(0))) & "," & 78 & "," & DecByte(3, Hex(Val(0))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(Crt_Date))) & "," & DecByte(3, Hex(Val(0)))
            ' The checksum is computed the same way as on read, starting from 2 and summing
            ' positions 2-25 modulo 256, so the rewritten card passes the check on its next read.
            DataChecksum = 2

            For j = 2 To 25
                DataChecksum = DataChecksum + SelData("A", Temp2, j, 1)
            Next j

            DataChecksum = DataChecksum Mod 256

            ' The record actually written drops the "02" lead, appends the checksum and pads with
            ' five zero fields.
            Temp2 = CStr(67) & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(0))) & "," & DecByte(3, Hex(Val(0))) & "," & 78 & "," & DecByte(3, Hex(Val(0))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(Crt_Date))) & "," & DecByte(3, Hex(Val(0))) & "," & DataChecksum & ",0,0,0,0,0"
            ResData = RF_Write(ViPIDSTR, 6, Temp2)

            ' Any reply other than "OK" aborts before any database row is touched, so a failed
            ' card write leaves the records unchanged.
            If ResData <> "OK" Then
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgwrerror"), , GLang(userlogin.Area_Loca, "msgerror"))

                _cardPolling.StopPolling()
                Exit Sub
            End If

        End If

        ' rcardno is the trimmed branch code followed by the card number padded to fill ten
        ' characters, so branch "AB" with card 1234 gives "AB00001234"; it is recomputed below
        ' with the same inputs and the same result.
        rcardno = Trim(brano.Text) + Strings.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()

        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()

        rcardno = Trim(brano.Text) + Strings.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        ' The branch lookup only fills the branch name for display; a missing branch leaves
        ' rcardno as already built.
        SQL = "select * from branch where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader()

        If rs.Read() = True Then
            sbranch.Text = rs("branch")

            rcardno = Trim(brano.Text) + Strings.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        End If

        rs.Close()

        ' OldCardname keeps the composed card number in a class-level field after this routine
        ' returns.
        OldCardname = rcardno

        If SelReader = 1 Then

            If Val(ticket.Text) > 0 Then
                ' One log row records the tickets removed, with the old count in fntick and its
                ' negative in addtick; it is skipped when no tickets were held.
                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'" + "DE" + "','" + "IC卡彩票數清除" + "','" + "T" + "','" + "彩票" + "',?,'" + CStr(Val(ticket.Text)) + "','" + CStr(-1 * Val(ticket.Text)) + "',?,'" + "*" + "',?)"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay + " " + LogTime)
                WinConnCom.Parameters.AddWithValue("@cardno", rcardno)
                WinConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If

            ' The server card row is zeroed in the PCOIN database and then, with the same
            ' statement and keys, in the FunCard database, so both copies agree.
            SQL = "update CARDNO set lastdate=?,lasttime=?" + _
            ",newticket='" + CStr(Val(0)) + "',newcredit='" + CStr(Val(0)) + "',lastpoint='" + CStr(Val(0)) + _
            "',amount='" + CStr(Val(0)) + "',newbonus='0' where  memberno=? and card_no=? and lastbrano=?"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
            pConnCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
            pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
            pConnCom.ExecuteNonQuery()

            pConn.Close()
            WinConn.Close()


            FunCardCon = New Odbc.OdbcConnection(FunCardStr)
            FunCardCon.Open()

            SQL = "update CARDNO set lastdate=?,lasttime=?" + _
            ",newticket='" + CStr(Val(0)) + "',newcredit='" + CStr(Val(0)) + "',lastpoint='" + CStr(Val(0)) + _
            "',amount='" + CStr(Val(0)) + "',newbonus='0' where  memberno=? and card_no=? and lastbrano=?"
            FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@lastdate", LogDay)
            FunCardConCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
            FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
            FunCardConCom.Parameters.AddWithValue("@card_no", card_no.Text)
            FunCardConCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
            FunCardConCom.ExecuteNonQuery()

            FunCardCon.Close()

        Else
            ' Each of tickets, credit, points and total gets its own log row only when positive.
            ' The tickets row goes to WinGift, the other three to PCOIN, each storing the cleared
            ' value and its negative.
            If Val(ticket.Text) > 0 Then
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values (?,?,'" + "DE" + "','" + "IC卡彩票數清除" + "','" + "T" + "','" + "彩票" + "',?,'" + CStr(Val(ticket.Text)) + "','" + CStr(-1 * Val(ticket.Text)) + "',?,'" + "*" + "',?)"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay + " " + LogTime)
                WinConnCom.Parameters.AddWithValue("@cardno", rcardno)
                WinConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If

            If Val(credit.Text) > 0 Then
                SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" + "DE" + "','" + "代幣儲值清除" + "','" + "C" + "','" + "儲值" + "',?,'" + CStr(Val(credit.Text)) + "','" + CStr(-1 * Val(credit.Text)) + "',?,'" + "*" + "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay + " " + LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", rcardno)
                pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If

            If Val(point.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" + "DE" + "','" + "回餽點數清除" + "','" + "P" + "','" + "點數" + "',?,'" + CStr(Val(point.Text)) + "','" + CStr(-1 * Val(point.Text)) + "',?,'" + "*" + "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay + " " + LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", rcardno)
                pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If

            If Val(total.Text) > 0 Then
                SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values (?,?,'" + "DE" + "','" + "累計金額清除" + "','" + "M" + "','" + "金額" + "',?,'" + CStr(Val(total.Text)) + "','" + CStr(-1 * Val(total.Text)) + "',?,'" + "*" + "')"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@date", LogDay)
                pConnCom.Parameters.AddWithValue("@vtime", LogDay + " " + LogTime)
                pConnCom.Parameters.AddWithValue("@cardno", rcardno)
                pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If

            ' Same lookup as the pre-check above: a missing local row is inserted with zero
            ' amounts and the card's kind, level, member number and issue date, while an existing
            ' row is zeroed and given this member number.
            SQL = "select * from cardno where cardno='" + CStr(Val(cardno.Text)) + "' and storeno='" + CStr(Val(storeno.Text)) + "'"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader()

            If Pcrs.Read() <> True Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,'" + CStr(Val(storeno.Text)) + "','" + CStr(Val(cardno.Text)) + "','" + CStr(Val(0)) + "','" + CStr(Val(0)) + "','" + CStr(Val(0)) + "',?,?)"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
                pConnCom.Parameters.AddWithValue("@cardkind", kindno.Text)
                pConnCom.Parameters.AddWithValue("@class", level.Text)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@issuedate", isudate.Text)
            Else
                SQL = "update CARDNO set lastdate=?,lasttime=?,memberno=?" + _
                ",lastticket='" + CStr(Val(0)) + "',lastcredit='" + CStr(Val(0)) + "',lastpoint='" + CStr(Val(0)) + _
                "',amount='" + CStr(Val(0)) + "',avlcredit='0' where cardno='" + CStr(Val(cardno.Text)) + "' and storeno='" + CStr(Val(storeno.Text)) + "'"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@lastdate", LogDay)
                pConnCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            End If

            ' Runs whichever insert or update was prepared in the branch above.
            pConnCom.ExecuteNonQuery()

            Pcrs.Close()
            pConn.Close()
            WinConn.Close()


            FunCardCon = New Odbc.OdbcConnection(FunCardStr)
            FunCardCon.Open()

            ' The FunCard copy of the row is zeroed the same way, except that avlcredit is not set
            ' there; it matches by the numeric card and store numbers.
            SQL = "update CARDNO set lastdate=?,lasttime=?,memberno=?" + _
            ",lastticket='" + CStr(Val(0)) + "',lastcredit='" + CStr(Val(0)) + "',lastpoint='" + CStr(Val(0)) + _
            "',amount='" + CStr(Val(0)) + "' where cardno='" + CStr(Val(cardno.Text)) + "' and storeno='" + CStr(Val(storeno.Text)) + "'"
            FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("@lastdate", LogDay)
            FunCardConCom.Parameters.AddWithValue("@lasttime", Strings.Left(LogTime, 5))
            FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
            FunCardConCom.ExecuteNonQuery()

            FunCardCon.Close()

        End If

        ' The e* fields keep the balances as they stood before clearing, for display after the
        ' reset.
        eticket.Text = ticket.Text
        ecredit.Text = credit.Text
        epoint.Text = point.Text
        etotal.Text = total.Text

        Msg.Text = "歸零完成請取回卡片"
        ' After a completed reset, Button5 is disabled and Button8 enabled.
        Button5.Enabled = False
        Button8.Enabled = True
        Exit Sub
err_trap:
        ' Any runtime error lands here. Polling stays stopped, the error number and text are
        ' shown, and each connection still open is closed.
        _cardPolling.StopPolling()

        InsrtMSG.Visible = False

        MsgBox(Err.Number & Err.Description, , "error")

        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If

        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If

        ' FunCardCon is tested for Nothing first because it is only created near the end of both
        ' database paths.
        If FunCardCon IsNot Nothing AndAlso FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If

        Exit Sub
    End Sub
End Class
