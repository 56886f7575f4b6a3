Imports SrCardReader.Common
Imports SrCardReader.Interfaces
Imports System.Data.Odbc
Imports System.IO.Ports
Imports Microsoft.VisualBasic.DateAndTime
Partial Public Class eater
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Records a finished card transaction: it saves the card's new ticket balance, adds the amount
    ''' to the branch's daily totals, logs the handout, shows the old and new counts on the customer
    ''' display, then resets the form for the next step according to Fun_Key.
    ''' </summary>
    Sub EditPoint()

        ' Polling is stopped before any database work, so the reader does not start a new card
        ' read while this transaction is being written.
        If RF_ST = True Then
            _cardPolling.StopPolling()
        End If

        ' All writes and the display update run only when the ticket amount is not zero. With
        ' zero, the method skips straight to the messages and reset below.
        If vticket.Text <> 0 Then

            '更新到卡等
            pConn = New OdbcConnection(PCOINStr)
            ' Starts empty so that the update path for SelReader 2, which binds no values, still
            ' passes a valid array to NewCommand.
            Dim pArgs As String() = {}
            Try
            pConn.Open()

            '送出點數
            SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
            ' Looks up the card by card number and store. The result only decides between
            ' inserting a new row and updating the existing one.
            pConnCom = New OdbcCommand(SQL, pConn)
            Pcrs = pConnCom.ExecuteReader
            ' A card seen for the first time gets a new row. The four bound values fill cardkind,
            ' class, memberno and issuedate, so pArgs must keep kindno, level, memberno and
            ' isudate in that order.
            If Not Pcrs.Read Then
                ' lasttime takes the first five characters of LogTime, the hours and minutes. For
                ' example, "14:32:10" gives "14:32".
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,memberno,issuedate) values ('" & LogDay & "','" & Microsoft.VisualBasic.Left(LogTime, 5) & "',?,?,'" & Val(storeno.Text) & "','" & Val(cardno.Text) & "','" & Val(total.Text) & "','" & Val(credit.Text) & "','" & Val(newtick.Text) & "',?,?)"
                pArgs = New String() {kindno.Text, level.Text, memberno.Text, isudate.Text}

            Else
                ' SelReader 2 finds the row by card number and store and sets lastticket, with no
                ' bound values. Any other reader finds it by member number, card_no and the login
                ' branch, and sets newticket instead.
                If SelReader = 2 Then
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',lastticket='" & Val(newtick.Text) & "',newcard='' where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
                Else
                    SQL = "update cardno set lastdate='" & LogDay & "',lasttime='" & Microsoft.VisualBasic.Left(LogTime, 5) & "',newticket='" & Val(newtick.Text) & "',newcard=''  where memberno=? and card_no=? and lastbrano='" & userlogin.Branch_NO & "'"
                    pArgs = New String() {memberno.Text, card_no.Text}
                End If
            End If

            ' The reader has to be closed before another command runs on the same connection.
            Pcrs.Close()
            pConnCom = NewCommand(SQL, pConn, pArgs)
            pConnCom.ExecuteNonQuery()
            Finally
            ' The connection is closed even when a statement fails. The error still leaves the
            ' method, so the daily totals below are not touched.
            pConn.Close()
            End Try
            ' The second connection holds the daily branch totals, stock counts and handout logs.
            WinConn = New OdbcConnection(WinGiftStr)
            Dim wArgs As String() = {}
            Try
            WinConn.Open()

            SQL = "select * from teater where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            rs = WinConnCom.ExecuteReader
            ' Creates today's totals row for the branch when it is missing, so the additive
            ' updates below have a row to change. Without it they would match no row and the
            ' amounts would be lost.
            If Not rs.Read Then
                SQL = "insert into teater (date,logbrano) values ('" & LogDay & "','" & userlogin.Branch_NO & "');"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
            End If
            rs.Close()

            ' A newly issued card takes one FUNCARD from the branch's stock: stock and talking
            ' drop by one and beuse rises by one.
            If Rfnewcard = True Then
                SQL = "update tmat set beuse=beuse+1,stock=stock-1,talking=talking-1 where giftno='FUNCARD' and logbrano='" & userlogin.Branch_NO & "'"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.ExecuteNonQuery()
            End If

            ' Every case adds debticket to both newticket and tickin. The cases differ in which
            ' column gets the ticket amount (tickout for F1 and F2, reissue for F3, detick or
            ' bonusout for F5, bonusout for F6) and in which log table is written. Any other
            ' Fun_Key changes no totals and writes no log.
            Select Case Fun_Key
                Case "F1"
                    SQL = "update teater set tickout=tickout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "' where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    ' SelReader 2 writes to the tables without the rf prefix, and any other value
                    ' writes to the rf tables. The column lists are the same.
                    If SelReader = 2 Then
                        SQL = "insert into cardmember (date,vtime,cardkind,cardno,fntick,extick,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "T" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & "*" & "',?,?)"
                    Else
                        SQL = "insert into rfcardmember (date,vtime,cardkind,cardno,fntick,extick,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & "T" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & "*" & "',?,?)"
                    End If

                    ' The two values fill the memberno and member_no marks, in that order.
                    WinConnCom = NewCommand(SQL, WinConn, memberno.Text, member_no.Text)
                    WinConnCom.ExecuteNonQuery()
                Case "F2"


                    SQL = "update teater set tickout=tickout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "T" & "','" & "Ticket" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "','" & "" & "','" & "*" & "',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "T" & "','" & "Ticket" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "','" & "" & "','" & "*" & "',?,?)"

                    End If
                    WinConnCom = NewCommand(SQL, WinConn, memberno.Text, member_no.Text)
                    WinConnCom.ExecuteNonQuery()
                Case "F3"
                    SQL = "update teater set reissue=reissue+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "T" & "','" & "Ticket" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "','" & "" & "','" & "*" & "',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "T" & "','" & "Ticket" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "','" & "" & "','" & "*" & "',?,?)"

                    End If
                    WinConnCom = NewCommand(SQL, WinConn, memberno.Text, member_no.Text)
                    WinConnCom.ExecuteNonQuery()
                ' F5 depends on Cardkind. "T" logs a ticket handout against detick; any other kind
                ' logs a bonus with machine details against bonusout.
                Case "F5"
                    If Cardkind = "T" Then
                        SQL = "update teater set detick=detick+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                        If SelReader = 2 Then
                            SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "T" & "','" & "Ticket" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "','" & "" & "','" & "*" & "',?,?)"
                        Else
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "T" & "','" & "Ticket" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "','" & "" & "','" & "*" & "',?,?)"
                        End If
                        ' Stored in wArgs so that the single NewCommand call after the If serves
                        ' both branches.
                        wArgs = New String() {memberno.Text, member_no.Text}
                    Else
                        SQL = "update teater set bonusout=bonusout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()

                        If SelReader = 2 Then
                            ' Here the first mark stands for machno, before memberno and
                            ' member_no, so wArgs in this branch lists machno first.
                            SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "B" & "','" & "PBonus" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "',?,'" & tTransfer(Me.machine.Text) & "','" & "*" & "',?,?)"
                        Else
                            SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "B" & "','" & "PBonus" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "',?,'" & tTransfer(Me.machine.Text) & "','" & "*" & "',?,?)"
                        End If
                        wArgs = New String() {machno.Text, memberno.Text, member_no.Text}
                    End If
                    WinConnCom = NewCommand(SQL, WinConn, wArgs)
                    WinConnCom.ExecuteNonQuery()
                Case "F6"
                    SQL = "update teater set bonusout=bonusout+'" & Val(vticket.Text) & "',newticket=newticket+'" & debticket & "',tickin=tickin+'" & debticket & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()

                    If SelReader = 2 Then
                        SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "B" & "','" & "PBonus" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "',?,'" & tTransfer(Me.machine.Text) & "','" & "*" & "',?,?)"
                    Else
                        SQL = "insert into rfhandcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno,member_no) values ('" & LogDay & "','" & LogDay & " " & LogTime & "','" & Fun_Key & "','" & funhead.Text & "','" & "B" & "','" & "PBonus" & "','" & Cardname & "','" & Val(ticket.Text) & "','" & Val(addtick.Text) & "','" & User1 & "',?,'" & tTransfer(Me.machine.Text) & "','" & "*" & "',?,?)"
                    End If
                    ' Uses the same order as the F5 bonus branch: machno, memberno, member_no.
                    WinConnCom = NewCommand(SQL, WinConn, machno.Text, memberno.Text, member_no.Text)
                    WinConnCom.ExecuteNonQuery()
            End Select

            Finally
            ' Closed even on failure, but statements that already ran are not undone. A failure
            ' partway can leave totals updated without the matching log row.
            WinConn.Close()
            End Try


            If RF_ST = True Then
                _cardPolling.StopPolling()
            End If

            ' The customer display is written only when an LCD port number is set. Each count is
            ' right-aligned in 20 characters; a ticket value of 35 becomes "35" after Str and
            ' Trim, then gets 18 leading spaces.
            If LCD > 0 Then
                Send_Display(LCD, Chr(12))
                LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(ticket.Text)), 20)
                Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
                LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & Trim(Str(newtick.Text)), 20)
                Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
            End If

        End If

        ' These messages and the reset below run even when the ticket amount was zero.
        Msg.Text = "VIP Card" & GLang(userlogin.Area_Loca, "msgremove")
        MsgBox(GLang(userlogin.Area_Loca, "msgdone"), , GLang(userlogin.Area_Loca, "msgend"))
        ' LogTime and LogDay are refreshed after the writes, so this transaction used the values
        ' set before the call and the next one starts from the current time. Each part is padded
        ' to two digits, so 7:05:09 gives "07:05:09". The date follows as year-month-day, and a
        ' month of 3 gives "03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        vticket.Text = 0
        machno.Text = ""
        machine.Text = ""
        ' F1 clears the card state and clicks f1button to start F1 again for the next card.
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
            f1button.PerformClick()

        Else
            ' F6 stays inside the function with the function keys disabled. It clears the machine
            ' fields, unlocks machno and moves focus there so the next machine can be entered.
            If Fun_Key = "F6" Then  '加贈
                vticket.Text = 0
                machno.Text = ""
                machine.Text = ""
                machno.Focus()
                PressSTOP = False
                fungroup.Enabled = False  '功能鍵不顯示
                f8button.Enabled = False '功能headline不顯示
                machno.ReadOnly = False
                Msg.Text = funhead.Text
                _cardPolling.StopPolling()
                Pollreader.Enabled = False
                connActive = False
            Else
                '回到初始狀態
                CKID = 0
                ' Any other key returns the form to the idle Esc state: card checks reset,
                ' function keys enabled and the prompt set to choose a function.
                IDoK = 0
                InsrtMSG.Visible = False
                ' In VIP mode, PressSTOP makes the next Pollreader tick turn the timer off and
                ' close the reader.
                If VIP_ST = True Then
                    PressSTOP = True
                End If

                machno.ReadOnly = True
                fungroup.Enabled = True
                f8button.Enabled = False  '功能headline不顯示
                funhead.Text = escbutton.Text
                Fun_Key = "ESC"
                Msg.Text = funhead.Text
                Msg.Text = GLang(userlogin.Area_Loca, "msgf1f8")

                If RF_ST = True Then
                    ' Stops polling only when a polling object exists.
                    If _cardPolling Is Nothing Then
                    Else
                        _cardPolling.StopPolling()
                    End If
                End If

                vticket.ReadOnly = True

                vticket.Text = 0
                connActive = False


            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds each value to the command in the order given. ODBC matches the ? marks by position,
    ''' not by the "?" name, so callers must pass values in the order the marks appear in the SQL.
    ''' With no values, the command has no parameters.
    ''' </summary>
    Private Function NewCommand(ByVal sqlText As String, ByVal conn As OdbcConnection, ByVal ParamArray args() As String) As OdbcCommand
        Dim cmd As New OdbcCommand(sqlText, conn)
        For Each arg As String In args
            cmd.Parameters.AddWithValue("?", arg)
        Next
        Return cmd
    End Function

End Class
