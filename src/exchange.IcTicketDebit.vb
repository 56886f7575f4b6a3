' IC_Start takes tickets off a member IC card in the reader, or adds them when EXCOME is True, and
' records the change in two ODBC databases. It checks that Workmon matches the current month, then
' reads two card blocks through icWRJLData and validates them. Fields are sliced from the second
' block with SelData and HexDec into the form's text boxes. If the card holds fewer tickets than
' requested, the user may take the whole balance; DebitOK then marks the debit as partial and the
' rest stays in exticket for another card. The new balance is written back to the card, then
' cardno, subpaybox and paybox are updated before DeGift runs or the next card is requested.
Option Strict Off
Option Explicit On
Partial Public Class exchange
    Inherits System.Windows.Forms.Form
    Public Sub IC_Start()
        ' YY, MM and DD are zero-padded with a "00" prefix and Right 2; for example, month 3 gives
        ' "003" and then "03".
        YY = Trim(Str(Year(Today)))
        MM = Strings.Right(("00" & Trim(Str(Month(Today)))), 2)
        DD = Strings.Right(("00" & Trim(Str(Microsoft.VisualBasic.Day(Today)))), 2)
        ' Workmon must equal "YYYY/MM" for today's month, or the routine stops before the reader
        ' is used.
        If Workmon <> YY & "/" & MM Then

            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' Ldate holds the date as yyyymmdd digits; it is converted with Val and hex-encoded into
        ' the card write payload built below.
        Dim Ldate As String = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        ' addtick starts as the requested exticket count. For EXCOME it is negated, so the
        ' subtraction that sets newtick raises the balance instead of lowering it.
        addtick.Text = exticket.Text
        DebitOK = False
        If EXCOME = True Then
            addtick.Text = -1 * Val(addtick.Text)
        End If
        ' ResData is "ERROR" when the read fails. Otherwise the character at offset 3 must be "M"
        ' or "O" for the card to be accepted.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            ' Each rejection sends the same reset command and restarts card polling when RF_ST is
            ' set. When VIP_ST is set it clears PressSTOP and re-enables the Pollreader timer; the
            ' same pattern repeats below.
            Call ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then Call _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        Else
            If SelData("C", ResData, 3, 1) <> "M" And SelData("C", ResData, 3, 1) <> "O" Then
                MsgBox("非會員卡,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
                Call ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then Call _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            kindclass.Text = SelData("C", ResData, 3, 1)
            brano.Text = Trim(SelData("C", ResData, 4, 4))
            ' The issue date is stored as a hex field that HexDec turns into yyyymmdd digits. Mid
            ' then inserts slashes, and anything IsDate rejects falls back to LogDay.
            isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
            isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
            If IsDate(isudate.Text) = False Then isudate.Text = LogDay
            memberno.Text = SelData("C", ResData, 12, 12)
            ' The second block holds the balances. It is rejected when its offset-3 byte is FF or
            ' 00, or when its offset-3 character is not "C".
            ResData = icWRJLData(Reader, "R", 0, "2," & 82)
            If ResData = "ERROR" Then
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                Call ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then Call _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            If SelData("H", ResData, 3, 1) = "FF" Then
                Call ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then Call _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If SelData("H", ResData, 3, 1) = "00" Then
                Call ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then Call _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If SelData("C", ResData, 3, 1) <> "C" Then
                Call ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then Call _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            ' Only debits require a positive ticket balance, read from offset 12 as a 3-byte
            ' field.
            If EXCOME = False Then
                If Val(HexDec(SelData("H", ResData, 12, 3))) <= 0 Then
                    Call ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then Call _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = "無彩票數"
                    MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            End If
            ' For "M" cards, while FirstVip is False, exticket is recomputed from Grid1. Each row
            ' adds column 3 times column 5 when column 5 is positive, and column 3 times column 2
            ' otherwise. For example, columns 2/3/5 of 100/2/80 add 160 and set addtick1, because
            ' columns 5 and 2 differ, which brings up the adjustment message.
            Dim addtick1 As Integer = 0
            If EXCOME = False And kindclass.Text = "M" And FirstVip = False Then
                exticket.Text = 0
                For i As Integer = 0 To Grid1.Rows.Count - 1
                    If Val(Grid1.Rows(i).Cells(5).Value) > 0 Then
                        exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(5).Value) * Val(Grid1.Rows(i).Cells(3).Value)
                    Else
                        exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(2).Value) * Val(Grid1.Rows(i).Cells(3).Value)
                    End If
                    If Val(Grid1.Rows(i).Cells(5).Value) > 0 And Val(Grid1.Rows(i).Cells(2).Value) <> Val(Grid1.Rows(i).Cells(5).Value) Then
                        addtick1 = 1
                    End If
                Next i
                addtick.Text = exticket.Text
                If addtick1 = 1 Then MsgBox("VIP優惠調整...按 Enter 繼續作業 ", MsgBoxStyle.OkOnly, "VIP優惠調整")
            End If
            ' FirstVip is set True here, so repeated calls skip the grid recalculation while it
            ' stays True.
            FirstVip = True
            kindno.Text = SelData("C", ResData, 3, 1)
            storeno.Text = HexDec(SelData("H", ResData, 4, 2))
            ' cardno is left-padded to 8 digits. The other fields come from fixed offsets and
            ' widths in the same block that is written back below.
            cardno.Text = Strings.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
            credit.Text = HexDec(SelData("H", ResData, 9, 3))
            ticket.Text = HexDec(SelData("H", ResData, 12, 3))
            level.Text = SelData("C", ResData, 15, 1)
            point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
            redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            If IsDate(redate.Text) = False Then redate.Text = LogDay
            total.Text = HexDec(SelData("H", ResData, 24, 3))
            ' The card's cardno row is checked before any write. A ban of "*" or a cardkind other
            ' than "C" rejects the card, and these two paths re-enable Pollreader without checking
            ' VIP_ST.
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader()
            If Pcrs.Read Then
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    Call ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then Call _cardPolling.start(cbReader)
                    Pollreader.Enabled = True
                    Exit Sub
                End If
                If Pcrs("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Call ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then Call _cardPolling.start(cbReader)
                    Pollreader.Enabled = True
                    Exit Sub
                End If
            End If
            Pcrs.Close()
            pConn.Close()
            ' When the balance is short and the user chooses to continue, the card's whole balance
            ' is taken. For example, with 30 on the card and 50 requested, addtick becomes 30,
            ' exticket 20, newtick 0, and DebitOK is set.
            If Val(HexDec(SelData("H", ResData, 12, 3))) - Val(addtick.Text) < 0 Then
                Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgticketlow"))
                If Result = MsgBoxResult.No Then
                    connActive = False
                    Call ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then Call _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                    Exit Sub
                End If
                DebTotal = DebTotal + Val(ticket.Text)
                addtick.Text = Val(ticket.Text)
                exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                ' SubCost is the cost share Tcost / ToTalPoint per ticket times the tickets taken,
                ' rounded to 2 decimals; for example, 200 / 50 * 30 = 120.
                SubCost = Math.Round(Tcost / ToTalPoint * Val(ticket.Text), 2)
                DebitOK = True
            Else
                SubCost = Math.Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
            End If
            newtick.Text = (Val(ticket.Text) - Val(addtick.Text))
            SelReader = 3
            ' On the LCD, the original and remaining counts are right-aligned within 20 characters
            ' after each label.
            If LCD > 0 Then
                Call Send_Display(LCD, Chr(12))
                LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str(ticket.Text)), 20)
                Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
                LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str(newtick.Text)), 20)
                Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
            End If
            ' DecByte encodes each value as hex bytes of the width given in its first argument.
            ' The order matches the offsets parsed above: store, card, credit, new ticket count,
            ' point, date, total.
            tempStr = 67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text))) & "," & Asc(CStr(1)) & "," & DecByte(4, Hex(Val(Ldate))) & "," & DecByte(3, Hex(Val(total.Text)))
            ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & tempStr)
            ' A "NULL" result only closes the reader. "ERROR" also sends the reset and sets
            ' PressSTOP. In both cases nothing is written to the databases.
            If ResData = "NULL" Then
                Call IcCloseReader()
                Exit Sub
            End If
            If ResData = "ERROR" Then
                Call ICreader_DATA(Reader, "2," & 74)
                Call IcCloseReader()
                PressSTOP = True
                Exit Sub
            End If
            Call IcCloseReader()

            ' Cardname is brano followed by the card number zero-padded to 10 minus brano's
            ' length. For example, "AB" with "00001234" gives "AB00001234", because Str of the
            ' text yields "1234" after Trim.
            Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "select * from branch where brano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", brano.Text)
            rs = WinConnCom.ExecuteReader()
            ' sbranch gets the branch name that is later written to paybox. If brano has no branch
            ' row, sbranch keeps its previous text.
            If rs.Read Then
                sbranch.Text = rs("branch")
                Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            End If
            rs.Close()
            WinConn.Close()
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader()
            ' This is an upsert on cardno. An unknown card gets a full row from the parsed card
            ' fields; a known card only has its last date, time and ticket balance updated.
            Dim cardArgs() As String
            If Pcrs.Read = False Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,?,?,?,?,?,?,?)"
                cardArgs = New String() {LogDay, Strings.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text}
            Else
                SQL = "update cardno set lastdate=?,lasttime=?,lastticket=? where cardno=? and storeno=?"
                cardArgs = New String() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
            End If
            ' The reader is closed before a new command is created on the same connection, because
            ' an open reader on the connection blocks it.
            Pcrs.Close()
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            For Each cardArg As String In cardArgs
                pConnCom.Parameters.AddWithValue("?", cardArg)
            Next
            pConnCom.ExecuteNonQuery()
            pConn.Close()
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' Each card use adds one subpaybox row. fntick holds the balance before the change,
            ' extick the tickets taken (negative for EXCOME) and excost the SubCost.
            SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values (?,?,?,'T',?,?,?,?,'*',?)"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", LogDay)
            WinConnCom.Parameters.AddWithValue("?", brano.Text)
            WinConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
            WinConnCom.Parameters.AddWithValue("?", Cardname)
            WinConnCom.Parameters.AddWithValue("?", ticket.Text)
            WinConnCom.Parameters.AddWithValue("?", CStr(Val(addtick.Text)))
            WinConnCom.Parameters.AddWithValue("?", CStr(SubCost))
            WinConnCom.Parameters.AddWithValue("?", memberno.Text)
            WinConnCom.ExecuteNonQuery()
            ' paybox keeps one running row per branch, YY-MM month and logged-in branch. The first
            ' use inserts the row; later uses add addtick and SubCost to it.
            SQL = "select * from paybox where ban='*' and brano=? and date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", brano.Text)
            WinConnCom.Parameters.AddWithValue("?", YY & "-" & MM)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            rs = WinConnCom.ExecuteReader()
            Dim payArgs() As String
            If rs.Read = False Then
                SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,?,?,?,?,?,'*')"
                payArgs = New String() {userlogin.Branch_NO, YY & "-" & MM, brano.Text, vgift_lib.tTransfer(sbranch.Text), CStr(Val(addtick.Text)), CStr(SubCost)}
            Else
                SQL = "update paybox set ticket=ticket+?,cost=cost+? where  brano=? and date=? and logbrano=? and ban='*'"
                payArgs = New String() {CStr(Val(addtick.Text)), CStr(SubCost), brano.Text, YY & "-" & MM, userlogin.Branch_NO}
            End If
            rs.Close()
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            For Each payArg As String In payArgs
                WinConnCom.Parameters.AddWithValue("?", payArg)
            Next
            WinConnCom.ExecuteNonQuery()
            WinConn.Close()

            ' A full debit, or any EXCOME change, goes on to DeGift. A partial debit instead asks
            ' for another card and resumes polling, so the next IC_Start call takes the remaining
            ' exticket.
            If EXCOME = False Then
                If DebitOK = False Then
                    Call DeGift()
                Else
                    MsgBox("請續卡.....", MsgBoxStyle.OkOnly, "請續卡")
                    If RF_ST = True Then
                        Call _cardPolling.start(cbReader)
                    End If
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
            Else
                Call DeGift()
            End If
        End If
    End Sub
End Class
