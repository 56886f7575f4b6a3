' Clears the ticket, credit, point and accumulated-amount balances of a member card, and records
' the clearing in the databases. RF_Zero reads blocks 5 and 6 from the RFID reader and checks the
' card kind, the member prefix and the checksum. It then takes one of two paths: balances stored
' in block 6 of the card (SelReader 2), or balances held server-side (SelReader 1), which are
' found by posting a reader.incard request and querying the PCOIN cardno table. The card path
' writes a zeroed block 6 back to the card before any database is touched. Both paths then log
' each positive balance and zero the matching cardno rows, and the err label closes whichever
' shared connections are still open.
Imports System.Data.Odbc
Imports ALDERIX.vgift_lib

Partial Public Class csocombocard
    Inherits System.Windows.Forms.Form

#Region "RFID"
    ''' <summary>
    ''' Runs the whole clearing in one pass with card polling stopped. Polling is restarted only
    ''' when the first read of block 5 fails, so later exits leave it stopped. The fields filled
    ''' here (ticket, credit, point, total) drive both the log rows and the e* result fields.
    ''' </summary>
    Public Sub RF_Zero()
        Dim datadd As String
        Dim datamm As String
        Dim dataff As String
        Dim datayyyy As String
        Dim RDRDAT As String
        Dim i, n, k As Integer
        Dim rcardno As String
        Dim searching As Boolean = True

        On Error GoTo err
        ' datayyyy, datamm and datadd are built but only dataff is used below, when the clearing
        ' date is written to the card.
        datayyyy = Trim(Str(Year(Today)))
        datamm = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        datadd = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' Today as yyyymmdd digits, with month and day left-padded to two digits (month 3 becomes
        ' "03"). This is the form later written as four bytes into the card's date field.
        dataff = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        InsrtMSG.Visible = False

        _cardPolling.StopPolling()

        ' Block 5 holds the card kind (offset 2), the branch number (offset 3, 4 chars), the issue
        ' date (offset 7, 4 hex bytes) and the 12-character member number (offset 11).
        ResData = RF_Read(ViPIDSTR, 5, 3) '卡片讀取

        ' A failed read restarts whichever listeners are enabled (RFID via RF_ST, VIP via VIP_ST),
        ' so the form goes back to waiting for a card.
        If ResData = "ERROR" Then
            connActive = False
            If RF_ST = True Then
                _cardPolling.start(cbReader) 'RFID監聽
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True 'VIP監聽
            End If
            Exit Sub
        End If

        ' Only kinds "M" and "O" go any further. connActive is cleared on every rejection below.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 2, 1) <> "O" Then
            connActive = False
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgnotvip")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 3, 4))
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 7, 4)))
        ' The issue date is stored as a decimal yyyymmdd number and is reshaped to yyyy/mm/dd. If
        ' the result is not a valid date, it is replaced by the reload date later.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)

        memberno.Text = Pcoin_Data.SelData("C", ResData, 11, 12)

        If kindclass.Text <> "O" And kindclass.Text <> "M" Then
            connActive = False
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' Characters 2-3 of the member number must be "NR" or "0R".
        If Mid(memberno.Text, 2, 2) <> "NR" And Mid(memberno.Text, 2, 2) <> "0R" Then
            connActive = False
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' In area "T", operators who are not supervisors are limited further to "NR" members.
        ' Supervisors and other areas accept both prefixes.
        If userlogin.Area_Loca = "T" Then
            If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then
                If Mid(memberno.Text, 2, 2) <> "NR" Then
                    connActive = False
                    Msg.Text = "限Funcard使用"
                    MsgBox("限Funcard使用", vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            End If
        End If

        ' Block 6 carries the balances: kind at 2, store at 3-4, card number at 5-7, credit at
        ' 8-10, ticket at 11-13, level at 14, point at 15-17, flag at 18, reload date at 19-22,
        ' total at 23-25, checksum at 26, and a member number at 34.
        ResData = RF_Read(ViPIDSTR, 6, 3)
        If ResData = "ERROR" Then
            connActive = False
            Exit Sub
        End If

        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "C" Then
            connActive = False
            Msg.Text = "限Funcard使用"
            MsgBox("限Funcard使用", vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' A member number in block 6 that differs from block 5 means the balances live on the card
        ' (SelReader 2). A matching one routes to the server-backed lookup (SelReader 1).
        If memberno.Text <> Pcoin_Data.SelData("C", ResData, 34, 12) Then
            ' A first data byte of FF or 00 is treated as an unwritten or bad block and rejected
            ' before the checksum is tried.
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "FF" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            If Pcoin_Data.SelData("H", ResData, 2, 1) = "00" Then
                connActive = False
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                Exit Sub
            End If
            ' The checksum is 2 plus bytes 2 through 25, modulo 256. For example, bytes summing to
            ' 700 give 702 mod 256 = 190, which must equal byte 26. A stored 255 is also accepted.
            DataChecksum = 2
            For i = 2 To 25
                DataChecksum += Pcoin_Data.SelData("A", ResData, i, 1)
            Next
            DataChecksum = DataChecksum Mod 256
            If Pcoin_Data.SelData("A", ResData, 26, 1) <> DataChecksum And Pcoin_Data.SelData("A", ResData, 26, 1) <> 255 Then
                connActive = False
                Msg.Text = "Checksum error"
                Exit Sub
            End If

            ' A card with no tickets is rejected, so this path only clears cards holding tickets.
            If Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))) <= 0 Then
                Msg.Text = "無彩票數"
                MsgBox("無彩票數", vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            kindno.Text = Pcoin_Data.SelData("C", ResData, 2, 1)
            storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 3, 2))
            ' The card number is left-padded to eight digits, so 1234 becomes "00001234".
            cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 5, 3)))), 8)
            credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 3))
            ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 11, 3))
            level.Text = Pcoin_Data.SelData("C", ResData, 14, 1)
            point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 15, 3)))
            Flag.Text = Pcoin_Data.SelData("C", ResData, 18, 1)
            redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 19, 4)))
            redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)

            ' Falls back to the reload date when the issue date from block 5 did not form a valid
            ' date.
            If IsDate(isudate.Text) = False Then
                isudate.Text = redate.Text
            End If

            total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 23, 3))
            ' addtick is the negated ticket count and newtick is therefore always 0. For example,
            ' ticket 350 gives addtick -350 and newtick 0.
            addtick.Text = -1 * Val(ticket.Text)
            newtick.Text = Val(ticket.Text) + Val(addtick.Text)

            SelReader = 2
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' Val strips the zero padding, so "00001234" is matched as 1234. A banned card ("*")
            ' or a card kind other than "C" stops the clearing. A card with no row passes through.
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read = True Then
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Exit Sub
                End If
                If Pcrs("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Exit Sub
                End If
            End If

            Pcrs.Close()
            pConn.Close()

        Else
            SelReader = 1
        End If

        Select Case SelReader
            Case 1 '虛擬機

                On Error GoTo err

                ' Block 0 of the second reader supplies the card_no used by both the reader.incard
                ' request and the database lookup.
                ResData = RF_Read(newViPIDSTR, 0, 3)

                If ResData = "ERROR" Then
                    connActive = False
                    If RF_ST = True Then
                        _cardPolling.start(cbReader) 'RFID監聽
                    End If
                    If VIP_ST = True Then
                        PressSTOP = False
                        Pollreader.Enabled = True 'VIP監聽
                    End If
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlow")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlow"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub

                End If

                card_no.Text = Pcoin_Data.SelData("HC", ResData, 18, 5)
                ' Builds {"method":"reader.incard","data":{"mach_no":"Booth<booth
                ' no>","card_no":"<card_no>","value":0}} for the HTTP endpoint in URL.
                Txt_Str = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "reader.incard" & Chr(34) & ",""data"":{""mach_no"":""" &
                              "Booth" & userlogin.Booth_No & Chr(34) & "," & Chr(34) & "card_no" & Chr(34) &
                              ":" & Chr(34) & card_no.Text & Chr(34) & "," &
                              Chr(34) & "value" & Chr(34) & ":" & 0 & "}}"

                n = 0
                ' searching is never cleared inside the loop. The loop ends on an exstatus of 0,
                ' when CardRD turns false, or after three attempts. In every case execution
                ' continues to the database lookup.
                Do While searching = True And CardRD = True And n < 3
                    n += 1
                    Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()

                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    ' The four timeouts are resolve, connect, send and receive, each 10 seconds.
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", URL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    ' readyState 4 means the response is complete. DoEvents keeps the form
                    ' responsive while waiting.
                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop

                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    If Val(Json("exstatus", JSONString)) = 0 Then
                        _cardPolling.StopPolling()
                        Exit Do
                    Else
                        Msg.Text = "尋找中......"
                    End If
                    ' Waits one second between failed attempts.
                    Pcoin_Data.TimeDelay(1000)
                Loop

                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()

                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()

                ' OdbcCommand binds "?" markers by position, not by name, so the AddWithValue
                ' calls must keep the order memberno, card_no, lastbrano. The update further down
                ' depends on the same three values.
                SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
                pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
                Pcrs = pConnCom.ExecuteReader

                If Pcrs.Read = False Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("請確認該卡號是否已鎖卡或查無此卡號", vbOKOnly, "無此卡號")
                    memberno.Text = ""
                    Exit Sub
                End If

                ' Rejects a card only when it has no tickets and its credit plus bonus is also not
                ' positive. Either kind of balance is enough to continue.
                If Pcrs("newticket") <= 0 And (Pcrs("newcredit") + Pcrs("newbonus")) <= 0 Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "無彩票數及點數"
                    MsgBox("無彩票數及點數", vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If

                If Pcrs("ban") = "*" Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Msg.Text = "已鎖卡"
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If

                RF_only = True
                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                ' Credit shown and cleared is the sum of both balances, for example newcredit 100
                ' and newbonus 20 give 120.
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                ' The server path formats the last date as yyyy-mm-dd, unlike the yyyy/mm/dd used
                ' for card data.
                redate.Text = Trim(Str(Year(Pcrs("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Pcrs("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Pcrs("lastdate")))), 2)
                total.Text = Pcrs("amount")
                addtick.Text = -1 * Val(ticket.Text)
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)

                Pcrs.Close()
                pConn.Close()
                WinConn.Close()

            Case 2 '讀卡機

        End Select

        If SelReader = 2 Then

            ' Lays out a zeroed block 6 in the same positions as the read: kind "C" (67), store,
            ' card number, zero credit, zero ticket, level "N" (78), zero point, flag "1" (Asc(1)
            ' gives 49), today's date and zero total. The leading "02" only shifts entries so the
            ' checksum loop uses the same indexes as the read-side check.
            RDRDAT = "02" & "," & Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(dataff))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0)))

            ' Same rule as the read-side check: 2 plus entries 2 through 25, modulo 256.
            DataChecksum = 2
            For k = 2 To 25
                DataChecksum += Pcoin_Data.SelData("A", RDRDAT, k, 1)
            Next
            DataChecksum = DataChecksum Mod 256

            ' The payload written to the card drops the leading "02" entry and appends the
            ' checksum plus five zero padding entries.
            RDRDAT = Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(dataff))) & "," & Pcoin_Data.DecByte(3, Hex(Val(0))) & "," & DataChecksum & ",0,0,0,0,0"

            ' The card is written before any database change, so a failed write leaves every table
            ' untouched.
            ResData = RF_Write(ViPIDSTR, 6, RDRDAT)
            If ResData <> "OK" Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If

        End If

        ' Combines branch number and card number into ten characters. Branch "B001" with card
        ' number 1234 gives Right("00000001234", 6) = "001234", so the result is "B001001234".
        rcardno = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()


        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        rcardno = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        ' Looks up the branch display name. If no row is found, sbranch keeps its previous text.
        SQL = "select * from branch where brano=?"

        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        rs = WinConnCom.ExecuteReader

        If rs.Read Then
            sbranch.Text = rs("branch")
            rcardno = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()

        ' OldCardname keeps the composite number on the form after clearing.
        OldCardname = rcardno

        If SelReader = 1 Then
            If Val(ticket.Text) > 0 Then
                ' A ticket balance is logged as a "DE" row: fntick holds the old count, addtick
                ' its negation (350 and -350), and ban is "*". The three "?" values are cardno,
                ' user and memberno, in that order.
                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values " &
                      "('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "IC卡彩票數清除" & "','" & "T" & "','" & "彩票" & "',?,'" & Val(ticket.Text) & "','" & -1 * Val(ticket.Text) & "',?,'" & "*" & "',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("cardno", rcardno)
                WinConnCom.Parameters.AddWithValue("user", vgift_lib.tTransfer(userlogin.User_Name))
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            ' Zeroes every balance column of the server-side row in the PCOIN database, keyed
            ' exactly like the lookup above.
            SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(0) & "',newcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "',newbonus='0' where  memberno=? and card_no=? and lastbrano=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("card_no", card_no.Text)
            pConnCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)
            pConnCom.ExecuteNonQuery()
            pConn.Close()

            WinConn.Close()

            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            ' Applies the same zeroing to the FunCard database, after the other two connections
            ' are closed.
            SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(0) & "',newcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "',newbonus='0' where  memberno=? and card_no=? and lastbrano=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
            FunCardConCom.Parameters.AddWithValue("card_no", card_no.Text)
            FunCardConCom.Parameters.AddWithValue("lastbrano", userlogin.Branch_NO)

            FunCardConCom.ExecuteNonQuery()
            FunCardCon.Close()

        Else

            ' The card path writes one "DE" log row per positive balance. Tickets go to HANDCARD
            ' through WinConn, and credit, points and total go to HANDCREDIT, HANDPOINT and
            ' HANDMONEY through pConn.
            If Val(ticket.Text) > 0 Then
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,memberno) values " &
                      "('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "IC卡彩票數清除" & "','" & "T" & "','" & "彩票" & "',?,'" & Val(ticket.Text) & "','" & -1 * Val(ticket.Text) & "',?,'" & "*" & "',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("cardno", rcardno)
                WinConnCom.Parameters.AddWithValue("user", vgift_lib.tTransfer(userlogin.User_Name))
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If

            If Val(credit.Text) > 0 Then
                SQL = "insert into HANDCREDIT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values " &
                       "('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "代幣儲值清除" & "','" & "C" & "','" & "儲值" & "',?,'" & Val(credit.Text) & "','" & -1 * Val(credit.Text) & "',?,'" & "*" & "')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("cardno", rcardno)
                pConnCom.Parameters.AddWithValue("user", vgift_lib.tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If

            If Val(point.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values " &
                       "('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "回餽點數清除" & "','" & "P" & "','" & "點數" & "',?,'" & Val(point.Text) & "','" & -1 * Val(point.Text) & "',?,'" & "*" & "')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("cardno", rcardno)
                pConnCom.Parameters.AddWithValue("user", vgift_lib.tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If

            If Val(total.Text) > 0 Then
                SQL = "insert into HANDMONEY (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban) values " &
                       "('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "DE" & "','" & "累計金額清除" & "','" & "M" & "','" & "金額" & "',?,'" & Val(total.Text) & "','" & -1 * Val(total.Text) & "',?,'" & "*" & "')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("cardno", rcardno)
                pConnCom.Parameters.AddWithValue("user", vgift_lib.tTransfer(userlogin.User_Name))
                pConnCom.ExecuteNonQuery()
            End If

            ' Whether a row exists decides between creating a zeroed row (with kind, class, member
            ' number and issue date from the card) and zeroing the existing row.
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"

            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader

            If Pcrs.Read = False Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values " &
                    "('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(0) & "','" & Val(0) & "','" & Val(0) & "',?,?)"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                pConnCom.Parameters.AddWithValue("class", level.Text)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("issuedate", isudate.Text)
            Else
                ' The update also clears avlcredit and stores the card's member number on the row.
                SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',memberno=?,lastticket='" & Val(0) & "',lastcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "',avlcredit='0' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            End If
            ' The reader must be closed before the prepared command runs, because ADO.NET does not
            ' allow another command on a connection that still has an open reader.
            Pcrs.Close()
            pConnCom.ExecuteNonQuery()
            pConn.Close()

            WinConn.Close()


            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            ' The FunCard update clears the same columns except avlcredit. Being an update, it
            ' changes nothing when that database has no row for the card.
            SQL = "update CARDNO set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',memberno=?,lastticket='" & Val(0) & "',lastcredit='" & Val(0) & "',lastpoint='" & Val(0) & "',amount='" & Val(0) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
            FunCardConCom.ExecuteNonQuery()

            FunCardCon.Close()
        End If


        ' ticket, credit, point and total still hold the values read before clearing, so the e*
        ' fields show what was removed.
        eticket.Text = ticket.Text
        ecredit.Text = credit.Text
        epoint.Text = point.Text
        etotal.Text = total.Text

        Msg.Text = "歸零完成請取回卡片"

        ' Turns off Button5 and turns on Button8 once the clearing has completed.
        Button5.Enabled = False
        Button8.Enabled = True

        Exit Sub

' Any runtime error stops polling, hides the prompt and shows the error number with its
' description.
err:

        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, vbOKOnly, "error")

        ' Closes only the connections still open, since the error can occur before, between or
        ' after any of them is opened.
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

#End Region

End Class
