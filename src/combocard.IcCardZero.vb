' Clears a member IC card's ticket, credit, point and accumulated-amount values to zero, then
' records the clearing in the databases. IC_Zero reads two card blocks through icWRJLData and
' checks the card kind and that tickets remain. It also checks the PCOIN cardno row for a ban or a
' non-"C" card kind. It then writes zeroed values back to the card, and only after that write
' succeeds does it log negative adjustments and zero the cardno rows. The form's text boxes hold
' the parsed card values, and the later SQL and the card payload read them from there.
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports ALDERIX.Excel
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports System.Net.Mail

Partial Public Class combocard
    Inherits System.Windows.Forms.Form

    Public Sub IC_Zero()
        Dim NewWorkDate As String
        Dim OrgCardno As String
        ' Fills the shared YY, MM and DD fields and builds NewWorkDate as zero-padded yyyyMMdd;
        ' for example month 3 becomes Right("003", 2) = "03".
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        NewWorkDate = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        OrgCardno = ""
        ' Reads the first card block, whose character at position 3 is the card kind used in the
        ' checks below.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", 0 + 0, "Error")
            ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        ' Only kinds "O" and "M" are accepted here.
        If SelData("C", ResData, 3, 1) <> "O" And SelData("C", ResData, 3, 1) <> "M" Then
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
            ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If
        ' A supervisor may also clear an "M" card, while every other operator is limited to "O".
        If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then
            If SelData("C", ResData, 3, 1) <> "O" Then
                connActive = False
                Msg.Text = "限Funcard使用"
                MsgBox("限Funcard使用", 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        End If

        kindclass.Text = SelData("C", ResData, 3, 1)
        brano.Text = Trim(SelData("C", ResData, 4, 4))
        isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
        ' The hex field decodes to a yyyyMMdd digit string, which is split into yyyy/MM/dd so
        ' IsDate can test it later.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = SelData("C", ResData, 12, 12)

        ResData = icWRJLData(Reader, "R", 0, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", 0 + 0, "Error")
            ICreader_DATA(Reader, "2," & 74)
            Exit Sub
        End If

        ' A byte of FF or 00 at position 3 of this block is rejected as not a member card before
        ' the character check below.
        If SelData("H", ResData, 3, 1) = "FF" Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        ElseIf SelData("H", ResData, 3, 1) = "00" Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If SelData("C", ResData, 3, 1) <> "C" Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' Clearing requires a positive ticket count, so the HANDCARD insert further down always
        ' runs.
        If Val(HexDec(SelData("H", ResData, 12, 3))) <= 0 Then
            ICreader_DATA(Reader, "2," & 74)
            Msg.Text = "無彩票數"
            MsgBox("無彩票數", 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        kindno.Text = SelData("C", ResData, 3, 1)
        storeno.Text = HexDec(SelData("H", ResData, 4, 2))
        ' Left-pads the decoded card number to eight digits; a decoded value of 1234 becomes
        ' "00001234".
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
        credit.Text = HexDec(SelData("H", ResData, 9, 3))
        ticket.Text = HexDec(SelData("H", ResData, 12, 3))
        level.Text = SelData("C", ResData, 15, 1)
        point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
        ' Point values above 100000 are shown as 0, so no HANDPOINT row is written for them.
        If Val(point.Text) > 100000 Then point.Text = 0
        redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        ' Falls back to the date from the second block when the issue date from the first block is
        ' not a valid date.
        If IsDate(isudate.Text) = False Then isudate.Text = redate.Text
        total.Text = HexDec(SelData("H", ResData, 24, 3))

        ' addtick is the negative of the current tickets, so newtick always comes out as 0.
        addtick.Text = -1 * Val(ticket.Text)
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)

        SelReader = 3
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Only an existing row can block the clear; a card with no cardno row passes these checks.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' A ban value of "*" marks the card as locked.
            If Pcrs.Item("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                ICreader_DATA(Reader, "2," & 74)
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If Pcrs.Item("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                ICreader_DATA(Reader, "2," & 74)
                MsgBox("附屬卡無法使用", 0 + 0, GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()

        ' Builds the zeroed card image as comma-separated byte values in the order the second
        ' block was read: "C", store number (2 bytes), card number (3), credit 0 (3), tickets 0
        ' (3), level "N", points 0 (3), "1", today's yyyyMMdd (4) and total 0 (3).
        tempStr = Asc("C") & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(0))) & "," & DecByte(3, Hex(Val(0))) & "," & Asc("N") & "," & DecByte(3, Hex(Val(0))) & "," & Asc(CStr(1)) & "," & DecByte(4, Hex(Val(NewWorkDate))) & "," & DecByte(3, Hex(Val(0)))

        ResData = icWRJLData(Reader, "I", 1, "26" & "," & 73 & "," & tempStr)

        ' On "NULL" the method leaves without any database change. On "ERROR" it also sends the
        ' failure command and sets PressSTOP. The database updates below run only after a
        ' successful card write.
        If ResData = "NULL" Then
            IcCloseReader()
            Exit Sub
        ElseIf ResData = "ERROR" Then
            ICreader_DATA(Reader, "2," & 74)
            IcCloseReader()
            PressSTOP = True
            Exit Sub
        Else
            IcCloseReader()
        End If

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' Joins the branch code and the card number into a ten-character key; brano "AB" with card
        ' number 1234 gives "AB" & Right("00000001234", 8) = "AB00001234".
        OrgCardno = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), (10 - Len(Trim(brano.Text))))
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            sbranch.Text = rs.Item("branch")
            ' Recomputes the same key after the branch name is found.
            OrgCardno = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), (10 - Len(Trim(brano.Text))))
        End If
        rs.Close()

        OldCardname = OrgCardno

        ' Each log row stores the old value in fntick and its negation in addtick, with handkind
        ' "DE" and ban "*". This ticket row goes to the WinGift connection, and the credit, point
        ' and money rows go to PCOIN.
        If Val(ticket.Text) > 0 Then
            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "IC卡彩票數清除" & "','" & "T" & "','" & "彩票" & "',?,'" & Val(ticket.Text) & "','" & -1 * Val(ticket.Text) & "',?,'" & "*" & "',?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", OrgCardno)
            WinConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
            WinConnCom.Parameters.AddWithValue("?", memberno.Text)
            WinConnCom.ExecuteNonQuery()
        End If

        ' Credit, points and total are logged only when positive, so zero balances leave no
        ' adjustment row.
        If Val(credit.Text) > 0 Then
            SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "代幣儲值清除" & "','" & "C" & "','" & "儲值" & "',?,'" & Val(credit.Text) & "','" & -1 * Val(credit.Text) & "',?,'" & "*" & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", OrgCardno)
            pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
            pConnCom.ExecuteNonQuery()
        End If

        If Val(point.Text) > 0 Then
            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "回餽點數清除" & "','" & "P" & "','" & "點數" & "',?,'" & Val(point.Text) & "','" & -1 * Val(point.Text) & "',?,'" & "*" & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", OrgCardno)
            pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
            pConnCom.ExecuteNonQuery()
        End If

        If Val(total.Text) > 0 Then
            SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "累計金額清除" & "','" & "M" & "','" & "金額" & "',?,'" & Val(total.Text) & "','" & -1 * Val(total.Text) & "',?,'" & "*" & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", OrgCardno)
            pConnCom.Parameters.AddWithValue("?", CStr(tTransfer(userlogin.User_Name)))
            pConnCom.ExecuteNonQuery()
        End If

        ' Checks again whether the cardno row exists, to choose between inserting a new zeroed row
        ' and updating the existing one.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        Dim CardFound As Boolean = Pcrs.Read
        Pcrs.Close()
        If Not CardFound Then
            ' A new row gets the card kind, level and member number from the card, zero balances
            ' and the issue date shown on the form.
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(0) & "','" & Val(0) & "','" & Val(0) & "',?,'" & isudate.Text & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", kindno.Text)
            pConnCom.Parameters.AddWithValue("?", level.Text)
            pConnCom.Parameters.AddWithValue("?", memberno.Text)
        Else
            ' The update also resets avlcredit, which the FunCard update below does not touch.
            SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',memberno=?,lastticket='" & Val(0) & "',lastcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "',avlcredit='0' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("?", memberno.Text)
        End If
        pConnCom.ExecuteNonQuery()

        Pcrs.Close()
        pConn.Close()
        WinConn.Close()

        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        ' This statement only updates, so a card with no row in the FunCard database gets no row
        ' there.
        SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',memberno=?,lastticket='" & Val(0) & "',lastcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("?", memberno.Text)
        FunCardConCom.ExecuteNonQuery()
        FunCardCon.Close()

        ' Copies the pre-clear values into the e fields so the form shows what was removed.
        eticket.Text = ticket.Text
        ecredit.Text = credit.Text
        epoint.Text = point.Text
        etotal.Text = total.Text

        ' Disables Button5 and enables Button8 once the clear has finished.
        Button5.Enabled = False
        Button8.Enabled = True

        Msg.Text = "歸零完成請取回卡片"
    End Sub

End Class
