Imports System.Data.Odbc

Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    '廣告促銷 - 會員卡促銷作業
    Public Sub IC_Start()
        ' Reads the inserted member card in two blocks, checks the member in the FunCard database
        ' and applies the chosen promotion rule. It then writes the new ticket and point balances
        ' back to the card and logs the grant in the WinGift, PCOIN and FunCard databases. The
        ' rejection paths ahead of the card write change neither the card nor any database; the
        ' only database work before that write is reading.
        Dim status As Boolean
        Dim thisDay, thisMonth, TodayYmd As String
        Dim CardRecord As String = ""
        ' RemTimes stays 0 unless a usage count is read or the birthday rule completes. The
        ' closing message subtracts it from the allowed number of uses.
        RemTimes = 0
        Dim thisYear As String = Trim(Str(Year(Today)))
        thisMonth = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        thisDay = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' From here any runtime error jumps to IC_StartErr, which stops RF polling and closes
        ' whichever connections are open. That includes CDbl on a blank or non-numeric quantity
        ' box, or a failed database call.
        On Error GoTo IC_StartErr
        ' LogTime and LogDay are zero-padded hh:mm:ss and yyyy-mm-dd strings. They serve as the
        ' stamps and keys in the SQL statements below, e.g. hour 9 becomes "09".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Holds the same date as LogDay with no separators, so Val turns it into an eight-digit
        ' number. That number is later passed through Hex and DecByte with width 4 into the card
        ' record.
        TodayYmd = Trim(Str(Year(Today))) & Strings.Right("00" & Trim(Str(Month(Today))), 2) & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        '
        '   讀卡座
        '
        Cardname = ""
        ' The first read takes block F, which the code parses for card kind, branch, issue date
        ' and member number. An "ERROR" reply sends the J command, restarts the RF poller or the
        ' VIP poll timer, whichever is enabled, and ends, so the operator can present the card
        ' again.
        ResData = icWRJLData(Reader, "F", 0, 2 & "," & Asc("F"))
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Only kinds M and O pass this check. Any other character at position 3 is reported as not
        ' a member card, with the same J command and poller restart as a failed read.
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Fields are taken by position. Kind is at 3, the branch code is the four characters from
        ' 4, the issue date is the hex field at 8 decoded by HexDec, and the member number is the
        ' twelve characters from 12.
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4)))
        ' The decoded issue-date digits are cut as four, two and the rest, giving yyyy/mm/dd. If
        ' the result is not a valid date, LogDay is used instead, so the later cardno insert still
        ' gets a date string.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If IsDate(isudate.Text) = False Then
            isudate.Text = LogDay
        End If
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)
        ' The second read takes block R, which holds the balances. Its "ERROR" reply is handled
        ' like the first read's.
        ResData = icWRJLData(Reader, "R", 0, 2 & "," & Asc("R"))
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' A hex byte of FF or 00 at position 3 is rejected as not a VIP card. After those two
        ' checks, the character at that position must also be C, or the same rejection follows.
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Balances are decoded from hex fields. These are store at 4 with length 2, card number at
        ' 6, credit at 9, tickets at 12 and points at 16 with length 3 each, the level character
        ' at 15, the renewal date at 20 and the total at 24.
        kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))
        ' The card number is left-padded with zeros to eight digits, e.g. 345 is shown as
        ' 00000345.
        cardno.Text = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8)
        credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))
        ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))
        level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
        point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
        redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))
        ' This is only a preview using whatever addtick holds. newtick is recomputed from
        ' TicketQTY once the balance check has passed.
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        '
        'DB1 WinGift
        '
        Cardname = ""
        ' The branch lookup opens and closes its own WinGift connection. The promotion writes
        ' reopen WinGift later.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' Cardname is the trimmed branch code followed by the right-most card-number digits,
        ' filling ten characters; e.g. a two-character branch keeps eight digits. It is used as
        ' the card name in the HANDCARD and HANDPOINT rows. When no branch row matches, sbranch is
        ' left as it was and Cardname stays empty.
        If rs.Read Then
            sbranch.Text = rs("branch")
            'IndexID=店碼+卡號(共10位數)
            Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        '
        '   DB2 FunCard
        '
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        ' Looks up the member by the member number read from block F and fills name and birthday.
        ' The birthday later decides the birthday rule.
        SQL = "Select * from member where memberno=?"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
        FunCardRs = FunCardConCom.ExecuteReader
        If FunCardRs.Read Then
            FullName.Text = FunCardRs("fullname")                                       '顯示姓名
            Bday.Text = FunCardRs("birthday")                                           '顯示生日
            ' A class of X marks a locked member. This path and the not-found path below send J
            ' and close the reader but restart no poller, unlike the card-read failures above.
            If FunCardRs("class") = "X" Then                                            '檢查會員資格是否正常
                FunCardRs.Close()
                FunCardCon.Close()
                Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                IcCloseReader()
                MsgBox("查無此會員卡已鎖卡", , "Error")
                Exit Sub
            End If
        Else
            FunCardRs.Close()
            FunCardCon.Close()
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            IcCloseReader()
            MsgBox("查無此會員卡", , "Error")
            Exit Sub
        End If
        FunCardRs.Close()
        FunCardCon.Close()
        '
        '       啟動廣告促銷
        '
        If promono.Text = "" Then
            MsgBox("活動未選,請先選擇活動", , "活動未選")
            ClearData()                                                                 '相當於表單清除默認狀態
            IcCloseReader()                                                             '關閉讀卡座
            Exit Sub
        End If
        ' TicketQTY and PointQTY may be negative to deduct, so both resulting balances must stay
        ' at zero or above. E.g. 5 tickets with TicketQTY -8 gives -3 and the ticket-shortage
        ' message. The point-shortage message shows only when the ticket side is not negative.
        If Val(ticket.Text) + Val(TicketQTY.Text) < 0 Or Val(point.Text) + Val(PointQTY.Text) < 0 Then
            MsgBox(IIf(Val(ticket.Text) + Val(TicketQTY.Text) < 0, "彩票數不足", "點數不足"), , "Error")
            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
            IcCloseReader()
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' From here newtick is the ticket balance the card will hold, e.g. 120 tickets with
        ' TicketQTY 30 gives 150. The cancel paths below put addtick back to 0 and newtick back to
        ' the card's balance.
        addtick.Text = Val(TicketQTY.Text)
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        status = False
        ' WinGift and PCOIN stay open through the chosen rule. Each rule closes them on its own
        ' success or cancel path.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Ban PA selects the birthday-gift rule. Any other value is dispatched on its first
        ' letter, so a Ban starting with P but not equal to PA takes the amount rule.
        If Ban.Text = "PA" Then
            '
            '       生日禮規則
            '
            Dim publicholiday As Integer = 0
            ' publicholiday is fixed at 0 here, so only the month comparison decides. A birthday
            ' outside the current month cancels before anything is written.
            If Month(Bday.Text) <> Month(LogDay) And publicholiday = 0 Then             '會員生日非當月
                Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                IcCloseReader()                                                         '關閉讀卡座
                addtick.Text = 0
                newtick.Text = Val(ticket.Text)
                pConn.Close()
                WinConn.Close()
                MsgBox("本月非壽星", , "Error")
                Exit Sub
            End If
            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            ' The yearly check reads FunCard MEMPROMO rows with promo number 3001 for this member.
            ' Any row dated in the current year refuses the gift, and a message appears for each
            ' such row before the loop ends.
            SQL = "select * from MEMPROMO where  promono='3001' and memberno=? order by date"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
            FunCardRs = FunCardConCom.ExecuteReader
            Do While FunCardRs.Read
                If Year(FunCardRs("date")) = Year(LogDay) Then                          '本年度生日禮已領過
                    status = True
                    Msg.Text = "已取消作業"
                    MsgBox(FunCardRs("vtime") & "本年度生日禮已領取過", , "Error")
                End If
            Loop
            ' Cancels with the displayed quantities restored. No card or database write has
            ' happened yet.
            If status = True Then
                Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                IcCloseReader()                                                         '關閉讀卡座
                addtick.Text = 0
                newtick.Text = Val(ticket.Text)
                FunCardRs.Close()
                FunCardCon.Close()
                WinConn.Close()
                pConn.Close()
                Exit Sub
            End If
            FunCardRs.Close()
            ' The card record carries kind C, store, card number, credit and the new ticket
            ' balance, then N and the points after PointQTY. After those come the character 1,
            ' today's date as a number and the unchanged total. Each number goes through Hex and
            ' then DecByte with its field width, e.g. 150 tickets becomes "96" in a field of width
            ' 3.
            CardRecord = Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & _
                     Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
            ' The card is written before any database change. A NULL or ERROR reply ends here with
            ' no database touched and stops RF polling; ERROR also sets PressSTOP.
            ResData = icWRJLData(Reader, "I", 1, 26 & "," & Asc("I") & "," & CardRecord)
            If ResData = "NULL" Then
                Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                IcCloseReader()                                                         '關閉讀卡座
                FunCardCon.Close()
                pConn.Close()
                WinConn.Close()
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                Exit Sub
            End If
            If ResData = "ERROR" Then
                Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                IcCloseReader()                                                         '關閉讀卡座
                FunCardCon.Close()
                pConn.Close()
                WinConn.Close()
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                _cardPolling.StopPolling()
                PressSTOP = True
                Exit Sub
            End If
            ' From here the card holds the new balance. An exception in the database steps below
            ' goes to IC_StartErr, which does not rewrite the card.
            IcCloseReader()
            ' Inserts the PCOIN cardno row for this store and card on first use, or updates it.
            ' The select's reader is closed before the prepared command runs on the same
            ' connection. The update sets lastticket to newtick and adds PointQTY to lastpoint;
            ' the insert stores newtick and PointQTY as starting values. Strings.Left(LogTime, 5)
            ' keeps hh:mm.
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read = False Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" & LogDay & "','" & _
                      Strings.Left(LogTime, 5) & "','" & kindno.Text & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & _
                      Val(credit.Text) & "','" & Val(newtick.Text) & "',?,'" & isudate.Text & "','" & Val(PointQTY.Text) & "')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("class", level.Text)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            Else
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
            End If
            Pcrs.Close()
            pConnCom.ExecuteNonQuery()
            '
            If CDbl(CoinQTY.Text) > 0 Then
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & _
                      LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                      "C" & "','" & "贈幣" & "','" & Cardname & "','" & Val(0) & "','" & Val(CoinQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
            End If
            '
            If CDbl(TicketQTY.Text) > 0 Then
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & _
                      LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                      "B" & "','" & "Bonus" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','*',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                WinConnCom.ExecuteNonQuery()
                ' Creates today's TEATER row for the branch when the select finds none, so the
                ' bonusout update has a row to add to.
                SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read = False Then
                    SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                End If
                Winrs.Close()
                SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
            End If
            '
            If CDbl(PointQTY.Text) > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                      "P" & "','" & "Point" & "','" & Cardname & "','" & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            ElseIf CDbl(PointQTY.Text) < 0 Then
                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & _
                      "P" & "','" & Cardname & "','" & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            End If
            '
            SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & _
                  LogTime & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," & _
                  "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                  userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','*',?,?,?,?)"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("ticketqty", TicketQTY.Text)
            pConnCom.Parameters.AddWithValue("coinqty", CoinQTY.Text)
            pConnCom.Parameters.AddWithValue("giftqty", GiftQTY.Text)
            pConnCom.Parameters.AddWithValue("pointqty", PointQTY.Text)
            pConnCom.ExecuteNonQuery()
            ' A second MEMPROMO row goes to FunCard with the branch number. The birthday rule's
            ' yearly check reads FunCard MEMPROMO.
            SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "',?,'" & _
                  Val(storeno.Text) & "','" & Val(cardno.Text) & "'," & _
                  "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                  userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & userlogin.Branch_NO & "',?,?,?,?)"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)                            '歷史記錄
            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
            FunCardConCom.Parameters.AddWithValue("ticketqty", TicketQTY.Text)
            FunCardConCom.Parameters.AddWithValue("coinqty", CoinQTY.Text)
            FunCardConCom.Parameters.AddWithValue("giftqty", GiftQTY.Text)
            FunCardConCom.Parameters.AddWithValue("pointqty", PointQTY.Text)
            FunCardConCom.ExecuteNonQuery()
            ' Adds one to qtypromo and cometimes and sets comedate to today. The amount rule adds
            ' to cometimes only.
            SQL = "update MEMBER set qtypromo=qtypromo+'1',cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
            FunCardConCom.ExecuteNonQuery()
            ' A completed birthday grant counts as one use in the closing message.
            RemTimes = 1
            WinConn.Close()
            FunCardCon.Close()
            pConn.Close()
        Else
            ' Rules B and P make the same checks and card write. B checks usage against PCOIN
            ' MEMPROMO through pConn; P checks against FunCard MEMPROMO through FunCardCon. A
            ' first letter matching neither case goes straight to the completion display.
            Select Case Mid(Ban.Text, 1, 1)
                Case "B"
                    '
                    'TIMES 使用次數
                    '
                    If dayonly.Checked Then                                             '單日使用否
                        SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono='" & promono.Text & "' and memberno=?"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        Pcrs = pConnCom.ExecuteReader
                        If Pcrs.Read Then
                            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                            IcCloseReader()                                             '關閉讀卡座
                            addtick.Text = 0
                            newtick.Text = Val(ticket.Text)
                            Pcrs.Close()
                            WinConn.Close()
                            pConn.Close()
                            Msg.Text = "已取消作業"
                            MsgBox("當日已使用過", , "Error")
                            Exit Sub
                        End If
                        Pcrs.Close()
                    End If
                    ' A times value of 0 means no limit. Otherwise the count of earlier uses
                    ' decides: with times 3 and 2 earlier rows, RemTimes becomes 3 and the grant
                    ' goes ahead; with 3 rows it is cancelled. A NULL count leaves RemTimes at 0.
                    If Val(times.Text) <> 0 Then
                        SQL = "select count(*) times from MEMPROMO where promono='" & promono.Text & "' and memberno=?"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        Pcrs = pConnCom.ExecuteReader
                        If Pcrs.Read Then
                            If IsDBNull(Pcrs("times")) = False Then
                                RemTimes = Pcrs("times") + 1
                                If Pcrs("times") >= Val(times.Text) Then
                                    Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                                    IcCloseReader()                                     '關閉讀卡座
                                    addtick.Text = 0
                                    newtick.Text = Val(ticket.Text)
                                    Pcrs.Close()
                                    WinConn.Close()
                                    pConn.Close()
                                    Msg.Text = "已取消作業"
                                    MsgBox("已超過使用次數", , "Error")
                                    Exit Sub
                                End If
                            End If
                            Pcrs.Close()
                        End If
                    End If
                    ' The same card record as the birthday rule, built only after the usage checks
                    ' pass.
                    CardRecord = Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & _
                             Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
                    ResData = icWRJLData(Reader, "I", 1, 26 & "," & Asc("I") & "," & CardRecord)
                    ' Failure handling matches the birthday write: no database change, RF polling
                    ' stopped, and PressSTOP set on ERROR.
                    If ResData = "NULL" Then
                        Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                        IcCloseReader()                                                 '關閉讀卡座
                        FunCardCon.Close()
                        pConn.Close()
                        WinConn.Close()
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        _cardPolling.StopPolling()
                        Exit Sub
                    End If
                    If ResData = "ERROR" Then
                        Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                        IcCloseReader()                                                 '關閉讀卡座
                        FunCardCon.Close()
                        pConn.Close()
                        WinConn.Close()
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        _cardPolling.StopPolling()
                        PressSTOP = True
                        Exit Sub
                    End If
                    IcCloseReader()
                    ' Same cardno insert-or-update as the birthday rule, run after the card write.
                    SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = False Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" & LogDay & "','" & _
                              Strings.Left(LogTime, 5) & "','" & kindno.Text & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & _
                              Val(credit.Text) & "','" & Val(newtick.Text) & "',?,'" & isudate.Text & "','" & Val(PointQTY.Text) & "')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("class", level.Text)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                        pConnCom = New OdbcCommand(SQL, pConn)
                    End If
                    Pcrs.Close()
                    pConnCom.ExecuteNonQuery()
                    '
                    If CDbl(CoinQTY.Text) > 0 Then
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & _
                              LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                              "C" & "','" & "贈幣" & "','" & Cardname & "','" & Val(0) & "','" & Val(CoinQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    '
                    If CDbl(TicketQTY.Text) > 0 Then
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & _
                              LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                              "B" & "','" & "Bonus" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','*',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        WinConnCom.ExecuteNonQuery()
                        SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        Winrs = WinConnCom.ExecuteReader
                        If Winrs.Read = False Then
                            SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        Winrs.Close()
                        SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    '
                    If CDbl(PointQTY.Text) > 0 Then
                        SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                              "P" & "','" & "Point" & "','" & Cardname & "','" & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','*')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.ExecuteNonQuery()
                    ElseIf CDbl(PointQTY.Text) < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & _
                              "P" & "','" & Cardname & "','" & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.ExecuteNonQuery()
                    End If
                    '
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & _
                          LogTime & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," & _
                          "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                          userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','*',?,?,?,?)"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    pConnCom.Parameters.AddWithValue("ticketqty", TicketQTY.Text)
                    pConnCom.Parameters.AddWithValue("coinqty", CoinQTY.Text)
                    pConnCom.Parameters.AddWithValue("giftqty", GiftQTY.Text)
                    pConnCom.Parameters.AddWithValue("pointqty", PointQTY.Text)
                    pConnCom.ExecuteNonQuery()
                    WinConn.Close()
                    pConn.Close()
                Case "P"
                    '
                    '金額規則開始
                    '
                    FunCardCon = New OdbcConnection(FunCardStr)
                    FunCardCon.Open()
                    ' With dayonly checked, a FunCard MEMPROMO row dated today for this promotion
                    ' and member cancels the grant.
                    If dayonly.Checked Then
                        SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono='" & promono.Text & "' and memberno=?"
                        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                        FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                        FunCardRs = FunCardConCom.ExecuteReader
                        If FunCardRs.Read Then
                            Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                            IcCloseReader()                                             '關閉讀卡座
                            addtick.Text = 0
                            newtick.Text = Val(ticket.Text)
                            FunCardRs.Close()
                            FunCardCon.Close()
                            WinConn.Close()
                            Pcrs.Close()
                            pConn.Close()
                            Msg.Text = "已取消作業"
                            MsgBox("當日已使用過", , "Error")
                            Exit Sub
                        End If
                        FunCardRs.Close()
                    End If
                    ' Same limit logic as rule B, but counted from FunCard rows, e.g. times 2 and
                    ' 1 earlier row gives RemTimes 2 and proceeds.
                    If Val(times.Text) <> 0 Then
                        SQL = "select count(*) times from MEMPROMO where promono='" & promono.Text & "' and memberno=?"
                        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                        FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                        FunCardRs = FunCardConCom.ExecuteReader
                        If FunCardRs.Read Then
                            If IsDBNull(FunCardRs("times")) = False Then
                                RemTimes = FunCardRs("times") + 1
                                If FunCardRs("times") >= Val(times.Text) Then
                                    Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                                    IcCloseReader()                                     '關閉讀卡座
                                    addtick.Text = 0
                                    newtick.Text = Val(ticket.Text)
                                    FunCardRs.Close()
                                    FunCardCon.Close()
                                    WinConn.Close()
                                    Pcrs.Close()
                                    pConn.Close()
                                    Msg.Text = "已取消作業"
                                    MsgBox("已超過使用次數", , "Error")
                                    Exit Sub
                                End If
                            End If
                            FunCardRs.Close()
                        End If
                    End If
                    CardRecord = Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & _
                             Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
                    ResData = icWRJLData(Reader, "I", 1, 26 & "," & Asc("I") & "," & CardRecord)
                    ' Besides the handling shared with the other rules, both failure paths here
                    ' also reset addtick and newtick to the card's values.
                    If ResData = "NULL" Then
                        Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                        IcCloseReader()                                                 '關閉讀卡座
                        FunCardCon.Close()
                        pConn.Close()
                        WinConn.Close()
                        addtick.Text = 0
                        newtick.Text = Val(ticket.Text)
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        _cardPolling.StopPolling()
                        Exit Sub
                    End If
                    If ResData = "ERROR" Then
                        Pcoin_Data.ICreader_DATA(Reader, 2 & "," & Asc("J"))
                        IcCloseReader()                                                 '關閉讀卡座
                        addtick.Text = 0
                        newtick.Text = Val(ticket.Text)
                        FunCardCon.Close()
                        pConn.Close()
                        WinConn.Close()
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        _cardPolling.StopPolling()
                        PressSTOP = True
                        Exit Sub
                    End If
                    IcCloseReader()
                    SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = False Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" & LogDay & "','" & _
                              Strings.Left(LogTime, 5) & "','" & kindno.Text & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & _
                              Val(credit.Text) & "','" & Val(newtick.Text) & "',?,'" & isudate.Text & "','" & Val(PointQTY.Text) & "')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("class", level.Text)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',lastpoint=lastpoint+'" & Val(PointQTY.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                        pConnCom = New OdbcCommand(SQL, pConn)
                    End If
                    Pcrs.Close()
                    pConnCom.ExecuteNonQuery()
                    '
                    If CDbl(CoinQTY.Text) > 0 Then
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & _
                              LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                              "C" & "','" & "贈幣" & "','" & Cardname & "','" & Val(0) & "','" & Val(CoinQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    '
                    If CDbl(TicketQTY.Text) > 0 Then
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & _
                              LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                              "B" & "','" & "Bonus" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(TicketQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','*',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        WinConnCom.ExecuteNonQuery()
                        SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        Winrs = WinConnCom.ExecuteReader
                        If Winrs.Read = False Then
                            SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        Winrs.Close()
                        SQL = "update TEATER set bonusout=bonusout+'" & Val(TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    '
                    If CDbl(PointQTY.Text) > 0 Then
                        SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                              "P" & "','" & "Point" & "','" & Cardname & "','" & Val(point.Text) & "','" & Val(PointQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','*')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.ExecuteNonQuery()
                    ElseIf CDbl(PointQTY.Text) < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & _
                              "P" & "','" & Cardname & "','" & Val(point.Text) & "','" & Val(PointQTY.Text) * -1 & "','" & "*')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.ExecuteNonQuery()
                    End If
                    '
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & _
                          LogTime & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," & _
                          "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                          userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','*',?,?,?,?)"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    pConnCom.Parameters.AddWithValue("ticketqty", TicketQTY.Text)
                    pConnCom.Parameters.AddWithValue("coinqty", CoinQTY.Text)
                    pConnCom.Parameters.AddWithValue("giftqty", GiftQTY.Text)
                    pConnCom.Parameters.AddWithValue("pointqty", PointQTY.Text)
                    pConnCom.ExecuteNonQuery()
                    SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "',?,'" & _
                          Val(storeno.Text) & "','" & Val(cardno.Text) & "'," & _
                          "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & _
                          userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & userlogin.Branch_NO & "',?,?,?,?)"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)                    '歷史記錄
                    FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                    FunCardConCom.Parameters.AddWithValue("ticketqty", TicketQTY.Text)
                    FunCardConCom.Parameters.AddWithValue("coinqty", CoinQTY.Text)
                    FunCardConCom.Parameters.AddWithValue("giftqty", GiftQTY.Text)
                    FunCardConCom.Parameters.AddWithValue("pointqty", PointQTY.Text)
                    FunCardConCom.ExecuteNonQuery()
                    ' Rule P raises cometimes and comedate but leaves qtypromo unchanged.
                    SQL = "update MEMBER set cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                    FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                    FunCardConCom.ExecuteNonQuery()
                    WinConn.Close()
                    FunCardCon.Close()
                    pConn.Close()
            End Select
        End If
        ' When an LCD is set, it is cleared with Chr(12) and shows the original and remaining
        ' tickets. Each value is right-aligned in 20 characters after ESC and a two-letter code.
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If
        Msg.Text = "完成作業"
        ' The remaining uses shown are times minus RemTimes, e.g. times 5 with two earlier uses
        ' gives RemTimes 3 and shows 2. With a NULL count RemTimes is 0, so the full times value
        ' shows.
        If Val(times.Text) <> 0 Then
            MsgBox("完成作業,剩餘次數" & Val(times.Text) - RemTimes, , "完成作業")
        Else
            MsgBox("完成作業", , "完成作業")
        End If
        ' Resets the form for the next card once the grant is complete.
        ClearData()
        Exit Sub
' Stops RF polling, hides the insert prompt, shows the error number and text, and closes any
' connection still open. It sends no J command and does not close the reader, and the card may
' already hold the new balance.
IC_StartErr:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, , "error")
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

End Class
