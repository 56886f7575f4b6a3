' Merges the extra ticket, credit, point and total amounts typed into the form (eticket, ecredit,
' epoint, etotal) into a member IC card, then records the merge in several ODBC databases. The
' card is read twice: one block for member identity and one for balances. After validation and a
' lock/kind check against the cardno table, the summed balances are written back to the card. Only
' after the card write succeeds are the log rows, the cardno row and the exgcard/subpaybox links
' to the new card number written. The method works through class-level fields such as Reader,
' ResData, SQL, LogDay, LogTime and the connection strings rather than local variables.
Partial Public Class csocombocard
    Inherits System.Windows.Forms.Form

    Sub IC_ComBo()
        ' Str gives a positive number a leading space, which Trim removes, and "00" plus Right 2
        ' zero-pads: month 3 becomes "003", then "03".
        YY = Trim(Str(Year(Today)))
        MM = Strings.Right("00" + Trim(Str(Month(Today))), 2)
        DD = Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' TDATE is the same date as eight digits, year then month then day; it is written to the
        ' card as the merge date.
        Dim TDATE As String = Trim(Str(Year(Today))) + Strings.Right("00" + Trim(Str(Month(Today))), 2) + Strings.Right("00" + Trim(Str(DateAndTime.Day(Today))), 2)
        Dim newcard As String
        newcard = ""
        ' When RF_only is set, no merge is allowed; connActive is cleared and the card reader is
        ' sent the same "2,74" call that each rejection path below sends.
        If RF_only = True Then
            connActive = False
            Msg.Text = "限使用已激活卡片"
            MsgBox("限使用已激活卡片請先激活", MsgBoxStyle.OkOnly, "限使用已激活卡片")
            Call ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        ' The first read returns the identity block; the character at position 3 must be "M" for a
        ' member card.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Call ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        If SelData("C", ResData, 3, 1) <> "M" Then
            MsgBox("非會員卡或非感應Funcard,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Call ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        kindclass.Text = SelData("C", ResData, 3, 1)
        brano.Text = Trim(SelData("C", ResData, 4, 4))
        ' The issue date is stored as hex, decoded to a digit string and split into
        ' year/month/day, so "12345678" shows as "1234/56/78"; Mid from 7 keeps the rest of the
        ' string.
        isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) + "/" + Mid(isudate.Text, 5, 2) + "/" + Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 12, 12)
        ' The second read returns the balance block, whose first byte must be neither FF nor 00
        ' and whose character at position 3 must be "C".
        ResData = icWRJLData(Reader, "R", 0, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Call ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        If SelData("H", ResData, 3, 1) = "FF" Then
            Call ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If SelData("H", ResData, 3, 1) = "00" Then
            Call ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If SelData("C", ResData, 3, 1) <> "C" Then
            Call ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' Only a negative decoded ticket count is rejected; zero passes.
        If Val(HexDec(SelData("H", ResData, 12, 3))) < 0 Then
            Call ICreader_DATA(Reader, "2," & 74)
            Msg.Text = "無彩票數"
            MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindno.Text = SelData("C", ResData, 3, 1)
        storeno.Text = HexDec(SelData("H", ResData, 4, 2))
        ' The card number is zero-padded to eight digits, so 1234 shows as "00001234".
        cardno.Text = Strings.Right("00000000" + Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
        credit.Text = HexDec(SelData("H", ResData, 9, 3))
        ticket.Text = HexDec(SelData("H", ResData, 12, 3))
        level.Text = SelData("C", ResData, 15, 1)
        point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
        redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) + "/" + Mid(redate.Text, 5, 2) + "/" + Mid(redate.Text, 7, 8)
        total.Text = HexDec(SelData("H", ResData, 24, 3))
        addtick.Text = Val(eticket.Text)
        ' newtick is the ticket count that will be written, the card's current tickets plus the
        ' extra tickets entered.
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        SelReader = 3
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        ' Val strips the padding, so "00001234" is looked up as 1234. A missing row is not an
        ' error; one is inserted after the card write.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' A ban of "*" marks a locked card, and any cardkind other than "C" is treated as a
            ' secondary card; both stop the merge before the card is touched.
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                Call ICreader_DATA(Reader, "2," & 74)
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                Call ICreader_DATA(Reader, "2," & 74)
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()
        ' The write payload keeps the same field order as the balance block: store, card number,
        ' merged credit, new tickets, merged points, merged total and today's date. Each value is
        ' hex-encoded and sized by DecByte to 2, 3 or 4 bytes, and the fixed values 78 and Asc(1)
        ' sit between them.
        tempStr = 67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text) + Val(ecredit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text) + Val(epoint.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TDATE))) & "," & DecByte(3, Hex(Val(total.Text) + Val(etotal.Text)))
        ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & tempStr)
        ' On "NULL" the reader is closed and the method returns quietly. On "ERROR" it also sends
        ' the rejection call and sets PressSTOP. In both cases nothing is written to any database.
        If ResData = "NULL" Then
            IcCloseReader()
            Exit Sub
        ElseIf ResData = "ERROR" Then
            Call ICreader_DATA(Reader, "2," & 74)
            IcCloseReader()
            PressSTOP = True
            Exit Sub
        End If
        ' From here the card already holds the merged values, so the database steps below only
        ' record what was written.
        IcCloseReader()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' newcard is brano followed by the card number, padded so the whole is ten characters:
        ' brano "AB" and cardno 1234 give "0000000"+"1234" truncated to 8, that is "AB00001234".
        newcard = Trim(brano.Text) + Strings.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        SQL = "select * from branch where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' A matching branch row only fills sbranch; newcard is recomputed to the same value as
        ' above.
        If rs.Read Then
            sbranch.Text = rs("branch")
            newcard = Trim(brano.Text) + Strings.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        ' Each log row is written only when its extra amount is positive. fntick holds the card's
        ' value before the merge and addtick holds the added amount. HANDCARD goes to the WinGift
        ' connection and the other three go to the PCOIN connection.
        If Val(eticket.Text) > 0 Then
            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values ('" + LogDay + "','" & LogDay + " " & LogTime & "','" & "CO" & "','" & "IC卡彩票數合併" & "','" & "T" & "','" & "彩票" & "',?,'" & Val(ticket.Text) & "','" & Val(eticket.Text) & "',?,'" & "*" & "',?)"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", newcard)
            WinConnCom.Parameters.AddWithValue("?", tTransfer(userlogin.User_Name) & "")
            WinConnCom.Parameters.AddWithValue("?", memberno.Text)
            WinConnCom.ExecuteNonQuery()
        End If
        If Val(ecredit.Text) > 0 Then
            SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" + LogDay + "','" & LogDay + " " & LogTime & "','" & "CO" & "','" & "代幣儲值合併" & "','" & "C" & "','" & "儲值" & "',?,'" & Val(credit.Text) & "','" & Val(ecredit.Text) & "',?,'" & "*" & "')"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", newcard)
            pConnCom.Parameters.AddWithValue("?", tTransfer(userlogin.User_Name) & "")
            pConnCom.ExecuteNonQuery()
        End If
        If Val(epoint.Text) > 0 Then
            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" + LogDay + "','" & LogDay + " " & LogTime & "','" & "CO" & "','" & "回饋點數合併" & "','" & "P" & "','" & "點數" & "',?,'" & Val(point.Text) & "','" & Val(epoint.Text) & "',?,'" & "*" & "')"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", newcard)
            pConnCom.Parameters.AddWithValue("?", tTransfer(userlogin.User_Name) & "")
            pConnCom.ExecuteNonQuery()
        End If
        If Val(etotal.Text) > 0 Then
            SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" + LogDay + "','" & LogDay + " " & LogTime & "','" & "CO" & "','" & "消費額合併" & "','" & "M" & "','" & "金額" & "',?,'" & Val(total.Text) & "','" & Val(etotal.Text) & "',?,'" & "*" & "')"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", newcard)
            pConnCom.Parameters.AddWithValue("?", tTransfer(userlogin.User_Name) & "")
            pConnCom.ExecuteNonQuery()
        End If
        ' The cardno table is queried again to choose between inserting a new row and updating the
        ' existing one. Both store the merged balances, and the update also resets avlcredit to 0.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read = False Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,lastpoint,memberno,issuedate) values ('" + LogDay + "','" + Strings.Left(LogTime, 5) + "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & (Val(total.Text) + Val(etotal.Text)) & "','" & (Val(credit.Text) + Val(ecredit.Text)) & "','" & Val(newtick.Text) & "','" & (Val(point.Text) + Val(epoint.Text)) & "',?,?)"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", kindno.Text)
            pConnCom.Parameters.AddWithValue("?", level.Text)
            pConnCom.Parameters.AddWithValue("?", memberno.Text)
            pConnCom.Parameters.AddWithValue("?", isudate.Text)
        Else
            SQL = "update CARDNO set lastdate='" + LogDay + "',lasttime='" + Strings.Left(LogTime, 5) + "',memberno=?,lastticket='" & Val(newtick.Text) & "',lastcredit='" & (Val(credit.Text) + Val(ecredit.Text)) & "',lastpoint='" & (Val(point.Text) + Val(epoint.Text)) & "',amount='" & (Val(total.Text) + Val(etotal.Text)) & "',avlcredit='0' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", memberno.Text)
        End If
        ' Whichever command was built above runs here, while the reader from the re-query is still
        ' open; the reader and both connections are closed after it.
        pConnCom.ExecuteNonQuery()
        Pcrs.Close()
        pConn.Close()
        WinConn.Close()
        FunCardCon = New Odbc.OdbcConnection(FunCardStr)
        FunCardCon.Open()
        ' Rows in exgcard and subpaybox keyed by OldCardname are pointed at newcard. Appending ""
        ' turns a Nothing OldCardname into an empty string parameter.
        SQL = "update exgcard set newcardno=? where cardno=?"
        FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("?", newcard)
        FunCardConCom.Parameters.AddWithValue("?", OldCardname & "")
        FunCardConCom.ExecuteNonQuery()
        SQL = "update subpaybox set newcardno=? where cardno=?"
        FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("?", newcard)
        FunCardConCom.Parameters.AddWithValue("?", OldCardname & "")
        FunCardConCom.ExecuteNonQuery()
        FunCardCon.Close()
        ' The form now shows the merged credit, points and total. The merged ticket count is
        ' already shown in newtick, so ticket keeps its pre-merge value.
        credit.Text = Val(credit.Text) + Val(ecredit.Text)
        point.Text = Val(point.Text) + Val(epoint.Text)
        total.Text = Val(total.Text) + Val(etotal.Text)
        Msg.Text = "完成合併"
        MsgBox("完成合併", MsgBoxStyle.OkOnly, "完成")
        ' After a completed merge Button5 is enabled and Button8 is disabled.
        Button5.Enabled = True
        Button8.Enabled = False
    End Sub
End Class
