' Handles an Enter keypress in the QRCODE box by finding the scanned member number in the member
' database reached through FunCardStr, then applying the selected promotion to that member's card.
' For a card whose card_no and member_no are both filled, a JSON request is first posted to URL,
' and the card row is then read from the PCOINStr database. After lock and card-kind checks, the
' code branches on Ban.Text. "PA" enforces a birthday-month rule and a once-per-year rule. Values
' starting with "B" or "P" enforce an optional once-per-day limit and a total-use limit. Each
' branch updates the cardno balance row, writes coin, ticket and point log rows, and records
' MEMPROMO history. The FunCardCon, pConn and WinConn connections are opened and closed around
' each step, and any runtime error jumps to err_message. BuildCommand binds "?" markers by
' position, so the order of its arguments must match the order of the markers in each SQL string.
Imports System.Data.Odbc

Partial Public Class memberpromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key other than Enter (character code 13) returns at once, so ordinary typing into the
    ''' box is not affected; the whole lookup and promotion run only on Enter.
    ''' </summary>
    Private Sub QRCODE_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles QRCODE.KeyPress
        If Asc(e.KeyChar) <> 13 Then
            Exit Sub
        Else
            QRCODE.Visible = False
            ' Normalises the scan before any lookup, so " ab12 " becomes "AB12"; the same text is
            ' then bound as the memberno parameter.
            QRCODE.Text = UCase(Trim(QRCODE.Text))
            ' From here on, any runtime error jumps to err_message, which shows the error and
            ' closes whichever connections are still open.
            On Error GoTo err_message
            InsrtMSG.Visible = 0
            Dim CheckExists As Boolean


            ' An empty scan stops here, before any connection is opened; QRCODE stays hidden
            ' because it was hidden above.
            If QRCODE.Text = "" Then
                Exit Sub
            End If
            ' Cleared so that a scan which fails the lookup does not leave the previous card's
            ' value in place.
            card_no.Text = ""
            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            Txt_Str = "{""method"":""central.getmember"",""data"":{""memberno"":" & Chr(34) & QRCODE.Text & Chr(34) & "}}"
            SQL = "Select * from member where memberno=?"
            FunCardConCom = New OdbcCommand(SQL, FunCardCon)
            ' ODBC binds by position, so the name passed to AddWithValue does not matter; the
            ' value fills the single "?" in the query.
            FunCardConCom.Parameters.AddWithValue("memberno", QRCODE.Text)
            FunCardRs = FunCardConCom.ExecuteReader
            ' Fills the card and member fields from the member row. A missing row, or a row whose
            ' class is "X", closes the reader and the connection before showing the message, so no
            ' connection is left open on these exits.
            If FunCardRs.Read() Then
                card_no.Text = FunCardRs("card_no")
                member_no.Text = FunCardRs("member_no")
                memberno.Text = FunCardRs("memberno")
                ' Pads the card number to eight digits. For example, 1234 becomes "00001234". Str
                ' adds a leading space for positive numbers, which Trim removes, and Right keeps
                ' only the last eight characters.
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(FunCardRs("cardno"))), 8)
                ' The birthday is written only when the column converts to a date; otherwise Bday
                ' keeps whatever text it already had.
                If IsDate(FunCardRs("birthday")) Then
                    Bday.Text = Format(FunCardRs("birthday"), "yyy-MM-dd")
                End If
                kindclass.Text = FunCardRs("class")
                brano.Text = FunCardRs("brano")
                isudate.Text = Format(FunCardRs("date"), "yyyy-MM-dd")
                If FunCardRs("class") = "X" Then
                    FunCardRs.Close()
                    FunCardCon.Close()
                    MsgBox(GLang(userlogin.Area_Loca, "msglocked"), 0, GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            Else
                FunCardRs.Close()
                FunCardCon.Close()
                MsgBox("查無此卡號", 0, GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            FunCardRs.Close()
            FunCardCon.Close()

            ' A card is treated as not linked when card_no or member_no is empty. Such a card is
            ' refused only when TicketQTY is nonzero; with zero tickets it skips the server and
            ' card-row lookup and goes on to the checks below.
            If Me.card_no.Text = "" Or Me.member_no.Text = "" Then
                If Me.TicketQTY.Text <> 0 Then
                    MsgBox("請先激活卡片", 0, GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                End If
            Else
                ' Builds the reader.incard request. For example, Booth_No "3" and card_no "A1"
                ' give
                ' {"method":"reader.incard","data":{"mach_no":"Booth3","card_no":"A1","value":0}}.
                Txt_Str = "{""method"":""reader.incard"",""data"":" _
                & "{""mach_no"":" & Chr(34) & "Booth" & userlogin.Booth_No & Chr(34) _
                & ",""card_no"":" & Chr(34) & Me.card_no.Text & Chr(34) _
                & ",""value"":" & 0 & "}}"

                ' Makes up to three attempts. The first reply whose exstatus is "0" stops
                ' _cardPolling and ends the loop. After three failed replies the loop simply ends,
                ' and processing continues to the database lookup anyway.
                Dim y As Integer = 0
                Do While y < 3
                    y = y + 1

                    Me.Msg.Text = "Searching VIP Card......"
                    Application.DoEvents()
                    ' A new late-bound ServerXMLHTTP object is created on every attempt. The four
                    ' timeouts are for resolve, connect, send and receive, 10000 ms each.
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    ' Passing False makes the request synchronous; the readyState loop below still
                    ' pumps window messages until state 4 (completed) before the reply is read.
                    HttpClient.Open("POST", URL, False) '開啟SERVER連結
                    HttpClient.setRequestHeader("Content-Type", "application/json") '設定連線方式為JSON-RPC
                    PostData = Txt_Str
                    HttpClient.send(PostData)  'SERVER傳資料
                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop
                    Rec_Data = HttpClient.responseText  'SERVER回應資料
                    JSONString = Rec_Data
                    If vgift_lib.Json("exstatus", JSONString) = "0" Then
                        _cardPolling.StopPolling()
                        Exit Do
                    Else
                        Me.Msg.Text = "尋找中......"
                        ' Waits with TimeDelay(1000) between failed attempts; no wait follows the
                        ' last attempt or a success.
                        Pcoin_Data.TimeDelay(1000)
                    End If
                Loop

                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                pConn = New OdbcConnection(PCOINStr)
                pConn.Open()

                ' The card row must belong to this branch through lastbrano. memberno and card_no
                ' are bound in that order to the two "?" markers.
                SQL = "Select * from cardno where memberno=? and card_no=?" _
                  & " and lastbrano='" & userlogin.Branch_NO & "'"

                pConnCom = BuildCommand(SQL, pConn, memberno.Text, card_no.Text)
                Pcrs = pConnCom.ExecuteReader
                ' No card row for this branch: closes everything, clears memberno and stops, so no
                ' promotion is applied.
                If Pcrs.Read = False Then
                    WinConn.Close()
                    Pcrs.Close()
                    pConn.Close()
                    Me.Msg.Text = "已完成跨店搜尋,查無此卡號......."
                    MsgBox("查無此卡號", 0, "Error")
                    memberno.Text = ""
                    Exit Sub
                End If
                member_no.Text = Pcrs("member_no")
                kindno.Text = Pcrs("cardkind")
                storeno.Text = Pcrs("storeno")
                cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcrs("cardno"))), 8)
                ' The credit shown is the sum of two columns; for example, newcredit 100 and
                ' newbonus 20 display as 120.
                credit.Text = Pcrs("newcredit") + Pcrs("newbonus")
                ticket.Text = Pcrs("newticket")
                level.Text = Pcrs("class")
                point.Text = Pcrs("lastpoint")
                ' Builds a year-month-day string by hand, zero-padding month and day; month 3 and
                ' day 7 give "03" and "07".
                redate.Text = Microsoft.VisualBasic.Trim(Str(DateAndTime.Year(Pcrs("lastdate")))) & "-" _
                     & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Month(Pcrs("lastdate")))), 2) & "-" _
                     & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Day(Pcrs("lastdate")))), 2)
                total.Text = Pcrs("amount")
                ' Val turns non-numeric text into 0, so an empty addtick leaves newtick equal to
                ' the current ticket count.
                newtick.Text = Val(ticket.Text) + Val(addtick.Text)
                Pcrs.Close()
                pConn.Close()
                WinConn.Close()
            End If

            ' logcardno is the card number written into the log tables. It stays "" when the
            ' branch row is not found, and the log rows then carry an empty card number.
            Dim logcardno As String
            logcardno = ""


            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "select * from branch where brano=?"
            WinConnCom = BuildCommand(SQL, WinConn, Me.brano.Text)
            rs = WinConnCom.ExecuteReader
            If rs.Read = True Then
                Me.sbranch.Text = rs("branch")
                ' The branch number is followed by the card number zero-padded so the total is ten
                ' characters. For example, brano "12" and card 1234 give "12" plus "00001234",
                ' that is "1200001234".
                logcardno = Trim(Me.brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(Me.cardno.Text)), 10 - Microsoft.VisualBasic.Len(Microsoft.VisualBasic.Trim(Me.brano.Text)))
            End If
            rs.Close()
            WinConn.Close()

            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' Val strips the zero padding, so "00001234" is matched as 1234. When no row is found,
            ' both checks below are skipped and processing continues.
            SQL = "select * from cardno where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read() = True Then
                ' A ban value of "*" locks the card. Any cardkind other than "C" is refused, and
                ' only that refusal also resets connActive to 0.
                If Pcrs("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox(GLang(userlogin.Area_Loca, "msglocked"), 0, GLang(userlogin.Area_Loca, "msgerror"))
                    Exit Sub
                Else
                    If Pcrs("cardkind") <> "C" Then
                        Pcrs.Close()
                        pConn.Close()
                        MsgBox("附屬卡無法使用", 0, GLang(userlogin.Area_Loca, "msgerror"))
                        connActive = 0
                        Exit Sub
                    End If
                End If
            End If
            Pcrs.Close()
            pConn.Close()

            ' Reads the member row again for the full name and birthday, then copies the birthday
            ' text into the bday column of the matching card row.
            FunCardCon = New OdbcConnection(FunCardStr)
            FunCardCon.Open()
            SQL = "Select * from member where memberno=?"
            FunCardConCom = BuildCommand(SQL, FunCardCon, Me.memberno.Text)
            FunCardRs = FunCardConCom.ExecuteReader
            If FunCardRs.Read() Then
                FullName.Text = FunCardRs("fullname")
                Bday.Text = Format(FunCardRs("birthday"), "yyy-MM-dd")
                ' A member whose class is "X" is refused here as well, with the message also shown
                ' in Msg; the card row's bday is not updated in that case.
                If FunCardRs("class") = "X" Then
                    FunCardRs.Close()
                    FunCardCon.Close()
                    Msg.Text = "會員卡已鎖卡"
                    MsgBox("會員卡已鎖卡", 0, "Error")
                    Exit Sub
                Else
                    pConn = New OdbcConnection(PCOINStr)
                    pConn.Open()
                    SQL = "update cardno set bday=? where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
                    pConnCom = BuildCommand(SQL, pConn, Bday.Text)
                    pConnCom.ExecuteNonQuery()
                    pConn.Close()
                End If
            Else
                FunCardRs.Close()
                FunCardCon.Close()
                MsgBox("查無此會員卡", 0, "Error")
                Exit Sub
            End If
            FunCardRs.Close()
            FunCardCon.Close()


            ' By this point the bday update has already been executed, so even a scan that stops
            ' for lack of a selected promotion has changed the card row.
            If promono.Text = "" Then
                MsgBox("活動未選,請先選擇活動", 0, "活動未選")
                ClearData()
                Exit Sub
            End If
            ' A negative TicketQTY deducts tickets. For example, a balance of 5 and a quantity of
            ' -8 give -3, which is refused.
            If Val(Me.ticket.Text) + Val(Me.TicketQTY.Text) < 0 Then
                MsgBox("彩票數不足", 0, "Error")
                Exit Sub
            End If

            ' addtick mirrors the requested quantity, and newtick is the balance after it is
            ' applied; the cardno updates below use both values.
            addtick.Text = Val(TicketQTY.Text)
            newtick.Text = Val(ticket.Text) + Val(addtick.Text)
            CheckExists = False
            ' WinConn and pConn are opened once here and shared by every branch below. Each exit
            ' path closes them itself.
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            ' Ban.Text chooses the rule set: exactly "PA", or a first character of "B" or "P". Any
            ' other value writes nothing here and still reaches the completion message.
            If Me.Ban.Text = "PA" Then
                Dim times As Integer
                times = 0
                ' times is always 0 at this point, so the test reduces to comparing months. For
                ' example, a birthday in month 5 scanned in month 6 is refused and the ticket
                ' fields are reset.
                If Month(Bday.Text) <> Month(LogDay) And times = 0 Then
                    addtick.Text = 0
                    newtick.Text = Val(ticket.Text)
                    pConn.Close()
                    WinConn.Close()
                    MsgBox("本月非壽星", 0, "Error")
                    Exit Sub
                End If
                FunCardCon = New OdbcConnection(FunCardStr)
                FunCardCon.Open()
                ' Scans every MEMPROMO row with promono '3001' for this member in the member
                ' database. A row dated in the same year as LogDay sets CheckExists, and a message
                ' is shown for each matching row, so two such rows show two messages.
                SQL = "select * from MEMPROMO where  promono='3001' and memberno=? order by date"
                FunCardConCom = BuildCommand(SQL, FunCardCon, memberno.Text)
                FunCardRs = FunCardConCom.ExecuteReader()
                Do While FunCardRs.Read() = True
                    If Year(FunCardRs("date")) = Year(LogDay) Then
                        CheckExists = True
                        Msg.Text = "已取消作業"
                        MsgBox(FunCardRs("vtime") & "本年度生日禮已領取過", 0, "Error")
                    End If
                Loop
                If CheckExists = True Then
                    addtick.Text = 0
                    newtick.Text = Val(ticket.Text)
                    FunCardRs.Close()
                    FunCardCon.Close()
                    WinConn.Close()
                    pConn.Close()
                    Exit Sub
                End If
                FunCardRs.Close()

                ' An unlinked card (empty card_no) is keyed by cardno and storeno. It gets a new
                ' row when none exists; otherwise lastticket grows by addtick and lastpoint by
                ' PointQTY. A linked card instead has newticket set to the absolute value newtick,
                ' keyed by memberno, card_no and this branch.
                If card_no.Text = "" Then
                    SQL = "select * from cardno where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = False Then
                        ' A new row starts with lastticket equal to newtick and lastpoint equal to
                        ' PointQTY. The four markers take kindno, level, memberno and isudate, in
                        ' that order.
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" _
                        & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" _
                        & Val(Me.storeno.Text) & "','" & Val(Me.cardno.Text) & "','" & Val(Me.total.Text) & "','" & Val(Me.credit.Text) & "','" _
                        & Val(Me.newtick.Text) & "',?,?,'" & Val(Me.PointQTY.Text) & "')"
                        pConnCom = BuildCommand(SQL, pConn, Me.kindno.Text, Me.level.Text, Me.memberno.Text, Me.isudate.Text)
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket=lastticket+'" & Val(Me.addtick.Text) & "',lastpoint=lastpoint+'" & Val(Me.PointQTY.Text) _
                        & "' where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
                        pConnCom = New OdbcCommand(SQL, pConn)
                    End If
                    Pcrs.Close()
                Else
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(Me.newtick.Text) & "',lastpoint=lastpoint+'" & Val(Me.PointQTY.Text) _
                    & "' where memberno=?" _
                    & " and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                    pConnCom = BuildCommand(SQL, pConn, Me.memberno.Text, Me.card_no.Text)
                End If
                ' Runs whichever of the insert or update commands was chosen above.
                pConnCom.ExecuteNonQuery()

                ' Writes a coin row only for a positive CoinQTY. fntick is 0 and addtick is the
                ' coin count. The markers take promono, promoname, logcardno, the user name, the
                ' fixed machine text and memberno, in that order.
                If Me.CoinQTY.Text > 0 Then
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" _
                     & LogDay & "','" & LogDay & " " & LogTime _
                     & "',?,?" _
                     & ",'" & "C" & "','" & "贈幣" & "',?,'" & Val(0) _
                     & "','" & Val(Me.CoinQTY.Text) & "',?,'" & "" _
                     & "',?" _
                     & ",'" & "" & "',?)"

                    WinConnCom = BuildCommand(SQL, WinConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()
                End If

                ' A positive TicketQTY is logged to rfhandcard, with fntick holding the balance
                ' before the grant, and is then added to the day's TEATER total. A negative
                ' quantity writes neither row.
                If Me.TicketQTY.Text > 0 Then
                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" _
                     & LogDay & "','" & LogDay & " " & LogTime _
                     & "',?,?,'" _
                     & "B" & "','" & "Bonus" & "',?,'" & Val(Me.ticket.Text) & "','" & Val(Me.TicketQTY.Text) & "'," _
                     & "?,'" & "800012" _
                     & "',?" _
                     & ",'" & "*" & "',?)"
                    WinConnCom = BuildCommand(SQL, WinConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()

                    ' Makes sure a TEATER row exists for LogDay and this branch before the update
                    ' below, so that the increment of bonusout has a row to change.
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

                ' Points go to one of two logs. A positive PointQTY goes to HANDPOINT. A negative
                ' one goes to SUBPOINT as its magnitude, so -30 is stored as 30. Zero writes
                ' nothing.
                If PointQTY.Text > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" _
                    & LogDay & "','" & LogDay & " " & LogTime _
                    & "',?,?,'" _
                    & "P" & "','" & "Point" & "',?,'" & Val(Me.point.Text) & "','" _
                    & Val(Me.PointQTY.Text) & "',?,'" & "" _
                    & "',?,'" & "*" & "')"
                    pConnCom = BuildCommand(SQL, pConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                    pConnCom.ExecuteNonQuery()
                Else
                    If PointQTY.Text < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" _
                        & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & "P" & "',?" _
                        & ",'" & Val(Me.point.Text) _
                        & "','" & Val(Me.PointQTY.Text) * -1 & "','" & "*" & "')"
                        pConnCom = BuildCommand(SQL, pConn, logcardno)
                        pConnCom.ExecuteNonQuery()
                    End If
                End If

                ' This history row goes to the pConn database with mark '*'. localbranch is
                ' Branch_SerNO, and the four quantities are bound as their text.
                SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" _
                & LogDay & "','" & LogTime _
                & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "?" _
                & ",?" _
                & ",'" & userlogin.Branch_SerNO _
                & "','" & LogDay & " " & LogTime & "',?" _
                & ",'" & "*" _
                & "',?" _
                & ",?" _
                & ",?" _
                & ",?)"
                pConnCom = BuildCommand(SQL, pConn, memberno.Text, promono.Text, vgift_lib.tTransfer(promoname.Text), vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                pConnCom.ExecuteNonQuery()

                ' A second history row goes to the member database with brano set. This is the
                ' table that the '3001' yearly check and the "P" branch limits read. After it, the
                ' member's cometimes is incremented and comedate is set.
                SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" _
               & LogDay & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
               & "?" _
               & ",?" _
               & ",'" & userlogin.Branch_SerNO _
               & "','" & LogDay & " " & LogTime & "',?" _
               & ",'" & userlogin.Branch_NO _
               & "',?" _
               & ",?" _
               & ",?" _
               & ",?)"
                FunCardConCom = BuildCommand(SQL, FunCardCon, memberno.Text, promono.Text, vgift_lib.tTransfer(promoname.Text), vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                FunCardConCom.ExecuteNonQuery()
                SQL = "update MEMBER set cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
                FunCardConCom = BuildCommand(SQL, FunCardCon, memberno.Text)
                FunCardConCom.ExecuteNonQuery()
                WinConn.Close()
                FunCardCon.Close()
                pConn.Close()

            ElseIf Microsoft.VisualBasic.Mid(Me.Ban.Text, 1, 1) = "B" Then
                ' In the "B" branch, both limit checks read MEMPROMO on pConn. The branch writes
                ' only the pConn history row: no member-database history row and no MEMBER update.
                If Me.dayonly.Checked = True Then
                    ' With dayonly checked, any history row for this promotion and member dated
                    ' LogDay refuses the scan and resets the ticket fields.
                    SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono=? and memberno=?"
                    pConnCom = BuildCommand(SQL, pConn, Me.promono.Text, Me.memberno.Text)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = True Then
                        addtick.Text = 0
                        newtick.Text = Val(ticket.Text)
                        Pcrs.Close()
                        WinConn.Close()
                        pConn.Close()
                        Msg.Text = "已取消作業"
                        MsgBox("當日已使用過", 0, "Error")
                        Exit Sub
                    End If
                    Pcrs.Close()
                End If

                ' A times value of 0 turns the limit off. Otherwise every earlier use of this
                ' promotion by this member is counted; for example, a limit of 3 with 3 earlier
                ' rows is refused.
                If Val(Me.times.Text) <> 0 Then
                    SQL = "select count(*) times from MEMPROMO where promono=? and memberno=?"
                    pConnCom = BuildCommand(SQL, pConn, Me.promono.Text, Me.memberno.Text)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = True Then
                        If IsDBNull(Pcrs("times")) = False Then
                            If Pcrs("times") >= Val(Me.times.Text) Then
                                addtick.Text = 0
                                newtick.Text = Val(ticket.Text)
                                Pcrs.Close()
                                WinConn.Close()
                                pConn.Close()
                                Msg.Text = "已取消作業"
                                MsgBox("已超過使用次數", 0, "Error")
                                Exit Sub
                            End If
                        End If
                        Pcrs.Close()
                    End If

                End If


                ' Applies the same card-row rules as the "PA" branch: an unlinked card is inserted
                ' or incremented by cardno and storeno, and a linked card has newticket set.
                If Me.card_no.Text = "" Then
                    SQL = "select * from cardno where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = False Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" _
                        & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" _
                        & Val(Me.storeno.Text) & "','" & Val(Me.cardno.Text) & "','" & Val(Me.total.Text) & "','" & Val(Me.credit.Text) & "','" _
                        & Val(Me.newtick.Text) & "',?,?,'" & Val(Me.PointQTY.Text) & "')"
                        pConnCom = BuildCommand(SQL, pConn, Me.kindno.Text, Me.level.Text, Me.memberno.Text, Me.isudate.Text)
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket=lastticket+'" & Val(Me.addtick.Text) & "',lastpoint=lastpoint+'" & Val(Me.PointQTY.Text) _
                        & "' where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
                        pConnCom = New OdbcCommand(SQL, pConn)
                    End If
                    Pcrs.Close()
                Else
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(Me.newtick.Text) & "',lastpoint=lastpoint+'" & Val(Me.PointQTY.Text) _
                    & "' where memberno=?" _
                    & " and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                    pConnCom = BuildCommand(SQL, pConn, Me.memberno.Text, Me.card_no.Text)
                End If
                pConnCom.ExecuteNonQuery()

                ' Coin, ticket and point logging here matches the "PA" branch, with the same
                ' marker order and the same TEATER upkeep.
                If Me.CoinQTY.Text > 0 Then
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" _
                     & LogDay & "','" & LogDay & " " & LogTime _
                     & "',?,?" _
                     & ",'" & "C" & "','" & "贈幣" & "',?,'" & Val(0) _
                     & "','" & Val(Me.CoinQTY.Text) & "',?,'" & "" _
                     & "',?" _
                     & ",'" & "" & "',?)"

                    WinConnCom = BuildCommand(SQL, WinConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()
                End If

                If Me.TicketQTY.Text > 0 Then
                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" _
                     & LogDay & "','" & LogDay & " " & LogTime _
                     & "',?,?,'" _
                     & "B" & "','" & "Bonus" & "',?,'" & Val(Me.ticket.Text) & "','" & Val(Me.TicketQTY.Text) & "'," _
                     & "?,'" & "800012" _
                     & "',?" _
                     & ",'" & "*" & "',?)"
                    WinConnCom = BuildCommand(SQL, WinConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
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

                If PointQTY.Text > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" _
                    & LogDay & "','" & LogDay & " " & LogTime _
                    & "',?,?,'" _
                    & "P" & "','" & "Point" & "',?,'" & Val(Me.point.Text) & "','" _
                    & Val(Me.PointQTY.Text) & "',?,'" & "" _
                    & "',?,'" & "*" & "')"
                    pConnCom = BuildCommand(SQL, pConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                    pConnCom.ExecuteNonQuery()
                Else
                    If PointQTY.Text < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" _
                        & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & "P" & "',?" _
                        & ",'" & Val(Me.point.Text) _
                        & "','" & Val(Me.PointQTY.Text) * -1 & "','" & "*" & "')"
                        pConnCom = BuildCommand(SQL, pConn, logcardno)
                        pConnCom.ExecuteNonQuery()
                    End If
                End If

                ' History row for the "B" branch. It is the row that this branch's own dayonly and
                ' times checks read on later scans.
                SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" _
                & LogDay & "','" & LogTime _
                & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "?" _
                & ",?" _
                & ",'" & userlogin.Branch_SerNO _
                & "','" & LogDay & " " & LogTime & "',?" _
                & ",'" & "*" _
                & "',?" _
                & ",?" _
                & ",?" _
                & ",?)"
                pConnCom = BuildCommand(SQL, pConn, memberno.Text, promono.Text, vgift_lib.tTransfer(promoname.Text), vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                pConnCom.ExecuteNonQuery()
                WinConn.Close()
                pConn.Close()
            ElseIf Mid(Me.Ban.Text, 1, 1) = "P" Then
                ' The "P" branch opens the member-database connection first, because both of its
                ' limit checks read MEMPROMO there rather than on pConn.
                FunCardCon = New OdbcConnection(FunCardStr)
                FunCardCon.Open()
                ' The same once-per-day test as the "B" branch, but against the member database;
                ' on refusal all three connections are closed.
                If Me.dayonly.Checked = True Then
                    SQL = "select * from MEMPROMO where date='" & LogDay & "' and promono=? and memberno=?"
                    FunCardConCom = BuildCommand(SQL, FunCardCon, Me.promono.Text, Me.memberno.Text)
                    FunCardRs = FunCardConCom.ExecuteReader
                    If FunCardRs.Read = True Then
                        addtick.Text = 0
                        newtick.Text = Val(ticket.Text)
                        FunCardRs.Close()
                        FunCardCon.Close()
                        WinConn.Close()
                        Pcrs.Close()
                        pConn.Close()
                        Msg.Text = "已取消作業"
                        MsgBox("當日已使用過", 0, "Error")
                        Exit Sub
                    End If
                    FunCardRs.Close()
                End If

                ' The same total-use limit as the "B" branch, counted in the member database,
                ' where this branch's second history insert below adds to the count.
                If Val(Me.times.Text) <> 0 Then
                    SQL = "select count(*) times from MEMPROMO where promono=? and memberno=?"
                    FunCardConCom = BuildCommand(SQL, FunCardCon, Me.promono.Text, Me.memberno.Text)
                    FunCardRs = FunCardConCom.ExecuteReader
                    If FunCardRs.Read = True Then
                        If IsDBNull(FunCardRs("times")) = False Then
                            If FunCardRs("times") >= Val(Me.times.Text) Then
                                addtick.Text = 0
                                newtick.Text = Val(ticket.Text)
                                FunCardRs.Close()
                                FunCardCon.Close()
                                WinConn.Close()
                                Pcrs.Close()
                                pConn.Close()
                                Msg.Text = "已取消作業"
                                MsgBox("已超過使用次數", 0, "Error")
                                Exit Sub
                            End If
                        End If
                        FunCardRs.Close()
                    End If
                End If


                ' The card-row handling is identical to the other two branches.
                If Me.card_no.Text = "" Then
                    SQL = "select * from cardno where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    Pcrs = pConnCom.ExecuteReader
                    If Pcrs.Read = False Then
                        SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate,lastpoint) values ('" _
                        & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" _
                        & Val(Me.storeno.Text) & "','" & Val(Me.cardno.Text) & "','" & Val(Me.total.Text) & "','" & Val(Me.credit.Text) & "','" _
                        & Val(Me.newtick.Text) & "',?,?,'" & Val(Me.PointQTY.Text) & "')"
                        pConnCom = BuildCommand(SQL, pConn, Me.kindno.Text, Me.level.Text, Me.memberno.Text, Me.isudate.Text)
                    Else
                        SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket=lastticket+'" & Val(Me.addtick.Text) & "',lastpoint=lastpoint+'" & Val(Me.PointQTY.Text) _
                        & "' where cardno='" & Val(Me.cardno.Text) & "' and storeno='" & Val(Me.storeno.Text) & "'"
                        pConnCom = New OdbcCommand(SQL, pConn)
                    End If
                    Pcrs.Close()


                Else
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(Me.newtick.Text) & "',lastpoint=lastpoint+'" & Val(Me.PointQTY.Text) _
                    & "' where memberno=?" _
                    & " and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                    pConnCom = BuildCommand(SQL, pConn, Me.memberno.Text, Me.card_no.Text)
                End If
                pConnCom.ExecuteNonQuery()

                ' Coin, ticket and point logging is identical to the other branches.
                If Me.CoinQTY.Text > 0 Then
                    SQL = "insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" _
                     & LogDay & "','" & LogDay & " " & LogTime _
                     & "',?,?" _
                     & ",'" & "C" & "','" & "贈幣" & "',?,'" & Val(0) _
                     & "','" & Val(Me.CoinQTY.Text) & "',?,'" & "" _
                     & "',?" _
                     & ",'" & "" & "',?)"

                    WinConnCom = BuildCommand(SQL, WinConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
                    WinConnCom.ExecuteNonQuery()
                End If

                If Me.TicketQTY.Text > 0 Then
                    SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) values ('" _
                     & LogDay & "','" & LogDay & " " & LogTime _
                     & "',?,?,'" _
                     & "B" & "','" & "Bonus" & "',?,'" & Val(Me.ticket.Text) & "','" & Val(Me.TicketQTY.Text) & "'," _
                     & "?,'" & "800012" _
                     & "',?" _
                     & ",'" & "*" & "',?)"
                    WinConnCom = BuildCommand(SQL, WinConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"), memberno.Text)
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

                If PointQTY.Text > 0 Then
                    SQL = "insert into HANDPOINT (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values ('" _
                    & LogDay & "','" & LogDay & " " & LogTime _
                    & "',?,?,'" _
                    & "P" & "','" & "Point" & "',?,'" & Val(Me.point.Text) & "','" _
                    & Val(Me.PointQTY.Text) & "',?,'" & "" _
                    & "',?,'" & "*" & "')"
                    pConnCom = BuildCommand(SQL, pConn, promono.Text, vgift_lib.tTransfer(Me.promoname.Text), logcardno, vgift_lib.tTransfer(userlogin.User_Name), vgift_lib.tTransfer("廣告促銷 - 會員行銷"))
                    pConnCom.ExecuteNonQuery()
                Else
                    If PointQTY.Text < 0 Then
                        SQL = "insert into SUBPOINT (date,vtime,cardkind,cardno,fntick,extick,ban) values ('" _
                        & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & "P" & "',?" _
                        & ",'" & Val(Me.point.Text) _
                        & "','" & Val(Me.PointQTY.Text) * -1 & "','" & "*" & "')"
                        pConnCom = BuildCommand(SQL, pConn, logcardno)
                        pConnCom.ExecuteNonQuery()
                    End If
                End If
                ' Like the "PA" branch, this branch writes history rows to both databases and
                ' updates the member's visit count.
                SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  ('" _
                & LogDay & "','" & LogTime _
                & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
                & "?" _
                & ",?" _
                & ",'" & userlogin.Branch_SerNO _
                & "','" & LogDay & " " & LogTime & "',?" _
                & ",'" & "*" _
                & "',?" _
                & ",?" _
                & ",?" _
                & ",?)"
                pConnCom = BuildCommand(SQL, pConn, memberno.Text, promono.Text, vgift_lib.tTransfer(promoname.Text), vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                pConnCom.ExecuteNonQuery()

                SQL = "insert into MEMPROMO (date,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,brano,ticketqty,coinqty,giftqty,pointqty) values  ('" _
               & LogDay & "',?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "'," _
               & "?" _
               & ",?" _
               & ",'" & userlogin.Branch_SerNO _
               & "','" & LogDay & " " & LogTime & "',?" _
               & ",'" & userlogin.Branch_NO _
               & "',?" _
               & ",?" _
               & ",?" _
               & ",?)"
                FunCardConCom = BuildCommand(SQL, FunCardCon, memberno.Text, promono.Text, vgift_lib.tTransfer(promoname.Text), vgift_lib.tTransfer(userlogin.User_Name), TicketQTY.Text, CoinQTY.Text, GiftQTY.Text, PointQTY.Text)
                FunCardConCom.ExecuteNonQuery()
                SQL = "update MEMBER set cometimes=cometimes+'1',comedate='" & LogDay & "' where memberno=?"
                FunCardConCom = BuildCommand(SQL, FunCardCon, memberno.Text)
                FunCardConCom.ExecuteNonQuery()
                WinConn.Close()
                FunCardCon.Close()
                pConn.Close()
            End If

            ' Reached after any branch completes, including when Ban.Text matches none of the
            ' three rule sets.
            MsgBox("完成兌換", 0, "結束")
            ClearData()
        End If

        ' Keeps the normal path from falling into the error handler below.
        Exit Sub

' Reports the error number and description together. Each connection is closed only if it is still
' open, so a connection that an earlier step already closed is not touched again.
err_message:
        InsrtMSG.Visible = 0
        MsgBox(Err.Number & Err.Description, 0, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Adds one positional parameter per argument, in argument order, so the nth value fills the
    ''' nth "?" marker. For example, BuildCommand("... memberno=? and card_no=?", pConn, "M1", "C9")
    ''' binds "M1" and then "C9". With no values, the command has no parameters. The command is
    ''' returned without being run.
    ''' </summary>
    Private Shared Function BuildCommand(sqlText As String, conn As OdbcConnection, ParamArray values() As Object) As OdbcCommand
        Dim cmd As New OdbcCommand(sqlText, conn)
        For Each v As Object In values
            cmd.Parameters.AddWithValue("?", v)
        Next
        Return cmd
    End Function

End Class
