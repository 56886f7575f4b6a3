' Runs one ticket debit against a member's RF card for the tickets totalled in Grid1, or a credit
' back when EXCOME is set, from reading the card through to logging and handing off to DeGift.
' RF_Start reads card block 5 for the class, branch, issue date and member number, then reads
' block 6. When block 6 does not carry that member number, the balances come from the card and
' SelReader is 2. Otherwise the card serial read through newViPIDSTR is posted to a web service,
' the balances come from the PCOIN cardno table, and SelReader is 1. The form fields ticket,
' addtick, newtick, exticket and SubCost hold the amounts before, debited and after, and every
' later step reads them. Only the card path writes the new balance back to block 6; both paths
' then update cardno, log to subpaybox or rfsubpaybox, and add to the month's paybox totals.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports System.Object
Imports VB = Microsoft.VisualBasic

Partial Public Class csoexchange
    Inherits Form


    ''' <summary>
    ''' Needs Workmon set to the current "yyyy/mm" and needs Grid1, Tcost and ToTalPoint filled
    ''' before the call. Most rejections show a message, restart polling through RF_ST/VIP_ST and
    ''' leave without touching any database. Any runtime error jumps to ErrorHandler.
    ''' </summary>
    Sub RF_Start()
        Dim searching As Boolean = True
        Dim update, rtime, rday, WorkYear, WorkMonth, WorkDay, CardRecord, TodayYmd As String
        Dim rrec, k, j, rec As Integer
        On Error GoTo ErrorHandler
        ' Each part is zero-padded to two digits. Str puts a leading space on a positive number,
        ' Trim removes it, and Right keeps the last two characters, so hour 7 gives " 7", then
        ' "7", then "007", then "07". LogDay uses the same padding in yyyy-mm-dd form.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(VB.DateAndTime.Day(Today))), 2)

        member_no.Text = ""

        card_no.Text = ""

        Dim JsonDataStr As String
        WorkYear = Trim(Str(Year(Today)))
        WorkMonth = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        WorkDay = Strings.Right("00" & Trim(Str(VB.DateAndTime.Day(Today))), 2)
        ' The run is refused unless the session's work month equals the calendar month. This keeps
        ' the paybox totals below, which are keyed by WorkYear-WorkMonth, in the open month.
        If Workmon <> WorkYear & "/" & WorkMonth Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' addtick starts as the full ticket amount to debit. DebitOK becomes True only when this
        ' card covers just part of that amount.
        DebitOK = False
        addtick.Text = exticket.Text
        InsrtMSG.Visible = False
        ' Polling stays off for the whole run. Each early exit restarts it when RF_ST is set, or
        ' re-enables Pollreader when VIP_ST is set.
        _cardPolling.StopPolling()
        ResData = RF_Read(ViPIDSTR, 5, 3)

        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"

            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Character 2 of block 5 is the card class. Only "M" and "O" go on, and any other class is
        ' refused as not a VIP card.
        If (Pcoin_Data.SelData("C", ResData, 2, 1) <> "M") And (Pcoin_Data.SelData("C", ResData, 2, 1) <> "O") Then

            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))

        ' Bytes 7 to 10 are read as one hex number whose decimal digits form yyyymmdd. They are
        ' then cut into yyyy/mm/dd, and any result that is not a valid date falls back to LogDay.
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))

        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If Not IsDate(isudate.Text) Then
            isudate.Text = LogDay
        End If

        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        '判斷類別及折扣
        k = 0
        ' For an "M" card, the amount is recomputed once per row. A row whose column 6 is above
        ' zero and below column 2 uses column 6 times column 3. For example, column 2 of 100,
        ' column 6 of 80 and column 3 of 2 gives 160. Any other row uses column 2 times column 4
        ' percent, rounded and then multiplied by column 3. For example, 100 at 90 percent times 2
        ' gives 180.
        If kindclass.Text = "M" And FirstVip = False Then
            exticket.Text = 0
            For rec = 0 To Grid1.Rows.Count - 1
                If Val(Grid1.Rows(rec).Cells(6).Value) > 0 And Val(Grid1.Rows(rec).Cells(6).Value) < Val(Grid1.Rows(rec).Cells(2).Value) Then
                    exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(rec).Cells(6).Value) * Val(Grid1.Rows(rec).Cells(3).Value)
                Else
                    exticket.Text = Val(exticket.Text) + Math.Round(Val(Grid1.Rows(rec).Cells(2).Value) * Val(Grid1.Rows(rec).Cells(4).Value) / 100, 0) * Val(Grid1.Rows(rec).Cells(3).Value)
                End If
                If Val(Grid1.Rows(rec).Cells(6).Value) > 0 And Val(Grid1.Rows(rec).Cells(6).Value) < Val(Grid1.Rows(rec).Cells(2).Value) Then
                    k = 1
                End If
            Next
            addtick.Text = exticket.Text
            If k = 1 Then
                MsgBox("VIP優惠調整...按 Enter 繼續作業 ", MsgBoxStyle.OkOnly, "VIP優惠調整")
            End If
        End If

        ' FirstVip stays True after this, so later calls skip the VIP recompute and keep the
        ' adjusted exticket.
        FirstVip = True
        ' With EXCOME the amount becomes negative. So newtick = ticket - addtick raises the
        ' balance, and the paybox sums below are reduced.
        If EXCOME = True Then
            addtick.Text = -1 * Val(addtick.Text)
        End If
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"

            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' A mismatch between the member number in block 5 and characters 34 to 45 of block 6
        ' selects the card-data path (SelReader 2). A match skips to the server and database path
        ' (SelReader 1).
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片"

                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片"

                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' The checksum starts at 2, adds the byte values at positions 2 to 25, and keeps the
            ' result mod 256. For example, bytes summing to 300 give 302 mod 256 = 46. The write
            ' path below rebuilds it the same way.
            DataChecksum = 2
            For k = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", ResData, k, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            ' A stored byte of 255 passes whatever the sum is. Any other value must equal the
            ' computed checksum.
            If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' On a debit, a card with a zero ticket balance is refused before any database lookup.
            ' A credit back skips this check.
            If EXCOME = False Then
                If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) <= 0 Then
                    Msg.Text = "無彩票數"
                    MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
            End If
            kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
            ' Bytes 5 to 7 give the card number, zero-padded to 8 digits. For example, 1234
            ' becomes "00001234".
            cardno.Text = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
            redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            If Not IsDate(redate.Text) Then
                redate.Text = LogDay
            End If
            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            ' Val drops the zero padding, so "00001234" is matched as 1234. When no row matches,
            ' the card is still accepted, and the later cardno step inserts it.
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                If Pcrs("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
            End If
            Pcrs.Close()
            pConn.Close()

            ' A shortfall is the card balance minus the requested tickets falling below zero, for
            ' example 50 - 80. The operator can stop there or take the whole balance.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) - Val(addtick.Text) < 0 Then
                Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                If Result = MsgBoxResult.No Then
                    connActive = False
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                    Exit Sub
                Else

                    ' On Yes, the whole balance is debited: addtick becomes the balance, for
                    ' example 50. exticket keeps the remainder, for example 30, for another card.
                    ' DebitOK makes the end of this method ask for the next card instead of
                    ' calling DeGift.
                    DebTotal = DebTotal + Val(ticket.Text)
                    addtick.Text = Val(ticket.Text)
                    exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                    SubCost = Math.Round(Tcost / ToTalPoint * Val(ticket.Text), 2)
                    DebitOK = True
                End If
            Else

                ' Cost is prorated as Tcost / ToTalPoint per ticket, rounded to 2 places. For
                ' example, Tcost 500, ToTalPoint 1000 and 200 tickets give 100.00.
                SubCost = Math.Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
            End If
            ' SelReader 2 makes the Select skip the server step and go straight to the write-back
            ' below.
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)
            SelReader = 2
        Else
            SelReader = 1
        End If

        Select Case SelReader
            Case 1
                On Error GoTo ErrorHandler
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    Msg.Text = " 卡讀寫有誤請取回卡片"

                    MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                ' card_no holds the serial read from block 0 of the newViPIDSTR card. It is the
                ' key for the web request and for the cardno lookup that follows.
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)
                ' The request body names the method reader.incard and sends this booth as mach_no,
                ' the card serial, and a value of 0.
                Txt_Str = "{" + Q + "method" + Q + ":" + Q + "reader.incard" + Q + "," + Q + "data" + Q + ":{" + Q + "mach_no" + Q + ":" + Q + "Booth" & userlogin.Booth_No & Q + "," + Q + "card_no" + Q + ":" + Q & card_no.Text & Q + "," + Q + "value" + Q + ":" & 0 & "}}"

                rec = 0
                ' At most three attempts are made, and only while CardRD is True. The loop ends
                ' early on an exstatus of 0. The database lookup below runs whichever way the loop
                ' ends.
                While searching = True And CardRD = True And rec < 3

                    rec = rec + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()

                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")

                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False) ' 不等待 fase
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    ' The request is synchronous, with 10-second timeouts. The loop still pumps UI
                    ' messages until readyState reaches 4, which is complete.
                    Do While (HttpClient.readyState <> 4)
                        Application.DoEvents()
                    Loop
                    Rec_Data = (HttpClient.responseText)
                    JSONString = Rec_Data
                    ' 處理全部要的資料
                    If Val(Json("exstatus", JSONString)) <> 0 Then

                        ' A nonzero exstatus waits one second and then retries.
                        Msg.Text = "尋找中......"

                        TimeDelay(1000)

                    Else
                        _cardPolling.StopPolling()
                        Exit While
                    End If
                End While

                '判斷卡號是否存在
                WinConn = New Odbc.OdbcConnection(WinGiftStr)
                ' WinConn is opened here but not queried in this branch. Every exit below closes
                ' it with the reader and pConn.
                WinConn.Open()

                pConn = New Odbc.OdbcConnection(PCOINStr)
                pConn.Open()

                ' The row must match the member, the card's serial text and this branch as
                ' lastbrano.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                ' ODBC binds "?" placeholders by position, so these parameters must be added in
                ' the order memberno, card_no, lastbrano.
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                If Pcrs.Read Then
                Else
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()

                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    ' Clearing memberno leaves nothing from the failed card on the form.
                    memberno.Text = ""

                    connActive = False
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If

                If EXCOME = False Then
                    ' On a debit, the database ticket balance must be above zero. A locked row
                    ' ("*" in ban) is refused next, for debits and credits alike.
                    If Pcrs("newticket") <= 0 Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "無彩票數"
                        MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        If RF_ST = True Then _cardPolling.start(cbReader)
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub

                    End If
                End If

                If Pcrs("ban") = "*" Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已鎖卡"

                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                ' From here the form fields take the database row's values instead of the card's.
                ' Credit is shown as newcredit plus newbonus.
                member_no.Text = Pcrs("member_no")

                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Strings.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                credit.Text = (Pcrs("newcredit") + Pcrs("newbonus"))
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Strings.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Strings.Right("00" & Trim(Str(VB.DateAndTime.Day(Pcrs("lastdate")))), 2)
                total.Text = Pcrs("amount")
                ' This applies the same shortfall rule as the card path, using the database
                ' newticket balance.
                If Pcrs("newticket") - Val(addtick.Text) < 0 Then

                    Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                    If Result = MsgBoxResult.No Then

                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        connActive = False
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                        If RF_ST = True Then _cardPolling.start(cbReader)
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    Else

                        DebTotal = DebTotal + Val(ticket.Text)
                        addtick.Text = Val(ticket.Text)
                        exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                        SubCost = Math.Round(Tcost / ToTalPoint * Val(ticket.Text), 2)
                        DebitOK = True
                    End If

                Else
                    SubCost = Math.Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
                End If
                newtick.Text = Val(ticket.Text) - Val(addtick.Text)
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()
            Case 2

        End Select
        '票劵扣除
        If EXCOME Then
            ' A credit back logs a negative cost. This matches the negative addtick, so the paybox
            ' sums are reduced.
            SubCost = -1 * SubCost
        End If

        ' Cardname is the trimmed branch code followed by the card number zero-padded to fill 10
        ' characters. For example, branch "A12" and card 1234 give "A12" + "0001234", which is
        ' "A120001234".
        Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        sql = "select * from branch where brano=?"
        WinConnCom = New Odbc.OdbcCommand(sql, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        rs = WinConnCom.ExecuteReader

        ' When the branch is not found, sbranch keeps its previous text, and that text is written
        ' into a new paybox row below.
        If rs.Read Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()

        ' TodayYmd is today as the number yyyymmdd, stored in 4 bytes on the card.
        TodayYmd = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        If SelReader = 2 Then
            ' This record is built only for the checksum. The leading "02" takes position 1, so
            ' that positions 2 to 25 hold the same fields the read check sums. Those fields are
            ' kind, store, card, credit, new tickets, level, points, the "1" flag, date and total,
            ' each numeric one turned into hex bytes of its width by DecByte.
            CardRecord = "02," & Asc("C") & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & Asc("N") & "," & DecByte(3, Hex(Val(point.Text))) & "," & Asc("1") & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text)))
            DataChecksum = 2
            For k = 2 To 25
                DataChecksum = DataChecksum + SelData("A", CardRecord, k, 1)
            Next
            DataChecksum = DataChecksum Mod 256

            ' The record actually written has no leading "02". It carries the checksum after total
            ' and pads with five zero bytes. The level byte is always written as "N", and the date
            ' as today.
            CardRecord = Asc("C") & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & Asc("N") & "," & DecByte(3, Hex(Val(point.Text))) & "," & Asc("1") & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0"


            ' When the write fails, the method leaves before any database update, so the tables
            ' are not changed. Polling stays stopped.
            ResData = RF_Write(ViPIDSTR, 6, CardRecord)
            If ResData <> "OK" Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If
        End If
        ' Chr(12) comes first, then the balance before and the balance after are sent as two
        ' lines, each right-aligned in 20 characters.
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If

        'updata pcoin cardno file

        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        ' An unknown card is inserted with its card-read fields. A known card gets only its time
        ' and new balance updated: lastticket on the card path, or newticket matched by memberno,
        ' card_no and lastbrano on the database path.
        If Not Pcrs.Read Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Strings.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,?)"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
            pConnCom.Parameters.AddWithValue("class", level.Text)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("issuedate", isudate.Text)

        Else
            If SelReader = 2 Then
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            Else
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) & "' where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
            End If
        End If
        ' The reader is closed before the write command runs on the same connection.
        Pcrs.Close()
        pConnCom.ExecuteNonQuery()

        pConn.Close()

        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        If SelReader = 1 Then
            ' Each run logs one row. The database path uses rfsubpaybox, which adds member_no.
            ' fntick records the balance before, extick the tickets taken and excost the cost, all
            ' signed by EXCOME.
            SQL = "insert into rfsubpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno,member_no) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','" & "T" & "',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','" & "*" & "',?,?)"
        Else
            SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','" & "T" & "',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','" & "*" & "',?)"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        ' These parameters are positional and must follow the "?" order in whichever insert was
        ' chosen, with member_no last and only for rfsubpaybox.
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("cardno", Cardname)
        WinConnCom.Parameters.AddWithValue("fntick", ticket.Text)
        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        If SelReader = 1 Then
            WinConnCom.Parameters.AddWithValue("member_no", member_no.Text)
        End If
        WinConnCom.ExecuteNonQuery()

        ' paybox keeps one row per branch, work month and logging branch, with ban "*". The first
        ' run of a month inserts that row, and later runs add to it.
        SQL = "select * from paybox where ban='*' and brano=? and date='" & WorkYear & "-" & WorkMonth & "' and logbrano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If Not rs.Read Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,'" & WorkYear & "-" & WorkMonth & "',?,'" & ttransfer(sbranch.Text) & "','" & Val(addtick.Text) & "','" & SubCost & "','" & "*" & "')"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        Else
            ' The ticket and cost are added to the running totals. With EXCOME both are negative,
            ' so the totals go down.
            SQL = "update paybox set ticket=ticket+'" & Val(addtick.Text) & "',cost=cost+'" & SubCost & "' where  brano=? and date='" & WorkYear & "-" & WorkMonth & "' and logbrano=? and ban='*'"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("brano", brano.Text)
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        End If
        rs.Close()
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()

        ' A full debit or any credit back continues in DeGift. A partial debit (DebitOK) instead
        ' asks for another card and restarts polling, leaving the remainder in exticket.
        If EXCOME = False Then
            If DebitOK = False Then
                DeGift()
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
        Exit Sub
' This is reached from any runtime error in the method, including one raised after some tables
' were already written. Polling stays stopped after the error message.
ErrorHandler:

        _cardPolling.StopPolling()
        InsrtMSG.Visible = False

        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        ' Only connections still open are closed here. Open readers are not closed.
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        Exit Sub
    End Sub

End Class
