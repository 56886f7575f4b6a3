' Debits tickets from a member card on the RF reader and records the sale in two ODBC databases.
' RF_Start reads block 5 for the card type, branch, issue date and member number, then reads block
' 6. When block 6 does not carry that member number, the balances come from the card and are later
' written back to it (SelReader 2). Otherwise the card is looked up through an HTTP call and the
' cardno table (SelReader 1). Both paths work out the new balance and cost, update cardno, insert
' a detail row and add the amounts to the monthly paybox total, then end in DeGift or a request
' for another card.
Imports System.Data.Odbc
Imports System.IO.Ports
Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one debit for the card on the reader, with exticket holding the tickets to deduct;
    ''' EXCOME turns the run into a reversal by negating the ticket amount early and the cost near
    ''' the end, so the same inserts and increments subtract instead of add.
    ''' </summary>
    Sub RF_Start()
        On Error GoTo SLERR
        ' Zero-padded time and date, e.g. an hour of 9 becomes 09; LogDay (yyyy-mm-dd) is the
        ' fallback for unreadable card dates and the value written to every date column.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        Dim thisYear, thisMonth As String
        thisYear = Trim(Str(Year(Today)))
        thisMonth = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        YY = Trim(Str(Year(Today)))
        MM = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        Dim nowdate = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' The working month must equal the current year/month, so a stale Workmon stops the debit
        ' before any card is read.
        If Workmon <> thisYear + "/" + thisMonth Then MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        DebitOK = False
        addtick.Text = exticket.Text
        Me.InsrtMSG.Visible = False
        ' Polling stops so nothing else reads the card meanwhile; every early exit below restarts
        ' it when RF_ST is set and re-enables the Pollreader timer when VIP_ST is set.
        Me._cardPolling.StopPolling()
        ' RF_Read returns the literal "ERROR" on failure; otherwise fields are taken from the
        ' result with SelData by 1-based position and length.
        ResData = RF_Read(Me.ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            Me.Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("卡讀寫有誤,請換其他卡", , "取消")
            If RF_ST = True Then
                Me._cardPolling.start(Me.cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        ' Only card types M and O pass; any other character at position 2 rejects the card.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Me.Msg.Text = GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then
                Me._cardPolling.start(Me.cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        Else
            kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))
            ' The four hex bytes are converted to a number that is split as yyyymmdd into
            ' yyyy/mm/dd; if that is not a valid date, today's LogDay is used instead.
            isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))

            isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
            If Not IsDate(isudate.Text) Then
                isudate.Text = LogDay
            End If
            memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
            Dim i As Integer
            Dim hited As Integer = 0
            ' For type M cards, and only for the first card of a sale, the ticket total is rebuilt
            ' from Grid1. A row whose column 6 lies between 0 and column 2 adds column6 × column3;
            ' any other row adds round(column2 × column4 / 100) × column3. E.g. column 2 = 100,
            ' column 4 = 80, column 3 = 2 adds 160, while column 6 = 50 would add 100. Math.Round
            ' sends halves to even, so 12.5 becomes 12.
            If kindclass.Text = "M" And FirstVip = False Then
                exticket.Text = 0
                For i = 0 To Grid1.Rows.Count - 1
                    If Val(Grid1.Rows(i).Cells(6).Value()) > 0 And Val(Grid1.Rows(i).Cells(6).Value()) < Val(Grid1.Rows(i).Cells(2).Value()) Then
                        exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(6).Value()) * Val(Grid1.Rows(i).Cells(3).Value())
                    Else
                        exticket.Text = Val(exticket.Text) + Math.Round(Val(Grid1.Rows(i).Cells(2).Value()) * Val(Grid1.Rows(i).Cells(4).Value()) / 100, 0) * Val(Grid1.Rows(i).Cells(3).Value())
                    End If
                    If Val(Grid1.Rows(i).Cells(6).Value()) > 0 And Val(Grid1.Rows(i).Cells(6).Value()) < Val(Grid1.Rows(i).Cells(2).Value()) Then hited = 1
                Next
                addtick.Text = exticket.Text
                ' The prompt appears when at least one row used the column 6 price.
                If hited = 1 Then MsgBox("VIP優惠調整...按 Enter 繼續作業 ", , "VIP優惠調整")
            End If


            FirstVip = True
            ' For a reversal the amount becomes negative, e.g. 160 turns into -160, so the
            ' shortfall checks below never trigger and newtick grows.
            If EXCOME Then
                addtick.Text = -1 * Val(addtick.Text)
            End If
            ' Block 6 decides the path: when its 12 characters at position 34 equal the member
            ' number from block 5, the balances are fetched from the database (SelReader 1);
            ' otherwise block 6 itself holds them (SelReader 2).
            ResData = RF_Read(Me.ViPIDSTR, 6, 3)

            If ResData = "ERROR" Then
                connActive = False
                Me.Msg.Text = " 卡讀寫有誤請取回卡片"
                MsgBox("卡讀寫有誤,請換其他卡", , "取消")
                If RF_ST = True Then
                    Me._cardPolling.start(Me.cbReader)
                End If
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If

            If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
                ' In the on-card path, a type byte of FF or 00 is treated as an unreadable block.
                If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                    connActive = False
                    Me.Msg.Text = " 卡讀寫有誤請取回卡片"
                    MsgBox("卡讀寫有誤,請換其他卡", , "取消")
                    If RF_ST = True Then
                        Me._cardPolling.start(Me.cbReader)
                    End If
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If

                If Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                    connActive = False
                    Me.Msg.Text = " 卡讀寫有誤請取回卡片"
                    MsgBox("卡讀寫有誤,請換其他卡", , "取消")
                    If RF_ST = True Then
                        Me._cardPolling.start(Me.cbReader)
                    End If
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If

                ' A seed of 2 plus the byte values at positions 2 through 25, modulo 256, must
                ' equal byte 26, and a stored 255 is also accepted; e.g. bytes summing to 300 give
                ' (2 + 300) mod 256 = 46.
                DataChecksum = 2
                For i = 2 To 25
                    DataChecksum += Pcoin_Data.SelData("A", ResData, i, 1)
                Next
                DataChecksum = DataChecksum Mod 256
                If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                    connActive = False
                    Me.Msg.Text = "Checksum error"
                    MsgBox("卡讀寫有誤,請換其他卡", , "取消")
                    If RF_ST = True Then
                        Me._cardPolling.start(Me.cbReader)
                    End If
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                ' Only a normal debit needs a positive card balance; a reversal proceeds even at
                ' zero.
                If EXCOME = False Then

                    If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) <= 0 Then
                        Me.Msg.Text = "無彩票數"
                        MsgBox("無彩票數", , GLang(userlogin.Area_Loca, "msgerror"))
                        If RF_ST = True Then
                            Me._cardPolling.start(Me.cbReader)
                        End If
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If

                End If
                kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
                storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
                ' The card number is padded to eight digits, e.g. 1234 becomes 00001234. These
                ' offsets (store 3–4, card 5–7, credit 8–10, tickets 11–13, level 14, point 15–17,
                ' date 19–22, total 23–25) are the ones rebuilt when the block is written back.
                cardno.Text = Strings.Right("00000000" & Trim(Str$(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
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

                ' Here the database row is optional: a missing row lets the debit go on and is
                ' inserted later, while an existing row can reject the card as banned or as not of
                ' kind C.
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' Val drops leading zeros, so 00001234 is matched as 1234.
                SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                Pcrs = pConnCom.ExecuteReader
                If Pcrs.Read Then
                    If Pcrs("ban") = "*" Then
                        Pcrs.Close()
                        pConn.Close()
                        MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                        connActive = False
                        If RF_ST = True Then
                            Me._cardPolling.start(Me.cbReader)
                        End If
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                    If Pcrs("cardkind") <> "C" Then
                        Pcrs.Close()
                        pConn.Close()
                        MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                        connActive = False
                        If RF_ST = True Then
                            Me._cardPolling.start(Me.cbReader)
                        End If
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                End If
                Pcrs.Close()
                pConn.Close()
                ' When the card holds fewer tickets than required, the operator may take
                ' everything it has. The deduction becomes the card balance, exticket keeps the
                ' rest for the next card, DebTotal accumulates what was taken, and DebitOK marks
                ' the sale as unfinished. E.g. needing 160 with 100 on the card leaves exticket at
                ' 60 and newtick at 0.
                If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) - Val(addtick.Text) < 0 Then
                    Result = (MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgticketlow")))
                    If Result = MsgBoxResult.No Then
                        connActive = False
                        If RF_ST = True Then
                            Me._cardPolling.start(Me.cbReader)
                        End If
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Me.Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                        If addtick.Text <> exticket.Text Then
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
                    ' Cost is prorated at Tcost per ToTalPoint tickets, to two decimals; e.g.
                    ' Tcost 500 over 1000 tickets, debiting 160, gives 80.00.
                    SubCost = Math.Round(Tcost / ToTalPoint * Val(addtick.Text), 2)
                End If
                newtick.Text = Val(ticket.Text) - Val(addtick.Text)
                ' SelReader 2 gives the Select Case below nothing to do, because every field was
                ' already filled from the card.
                SelReader = 2
            Else
                SelReader = 1
            End If
        End If

        Select Case SelReader
            Case 1
                On Error GoTo SLERR
                ' The database path reads block 0 with a second key string and takes a 5-byte card
                ' identifier from position 18.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    Me.Msg.Text = " 卡讀寫有誤請取回卡片"
                    MsgBox("卡讀寫有誤,請換其他卡", , "取消")
                    If RF_ST = True Then
                        Me._cardPolling.start(Me.cbReader)
                    End If
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)

                ' Announces the card to the server as reader.incard for this booth with value 0.
                ' At most three attempts are made, each with 10-second timeouts and a one-second
                ' pause, stopping once the reply's exstatus is 0. If CardRD or connActive is false
                ' the loop is skipped, and three failed attempts still go on to the database
                ' lookup.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" + userlogin.Booth_No + """,""card_no"":""" + card_no.Text + """,""value"":" & 0 & "}}"
                Dim HttpC As Integer = 0
                While CardRD = True And HttpC < 3 And connActive = True
                    HttpC = HttpC + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    ' The request was opened synchronously (third argument False), so this wait
                    ' normally ends at once; DoEvents keeps the form responsive.
                    While HttpClient.readyState <> 4
                        System.Windows.Forms.Application.DoEvents()
                    End While
                    Rec_Data = (HttpClient.responseText)
                    JSONString = Rec_Data

                    ' If Json yields an empty or non-numeric string, Val gives 0 and the loop ends
                    ' as on success.
                    If Val(vgift_lib.Json("exstatus", JSONString)) = 0 Then
                        Me._cardPolling.StopPolling()
                        Exit While
                    End If

                    Me.Msg.Text = "尋找中......"

                    TimeDelay(1000)

                End While


                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()

                ' ODBC binds ? placeholders by position and ignores the names, so parameters must
                ' be added in the order the columns appear.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                ' No row for this member, card and current branch ends the debit, whether the card
                ' is unknown or only registered elsewhere.
                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Me.Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    connActive = False
                    If RF_ST = True Then
                        Me._cardPolling.start(Me.cbReader)
                    End If
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                Else
                    ' A normal debit needs a positive newticket in the row; a banned row is
                    ' rejected in either mode.
                    If EXCOME = False Then
                        If Pcrs("newticket") <= 0 Then
                            WinConn.Close()
                            Pcrs.Close()
                            pConn.Close()
                            Me.Msg.Text = "無彩票數"
                            MsgBox("無彩票數", , GLang(userlogin.Area_Loca, "msgerror"))
                            If RF_ST = True Then
                                Me._cardPolling.start(Me.cbReader)
                            End If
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
                        Me.Msg.Text = "已鎖卡"
                        MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                        If RF_ST = True Then
                            Me._cardPolling.start(Me.cbReader)
                        End If
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If

                End If
                ' From here the balances come from the database row. The credit shown is newcredit
                ' plus newbonus, and redate uses dashes rather than the slashes used for card
                ' dates.
                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Strings.Right("00000000" & Trim(Str$(Pcrs("cardno"))), 8)
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Strings.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                total.Text = Pcrs("amount")

                ' Same shortfall rule as the on-card path, checked against the row's newticket.
                If Pcrs("newticket") - Val(addtick.Text) < 0 Then
                    Result = (MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgticketlow")))
                    If Result = MsgBoxResult.No Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        connActive = False
                        MsgBox(GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                        Me.Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                        If RF_ST = True Then
                            Me._cardPolling.start(Me.cbReader)
                        End If
                        If VIP_ST = True Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        If addtick.Text <> exticket.Text Then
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
        ' The cost turns negative to match the negative ticket amount, so the paybox totals are
        ' reduced.
        If EXCOME = True Then
            SubCost = -1 * SubCost
        End If
        ' The card name is the branch code followed by the card number, zero-padded and cut to
        ' fill ten characters; e.g. a three-character branch keeps the last seven digits.
        Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader

        ' The branch name is needed for a new paybox row; if the branch is unknown, sbranch keeps
        ' its previous text.
        If rs.Read Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        Dim cardpdate As String
        ' Today as yyyymmdd, written to the card as the last-use date.
        cardpdate = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        If SelReader = 2 Then
            Dim PayData As String
            ' This string rebuilds the block with 02 at position 1, so each field sits at the
            ' offset it was read from. It serves only to compute the checksum with the same seed-2
            ' sum over positions 2 to 25. The level position receives a fixed 78, and position 18
            ' receives Asc(1), the character code of the digit 1.
            PayData = "02," & (54 + 13) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & ",78," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(cardpdate))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
            DataChecksum = 2
            For i As Integer = 2 To 25
                DataChecksum += Pcoin_Data.SelData("A", PayData, i, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            ' The string actually written omits the leading 02 and appends the checksum and five
            ' zero bytes; credit, point and total go back as read, and only the ticket count and
            ' date change.
            PayData = 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & ",78," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(cardpdate))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0"
            ResData = RF_Write(Me.ViPIDSTR, 6, PayData)

            ' A failed write stops before any database change, so the card and the tables keep
            ' their old values; polling is not restarted on this path.
            If ResData <> "OK" Then
                Me.Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Me._cardPolling.StopPolling()
                Exit Sub
            End If
        End If
        ' When an LCD port is set, the customer display shows the original and remaining tickets,
        ' each right-aligned in 20 characters.
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str$(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & vbCr)
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str$(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & vbCr)
        End If

        Dim SqlArgs() As String
        Dim argNo As Integer
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        ' A missing row is inserted with the current balances. Otherwise the on-card path updates
        ' lastticket by card and store number, and the database path updates newticket by member,
        ' card and branch.
        If Not Pcrs.Read Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Strings.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,?)"
            SqlArgs = {kindno.Text, level.Text, memberno.Text, isudate.Text}
        Else
            If SelReader = 2 Then
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                SqlArgs = New String() {}
            Else
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) & "' where memberno=? and card_no=? and lastbrano=?"
                SqlArgs = {memberno.Text, card_no.Text, userlogin.Branch_NO}
            End If
        End If
        Pcrs.Close()
        ' Parameters are added in array order, which must follow the ? order in whichever SQL was
        ' chosen.
        pConnCom = New OdbcCommand(SQL, pConn)
        For argNo = 0 To SqlArgs.Length - 1
            pConnCom.Parameters.AddWithValue("@p" & argNo, SqlArgs(argNo))
        Next
        pConnCom.ExecuteNonQuery()
        pConn.Close()

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        If SelReader = 1 Then
            ' One detail row per debit: database-path cards go to rfsubpaybox, which also records
            ' member_no, and on-card debits go to subpaybox. fntick is the balance before the
            ' debit and extick the amount deducted.
            SQL = "insert into rfsubpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno,member_no) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','T',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','*',?,?)"
            SqlArgs = {brano.Text, Cardname, ticket.Text, memberno.Text, member_no.Text}
        Else
            SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','T',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','*',?)"
            SqlArgs = {brano.Text, Cardname, ticket.Text, memberno.Text}
        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        For argNo = 0 To SqlArgs.Length - 1
            WinConnCom.Parameters.AddWithValue("@p" & argNo, SqlArgs(argNo))
        Next
        WinConnCom.ExecuteNonQuery()

        ' paybox keeps one running row per branch, month and logging branch with ban '*'. The
        ' month's first debit inserts it, and later debits add to ticket and cost; e.g. 160 and
        ' 80.00 on top of 1000 and 500 give 1160 and 580.00.
        SQL = "select * from paybox where ban='*' and brano=? and date='" & thisYear & "-" & thisMonth & "' and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If Not rs.Read Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,'" & thisYear & "-" & thisMonth & "',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','*')"
            SqlArgs = {userlogin.Branch_NO, brano.Text, tTransfer(sbranch.Text)}
        Else
            SQL = "update paybox set ticket=ticket+'" & Val(addtick.Text) & "',cost=cost+'" & SubCost & "' where  brano=? and date='" & thisYear & "-" & thisMonth & "' and logbrano=? and ban='*'"
            SqlArgs = {brano.Text, userlogin.Branch_NO}
        End If
        rs.Close()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        For argNo = 0 To SqlArgs.Length - 1
            WinConnCom.Parameters.AddWithValue("@p" & argNo, SqlArgs(argNo))
        Next
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()

        ' A completed normal debit, and any reversal, goes on to DeGift. A partial debit instead
        ' asks for another card and restarts polling, so the remaining exticket can be taken from
        ' it.
        If EXCOME = False Then
            If DebitOK = False Then
                DeGift()
            Else
                MsgBox("請續卡.....", MsgBoxStyle.OkOnly, "請續卡")
                If RF_ST = True Then
                    Me._cardPolling.start(Me.cbReader)
                End If
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
            End If
        Else
            DeGift()
        End If

        Exit Sub
' Runtime errors anywhere above end here: polling is stopped and not restarted, and any connection
' still open is closed.
SLERR:
        Me._cardPolling.StopPolling()
        Me.InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")

        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()

    End Sub
End Class
