Option Explicit On
Imports System.Data.Odbc

Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole promotion redemption when a code is scanned into QRCODE. It finds the member
    ''' and card, applies the checks for the selected promotion, writes the grant records to three
    ''' ODBC databases, and ends with a completion message. Every connection, command and reader it
    ''' uses is a shared form-level field, so every exit path has to close what it opened.
    ''' </summary>
    Private Sub QRCODE_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles QRCODE.KeyPress
        ' Only the Enter key (character 13) triggers the work. A scanner that ends each code with
        ' Enter fires this once per scan, and ordinary typed characters return at once.
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        ' Hiding the field also stops the LostFocus handler from pulling focus back, so the
        ' message boxes and other controls can take focus while this runs.
        Me.QRCODE.Visible = False
        ' The code is trimmed and upper-cased before any lookup, so " ab12 " and "AB12" match the
        ' same member.
        Me.QRCODE.Text = UCase(Trim(QRCODE.Text))
        ' From here on, any runtime error jumps to err_hamdle, which reports the error and closes
        ' whichever connections are still open. The two lines above run without this handler.
        On Error GoTo err_hamdle
        InsrtMSG.Visible = False
        ' Input that is blank after trimming stops here, before any database work.
        If QRCODE.Text = "" Then Exit Sub
        ' card_no is cleared first, so a value left over from an earlier scan cannot pass the
        ' activation check below if the member row lacks one.
        Me.card_no.Text = ""
        ' The first lookup goes to the FunCard database. Of all the queries in this method, this
        ' is the only one that passes the scanned code as a bound parameter instead of
        ' concatenating it into the SQL text.
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        Txt_Str = "{""method"":""central.getmember"",""data"":{""memberno"":""" & QRCODE.Text & """}}"
        SQL = "Select * from member where memberno=?"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("@memberno", QRCODE.Text)
        ' Only the first matching member row is read. Later rows with the same memberno are
        ' ignored.
        FunCardRs = FunCardConCom.ExecuteReader
        If FunCardRs.Read Then
            Me.card_no.Text = FunCardRs.Item("card_no")
            Me.member_no.Text = FunCardRs.Item("member_no")
            Me.memberno.Text = FunCardRs.Item("memberno")
            ' Pads the numeric card number to eight digits. Str(1234) gives " 1234", Trim gives
            ' "1234", and the rightmost 8 characters of "000000001234" are "00001234".
            Me.cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(FunCardRs("cardno"))), 8)
            ' Birthday is formatted only when it parses as a date; otherwise Bday keeps its
            ' earlier text.
            If IsDate(FunCardRs.Item("birthday")) Then
                Me.Bday.Text = Format(FunCardRs.Item("birthday"), "yyy-MM-dd")
            End If
            Me.kindclass.Text = FunCardRs.Item("class")
            Me.brano.Text = FunCardRs.Item("brano")
            Me.isudate.Text = Format(FunCardRs.Item("date"), "yyyy-MM-dd")
            ' A member class of "X" blocks the card. The reader and connection are closed before
            ' the message box, because Exit Sub skips the closes further down.
            If FunCardRs.Item("class") = "X" Then
                FunCardRs.Close()
                FunCardCon.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        Else
            ' No member row for the scanned code: the connections are closed and a not-found
            ' message is shown.
            FunCardRs.Close()
            FunCardCon.Close()
            MsgBox("查無此卡號", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        FunCardRs.Close()
        FunCardCon.Close()
        ' An empty card_no or member_no means the card has not been activated. That blocks the run
        ' only when a ticket quantity is set; with TicketQTY at 0, the run goes on without
        ' contacting the card service.
        If Me.card_no.Text = "" Or Me.member_no.Text = "" Then
            If Me.TicketQTY.Text <> 0 Then
                MsgBox("請先激活卡片", , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        Else
            'pCoin------------------------------
            Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""Booth" & userlogin.Booth_No & """,""card_no"":""" & Me.card_no.Text & """,""value"":" & 0 & "}}"
            ' NN1 counts attempts. "1 And NN1 < 3" evaluates to 1 while NN1 is 0, 1 or 2 and to 0
            ' after that, so the service is tried at most three times.
            Dim NN1 As Integer = 0
            Do While (1 And NN1 < 3)
                NN1 = NN1 + 1
                Msg.Text = "Searching VIP Card......"
                ' DoEvents lets the status text repaint before the blocking HTTP call.
                Application.DoEvents()
                ' A new ServerXMLHTTP object is created for each attempt, so no state carries over
                ' from a failed try.
                HttpClient = CreateObject("MSXML2.ServerXMLHTTP")

                ' Sets the resolve, connect, send and receive timeouts to 10000 ms each, which
                ' bounds how long one attempt can hang.
                HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)

                ' The third argument False makes the request synchronous, so send returns only
                ' after the response or a timeout. The readyState loop below then mostly finds
                ' state 4 already set.
                HttpClient.Open("POST", URL, False)
                HttpClient.setRequestHeader("Content-Type", "application/json")
                PostData = Txt_Str
                HttpClient.send(PostData)

                ' readyState 4 means the exchange is complete; the loop keeps pumping UI messages
                ' until then.
                Do Until HttpClient.readyState = 4
                    Application.DoEvents()
                Loop

                Rec_Data = HttpClient.responseText
                JSONString = Rec_Data
                ' An exstatus of "0" in the JSON reply counts as success: polling on _cardPolling
                ' is stopped and the retry loop ends early.
                If Json("exstatus", JSONString) = "0" Then
                    _cardPolling.StopPolling()
                    Exit Do
                End If
                ' After a failed attempt the status text changes and TimeDelay(1000) waits before
                ' the next try. After three failures the code goes on to the database checks
                ' without a success reply.
                Msg.Text = "尋找中......"
                TimeDelay(1000)
            Loop
            '-----------------------------------
            WinConn = New OdbcConnection(WinGiftStr)
            ' WinConn is opened here but is only closed on each path out of this block.
            WinConn.Open()
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' The PCOIN card row has to match the member number, the card_no, and the current
            ' branch as lastbrano. A card last used at another branch is not found here.
            SQL = "Select * from cardno where memberno='" & Me.memberno.Text & "' and card_no='" & Me.card_no.Text & "' and lastbrano='" & userlogin.Branch_NO & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            ' Not found: memberno is cleared before exiting, which also makes the member lookups
            ' further down impossible until another scan.
            If Not Pcrs.Read Then
                WinConn.Close()
                Pcrs.Close()
                pConn.Close()
                Msg.Text = "已完成跨店搜尋,查無此卡號......."
                MsgBox("查無此卡號", , "Error")
                Me.memberno.Text = ""
                Exit Sub
            Else
                ' Fields from the PCOIN row overwrite the values read from the member database,
                ' including member_no and cardno.
                Me.member_no.Text = Pcrs.Item("member_no")
                Me.kindno.Text = Pcrs.Item("cardkind")
                Me.storeno.Text = Pcrs.Item("storeno")
                Me.cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                ' The credit field shows newcredit and newbonus added together. With 200 and 50 it
                ' shows 250.
                Me.credit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
                Me.ticket.Text = Pcrs.Item("newticket")
                Me.level.Text = Pcrs.Item("class")
                Me.point.Text = Pcrs.Item("lastpoint")
                ' Builds the last-use date as year-month-day with zero-padded month and day. Month
                ' 3 and day 7 become "03" and "07", and the year is written without padding.
                Me.redate.Text = Trim(Str(Year(Pcrs.Item("lastdate")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Pcrs.Item("lastdate")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Pcrs.Item("lastdate")))), 2)
                Me.total.Text = Pcrs.Item("amount")
                ' Val treats blank or non-numeric text as 0. With ticket 100 and addtick blank,
                ' newtick becomes 100.
                Me.newtick.Text = Val(Me.ticket.Text) + Val(Me.addtick.Text)
            End If
            Pcrs.Close()
            pConn.Close()
            WinConn.Close()
        End If
        ' bcardno stays empty if no branch row is found, and the HANDCARD, rfhandcard, HANDPOINT
        ' and SUBPOINT inserts below then store an empty card number.
        Dim bcardno As String = ""
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' The branch is looked up by the brano taken from the member row, not by the logged-in
        ' branch.
        SQL = "select * from branch where brano='" & Me.brano.Text & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            Me.sbranch.Text = rs.Item("branch")
            ' Joins the branch number to the card number, zero-padded to fill ten characters in
            ' total. Branch "12" leaves width 8, so card 1234 becomes "00001234" and bcardno is
            ' "1200001234".
            bcardno = Trim(Me.brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(Me.cardno.Text)), 10 - Microsoft.VisualBasic.Len(Trim(Me.brano.Text)))
        End If
        rs.Close()
        WinConn.Close()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Trim(Str(Val())) turns the zero-padded text back into a bare number, so "00001234" is
        ' matched as "1234"; storeno is normalised the same way.
        SQL = "select * from cardno where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' A ban value of "*" on the card row locks it. If no row is found, both the ban check
            ' and the card-kind check are skipped.
            If Pcrs.Item("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msglocked"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            Else
                ' Only cardkind "C" may redeem. Any other kind is refused and connActive is set to
                ' False.
                If Pcrs.Item("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", , GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    Exit Sub
                End If
            End If
        End If
        Pcrs.Close()
        pConn.Close()

        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        ' The member is read again by memberno, which may have been changed by the PCOIN row, to
        ' get the full name and birthday.
        SQL = "Select * from member where memberno='" & memberno.Text & "'"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardRs = FunCardConCom.ExecuteReader
        If FunCardRs.Read Then
            Me.FullName.Text = FunCardRs.Item("fullname")
            Me.Bday.Text = Format(FunCardRs.Item("birthday"), "yyy-MM-dd")
            ' The locked-class check is repeated on this second read and shows its own lock
            ' message.
            If FunCardRs.Item("class") = "X" Then
                FunCardRs.Close()
                FunCardCon.Close()
                Msg.Text = "會員卡已鎖卡"
                MsgBox("會員卡已鎖卡", , "Error")
                Exit Sub
            End If
            ' The member's birthday is copied onto the PCOIN card row. The birthday-month check
            ' further down relies on Bday.
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "update cardno set bday='" & Me.Bday.Text & "' where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.ExecuteNonQuery()
            pConn.Close()
        Else
            ' No member row on the second read ends the run before any promotion is written.
            FunCardRs.Close()
            FunCardCon.Close()
            MsgBox("查無此會員卡", , "Error")
            Exit Sub
        End If
        FunCardRs.Close()
        FunCardCon.Close()
        ' No promotion is selected: the run stops and ClearData is called.
        If Me.promono.Text = "" Then
            MsgBox("活動未選,請先選擇活動", , "活動未選")
            ClearData()
            Exit Sub
        End If
        ' A negative TicketQTY deducts tickets, and the balance must not go below zero. Ticket 50
        ' with a quantity of -60 gives -10 and is refused; -50 gives 0 and is allowed.
        If Val(Me.ticket.Text) + Val(Me.TicketQTY.Text) < 0 Then
            MsgBox("彩票數不足", , "Error")
            Exit Sub
        End If
        ' addtick takes the promotion's ticket quantity, and newtick is the balance after it.
        ' Ticket 100 with a quantity of 20 shows 120.
        Me.addtick.Text = Val(Me.TicketQTY.Text)
        Me.newtick.Text = Val(Me.ticket.Text) + Val(Me.addtick.Text)

        Dim CheckExists As Boolean = False
        ' One WinGift connection and one PCOIN connection stay open for every promotion branch
        ' below. Each branch closes them on its own exits.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        Dim Nbit As Integer
        ' Ban "PA" is tested first, so it never reaches the "P" branch further down, even though
        ' its first letter is "P".
        If Me.Ban.Text = "PA" Then
            Nbit = 0
            ' The birthday promotion is only allowed in the birthday month. A birthday in month 5
            ' against a LogDay in month 6 is refused, and the displayed ticket fields are reset.
            If Month(CDate(Me.Bday.Text)) <> Month(CDate(LogDay)) And Nbit = 0 Then
                Me.addtick.Text = 0
                Me.newtick.Text = Val(Me.ticket.Text)
                pConn.Close()
                WinConn.Close()
                MsgBox("本月非壽星", , "Error")
                Exit Sub
            End If
            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            ' Birthday claims are found under the fixed promotion number '3001' in the member
            ' database's MEMPROMO table, ordered by date.
            SQL = "select * from MEMPROMO where  promono='3001' and memberno='" & memberno.Text & "' order by date"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardRs = FunCardConCom.ExecuteReader()
            While FunCardRs.Read
                ' Any claim dated in LogDay's year blocks a new one. Each matching row shows its
                ' own message, so two claims in that year show two boxes.
                If Year(FunCardRs.Item("date")) = Year(CDate(LogDay)) Then
                    CheckExists = True
                    Msg.Text = "已取消作業"
                    MsgBox(FunCardRs.Item("vtime") & "本年度生日禮已領取過", , "Error")
                End If
            End While
            If CheckExists Then
                Me.addtick.Text = 0
                Me.newtick.Text = Val(Me.ticket.Text)
                FunCardRs.Close()
                FunCardCon.Close()
                WinConn.Close()
                pConn.Close()
                Exit Sub
            End If
            FunCardRs.Close()
            ' Without a card_no, the card row is keyed by cardno and storeno. It is inserted if
            ' missing, otherwise its ticket and point counters are increased.
            If Me.card_no.Text = "" Then
                SQL = "select * from cardno where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                Pcrs = pConnCom.ExecuteReader
                If Not Pcrs.Read Then
                    ' A new card row starts with lastticket set to the new balance and lastpoint
                    ' set to the point quantity. Val turns blank quantities into 0.
                    SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "','" & Me.kindno.Text & "','" & Me.level.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "','" & Trim(Str(Val(Me.total.Text))) & "','" & Trim(Str(Val(Me.credit.Text))) & "','" & Trim(Str(Val(Me.newtick.Text))) & "','" & Me.memberno.Text & "','" & Me.isudate.Text & "','" & Trim(Str(Val(Me.PointQTY.Text))) & "')"
                Else
                    ' Left(LogTime, 5) keeps hours and minutes, so "14:05:33" is stored as
                    ' "14:05".
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket=lastticket+'" & Trim(Str(Val(Me.addtick.Text))) & "',lastpoint=lastpoint+'" & Trim(Str(Val(Me.PointQTY.Text))) & "' where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
                End If
                Pcrs.Close()
            Else
                ' With a card_no, newticket is set to the computed balance rather than increased,
                ' and only points are added. The row is matched the same way as the lookup after
                ' the card-service call.
                SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Trim(Str(Val(Me.newtick.Text))) & "',lastpoint=lastpoint+'" & Trim(Str(Val(Me.PointQTY.Text))) & "' where memberno='" & Me.memberno.Text & "' and card_no='" & Me.card_no.Text & "' and lastbrano='" & userlogin.Branch_NO & "'"
            End If
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.ExecuteNonQuery()
            ' Comparing Text with a number converts it to a number. Blank or non-numeric text
            ' raises an error, which jumps to err_hamdle after the card update has already run.
            If Me.CoinQTY.Text > 0 Then
                ' Coin grants are logged to HANDCARD in the WinGift database with card kind "C", a
                ' starting count of 0 and the coin quantity as the amount added.
                SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "C" & "','" & "贈幣" & "','" & bcardno & "','" & Val(0) & "','" & Val(Me.CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','','" & Me.memberno.Text & "')"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
            End If
            If Me.TicketQTY.Text > 0 Then
                ' Ticket grants are logged to rfhandcard with the balance before the grant as
                ' fntick and the quantity as addtick.
                SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "B" & "','" & "Bonus" & "','" & bcardno & "','" & Val(Me.ticket.Text) & "','" & Val(Me.TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*','" & Me.memberno.Text & "')"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
                '-------------------業績統計-------------------
                SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                Winrs = WinConnCom.ExecuteReader
                ' Makes sure a TEATER row exists for this day and branch before its bonusout
                ' counter is increased.
                If Not Winrs.Read Then
                    SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                End If
                Winrs.Close()
                ' bonusout grows by the ticket quantity granted, which gives the daily total of
                ' tickets handed out per branch.
                SQL = "update TEATER set bonusout=bonusout+'" & Val(Me.TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
            End If
            ' Positive point quantities go to HANDPOINT and negative ones to SUBPOINT. Zero writes
            ' neither.
            If Me.PointQTY.Text > 0 Then
                SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "P" & "','" & "Point" & "','" & bcardno & "','" & Val(Me.point.Text) & "','" & Val(Me.PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            ElseIf Me.PointQTY.Text < 0 Then
                ' SUBPOINT stores the deduction as a positive number: a quantity of -30 is written
                ' as 30.
                SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "','" & bcardno & "','" & Val(Me.point.Text) & "','" & Val(Me.PointQTY.Text) * -1 & "','*')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            End If
            ' The redemption is recorded in MEMPROMO twice: in the PCOIN database with mark "*",
            ' and in the member database with the branch number. The PCOIN row is what the day and
            ' times checks in the "B" branch count.
            SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & LogTime & "','" & Me.memberno.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "'," & "'" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & "*" & "','" & Me.TicketQTY.Text & "','" & Me.CoinQTY.Text & "','" & Me.GiftQTY.Text & "','" & Me.PointQTY.Text & "')"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.ExecuteNonQuery()
            SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & Me.memberno.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "'," & "'" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & userlogin.Branch_NO & "','" & Me.TicketQTY.Text & "','" & Me.CoinQTY.Text & "','" & Me.GiftQTY.Text & "','" & Me.PointQTY.Text & "')"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.ExecuteNonQuery()
            ' The member's visit count goes up by one and the visit date is set to LogDay.
            SQL = "update MEMBER set cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno='" & Me.memberno.Text & "'"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            FunCardConCom.ExecuteNonQuery()
            '-------------------------------------
            WinConn.Close()
            FunCardCon.Close()
            pConn.Close()
        Else
            ' Any other Ban value is routed by its first letter. A value that starts with neither
            ' "B" nor "P" writes nothing and still reaches the completion message.
            Dim memban As String = Mid(Me.Ban.Text, 1, 1)
            If memban = "B" Then
                ' With dayonly checked, one use per member per promotion per day: any PCOIN
                ' MEMPROMO row for LogDay blocks a second one.
                If dayonly.Checked = True Then
                    SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono='" & Me.promono.Text & "' and memberno='" & Me.memberno.Text & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read Then
                        Me.addtick.Text = 0
                        Me.newtick.Text = Val(Me.ticket.Text)
                        Pcrs.Close()
                        WinConn.Close()
                        pConn.Close()
                        Msg.Text = "已取消作業"
                        MsgBox("當日已使用過", , "Error")
                        Exit Sub
                    End If
                    Pcrs.Close()
                End If
                ' A times value of 0 means no limit. With times 3, a count of 3 earlier rows
                ' refuses the request and a count of 2 allows it.
                If Val(Me.times.Text) <> 0 Then
                    SQL = "select count(*) times from MEMPROMO where promono='" & Me.promono.Text & "' and memberno='" & Me.memberno.Text & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read Then
                        ' A NULL count skips the limit test instead of failing the comparison.
                        If Not IsDBNull(Pcrs.Item("times")) Then
                            If Pcrs.Item("times") >= Val(Me.times.Text) Then
                                Me.addtick.Text = 0
                                Me.newtick.Text = Val(Me.ticket.Text)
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
                ' The card, coin, ticket and point writes in this branch match the birthday
                ' branch.
                If Me.card_no.Text = "" Then
                    SQL = "select * from cardno where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Not Pcrs.Read Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "','" & Me.kindno.Text & "','" & Me.level.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "','" & Trim(Str(Val(Me.total.Text))) & "','" & Trim(Str(Val(Me.credit.Text))) & "','" & Trim(Str(Val(Me.newtick.Text))) & "','" & Me.memberno.Text & "','" & Me.isudate.Text & "','" & Trim(Str(Val(Me.PointQTY.Text))) & "')"
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket=lastticket+'" & Trim(Str(Val(Me.addtick.Text))) & "',lastpoint=lastpoint+'" & Trim(Str(Val(Me.PointQTY.Text))) & "' where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
                    End If
                    Pcrs.Close()
                Else
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Trim(Str(Val(Me.newtick.Text))) & "',lastpoint=lastpoint+'" & Trim(Str(Val(Me.PointQTY.Text))) & "' where memberno='" & Me.memberno.Text & "' and card_no='" & Me.card_no.Text & "' and lastbrano='" & userlogin.Branch_NO & "'"
                End If
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
                If Me.CoinQTY.Text > 0 Then
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "C" & "','" & "贈幣" & "','" & bcardno & "','" & Val(0) & "','" & Val(Me.CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','','" & Me.memberno.Text & "')"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                End If
                If Me.TicketQTY.Text > 0 Then
                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "B" & "','" & "Bonus" & "','" & bcardno & "','" & Val(Me.ticket.Text) & "','" & Val(Me.TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*','" & Me.memberno.Text & "')"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    '-------------------業績統計-------------------
                    SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    Winrs = WinConnCom.ExecuteReader
                    If Not Winrs.Read Then
                        SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    Winrs.Close()
                    SQL = "update TEATER set bonusout=bonusout+'" & Val(Me.TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                End If
                If Me.PointQTY.Text > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "P" & "','" & "Point" & "','" & bcardno & "','" & Val(Me.point.Text) & "','" & Val(Me.PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()
                ElseIf Me.PointQTY.Text < 0 Then
                    SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "','" & bcardno & "','" & Val(Me.point.Text) & "','" & Val(Me.PointQTY.Text) * -1 & "','*')"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()
                End If
                ' The "B" branch writes only the PCOIN MEMPROMO row. It does not write the
                ' member-database row or update the MEMBER visit count.
                SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & LogTime & "','" & Me.memberno.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "'," & "'" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & "*" & "','" & Me.TicketQTY.Text & "','" & Me.CoinQTY.Text & "','" & Me.GiftQTY.Text & "','" & Me.PointQTY.Text & "')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
                WinConn.Close()
                pConn.Close()
            ElseIf memban = "P" Then
                ' The "P" branch opens the member database and runs its day and times checks
                ' there, against the MEMPROMO rows that this branch writes to that database.
                FunCardCon = New OdbcConnection(FunCardStr)
                FunCardCon.Open()
                If dayonly.Checked = True Then
                    ' The same one-per-day rule as the "B" branch, but counted in the member
                    ' database's MEMPROMO table.
                    SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono='" & Me.promono.Text & "' and memberno='" & Me.memberno.Text & "'"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                    FunCardRs = FunCardConCom.ExecuteReader
                    If FunCardRs.Read Then
                        Me.addtick.Text = 0
                        Me.newtick.Text = Val(Me.ticket.Text)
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
                If Val(Me.times.Text) <> 0 Then
                    ' The same use-count limit as the "B" branch, counted in the member database.
                    SQL = "select count(*) times from MEMPROMO where promono='" & Me.promono.Text & "' and memberno='" & Me.memberno.Text & "'"
                    FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                    FunCardRs = FunCardConCom.ExecuteReader
                    If FunCardRs.Read Then
                        If Not IsDBNull(FunCardRs.Item("times")) Then
                            If FunCardRs.Item("times") >= Val(Me.times.Text) Then
                                Me.addtick.Text = 0
                                Me.newtick.Text = Val(Me.ticket.Text)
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
                ' From here, the grant writes match the birthday branch: card row, coin, ticket
                ' and daily totals, points, both MEMPROMO rows and the visit count.
                If Me.card_no.Text = "" Then
                    SQL = "select * from cardno where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Not Pcrs.Read Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "','" & Me.kindno.Text & "','" & Me.level.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "','" & Trim(Str(Val(Me.total.Text))) & "','" & Trim(Str(Val(Me.credit.Text))) & "','" & Trim(Str(Val(Me.newtick.Text))) & "','" & Me.memberno.Text & "','" & Me.isudate.Text & "','" & Trim(Str(Val(Me.PointQTY.Text))) & "')"
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket=lastticket+'" & Trim(Str(Val(Me.addtick.Text))) & "',lastpoint=lastpoint+'" & Trim(Str(Val(Me.PointQTY.Text))) & "' where cardno='" & Trim(Str(Val(Me.cardno.Text))) & "' and storeno='" & Trim(Str(Val(Me.storeno.Text))) & "'"
                    End If
                    Pcrs.Close()
                Else
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Trim(Str(Val(Me.newtick.Text))) & "',lastpoint=lastpoint+'" & Trim(Str(Val(Me.PointQTY.Text))) & "' where memberno='" & Me.memberno.Text & "' and card_no='" & Me.card_no.Text & "' and lastbrano='" & userlogin.Branch_NO & "'"
                End If
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
                If Me.CoinQTY.Text > 0 Then
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "C" & "','" & "贈幣" & "','" & bcardno & "','" & Val(0) & "','" & Val(Me.CoinQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','','" & Me.memberno.Text & "')"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                End If
                If Me.TicketQTY.Text > 0 Then
                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "B" & "','" & "Bonus" & "','" & bcardno & "','" & Val(Me.ticket.Text) & "','" & Val(Me.TicketQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "800012" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*','" & Me.memberno.Text & "')"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    '-------------------業績統計-------------------
                    SQL = "select * from TEATER where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & " ' order by logbrano,date"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    Winrs = WinConnCom.ExecuteReader
                    If Not Winrs.Read Then
                        SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    Winrs.Close()
                    SQL = "update TEATER set bonusout=bonusout+'" & Val(Me.TicketQTY.Text) & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                End If
                If Me.PointQTY.Text > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & "P" & "','" & "Point" & "','" & bcardno & "','" & Val(Me.point.Text) & "','" & Val(Me.PointQTY.Text) & "','" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & tTransfer("廣告促銷 - 會員行銷") & "','*')"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()

                ElseIf Me.PointQTY.Text < 0 Then
                    SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "P" & "','" & bcardno & "','" & Val(Me.point.Text) & "','" & Val(Me.PointQTY.Text) * -1 & "','*')"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()
                End If
                SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & LogTime & "','" & Me.memberno.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "'," & "'" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & "*" & "','" & Me.TicketQTY.Text & "','" & Me.CoinQTY.Text & "','" & Me.GiftQTY.Text & "','" & Me.PointQTY.Text & "')"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
                SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" & LogDay & "','" & Me.memberno.Text & "','" & Trim(Str(Val(Me.storeno.Text))) & "','" & Trim(Str(Val(Me.cardno.Text))) & "'," & "'" & Me.promono.Text & "','" & tTransfer(Me.promoname.Text) & "','" & userlogin.Branch_SerNO & "','" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & userlogin.Branch_NO & "','" & Me.TicketQTY.Text & "','" & Me.CoinQTY.Text & "','" & Me.GiftQTY.Text & "','" & Me.PointQTY.Text & "')"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.ExecuteNonQuery()
                SQL = "update MEMBER set cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno='" & Me.memberno.Text & "'"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                FunCardConCom.ExecuteNonQuery()
                '-------------------------------------
                WinConn.Close()
                FunCardCon.Close()
                pConn.Close()
            End If
        End If

        ' Reached only when no check exited early. After the message, ClearData is called.
        MsgBox("完成兌換", , "結束")
        ClearData()

        Exit Sub
' Shows the error number joined to its description, then closes each connection that is still
' open.
err_hamdle:
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, , "error")
        ' Checking State before Close means only the connections that were open when the error
        ' struck get closed.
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
