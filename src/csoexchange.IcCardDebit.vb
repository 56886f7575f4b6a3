' Debits tickets from a member IC card and records the transaction, or adds them to the card when
' EXCOME is set. IC_Start reads two card areas through icWRJLData into the shared ResData and
' rejects non-member or non-ticket cards. It then checks the card's row in the cardno table, works
' out the tickets to deduct and their cost, and writes the new balance back to the card. It then
' updates cardno, subpaybox and the monthly paybox totals before calling DeGift or asking for
' another card. Every rejection sends the reader command "2,74" and restarts polling (RF_ST,
' VIP_ST) so the next card can be read.
Imports System.Data.Odbc
Imports System.IO.Ports
Imports vbPublicClass
Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    Sub IC_Start()
        YY = Trim(Str(Year(Today)))
        ' Pads to two digits by prefixing "00" and keeping the rightmost two, so month 3 gives
        ' "003" and then "03"; DD uses the same pattern.
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)


        Dim TodayYmd As String
        Dim newCard As Boolean = False
        Dim newPay As Boolean = False
        ' Workmon must match the current year and month in "YYYY/MM" form; otherwise nothing is
        ' read from the card and no record is written.
        If Workmon <> (YY & "/" & MM) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
            End If
            ' TodayYmd is the eight-digit yyyymmdd form; it is written to the card later as a
            ' 4-byte value.
            TodayYmd = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

            member_no.Text = ""
            card_no.Text = ""
            ' addtick starts as the requested ticket count; the VIP recalculation below and a low
            ' balance can both change it.
            addtick.Text = exticket.Text
            DebitOK = False
            ' In EXCOME mode the amount is negated, so the later newtick = ticket - addtick adds
            ' tickets: balance 30 with request 10 gives addtick -10 and newtick 40.
            If EXCOME = True Then addtick.Text = -1 * Val(addtick.Text)
            '檢查會員卡
            ResData = icWRJLData(Reader, "F", 0, "2," & 70)
            If ResData = "ERROR" Then
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' Character 3 of the first area is the card class; only "M" and "O" are accepted, and
            ' the same character becomes kindclass.
            If Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O" Then
                MsgBox("非會員卡,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
            brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))
            ' The issue date is hex-decoded to digits yyyymmdd, then slashed into yyyy/mm/dd; any
            ' result that IsDate rejects falls back to LogDay.
            isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4)))
            isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
            If IsDate(isudate.Text) = False Then isudate.Text = LogDay
            memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)
            '檢查票點數
            ResData = icWRJLData(Reader, "R", 0, "2," & 82)
            If ResData = "ERROR" Then
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' A status byte of "FF" or "00" rejects the card as non-VIP before the "C" check
            ' below; each path shows the same messages.
            If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If EXCOME = False Then
                ' Outside EXCOME mode the ticket field (hex bytes 12–14) must be positive; adding
                ' tickets needs no existing balance.
                If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))) <= 0 Then
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = "無彩票數"
                    MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            End If

            Dim m, j As Integer

            m = 0

            ' The VIP recalculation runs once per transaction, because FirstVip is set just after
            ' it and this code never clears it. It applies only to "M" cards in debit mode and
            ' rebuilds exticket from every Grid1 row.
            If EXCOME = False And kindclass.Text = "M" And FirstVip = False Then
                exticket.Text = 0
                For j = 0 To Grid1.Rows.Count - 1
                    ' If column 6 is between 0 and column 2, it is used as the count; otherwise
                    ' column 2 is scaled by column 4 percent and rounded. Both results are
                    ' multiplied by column 3. Example: col2=10, col4=80, col3=2 gives round(8)*2 =
                    ' 16; with col6=5 it gives 5*2 = 10 and sets m to 1.
                    If Val(Grid1.Rows(j).Cells(6).Value) > 0 And Val(Grid1.Rows(j).Cells(6).Value) < Val(Grid1.Rows(j).Cells(2).Value) Then
                        exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(j).Cells(6).Value) * Val(Grid1.Rows(j).Cells(3).Value)
                    Else
                        exticket.Text = Val(exticket.Text) + Math.Round((Val(Grid1.Rows(j).Cells(2).Value) * Val(Grid1.Rows(j).Cells(4).Value) / 100), 0) * Val(Grid1.Rows(j).Cells(3).Value)
                    End If
                    If Val(Grid1.Rows(j).Cells(6).Value) > 0 And Val(Grid1.Rows(j).Cells(6).Value) < Val(Grid1.Rows(j).Cells(2).Value) Then

                        m = 1

                    End If

                Next
                addtick.Text = exticket.Text


                ' The prompt appears only if at least one row used its column-6 value.
                If m = 1 Then
                    MsgBox("VIP優惠調整...按 Enter 繼續作業 ", MsgBoxStyle.OkOnly, "VIP優惠調整")
                End If
            End If
            FirstVip = True
            kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))
            ' The card number is zero-padded to eight digits, so 1234 becomes "00001234".
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8)
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
            redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            If IsDate(redate.Text) = False Then redate.Text = LogDay
            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' Looks up the card's own row in cardno. A missing row is not an error here; it is
            ' inserted later.
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read = True Then
                ' A ban value of "*" rejects the card with the locked message. This path and the
                ' next re-enable Pollreader whether or not VIP_ST is set.
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    Pollreader.Enabled = True
                    Exit Sub
                End If
                ' A cardkind other than "C" is refused as a subsidiary card ("附屬卡無法使用").
                If Pcrs("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    Pollreader.Enabled = True
                    Exit Sub
                End If
            End If
            Pcrs.Close()
            pConn.Close()
            ' Tests whether the card balance covers addtick. Example: balance 30, request 50 gives
            ' -20 and the prompt. Answering Yes debits all 30: addtick becomes 30, exticket drops
            ' to 20, and DebitOK marks the transaction as partial.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))) - Val(addtick.Text) < 0 Then
                Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgticketlow"))
                If Result = MsgBoxResult.No Then
                    connActive = False
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")


                    Exit Sub
                Else
                    ComboEX = True
                    ' DebTotal accumulates what each partially used card contributed, so it keeps
                    ' growing across cards in the same transaction.
                    DebTotal = DebTotal + Val(ticket.Text)
                    addtick.Text = Val(ticket.Text)
                    exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                    ' Cost is split in proportion to tickets, Tcost / ToTalPoint per ticket.
                    ' Example: Tcost 100, ToTalPoint 400 and 30 tickets give 7.5.
                    SubCost = Math.Round(Tcost / ToTalPoint * Val(ticket.Text), 2)
                    DebitOK = True
                End If

            Else
                SubCost = Math.Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
            End If
            ' newtick is the balance written back to the card and stored as lastticket; after a
            ' Yes above it is 0.
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)


            SelReader = 3
            ' When an LCD is configured, the display is cleared, then the old and new balances are
            ' shown, each right-aligned in 20 columns after its label.
            If LCD > 0 Then
                Send_Display(LCD, Chr(12))
                LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Space(20) & Trim(Str(ticket.Text)), 20)
                Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
                LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Space(20) & Trim(Str(newtick.Text)), 20)
                Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
            End If
            ' Builds the byte list for the write-back. DecByte sets each field's width: storeno 2
            ' bytes; cardno, credit, newtick and point 3 each; the date 4; total 3. The card keeps
            ' its other fields and only the ticket balance changes.
            tempStr = 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
            ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & tempStr)
            ' "NULL" only closes the reader. "ERROR" also sends "2,74" and sets PressSTOP. In both
            ' cases no database record is written.
            If ResData = "NULL" Then
                IcCloseReader()
                Exit Sub
            End If
            If ResData = "ERROR" Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                IcCloseReader()
                PressSTOP = True
                Exit Sub
            End If
            IcCloseReader()
            ' Cardname is brano plus the rightmost (10 - length of brano) characters of the
            ' zero-padded card number; a two-character brano keeps eight characters of the number.
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), (10 - Len(Trim(brano.Text))))
            '=================取得分行名=====================
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "select * from branch where brano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            ' ODBC placeholders are positional, so parameters must be added in the order the "?"
            ' marks appear; the "@" names are not used to match them.
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            rs = WinConnCom.ExecuteReader
            If rs.Read() = True Then
                sbranch.Text = rs("branch")
                Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), (10 - Len(Trim(brano.Text))))
            End If
            rs.Close()
            WinConn.Close()

            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            ' A card seen for the first time gets a full cardno row with class, member number and
            ' issue date; a known card only has its last-use time and ticket balance updated.
            If Pcrs.Read = False Then
                newCard = True
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,?)"
            Else
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            End If
            Pcrs.Close()
            pConnCom = New OdbcCommand(SQL, pConn)
            ' The four parameters fill the "?" marks of the insert in order; the update has no
            ' placeholders, so none are added for it.
            If newCard = True Then
                pConnCom.Parameters.AddWithValue("@cardkind", kindno.Text)
                pConnCom.Parameters.AddWithValue("@class", level.Text)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@issuedate", isudate.Text)
            End If
            pConnCom.ExecuteNonQuery()
            pConn.Close()
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' Each debit or credit gets one subpaybox row holding the old balance (fntick), the
            ' amount moved (extick) and its share of cost, with ban "*".
            SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','" & "T" & "',?,'" & ticket.Text & "','" & Val(addtick.Text) & "','" & SubCost & "','*',?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("@cardno", Cardname)
            WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            WinConnCom.ExecuteNonQuery()
            ' paybox keeps one running row per branch, month ("YY-MM") and login branch. The first
            ' use in a month inserts it, and later uses add to ticket and cost.
            SQL = "select * from paybox where ban='*' and brano=? and date='" & YY & "-" & MM & "' and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = WinConnCom.ExecuteReader
            If rs.Read = False Then
                newPay = True
                SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,'" & YY & "-" & MM & "',?,'" & tTransfer(sbranch.Text) & "','" & Val(addtick.Text) & "','" & SubCost & "','*')"
            Else
                SQL = "update paybox set ticket=ticket+'" & Val(addtick.Text) & "',cost=cost+'" & SubCost & "' where  brano=? and date='" & YY & "-" & MM & "' and logbrano=? and ban='*'"
            End If
            rs.Close()
            WinConnCom = New OdbcCommand(SQL, WinConn)
            ' The insert lists logbrano before brano, while the update's WHERE has brano first, so
            ' the parameter order follows each statement's placeholder order.
            If newPay = True Then
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            Else
                WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            End If
            WinConnCom.ExecuteNonQuery()
            WinConn.Close()
            ' A full debit, or any EXCOME run, goes to DeGift. A partial debit instead asks for
            ' the next card and restarts polling, leaving exticket as the remainder for that card.
            If EXCOME = False Then
                If DebitOK = False Then
                    Call DeGift()
                Else
                    MsgBox("請續卡.....", MsgBoxStyle.OkOnly, "請續卡")
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                End If
            Else
                DeGift()
            End If

        End Sub
    End Class
