' Runs one promotion grant for a member card held at the RF reader and records it in three ODBC
' databases (WinGiftStr, PCOINStr and FunCardStr). RF_Start reads two card blocks and decides
' where the balances live: on the card itself (SelReader 2) or in the cardno table, found through
' a second card number (SelReader 1). It then checks the card and the member, and applies the
' promotion chosen on the form according to Ban. Form text boxes and class-level connections,
' readers and commands carry every value between these steps. SqlCmd builds every parameterised
' statement, so arguments must follow the order of the question marks.
Imports System.Data.Odbc

Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for one card transaction. Success ends with the completion message and
    ''' ClearData. Each rejection shows its message and exits: some first restart reader polling
    ''' through RF_ST and VIP_ST, while a failed card write leaves polling stopped. RemTimes is
    ''' reset here because the closing message subtracts it from the times limit.
    ''' </summary>
    Public Sub RF_Start()
        Dim tmpStr, thisDay, thisMonth, thisYear, TodayYmd, CardStr As String
        Dim CheckExists As Boolean
        Dim searching As Boolean = True
        Dim tmpi, cnfm As Integer
        Dim SqlArgs() As Object
        RemTimes = 0
        thisYear = Trim(Str(Year(Today)))
        thisMonth = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        thisDay = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' Any runtime error from here to the end jumps to DiaErr1, which closes whichever of the
        ' three connections is open and does not restart polling.
        On Error GoTo DiaErr1
        InsrtMSG.Visible = False
        ' Polling is stopped before the reader is used. The failure branches below restart it with
        ' the same pair of checks: RF_ST restarts _cardPolling on cbReader, and VIP_ST clears
        ' PressSTOP and re-enables Pollreader.
        _cardPolling.StopPolling()
        ' First read, RF_Read with ViPIDSTR and arguments 5 and 3. A reply of ERROR is the failure
        ' case, and any other reply is parsed as block data by Pcoin_Data.SelData.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        ' Character 2 of this block must be M; anything else is rejected as a non-member card
        ' before any field reaches the form.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
        ' brano is the four characters from offset 3, trimmed. It later selects the branch row and
        ' forms the front of tmpStr.
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))

        ' Four bytes from offset 7 become a decimal string that is sliced into a 4/2/rest slash
        ' date, so 20240315 becomes 2024/03/15. If IsDate rejects the result, LogDay is shown
        ' instead.
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" _
                           & Mid(isudate.Text, 7, 8)

        If Not IsDate(isudate.Text) Then
            isudate.Text = LogDay
        End If

        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        ' Second read, with arguments 6 and 3. The 12-character member number from offset 11 of
        ' the first read is compared with 12 characters at offset 34 of this one. A match selects
        ' the database-backed path (SelReader 1). A mismatch means the card holds its balances,
        ' which must pass the marker and checksum tests.
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            'memberno secord
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")

                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            ElseIf Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False

                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                Exit Sub
            Else

                'check sum
                DataChecksum = 2
                ' The checksum starts at 2, adds the 24 single-byte values at positions 2 to 25
                ' and keeps the low eight bits. Bytes summing to 1000 give (2 + 1000) Mod 256 =
                ' 234. The rewrite below computes its checksum with the same loop.
                For ji As Integer = 2 To 25
                    DataChecksum = DataChecksum + Pcoin_Data.SelData("A", ResData, ji, 1)
                Next ji
                DataChecksum = DataChecksum Mod 256

                ' Position 26 must equal that checksum, except that a stored 255 is accepted
                ' without comparison.
                If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                    connActive = False
                    Msg.Text = "Checksum error"
                    If RF_ST Then
                        _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If

                ' Layout of the balance block as parsed here: kind at 2, store number (2 bytes) at
                ' 3, card number (3) at 5, credit (3) at 8, tickets (3) at 11, level at 14, points
                ' (3) at 15, date (4) at 19 and total (3) at 23. The rewrite puts its values at
                ' these same positions, with fixed values at 2, 14 and 18.
                kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
                storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
                ' The 3-byte card number is padded to eight digits, so a decoded 1234 shows as
                ' 00001234.
                cardno.Text = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
                credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
                ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
                level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
                point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
                ' redate uses the same decimal-to-slash conversion as isudate, but without the
                ' IsDate fallback.
                redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
                redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" _
                                   & Mid(redate.Text, 7, 8)
                total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
                ' newtick previews the balance with whatever addtick holds now. Both are set again
                ' from TicketQTY after the promotion checks.
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                SelReader = 2
            End If
        Else
            SelReader = 1
        End If
        Select Case SelReader
            Case 1
                On Error GoTo DiaErr1
                ' Database-backed path: a third read with newViPIDSTR and arguments 0 and 3
                ' supplies the card_no used as the lookup key. A failed read here reports with the
                ' msgticketlow text.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    If RF_ST Then
                        _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")

                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If

                ' card_no is taken in HC mode, five bytes from offset 18 of that read.
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)

                ' Request body posted to URL: the booth machine number, this card_no and a value
                ' of 0. It is built once and reused for every try.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"

                tmpi = 0
                ' CardRD alone decides whether the online request runs. searching stays True here,
                ' so at most three tries are made. The request's outcome never stops the
                ' routine; the cardno lookup below accepts or rejects the card.
                While (searching And CardRD And tmpi < 3)
                    tmpi = tmpi + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    While (HttpClient.readyState <> 4)
                        Application.DoEvents()
                    End While
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    ' An exstatus of 0 in the JSON reply stops polling and ends the tries early.
                    ' Any other value shows the status text and waits one second through TimeDelay
                    ' before the next try.
                    If Val(vgift_lib.Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit While
                    End If
                    Msg.Text = "尋找中......"
                    Pcoin_Data.TimeDelay(1000)
                End While

                WinConn = New Odbc.OdbcConnection(WinGiftStr)
                WinConn.Open()

                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                'check card_no validity
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                ' The card needs a cardno row matching the member number, card_no and this branch
                ' number. With no row, memberno is cleared and the routine exits without
                ' restarting polling.
                pConnCom = SqlCmd(SQL, pConn, memberno.Text, card_no.Text, userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader()
                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                Else
                    ' A negative newticket in the row rejects the card before any balance field is
                    ' filled.
                    If Pcrs("newticket") < 0 Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "彩票數不足"
                        MsgBox("彩票數不足", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        If RF_ST Then
                            _cardPolling.start(cbReader)
                        End If
                        If VIP_ST Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                    ' On this path the balances come from the row instead of the card. Credit is
                    ' the sum of two columns, so newcredit 100 and newbonus 20 show 120. redate is
                    ' built here as YYYY-MM-DD rather than the slash form used on the card path.
                    member_no.Text = Pcrs("member_no")
                    kindno.Text = Pcrs("cardkind")
                    storeno.Text = Pcrs("storeno")
                    cardno.Text = Strings.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                    credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                    ticket.Text = Pcrs("newticket")
                    level.Text = Pcrs("class")
                    point.Text = Pcrs("lastpoint")
                    redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Strings.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                    total.Text = Pcrs("amount")
                    newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                End If
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()
            ' Case 2 needs no extra work, because the card fields were already filled while the
            ' balance block was checked.
            Case 2
        End Select

        tmpStr = ""
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "select * from branch where brano=?"
        ' The branch lookup by brano supplies the branch name and tmpStr, the card key written to
        ' the ledgers: brano followed by the card number, zero-padded to ten characters in all.
        ' With brano B001 and cardno 00001234, Str gives 1234, the last 6 characters of the padded
        ' string are 001234, and tmpStr is B001001234. If no branch row is found, tmpStr stays
        ' empty for every ledger insert below.
        WinConnCom = SqlCmd(SQL, WinConn, brano.Text)
        rs = WinConnCom.ExecuteReader()
        If rs.Read() Then
            sbranch.Text = rs("branch")
            tmpStr = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        End If
        rs.Close()
        WinConn.Close()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Check if REFUND Card No is one of Store No Card - to inhibit SubCard as REFUND CARD.

        SQL = "select * from cardno where cardno=? and storeno=?"
        ' CStr(Val(...)) drops leading zeros, so cardno 00001234 and storeno 0012 are matched as
        ' 1234 and 12. Every later cardno statement keyed by card and store uses the same
        ' conversion.
        pConnCom = SqlCmd(SQL, pConn, CStr(Val(cardno.Text)), CStr(Val(storeno.Text)))
        Pcrs = pConnCom.ExecuteReader()

        If Pcrs.Read Then
            ' A matching row with ban set to * is rejected as locked, and a row whose cardkind is
            ' not C is rejected as a subsidiary card. When no row exists, both tests are skipped
            ' and the routine continues.
            If Pcrs("ban") = "*" Then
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

            If Pcrs("cardkind") <> "C" Then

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

        ' TodayYmd is YYYYMMDD from the system date, with month and day padded to two
        ' digits. It goes into the card's four-byte date field, so the next read shows today
        ' in redate.
        TodayYmd = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()

        SQL = "Select * from member where memberno=?"
        FunCardConCom = SqlCmd(SQL, FunCardCon, memberno.Text)
        FunCardRs = FunCardConCom.ExecuteReader()
        ' The FunCard member record supplies the name and birthday, and class X rejects the card
        ' as locked. When the member is found, the birthday is copied to the cardno rows for this
        ' card and store before the promotion checks. When no member is found, the routine exits.
        If FunCardRs.Read Then
            FullName.Text = FunCardRs("fullname")
            Bday.Text = FunCardRs("birthday")
            If FunCardRs("class") = "X" Then
                FunCardRs.Close()
                FunCardCon.Close()
                Msg.Text = "會員卡已鎖卡"
                MsgBox("會員卡已鎖卡", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If

            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "update cardno set bday=? where cardno=? and storeno=?"
            pConnCom = SqlCmd(SQL, pConn, Bday.Text, CStr(Val(cardno.Text)), CStr(Val(storeno.Text)))
            pConnCom.ExecuteNonQuery()
            pConn.Close()


        Else
            FunCardRs.Close()
            FunCardCon.Close()
            MsgBox("查無此會員卡", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        FunCardRs.Close()
        FunCardCon.Close()
        ' A promotion must be selected. This exit also clears the form through ClearData, which
        ' the other rejections do not do.
        If promono.Text = "" Then
            MsgBox("活動未選,請先選擇活動", MsgBoxStyle.OkOnly, "活動未選")
            ClearData()
            Exit Sub
        End If

        ' Neither balance may go negative. Ticket 50 with TicketQTY -60 gives -10 and is refused
        ' with the ticket message, which takes precedence over the point message. Otherwise
        ' addtick takes TicketQTY and newtick the new total, for example 50 + 20 = 70.
        If Val(ticket.Text) + Val(TicketQTY.Text) < 0 Or Val(point.Text) + Val(PointQTY.Text) < 0 Then
            MsgBox(IIf(Val(ticket.Text) + Val(TicketQTY.Text) < 0, "彩票數不足", "點數不足"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        addtick.Text = Val(TicketQTY.Text)
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)

        ' WinGift and PCOIN stay open through the promotion branch below, and each exit inside it
        ' closes them itself.
        CheckExists = False
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        ' Only the exact code PA selects the birthday promotion. Other codes are dispatched on
        ' their first letter below, so PA never reaches Case P. cnfm is fixed at 0 here, so only
        ' the birthday month against LogDay's month decides.
        If Ban.Text = "PA" Then
            cnfm = 0
            If Month(Bday.Text) <> Month(LogDay) And cnfm = 0 Then
                addtick.Text = 0
                newtick.Text = Val(ticket.Text)
                pConn.Close()
                WinConn.Close()
                MsgBox("本月非壽星", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            'สำหรับตรวจสอบว่าเคยได้ ไม่ได้เป็นภายในงวด

            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            SQL = "select * from MEMPROMO where  promono='3001' and memberno=? order by date"   '3001  วันเกิด

            FunCardConCom = SqlCmd(SQL, FunCardCon, memberno.Text)
            FunCardRs = FunCardConCom.ExecuteReader()
            While FunCardRs.Read
                ' Any MEMPROMO row for promotion 3001 dated in LogDay's calendar year counts as
                ' already granted. A message box appears for each such row, followed by a single
                ' exit.
                If Year(FunCardRs("date")) = Year(LogDay) Then
                    CheckExists = True
                    Msg.Text = "已取消作業"
                    MsgBox(FunCardRs("vtime") & "本年度生日禮已領取過", MsgBoxStyle.OkOnly, "Error")
                End If
            End While

            ' On a repeat grant, the ticket preview is reset to the current balance and the three
            ' open connections are closed before exiting.
            If CheckExists Then
                addtick.Text = 0
                newtick.Text = Val(ticket.Text)
                FunCardRs.Close()
                FunCardCon.Close()
                WinConn.Close()
                pConn.Close()
                Exit Sub
            End If
            FunCardRs.Close()
            ' On the card path, the card is rewritten before any database change, so a failed
            ' write exits with the databases unchanged.
            If SelReader = 2 Then

                ' This first string begins with an extra 02, so positions 2 to 25 hold the payload
                ' for the checksum loop, as in the read check. The DecByte widths 2, 3, 3, 3, 3, 4
                ' and 3 plus three single values make 24. Position 2 holds 2 + 65 = 67, position
                ' 14 holds 78, and Asc(1), the code of the character 1, puts 49 at position 18.
                ' The point field carries point plus PointQTY, and the date field carries
                ' TodayYmd.
                CardStr = "02," & (2 + 65) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," _
                      & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))

                DataChecksum = 2
                For ji As Integer = 2 To 25
                    DataChecksum = DataChecksum + Pcoin_Data.SelData("A", CardStr, ji, 1)
                Next ji
                DataChecksum = DataChecksum Mod 256

                ' The block actually written drops the 02 prefix and adds the checksum and five
                ' zero values. Any reply from RF_Write other than OK aborts with polling stopped.
                CardStr = (2 + 65) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," _
                      & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) _
                      & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," _
                      & Pcoin_Data.DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0"
                ResData = RF_Write(ViPIDSTR, 6, CardStr)
                If ResData <> "OK" Then
                    FunCardCon.Close()
                    pConn.Close()
                    WinConn.Close()
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    _cardPolling.StopPolling()
                    Exit Sub
                End If
            End If

            ' The cardno row is inserted when missing, with lastpoint starting at PointQTY, and
            ' updated otherwise. The card path keys the update by cardno and storeno and sets
            ' lastticket. The database path keys it by member, card_no and branch and sets
            ' newticket. In both cases lastpoint is incremented in SQL rather than overwritten.
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = SqlCmd(SQL, pConn, CStr(Val(cardno.Text)), CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader()
            If Not Pcrs.Read Then

                'แนบการ์ดลงฐานข้อมูล ถ้ายังไม่เคยมี
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) " _
                        & "values (?,?,?,?,?,?,?,?,?,?,?,?)"
                SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), _
                                        CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text, CStr(Val(PointQTY.Text))}

            Else
                'อัพเดท INSERT CARD STOCK

                If SelReader = 2 Then
                    SQL = "update cardno set lastdate=?,lasttime=?,lastticket=?,lastpoint=lastpoint+? where cardno=? and storeno=?"
                    SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(PointQTY.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
                Else
                    SQL = "update cardno set lastdate=?,lasttime=?,newticket=?,lastpoint=lastpoint+? where memberno=? and card_no=? and lastbrano=?"
                    SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(PointQTY.Text)), memberno.Text, card_no.Text, userlogin.Branch_NO}
                End If
            End If

            Pcrs.Close()
            ' SqlArgs is an Object array, so it fills SqlCmd's ParamArray directly and each
            ' element binds to one question mark, in order.
            pConnCom = SqlCmd(SQL, pConn, SqlArgs)
            pConnCom.ExecuteNonQuery()

            ' Ledger rows go to HANDCARD on the card path and to rfhandcard on the database path,
            ' both keyed by tmpStr. Coins are logged with a starting value of 0; tickets with the
            ' old ticket count and the granted quantity.
            If SelReader = 2 Then
                If CoinQTY.Text > 0 Then

                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'C','贈幣',?,?,?,?,'',?,'',?)"
                    WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(0)), CStr(Val(CoinQTY.Text)), _
                                        vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()
                End If
                If TicketQTY.Text > 0 Then

                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,'800012',?,'*',?)"
                    WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(ticket.Text)), CStr(Val(TicketQTY.Text)), _
                                        vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()

                    ' If the lookup finds no TEATER row for LogDay and this branch, one is
                    ' inserted. Then its bonusout is raised by TicketQTY, so the day's total
                    ' builds up across grants.
                    SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                    WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO & " ")
                    Winrs = WinConnCom.ExecuteReader
                    If Not Winrs.Read Then
                        SQL = "insert into TEATER (date,logbrano) values (?,?);"
                        WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    Winrs.Close()
                    SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"

                    WinConnCom = SqlCmd(SQL, WinConn, CStr(Val(TicketQTY.Text)), LogDay, userlogin.Branch_NO)
                    WinConnCom.ExecuteNonQuery()

                End If

                ' A positive PointQTY adds a HANDPOINT row. A negative one adds a SUBPOINT row
                ' with the amount made positive, so -30 is stored as 30. Zero writes neither row.
                If PointQTY.Text > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values (?,?,?,?,'P','Point',?,?,?,?,'',?,'*')"
                    pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text)), _
                                      vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                    pConnCom.ExecuteNonQuery()
                Else
                    If PointQTY.Text < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values (?,?,'P',?,?,?,'*')"
                        pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text) * -1))
                        pConnCom.ExecuteNonQuery()
                    End If
                End If

            Else

                ' Same ledger rules as the card path, with rfhandcard in place of HANDCARD. TEATER
                ' and both point ledgers are shared by the two paths.
                If CoinQTY.Text > 0 Then

                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'C','贈幣',?,?,?,?,'',?,'',?)"
                    WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(0)), CStr(Val(CoinQTY.Text)), _
                                        vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()
                End If
                If TicketQTY.Text > 0 Then

                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,'800012',?,'*',?)"
                    WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(ticket.Text)), CStr(Val(TicketQTY.Text)), _
                                        vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()

                    SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                    WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO & " ")
                    Winrs = WinConnCom.ExecuteReader
                    If Not Winrs.Read Then
                        SQL = "insert into TEATER (date,logbrano) values (?,?);"
                        WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    Winrs.Close()
                    SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"

                    WinConnCom = SqlCmd(SQL, WinConn, CStr(Val(TicketQTY.Text)), LogDay, userlogin.Branch_NO)
                    WinConnCom.ExecuteNonQuery()

                End If

                If PointQTY.Text > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values (?,?,?,?,'P','Point',?,?,?,?,'',?,'*')"
                    pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text)), _
                                      vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                    pConnCom.ExecuteNonQuery()
                Else
                    If PointQTY.Text < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values (?,?,'P',?,?,?,'*')"
                        pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text) * -1))
                        pConnCom.ExecuteNonQuery()
                    End If
                End If

            End If

            ' The grant is recorded twice: in PCOIN's MEMPROMO with mark set to *, and in
            ' FunCard's MEMPROMO with the branch number.
            SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  (?,?,?,?,?,?,?,?,?,?,'*',?,?,?,?)"
            pConnCom = SqlCmd(SQL, pConn, LogDay, LogTime, memberno.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), promono.Text, vgift_lib.tTransfer(promoname.Text), _
                              userlogin.Branch_SerNO, LogDay & " " & LogTime, vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
            pConnCom.ExecuteNonQuery()
            'ทะเบียนซ้ำ
            SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  (?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            FunCardConCom = SqlCmd(SQL, FunCardCon, LogDay, memberno.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), promono.Text, vgift_lib.tTransfer(promoname.Text), _
                                   userlogin.Branch_SerNO, LogDay & " " & LogTime, vgift_lib.tTransfer(userlogin.User_Name), userlogin.Branch_NO, TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
            FunCardConCom.ExecuteNonQuery()

            ' qtypromo and cometimes each rise by one and comedate becomes LogDay. RemTimes is set
            ' to 1 for the closing message.
            SQL = "update MEMBER set qtypromo=qtypromo+'1',cometimes=cometimes+'1',comedate=? where memberno=?"
            FunCardConCom = SqlCmd(SQL, FunCardCon, LogDay, memberno.Text)
            FunCardConCom.ExecuteNonQuery()
            RemTimes = 1
            WinConn.Close()
            FunCardCon.Close()
            pConn.Close()
        Else

            ' Other promotions are chosen by the first letter of Ban. B and P differ in which
            ' database holds the day and count checks and in whether FunCard is written. M
            ' cancels. Any other letter skips every write and goes straight to the completion
            ' message.
            Select Case Mid(Ban.Text, 1, 1)
                Case "B"                'Daily Buy - Tick/Coin/Gift per day                  --- Count by Per Day.

                    ' With dayonly checked, any PCOIN MEMPROMO row for this promotion, member and
                    ' LogDay refuses the grant and resets the ticket preview.
                    If dayonly.Checked Then
                        'Check one day planned covered
                        SQL = "select * from MEMPROMO where date=? and promono=? and memberno=?"
                        pConnCom = SqlCmd(SQL, pConn, LogDay, promono.Text, memberno.Text)
                        Pcrs = pConnCom.ExecuteReader()
                        If Pcrs.Read Then

                            addtick.Text = 0
                            newtick.Text = Val(ticket.Text)
                            Pcrs.Close()
                            WinConn.Close()
                            pConn.Close()
                            Msg.Text = "已取消作業"
                            MsgBox("當日已使用過", MsgBoxStyle.OkOnly, "Error")
                            Exit Sub

                        End If

                        Pcrs.Close()


                    End If

                    ' A times value of 0 means no limit. Otherwise the number of PCOIN MEMPROMO
                    ' rows for this promotion and member must be below times, so times 3 with 3
                    ' earlier rows is refused.
                    If Val(times.Text) <> 0 Then                                                      'Check Total Times then grater than limit
                        SQL = "select count(*) times from MEMPROMO where promono=? and memberno=?"
                        pConnCom = SqlCmd(SQL, pConn, promono.Text, memberno.Text)
                        Pcrs = pConnCom.ExecuteReader()
                        If Pcrs.Read Then
                            If Not IsDBNull(Pcrs("times")) Then
                                ' RemTimes counts this grant too. With a limit of 5 and 2
                                ' earlier grants, the final message shows 2.
                                RemTimes = Pcrs("times") + 1
                                If Pcrs("times") >= Val(times.Text) Then

                                    addtick.Text = 0
                                    newtick.Text = Val(ticket.Text)
                                    Pcrs.Close()
                                    WinConn.Close()
                                    pConn.Close()
                                    Msg.Text = "已取消作業"
                                    MsgBox("已超過使用次數", MsgBoxStyle.OkOnly, "Error")
                                    Exit Sub

                                End If
                            End If
                            Pcrs.Close()
                        End If
                    End If
                    ' Process Stock

                    If SelReader = 2 Then

                        ' Same card rewrite as the birthday branch: a 02-prefixed payload for the
                        ' checksum, then the written block with the checksum and trailing zeros.
                        CardStr = "02," & (2 + 65) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," _
                              & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))

                        DataChecksum = 2
                        For ji As Integer = 2 To 25
                            DataChecksum = DataChecksum + Pcoin_Data.SelData("A", CardStr, ji, 1)
                        Next ji
                        DataChecksum = DataChecksum Mod 256

                        CardStr = (2 + 65) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," _
                              & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) _
                              & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0"

                        ResData = RF_Write(ViPIDSTR, 6, CardStr)
                        If ResData <> "OK" Then
                            pConn.Close()
                            WinConn.Close()
                            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))

                            _cardPolling.StopPolling()
                            Exit Sub
                        End If
                    End If

                    ' Update Card Stock or Insert into CardNo Table

                    SQL = "select * from cardno where cardno=? and storeno=?"

                    ' Same insert-or-update of the cardno row as the birthday branch, with the key
                    ' chosen by SelReader.
                    pConnCom = SqlCmd(SQL, pConn, CStr(Val(cardno.Text)), CStr(Val(storeno.Text)))
                    Pcrs = pConnCom.ExecuteReader()
                    If Not Pcrs.Read Then

                        'แนบการ์ดลงฐานข้อมูล ถ้ายังไม่เคยมี
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) " _
                                & "values (?,?,?,?,?,?,?,?,?,?,?,?)"
                        SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), _
                                                CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text, CStr(Val(PointQTY.Text))}

                    Else
                        'อัพเดท INSERT CARD STOCK

                        If SelReader = 2 Then
                            SQL = "update cardno set lastdate=?,lasttime=?,lastticket=?,lastpoint=lastpoint+? where cardno=? and storeno=?"
                            SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(PointQTY.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
                        Else
                            SQL = "update cardno set lastdate=?,lasttime=?,newticket=?,lastpoint=lastpoint+? where memberno=? and card_no=? and lastbrano=?"
                            SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(PointQTY.Text)), memberno.Text, card_no.Text, userlogin.Branch_NO}
                        End If

                    End If

                    Pcrs.Close()
                    pConnCom = SqlCmd(SQL, pConn, SqlArgs)
                    pConnCom.ExecuteNonQuery()

                    ' Process REFUND Record
                    If SelReader = 2 Then
                        ' Case B ledgers follow the birthday branch: HANDCARD or rfhandcard by
                        ' SelReader, TEATER bonusout raised by TicketQTY, and HANDPOINT or
                        ' SUBPOINT by the sign of PointQTY.
                        If CoinQTY.Text > 0 Then

                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'C','贈幣',?,?,?,?,'',?,'',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(0)), CStr(Val(CoinQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        If TicketQTY.Text > 0 Then

                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,'800012',?,'*',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(ticket.Text)), CStr(Val(TicketQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO & " ")
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values (?,?);"
                                WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()
                            SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"

                            WinConnCom = SqlCmd(SQL, WinConn, CStr(Val(TicketQTY.Text)), LogDay, userlogin.Branch_NO)
                            WinConnCom.ExecuteNonQuery()

                        End If

                        If PointQTY.Text > 0 Then
                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values (?,?,?,?,'P','Point',?,?,?,?,'',?,'*')"
                            pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text)), _
                                              vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values (?,?,'P',?,?,?,'*')"
                                pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text) * -1))
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If

                    Else

                        If CoinQTY.Text > 0 Then

                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'C','贈幣',?,?,?,?,'',?,'',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(0)), CStr(Val(CoinQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        If TicketQTY.Text > 0 Then

                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,'800012',?,'*',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(ticket.Text)), CStr(Val(TicketQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO & " ")
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values (?,?);"
                                WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()
                            SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"

                            WinConnCom = SqlCmd(SQL, WinConn, CStr(Val(TicketQTY.Text)), LogDay, userlogin.Branch_NO)
                            WinConnCom.ExecuteNonQuery()

                        End If

                        If PointQTY.Text > 0 Then
                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values (?,?,?,?,'P','Point',?,?,?,?,'',?,'*')"
                            pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text)), _
                                              vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values (?,?,'P',?,?,?,'*')"
                                pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text) * -1))
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If

                    End If


                    ' Case B records the grant only in PCOIN's MEMPROMO; FunCard's MEMPROMO and
                    ' MEMBER rows are not written here.
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  (?,?,?,?,?,?,?,?,?,?,'*',?,?,?,?)"
                    pConnCom = SqlCmd(SQL, pConn, LogDay, LogTime, memberno.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), promono.Text, vgift_lib.tTransfer(promoname.Text), _
                                      userlogin.Branch_SerNO, LogDay & " " & LogTime, vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                    pConnCom.ExecuteNonQuery()

                    WinConn.Close()

                    pConn.Close()

                Case "P"                'Daily Play Game - Tick/Coin/Gift per day                  --- Count by Per Day.

                    ' Case P opens FunCard itself and runs both the day check and the times count
                    ' against FunCard's MEMPROMO instead of PCOIN's.
                    FunCardCon = New OdbcConnection(FunCardStr)
                    FunCardCon.Open()
                    If dayonly.Checked Then
                        'Check one day planned covered
                        SQL = "select * from MEMPROMO where date=? and promono=? and memberno=?"
                        FunCardConCom = SqlCmd(SQL, FunCardCon, LogDay, promono.Text, memberno.Text)
                        FunCardRs = FunCardConCom.ExecuteReader()
                        If FunCardRs.Read Then
                            addtick.Text = 0
                            newtick.Text = Val(ticket.Text)
                            FunCardRs.Close()
                            FunCardCon.Close()
                            WinConn.Close()
                            Pcrs.Close()
                            pConn.Close()
                            Msg.Text = "已取消作業"
                            MsgBox("當日已使用過", MsgBoxStyle.OkOnly, "Error")
                            Exit Sub
                        End If
                        FunCardRs.Close()
                    End If

                    If Val(times.Text) <> 0 Then                                                      'Check Total Times then grater than limit
                        SQL = "select count(*) times from MEMPROMO where promono=? and memberno=?"
                        FunCardConCom = SqlCmd(SQL, FunCardCon, promono.Text, memberno.Text)
                        FunCardRs = FunCardConCom.ExecuteReader()
                        If FunCardRs.Read Then
                            If Not IsDBNull(FunCardRs("times")) Then
                                ' As in Case B, RemTimes is the earlier count plus this grant. A
                                ' DBNull count leaves it at 0, so the closing message shows the
                                ' full limit.
                                RemTimes = FunCardRs("times") + 1
                                If FunCardRs("times") >= Val(times.Text) Then
                                    addtick.Text = 0
                                    newtick.Text = Val(ticket.Text)
                                    FunCardRs.Close()
                                    FunCardCon.Close()
                                    WinConn.Close()
                                    Pcrs.Close()
                                    pConn.Close()
                                    Msg.Text = "已取消作業"
                                    MsgBox("已超過使用次數", MsgBoxStyle.OkOnly, "Error")
                                    Exit Sub
                                End If
                            End If
                            FunCardRs.Close()
                        End If
                    End If

                    ' Process WinGift Stock and Point
                    If SelReader = 2 Then

                        ' The card rewrite, cardno update and ledger writes repeat the Case B
                        ' steps.
                        CardStr = "02," & (2 + 65) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," _
                              & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))

                        DataChecksum = 2
                        For ji As Integer = 2 To 25
                            DataChecksum = DataChecksum + Pcoin_Data.SelData("A", CardStr, ji, 1)
                        Next ji
                        DataChecksum = DataChecksum Mod 256

                        CardStr = (2 + 65) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," _
                              & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) _
                              & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," _
                              & Pcoin_Data.DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0"

                        ResData = RF_Write(ViPIDSTR, 6, CardStr)
                        If ResData <> "OK" Then
                            FunCardCon.Close()
                            pConn.Close()
                            WinConn.Close()
                            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))

                            _cardPolling.StopPolling()
                            Exit Sub
                        End If
                    End If

                    ' Update Card Stock or Insert into CardNo Table
                    SQL = "select * from cardno where cardno=? and storeno=?"
                    pConnCom = SqlCmd(SQL, pConn, CStr(Val(cardno.Text)), CStr(Val(storeno.Text)))
                    Pcrs = pConnCom.ExecuteReader()

                    If Not Pcrs.Read Then

                        'แนบการ์ดลงฐานข้อมูล ถ้ายังไม่เคยมี
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) " _
                                & "values (?,?,?,?,?,?,?,?,?,?,?,?)"
                        SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), _
                                                CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text, CStr(Val(PointQTY.Text))}

                    Else
                        'อัพเดท INSERT CARD STOCK

                        If SelReader = 2 Then
                            SQL = "update cardno set lastdate=?,lasttime=?,lastticket=?,lastpoint=lastpoint+? where cardno=? and storeno=?"
                            SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(PointQTY.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
                        Else
                            SQL = "update cardno set lastdate=?,lasttime=?,newticket=?,lastpoint=lastpoint+? where memberno=? and card_no=? and lastbrano=?"
                            SqlArgs = New Object() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(PointQTY.Text)), memberno.Text, card_no.Text, userlogin.Branch_NO}
                        End If
                    End If

                    Pcrs.Close()
                    pConnCom = SqlCmd(SQL, pConn, SqlArgs)
                    pConnCom.ExecuteNonQuery()

                    ' Process REFUND Record
                    If SelReader = 2 Then
                        If CoinQTY.Text > 0 Then

                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'C','贈幣',?,?,?,?,'',?,'',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(0)), CStr(Val(CoinQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        If TicketQTY.Text > 0 Then

                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,'800012',?,'*',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(ticket.Text)), CStr(Val(TicketQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO & " ")
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values (?,?);"
                                WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()
                            SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"

                            WinConnCom = SqlCmd(SQL, WinConn, CStr(Val(TicketQTY.Text)), LogDay, userlogin.Branch_NO)
                            WinConnCom.ExecuteNonQuery()

                        End If

                        If PointQTY.Text > 0 Then
                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values (?,?,?,?,'P','Point',?,?,?,?,'',?,'*')"
                            pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text)), _
                                              vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values (?,?,'P',?,?,?,'*')"
                                pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text) * -1))
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If
                    Else

                        If CoinQTY.Text > 0 Then

                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'C','贈幣',?,?,?,?,'',?,'',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(0)), CStr(Val(CoinQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If TicketQTY.Text > 0 Then

                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values (?,?,?,?,'B','Bonus',?,?,?,?,'800012',?,'*',?)"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(ticket.Text)), CStr(Val(TicketQTY.Text)), _
                                                vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                            WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO & " ")
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values (?,?);"
                                WinConnCom = SqlCmd(SQL, WinConn, LogDay, userlogin.Branch_NO)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()
                            SQL = "update TEATER set bonusout=bonusout+? where date=? and logbrano=?"

                            WinConnCom = SqlCmd(SQL, WinConn, CStr(Val(TicketQTY.Text)), LogDay, userlogin.Branch_NO)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If PointQTY.Text > 0 Then
                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values (?,?,?,?,'P','Point',?,?,?,?,'',?,'*')"
                            pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, promono.Text, vgift_lib.tTransfer(promoname.Text), tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text)), _
                                              vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values (?,?,'P',?,?,?,'*')"
                                pConnCom = SqlCmd(SQL, pConn, LogDay, LogDay & " " & LogTime, tmpStr, CStr(Val(point.Text)), CStr(Val(PointQTY.Text) * -1))
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If
                    End If

                    ' Case P records the grant in both MEMPROMO tables and raises cometimes and
                    ' comedate in MEMBER. Unlike the birthday branch, it leaves qtypromo
                    ' unchanged.
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  (?,?,?,?,?,?,?,?,?,?,'*',?,?,?,?)"
                    pConnCom = SqlCmd(SQL, pConn, LogDay, LogTime, memberno.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), promono.Text, vgift_lib.tTransfer(promoname.Text), _
                                      userlogin.Branch_SerNO, LogDay & " " & LogTime, vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                    pConnCom.ExecuteNonQuery()

                    'MEMPROMO ใน PROC ใน FunCard

                    SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  (?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    FunCardConCom = SqlCmd(SQL, FunCardCon, LogDay, memberno.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), promono.Text, vgift_lib.tTransfer(promoname.Text), _
                                           userlogin.Branch_SerNO, LogDay & " " & LogTime, vgift_lib.tTransfer(userlogin.User_Name), userlogin.Branch_NO, TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                    FunCardConCom.ExecuteNonQuery()

                    SQL = "update MEMBER set cometimes=cometimes+'1',comedate=? where memberno=?"
                    FunCardConCom = SqlCmd(SQL, FunCardCon, LogDay, memberno.Text)
                    FunCardConCom.ExecuteNonQuery()

                    WinConn.Close()
                    FunCardCon.Close()
                    pConn.Close()
                ' Case M only resets the ticket preview, closes the two open connections and exits
                ' with the cancelled status.
                Case "M"                'Daily Month Play Game - Tick/Coin/Gift per day                  --- Count by Per month.
                    addtick.Text = 0
                    newtick.Text = Val(ticket.Text)
                    WinConn.Close()
                    pConn.Close()
                    Msg.Text = "已取消作業"
                    Exit Sub

            End Select
        End If
        ' When LCD is set, the display is cleared with a form feed. It then shows the old and new
        ' ticket counts, each right-aligned in 20 characters after its label and sent with its own
        ' escape prefix.
        If LCD > 0 Then
            Send_Display(LCD, vbFormFeed)
            LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))

        End If

        Msg.Text = "完成作業"
        ' Remaining uses are times minus RemTimes. A limit of 5 with no earlier rows gives
        ' RemTimes 1 and shows 4.
        If Val(times.Text) <> 0 Then

            MsgBox("完成作業,剩餘次數" & Val(times.Text) - RemTimes, MsgBoxStyle.OkOnly, "完成作業")
        Else
            MsgBox("完成作業", MsgBoxStyle.OkOnly, "完成作業")
        End If
        ' ClearData runs here on success and otherwise only in the missing-promotion exit.
        ClearData()
        Exit Sub
' Error handler for the whole routine: stops polling, hides InsrtMSG, shows the error number and
' text, and closes any connection still open.
DiaErr1:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()
    End Sub

    ''' <summary>
    ''' Builds an ODBC command with positional ? placeholders. ODBC binds parameters by order, so
    ''' values must match the placeholders one to one. A Nothing value is sent as an empty string,
    ''' and every other value keeps its own type, which is why callers pass CStr(Val(...)) where a
    ''' key without leading zeros is needed.
    ''' </summary>
    Private Function SqlCmd(ByVal sqlText As String, ByVal conn As OdbcConnection, ByVal ParamArray values() As Object) As OdbcCommand
        Dim cmd As New OdbcCommand(sqlText, conn)
        For Each value As Object In values
            cmd.Parameters.AddWithValue("?", If(value, ""))
        Next
        Return cmd
    End Function

End Class
