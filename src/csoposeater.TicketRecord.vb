' Records a ticket transaction for a card and then resets the form for the next step. EditPoint
' first inserts or updates the card's row in cardno over the PCOINStr connection. It then uses the
' WinGiftStr connection to make sure a teater row exists for the day and branch, adds the amounts
' to that row's counters, and appends a history row chosen by Fun_Key and SelReader.
' CreateOdbcCommand builds every statement that has positional ? markers, so each argument list
' must follow marker order. Form-level fields such as SQL, LogDay, LogTime, the connections and
' Fun_Key carry state between calls.
Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ODBC binds ? markers by position, not by name, so the Nth value in args fills the Nth
    ''' marker. A Nothing entry is sent as an empty string. An empty list adds no parameters, which
    ''' suits SQL text that has no markers.
    ''' </summary>
    Private Function CreateOdbcCommand(ByVal sqlText As String, ByVal conn As Odbc.OdbcConnection, ByVal args As List(Of String)) As Odbc.OdbcCommand
        Dim cmd As New Odbc.OdbcCommand(sqlText, conn)
        For Each value As String In args
            cmd.Parameters.AddWithValue("?", If(value, ""))
        Next
        Return cmd
    End Function

    Sub EditPoint()
        ' Starts empty so that branches which build marker-free SQL can still go through
        ' CreateOdbcCommand with zero parameters.
        Dim sqlArgs As New List(Of String)
        If RF_ST = True Then _cardPolling.StopPolling()
        ' All database work and the display update happen only for a nonzero amount. With zero,
        ' the method skips straight to the message box and the form reset.
        If vticket.Text <> 0 Then
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            ' Looks up the card by card number and store number to decide between insert and
            ' update.
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            ' No row yet, so one is created. The four ? markers take kind, class, member number
            ' and issue date, in that order. The timestamp uses LogDay and the hours:minutes part
            ' of LogTime, for example "09:05:33" becomes "09:05".
            If Not Pcrs.Read Then
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" _
                & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,?)"
                sqlArgs = New List(Of String) From {kindno.Text, level.Text, memberno.Text, isudate.Text}
            Else
                ' When SelReader is 2, the row is matched by cardno and storeno and only
                ' lastticket changes, with no markers. Any other value matches by memberno,
                ' card_no and branch and writes newticket instead.
                If SelReader = 2 Then
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                Else
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) _
                    & "' where memberno=? and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                    sqlArgs = New List(Of String) From {memberno.Text, card_no.Text}
                End If
            End If
            ' The reader is closed before pConn is reused for the write.
            Pcrs.Close()
            pConnCom = CreateOdbcCommand(SQL, pConn, sqlArgs)
            pConnCom.ExecuteNonQuery()
            pConn.Close()
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' Finally closes WinConn even if any statement in the block throws.
            Try
            ' The teater counter updates below use relative arithmetic such as tickout=tickout+n.
            ' They would match no row unless a row for this date and branch exists first, so one
            ' is inserted when missing.
            SQL = "select * from teater where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            rs = WinConnCom.ExecuteReader
            Dim teaterFound As Boolean = rs.Read
            rs.Close()
            If Not teaterFound Then
                SQL = "insert into teater (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
            End If

            ' Adjusts the FUNCARD stock counters only when all four conditions hold. Val of an
            ' empty Flag gives 0, which passes the first test.
            If Val(Flag.Text) <> 1 And SelReader = 2 And kindclass.Text <> "M" And card_no.Text = "" Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='FUNCARD' and logbrano='" & userlogin.Branch_NO & "'"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
            End If

            ' Each case adds vticket to one teater column and debticket to both newticket and
            ' tickin, then logs one history row. Any other Fun_Key value skips the counters and
            ' the log.
            Select Case Fun_Key
                Case "F1"
                    SQL = "update teater set tickout=tickout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket _
                    & "',tickin=tickin+'" & debticket & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    ' SelReader 2 logs to cardmember, other values to rfcardmember. The markers
                    ' take Cardname, memberno and member_no in that order.
                    If SelReader = 2 Then
                        SQL = "insert into cardmember (date,vtime,cardkind,cardno,fntick,extick,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','T',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','*',?,?)"
                    Else
                        SQL = "insert into rfcardmember (date,vtime,cardkind,cardno,fntick,extick,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','T',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','*',?,?)"
                    End If
                    sqlArgs = New List(Of String) From {Cardname, memberno.Text, member_no.Text}

                    WinConnCom = CreateOdbcCommand(SQL, WinConn, sqlArgs)
                    WinConnCom.ExecuteNonQuery()

                Case "F2"
                    SQL = "update teater set tickout=tickout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    ' The markers take handname, cardno, user, memberno and member_no in that
                    ' order, which matches the five-item list below.
                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'T','Ticket',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,'','*',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'T','Ticket',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,'','*',?,?)"
                    End If
                    sqlArgs = New List(Of String) From {funhead.Text, Cardname, User1, memberno.Text, member_no.Text}

                    WinConnCom = CreateOdbcCommand(SQL, WinConn, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                Case "F3"
                    ' Same as F2 except the amount goes to the reissue counter instead of tickout.
                    SQL = "update teater set reissue=reissue+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'T','Ticket',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,'','*',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'T','Ticket',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,'','*',?,?)"
                    End If
                    sqlArgs = New List(Of String) From {funhead.Text, Cardname, User1, memberno.Text, member_no.Text}

                    WinConnCom = CreateOdbcCommand(SQL, WinConn, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                Case "F5"
                    ' For a card kind of "T", the amount is counted in detick and logged as a
                    ' ticket row. Any other kind goes to bonusout and is logged as a PBonus row
                    ' that also records the machine.
                    If Cardkind = "T" Then
                        SQL = "update teater set detick=detick+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket _
                        & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                        If SelReader = 2 Then
                            SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'T','Ticket',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,'','*',?,?)"
                        Else
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'T','Ticket',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,'','*',?,?)"
                        End If
                        sqlArgs = New List(Of String) From {funhead.Text, Cardname, User1, memberno.Text, member_no.Text}
                    Else
                        SQL = "update teater set bonusout=bonusout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket _
                        & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                        If SelReader = 2 Then
                            ' This form has seven markers: handname, cardno, user, machno,
                            ' machine, memberno, member_no. The machine text is passed through
                            ' vgift_lib.tTransfer before binding.
                            SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'B','PBonus',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,?,?,'*',?,?)"
                        Else
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'B','PBonus',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,?,?,'*',?,?)"
                        End If
                        sqlArgs = New List(Of String) From {funhead.Text, Cardname, User1, machno.Text, vgift_lib.tTransfer(machine.Text), memberno.Text, member_no.Text}
                    End If
                    ' Runs the history insert for whichever F5 branch was taken, using the
                    ' argument list that branch built.
                    WinConnCom = CreateOdbcCommand(SQL, WinConn, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                Case "F6"
                    ' F6 always takes the bonus path, so it writes the same counters and
                    ' seven-marker log row as the non-T branch of F5.
                    SQL = "update teater set bonusout=bonusout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'B','PBonus',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,?,?,'*',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime _
                        & "','" & Fun_Key & "',?,'B','PBonus',?,'" & Val(ticket.Text) & "','" & Val(addtick.Text) & "',?,?,?,'*',?,?)"
                    End If
                    sqlArgs = New List(Of String) From {funhead.Text, Cardname, User1, machno.Text, vgift_lib.tTransfer(machine.Text), memberno.Text, member_no.Text}
                    WinConnCom = CreateOdbcCommand(SQL, WinConn, sqlArgs)
                    WinConnCom.ExecuteNonQuery()

            End Select
            Finally
            WinConn.Close()
            End Try
            If RF_ST = True Then _cardPolling.StopPolling()
            ' Sends the original and remaining ticket counts to the display only when LCD is
            ' positive. Right(Space(20) & x, 20) right-aligns each number in 20 characters, for
            ' example "150" gets 17 leading spaces.
            If LCD > 0 Then
                Send_Display(LCD, Chr(12))
                LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
                Send_Display(LCD, Chr(27) + "qE" + LcdData + Chr(13))
                LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
                Send_Display(LCD, Chr(27) + "qF" + LcdData + Chr(13))
            End If

        End If
        Msg.Text = "VIP Card" & GLanguage.GLang(userlogin.Area_Loca, "msgremove")
        ' The dialog is modal, so the reset below waits until the operator dismisses it.
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgend"))
        ' The SQL above used the LogTime and LogDay set before this call. Recomputing them here
        ' prepares them for the next record. Each part is zero-padded to two digits, for example
        ' month 3 becomes Right("003", 2) = "03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        vticket.Text = 0
        machno.Text = ""
        machine.Text = ""

        ' The branch depends on the mode just completed. F1 restarts its own flow, F6 stays ready
        ' for the next machine, and the others leave function mode.
        If Fun_Key = "F1" Then
            vticket.ReadOnly = True
            vticket.Text = 0
            CKID = 0
            IDoK = 0
            PressSTOP = False
            fungroup.Enabled = True
            f8button.Enabled = False
            Msg.Text = funhead.Text
            Pollreader.Enabled = False
            connActive = False
            ' Clicking f1button re-enters F1 so the next card can be handled without choosing the
            ' function again.
            f1button.PerformClick()
        ElseIf Fun_Key = "F6" Then
            vticket.Text = 0
            machno.Text = ""
            machine.Text = ""
            ' Focus returns to the machine number field, which is made editable, so the next F6
            ' entry starts there.
            machno.Focus()
            PressSTOP = False
            fungroup.Enabled = False
            f8button.Enabled = False
            machno.ReadOnly = False
            Msg.Text = funhead.Text
            Pollreader.Enabled = False
            connActive = False

        Else
            CKID = 0
            IDoK = 0
            machno.Text = ""
            machine.Text = ""
            InsrtMSG.Visible = False
            If VIP_ST = True Then PressSTOP = True
            If RF_ST = True Then
                ' _cardPolling can be Nothing here, so StopPolling is called only when it exists.
                If _cardPolling Is Nothing Then
                Else
                    _cardPolling.StopPolling()
                End If

            End If

            machno.ReadOnly = True
            fungroup.Enabled = False
            f8button.Enabled = False
            ' After F5, the mode switches to ESC and escbutton is clicked. The second Msg
            ' assignment replaces the first, so the visible message is the msgf1f8 text.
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
                ' For F2, F3 and other keys, the amount box is cleared, made editable and focused
                ' for the next entry.
                vticket.ReadOnly = False
                vticket.Text = ""
                vticket.Focus()
                connActive = False
                Msg.Text = "完成存票"
            End If
        End If

    End Sub



End Class
