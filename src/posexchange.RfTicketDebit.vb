Imports System.Data.Odbc


Partial Public Class posexchange
    Inherits Form

    ''' <summary>
    ''' Debits the exchange ticket amount from a member card, or credits it when EXCOME is set. The
    ''' routine reads the card, picks the local or host path, and works out the amount and its cost
    ''' share. It then writes the new balance to the card or the host table and records the movement
    ''' and the monthly total. Finally it hands over to DeGift or asks for another card.
    ''' </summary>
    Sub RF_Start()
        Dim searching As Boolean = True
        Dim newcard As String
        Dim i As Integer
        Dim tmpstr As String
        Dim j As Integer
        Dim Execount As Integer
        Dim ismvip As Integer
        Dim sqlArgs() As Object
        ' Runtime errors jump to RF_Err, which stops polling and closes open connections but does
        ' not restart polling.
        On Error GoTo RF_Err

        ' LogTime is hh:mm:ss and LogDay is yyyy-mm-dd, both zero-padded. The records below store
        ' LogDay and the first five characters of LogTime.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        member_no.Text = ""
        card_no.Text = ""
        Dim tYear, tmonth, tday As String
        tYear = Trim(Str(Year(Today)))
        tmonth = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        tday = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Workmon must equal the current year and month as yyyy/mm, or the card is not read at
        ' all.
        If Workmon <> (tYear & "/" & tmonth) Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        DebitOK = False
        ' addtick starts as the requested exchange amount. It may later be replaced by the grid
        ' total for a first M card, negated for EXCOME, or cut to the card balance.
        addtick.Text = exticket.Text

        InsrtMSG.Visible = False

        _cardPolling.StopPolling()
        ' Every failure below follows the same pattern: connActive is set False and a message is
        ' shown. Then _cardPolling is restarted with cbReader when RF_ST is set, and Pollreader is
        ' re-enabled with PressSTOP cleared when VIP_ST is set, so the next card can be presented.
        ResData = RF_Read(ViPIDSTR, 5, 3)

        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
            If RF_ST Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If

            Exit Sub
        End If
        ' Only class "M" or "O" cards pass.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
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
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        ' An issue date that does not parse falls back to LogDay, so the later insert always gets
        ' a date.
        If Not IsDate(isudate.Text) Then
            isudate.Text = LogDay
        End If
        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        ' Member numbers beginning with AUS or TMB are refused.
        If Mid(memberno.Text, 1, 3) = "AUS" Or Mid(memberno.Text, 1, 3) = "TMB" Then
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

        ' add the bonus ticket to additional fee
        ismvip = 0
        ' For the first M-class card of an exchange (FirstVip False), exticket is rebuilt from
        ' Grid1. Each row adds column 5 times column 3 when column 5 is positive, otherwise column
        ' 2 times column 3. A row with column 2 = 10, column 3 = 2 and column 5 = 8 adds 16, and
        ' since 8 differs from 10 it raises the VIP adjustment notice. FirstVip is then set, so
        ' later cards keep this total.
        If kindclass.Text = "M" And FirstVip = False Then
            exticket.Text = 0
            For i = 0 To Grid1.Rows.Count - 1
                If Val(Grid1.Rows(i).Cells(5).Value) > 0 Then
                    exticket.Text = Val(exticket.Text) + (Val(Grid1.Rows(i).Cells(5).Value) * Val(Grid1.Rows(i).Cells(3).Value))
                Else
                    exticket.Text = Val(exticket.Text) + (Val(Grid1.Rows(i).Cells(2).Value) * Val(Grid1.Rows(i).Cells(3).Value))
                End If
                If Val(Grid1.Rows(i).Cells(5).Value) > 0 And Val(Grid1.Rows(i).Cells(2).Value) <> Val(Grid1.Rows(i).Cells(5).Value) Then
                    ismvip = 1
                End If
            Next


            addtick.Text = exticket.Text
            If ismvip = 1 Then
                MsgBox("VIP優惠調整...按 Enter 繼續作業 ", MsgBoxStyle.OkOnly, "VIP優惠調整")
            End If
        End If
        FirstVip = True

        If EXCOME = True Then


            ' EXCOME makes the amount negative, so the later subtraction raises the balance: 100
            ' tickets with addtick -30 gives newtick 130.
            addtick.Text = -1 * Val(addtick.Text)

        End If

        ' Sector 6 decides the path. When its bytes 34 to 45 repeat the member number, the balance
        ' is on the host (SelReader 1); otherwise it is decoded from this sector (SelReader 2).
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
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
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片"
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If

                Exit Sub
            ElseIf Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片"
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If

                Exit Sub
            End If

            ' Same checksum rule as on read: 2 plus bytes 2 to 25, mod 256, must match byte 26
            ' unless byte 26 is 255.
            DataChecksum = 2
            For j = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", ResData, j, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If

                Exit Sub
            End If
            ' A debit requires a positive ticket count on the card; a credit skips this check.
            If EXCOME = False Then
                If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) <= 0 Then
                    Msg.Text = "無彩票數"
                    MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    If RF_ST Then
                        _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
            End If

            kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
            ' The points are decoded and then overwritten with 0, so the record written back below
            ' carries 0 points.
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
            point.Text = 0
            redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
            If Not IsDate(redate.Text) Then
                redate.Text = LogDay
            End If

            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
            ' The PCOIN row for this store and card can lock the card (ban "*") or refuse it when
            ' cardkind is not "C". A card with no row passes and gets a row inserted later.
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            If (Pcrs.Read) Then
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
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
                If Pcrs("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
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
            End If
            Pcrs.Close()
            pConn.Close()


            ' When the card holds fewer tickets than addtick, answering Yes uses the whole
            ' balance: DebTotal grows by it, addtick becomes it and exticket keeps the remainder.
            ' With 500 requested and 300 on the card, 300 is taken, newtick ends at 0 and 200
            ' stays in exticket. DebitOK then makes the routine ask for another card instead of
            ' calling DeGift. Answering No ends the routine with nothing written.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) - Val(addtick.Text) < 0 Then
                Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                If Result = DialogResult.No Then
                    connActive = False
                    If RF_ST Then
                        _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If

                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")

                    If addtick.Text <> exticket.Text Then

                    End If
                    Exit Sub
                Else
                    DebTotal = DebTotal + Val(ticket.Text)
                    addtick.Text = Val(ticket.Text)
                    exticket.Text = Val(exticket.Text) - Val(ticket.Text)
                    ' SubCost is this card's share of Tcost, in proportion to its tickets out of
                    ' ToTalPoint, rounded to two places. Tcost 100, ToTalPoint 400 and 50 tickets
                    ' give 12.5.
                    SubCost = Math.Round((Tcost / ToTalPoint) * Val(ticket.Text), 2)
                    DebitOK = True


                End If

            Else

                SubCost = Math.Round((Tcost / ToTalPoint) * Val(addtick.Text), 2)
            End If
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)
            SelReader = 2

        Else

            SelReader = 1
        End If

        Select Case (SelReader)
            Case 1

                On Error GoTo RF_Err

                ' On the host path, the five bytes at position 18 of sector 0, read under the
                ' second reader ID, become card_no; the server request and the host row lookup
                ' both use it.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                If ResData = "ERROR" Then
                    connActive = False
                    Msg.Text = " 卡讀寫有誤請取回卡片"
                    MsgBox("卡讀寫有誤,請換其他卡", MsgBoxStyle.OkOnly, "取消")
                    If RF_ST Then
                        _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)

                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                Execount = 0
                ' Up to three blocking POSTs are made, each with 10-second timeouts and a DoEvents
                ' spin until readyState 4, and only while CardRD is set. Val turns exstatus into a
                ' number, so "0", an empty status or a non-numeric one all end the loop; otherwise
                ' the routine waits one second and retries. The row lookup follows in every case.
                While searching And CardRD And Execount < 3
                    Execount = Execount + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")

                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    While HttpClient.readyState <> 4
                        Application.DoEvents()
                    End While

                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data


                    If Val(Json("exstatus", JSONString)) = 0 Then
                        ' Reset Input Poll SET 0
                        _cardPolling.StopPolling()
                        Exit While
                    Else
                        Msg.Text = "尋找中......"
                        Pcoin_Data.TimeDelay(1000)

                    End If
                End While


                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' The host row is keyed by member number, card_no and the logged-in branch, and
                ' AddSqlParams binds them in that order to the three placeholders.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                AddSqlParams(pConnCom, memberno.Text, card_no.Text, userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader

                If Pcrs.Read = False Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                    memberno.Text = ""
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
                If EXCOME = False Then
                    ' A debit refuses a host balance of zero or less. The ban check after it
                    ' applies to debits and credits alike.
                    If Pcrs("newticket") <= 0 Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "無彩票數"
                        MsgBox("無彩票數", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        If RF_ST Then
                            _cardPolling.start(cbReader)
                        End If
                        If VIP_ST Then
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

                    If RF_ST Then
                        _cardPolling.start(cbReader)
                    End If
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                ' Credit is shown as newcredit plus newbonus, points above 100000 are shown as 0,
                ' and the last date uses dashes.
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                If Val(point.Text) > 100000 Then
                    point.Text = 0
                End If
                redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Pcrs("lastdate")))), 2)
                total.Text = Pcrs("amount")

                ' Same shortfall rule as on the local path, applied to the host balance in
                ' newticket.
                If Pcrs("newticket") - Val(addtick.Text) < 0 Then
                    Result = MsgBox("彩票數不足是否續卡使用？", MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"))
                    If Result = DialogResult.No Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        connActive = False
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                        If RF_ST Then
                            _cardPolling.start(cbReader)
                        End If
                        If VIP_ST Then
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
                        SubCost = Math.Round((Tcost / ToTalPoint) * Val(ticket.Text), 2)
                        DebitOK = True

                    End If
                Else

                    SubCost = Math.Round((Tcost / ToTalPoint) * Val(addtick.Text), 2)
                End If
                newtick.Text = Val(ticket.Text) - Val(addtick.Text)

                Pcrs.Close()
                pConn.Close()
                WinConn.Close()

            Case 2


        End Select


        ' A credit records a negative cost, matching the negative addtick.
        If EXCOME = True Then
            SubCost = -1 * SubCost
        End If

        ' Cardname is the trimmed branch code plus the card number zero-padded to ten characters
        ' in all; branch "AB12" with card 123 gives "AB12000123". The branch row sets sbranch,
        ' which a new paybox row stores.
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Microsoft.VisualBasic.Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddSqlParams(WinConnCom, brano.Text)
        rs = WinConnCom.ExecuteReader
        If (rs.Read()) Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Microsoft.VisualBasic.Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()

        ' tmpstr is today as yyyymmdd and is written to the card as the last-use date.
        tmpstr = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        If SelReader = 2 Then
            ' The first list, led by "02", serves only to compute the checksum over its positions
            ' 2 to 25, starting from 2 and kept mod 256 as on read. The list written to sector 6
            ' drops that lead and carries the same fields, with newtick as the balance and today's
            ' date. It ends with the checksum and five zeros.
            newcard = "02" & "," & 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(CStr(1)) & "," & Pcoin_Data.DecByte(4, Hex(Val(tmpstr))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
            DataChecksum = 2
            For j = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", newcard, j, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            newcard = 67 & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & 78 & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(CStr(1)) & "," & Pcoin_Data.DecByte(4, Hex(Val(tmpstr))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text))) & "," & DataChecksum & "," & "0,0,0,0,0"

            ResData = RF_Write(ViPIDSTR, 6, newcard)
            ' On the local path, a failed write stops polling and ends the routine before any
            ' table is touched, so no record is made for that card.
            If ResData <> "OK" Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If
        End If

        ' The LCD gets Chr(12) and then the original and remaining tickets, each right-aligned in
        ' 20 columns.
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))

            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))

        End If

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        ' The PCOIN row is inserted when missing, with the store and card numbers, balances, issue
        ' date and member number. An existing row has lastticket updated by store and card on the
        ' local path. On the host path, newticket is updated by member number, card_no and branch,
        ' which is where the host balance is kept.
        If (Pcrs.Read = False) Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,?)"
            sqlArgs = {kindno.Text, level.Text, memberno.Text, isudate.Text}
        Else
            If SelReader = 2 Then
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',newcard='' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                sqlArgs = New Object() {}
            Else
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) & "',newcard='' where memberno=? and card_no=? and lastbrano=?"
                sqlArgs = {memberno.Text, card_no.Text, userlogin.Branch_NO}

            End If

        End If
        ' The reader is closed before the write command runs on the same connection.
        Pcrs.Close()
        pConnCom = New OdbcCommand(SQL, pConn)
        AddSqlParams(pConnCom, sqlArgs)
        pConnCom.ExecuteNonQuery()
        pConn.Close()


        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Each exchange is logged. Host-path cards go to rfsubpaybox with member_no, local ones to
        ' subpaybox. Both store the prior balance in fntick, the amount in extick and SubCost in
        ' excost.
        If SelReader = 1 Then
            SQL = "insert into rfsubpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno,member_no) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','T',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','*',?,?)"
            sqlArgs = {brano.Text, Cardname, ticket.Text, memberno.Text, member_no.Text}
        Else
            SQL = "insert into subpaybox (date,brano,vtime,cardkind,cardno,fntick,extick,excost,ban,memberno) values ('" & LogDay & "',?,'" & LogDay & " " & LogTime & "','T',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','*',?)"
            sqlArgs = {brano.Text, Cardname, ticket.Text, memberno.Text}

        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddSqlParams(WinConnCom, sqlArgs)
        WinConnCom.ExecuteNonQuery()

        ' paybox keeps one running row per card branch, month (yyyy-mm) and logged-in branch. The
        ' first exchange inserts it, and later ones add addtick and SubCost to its ticket and
        ' cost.
        SQL = "select * from paybox where ban='*' and brano=? and date='" & tYear & "-" & tmonth & "' and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddSqlParams(WinConnCom, brano.Text, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read() = False Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,'" & tYear & "-" & tmonth & "',?,?,'" & Val(addtick.Text) & "','" & SubCost & "','*')"
            sqlArgs = {userlogin.Branch_NO, brano.Text, vgift_lib.tTransfer(sbranch.Text)}

        Else

            SQL = "update paybox set ticket=ticket+'" & Val(addtick.Text) & "',cost=cost+'" & SubCost & "' where  brano=? and date='" & tYear & "-" & tmonth & "' and logbrano=? and ban='*'"
            sqlArgs = {brano.Text, userlogin.Branch_NO}

        End If

        rs.Close()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddSqlParams(WinConnCom, sqlArgs)
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()

        ' A debit that used only part of the amount (DebitOK) restarts polling and asks for
        ' another card for the rest. A full debit or any credit goes on to DeGift.
        If EXCOME = False Then
            If DebitOK Then
                MsgBox("請續卡.....", MsgBoxStyle.OkOnly, "請續卡")
                If RF_ST Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If

            Else
                DeGift()
            End If


        Else
            DeGift()
        End If

        Exit Sub
RF_Err:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err().Number & Err().Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
    End Sub

    ''' <summary>
    ''' Adds each value as a positional ODBC parameter, so values must follow the order of "?" in
    ''' the command; Nothing is sent as an empty string. A single Object() passed in is taken as the
    ''' whole list, and an empty one adds no parameters.
    ''' </summary>
    Private Shared Sub AddSqlParams(cmd As OdbcCommand, ParamArray values() As Object)
        For Each value As Object In values
            cmd.Parameters.AddWithValue("?", If(value Is Nothing, "", value))
        Next
    End Sub


End Class
