' Runs one card-exchange step on a form. A VIP card is read, validated and charged the tickets the
' grid requires, then the new balance goes to the card or the database and the transaction is
' recorded in ledger tables. RF_Start first checks the working month and decodes two card blocks.
' SelReader then selects the source of the balance: SelReader 2 uses values decoded from the card,
' and SelReader 1 uses an HTTP lookup followed by a cardno database row. Card polling is stopped
' on entry and, on most early exits, restarted when RF_ST or VIP_ST is set, so the next card can
' be detected.
Imports System.Timers
Imports System.Net.Sockets
Imports System.Data.Odbc
Partial Public Class exchange
    Inherits System.Windows.Forms.Form
 
    ''' <summary>
    ''' Entry point for one card presented at the reader; shares form-level state such as EXCOME,
    ''' FirstVip, DebitOK, DebTotal, Tcost and ToTalPoint with the rest of the class, and ends
    ''' either in DeGift or in a prompt for another card.
    ''' </summary>
    Public Sub RF_Start()
        ' Any runtime error jumps to L2, which stops polling, reports Err and closes whichever
        ' database connection is still open.
        On Error GoTo L2
        Dim ChkYY, ChkMM, ChkDD As String
        ' Builds zero-padded HH:MM:SS; for 9:05:03 each part is prefixed with "00" and cut to two
        ' characters, giving "09:05:03". LogDay is built the same way as YYYY-MM-DD.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        ChkYY = Trim(Str(Year(Today)))
        ChkMM = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        YY = Trim(Str(Year(Today)))
        MM = Strings.Right(("00" & Trim(Str(Month(Today)))), 2)
        ChkDD = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Workmon must equal the current YYYY/MM; otherwise the step aborts before the reader is
        ' touched, so work cannot be booked into a different month.
        If Workmon <> ChkYY & "/" & ChkMM Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' DebitOK is cleared for this card and addtick starts as the full amount still owed
        ' (exticket); polling is stopped so the same card is not detected again while it is being
        ' processed.
        DebitOK = False
        addtick.Text = exticket.Text
        InsrtMSG.Visible = False
        _cardPolling.StopPolling()
        Dim x As Integer
        Dim SearchCount As Integer
        Dim StrData As String
        Dim LogDay8 As String
        Dim SqlArgs() As String
        ' RF_Read signals failure with the literal "ERROR". Each failure exit below follows the
        ' same pattern: clear connActive, show a message, restart _cardPolling if RF_ST, re-enable
        ' Pollreader if VIP_ST, and leave.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Only cards whose type character at position 2 is "M" or "O" continue; every other value
        ' is rejected as a non-VIP card.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
        brano.Text = Trim$(Pcoin_Data.SelData("C", ResData, 3, 4))
        ' The issue date is stored as a hex number whose decimal digits read YYYYMMDD; they are
        ' regrouped to YYYY/MM/DD, and if IsDate rejects the result today's LogDay is used
        ' instead.
        isudate.Text = Trim$(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If IsDate(isudate.Text) = False Then isudate.Text = LogDay
        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        Dim exPoint As Integer
        ' Member numbers beginning with AUS or TMB are rejected with the same non-VIP message and
        ' cleanup.
        If Mid(memberno.Text, 1, 3) = "AUS" Or Mid(memberno.Text, 1, 3) = "TMB" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        exPoint = 0
        ' Runs only for the first "M" card of a session (FirstVip then becomes True). The owed
        ' total is recomputed from the grid, using column 5 times column 3 where column 5 is
        ' positive and column 2 times column 3 otherwise. Example: col2=50, col3=2, col5=40 gives
        ' 80, and exPoint=1 because 40 differs from 50.
        If kindclass.Text = "M" And FirstVip = False Then
            exticket.Text = 0
            For x = 0 To Grid1.Rows.Count - 1
                If Val(Grid1.Rows(x).Cells(5).Value) > 0 Then exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(x).Cells(5).Value) * Val(Grid1.Rows(x).Cells(3).Value) Else exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(x).Cells(2).Value) * Val(Grid1.Rows(x).Cells(3).Value)
                If Val(Grid1.Rows(x).Cells(5).Value) > 0 And Val(Grid1.Rows(x).Cells(2).Value) <> Val(Grid1.Rows(x).Cells(5).Value) Then exPoint = 1
            Next
            addtick.Text = exticket.Text
            If exPoint = 1 Then MsgBox("VIP優惠調整...按 Enter 繼續作業 ", MsgBoxStyle.OkOnly, "VIP優惠調整")
        End If
        FirstVip = True
        ' With EXCOME the amount is negated, so the later subtraction from the balance adds
        ' tickets instead.
        If EXCOME Then
            addtick.Text = -1 * Val(addtick.Text)
        End If
        ' Second read, this time of block 6, which carries the balances and, at position 34, a
        ' member number compared with the one from block 5.
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' When the two member numbers differ, balances come from the card itself (SelReader 2);
        ' when they match, they come from the server and database (SelReader 1).
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            ' A status byte of FF or 00 at position 2 is treated as an unreadable block.
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片"
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片"
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' Checksum: seed 2 plus the values at positions 2 to 25, modulo 256. For example 2 +
            ' 300 = 302 gives 46. The byte at position 26 must equal that result or be 255; any
            ' other value rejects the card.
            DataChecksum = 2
            For x = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", ResData, x, 1)
            Next x
            DataChecksum = DataChecksum Mod 256
            If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            If EXCOME = False Then
                ' Unless EXCOME, a card holding zero tickets cannot be charged and is rejected.
                If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) <= 0 Then
                    Msg.Text = "無彩票數"
                    MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
            End If
            kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
            cardno.Text = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
            ' Credit, tickets, point and total are hex fields converted to decimal; point is then
            ' forced to 0, so the value written back to the card is always 0 on this path.
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
            point.Text = 0
            redate.Text = Trim$(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            If IsDate(redate.Text) = False Then redate.Text = LogDay
            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' Looks up the card's server row by cardno and storeno. A ban of "*" (locked) or a
            ' cardkind other than "C" rejects the card. If no row exists the step continues, and
            ' the row is inserted further down.
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                If Pcrs.Item("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                If Pcrs.Item("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
            End If
            Pcrs.Close()
            pConn.Close()
            ' When the balance is below the amount owed, the user can accept a partial charge. On
            ' Yes, the whole balance is taken: with 300 on the card and 500 owed, addtick becomes
            ' 300, exticket drops to 200 for the next card, DebTotal grows by 300, and DebitOK
            ' marks the debit as partial.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) - Val(addtick.Text) < 0 Then
                Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                If Result = vbNo Then
                    connActive = False
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                    Exit Sub
                Else
                    DebTotal = DebTotal + Val(ticket.Text)
                    addtick.Text = Val(ticket.Text)
                    exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                    ' Cost is prorated by tickets; with Tcost 500, ToTalPoint 1000 and 300
                    ' tickets, SubCost = 500/1000*300 = 150.00, rounded to two decimals.
                    SubCost = Tcost / ToTalPoint * Val(ticket.Text)
                    SubCost = Math.Round(SubCost, 2)
                    DebitOK = True
                End If
            Else
                SubCost = Math.Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
            End If
            ' New balance = old tickets − charged tickets; with a partial debit this is 0.
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)
            SelReader = 2
        Else
            SelReader = 1
        End If

        Select Case SelReader
            Case 1
                On Error GoTo L2
                ' SelReader 1 path: reads block 0 from newViPIDSTR and takes the card_no sent to
                ' the server from position 18.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    Msg.Text = " 卡讀寫有誤請取回卡片"
                    MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)

                ' JSON body announcing the card at this booth with value 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" + userlogin.Booth_No + """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                SearchCount = 0
                ' At most three attempts, and only while CardRD is set. An exstatus of 0 ends the
                ' search and stops polling; otherwise the loop waits about a second and retries.
                ' The database lookup below runs whether or not a reply succeeded.
                Do While CardRD And SearchCount < 3
                    SearchCount = SearchCount + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    ' The request is opened synchronously. The loop below waits for readyState 4
                    ' (completed) while pumping UI messages.
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If Val(vgift_lib.Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit Do
                    End If
                    Msg.Text = "尋找中......"
                    Pcoin_Data.TimeDelay(1000)
                Loop

                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' The row must match member number, card_no and the logged-in branch; if none
                ' exists the step ends with a not-found message and memberno is cleared.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", memberno.Text)
                pConnCom.Parameters.AddWithValue("?", card_no.Text)
                pConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                If Pcrs.Read = False Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                End If

                If EXCOME = False Then
                    ' The same zero-ticket and locked-card checks as the card path, applied to the
                    ' database row.
                    If Pcrs.Item("newticket") <= 0 Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "無彩票數"
                        MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        If RF_ST Then _cardPolling.start(cbReader)
                        If VIP_ST Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                End If
                If Pcrs.Item("ban") = "*" Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已鎖卡"
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                member_no.Text = Pcrs.Item("member_no")
                kindno.Text = Pcrs.Item("cardkind")
                storeno.Text = Pcrs.Item("storeno")
                cardno.Text = Strings.Right("00000000" & Trim(Str(Pcrs.Item("cardno"))), 8)
                ' The displayed credit is the sum of newcredit and newbonus.
                credit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
                ticket.Text = Pcrs.Item("newticket")
                level.Text = Pcrs.Item("class")
                point.Text = Pcrs.Item("lastpoint")
                ' Point values above 100000 are shown as 0.
                If Val(point.Text) > 100000 Then
                    point.Text = 0
                End If
                redate.Text = Trim(Str(Year(Pcrs.Item("lastdate")))) & "-" & Strings.Right("00" & Trim(Str(Month(Pcrs.Item("lastdate")))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Pcrs.Item("lastdate")))), 2)
                total.Text = Pcrs.Item("amount")
                ' Same partial-charge choice as the card path. On No, however, this path stops
                ' polling and disables Pollreader, setting PressSTOP, rather than restarting them.
                If Pcrs.Item("newticket") - Val(addtick.Text) < 0 Then
                    Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                    If Result = vbNo Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        connActive = False
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                        If RF_ST Then _cardPolling.StopPolling()
                        If VIP_ST Then
                            PressSTOP = True
                            Pollreader.Enabled = False
                        End If
                        Exit Sub
                    Else
                        DebTotal = DebTotal + Val(ticket.Text)
                        addtick.Text = Val(ticket.Text)
                        exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                        SubCost = Tcost / ToTalPoint * Val(ticket.Text)
                        SubCost = Math.Round(SubCost, 2)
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
        ' With EXCOME the cost is negated, so the ledger additions below reduce the recorded
        ' totals.
        If EXCOME Then SubCost = -1 * SubCost
        ' Cardname is the branch prefix plus a zero-padded card number, 10 characters in all. With
        ' brano "AB" and cardno "00001234" the number is padded and cut to the right 8 characters,
        ' giving "AB00001234".
        Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' When the branch exists, its name fills sbranch; paybox later stores it through
        ' vgift_lib.tTransfer.
        If rs.Read Then
            sbranch.Text = rs.Item("branch")
            Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        ' Today as YYYYMMDD digits, written to the card as a 4-byte hex value alongside the
        ' balances.
        LogDay8 = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        If SelReader = 2 Then
            ' The frame is first built with a leading "02," so that positions 2 to 25 line up with
            ' the range the read-side check sums. The checksum uses the same seed of 2 and modulo
            ' 256 as that check.
            StrData = "02,67,"
            StrData = StrData & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & ","
            StrData = StrData & "78,"
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & ","
            StrData = StrData & Asc(1) & ","
            StrData = StrData & Pcoin_Data.DecByte(4, Hex(Val(LogDay8))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
            DataChecksum = 2
            For x = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", StrData, x, 1)
            Next x
            DataChecksum = DataChecksum Mod 256
            ' The frame actually written omits the "02," and appends the checksum followed by five
            ' zero fields. The card is written before any database change, so a failed write
            ' leaves the tables untouched.
            StrData = "67,"
            StrData = StrData & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & ","
            StrData = StrData & "78,"
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & ","
            StrData = StrData & Asc(1) & ","
            StrData = StrData & Pcoin_Data.DecByte(4, Hex(Val(LogDay8))) & ","
            StrData = StrData & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
            StrData = StrData & "," & DataChecksum & ",0,0,0,0,0"
            ' RF_Write reports success with "OK". On any other reply polling is stopped and the
            ' step ends with no ledger records.
            ResData = RF_Write(ViPIDSTR, 6, StrData)
            If ResData <> "OK" Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If
        End If

        ' Clears the customer display with Chr(12), then writes the old and new ticket counts
        ' right-aligned in 20 characters on two lines, selected by the ESC "qE" and "qF"
        ' sequences.
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If

        ' Upserts the cardno row. Insert when no row matches cardno and storeno; otherwise update
        ' keyed either by cardno and storeno (SelReader 2) or by member number, card_no and branch
        ' (SelReader 1). Clearing newcard is part of both updates.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read = False Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,?,?,?,?,?,?,?)"
            SqlArgs = New String() {LogDay, Strings.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text}
        Else
            If SelReader = 2 Then
                SQL = "update cardno set lastdate=?,lasttime=?,lastticket=?,newcard='' where cardno=? and storeno=?"
                SqlArgs = New String() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
            Else
                SQL = "update cardno set lastdate=?,lasttime=?,newticket=?,newcard='' where memberno=? and card_no=? and lastbrano=?"
                SqlArgs = New String() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), memberno.Text, card_no.Text, userlogin.Branch_NO}
            End If
        End If
        Pcrs.Close()
        ' ODBC "?" placeholders are positional, so SqlArgs must list values in the same order as
        ' the placeholders in the chosen SQL.
        pConnCom = New OdbcCommand(SQL, pConn)
        For Each SqlArg As String In SqlArgs
            pConnCom.Parameters.AddWithValue("?", SqlArg)
        Next
        pConnCom.ExecuteNonQuery()
        pConn.Close()

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' One ledger row per exchange. SelReader 1 writes to rfsubpaybox with the extra member_no;
        ' SelReader 2 writes to subpaybox. Both store the old ticket count, the charged tickets
        ' and the cost.
        If SelReader = 1 Then
            SQL = "insert into rfsubpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno,member_no) values (?,?,?,'T',?,?,?,?,'*',?,?)"
            SqlArgs = New String() {LogDay, brano.Text, LogDay & " " & LogTime, Cardname, ticket.Text, CStr(Val(addtick.Text)), CStr(SubCost), memberno.Text, member_no.Text}
        Else
            SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values (?,?,?,'T',?,?,?,?,'*',?)"
            SqlArgs = New String() {LogDay, brano.Text, LogDay & " " & LogTime, Cardname, ticket.Text, CStr(Val(addtick.Text)), CStr(SubCost), memberno.Text}
        End If

        WinConnCom = New OdbcCommand(SQL, WinConn)
        For Each SqlArg As String In SqlArgs
            WinConnCom.Parameters.AddWithValue("?", SqlArg)
        Next
        WinConnCom.ExecuteNonQuery()

        ' Monthly aggregate keyed by brano, YYYY-MM and login branch: inserted on first use in a
        ' month, otherwise ticket and cost are incremented in place.
        SQL = "select * from paybox where ban='*' and brano=? and date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", brano.Text)
        WinConnCom.Parameters.AddWithValue("?", ChkYY & "-" & ChkMM)
        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,?,?,?,?,?,'*')"
            SqlArgs = New String() {userlogin.Branch_NO, ChkYY & "-" & ChkMM, brano.Text, CStr(vgift_lib.tTransfer(sbranch.Text)), CStr(Val(addtick.Text)), CStr(SubCost)}
        Else
            SQL = "update paybox set ticket=ticket+?,cost=cost+? where  brano=? and date=? and logbrano=? and ban='*'"
            SqlArgs = New String() {CStr(Val(addtick.Text)), CStr(SubCost), brano.Text, ChkYY & "-" & ChkMM, userlogin.Branch_NO}
        End If
        rs.Close()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        For Each SqlArg As String In SqlArgs
            WinConnCom.Parameters.AddWithValue("?", SqlArg)
        Next
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()
        ' A partial debit (DebitOK without EXCOME) skips DeGift and asks for another card with
        ' polling restarted; exticket now holds the remainder. Every other case finishes through
        ' DeGift.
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
        Exit Sub
' Error path: polling is stopped rather than restarted. The message shows Err.Number immediately
' followed by Err.Description, and any open connection is closed.
L2:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
    End Sub

End Class
