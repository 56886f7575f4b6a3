Imports System.Data.Odbc

Partial Public Class memberpromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Member birthday gift and other member promotions at the reader. It reads the VIP card and
    ''' takes the member's balances either from the card itself or from the card database. It then
    ''' checks locks, promotion rules and balances, writes the new balance back to the card when the
    ''' card holds it, and records the grant in several databases. RemTimes is reset here because
    ''' the final message subtracts it from times.Text.
    ''' </summary>
    Sub RF_Start() '//***會員生日禮
        Dim searching As Boolean = True
        Dim SearchTimes As Integer
        RemTimes = 0
        Dim thisYear As String
        Dim thisDay As String
        Dim thisMonth As String
        Dim CardStr As String
        thisYear = Trim(Str(Year(Today)))
        thisMonth = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        thisDay = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' From here on, any runtime error, including ODBC and COM failures, jumps to the Err label
        ' at the end. Nothing after the failing statement runs, and the handler only stops polling
        ' and closes open connections.
        On Error GoTo Err
        InsrtMSG.Visible = False
        ' Polling is stopped before the card is read. The early exits that follow a reader or
        ' card-data failure restart it when RF_ST is set, and re-enable the Pollreader timer with
        ' PressSTOP reset when VIP_ST is set, so the next card can be picked up.
        _cardPolling.StopPolling()
        ' First read of the card. RF_Read returns the text "ERROR" on failure; otherwise it
        ' returns a data string that SelData slices by position. Mode "C" is used for characters,
        ' "H" for hex text passed to HexDec, and "A" for numbers that are summed in checksums.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            If RF_ST Then
                Call _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = 0
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        ' The character at position 2 must be "M". Any other card type is rejected with the
        ' localized "msgnotvip" text, shown both in the status label and in a message box.
        If SelData("C", ResData, 2, 1) <> "M" Then
            connActive = False
            Msg.Text = Glanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(Glanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST Then
                Call _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = 0
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        ' Header fields of the first read: card class at position 2, branch at 3 to 6, issue date
        ' at 7 to 10, and the 12-character member number at 11 to 22.
        kindclass.Text = SelData("C", ResData, 2, 1)  '//***卡片類別
        brano.Text = Trim(SelData("C", ResData, 3, 4)) '//***分行
        ' The four issue-date bytes are decoded to decimal digits and split into year, month and
        ' day, so eight digits YYYYMMDD become YYYY/MM/DD. Mid from 7 takes whatever digits
        ' remain. If the result is not a valid date, for example when the bytes are blank, LogDay
        ' is used instead.
        isudate.Text = Trim(HexDec(SelData("H", ResData, 7, 4)))    '//***開卡日期
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If Not IsDate(isudate.Text) Then
            isudate.Text = LogDay
        End If
        memberno.Text = SelData("C", ResData, 11, 12)
        ' Second read of the same card. Its characters 34 to 45 are compared with the member
        ' number from the first read to decide where the balances come from.
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            If RF_ST Then
                Call _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = 0
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        ' When the member number is not repeated at position 34, the balance record is parsed from
        ' this second read (SelReader 2, balances held on the card). When it matches, SelReader
        ' becomes 1 and the balances come from the card database lookup further down.
        If memberno.Text <> SelData("C", ResData, 34, 12) Then
            ' A second byte of hex FF or 00 is rejected with the write-error text. The FF case
            ' also shows a message box; the 00 case only sets the status label.
            If SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                If RF_ST Then
                    Call _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = 0
                    Pollreader.Enabled = True
                End If
                Msg.Text = Glanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(Glanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If

            If SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                If RF_ST Then
                    Call _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = 0
                    Pollreader.Enabled = True
                End If
                Msg.Text = Glanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                Exit Sub
            End If

            ' Checksum check: start at 2, add the values at positions 2 through 25, and keep the
            ' result modulo 256. Position 26 must equal that result or be FF. Example: if the 24
            ' values add up to 300, the checksum is (2 + 300) Mod 256 = 46. The same arithmetic is
            ' repeated wherever a record is built for writing, so every copy must change together.
            DataChecksum = 2
            For X As Integer = 2 To 25
                DataChecksum = DataChecksum + SelData("A", ResData, X, 1)
            Next
            DataChecksum = (DataChecksum Mod 256)
            If SelData("A", ResData, 26, 1) <> DataChecksum And SelData("A", ResData, 26, 1) <> &HFF Then
                connActive = False
                Msg.Text = "Checksum error"
                If RF_ST Then
                    Call _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = 0
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If

            ' Record layout in the second read: class at 2, store at 3 to 4, card number at 5 to
            ' 7, credit at 8 to 10, tickets at 11 to 13, level at 14, points at 15 to 17, last-use
            ' date at 19 to 22, and last amount at 23 to 25. The multi-byte values are taken as
            ' hex text.
            kindno.Text = SelData("C", ResData, 2, 1)  '//***卡片類別
            storeno.Text = HexDec(SelData("H", ResData, 3, 2))    '//***店號
            ' The three card-number bytes are decoded and zero-padded to eight digits: a decoded
            ' value of 1234 becomes "00001234".
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 5, 3)))), 8)    '//***CARD NO. 
            credit.Text = HexDec(SelData("H", ResData, 8, 3))    '//***餘額
            ticket.Text = HexDec(SelData("H", ResData, 11, 3))   '//***目前彩票數
            level.Text = SelData("C", ResData, 14, 1)  '//***目前等級
            point.Text = Val(HexDec(SelData("H", ResData, 15, 3))) '//***目前點數
            redate.Text = Trim(HexDec(SelData("H", ResData, 19, 4)))    '//***最後使用日期
            ' Same YYYY/MM/DD split as the issue date, but without the LogDay fallback for an
            ' invalid result.
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            total.Text = HexDec(SelData("H", ResData, 23, 3))    '//***上次交易金額
            ' Preview of the new ticket balance from whatever addtick holds now. It is
            ' recalculated from TicketQTY before anything is written.
            newtick.Text = Val(ticket.Text) + Val(addtick.Text)
            ' Balances come from the card, so later steps rewrite the card and log to HANDCARD.
            SelReader = 2
        Else
            ' Balances will come from the card database, so the card is not rewritten and logging
            ' goes to rfhandcard.
            SelReader = 1
        End If
        ' SelReader decides where the balances are read from, and later which tables are written
        ' and whether the card is rewritten. Case 2 needs no extra work here because its fields
        ' are already filled from the card.
        Select Case SelReader
            Case 1
                On Error GoTo Err
                ' Case 1 reads block 0 with the other key string, newViPIDSTR, to obtain the card
                ' identifier used for the server call and the database lookup.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    If RF_ST Then
                        Call _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = 0
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = Glanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                    MsgBox(Glanguage.GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
                ' The identifier is taken with mode "HC" from position 18, five bytes long.
                card_no.Text = SelData("HC", ResData, 18, 5)
                ' JSON body for the "reader.incard" method: the booth number prefixed with
                ' "Booth", the card identifier, and a value of 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"

                ' Up to three POST attempts are made while CardRD stays True. Each attempt waits
                ' until the request completes and reads "exstatus" from the reply. A status of 0
                ' stops polling and leaves the loop; any other value pauses and retries. The
                ' database lookup below runs however the loop ends.
                SearchTimes = 0
                While searching = True And CardRD = True And SearchTimes < 3
                    SearchTimes = SearchTimes + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    ' The four timeouts (resolve, connect, send and receive) are each 10000
                    ' milliseconds.
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000) 'Timeout
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")

                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    ' readyState 4 means the request is complete. DoEvents keeps the form
                    ' responsive while waiting.
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If Val(vgift_lib.Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit While
                    Else
                        Msg.Text = "尋找中......"
                        TimeDelay(1000)
                    End If
                End While
                ' Both connections are opened here, but only pConn is queried. Both are closed on
                ' every path out of this case.
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()

                ' The card row must match the member number, the card identifier and this branch's
                ' number in lastbrano. The first two are bound through ParamCommand in that order.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"

                pConnCom = ParamCommand(SQL, pConn, memberno.Text, card_no.Text)
                Pcrs = pConnCom.ExecuteReader
                ' With no row, the operator is told the card is locked or unknown, memberno is
                ' cleared, and the sub ends without restarting polling.
                If Not Pcrs.Read Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                Else
                    ' A negative stored ticket balance blocks the promotion before any field is
                    ' filled.
                    If Pcrs("newticket") < 0 Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "彩票數不足"
                        MsgBox("彩票數不足", MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        If RF_ST Then
                            Call _cardPolling.start(cbReader)
                        End If
                        If VIP_ST Then
                            PressSTOP = 0
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                    member_no.Text = Pcrs("member_no")
                    kindno.Text = Pcrs("cardkind")
                    storeno.Text = Pcrs("storeno")
                    cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                    ' On the database side, credit is the sum of newcredit and newbonus, and the
                    ' ticket balance comes from newticket.
                    credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                    ticket.Text = Pcrs("newticket")
                    level.Text = Pcrs("class")
                    point.Text = Pcrs("lastpoint")
                    ' The last-use date is rebuilt as year, two-digit month and two-digit day
                    ' joined by dashes, unlike the slashes used for dates read from the card.
                    redate.Text = Trim(Year(Pcrs("lastdate"))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Month(Pcrs("lastdate"))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate"))), 2)
                    total.Text = Pcrs("amount")
                    newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                    Pcrs.Close()
                    pConn.Close()
                    WinConn.Close()
                End If

            Case 2

        End Select
        ' CardID is the key written into the HANDCARD, rfhandcard, HANDPOINT and SUBPOINT rows. It
        ' stays empty when the branch code is not found.
        Dim CardID As String
        CardID = ""

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "select * from branch where brano=?"
        WinConnCom = ParamCommand(SQL, WinConn, brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read() Then
            sbranch.Text = rs("branch")
            ' CardID is the trimmed branch code followed by the card number, zero-padded so the
            ' whole is 10 characters. Str converts the text to a number, dropping leading zeros.
            ' Example: branch "0123" with card "00001234" gives "0123" & Right("00000001234", 6) =
            ' "0123001234".
            CardID = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Microsoft.VisualBasic.Len(Trim(brano.Text)))
        Else
        End If

        rs.Close()
        WinConn.Close()

        ' Reopened for the lock check, which matches rows by card number and store number.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        ' Both keys pass through Val, so leading zeros and spaces do not affect the match. A
        ' missing row is not an error here, because a row is inserted later.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' A ban value of "*" marks the card as locked, and the operation stops after
            ' restarting polling.
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(Glanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If RF_ST Then
                    Call _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = 0
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If

            ' Only cards whose cardkind is "C" may take part. Any other kind is refused with the
            ' supplementary-card message.
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If RF_ST Then
                    Call _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = 0
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()

        Dim TodayYmd As String

        ' Today's date as eight digits, YYYYMMDD. It is later converted with Val and Hex and
        ' written to the card as the last-use date.
        TodayYmd = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' The member profile lives in the FunCard database. It supplies the name and birthday and
        ' can lock the membership.
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()


        SQL = "Select * from member where memberno=?"
        FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
        FunCardRs = FunCardConCom.ExecuteReader
        If FunCardRs.Read Then
            FullName.Text = FunCardRs("fullname")
            Bday.Text = FunCardRs("birthday")
            ' Class "X" marks a locked membership. The operation stops without touching the card
            ' or the balances.
            If FunCardRs("class") = "X" Then
                FunCardRs.Close()
                FunCardCon.Close()
                Msg.Text = "會員卡已鎖卡"
                MsgBox("會員卡已鎖卡", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If

            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()

            ' Copies the member's birthday onto the card row in the PCOIN database, matched by
            ' card number and store number. The FunCard reader is still open while this runs and
            ' is closed just below.
            SQL = "update cardno set bday=? where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = ParamCommand(SQL, pConn, Bday.Text)
            pConnCom.ExecuteNonQuery()

            pConn.Close()

        Else
            FunCardRs.Close()
            FunCardCon.Close()
            ' A member number unknown to the FunCard database stops the operation.
            MsgBox("查無此會員卡", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        FunCardRs.Close()
        FunCardCon.Close()

        ' A promotion must be chosen on the form. Otherwise ClearData runs and nothing is written.
        If promono.Text = "" Then
            MsgBox("活動未選,請先選擇活動", MsgBoxStyle.OkOnly, "活動未選")
            Call ClearData()
            Exit Sub
        End If

        ' Neither balance may go negative after applying the signed quantities. Example: 10
        ' tickets with TicketQTY of -15 gives -5 and the tickets-low text. The points message
        ' appears only when the tickets are sufficient.
        If Val(ticket.Text) + Val(TicketQTY.Text) < 0 Or Val(point.Text) + Val(PointQTY.Text) < 0 Then
            MsgBox(IIf(Val(ticket.Text) + Val(TicketQTY.Text) < 0, "彩票數不足", "點數不足"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        ' From here on, addtick mirrors TicketQTY, and newtick holds the resulting ticket balance
        ' that is written to the card and the databases.
        addtick.Text = Val(TicketQTY.Text) ''//***加彩字串
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        Dim CheckFlag As Boolean
        CheckFlag = False
        Dim promotetickctr As Integer

        ' WinConn and pConn stay open through the promotion branches below. Each early exit closes
        ' the connections it opened.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()


        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        'Check Bornday or custom
        If Ban.Text = "PA" Then
            ' Ban "PA" selects the birthday gift. promotetickctr is set to 0, so the check below
            ' reduces to comparing the birthday month with the month of LogDay.
            promotetickctr = 0

            ' Outside the birthday month, the ticket preview is reset, both connections are
            ' closed, and the operation stops.
            If Not Month(Bday.Text) = Month(LogDay) And promotetickctr = 0 Then
                addtick.Text = 0
                newtick.Text = Val(ticket.Text)
                pConn.Close()
                WinConn.Close()
                MsgBox("本月非壽星", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            Else
                FunCardCon = New OdbcConnection(FunCardStr)
                FunCardCon.Open()

                ' Looks up this member's earlier rows for promotion number "3001" in the FunCard
                ' MEMPROMO table, ordered by date. Any row dated in the same year as LogDay sets
                ' CheckFlag, and a message box with that row's vtime is shown for each such row.
                SQL = "select * from MEMPROMO where  promono='" & "3001" & "' and memberno=? order by date"
                FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
                FunCardRs = FunCardConCom.ExecuteReader
                While FunCardRs.Read
                    If Year(FunCardRs("date")) = Year(LogDay) Then
                        CheckFlag = True
                        Msg.Text = "已取消作業"
                        MsgBox(FunCardRs("vtime") & "本年度生日禮已領取過", MsgBoxStyle.OkOnly, "Error")
                    End If
                End While
                ' A gift already taken this year resets the ticket preview and closes every
                ' connection before stopping.
                If CheckFlag = True Then
                    addtick.Text = 0
                    newtick.Text = Val(ticket.Text)
                    FunCardRs.Close()
                    FunCardCon.Close()
                    WinConn.Close()
                    pConn.Close()
                    Exit Sub
                Else
                    FunCardRs.Close()


                    ' Only card-held balances (SelReader 2) are written back to the card. This
                    ' happens before any database row is written, so a failed card write leaves
                    ' the databases untouched.
                    If SelReader = 2 Then
                        ' The record is first built with a leading "02" element, and the checksum
                        ' loop sums positions 2 to 25 of that string. The stored string drops the
                        ' "02" element and appends the checksum followed by five zero elements.
                        ' Fields follow the read layout: a class constant, store, card number,
                        ' credit, new tickets, a level constant, points after adding PointQTY, one
                        ' fixed element, today's date and the last amount, each hex value split by
                        ' DecByte into the given byte count.
                        CardStr = ("02," & 67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text))))

                        DataChecksum = 2
                        For X As Integer = 2 To 25
                            DataChecksum = DataChecksum + SelData("A", CardStr, X, 1)
                        Next
                        DataChecksum = (DataChecksum Mod 256)
                        CardStr = (67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0")

                        ' Writes the record to block 6. Any reply other than "OK" counts as a
                        ' failure; polling is then stopped rather than restarted.
                        ResData = RF_Write(ViPIDSTR, 6, CardStr)
                        'Write VIP record fail
                        If ResData <> "OK" Then
                            FunCardCon.Close()
                            pConn.Close()
                            WinConn.Close()
                            Msg.Text = Glanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                            MsgBox(Glanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                            _cardPolling.StopPolling()
                            Exit Sub
                        End If
                    End If

                    ' The cardno row for this card is inserted when missing, seeding lastpoint
                    ' with PointQTY and issuedate with the card's issue date. Otherwise it is
                    ' updated: card-held balances set lastticket, keyed by card and store number,
                    ' while database-held balances set newticket, keyed by member number, card
                    ' identifier and branch. Points are always added to the stored lastpoint.
                    SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Not Pcrs.Read Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) " & "values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" _
                        & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,'" & isudate.Text & "','" _
                        & Val(PointQTY.Text) & "')"
                        pConnCom = ParamCommand(SQL, pConn, kindno.Text, level.Text, memberno.Text)
                    Else
                        If SelReader = 2 Then
                            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                            pConnCom = New OdbcCommand(SQL, pConn)
                        Else
                            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where memberno=? and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                            pConnCom = ParamCommand(SQL, pConn, memberno.Text, card_no.Text)
                        End If
                    End If
                    ' The reader is closed before the prepared command runs on the same
                    ' connection.
                    Pcrs.Close()
                    pConnCom.ExecuteNonQuery()


                    ' Audit rows go to HANDCARD for card-held balances and to rfhandcard for
                    ' database-held ones, both in the WinGift database. Point rows go to HANDPOINT
                    ' or SUBPOINT in PCOIN in both cases.
                    If SelReader = 2 Then

                        ' Gift coins are logged as kind "C" with a starting value of 0 and CoinQTY
                        ' as the amount. CardID and memberno are bound in that order.
                        If Val(CoinQTY.Text) > 0 Then
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "',?,'" _
                            & Val(0) & "','" & Val(CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        ' The text is compared with a number through implicit conversion, so blank
                        ' text raises a conversion error that jumps to Err.
                        If TicketQTY.Text > 0 Then
                            ' Bonus tickets are logged as kind "B", with the balance before the
                            ' grant in fntick and TicketQTY in addtick.
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "',?,'" _
                            & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*',?)"
                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            ' Keeps one TEATER row per day and branch: it is created with only
                            ' date and logbrano when missing, then bonusout is raised by
                            ' TicketQTY.
                            SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()

                            SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        ' Positive point grants are logged in HANDPOINT with the old balance and
                        ' the amount. Negative ones go to SUBPOINT with the amount made positive,
                        ' so a PointQTY of -30 is stored as 30. Zero writes nothing.
                        If PointQTY.Text > 0 Then

                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "',?,'" _
                            & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                            pConnCom = ParamCommand(SQL, pConn, CardID)
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "',?,'" _
                                & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"

                                pConnCom = ParamCommand(SQL, pConn, CardID)
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If

                    Else
                        ' Same three audit steps as above, but the coin and ticket rows go to
                        ' rfhandcard.
                        If CoinQTY.Text > 0 Then
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "',?,'" _
                            & Val(0) & "','" & Val(CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If TicketQTY.Text > 0 Then
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "',?,'" _
                            & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()

                            SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If PointQTY.Text > 0 Then

                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "',?,'" _
                            & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                            pConnCom = ParamCommand(SQL, pConn, CardID)
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "',?,'" _
                                & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"

                                pConnCom = ParamCommand(SQL, pConn, CardID)
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If
                    End If

                    ' Records the grant in the PCOIN MEMPROMO table with mark "*". memberno and
                    ' the four quantities are bound to the five markers in that order.
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) " & _
                "values  ('" & LogDay & "','" & LogTime & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "'" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & "*" _
                & "',?,?,?,?)"

                    pConnCom = ParamCommand(SQL, pConn, memberno.Text, TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                    pConnCom.ExecuteNonQuery()

                    ' A second MEMPROMO row goes to the FunCard database, carrying the branch
                    ' number instead of time and mark. This is the table the yearly birthday check
                    ' reads.
                    SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) " & _
                "values  ('" & LogDay & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "'" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & userlogin.Branch_NO _
                & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"

                    FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
                    FunCardConCom.ExecuteNonQuery()

                    ' The member's promotion count and visit count each grow by one, and the visit
                    ' date becomes LogDay.
                    SQL = "update MEMBER set qtypromo=qtypromo+'1',cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
                    FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
                    FunCardConCom.ExecuteNonQuery()
                    ' Set to 1 for the final message, so with a nonzero times.Text the remaining
                    ' count shown is times minus 1.
                    RemTimes = 1

                    WinConn.Close()
                    FunCardCon.Close()
                    pConn.Close()
                End If
            End If

        Else
            ' For other promotion types, the first letter of Ban chooses where the limits are
            ' checked: "B" counts uses in the PCOIN MEMPROMO table, "P" in the FunCard one. Any
            ' other first letter matches no case.
            Select Case Mid(Ban.Text, 1, 1)
                Case "B"
                    ' With dayonly checked, any MEMPROMO row for this promotion and member dated
                    ' LogDay blocks a second use on the same day.
                    If dayonly.Checked = True Then
                        SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono='" & promono.Text & "' and memberno=?"
                        pConnCom = ParamCommand(SQL, pConn, memberno.Text)
                        Pcrs = pConnCom.ExecuteReader
                        If Pcrs.Read Then
                            addtick.Text = 0
                            newtick.Text = Val(ticket.Text)
                            Pcrs.Close()
                            WinConn.Close()
                            pConn.Close()
                            Msg.Text = "已取消作業"
                            MsgBox("當日已使用過", MsgBoxStyle.OkOnly, "Error")
                            Exit Sub
                        Else
                            Pcrs.Close()
                        End If
                    End If

                    ' A nonzero times.Text caps how often a member may use this promotion, and the
                    ' count of earlier rows is kept in RemTimes. With times 3 and 2 earlier rows,
                    ' the grant proceeds, RemTimes becomes 3 at the end, and the message reports 0
                    ' uses left. With 3 earlier rows, it is refused.
                    If Val(times.Text) <> 0 Then

                        SQL = "select count(*) times from MEMPROMO where promono='" & promono.Text & "' and memberno=?"
                        pConnCom = ParamCommand(SQL, pConn, memberno.Text)
                        Pcrs = pConnCom.ExecuteReader
                        If Pcrs.Read Then
                            If Not IsDBNull(Pcrs("times")) Then
                                RemTimes = Pcrs("times")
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
                        Else
                        End If
                    End If

                    ' The card write, the cardno update and the audit rows repeat the
                    ' birthday-gift steps. Any change to the record layout or the checksum must be
                    ' made in every copy.
                    If SelReader = 2 Then
                        CardStr = ("02," & 67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text))))

                        DataChecksum = 2
                        For X As Integer = 2 To 25
                            DataChecksum = DataChecksum + SelData("A", CardStr, X, 1)
                        Next
                        DataChecksum = (DataChecksum Mod 256)
                        CardStr = (67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0")

                        ' A failed card write stops here, before any database row for this grant
                        ' exists.
                        ResData = RF_Write(ViPIDSTR, 6, CardStr)
                        'Write VIP record fail
                        If ResData <> "OK" Then
                            pConn.Close()
                            WinConn.Close()
                            Msg.Text = Glanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                            MsgBox(Glanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                            _cardPolling.StopPolling()
                            Exit Sub
                        End If
                    End If

                    ' Same cardno insert-or-update as in the birthday gift, chosen by whether the
                    ' card and store pair already has a row.
                    SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Not Pcrs.Read Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) " & "values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" _
                        & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,'" & isudate.Text & "','" _
                        & Val(PointQTY.Text) & "')"
                        pConnCom = ParamCommand(SQL, pConn, kindno.Text, level.Text, memberno.Text)
                    Else
                        If SelReader = 2 Then
                            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                            pConnCom = New OdbcCommand(SQL, pConn)
                        Else
                            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where memberno=? and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                            pConnCom = ParamCommand(SQL, pConn, memberno.Text, card_no.Text)
                        End If
                    End If
                    Pcrs.Close()
                    pConnCom.ExecuteNonQuery()

                    ' Same audit split by SelReader: WinGift HANDCARD or rfhandcard for coins and
                    ' tickets, PCOIN HANDPOINT or SUBPOINT for points.
                    If SelReader = 2 Then

                        If CoinQTY.Text > 0 Then
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "',?,'" _
                            & Val(0) & "','" & Val(CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If TicketQTY.Text > 0 Then
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "',?,'" _
                            & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*',?)"
                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            ' Daily TEATER row per branch, created when missing before bonusout is
                            ' raised.
                            SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()

                            SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If PointQTY.Text > 0 Then

                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "',?,'" _
                            & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                            pConnCom = ParamCommand(SQL, pConn, CardID)
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "',?,'" _
                                & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"

                                pConnCom = ParamCommand(SQL, pConn, CardID)
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If

                    Else
                        ' Database-held balances log their coin and ticket rows to rfhandcard.
                        If CoinQTY.Text > 0 Then
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "',?,'" _
                            & Val(0) & "','" & Val(CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If TicketQTY.Text > 0 Then
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "',?,'" _
                            & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()

                            SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If PointQTY.Text > 0 Then

                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "',?,'" _
                            & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                            pConnCom = ParamCommand(SQL, pConn, CardID)
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "',?,'" _
                                & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"

                                pConnCom = ParamCommand(SQL, pConn, CardID)
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If
                    End If

                    ' Only the PCOIN MEMPROMO row is written for "B" promotions, with the
                    ' quantities placed directly in the text. Nothing goes to the FunCard database
                    ' or to the MEMBER table.
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) " & _
                "values  ('" & LogDay & "','" & LogTime & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "'" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & "*" _
                & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"

                    pConnCom = ParamCommand(SQL, pConn, memberno.Text)
                    pConnCom.ExecuteNonQuery()

                    WinConn.Close()
                    pConn.Close()
                    ' Adds this use to the earlier count, so the final message shows the uses left
                    ' after it.
                    RemTimes = RemTimes + 1
                Case "P"
                    ' "P" promotions keep their use history in the FunCard database, so its
                    ' connection is opened both for the checks and for the records.
                    FunCardCon = New OdbcConnection(FunCardStr)
                    FunCardCon.Open()

                    If dayonly.Checked = True Then

                        ' Same-day check against the FunCard MEMPROMO table instead of the PCOIN
                        ' one.
                        SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono='" & promono.Text & "' and memberno=?"
                        FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
                        FunCardRs = FunCardConCom.ExecuteReader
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
                        Else
                            FunCardRs.Close()
                        End If
                    End If

                    If Val(times.Text) <> 0 Then
                        ' Use-limit check against the FunCard MEMPROMO table, with the same
                        ' arithmetic as for "B".
                        SQL = "select count(*) times from MEMPROMO where promono='" & promono.Text & "' and memberno=?"
                        FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
                        FunCardRs = FunCardConCom.ExecuteReader
                        If FunCardRs.Read Then
                            If Not IsDBNull(FunCardRs("times")) Then
                                RemTimes = FunCardRs("times")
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
                        Else
                        End If
                    End If

                    ' Card write for card-held balances, built and checksummed exactly as in the
                    ' other two branches.
                    If SelReader = 2 Then
                        CardStr = ("02," & 67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text))))

                        DataChecksum = 2
                        For X As Integer = 2 To 25
                            DataChecksum = DataChecksum + SelData("A", CardStr, X, 1)
                        Next
                        DataChecksum = (DataChecksum Mod 256)
                        CardStr = (67 & "," & DecByte(2, Hex(Val(storeno.Text))) & "," & DecByte(3, Hex(Val(cardno.Text))) & "," & DecByte(3, Hex(Val(credit.Text))) & "," & DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & DecByte(4, Hex(Val(TodayYmd))) & "," & DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & ",0,0,0,0,0")

                        ResData = RF_Write(ViPIDSTR, 6, CardStr)
                        'Write VIP record fail
                        If ResData <> "OK" Then
                            FunCardCon.Close()
                            pConn.Close()
                            WinConn.Close()
                            Msg.Text = Glanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                            MsgBox(Glanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, Glanguage.GLang(userlogin.Area_Loca, "msgerror"))
                            _cardPolling.StopPolling()
                            Exit Sub
                        End If
                    End If

                    ' Same cardno insert-or-update step as the other branches.
                    SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Not Pcrs.Read Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) " & "values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" _
                        & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,'" & isudate.Text & "','" _
                        & Val(PointQTY.Text) & "')"
                        pConnCom = ParamCommand(SQL, pConn, kindno.Text, level.Text, memberno.Text)
                    Else
                        If SelReader = 2 Then
                            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                            pConnCom = New OdbcCommand(SQL, pConn)
                        Else
                            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where memberno=? and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                            pConnCom = ParamCommand(SQL, pConn, memberno.Text, card_no.Text)
                        End If
                    End If
                    Pcrs.Close()
                    pConnCom.ExecuteNonQuery()

                    ' Same audit rows as the other branches, split by SelReader.
                    If SelReader = 2 Then

                        If CoinQTY.Text > 0 Then
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "',?,'" _
                            & Val(0) & "','" & Val(CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If TicketQTY.Text > 0 Then
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "',?,'" _
                            & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*',?)"
                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()

                            SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If PointQTY.Text > 0 Then

                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "',?,'" _
                            & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                            pConnCom = ParamCommand(SQL, pConn, CardID)
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "',?,'" _
                                & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"

                                pConnCom = ParamCommand(SQL, pConn, CardID)
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If

                    Else
                        If CoinQTY.Text > 0 Then
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "',?,'" _
                            & Val(0) & "','" & Val(CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','',?)"

                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If TicketQTY.Text > 0 Then
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "',?,'" _
                            & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*',?)"
                            WinConnCom = ParamCommand(SQL, WinConn, CardID, memberno.Text)
                            WinConnCom.ExecuteNonQuery()

                            SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            Winrs = WinConnCom.ExecuteReader
                            If Not Winrs.Read Then
                                SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()

                            SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If

                        If PointQTY.Text > 0 Then

                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "',?,'" _
                            & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                            pConnCom = ParamCommand(SQL, pConn, CardID)
                            pConnCom.ExecuteNonQuery()
                        Else
                            If PointQTY.Text < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) " & "values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "',?,'" _
                                & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"

                                pConnCom = ParamCommand(SQL, pConn, CardID)
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If
                    End If

                    ' Two MEMPROMO rows, one per database, as for the birthday gift.
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) " & _
                "values  ('" & LogDay & "','" & LogTime & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "'" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & "*" _
                & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"

                    pConnCom = ParamCommand(SQL, pConn, memberno.Text)
                    pConnCom.ExecuteNonQuery()

                    SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) " & _
                "values  ('" & LogDay & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "'" & promono.Text & "','" & tTransfer(promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & userlogin.Branch_NO _
                & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"

                    FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
                    FunCardConCom.ExecuteNonQuery()


                    ' Unlike the birthday gift, only the visit count and visit date are updated;
                    ' qtypromo stays as it is.
                    SQL = "update MEMBER set cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
                    FunCardConCom = ParamCommand(SQL, FunCardCon, memberno.Text)
                    FunCardConCom.ExecuteNonQuery()

                    WinConn.Close()
                    FunCardCon.Close()
                    pConn.Close()
                    ' Adds this use to the earlier count for the remaining-uses message.
                    RemTimes = RemTimes + 1
            End Select
        End If

        ' When LCD is positive, a form-feed character is sent to that display, followed by two
        ' lines with the old and new ticket balances. Each number is right-aligned in 20
        ' characters, so "150" becomes 17 spaces followed by "150".
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If
        Msg.Text = "完成作業"
        ' Remaining uses are times minus RemTimes. RemTimes stays 0 when no limit was counted, and
        ' is 1 after a birthday gift.
        If Val(times.Text) <> 0 Then
            MsgBox("完成作業,剩餘次數" & Val(times.Text) - RemTimes, MsgBoxStyle.OkOnly, "完成作業")
        Else
            MsgBox("完成作業", MsgBoxStyle.OkOnly, "完成作業")
        End If
        ' The success path ends here; the Err label below is reached only through a runtime error.
        Call ClearData()
        Exit Sub
' Error handler: it stops polling, hides the insert prompt, shows the error number and
' description, and closes each connection that is still open. Open readers are not closed here.
Err:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds an ODBC command whose "?" markers are bound by position, with values added in the
    ''' order given. Their order must therefore match the markers in sqlText, and the name "?"
    ''' passed to AddWithValue plays no part in the binding. Every value is passed as a string. With
    ''' "where memberno=? and card_no=?" and values (memberno, card_no), the first marker gets
    ''' memberno. The command is returned unexecuted, and conn must be open when it runs.
    ''' </summary>
    Private Function ParamCommand(ByVal sqlText As String, ByVal conn As OdbcConnection, ByVal ParamArray values() As String) As OdbcCommand
        Dim cmd As New OdbcCommand(sqlText, conn)
        For Each value As String In values
            cmd.Parameters.AddWithValue("?", value)
        Next
        Return cmd
    End Function
End Class
