' Debits tickets from a contact IC member card for the exchange form and then records the
' transaction in two ODBC databases. IC_Start checks the working month, reads two card blocks
' through icWRJLData, checks the card kind and balance, can recompute the amount from Grid1 with
' VIP pricing, and looks in the cardno table at PCOINStr for a locked or non-primary card. It then
' writes the new balance to the card in one reader command. Only when that write returns neither
' "ERROR" nor "NULL" does it upsert the cardno row and post to subpaybox and the monthly paybox
' total at WinGiftStr. Form text boxes such as addtick, ticket and newtick carry values between
' the steps, while EXCOME, DebitOK and FirstVip choose between debit and return, whether VIP
' pricing runs, and whether DeGift follows or another card is asked for.
Imports System.Data.Odbc
Imports EZWeb

Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    Sub IC_Start()
        YY = Trim(Str(Year(Today)))
        ' Padding with "00" and taking the right two characters gives a two-digit month: month 3
        ' becomes "03" and month 12 stays "12"; the day is padded the same way.
        MM = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Workmon must equal the current "YYYY/MM" exactly, or nothing is read or written.
        If Workmon <> YY & "/" & MM Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' The yyyymmdd digits are later parsed with Val and written to the card as a 4-byte field
        ' in the same slot that redate is read from.
        Dim TodayDate As String = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        ' addtick starts as the requested amount from exticket; DebitOK is cleared so only the
        ' insufficient-balance branch can set it for this pass.
        addtick.Text = exticket.Text
        DebitOK = False
        ' When EXCOME is set the amount is negated, so newtick = ticket - addtick adds it back:
        ' exticket 50 gives addtick -50 and a card holding 10 ends at 60.
        If EXCOME = True Then addtick.Text = -1 * Val(addtick.Text)
        '//////////////////////////////////////////////////////////////
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            ' Every early exit does the same cleanup: send the reader command, restart card
            ' polling when RF_ST is set, and re-enable Pollreader when VIP_ST is set, so the form
            ' returns to waiting for a card.
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' The character at offset 3 of the first block must be "M" or "O"; it is later stored in
        ' kindclass and decides VIP pricing.
        If (Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O") Then
            MsgBox("非會員卡,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))
        '////////////////////////////////////////////////////////////////////////
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4)))
        ' HexDec yields yyyymmdd digits, which are split into yyyy/mm/dd; Mid(...,7,8) takes
        ' everything from position 7. If the result is not a valid date, LogDay is used instead.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If Not IsDate(isudate.Text) Then
            isudate.Text = LogDay
        End If
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)
        '///////////////////////////////////////////////////////////////////////////
        ResData = icWRJLData(Reader, "R", 0, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        '///////////////////////////////////////////////////////////
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        '///////////////////////////////////////////////////////////////////////
        If EXCOME = False Then
            ' A plain debit needs a positive ticket balance, which is the 3-byte field at offset
            ' 12. A return skips this check.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))) <= 0 Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = "無彩票數"
                MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        End If
        '///////////////////////////////////////////////////////////////////////////
        'VIP 優惠
        Dim votickVIP As Integer = 0
        If EXCOME = False And kindclass.Text = "M" And FirstVip = False Then
            exticket.Text = 0
            For i As Integer = 0 To Grid1.Rows.Count - 1
                ' Each row adds Cells(6)*Cells(3) when Cells(6) is positive and below Cells(2).
                ' Otherwise it adds Round(Cells(2)*Cells(4)/100)*Cells(3). Example: Cells(2)=10,
                ' Cells(4)=80, Cells(3)=2 gives 8*2=16, and Cells(6)=7 gives 7*2=14 and raises the
                ' notice. Math.Round rounds halves to even.
                If Val(Grid1.Rows(i).Cells(6).Value) > 0 And Val(Grid1.Rows(i).Cells(6).Value) < Val(Grid1.Rows(i).Cells(2).Value) Then
                    exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(6).Value) * Val(Grid1.Rows(i).Cells(3).Value)
                Else
                    exticket.Text = Val(exticket.Text) + Math.Round(Val(Grid1.Rows(i).Cells(2).Value) * Val(Grid1.Rows(i).Cells(4).Value) / 100, 0) * Val(Grid1.Rows(i).Cells(3).Value)
                End If
                If Val(Grid1.Rows(i).Cells(6).Value) > 0 And Val(Grid1.Rows(i).Cells(6).Value) < Val(Grid1.Rows(i).Cells(2).Value) Then
                    votickVIP = 1
                End If
            Next
            addtick.Text = exticket.Text
            If votickVIP = 1 Then MsgBox("VIP優惠調整..." & "按 Enter 繼續作業 ", MsgBoxStyle.OkOnly, "VIP優惠調整")
        End If
        FirstVip = True
        '///////////////////////////////////////////////////////////////////////////
        kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))
        ' The card number is zero-padded to eight digits, for example 1234 becomes "00001234".
        cardno.Text = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8)
        credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))
        ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))
        level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
        point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
        redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        If Not IsDate(redate.Text) Then
            redate.Text = LogDay
        End If
        total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))
        '********************************************************************************(被鎖卡,附屬卡無法使用)
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Val strips the padding, so the lookup uses '1234', not '00001234'. A card with no row
        ' here passes both checks.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read = True Then
            ' A ban of "*" marks a locked card. A cardkind other than "C" is refused as a
            ' secondary card. Both close the reader and connection before exiting.
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST Then _cardPolling.start(cbReader)
                Pollreader.Enabled = True
                Exit Sub
            End If
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST Then _cardPolling.start(cbReader)
                connActive = False
                Pollreader.Enabled = True
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()
        '//////////////////////////////////////////////////////////////////////////////////////////////
        '若彩票數不足處理
        If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))) - Val(addtick.Text) < 0 Then
            Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgticketlow"))
            If Result = MsgBoxResult.No Then
                connActive = False
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                Exit Sub
            Else
                ComboEX = True
                DebTotal = DebTotal + Val(ticket.Text)
                addtick.Text = Val(ticket.Text)
                exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                ' Cost is prorated by ticket count: Tcost 100, ToTalPoint 50 and 30 tickets give
                ' 60, rounded to two decimals.
                SubCost = Math.Round((Tcost / ToTalPoint) * Val(ticket.Text), 2)
                DebitOK = True
            End If
        Else
            SubCost = Math.Round((Tcost / ToTalPoint) * Val(addtick.Text), 2)
        End If
        newtick.Text = Val(ticket.Text) - Val(addtick.Text)
        '//////////////////////////////////////////////////////////////////////////////////////////////
        SelReader = 3
        ' Each LCD line right-aligns the count in a 20-character field after its label.
        If LCD > 0 Then
            Send_Display(LCD, vbFormFeed)
            LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & vbCr)
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & vbCr)
        End If
        '//////////////////////////////////////////////////////////////////////////////////////////////
        tempStr = 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayDate))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
        '//////////////////////////////////////////////////////////////////////////////////////////////
        ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & tempStr)
        '//////////////////////////////////////////////////////////////////////////////////////////////
        If ResData = "NULL" Then
            IcCloseReader()
        ElseIf ResData = "ERROR" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            IcCloseReader()
            PressSTOP = True
        Else
            IcCloseReader()
            '/////////////////////////////////////////////////////////////////////////////////////////////
            Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            '//////////////////////////////////////////////////////////////////////////////////////////////
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "select * from branch where brano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            rs = WinConnCom.ExecuteReader
            ' A matching branch row fills sbranch, which is later passed to vgift_lib.tTransfer
            ' for the paybox insert.
            If rs.Read = True Then
                sbranch.Text = rs("branch")
                Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            End If
            rs.Close()
            WinConn.Close()
            '//////////////////////////////////////////////////////////////////////////////////////////////
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            Dim cardParams As New List(Of String)
            ' With no cardno row, a full row is inserted from the card fields. Otherwise only
            ' lastdate, lasttime and lastticket are updated.
            If Pcrs.Read <> True Then
                '//////////////////////
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) " & "values (?,?,?,?,?,?,?,?,?,?,?)"
                cardParams.AddRange({LogDay, Strings.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text})
            Else
                SQL = "update cardno set lastdate=?,lasttime=?,lastticket=? where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                cardParams.AddRange({LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text))})
            End If
            Pcrs.Close()
            '**************************************************************(0905更新)
            pConnCom = New OdbcCommand(SQL, pConn)
            ' ODBC binds "?" placeholders by position, so the "@p" names are ignored and the list
            ' order must match the placeholder order in SQL.
            For p As Integer = 0 To cardParams.Count - 1
                pConnCom.Parameters.AddWithValue("@p" & p, cardParams(p))
            Next
            pConnCom.ExecuteNonQuery()
            '********************************************************************
            pConn.Close()
            '***************************************************
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' The Finally block closes WinConn even if an insert fails. rs may still be the branch
            ' reader closed earlier, which is why it checks IsClosed first.
            Try
            '**************************************************************(22-10-23)
            SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) " & "values (?,?,?,'T',?,?,?,?,'*',?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@date", LogDay)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
            WinConnCom.Parameters.AddWithValue("@cardno", Cardname)
            WinConnCom.Parameters.AddWithValue("@fntick", ticket.Text)
            WinConnCom.Parameters.AddWithValue("@extick", CStr(Val(addtick.Text)))
            WinConnCom.Parameters.AddWithValue("@excost", CStr(SubCost))
            WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            WinConnCom.ExecuteNonQuery()
            '*****修改START****************************************************87.10.02修改
            SQL = "select * from paybox where ban='*' and brano=? and date='" & YY & "-" & MM & "' and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = WinConnCom.ExecuteReader
            Dim payParams As New List(Of String)
            If rs.Read <> True Then
                SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,?,?,?,?,?,'*')"
                payParams.AddRange({userlogin.Branch_NO, YY & "-" & MM, brano.Text, CStr(vgift_lib.tTransfer(sbranch.Text)), CStr(Val(addtick.Text)), CStr(SubCost)})
            Else
                SQL = "update paybox set ticket=ticket+?,cost=cost+? where  brano=? " & "and date='" & YY & "-" & MM & "' and logbrano=? and ban='*'"
                payParams.AddRange({CStr(Val(addtick.Text)), CStr(SubCost), brano.Text, userlogin.Branch_NO})
            End If
            rs.Close()
            WinConnCom = New OdbcCommand(SQL, WinConn)
            For p As Integer = 0 To payParams.Count - 1
                WinConnCom.Parameters.AddWithValue("@p" & p, payParams(p))
            Next
            WinConnCom.ExecuteNonQuery()
            '*****修改END******************************************************
            Finally
                If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
                WinConn.Close()
            End Try
            '/////////////////////////////////////////////////////////////////////////////////////////////
            If EXCOME = False Then
                If DebitOK = False Then
                    DeGift()
                Else
                    MsgBox("請續卡.....", MsgBoxStyle.OkOnly, "請續卡")
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                End If
            Else
                DeGift()
            End If
            '/////////////////////////////////////////////////////////////////////////////////////////////
            Exit Sub
        End If
    End Sub
End Class
