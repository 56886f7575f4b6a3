' Clears a member IC card's tickets, stored credit, points and accumulated total, then records the
' clearing in the databases. IC_Zero reads two card blocks through the reader, checks the card's
' kind, ticket count and database lock state, and fills the form fields from the card data. It
' then writes a zeroed record back to the card and closes the reader. Only after that does it log
' the removed amounts and reset the CARDNO rows in the PCOIN and FunCard databases. Every early
' exit before the card write leaves both the card and the databases unchanged.
Imports System.IO.Ports
Imports System.Data.Odbc
Imports System.Data.SqlClient
Partial Public Class csocombocard
    Inherits System.Windows.Forms.Form

    Sub IC_Zero()
        ' Sets the shared YY, MM and DD fields and builds today's date as an 8-digit yyyymmdd
        ' string; padding with "00" and keeping the right two characters turns month 3 into "03"
        ' and day 7 into "07".
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        Dim gissudate As String = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        Dim Cardname As String = ""

        ' First read: the character at offset 3 gives the card class, offset 4 gives brano, offset
        ' 8 holds four bytes for the issue date, and offset 12 holds twelve characters for the
        ' member number.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        ' The class must be "O" or "M". Outside area "C", a user who is not a supervisor may clear
        ' only "O" cards.
        If SelData("C", ResData, 3, 1) <> "O" And SelData("C", ResData, 3, 1) <> "M" Then
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", , GLang(userlogin.Area_Loca, "msgerror"))
            ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        If userlogin.Area_Loca <> "C" Then
            If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then
                If SelData("C", ResData, 3, 1) <> "O" Then
                    connActive = False
                    Msg.Text = "限Funcard使用"
                    MsgBox("限Funcard使用", , GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            End If
        End If
        kindclass.Text = SelData("C", ResData, 3, 1)
        brano.Text = Trim(SelData("C", ResData, 4, 4))
        isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
        ' The 8-digit date string is split into yyyy/mm/dd, and Mid from position 7 takes the rest
        ' of the string.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 12, 12)
        ' Second read: kind, store, card number, credit, tickets, level, points, re-date and total
        ' are read from fixed offsets of this block.
        ResData = icWRJLData(Reader, "R", 0, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        ' The kind byte is rejected when it is FF or 00 and also when it is not the character "C",
        ' so only "C" cards get past these checks.
        If SelData("H", ResData, 3, 1) = "FF" Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If SelData("H", ResData, 3, 1) = "00" Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If SelData("C", ResData, 3, 1) <> "C" Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' A card with zero tickets is refused here, even if it still holds credit or points.
        If Val(HexDec(SelData("H", ResData, 12, 3))) <= 0 Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = "無彩票數"
            MsgBox("無彩票數", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindno.Text = SelData("C", ResData, 3, 1)
        storeno.Text = HexDec(SelData("H", ResData, 4, 2))
        ' The card number is padded to eight digits, so 1234 is shown as "00001234".
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
        credit.Text = HexDec(SelData("H", ResData, 9, 3))
        ticket.Text = HexDec(SelData("H", ResData, 12, 3))
        level.Text = SelData("C", ResData, 15, 1)
        point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
        redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        ' When the issue date from the first block does not parse as a date, the re-date is used
        ' instead.
        If Not IsDate(isudate.Text) Then isudate.Text = redate.Text
        total.Text = HexDec(SelData("H", ResData, 24, 3))
        ' addtick is the negative of the ticket count, so newtick always works out to 0.
        addtick.Text = -1 * Val(ticket.Text)
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        SelReader = 3
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Val removes the leading zeros, so "00001234" is matched as '1234'. If no row is found,
        ' both checks below are skipped.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read() Then
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                ICreader_DATA(Reader, "2," & 74)
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                ICreader_DATA(Reader, "2," & 74)
                MsgBox("附屬卡無法使用", , GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False 'connActive 是否使用連動
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()

        ' The field widths (1, 2, 3, 3, 3, 1, 3, 1, 4, 3 bytes) line up with the offsets read
        ' above. Store and card number are kept, zeros go into the credit, ticket, point and total
        ' slots, and today's date goes into the 4-byte slot that was read as the re-date.
        tempStr = 67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(0))) & "," & DecByte(3, Hex(Val(0))) & "," & 78 & "," & DecByte(3, Hex(Val(0))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(gissudate))) & "," & DecByte(3, Hex(Val(0)))
        ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & tempStr)
        ' "NULL" closes the reader and exits without a message. "ERROR" also sends the 2,74
        ' command and sets PressSTOP. In both cases nothing is logged.
        If ResData = "NULL" Then
            Call IcCloseReader()
            Exit Sub
        ElseIf ResData = "ERROR" Then
            ICreader_DATA(Reader, "2," & 74)
            Call IcCloseReader()
            PressSTOP = True
            Exit Sub
        End If

        Call IcCloseReader()
        '使用SQL指令開啟PCOIN會員資料庫

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        '使用SQL指令開啟Win會員資料庫
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        '判斷特約店名簡稱
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        '歸零資料備份
        OldCardname = Cardname
        ' Each of the four logs is written only when its value is above zero. fntick holds the old
        ' amount and addtick its negation, so a card with 50 tickets logs 50 and -50. The ticket
        ' log goes to the Win database and the others go to PCOIN.
        If Val(ticket.Text) > 0 Then
            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "IC卡彩票數清除" & "','" & "T" & "','" & "彩票" & "',?,'" & Val(ticket.Text) & "','" & -1 * Val(ticket.Text) & "',?,'" & "*" & "',?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@cardno", Cardname)
            WinConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
            WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            WinConnCom.ExecuteNonQuery()
        End If

        If Val(credit.Text) > 0 Then
            SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "代幣儲值清除" & "','" & "C" & "','" & "儲值" & "',?,'" & Val(credit.Text) & "','" & -1 * Val(credit.Text) & "',?,'" & "*" & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@cardno", Cardname)
            pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
            pConnCom.ExecuteNonQuery()
        End If
        If Val(point.Text) > 0 Then
            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "回餽點數清除" & "','" & "P" & "','" & "點數" & "',?,'" & Val(point.Text) & "','" & -1 * Val(point.Text) & "',?,'" & "*" & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@cardno", Cardname)
            pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
            pConnCom.ExecuteNonQuery()
        End If
        If Val(total.Text) > 0 Then
            SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "累計金額清除" & "','" & "M" & "','" & "金額" & "',?,'" & Val(total.Text) & "','" & -1 * Val(total.Text) & "',?,'" & "*" & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@cardno", Cardname)
            pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
            pConnCom.ExecuteNonQuery()
        End If
        ' Upserts the PCOIN CARDNO row: a missing row is inserted with zero balances, and an
        ' existing row has its balances and avlcredit reset to 0.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Not Pcrs.Read() Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(0) & "','" & Val(0) & "','" & Val(0) & "',?,?)"
        Else
            SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',memberno=?,lastticket='" & Val(0) & "',lastcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "',avlcredit='0' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        End If
        '-------------------------------------------
        pConnCom = New OdbcCommand(SQL, pConn)
        ' ODBC parameters bind by position, so they must be added in the same order as the ?
        ' marks. The insert needs cardkind, class, memberno and issuedate, while the update needs
        ' only memberno.
        If Not Pcrs.HasRows Then
            pConnCom.Parameters.AddWithValue("@cardkind", kindno.Text)
            pConnCom.Parameters.AddWithValue("@class", level.Text)
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("@issuedate", isudate.Text)
        Else
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
        End If
        pConnCom.ExecuteNonQuery()
        ' The reader is closed only after the insert or update has run, because HasRows above is
        ' read from it to pick the parameter set.
        Pcrs.Close()
        pConn.Close()
        WinConn.Close()
        '-------------------------------------------
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        ' The FunCard database is only updated and never inserted into, so a card without a row
        ' there is left unchanged. avlcredit is not touched in this database.
        SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',memberno=?,lastticket='" & Val(0) & "',lastcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("@memberno", memberno.Text)
        FunCardConCom.ExecuteNonQuery()
        FunCardCon.Close()
        ' The e* fields show the amounts that were cleared. Button5 is disabled and Button8
        ' enabled, so the clear cannot be run again from this state.
        eticket.Text = ticket.Text
        ecredit.Text = credit.Text
        epoint.Text = point.Text
        etotal.Text = total.Text
        Button5.Enabled = False
        Button8.Enabled = True
        Msg.Text = "歸零完成請取回卡片"
    End Sub
End Class
