Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic

Partial Public Class memberpromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a member IC card in two blocks and checks its kind bytes. It then looks the member up
    ''' and applies the selected promotion according to the first letters of Ban.Text. The card is
    ''' rewritten with the new ticket and point balances before any database row is added, so the
    ''' database only records grants whose card write came back without "NULL" or "ERROR". Most
    ''' rejection paths send the reader command "2," &amp; 74, close what they opened and exit.
    ''' </summary>
    Sub IC_Start()
        Dim IState As Boolean
        Dim thisDay, thisMonth, TodayYmd As String
        Dim CardRecord As String = ""
        ' RemTimes starts at zero on every call. The limit check sets it to the prior use count
        ' plus one, and the birthday path sets it to 1. The completion message subtracts it from
        ' times.Text.
        RemTimes = 0
        Dim thisYear As String = Trim(Str(DateAndTime.Year(Today)))
        thisMonth = VB.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2)
        thisDay = VB.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' From here on, any runtime error jumps to ErrPart. That includes ODBC failures and CDbl
        ' on a non-numeric quantity box. This can happen after the card has already been
        ' rewritten, because the database writes come after the card write.
        On Error GoTo ErrPart
        ' Each part is padded to two digits with Right("00" & n, 2), so 9 becomes "09". Trim
        ' removes the leading space that Str puts before positive numbers. The result is
        ' "HH:mm:ss", and its first five characters are later stored as the last time.
        LogTime = VB.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        ' LogDay is the "yyyy-MM-dd" text stamped on every inserted row. It is also the parse
        ' target for the month and year comparisons further down.
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & VB.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & VB.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' This is the same date with no separators, yyyyMMdd. It goes through Val and Hex to
        ' become the 4-byte date field in the rewritten card record.
        TodayYmd = Trim(Str(DateAndTime.Year(Today))) & VB.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & VB.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)

        ' Cardname is rebuilt only when the branch lookup below finds a row. If it finds none, the
        ' HANDCARD, HANDPOINT and SUBPOINT rows get an empty card name.
        Cardname = ""
        ' This reads the card's first block. The returned string is sliced by Pcoin_Data.SelData
        ' by position and length: "C" takes the field as characters and "H" as hex text.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        ' On a failed read, the card is handed back with the reader command also used by the other
        ' rejection paths. Polling is then re-armed so the next card can be detected.
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            ' RF_ST restarts the polling object on cbReader. In the next line, the single-line If
            ' also guards the statement after the colon, so both the PressSTOP reset and the timer
            ' restart depend on VIP_ST.
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        ' The kind character at position 3 of the first block must be "M" or "O". Any other value,
        ' including a blank card, is rejected before the member number is read.
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))
        ' The four bytes at position 8 go through HexDec and are then cut as yyyy/mm/dd. Mid(...,
        ' 7, 8) simply takes whatever follows position 7.
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4)))
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        ' If the decoded issue date does not parse, today's LogDay is used instead, so the cardno
        ' insert never gets an unparsable issue date.
        If IsDate(isudate.Text) = False Then isudate.Text = LogDay
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)
        ' This reads the second block, which holds the balances. It is only attempted after the
        ' first block passed the "M"/"O" check.
        ResData = icWRJLData(Reader, "R", 0, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        ' The byte at position 3 of this block is rejected when it is "FF" or "00", and also when
        ' it is not the character "C". All three cases give the same not-VIP message.
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        Else
            If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            Else
                If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    If RF_ST = True Then _cardPolling.start(cbReader)
                    If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
                    Exit Sub
                Else
                    ' The offsets used here are 3, 4, 6, 9, 12, 15, 16, 20 and 24. They define the
                    ' layout that CardRecord must reproduce field for field when the card is
                    ' rewritten later.
                    kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
                    storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))
                    ' The 3-byte card number is zero-padded to eight digits. For example, a
                    ' decoded value of 500 becomes "00000500".
                    cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8)
                    credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))
                    ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))
                    level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
                    ' The point balance is wrapped in Val, so a non-numeric HexDec result shows as
                    ' 0. The negative-balance check further down relies on this being numeric.
                    point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
                    redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
                    redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
                    total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))
                    ' This is only a preview. newtick is recomputed after addtick is set from
                    ' TicketQTY, and that later value is what gets written to the card.
                    newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                    Cardname = ""
                    ' The branch name is looked up in the WinGift database by the branch code
                    ' taken from the first block. Its reader must be closed before the connection
                    ' is closed.
                    WinConn = New OdbcConnection(WinGiftStr)
                    WinConn.Open()
                    SQL = "select * from branch where brano=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("brano", brano.Text)
                    rs = WinConnCom.ExecuteReader
                    If rs.Read Then
                        sbranch.Text = rs("branch")
                        ' Cardname is the branch code followed by the card number, padded to ten
                        ' characters in total. For example, branch "12" and card 500 give "12" &
                        ' Right("0000000500", 8), which is "1200000500".
                        Cardname = Trim(brano.Text) & VB.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
                    End If
                    rs.Close()
                    WinConn.Close()
                    ' The member record is read from the FunCard database by the 12-character
                    ' member number taken from the first block.
                    FunCardCon = New OdbcConnection(FunCardStr)
                    FunCardCon.Open()
                    SQL = "Select * from member where memberno=?"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                    FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                    FunCardRs = FunCardConCom.ExecuteReader
                    If FunCardRs.Read Then
                        FullName.Text = FunCardRs("fullname")
                        Bday.Text = FunCardRs("birthday")
                        ' A member whose class is "X" is refused. Unlike the card-read failures,
                        ' this path and the not-found path close the reader through IcCloseReader
                        ' and do not restart polling.
                        If (FunCardRs("class") = "X") Then
                            FunCardRs.Close()
                            FunCardCon.Close()
                            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                            IcCloseReader()

                            MsgBox("查無此會員卡已鎖卡", MsgBoxStyle.OkOnly, "Error")
                            Exit Sub
                        End If
                    Else
                        FunCardRs.Close()
                        FunCardCon.Close()
                        Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                        IcCloseReader()
                        MsgBox("查無此會員卡", MsgBoxStyle.OkOnly, "Error")
                        Exit Sub
                    End If
                    FunCardRs.Close()
                    FunCardCon.Close()

                End If
            End If
        End If

        ' No promotion selected means nothing is written. ClearData resets the form and the reader
        ' is closed.
        If promono.Text = "" Then
            MsgBox("活動未選,請先選擇活動", MsgBoxStyle.OkOnly, "活動未選")
            ClearData() : IcCloseReader() : Exit Sub
        Else
            ' TicketQTY and PointQTY may be negative, meaning a deduction. Neither resulting
            ' balance may drop below zero. For example, 10 tickets with a TicketQTY of -15 gives
            ' -5, and IIf picks the ticket message. If only the points fall short, it shows the
            ' points message.
            If (Val(ticket.Text) + Val(TicketQTY.Text)) < 0 Or (Val(point.Text) + Val(PointQTY.Text)) < 0 Then
                MsgBox(IIf((Val(ticket.Text) + Val(TicketQTY.Text)) < 0, "彩票數不足", "點數不足"), MsgBoxStyle.OkOnly, "Error")
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                IcCloseReader()
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then PressSTOP = False : Pollreader.Enabled = True
                Exit Sub
            End If
            ' addtick and newtick now hold the values that are written to the card and to
            ' cardno.lastticket. For example, 10 tickets plus a TicketQTY of 5 gives a newtick of
            ' 15.
            addtick.Text = Val(TicketQTY.Text)
            newtick.Text = Val(ticket.Text) + Val(addtick.Text)
            ' IState is set to True only by the birthday path when this year's gift is found
            ' already taken.
            IState = False
            ' The WinGift and PCOIN connections are opened here for every promotion type. Each
            ' early exit below closes them before returning.
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' "PA" selects the birthday promotion. Otherwise the first letter of Ban decides: "B"
            ' keeps the usage history in PCOIN and "P" keeps it in FunCard. Any other letter skips
            ' straight to the display and the completion message without writing the card.
            If Ban.Text = "PA" Then

                Dim Nomak As Integer = 0
                ' The empty Then branch means the code continues only when the birthday month
                ' equals the current month. A Bday value that cannot be parsed as a date raises an
                ' error and goes to ErrPart.
                If DateAndTime.Month(Bday.Text) = DateAndTime.Month(LogDay) And Nomak = 0 Then
                Else
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    IcCloseReader()
                    addtick.Text = 0
                    newtick.Text = Val(ticket.Text)
                    pConn.Close()
                    WinConn.Close()
                    MsgBox("本月非壽星", MsgBoxStyle.OkOnly, "Error")
                    Exit Sub
                End If
                FunCardCon = New OdbcConnection(FunCardStr)
                FunCardCon.Open()
                ' This looks only at rows with promotion number '3001', whatever promono.Text
                ' holds. Any row dated in the current year marks the gift as already taken.
                SQL = "select * from MEMPROMO where  promono='3001' and memberno=? order by date"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                FunCardRs = FunCardConCom.ExecuteReader
                Do While FunCardRs.Read
                    If DateAndTime.Year(FunCardRs("date")) = DateAndTime.Year(LogDay) Then
                        ' The message box appears once for each matching row, so a member with
                        ' several matching rows sees several boxes before the abort.
                        IState = True : Msg.Text = "已取消作業" : MsgBox(FunCardRs("vtime") & "本年度生日禮已領取過", MsgBoxStyle.OkOnly, "Error")

                    End If

                Loop
                ' The card has not been written yet at this point, so aborting here leaves both
                ' the card and the database unchanged.
                If IState = True Then
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    IcCloseReader()
                    addtick.Text = 0
                    newtick.Text = Val(ticket.Text)
                    FunCardRs.Close()
                    FunCardCon.Close()
                    WinConn.Close()
                    pConn.Close()
                    Exit Sub
                End If
                FunCardRs.Close()
                ' 67 equals Asc("C"), the kind character the second block must contain. Each
                ' numeric field is turned into hex text and passed to DecByte with the byte width
                ' it had on read: 2 for the store number and 3 for the card number.
                CardRecord = 67 & ","
                CardRecord = CardRecord & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & ","
                CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & ","
                CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & ","
                ' The new ticket balance replaces the old one at the ticket position of the second
                ' block.
                CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & ","
                ' The level character is always rewritten as "N", whatever level.Text was read.
                CardRecord = CardRecord & Asc("N") & ","
                ' The point field is the old balance plus PointQTY. For example, 120 points with a
                ' PointQTY of -20 stores 100. The check at the top keeps this sum from going
                ' negative.
                CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & ","
                CardRecord = CardRecord & Asc(CStr(1)) & ","
                ' The date field at position 20, which was read into redate, is overwritten with
                ' today's yyyyMMdd.
                CardRecord = CardRecord & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & ","
                CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
                'COIN SEND **S
                ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & CardRecord)
                ' Both "NULL" and "ERROR" abort before any database write, so a failed card write
                ' leaves no promotion records. These paths stop polling instead of restarting it,
                ' and "ERROR" also sets PressSTOP.
                If ResData = "NULL" Then
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    IcCloseReader()
                    FunCardCon.Close()
                    pConn.Close()
                    WinConn.Close()
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    _cardPolling.StopPolling()
                    Exit Sub
                ElseIf ResData = "ERROR" Then
                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                    IcCloseReader()
                    FunCardCon.Close()
                    pConn.Close()
                    WinConn.Close()
                    Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    _cardPolling.StopPolling()
                    PressSTOP = True
                    Exit Sub
                Else
                    IcCloseReader()

                End If
                'COIN SEND **E
                SQL = "select * from cardno where cardno='" & (Val(cardno.Text)) & "' and storeno='" & (Val(storeno.Text)) & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                Pcrs = pConnCom.ExecuteReader
                If Pcrs.Read = False Then
                    ' A new row stores PointQTY as lastpoint, not the card's full point balance,
                    ' while lastticket gets the full newtick.
                    SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" _
                            & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "','" & (Val(total.Text)) & "','" _
                            & (Val(credit.Text)) & "','" & (Val(newtick.Text)) & "',?,?,'" & (Val(PointQTY.Text)) & "')"
                    Pcrs.Close()
                    pConnCom = New OdbcCommand(SQL, pConn)
                    ' ODBC binds "?" markers by position, not by name. These four AddWithValue
                    ' calls must stay in the order cardkind, class, memberno, issuedate to match
                    ' the markers in the insert.
                    pConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                    pConnCom.Parameters.AddWithValue("class", level.Text)
                    pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    pConnCom.Parameters.AddWithValue("issuedate", isudate.Text)
                Else
                    ' An existing row gets the new ticket balance and has PointQTY added to
                    ' lastpoint, so repeated grants accumulate there.
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & (Val(newtick.Text)) & "',lastpoint=lastpoint+'" & (Val(PointQTY.Text)) & "' where cardno='" & (Val(cardno.Text)) & "' and storeno='" & (Val(storeno.Text)) & "'"
                    Pcrs.Close()
                    pConnCom = New OdbcCommand(SQL, pConn)
                End If
                pConnCom.ExecuteNonQuery()
                ' A coin grant is logged to HANDCARD in WinGift with cardkind "C". Its two "?"
                ' markers take handkind and then memberno, in that order. A zero or negative
                ' CoinQTY adds no row.
                If CDbl(CoinQTY.Text) > 0 Then
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "',?,'" & vgift_lib.tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "','" & Cardname & "','" & Val(0) & "','" & Val(CoinQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "',?)"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("handkind", promono.Text)
                    WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    WinConnCom.ExecuteNonQuery()
                End If
                ' A ticket grant is logged with the balance before the grant in fntick and the
                ' amount in addtick. The same amount is then added to the branch's daily bonusout
                ' total in TEATER.
                If CDbl(TicketQTY.Text) > 0 Then
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "','" & Cardname & "','" & (Val(ticket.Text)) & "','" & (Val(TicketQTY.Text)) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "*" & "',?)"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    WinConnCom.ExecuteNonQuery()
                    SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & (userlogin.Branch_NO) & " ' order by logbrano,date"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    Winrs = WinConnCom.ExecuteReader
                    ' The TEATER row for today and this branch is created first if the select
                    ' found none. This ensures the following update has a row to increment.
                    If Winrs.Read = False Then
                        SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & (userlogin.Branch_NO) & "');"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    Winrs.Close()
                    SQL = "update TEATER set bonusout=bonusout+'" & (Val(TicketQTY.Text)) & "' where date='" & LogDay & "' and logbrano='" & (userlogin.Branch_NO) & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                End If
                ' Positive points are logged to HANDPOINT with their amount. Negative points go to
                ' SUBPOINT as a positive extick, so a PointQTY of -20 records 20. Zero writes
                ' neither table.
                If CDbl(PointQTY.Text) > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "','" & Cardname & "','" & (Val(point.Text)) & "','" & (Val(PointQTY.Text)) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "*" & "')"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()
                Else
                    If CDbl(PointQTY.Text) < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "','" & Cardname & "','" & (Val(point.Text)) & "','" & (Val(PointQTY.Text) * -1) & "','" & "*" & "')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.ExecuteNonQuery()
                    End If
                End If
                ' The usage row in PCOIN binds three markers in order: memberno, promono, giftqty.
                ' Mark "*" is written literally.
                SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & LogTime & "',?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "'," _
                    & "?,'" & vgift_lib.tTransfer(promoname.Text) & "','" & (userlogin.Branch_SerNO) & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "*" & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "',?,'" & PointQTY.Text & "')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                pConnCom.Parameters.AddWithValue("promono", promono.Text)
                pConnCom.Parameters.AddWithValue("giftqty", GiftQTY.Text)
                pConnCom.ExecuteNonQuery()
                ' This second usage row goes to FunCard's MEMPROMO. That is the table the birthday
                ' history query reads, so skipping it would let the birthday gift be claimed again
                ' the same year.
                SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "',?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "'," _
                   & "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & (userlogin.Branch_SerNO) & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & (userlogin.Branch_NO) & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                FunCardConCom.ExecuteNonQuery()
                ' The birthday path increments qtypromo and cometimes. The "P" path below
                ' increments only cometimes.
                SQL = "update MEMBER set qtypromo=qtypromo+'1',cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                FunCardConCom.ExecuteNonQuery()
                ' RemTimes is fixed at 1 here, so the completion message shows times minus one if
                ' a limit is set.
                RemTimes = 1 : WinConn.Close() : FunCardCon.Close() : pConn.Close()
            Else
                Dim memban As String = Mid(Ban.Text, 1, 1)
                If memban = "B" Then

                    ' With dayonly checked, any PCOIN usage row for this promotion and member
                    ' dated today blocks a second use the same day.
                    If dayonly.Checked = True Then
                        SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono=? and memberno=?"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("promono", promono.Text)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        Pcrs = pConnCom.ExecuteReader
                        If Pcrs.Read = True Then
                            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                            IcCloseReader()
                            addtick.Text = 0
                            newtick.Text = Val(ticket.Text)
                            Pcrs.Close() : WinConn.Close() : pConn.Close()
                            Msg.Text = "已取消作業"
                            MsgBox("當日已使用過", MsgBoxStyle.OkOnly, "Error")
                            Exit Sub
                        Else
                            Pcrs.Close()
                        End If
                    End If
                    ' A times value of 0 means no limit. count(*) always returns one row.
                    If Val(times.Text) <> 0 Then
                        SQL = "select count(*) times from MEMPROMO where promono=? and memberno=?"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("promono", promono.Text)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        Pcrs = pConnCom.ExecuteReader
                        If Pcrs.Read Then
                            If IsDBNull(Pcrs("times")) = False Then
                                ' RemTimes counts this use as well. For example, with a limit of 3
                                ' and 2 prior uses, RemTimes is 3 and the message later shows 0
                                ' left. With 3 prior uses the grant is refused.
                                RemTimes = Pcrs("times") + 1
                                If Pcrs("times") >= (Val(times.Text)) Then
                                    Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                                    IcCloseReader()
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
                    ' This is the same record layout as the birthday path: kind "C", new ticket
                    ' balance, level "N", points plus PointQTY, and today's date.
                    CardRecord = 67 & ","
                    CardRecord = CardRecord & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & ","
                    CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & ","
                    CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & ","
                    CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & ","
                    CardRecord = CardRecord & Asc("N") & ","
                    CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & ","
                    CardRecord = CardRecord & Asc(CStr(1)) & ","
                    CardRecord = CardRecord & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & ","
                    CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
                    'COIN SEND *B
                    ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & CardRecord)
                    ' As in the birthday path, a failed write aborts before any database row is
                    ' written for this grant.
                    If ResData = "NULL" Then
                        Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                        IcCloseReader()
                        FunCardCon.Close()
                        pConn.Close()
                        WinConn.Close()
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        _cardPolling.StopPolling()
                        Exit Sub
                    ElseIf ResData = "ERROR" Then
                        Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                        IcCloseReader()
                        FunCardCon.Close()
                        pConn.Close()
                        WinConn.Close()
                        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        _cardPolling.StopPolling()
                        PressSTOP = True
                        Exit Sub
                    Else
                        IcCloseReader()
                    End If
                    'COIN SEND *E
                    SQL = "select * from cardno where cardno='" & (Val(cardno.Text)) & "' and storeno='" & (Val(storeno.Text)) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = False Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" _
                            & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "','" & (Val(total.Text)) & "','" _
                            & (Val(credit.Text)) & "','" & (Val(newtick.Text)) & "',?,?,'" & (Val(PointQTY.Text)) & "')"
                        Pcrs.Close()
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                        pConnCom.Parameters.AddWithValue("class", level.Text)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        pConnCom.Parameters.AddWithValue("issuedate", isudate.Text)
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & (Val(newtick.Text)) & "',lastpoint=lastpoint+'" & (Val(PointQTY.Text)) & "' where cardno='" & (Val(cardno.Text)) & "' and storeno='" & (Val(storeno.Text)) & "'"
                        Pcrs.Close()
                        pConnCom = New OdbcCommand(SQL, pConn)
                    End If
                    pConnCom.ExecuteNonQuery()
                    ' Unlike the birthday path, handkind is written inline from promono.Text, so
                    ' only memberno is bound.
                    If CDbl(CoinQTY.Text) > 0 Then
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "','" & Cardname & "','" & Val(0) & "','" & Val(CoinQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    If CDbl(TicketQTY.Text) > 0 Then
                        SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "','" & Cardname & "','" & (Val(ticket.Text)) & "','" & (Val(TicketQTY.Text)) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "*" & "',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        WinConnCom.ExecuteNonQuery()
                        SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & (userlogin.Branch_NO) & " ' order by logbrano,date"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        Winrs = WinConnCom.ExecuteReader
                        If Winrs.Read = False Then
                            SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & (userlogin.Branch_NO) & "');"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        Winrs.Close()
                        SQL = "update TEATER set bonusout=bonusout+'" & (Val(TicketQTY.Text)) & "' where date='" & LogDay & "' and logbrano='" & (userlogin.Branch_NO) & "'"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    If CDbl(PointQTY.Text) > 0 Then
                        SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "','" & Cardname & "','" & (Val(point.Text)) & "','" & (Val(PointQTY.Text)) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "*" & "')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.ExecuteNonQuery()
                    Else
                        If CDbl(PointQTY.Text) < 0 Then
                            SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "','" & Cardname & "','" & (Val(point.Text)) & "','" & (Val(PointQTY.Text) * -1) & "','" & "*" & "')"
                            pConnCom = New OdbcCommand(SQL, pConn)
                            pConnCom.ExecuteNonQuery()
                        End If
                    End If
                    ' The "B" path records usage only in PCOIN and does not touch FunCard's
                    ' MEMPROMO or MEMBER. Its dayonly and times checks read only this PCOIN table.
                    SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & LogTime & "',?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "'," _
                        & "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & (userlogin.Branch_SerNO) & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "*" & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                    pConnCom.ExecuteNonQuery() : WinConn.Close() : pConn.Close()
                Else
                    ' The "P" path opens FunCard itself. Its dayonly and times checks read
                    ' FunCard's MEMPROMO instead of PCOIN's.
                    If memban = "P" Then
                        FunCardCon = New OdbcConnection(FunCardStr)
                        FunCardCon.Open()
                        If dayonly.Checked = True Then
                            SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono=? and memberno=?"
                            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                            FunCardConCom.Parameters.AddWithValue("promono", promono.Text)
                            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                            FunCardRs = FunCardConCom.ExecuteReader
                            If FunCardRs.Read = True Then
                                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                                IcCloseReader()
                                addtick.Text = 0
                                newtick.Text = Val(ticket.Text)
                                FunCardRs.Close() : FunCardCon.Close() : WinConn.Close() : Pcrs.Close() : pConn.Close()
                                Msg.Text = "已取消作業"
                                MsgBox("當日已使用過", MsgBoxStyle.OkOnly, "Error")
                                Exit Sub
                            Else
                                FunCardRs.Close()
                            End If
                        End If
                        ' This is the same limit rule as the "B" path, counted in FunCard: prior
                        ' uses at or above times.Text refuse the grant.
                        If Val(times.Text) <> 0 Then
                            SQL = "select count(*) times from MEMPROMO where promono=? and memberno=?"
                            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                            FunCardConCom.Parameters.AddWithValue("promono", promono.Text)
                            FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                            FunCardRs = FunCardConCom.ExecuteReader
                            If FunCardRs.Read Then
                                If IsDBNull(FunCardRs("times")) = False Then
                                    RemTimes = FunCardRs("times") + 1
                                    If FunCardRs("times") >= (Val(times.Text)) Then
                                        Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                                        IcCloseReader()
                                        addtick.Text = 0
                                        newtick.Text = Val(ticket.Text)
                                        FunCardRs.Close() : FunCardCon.Close() : WinConn.Close() : Pcrs.Close() : pConn.Close()
                                        Msg.Text = "已取消作業"
                                        MsgBox("已超過使用次數", MsgBoxStyle.OkOnly, "Error")
                                        Exit Sub
                                    End If
                                End If
                                FunCardRs.Close()
                            End If
                        End If
                        CardRecord = 67 & ","
                        CardRecord = CardRecord & Pcoin_Data.DecByte(2, Hex(Val(storeno.Text))) & ","
                        CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(cardno.Text))) & ","
                        CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(credit.Text))) & ","
                        CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(newtick.Text))) & ","
                        CardRecord = CardRecord & Asc("N") & ","
                        CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(point.Text) + Val(PointQTY.Text))) & ","
                        CardRecord = CardRecord & Asc(CStr(1)) & ","
                        CardRecord = CardRecord & Pcoin_Data.DecByte(4, Hex(Val(TodayYmd))) & ","
                        CardRecord = CardRecord & Pcoin_Data.DecByte(3, Hex(Val(total.Text)))
                        'COIN SEND *B
                        ResData = icWRJLData(Reader, "I", 1, "26," & 73 & "," & CardRecord)
                        ' These failure paths also reset addtick and newtick, so the form shows
                        ' the unchanged ticket balance.
                        If ResData = "NULL" Then
                            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                            IcCloseReader()
                            FunCardCon.Close()
                            pConn.Close()
                            WinConn.Close()
                            addtick.Text = 0
                            newtick.Text = Val(ticket.Text)
                            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
                            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgwrerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                            _cardPolling.StopPolling()
                            Exit Sub
                        ElseIf ResData = "ERROR" Then
                            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                            IcCloseReader()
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
                        Else
                            IcCloseReader()
                        End If
                        'COIN SEND *E
                        SQL = "select * from cardno where cardno='" & (Val(cardno.Text)) & "' and storeno='" & (Val(storeno.Text)) & "'"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        Pcrs = pConnCom.ExecuteReader
                        If Pcrs.Read = False Then
                            SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" _
                                & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "','" & (Val(total.Text)) & "','" _
                                & (Val(credit.Text)) & "','" & (Val(newtick.Text)) & "',?,?,'" & (Val(PointQTY.Text)) & "')"
                            Pcrs.Close()
                            pConnCom = New OdbcCommand(SQL, pConn)
                            pConnCom.Parameters.AddWithValue("cardkind", kindno.Text)
                            pConnCom.Parameters.AddWithValue("class", level.Text)
                            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                            pConnCom.Parameters.AddWithValue("issuedate", isudate.Text)
                        Else
                            SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & (Val(newtick.Text)) & "',lastpoint=lastpoint+'" & (Val(PointQTY.Text)) & "' where cardno='" & (Val(cardno.Text)) & "' and storeno='" & (Val(storeno.Text)) & "'"
                            Pcrs.Close()
                            pConnCom = New OdbcCommand(SQL, pConn)
                        End If
                        pConnCom.ExecuteNonQuery()
                        If CDbl(CoinQTY.Text) > 0 Then
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "','" & Cardname & "','" & Val(0) & "','" & Val(CoinQTY.Text) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "',?)"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        If CDbl(TicketQTY.Text) > 0 Then
                            SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "B" & "','" & "Bonus" & "','" & Cardname & "','" & (Val(ticket.Text)) & "','" & (Val(TicketQTY.Text)) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "*" & "',?)"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                            WinConnCom.ExecuteNonQuery()
                            SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & (userlogin.Branch_NO) & " ' order by logbrano,date"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            Winrs = WinConnCom.ExecuteReader
                            If Winrs.Read = False Then
                                SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & (userlogin.Branch_NO) & "');"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.ExecuteNonQuery()
                            End If
                            Winrs.Close()
                            SQL = "update TEATER set bonusout=bonusout+'" & (Val(TicketQTY.Text)) & "' where date='" & LogDay & "' and logbrano='" & (userlogin.Branch_NO) & "'"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        If CDbl(PointQTY.Text) > 0 Then
                            SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & "P" & "','" & "Point" & "','" & Cardname & "','" & (Val(point.Text)) & "','" & (Val(PointQTY.Text)) & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "" & "','" & vgift_lib.tTransfer("廣告促銷 - 會員行銷") & "','" & "*" & "')"
                            pConnCom = New OdbcCommand(SQL, pConn)
                            pConnCom.ExecuteNonQuery()
                        Else
                            If CDbl(PointQTY.Text) < 0 Then
                                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "','" & Cardname & "','" & (Val(point.Text)) & "','" & (Val(PointQTY.Text) * -1) & "','" & "*" & "')"
                                pConnCom = New OdbcCommand(SQL, pConn)
                                pConnCom.ExecuteNonQuery()
                            End If
                        End If
                        ' The "P" path writes a usage row to both databases. The FunCard row is
                        ' the one its own dayonly and times checks count on later visits.
                        SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & LogTime & "',?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "'," _
                            & "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & (userlogin.Branch_SerNO) & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & "*" & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
                        pConnCom.ExecuteNonQuery()
                        SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "',?,'" & (Val(storeno.Text)) & "','" & (Val(cardno.Text)) & "'," _
                           & "'" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & (userlogin.Branch_SerNO) & "','" & LogDay & " " & LogTime & "','" & vgift_lib.tTransfer(userlogin.User_Name) & "','" & (userlogin.Branch_NO) & "','" & TicketQTY.Text & "','" & CoinQTY.Text & "','" & GiftQTY.Text & "','" & PointQTY.Text & "')"
                        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                        FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                        FunCardConCom.ExecuteNonQuery()
                        SQL = "update MEMBER set cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
                        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                        FunCardConCom.Parameters.AddWithValue("memberno", memberno.Text)
                        FunCardConCom.ExecuteNonQuery() : WinConn.Close() : FunCardCon.Close() : pConn.Close()
                    End If
                End If
            End If

            ' When a customer display is configured, it receives a form feed and then two lines.
            ' Each line is prefixed with ESC "q" and a row letter, ends in a carriage return, and
            ' right-aligns its number in 20 characters. For example, 15 tickets is 18 spaces
            ' followed by "15".
            If LCD > 0 Then
                Send_Display(LCD, Chr(&HC))
                LcdData = "原來票數:" & vb.Right(Space(20) & Trim(Str(ticket.Text)), 20)
                Send_Display(LCD, Chr(&H1B) & "qE" & LcdData & Chr(&HD))
                LcdData = "剩餘票數:" & vb.Right(Space(20) & Trim(Str(newtick.Text)), 20)
                Send_Display(LCD, Chr(&H1B) & "qF" & LcdData & Chr(&HD))
            End If

            Msg.Text = "完成作業"
            ' The remaining uses shown are times minus RemTimes. For example, a limit of 5 with
            ' one prior use gives RemTimes 2 and shows 3.
            If Val(times.Text) <> 0 Then
                MsgBox("完成作業,剩餘次數" & Val(times.Text) - RemTimes, MsgBoxStyle.OkOnly, "完成作業")
            Else
                MsgBox("完成作業", MsgBoxStyle.OkOnly, "完成作業")
            End If
            ' ClearData runs only after a completed pass. Rejections after the card reads leave
            ' the read values on the form.
            ClearData()
        End If
        Exit Sub
' The error handler stops polling and shows the error number and text. It then closes any of the
' three connections left open. It does not send the reader command, and a card write that already
' succeeded stays on the card.
ErrPart:
        _cardPolling.StopPolling() : InsrtMSG.Visible = False
        MsgBox(VB.Err.Number & VB.Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()
    End Sub
End Class
