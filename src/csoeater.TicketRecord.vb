' Records a ticket deposit for the current card and then resets the form for the next action.
' EditPoint writes the card's balance to the card database, then updates daily per-branch counters
' and adds a history row in the second database. Every statement there is bound with parameters
' through AddSqlArgs. LogDay and LogTime are shared form state: the writes stamp rows with the
' values already held, and the method refreshes both at the end. The function key held in Fun_Key
' picks which counter and log table are written and how the screen is reset, which can include
' clicking f1button or escbutton to start the next step.
Imports System.IO.Ports
Imports System.Math
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Control
Imports System.Security.Permissions
Imports System.Security.Cryptography
Imports System.Net.Mail
Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

#Region "EditPoint"
    Sub EditPoint()
        Dim sqlArgs As String()
        ' Card polling is stopped before any database work when RF_ST is set, and stopped again
        ' after the writes.
        If RF_ST Then
            _cardPolling.StopPolling()
        End If
        ' The Text is compared with a number, so VB converts it first. A zero ticket amount skips
        ' all database and display work, but the message box and screen reset below still run.
        If vticket.Text <> 0 Then
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno=? and storeno=?"
            ' Val keeps the leading numeric part of the text, so "00123" becomes "123", "12ab"
            ' becomes "12", and text with no digits becomes "0". Card and store numbers are
            ' therefore matched in this normalised form.
            sqlArgs = New String() {CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
            pConnCom = New OdbcCommand(SQL, pConn)
            AddSqlArgs(pConnCom, sqlArgs)
            Pcrs = pConnCom.ExecuteReader()
            ' If no row has this card and store number, a full card row is inserted. Otherwise
            ' only the last date, time and ticket fields are updated.
            If Not Pcrs.Read Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values (?,?,?,?,?,?,?,?,?,?,?)"
                ' Strings.Left(LogTime, 5) keeps hours and minutes, so "14:07:33" is stored as
                ' "14:07".
                sqlArgs = New String() {LogDay, Strings.Left(LogTime, 5), kindno.Text, level.Text, CStr(Val(storeno.Text)), CStr(Val(cardno.Text)), CStr(Val(total.Text)), CStr(Val(credit.Text)), CStr(Val(newtick.Text)), memberno.Text, isudate.Text}
            Else
                ' When SelReader is 2, the existing row is found by card and store number. For any
                ' other reader it is found by member number, card_no and the logged-in branch, and
                ' a different ticket column is written.
                If SelReader = 2 Then
                    SQL = "update cardno set lastdate=?,lasttime=?,lastticket=? where cardno=? and storeno=?"
                    sqlArgs = New String() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), CStr(Val(cardno.Text)), CStr(Val(storeno.Text))}
                Else
                    SQL = "update cardno set lastdate=?,lasttime=?,newticket=? where memberno=? and card_no=? and lastbrano=?"
                    sqlArgs = New String() {LogDay, Strings.Left(LogTime, 5), CStr(Val(newtick.Text)), memberno.Text, card_no.Text, userlogin.Branch_NO}
                End If
            End If
            ' The reader is closed before the write command runs on the same connection.
            Pcrs.Close()
            pConnCom = New OdbcCommand(SQL, pConn)
            AddSqlArgs(pConnCom, sqlArgs)
            pConnCom.ExecuteNonQuery()
            pConn.Close()

            ' Daily statistics and history go to a second database. Its connection is closed in
            ' the Finally block even if a statement fails.
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            SQL = "select * from teater where date=? and logbrano=?"
            sqlArgs = New String() {LogDay, userlogin.Branch_NO}
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlArgs(WinConnCom, sqlArgs)
            rs = WinConnCom.ExecuteReader()
            ' Makes sure a teater row exists for today and this branch. The counter updates below
            ' only add to an existing row, so without it they would change nothing.
            If Not rs.Read Then
                rs.Close()
                SQL = "insert into teater (date,logbrano) values (?,?);"
                sqlArgs = New String() {LogDay, userlogin.Branch_NO}
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddSqlArgs(WinConnCom, sqlArgs)
                WinConnCom.ExecuteNonQuery()
            End If
            rs.Close()
            ' One FUNCARD unit is moved from stock to used only when all four hold: Flag is not 1,
            ' the reader is type 2, the class is not "M", and no card_no is present. The And
            ' operators evaluate every test.
            If Val(Flag.Text) <> 1 And SelReader = 2 And kindclass.Text <> "M" And card_no.Text = "" Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='FUNCARD' and logbrano=?"
                sqlArgs = New String() {userlogin.Branch_NO}
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddSqlArgs(WinConnCom, sqlArgs)
                WinConnCom.ExecuteNonQuery()
            End If
            ' Only F1, F2, F3, F5 and F6 write counters or history. Any other key leaves the
            ' teater row as just created or found.
            Select Case Fun_Key
                Case "F1"
                    ' For F1 and F2, the deposited amount goes to tickout. Each branch also adds
                    ' debticket to both newticket and tickin.
                    SQL = "update teater set tickout=tickout+?,newticket=newticket+?,tickin=tickin+? where date=? and logbrano=?"
                    sqlArgs = New String() {CStr(Val(vticket.Text)), CStr(debticket), CStr(debticket), LogDay, userlogin.Branch_NO}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                    ' Reader type 2 logs to cardmember. Other readers log to rfcardmember with the
                    ' same columns.
                    If SelReader = 2 Then
                        SQL = "insert into cardmember (date,vtime,cardkind,cardno,fntick,extick,ban,memberno,member_no) values (?,?,'T',?,?,?,'*',?,?)"
                    Else
                        SQL = "insert into rfcardmember (date,vtime,cardkind,cardno,fntick,extick,ban,memberno,member_no) values (?,?,'T',?,?,?,'*',?,?)"
                    End If
                    ' The array order must follow the ? markers: date, full timestamp, card name,
                    ' old tickets, added tickets, then both member numbers.
                    sqlArgs = New String() {LogDay, LogDay & " " & LogTime, Cardname, CStr(Val(ticket.Text)), CStr(Val(addtick.Text)), memberno.Text, member_no.Text}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                Case "F2"
                    SQL = "update teater set tickout=tickout+?,newticket=newticket+?,tickin=tickin+?  where date=? and logbrano=?"
                    sqlArgs = New String() {CStr(Val(vticket.Text)), CStr(debticket), CStr(debticket), LogDay, userlogin.Branch_NO}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                    If SelReader = 2 Then
                        ' Hand-operated keys log to handcard or rfhandcard. The key itself is
                        ' stored as handkind and the heading text as handname.
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values (?,?,?,?,'T','Ticket',?,?,?,?,'','*',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values (?,?,?,?,'T','Ticket',?,?,?,?,'','*',?,?)"
                    End If
                    sqlArgs = New String() {LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Cardname, CStr(Val(ticket.Text)), CStr(Val(addtick.Text)), User1, memberno.Text, member_no.Text}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                Case "F3"
                    ' F3 counts the deposit as reissue instead of tickout.
                    SQL = "update teater set reissue=reissue+?,newticket=newticket+?,tickin=tickin+?  where date=? and logbrano=?"
                    sqlArgs = New String() {CStr(Val(vticket.Text)), CStr(debticket), CStr(debticket), LogDay, userlogin.Branch_NO}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values (?,?,?,?,'T','Ticket',?,?,?,?,'','*',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values (?,?,?,?,'T','Ticket',?,?,?,?,'','*',?,?)"
                    End If
                    sqlArgs = New String() {LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Cardname, CStr(Val(ticket.Text)), CStr(Val(addtick.Text)), User1, memberno.Text, member_no.Text}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                Case "F5"
                    ' F5 counts a "T" card as detick. Any other card kind is booked as bonus, the
                    ' same way F6 is.
                    If Cardkind = "T" Then
                        SQL = "update teater set detick=detick+?,newticket=newticket+?,tickin=tickin+?  where date=? and logbrano=?"
                        sqlArgs = New String() {CStr(Val(vticket.Text)), CStr(debticket), CStr(debticket), LogDay, userlogin.Branch_NO}
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        AddSqlArgs(WinConnCom, sqlArgs)
                        WinConnCom.ExecuteNonQuery()
                        If SelReader = 2 Then
                            SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values (?,?,?,?,'T','Ticket',?,?,?,?,'','*',?,?)"
                        Else
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values (?,?,?,?,'T','Ticket',?,?,?,?,'','*',?,?)"
                        End If
                        sqlArgs = New String() {LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Cardname, CStr(Val(ticket.Text)), CStr(Val(addtick.Text)), User1, memberno.Text, member_no.Text}
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        AddSqlArgs(WinConnCom, sqlArgs)
                        WinConnCom.ExecuteNonQuery()
                    Else
                        SQL = "update teater set bonusout=bonusout+?,newticket=newticket+?,tickin=tickin+?  where date=? and logbrano=?"
                        sqlArgs = New String() {CStr(Val(vticket.Text)), CStr(debticket), CStr(debticket), LogDay, userlogin.Branch_NO}
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        AddSqlArgs(WinConnCom, sqlArgs)
                        WinConnCom.ExecuteNonQuery()
                        If SelReader = 2 Then
                            SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values (?,?,?,?,'B','PBonus',?,?,?,?,?,?,'*',?,?)"
                        Else
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values (?,?,?,?,'B','PBonus',?,?,?,?,?,?,'*',?,?)"
                        End If
                        ' Bonus rows also record the machine number and machine text. The "" &
                        ' concatenation makes a Nothing result from tTransfer become an empty
                        ' string.
                        sqlArgs = New String() {LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Cardname, CStr(Val(ticket.Text)), CStr(Val(addtick.Text)), User1, machno.Text, "" & tTransfer(machine.Text), memberno.Text, member_no.Text}
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        AddSqlArgs(WinConnCom, sqlArgs)
                        WinConnCom.ExecuteNonQuery()
                    End If

                ' F6 always books the amount as bonusout, whatever the card kind.
                Case "F6"
                    SQL = "update teater set bonusout=bonusout+?,newticket=newticket+?,tickin=tickin+?  where date=? and logbrano=?"
                    sqlArgs = New String() {CStr(Val(vticket.Text)), CStr(debticket), CStr(debticket), LogDay, userlogin.Branch_NO}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values (?,?,?,?,'B','PBonus',?,?,?,?,?,?,'*',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values (?,?,?,?,'B','PBonus',?,?,?,?,?,?,'*',?,?)"
                    End If
                    sqlArgs = New String() {LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Cardname, CStr(Val(ticket.Text)), CStr(Val(addtick.Text)), User1, machno.Text, "" & tTransfer(machine.Text), memberno.Text, member_no.Text}
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
            End Select
            Finally
                WinConn.Close()
            End Try
            If RF_ST Then
                _cardPolling.StopPolling()
            End If
            ' When an LCD port is set, the display is cleared with Chr(12). Then two lines show
            ' the original and remaining ticket counts.
            If LCD > 0 Then
                Send_Display(LCD, Chr(12))
                ' The count is padded on the left to 20 characters. For a ticket of "150", Str
                ' gives " 150", Trim gives "150", and the result is 17 spaces followed by "150".
                LcdData = "原來票數:" + Strings.Right(Space(20) + Trim(Str(ticket.Text)), 20)
                Send_Display(LCD, Chr(27) + Chr(113) + "E" + LcdData + Chr(13))
                LcdData = "剩餘票數:" + Strings.Right(Space(20) + Trim(Str(newtick.Text)), 20)
                Send_Display(LCD, Chr(27) + Chr(113) + "F" + LcdData + Chr(13))
            End If
        End If
        Msg.Text = "VIP Card" + GLanguage.GLang(userlogin.Area_Loca, "msgremove")
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgend"))
        ' Rebuilds the time as HH:MM:SS for the next record. Hour 9 gives Str " 9", Trim "9", "00"
        ' prefix "009", and the right two characters "09".
        LogTime = Strings.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        ' The date is built the same way as YYYY-MM-DD, for example 2024, 3 and 5 become
        ' "2024-03-05".
        LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        vticket.Text = 0
        machno.Text = ""
        machine.Text = ""
        '== 20110428 增加票數 掃描QR後功能再跳出 =================                 
        If Fun_Key = "F1" Then
            ' F1 locks the amount field, clears the read flags and clicks f1button. This starts a
            ' new deposit cycle at once instead of waiting for another key.
            vticket.ReadOnly = True
            vticket.Text = 0
            CKID = 0
            IDoK = 0   '增加票數後本機不繼續讀卡

            PressSTOP = False
            fungroup.Enabled = True
            f8button.Enabled = False
            Msg.Text = funhead.Text
            Pollreader.Enabled = False
            connActive = False
            f1button.PerformClick()
        ElseIf Fun_Key = "F6" Then
            ' F6 leaves the function group disabled and opens machno for input, so the next step
            ' begins with entering a machine number.
            vticket.Text = 0
            machno.Text = ""
            machine.Text = ""
            machno.Focus()
            PressSTOP = False
            fungroup.Enabled = False
            f8button.Enabled = False
            machno.ReadOnly = False
            Msg.Text = funhead.Text
            Pollreader.Enabled = False
            connActive = False
        Else
            ' For all other keys, card reading stops here: CKID and IDoK are zeroed, and PressSTOP
            ' is set when VIP_ST is on.
            CKID = 0
            IDoK = 0                 '本機不繼續讀卡
            machno.Text = ""
            machine.Text = ""
            InsrtMSG.Visible = False
            If VIP_ST Then
                PressSTOP = True
            End If
            If RF_ST Then
                ' Polling is stopped only when a polling object exists, so this branch does not
                ' fail when none was created.
                If _cardPolling Is Nothing Then

                Else
                    _cardPolling.StopPolling()
                End If
            End If
            machno.ReadOnly = True
            fungroup.Enabled = False
            f8button.Enabled = False
            ' After F5 the form switches to ESC mode and clicks escbutton. Msg is set twice, so
            ' only the "msgf1f8" text stays.
            If Fun_Key = "F5" Then
                funhead.Text = escbutton.Text
                Fun_Key = "ESC"
                Msg.Text = funhead.Text
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgf1f8")
                vticket.ReadOnly = True
                vticket.Text = 0
                connActive = False
                escbutton.PerformClick()
            Else
                ' Other keys reopen the amount field, empty and focused, for another deposit with
                ' the same key.
                vticket.ReadOnly = False
                vticket.Text = ""
                vticket.Focus()
                connActive = False
                Msg.Text = "完成存票"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds each array item to the next ? marker in order, so the array must match the marker
    ''' order in the SQL. The names p0, p1 and so on only make each parameter name unique.
    ''' </summary>
    Private Sub AddSqlArgs(ByVal cmd As OdbcCommand, ByVal args As String())
        For i As Integer = 0 To args.Length - 1
            ' A Nothing item is bound as an empty string instead of a null.
            cmd.Parameters.AddWithValue("p" & i, If(args(i), ""))
        Next
    End Sub
#End Region


End Class
