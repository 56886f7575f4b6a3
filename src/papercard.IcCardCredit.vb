' Credits paper tickets tallied on the form onto a member's IC card, then records the credit in
' two ODBC databases. Button12_Click stamps LogDay and LogTime, shows the card prompt and starts
' or restarts card polling. IC_Start relies on those two values, so the click must run first.
' IC_Start checks the work month and reads two blocks from the card, rejecting wrong card kinds.
' It then checks the cardno table for a banned or non-primary card, writes the raised ticket count
' back to the card, and updates cardno, TEATER and HANDCARD. Finally it shows old and new counts
' on the LCD and resets the form.
Imports System.Data.Odbc
Imports Microsoft.Win32
Partial Public Class papercard
    Inherits System.Windows.Forms.Form

    Sub IC_Start()

        ' Month and day are zero-padded to two digits: month 3 gives "003", and Right 2 keeps
        ' "03".
        YY = Trim(Str(DateAndTime.Year(Today)))
        MM = Strings.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2)
        DD = Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' Credits are refused unless the open work month in Workmon equals today's year/month in
        ' the same "YYYY/MM" form.
        If Workmon <> YY & "/" & MM Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), , GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        End If
        Dim workdate As String = Trim(Str(DateAndTime.Year(Today))) & Strings.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' The ticket amount to add is captured from the paper total before any card access, and
        ' every later sum uses addtick.
        addtick.Text = Paper_total.Text
        Dim IC_ID As String = ""
        ' Each read-failure branch below does the same reset: it sends "2,74" to the reader,
        ' restarts RF polling when RF_ST is set, and re-enables Pollreader when VIP_ST is set, so
        ' another card can be presented.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' The first block must hold "M" or "O" at offset 3, and that character is shown in
        ' kindclass.
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4)) '會員編號
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4))) '發行日期
        ' A digit string of the form YYYYMMDD is reshaped into YYYY/MM/DD by cutting at positions
        ' 1, 5 and 7.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12) '會員卡號
        ResData = icWRJLData(Reader, "R", 0, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' In the second block, the byte at offset 3 is rejected as hex "FF" or "00", and must
        ' otherwise be the character "C".
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror") '資料有誤
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror")) '非本公司之VIP卡
            Exit Sub
        End If
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror") '資料有誤
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror")) '非本公司之VIP卡
            Exit Sub
        End If
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then '檢查是否為工作卡
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror") '資料有誤
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), , GLang(userlogin.Area_Loca, "msgerror")) '非本公司之VIP卡
            Exit Sub
        End If
        kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1) '卡片種類
        storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2)) '店號
        ' The card number is padded to eight digits, so 1234 becomes "00001234".
        cardno.Text = Strings.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8) '卡號
        credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3)) '點數
        ticket.text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3)) '券數

        level.text = Pcoin_Data.SelData("C", ResData, 15, 1) '等級
        point.text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3))) '級別有效點數
        redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4))) '最近充點日期
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3)) '最近充點數
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' A card with no row here is allowed through, because it is treated as new and inserted
        ' later.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then '檢查卡片是否是停用卡
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), , GLang(userlogin.Area_Loca, "msgerror")) '此卡已停用
                Pollreader.Enabled = True
                Exit Sub
            End If
            ' A card whose cardkind is anything but "C" is refused as a secondary card.
            If Pcrs("cardkind") <> "C" Then '檢查卡片是否是附屬卡(強制)
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", , GLang(userlogin.Area_Loca, "msgerror")) '附屬卡無法使用
                connActive = False : Pollreader.Enabled = True
                Exit Sub
            End If
        End If
        Pcrs.Close()
        pConn.Close()


        ' New ticket count is the card's count plus the paper total: 150 on the card plus 30 added
        ' gives 180.
        newtick.Text = Val(ticket.Text) + Val(addtick.Text)
        ' The payload lists decimal byte values in the same order and widths as the offsets read
        ' above: kind 1 at offset 3, store 2 at 4, card 3 at 6, credit 3 at 9, tickets 3 at 12,
        ' level 1 at 15, points 3 at 16, one byte at 19, date 4 at 20, total 3 at 24. The level is
        ' always written as "N", the byte at offset 19 as Asc(1) = 49, and the date field gets
        ' today's workdate.
        tempStr = Asc("C") & "," & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & "," & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & "," & Asc("N") & "," & Pcoin_Data.DecByte(3, Hex(Val(point.Text))) & "," & Asc(1) & "," & Pcoin_Data.DecByte(4, Hex(Val(workdate))) & "," & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
        ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & tempStr)
        ' A "NULL" result ends silently after closing the reader, while "ERROR" also sends the
        ' reset command and sets PressSTOP.
        If ResData = "NULL" Then IcCloseReader() : Exit Sub
        If ResData = "ERROR" Then '檢查寫入機能是否異常
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            IcCloseReader()
            PressSTOP = True : Exit Sub
        End If
        IcCloseReader()
        ' IC_ID is the branch code followed by the card number, padded so the whole is ten
        ' characters: branch "AB" and card 1234 give "AB00001234".
        IC_ID = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            sbranch.Text = rs("branch")
            IC_ID = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        ' Whether a cardno row exists decides between an insert and an update. The reader is
        ' closed before another command runs on the same connection.
        Dim newCard As Boolean = Not Pcrs.Read
        If newCard Then
            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Strings.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.text) & "','" & Val(total.text) & "','" & Val(credit.text) & "','" & Val(newtick.Text) & "',?,?)"
        Else
            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Strings.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        End If
        Pcrs.Close()
        pConnCom = New OdbcCommand(SQL, pConn)
        ' ODBC binds "?" placeholders by position, not by name, so these four must be added in the
        ' order their placeholders appear in the insert.
        If newCard Then
            pConnCom.Parameters.AddWithValue("@cardkind", kindno.Text)
            pConnCom.Parameters.AddWithValue("@class", level.text)
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("@issuedate", isudate.Text)
        End If
        pConnCom.ExecuteNonQuery()
        ' At most one TEATER row per day and booth is expected, and it is created here when
        ' missing so the following update has a row to change.
        SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Booth_No & "' order by logbrano,date"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        If Not Winrs.Read Then
            SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Booth_No & "');" : WinConnCom = New OdbcCommand(SQL, WinConn) : WinConnCom.ExecuteNonQuery()
        End If
        Winrs.Close()
        ' The day's reissue total grows by the paper total, and newticket gets zero added.
        SQL = "update TEATER set reissue=reissue+'" & Val(Paper_total.Text) & "',newticket=newticket+'" & 0 & "' where date='" & LogDay & "' and logbrano='" & userlogin.Booth_No & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()
        ' The log row stores the card's ticket count before the credit as fntick and the amount
        ' added as addtick.
        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,ban,machine,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "FA" & "','" & "補登兌換券" & "','" & "T" & "','" & "彩票保管卡" & "',?,'" & Val(ticket.Text) & "','" & Val(Paper_total.Text) & "',?,'" & "*" & "','" & "補登會員兌換券" & "',?)"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@cardno", IC_ID)
        WinConnCom.Parameters.AddWithValue("@user", tTransfer(LocalUser) & "")
        WinConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()
        pConn.Close()
        ' The LCD is cleared with Chr(12), then two lines are sent, each with the count
        ' right-aligned in 20 characters.
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Strings.Right(Space(20) & Trim(Str(ticket.Text)), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & Trim(Str(newtick.Text)), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If
        Msg.Text = GLang(userlogin.Area_Loca, "msgdone")
        MsgBox(GLang(userlogin.Area_Loca, "msgdone"), , GLang(userlogin.Area_Loca, "msgend"))
        ' The grid and paper total are cleared and LocalUser goes back to the logged-in user, so
        ' the next credit starts from empty.
        Grid2.Rows.Clear()
        Paper_total.Text = 0
        LocalUser = userlogin.User_Name
        ClearData()


    End Sub
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' A zero paper total means nothing to credit, so no prompt or polling starts.
        If Paper_total.Text = 0 Then Exit Sub
        ' LogTime is HH:MM:SS and LogDay is YYYY-MM-DD. IC_Start writes Left(LogTime, 5), the
        ' HH:MM part, into cardno.
        LogTime = Strings.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        InsrtMSG.Visible = True
        FirstVip = False
        InsrtMSG.Text = "請放上會員卡"
        If VIP_ST Then
            PressSTOP = False
            Pollreader.Enabled = True
        End If
        ' Without a polling object, only the prompt and the Pollreader timer are set up.
        If _cardPolling Is Nothing Then
            Exit Sub
        End If
        ' A poller that is already running is stopped before it is started again on cbReader.
        If _cardPolling.isBusy Then
            _cardPolling.StopPolling()
            _cardPolling.start(cbReader)
        Else
            _cardPolling.start(cbReader)
        End If


    End Sub
End Class
