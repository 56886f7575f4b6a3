' Debits a ticket amount from a member IC card at the point of sale, or credits it when the stock
' is incoming, and then records the movement in two ODBC databases. IC_Start reads two blocks from
' the card through icWRJLData and checks card kind, balance and the database lock and kind flags.
' It then works out the amount and its cost share and writes the new balance back as one block.
' Only after that write succeeds does it update cardno, subpaybox and paybox. When a card cannot
' cover the amount, the card is drained and the remainder stays in exticket with DebitOK set, so
' the next IC_Start call takes the rest from another card.
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Media
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    Public Sub IC_Start()
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Nothing on the card is touched unless Workmon equals today's year and zero-padded month
        ' joined by a slash.
        If Workmon <> YY & "/" & MM Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' logdate2 is today as an eight-digit YYYYMMDD string; it is written into the card's date
        ' field in place of the date read from it.
        Dim logdate2 As String = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        member_no.Text = ""
        card_no.Text = ""
        ' With EXCOME True the amount is negated, so newtick = ticket - addtick raises the
        ' balance: exticket 50 gives addtick -50, and a card holding 200 is written back as 250.
        addtick.Text = exticket.Text

        'EXCOME = False可以換 贈送券 EXCOME True為客戶進貨
        DebitOK = False
        If EXCOME = True Then
            addtick.Text = (-1) * Val(addtick.Text)
        End If
        '判別是否可寫卡
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("卡讀寫有誤,請換其他卡", , "取消")
            ' Recovery used on each rejection: send the reader the same "2,74" command, restart RF
            ' polling when RF_ST is set, and re-enable the Pollreader timer with PressSTOP cleared
            ' when VIP_ST is set.
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                '---------------開始投幣----------------
                PressSTOP = False
                Pollreader.Enabled = True
                '---------------開始投幣--------------
            End If
            Exit Sub

        End If


        If (Pcoin_Data.SelData("C", ResData, 3, 1) <> "M") And (Pcoin_Data.SelData("C", ResData, 3, 1) <> "O") Then
            MsgBox("非會員卡,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                '---------------開始投幣----------------
                PressSTOP = False
                Pollreader.Enabled = True
                '---------------開始投幣--------------
            End If

            Exit Sub

        End If

        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)  '卡片別 M:正式會員
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))  '庫別
        ' The issue date is four hex bytes whose decimal value reads as YYYYMMDD; slashes are
        ' inserted, and LogDay replaces any result that is not a valid date.
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4))) ' 發證日 YYYYMMDD
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If IsDate(isudate.Text) = False Then
            isudate.Text = LogDay
        End If
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)
        '判別是否可寫卡
        ResData = icWRJLData(Reader, "R", 0, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("卡讀寫有誤,請換其他卡", , "取消")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                '---------------開始投幣----------------
                PressSTOP = False
                Pollreader.Enabled = True
                '---------------開始投幣--------------
            End If

            Exit Sub

        End If

        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                '---------------開始投幣----------------
                PressSTOP = False
                Pollreader.Enabled = True
                '---------------開始投幣--------------
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                '---------------開始投幣----------------
                PressSTOP = False
                Pollreader.Enabled = True
                '---------------開始投幣--------------
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If


        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                '---------------開始投幣----------------
                PressSTOP = False
                Pollreader.Enabled = True
                '---------------開始投幣--------------
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If EXCOME = False Then
            ' An exchange needs a positive ticket balance; incoming stock may start from zero
            ' because the amount is added.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))) <= 0 Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST = True Then
                    '---------------開始投幣----------------
                    PressSTOP = False
                    Pollreader.Enabled = True
                    '---------------開始投幣--------------
                End If
                Msg.Text = "無彩票數"
                MsgBox("無彩票數", , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If

        End If
        Dim EXCheck As Integer = 0
        ' Only for the first M card of a transaction, the amount is rebuilt from the grid: each
        ' row adds column 3 times column 5 when that is positive, else times column 2. For
        ' example, column 2 = 100, column 5 = 80 and column 3 = 2 adds 160 and sets EXCheck.
        If (EXCOME = False And kindclass.Text = "M") And FirstVip = False Then
            exticket.Text = 0

            For i As Integer = 0 To Grid1.Rows.Count - 1
                If Val(Grid1.Rows(i).Cells(5).Value) > 0 Then
                    exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(5).Value) * Val(Grid1.Rows(i).Cells(3).Value)
                Else
                    exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(2).Value) * Val(Grid1.Rows(i).Cells(3).Value)
                End If

                If Val(Grid1.Rows(i).Cells(5).Value) > 0 And Val(Grid1.Rows(i).Cells(2).Value) <> Val(Grid1.Rows(i).Cells(5).Value) Then
                    EXCheck = 1
                End If

            Next
            addtick.Text = exticket.Text
            If EXCheck = 1 Then
                MsgBox("VIP優惠調整...按 Enter 繼續作業 ", , "VIP優惠調整")
            End If

        End If


        ' Set before any later exit, so a continuation card reuses the reduced exticket instead of
        ' recomputing it from the grid.
        FirstVip = True
        ' Second-block layout as offset/length: kind 3/1, store 4/2, card 6/3, credit 9/3, tickets
        ' 12/3, level 15/1, points 16/3, date 20/4, total 24/3.
        kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)  ' 卡片別
        storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))  '店別
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8)
        credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))
        ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))
        level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
        point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
        redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        If IsDate(redate.Text) = False Then
            redate.Text = LogDay
        End If

        total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))

        '檢查卡是否掛失
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                Pollreader.Enabled = True
                Exit Sub
            End If

            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                Pollreader.Enabled = True
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()

        ' When the card cannot cover addtick, the user may continue with another card. The whole
        ' balance becomes addtick, exticket keeps the rest, and DebTotal accumulates. For example,
        ' exticket 500 on a card holding 300 gives addtick 300, exticket 200 and a written balance
        ' of 0.
        If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))) - Val(addtick.Text) < 0 Then
            Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
            If Result = MsgBoxResult.No Then
                connActive = False
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                '再讀取卡片
                If RF_ST = True Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST = True Then
                    '---------------開始投幣----------------
                    PressSTOP = False
                    Pollreader.Enabled = True
                    '---------------開始投幣--------------
                End If
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                Exit Sub
            Else
                DebTotal = DebTotal + Val(ticket.Text)
                addtick.Text = Val(ticket.Text)
                exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                ' The cost share is proportional to the tickets moved: Tcost 1000, ToTalPoint 4000
                ' and 300 tickets gives 75. It is negative for incoming stock.
                SubCost = Math.Round(Tcost / ToTalPoint * Val(ticket.Text), 2)
                DebitOK = True
            End If
        Else
            SubCost = Math.Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
        End If

        ' newtick is both the balance written back to the card and the lastticket stored in
        ' cardno.
        newtick.Text = Val(ticket.Text) - Val(addtick.Text) '代表卡內剩下多少點數

        SelReader = 3
        ' Only when an LCD is configured: clear it, then show the original and remaining counts
        ' right-aligned in 20 characters.
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If

        ' The 24-byte payload follows the second block's order. It holds 67 at the kind position,
        ' then store, card number, credit, the new ticket balance, 78 at the level position,
        ' points, Asc(1) (the code of "1"), logdate2 and total. Each number is passed to DecByte
        ' as hex with its byte count.
        tempStr = 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(logdate2))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
        ' The card is written before any database change. A "NULL" result only closes the reader.
        ' An "ERROR" result also sends "2,74" and sets PressSTOP, and no row is written in either
        ' case.
        ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & tempStr)
        If ResData = "NULL" Then

            IcCloseReader()
            Exit Sub
        ElseIf ResData = "ERROR" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)

            IcCloseReader()
            PressSTOP = True
            Exit Sub
        End If
        IcCloseReader()

        ' The branch code is joined with the card number padded to fill ten characters, so brano
        ' "AB" and card 1234 give "AB00001234"; this is the card key stored in subpaybox.
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader

        ' sbranch feeds a new paybox row; when the branch is missing it keeps its previous text.
        If rs.Read Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()

        '更新會員資料
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        '更新 cardno
        Dim newCard As Boolean = Pcrs.Read = False
        If newCard Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,?)"
        Else
            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        End If

        ' The reader is closed before another command runs on the same connection.
        Pcrs.Close()
        pConnCom = New OdbcCommand(SQL, pConn)
        If newCard Then
            pConnCom.Parameters.AddWithValue("@cardkind", kindno.Text)
            pConnCom.Parameters.AddWithValue("@class", level.Text)
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("@issuedate", isudate.Text)
        End If
        pConnCom.ExecuteNonQuery()
        pConn.Close()

        '更新贈送帳
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' Each card pass adds one detail row of kind "T": fntick is the balance before the change,
        ' and extick and excost are the amount moved and its cost.
        SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','T',?,'" & ticket.Text & "','" & (Val(addtick.Text)) & "','" & SubCost & "','*',?)"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("@cardno", Cardname)
        WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
        WinConnCom.ExecuteNonQuery()

        ' This is the monthly summary for the branch, the "YY-MM" month and the logged-in branch;
        ' if the row is missing it is inserted, otherwise ticket and cost are incremented.
        SQL = "select * from paybox where ban='*' and brano=? and date='" & YY & "-" & MM & "' and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        Dim newPay As Boolean = rs.Read = False
        If newPay Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,'" & YY & "-" & MM & "',?,'" & Replace(vgift_lib.tTransfer(sbranch.Text), "'", "''") & "','" & (Val(addtick.Text)) & "','" & SubCost & "','*')"
        Else
            SQL = "update paybox set ticket=ticket+'" & Val(addtick.Text) & "',cost=cost+'" & SubCost & "' where  brano=? and date='" & YY & "-" & MM & "' and logbrano=? and ban='*'"
        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' ODBC "?" placeholders bind by position, so the parameters follow each statement's order:
        ' the insert starts with logbrano and the update starts with brano.
        If newPay Then
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        Else
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        End If
        rs.Close()
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()

        ' A completed exchange and incoming stock go on to DeGift. A partly covered exchange
        ' instead asks for the next card and re-arms polling, leaving exticket for that card.
        If EXCOME = False Then
            If Not DebitOK Then
                DeGift()
            Else
                MsgBox("請續卡.....", , "請續卡")
                If RF_ST = True Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST = True Then
                    '---------------開始投幣----------------
                    PressSTOP = False
                    Pollreader.Enabled = True
                    '---------------開始投幣--------------
                End If
            End If
        Else
            DeGift()
        End If

    End Sub

End Class
