Imports SrCardReader.SrCardReader
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Web
Imports System.Data.Odbc
Imports QRCoder
Imports EZWeb

Partial Public Class eater
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads a VIP RF card and prepares the form to apply the pending ticket change in vticket,
    ''' using either data stored on the card or the card's database record. Block 5 supplies the
    ''' card class, branch code, issue date and member number. Block 6 is then compared with that
    ''' member number to choose a path. SelReader 2 keeps balances on the card and rewrites them
    ''' with a checksum at the end; SelReader 1 reads a card id from another key, confirms it over
    ''' an HTTP JSON call and takes balances from the cardno table. Both paths check lock state,
    ''' ticket sufficiency and the new-card fee, then look up the branch and card kind before
    ''' calling EditPoint.
    ''' </summary>
    Sub RF_Start()
        Dim sp As Boolean
        Dim S, y, m, d, TodayYmd As String
        Dim li, j, i As Integer
        sp = True
        ' LogTime (hh:mm:ss) and LogDay (yyyy-mm-dd) are form-level stamps. LogDay is also the
        ' fallback for any unreadable date below, and both are refreshed again before the write.
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Rfnewcard and debticket are reset here because the new-card branches below set them only
        ' when the fee is charged.
        Rfnewcard = False
        member_no.Text = ""
        card_no.Text = ""
        y = Trim(Str(Year(Today)))
        m = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        d = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        debticket = 0
        ' addtick starts as the requested change, which may be negative. The balance checks add it
        ' to the stored tickets.
        addtick.Text = Val(vticket.Text)
        InsrtMSG.Visible = False
        ' Polling stays stopped while this card is handled. A rejection restarts it only where it
        ' calls _cardPolling.start or re-enables Pollreader.
        _cardPolling.StopPolling()
        ' With no change requested the procedure exits here and polling stays stopped.
        If vticket.Text = 0 Then Exit Sub
        ' RF_Read returns "ERROR" on failure. Otherwise Pcoin_Data.SelData slices the result: the
        ' first argument gives the field's form as used here ("C" for characters, "H" for hex text
        ' fed to HexDec, "A" for a number), followed by position and length.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("請換其他卡或按F8轉兌換券", , "取消")
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        ' Only card classes M and O are accepted; class M also skips the new-card fee later.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
        brano.Text = Pcoin_Data.SelData("C", ResData, 3, 4)
        ' The issue date's four bytes decode to an eight-digit yyyymmdd number, which is split
        ' into yyyy/mm/dd. Anything IsDate rejects becomes today's LogDay.
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) + "/" + Mid(isudate.Text, 5, 2) + "/" + Mid(isudate.Text, 7, 8)
        If IsDate(isudate.Text) = False Then isudate.Text = LogDay
        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)
        ' Member numbers starting with AUS or TMB are refused with the same message as a read
        ' failure.
        If Mid(memberno.Text, 1, 3) = "AUS" Or Mid(memberno.Text, 1, 3) = "TMB" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("請換其他卡或按F8轉兌換券", , "取消")
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Msg.Text = " 卡讀寫有誤請取回卡片"
            MsgBox("請換其他卡或按F8轉兌換券", , "取消")
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        ' If block 6 does not repeat the block 5 member number at offset 34, block 6 is treated as
        ' the card's own wallet record (SelReader 2). If it does repeat it, balances come from the
        ' server and database (SelReader 1).
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            ' A byte 2 of FF or 00 in block 6 makes the card unusable, so it is refused before the
            ' checksum is checked.
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                InsrtMSG.Visible = True
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            ElseIf Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = " 卡讀寫有誤請取回卡片"
                MsgBox("請換其他卡或按F8轉兌換券", , "取消")
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            End If
            ' The checksum starts at 2, adds bytes 2 to 25 and keeps the low 8 bits. Example:
            ' bytes summing to 700 give 702 Mod 256 = 190, so byte 26 must be 190; 255 is also
            ' accepted.
            DataChecksum = 2
            For li = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", ResData, li, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            End If
            ' Tickets are the 3 bytes at position 11. With 30 on the card and addtick -50 the
            ' result is -20, so the card is refused.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) + Val(addtick.Text) < 0 Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            End If
            ' Field positions are: kind 2, store 3-4, card number 5-7, credit 8-10, tickets 11-13,
            ' level 14, points 15-17, flag 18, last date 19-22, total 23-25. The write at the end
            ' uses the same layout.
            kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
            ' The card number is left-padded to 8 digits, so 1234 becomes 00001234.
            cardno.Text = Microsoft.VisualBasic.Right("00000000" + Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
            Flag.Text = Pcoin_Data.SelData("C", ResData, 18, 1)
            redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) + "/" + Mid(redate.Text, 5, 2) + "/" + Mid(redate.Text, 7, 8)
            If IsDate(redate.Text) = False Then redate.Text = LogDay
            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
            newtick.Text = Val(ticket.Text) + Val(addtick.Text)
            ' A flag other than 1 on a non-M card means the new-card fee newticket is due. The
            ' write below stores 1 in this byte, and if the user declines the fee the card is
            ' returned.
            If Val(Flag.Text) <> 1 And kindclass.Text <> "M" Then
                ' DefaultButton2 makes No the default, so pressing Enter declines the fee.
                Result = MsgBox("新卡需扣彩票 " & newticket & " 張", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " 申請新卡")
                If Result = MsgBoxResult.Yes Then
                    If Val(newtick.Text) - newticket < 0 Then
                        connActive = False
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        InsrtMSG.Visible = True
                        If RF_ST Then _cardPolling.start(cbReader)
                        If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                        Exit Sub
                    End If
                Else
                    connActive = False
                    Msg.Text = "請取回卡片"
                    MsgBox("請換其他卡或按F8轉兌換券", , "取消")
                    InsrtMSG.Visible = True
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                    Exit Sub
                End If
                ' The fee is folded into the change. Example: ticket 100, addtick 20 and fee 50
                ' give newtick 70, debticket 50, and addtick 70-100 = -30.
                newtick.Text = Val(newtick.Text) - newticket
                debticket = newticket
                addtick.Text = Val(newtick.Text) - Val(ticket.Text)
                Rfnewcard = True
            End If
            ' On the SelReader 2 path the card itself holds the balances, and it is rewritten
            ' after the checks below.
            SelReader = 2
        Else
            SelReader = 1
        End If
        Select Case SelReader
            Case 1
                ' From here on this handler stays active for the rest of the procedure. On the
                ' SelReader 2 path no handler is set, so errors there go to the caller.
                On Error GoTo errTrap
                ' The card id comes from block 0 of the newViPIDSTR key: the 5 bytes at position
                ' 18, in "HC" form, become card_no.
                ResData = RF_Read(newViPIDSTR, 0, 3)
                ' This failure restarts _cardPolling without checking RF_ST and does not touch
                ' Pollreader.
                If ResData = "ERROR" Then Msg.Text = "請取回卡片" : MsgBox("請換其他卡或按F8轉兌換券", , "取消") : connActive = False : _cardPolling.start(cbReader) : Exit Sub
                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)
                ' Builds the JSON body for the reader.incard method with this booth, card_no and
                ' value 0.
                Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" + userlogin.Booth_No + """,""card_no"":""" + card_no.Text + """,""value"":" + CStr(0) + "}}"
                i = 0
                ' Makes up to 3 attempts. sp is never changed in this procedure, so the attempt
                ' count and CardRD, which may change during DoEvents, end the loop.
                Do While sp = True And CardRD = True And i < 3
                    i = i + 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    ' Sends a synchronous ServerXMLHTTP POST to URL with 10-second resolve,
                    ' connect, send and receive timeouts. The readyState loop keeps the window
                    ' responsive until the state reaches 4 (complete).
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    ' An exstatus of 0 ends the search; any other value waits one second and
                    ' retries. The database lookup after the loop runs whatever the outcome.
                    If Val(vgift_lib.Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit Do
                    Else
                        Msg.Text = "尋找中......"
                        Pcoin_Data.TimeDelay(1000)
                    End If
                Loop
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()
                ' The row must match the member number, card_no and this branch as lastbrano. No
                ' row means the card was not found after the cross-store search.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("@lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader
                If Pcrs.Read() = False Then
                    WinConn.Close()
                    Pcrs.Close() : pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", , "無此卡號")
                    memberno.Text = ""
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                    Exit Sub
                End If
                ' A ban value of "*" marks a locked card.
                If Pcrs("ban") = "*" Then
                    WinConn.Close()
                    Pcrs.Close() : pConn.Close()

                    Msg.Text = "已鎖卡或查無此卡號......."
                    MsgBox("已鎖卡或查無此卡號", , "已鎖卡")
                    memberno.Text = ""
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                    Exit Sub
                End If
                ' The newticket column is the server ticket balance, and the same sufficiency rule
                ' applies as on the card path.
                If Pcrs("newticket") + Val(addtick.Text) < 0 Then
                    WinConn.Close()
                    Pcrs.Close() : pConn.Close()
                    connActive = False
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Msg.Text = "VIP Card" + GLanguage.GLang(userlogin.Area_Loca, "msgremove")
                    Exit Sub
                End If
                Flag.Text = "1"
                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Microsoft.VisualBasic.Right("00000000" + Trim(Str(Pcrs("cardno"))), 8)
                ' The displayed credit is newcredit plus newbonus.
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                ' Point values above 100000 are shown as 0.
                If Val(point.Text) > 100000 Then point.Text = 0
                If IsDate(Pcrs("lastdate")) = True Then
                    ' A valid lastdate is reformatted as yyyy-mm-dd; otherwise today's date is
                    ' used.
                    redate.Text = Trim(Str(Year(Pcrs("lastdate")))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Pcrs("lastdate")))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs("lastdate")))), 2)
                Else
                    redate.Text = LogDay
                End If
                total.Text = Pcrs("amount")
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                ' On this path the fee applies only when all of these hold: the card belongs to
                ' this branch's serial, it is not class M, it is flagged newcard "*", and its
                ' tickets, credit plus bonus, and amount are all zero. The fee arithmetic matches
                ' the SelReader 2 path.
                If userlogin.Branch_SerNO = Pcrs("storeno") And kindclass.Text <> "M" And Pcrs("newcard") = "*" Then
                    If Pcrs("newticket") = 0 And Pcrs("newcredit") + Pcrs("newbonus") = 0 And Pcrs("amount") = 0 Then
                        Result = MsgBox("新卡需扣彩票 " & newticket & " 張", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, " 申請新卡")
                        If Result = MsgBoxResult.Yes Then
                            If Val(newtick.Text) - newticket < 0 Then
                                connActive = False
                                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                                InsrtMSG.Visible = True
                                Pcrs.Close() : pConn.Close()
                                WinConn.Close()
                                If RF_ST Then _cardPolling.start(cbReader)
                                If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                                Exit Sub
                            End If
                            Rfnewcard = True
                        Else
                            connActive = False
                            Msg.Text = "請取回卡片"
                            MsgBox("請換其他卡或按F8轉兌換券", , "取消")
                            InsrtMSG.Visible = True
                            Pcrs.Close() : pConn.Close()
                            WinConn.Close()
                            If RF_ST Then _cardPolling.start(cbReader)
                            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                            Exit Sub
                        End If
                        newtick.Text = Val(newtick.Text) - newticket
                        debticket = newticket
                        addtick.Text = Val(newtick.Text) - Val(ticket.Text)
                        Rfnewcard = True
                    End If
                End If
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()

            ' SelReader 2 needs no lookup here, because its fields were already filled from block
            ' 6.
            Case 2
        End Select
        Cardname = ""
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read() = True Then
            sbranch.Text = rs("branch")
            ' Cardname is the trimmed branch code followed by the card number, cut from the right
            ' so the two total 10 characters. A 4-character code keeps the last 6 digits.
            Cardname = Trim(brano.Text) + Microsoft.VisualBasic.Right("0000000" + Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Checks the card again by number and store. Val strips the padding, so 00001234 is sent
        ' as 1234. A missing row is not treated as an error.
        SQL = "select * from cardno where cardno=? and storeno=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
        pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read() = True Then
            If Pcrs("ban") = "*" Then
                Pcrs.Close() : pConn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            End If
            ' Only cardkind C passes; other kinds are refused with the secondary-card message.
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close() : pConn.Close()
                MsgBox("附屬卡無法使用", , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If RF_ST Then _cardPolling.start(cbReader)
                If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            End If
        End If

        Pcrs.Close() : pConn.Close()
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' TodayYmd holds the date as yyyymmdd digits so it can be stored as a 4-byte number.
        TodayYmd = Trim(Str(Year(Today))) + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Only a card-held wallet is rewritten; on the SelReader 1 path the balances stay on the
        ' server.
        If SelReader = 2 Then
            ' The bytes are written as comma-separated decimals: kind "C" is 67, level "N" is 78,
            ' and Asc(1) gives 49, the character "1" that the flag check reads. The leading 02
            ' fills position 1, so the checksum over positions 2 to 25 covers the same fields as
            ' on reading.
            S = "02," & CStr(Asc("C")) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & CStr(Asc("N")) & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & CStr(Asc(1)) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))

            DataChecksum = 2
            For j = 2 To 25
                DataChecksum = DataChecksum + Pcoin_Data.SelData("A", S, j, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            ' The string actually written drops the 02 prefix and ends with the checksum and five
            ' zero bytes.
            S = CStr(Asc("C")) & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & CStr(Asc("N")) & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & CStr(Asc(1)) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text))) & "," & CStr(DataChecksum) & ",0,0,0,0,0"

            ' Any result other than "OK" is a write failure. Polling is stopped without a restart,
            ' and EditPoint is skipped.
            ResData = RF_Write(ViPIDSTR, 6, S)
            If ResData <> "OK" Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If
        End If
        ' EditPoint is reached only after every check and any card write have passed.
        EditPoint()
        GoTo exitsub
' Reached from errors raised after the handler is set: it stops polling, shows the error number
' and text, and closes whichever connection is still open.
errTrap:
        _cardPolling.StopPolling()
        MsgBox(Err.Number & Err.Description, , "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
exitsub:
    End Sub

End Class
