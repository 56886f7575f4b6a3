' Adds the paper tickets counted in Paper_total to a member's RF card, then logs the transaction.
' RF_Start reads the card's header block and then its data block. The rest follows one of two
' paths. If the member number in the data block differs from the header's, the balances are
' decoded from the card itself (SelReader = 2) and written back to block 6. Otherwise the card is
' located through the HTTP reader service and the cardno table (SelReader = 1), and only the
' database is updated. Both paths then upsert cardno, add a hand-card log row and add to the daily
' TEATER totals. Any early exit restarts the card polling and re-enables Pollreader so the next
' card can be read.
Imports System.Math
Imports System.ComponentModel
Imports System.Data.Odbc

Partial Public Class papercard
    Inherits Form

    ''' <summary>
    ''' Runs when a card is presented. It relies on form fields such as Paper_total and newticket,
    ''' and on reader handles ViPIDSTR and newViPIDSTR, that are set up elsewhere in the form.
    ''' </summary>
    Public Sub RF_Start()
        Dim cardtype, cardday As String
        Dim Today_RD, CardRecord As String
        Dim CardArgs() As String
        Dim searching As Boolean = True

        ' Cleared on every call so a new-card fee from an earlier card does not cause this card's
        ' FUNCARD stock deduction.
        Rfnewcard = False
        ' When FirstVip is set, the whole credit flow is skipped and RF_ID handles the card
        ' instead.
        If FirstVip Then
            RF_ID()
        Else
            ' From here on, any runtime error jumps to ErrHandle, which stops polling and closes
            ' whichever ODBC connections are open.
            On Error GoTo ErrHandle
            ' Today_RD and cardtype hold the year and the zero-padded month here, so they can be
            ' compared with Workmon. Both variables are reused for other values later.
            Today_RD = Trim(Str(Year(Today)))
            cardtype = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
            cardday = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
            ' Workmon must equal the current "YYYY/MM", for example "2024/03". Otherwise nothing
            ' is read or written.
            If Workmon <> Today_RD & "/" & cardtype Then
                MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            ' addtick snapshots the tickets to be credited before any new-card fee is taken, and
            ' debticket records that fee, starting at zero.
            addtick.Text = Paper_total.Text
            debticket = 0
            InsrtMSG.Visible = False
            ' Polling is stopped so the background poller does not use the reader while this
            ' method does its own reads and writes.
            _cardPolling.StopPolling()
            ' Header block 5 of sector 3. RF_Read returns the literal "ERROR" on failure, and
            ' every failure path below restores polling the same way.
            ResData = RF_Read(ViPIDSTR, 5, 3)
            If ResData = "ERROR" Then
                connActive = False
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' The character at position 2 marks the card class, and only "M" or "O" cards are
            ' accepted as member cards.
            If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
                connActive = False
                Msg.Text = GLang(userlogin.Area_Loca, "msgnotvip")
                MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))
            ' The issue date is stored as 4 hex bytes whose decimal value reads as YYYYMMDD. For
            ' example, 20240315 becomes "2024/03/15".
            isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
            isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
            ' The 12-character member number at positions 11–22 is what selects between the two
            ' paths below.
            memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
            ' Block 6 holds the balance record, and ResData is overwritten with it.
            ResData = RF_Read(ViPIDSTR, 6, 3)
            If ResData = "ERROR" Then
                connActive = False
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            Dim x As Integer
            ' If positions 34–45 of block 6 do not repeat the header's member number, block 6 is
            ' decoded as an on-card balance record (SelReader = 2).
            If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
                ' A byte of FF or 00 at position 2 marks an empty or unwritten record, and the
                ' method stops there.
                If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                    connActive = False
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                    MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                ElseIf Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                    connActive = False
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                    Exit Sub
                End If
                ' The checksum is 2 plus bytes 2–25, mod 256. For example, if those bytes sum to
                ' 300, then (2 + 300) mod 256 = 46, and byte 26 must equal 46. A stored 255 is
                ' accepted without checking.
                DataChecksum = 2
                For x = 2 To 25
                    DataChecksum += Pcoin_Data.SelData("A", ResData, x, 1)
                Next
                DataChecksum = DataChecksum Mod 256

                If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                    connActive = False
                    Msg.Text = "Checksum error"
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then
                        PressSTOP = False
                        Pollreader.Enabled = True
                    End If
                    Exit Sub
                End If
                ' Record layout: kind byte 2, store 3–4, card number 5–7, credit 8–10, tickets
                ' 11–13, level 14, points 15–17, flag 18, date 19–22, total 23–25, checksum 26.
                ' Multi-byte fields are hex and converted to decimal.
                kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
                storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
                ' The card number is left-padded to 8 digits. For example, decimal 1234 becomes
                ' "00001234".
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)

                credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
                ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
                level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
                point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
                Flag.Text = Pcoin_Data.SelData("C", ResData, 18, 1)

                redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
                redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
                total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
                ' The new balance is the card's tickets plus the paper tickets. For example, 100 +
                ' 50 gives 150.
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)

                '-> Check Ban
                pConn = New Odbc.OdbcConnection(PCOINStr)
                ' Looks the card up by card and store number, with the leading zeros removed
                ' through Val. A card with no row is allowed through and gets inserted later.
                pConn.Open()
                SQL = "select * from cardno where cardno=? and storeno=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
                pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
                Pcrs = pConnCom.ExecuteReader
                If Pcrs.Read Then
                    ' A ban value of "*" locks the card.
                    If Pcrs("ban") = "*" Then
                        Pcrs.Close()
                        pConn.Close()
                        MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                        connActive = False
                        If RF_ST Then _cardPolling.start(cbReader)
                        If VIP_ST Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                    ' Only cardkind "C" rows may receive tickets, and any other kind is refused
                    ' with a message.
                    If Pcrs("cardkind") <> "C" Then
                        Pcrs.Close()
                        pConn.Close()
                        MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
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

                '-> add card fee
                If Val(Flag.Text) <> 1 And kindclass.Text <> "M" Then
                    ' A flag other than 1 on a non-"M" card means the new-card fee has not been
                    ' paid yet. The operator must confirm, and No is the default button. Choosing
                    ' No or lacking enough tickets aborts the whole credit.
                    Result = MsgBox("新卡需扣彩票 " & newticket & " 張", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, " 申請新卡")
                    If Result = MsgBoxResult.Yes Then
                        If Val(newtick.Text) - newticket < 0 Then
                            connActive = False
                            Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                            MsgBox(GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                            InsrtMSG.Visible = True
                            If RF_ST Then _cardPolling.start(cbReader)
                            If VIP_ST Then
                                PressSTOP = False
                                Pollreader.Enabled = True
                            End If
                            Exit Sub
                        Else
                            Rfnewcard = True
                        End If

                    Else
                        connActive = False
                        InsrtMSG.Visible = True
                        If RF_ST Then _cardPolling.start(cbReader)
                        If VIP_ST Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Exit Sub
                    End If
                    ' Takes the fee out of the new balance and recomputes the credited amount.
                    ' With 100 on the card, 50 paper tickets and a fee of 20: newtick goes from
                    ' 150 to 130, and Paper_total = 130 − 100 = 30.
                    newtick.Text = Val(newtick.Text) - newticket
                    debticket = newticket
                    Paper_total.Text = Val(newtick.Text) - Val(ticket.Text)
                    addtick.Text = Paper_total.Text
                End If
                ' Path 2 has its balances from the card itself. Path 1 has to find them through
                ' the service and the database.
                SelReader = 2
            Else
                SelReader = 1
            End If

            Select Case SelReader
                Case 1 'vip card
                    On Error GoTo ErrHandle
                    ' Block 0 is read through the second reader handle, and its bytes 18–22 give
                    ' the card_no used for the service lookup and the cardno query.
                    ResData = RF_Read(newViPIDSTR, 0, 3)
                    If ResData = "ERROR" Then
                        connActive = False
                        If RF_ST Then _cardPolling.start(cbReader)
                        If VIP_ST Then
                            PressSTOP = False
                            Pollreader.Enabled = True
                        End If
                        Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                        MsgBox(GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                        Exit Sub
                    End If
                    card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)

                    ' Builds the JSON body for the reader.incard call, with a value of 0 and the
                    ' booth number as the machine name.
                    Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & card_no.Text & """,""value"":" & 0 & "}}"
                    x = 0
                    ' Tries at most 3 times, with a 1-second delay after each non-zero exstatus.
                    ' If CardRD is False the loop body never runs and the database lookup goes
                    ' ahead anyway.
                    While searching = True And CardRD = True And x < 3
                        x = x + 1
                        Msg.Text = "Searching VIP Card......"
                        Application.DoEvents()
                        HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                        HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                        HttpClient.Open("POST", URL, False)
                        HttpClient.setRequestHeader("Content-Type", "application/json")
                        PostData = Txt_Str
                        HttpClient.send(PostData)
                        ' send is synchronous (the third argument of Open is False), and DoEvents
                        ' keeps the form responsive until readyState reaches 4.
                        While HttpClient.readyState <> 4
                            Application.DoEvents()
                        End While
                        Rec_Data = HttpClient.responseText
                        JSONstring = Rec_Data
                        ' An exstatus of 0 ends the search. Val of a missing or non-numeric value
                        ' also gives 0, so it ends the search too.
                        If Val(vgift_lib.Json("exstatus", JSONstring)) = 0 Then
                            _cardPolling.StopPolling()
                            searching = False
                        Else
                            Msg.Text = "尋找中......"
                            Pcoin_Data.TimeDelay(1000)
                        End If
                    End While

                    WinConn = New Odbc.OdbcConnection(WinGiftStr)
                    WinConn.Open()
                    '->check tecard allow added ?
                    pConn = New Odbc.OdbcConnection(PCOINStr)
                    pConn.Open()
                    ' The card must have a row for this member and card_no at the current branch.
                    ' Otherwise the method exits and the member number is cleared.
                    SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                    pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                    pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                    pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = False Then
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "已完成跨店搜尋,查無此卡號......."
                        MsgBox("請確認該卡號是否已鎖卡或查無此卡號", MsgBoxStyle.OkOnly, "無此卡號")
                        memberno.Text = ""
                        Exit Sub
                    Else
                        member_no.Text = Pcrs.Item("member_no")
                        kindno.Text = Pcrs.Item("cardkind")
                        storeno.Text = Pcrs.Item("storeno")
                        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs.Item("cardno"))), 8)
                        ' The credit shown is the stored credit plus bonus, and ticket is the
                        ' stored newticket balance.
                        credit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
                        ticket.Text = Pcrs.Item("newticket")
                        level.Text = Pcrs.Item("class")
                        point.Text = Pcrs.Item("lastpoint")
                        ' The last date is formatted as YYYY-MM-DD, with dashes, unlike the
                        ' slashes used for dates read from the card.
                        redate.Text = Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Pcrs.Item("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Pcrs.Item("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs.Item("lastdate")))), 2)
                        total.Text = Pcrs.Item("amount")
                        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                        ' The new-card fee applies only at the store that issued the card, only
                        ' for non-"M" classes, and only while newcard is "*".
                        If userlogin.Branch_SerNO = Pcrs.Item("storeno") And kindclass.Text <> "M" And Pcrs.Item("newcard") = "*" Then
                            ' The card must also be fully empty: zero tickets, zero credit plus
                            ' bonus, and zero amount.
                            If Pcrs.Item("newticket") = 0 And Pcrs.Item("newcredit") + Pcrs.Item("newbonus") = 0 And Pcrs.Item("amount") = 0 Then

                                Result = MsgBox("新卡需扣彩票 " & newticket & " 張", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, " 申請新卡")
                                If Result = MsgBoxResult.Yes Then
                                    If Val(newtick.Text) - newticket < 0 Then
                                        connActive = False
                                        Msg.Text = GLang(userlogin.Area_Loca, "msgticketlow")
                                        MsgBox(GLang(userlogin.Area_Loca, "msgticketlow"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                                        InsrtMSG.Visible = True
                                        Pcrs.Close()
                                        pConn.Close()
                                        WinConn.Close()
                                        If RF_ST Then _cardPolling.start(cbReader)
                                        If VIP_ST Then
                                            PressSTOP = False
                                            Pollreader.Enabled = True
                                        End If
                                        Exit Sub
                                    Else
                                        Rfnewcard = True
                                    End If

                                Else
                                    connActive = False
                                    Msg.Text = "請取回卡片"
                                    MsgBox("請換其他卡或按F8轉兌換券", MsgBoxStyle.OkOnly, "取消")
                                    InsrtMSG.Visible = True
                                    Pcrs.Close()
                                    pConn.Close()
                                    WinConn.Close()
                                    If RF_ST Then _cardPolling.start(cbReader)
                                    If VIP_ST Then
                                        PressSTOP = False
                                        Pollreader.Enabled = True
                                    End If
                                    Exit Sub
                                End If
                                ' Same fee arithmetic as on the card path. Rfnewcard is set again
                                ' so the FUNCARD stock update below runs.
                                newtick.Text = Val(newtick.Text) - newticket
                                debticket = newticket
                                Paper_total.Text = Val(newtick.Text) - Val(ticket.Text)
                                addtick.Text = Paper_total.Text
                                Rfnewcard = True
                            End If
                        End If
                    End If
                    Pcrs.Close()
                    pConn.Close()
                    WinConn.Close()
                ' Case 2 has nothing left to read, because all fields were filled from block 6
                ' above.
                Case 2 'vip coin
            End Select

            ' Today_RD now holds YYYYMMDD, for example 20240315, which is stored on the card as
            ' the 4-byte date field.
            Today_RD = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
            If SelReader = 2 Then
                ' The leading "02," moves the fields so that positions 2–25 match the layout read
                ' back from block 6. The checksum is then computed exactly as on read.
                CardRecord = "02," & 67 & "," & _
                            Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & _
                            78 & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & _
                            Asc("1") & "," & _
                            Pcoin_Data.DecByte(4, Hex(Val(Today_RD))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
                ' The checksum is computed the same way as on read, so the next read of this
                ' record passes the check. The flag byte is written as "1", so the new-card fee is
                ' not asked for again.
                DataChecksum = 2
                For x = 2 To 25
                    DataChecksum += Pcoin_Data.SelData("A", CardRecord, x, 1)
                Next
                DataChecksum = DataChecksum Mod 256
                ' The record actually written has no "02," prefix: 24 data bytes, the checksum,
                ' then five zeros, giving 30 values.
                CardRecord = 67 & "," & _
                            Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & _
                            78 & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & _
                            Asc("1") & "," & _
                            Pcoin_Data.DecByte(4, Hex(Val(Today_RD))) & "," & _
                            Pcoin_Data.DecByte(3, Hex(Val(total.Text))) & "," & _
                            DataChecksum & ",0,0,0,0,0"

                ' Writes back to block 6. RF_Write must return "OK", or the method stops before
                ' any database change is made.
                ResData = RF_Write(ViPIDSTR, 6, CardRecord)
                If ResData <> "OK" Then
                    Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
                    MsgBox(GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    _cardPolling.StopPolling()
                    Exit Sub
                End If
            End If
            ' Both connections stay open until the TEATER update, and ErrHandle closes whichever
            ' is still open.
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()

            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            ' cardtype becomes a 10-character log key: the trimmed branch code followed by the
            ' card number, zero-padded to fill the rest. For example, "AB12" with card 1234 gives
            ' "AB12001234".
            cardtype = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            SQL = "select * from branch where brano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
            rs = WinConnCom.ExecuteReader()
            ' Only sbranch depends on finding the branch row, since cardtype has already been
            ' built the same way.
            If rs.Read Then
                sbranch.Text = rs("branch")
                cardtype = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            End If
            rs.Close()

            ' Each new-card fee takes one FUNCARD item out of this branch's stock and counts it as
            ' used.
            If Rfnewcard = True Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='FUNCARD' and logbrano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If

            ' An existing row is looked for by card and store number, on both paths.
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader
            ' With no row, a full cardno record is inserted. The row takes its lastticket from
            ' newtick and uses the class and kind found above.
            If Not Pcrs.Read Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,?,?,?,?,?,?,?)"
                CardArgs = {LogDay, Microsoft.VisualBasic.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text}
            Else
                ' On the card path only lastticket is updated. The service path updates newticket
                ' instead and selects the row by member, card_no and branch. Both paths clear
                ' newcard.
                If SelReader = 2 Then
                    SQL = "update cardno set lastdate=?,lasttime=?,lastticket=?,newcard='' where cardno=? and storeno=?"
                    CardArgs = {LogDay, Microsoft.VisualBasic.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
                Else
                    SQL = "update cardno set lastdate=?,lasttime=?,newticket=?,newcard='' where memberno=? and card_no=? and lastbrano=?"
                    CardArgs = {LogDay, Microsoft.VisualBasic.Left(LogTime, 5), CStr(Val(newtick.Text)), memberno.Text, card_no.Text, userlogin.Branch_NO}
                End If
            End If
            Pcrs.Close()
            ' ODBC parameters bind by the position of each "?", so the repeated "@arg" name does
            ' not matter. The order of CardArgs must follow the placeholders in the chosen SQL.
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            For Each CardArg As String In CardArgs
                pConnCom.Parameters.AddWithValue("@arg", CardArg)
            Next
            pConnCom.ExecuteNonQuery()
            ' Both logs record the old ticket count and the credited amount under the cardtype
            ' key. Path 1 writes to rfhandcard and also stores member_no, while path 2 writes to
            ' HANDCARD.
            If SelReader = 1 Then
                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,machine,memberno,member_no) values (?,?,'F3','補登兌換券','T','彩票保管卡',?,?,?,?,'*','補登會員兌換券',?,?)"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("@cardno", cardtype)
                WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(ticket.Text)))
                WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(Paper_total.Text)))
                WinConnCom.Parameters.AddWithValue("@user", tTransfer(LocalUser) & "")
                WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                WinConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
                WinConnCom.ExecuteNonQuery()
            Else
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,machine,memberno) values (?,?,'F3','補登兌換券','T','彩票保管卡',?,?,?,?,'*','補登會員兌換券',?)"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("@cardno", cardtype)
                WinConnCom.Parameters.AddWithValue("@fntick", CStr(Val(ticket.Text)))
                WinConnCom.Parameters.AddWithValue("@addtick", CStr(Val(Paper_total.Text)))
                WinConnCom.Parameters.AddWithValue("@user", tTransfer(LocalUser) & "")
                WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If

            ' Makes sure a TEATER row exists for today and this branch before the increment below,
            ' so the UPDATE has a row to match.
            SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@date", LogDay)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & " ")
            Winrs = WinConnCom.ExecuteReader
            If Not Winrs.Read Then
                SQL = "insert into TEATER (date,logbrano) values (?,?);"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If
            Winrs.Close()
            ' Adds the credited tickets to reissue. Any new-card fee is added to both newticket
            ' and tickin, and that fee is zero when no fee was charged.
            SQL = "update TEATER set reissue=reissue+?,newticket=newticket+?,tickin=tickin+?  where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@reissue", CStr(Val(Paper_total.Text)))
            WinConnCom.Parameters.AddWithValue("@newticket", CStr(debticket))
            WinConnCom.Parameters.AddWithValue("@tickin", CStr(debticket))
            WinConnCom.Parameters.AddWithValue("@date", LogDay)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
            WinConn.Close()
            pConn.Close()
            ' With a customer display configured, it is cleared with a form feed and shows the old
            ' and new ticket counts, right-aligned in 20 characters.
            If LCD > 0 Then
                Send_Display(LCD, Chr(&HC))
                LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
                Send_Display(LCD, Chr(&H1B) & "qE" & LcdData & Chr(&HD))
                LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
                Send_Display(LCD, Chr(&H1B) & "qF" & LcdData & Chr(&HD))
            End If
            Msg.Text = GLang(userlogin.Area_Loca, "msgdone")
            MsgBox(GLang(userlogin.Area_Loca, "msgdone"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgend"))
            ' On success the form state is reset, including Paper_total and the counted grid, so
            ' the next card starts from zero.
            Grid2.Rows.Clear()
            Paper_total.Text = 0
            ClearData()
            ' LocalUser is set back to the logged-in user after being used in the log rows above.
            LocalUser = userlogin.User_Name
            Exit Sub
' Reached through On Error from either branch of the card read or the database work. It shows the
' error number and text, and closes only connections that are still open.
ErrHandle:
            _cardPolling.StopPolling()
            InsrtMSG.Visible = False
            MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
            If pConn.State = ConnectionState.Open Then pConn.Close()
            If WinConn.State = ConnectionState.Open Then WinConn.Close()
        End If

    End Sub

End Class
