' Prints and records a paper voucher, and polls an IC card reader on a timer. f8button_Click
' prints the voucher, then, over one ODBC connection, makes sure a teater row exists for the day
' and branch. It adds the ticket count to the counters chosen by Fun_Key, logs handcard rows for
' F2, F3 and F6, records the paper number in paperout and takes one PAPER unit from tmat.
' Pollreader_Tick runs while VIP_ST is set and shuts itself down once PressSTOP is true, which
' f8button_Click sets. Otherwise it opens the reader, waits for a card and passes control to
' ICcheckID or IC_Start. Every query uses ? markers filled in order by AddParams.
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports System.Threading

Partial Public Class eater
    Inherits System.Windows.Forms.Form

    Private Sub AddParams(cmd As OdbcCommand, ParamArray values() As Object)
        Dim n As Integer = 0
        For Each v As Object In values
            cmd.Parameters.AddWithValue("@p" & n, If(v, ""))
            n += 1
        Next
    End Sub

    ''' <summary>
    ''' Runs only when the function buttons are locked (fungroup disabled) and the ticket box holds
    ''' a positive number. Val gives 0 for text that is not a number, so an empty or non-numeric box
    ''' exits here.
    ''' </summary>
    Private Sub f8button_Click(sender As System.Object, e As System.EventArgs) Handles f8button.Click
        If fungroup.Enabled = True Then Exit Sub
        If Val(vticket.Text) <= 0 Then Exit Sub

        InsrtMSG.Visible = False
        Msg.Text = funhead.Text
        ' Setting PressSTOP makes Pollreader_Tick close the IC reader and stop its timer on its
        ' next tick. Disabling the button blocks a second click while printing and writing.
        PressSTOP = True
        f8button.Enabled = False
        Msg.Text = funhead.Text


        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then PressSTOP = True


        ' Any runtime error from here on jumps to STOP_WORK, so writes that already ran stay in
        ' place.
        On Error GoTo STOP_WORK
        ' Builds a twelve-digit stamp with two digits each for year, month, day, hour, minute and
        ' second. The "00" prefix with Right(...,2) pads single digits, so month 3 becomes "03",
        ' and the year keeps only its last two digits.
        cbDayTime = Microsoft.VisualBasic.Right(Trim(Str(Year(Today))), 2) & Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.Month(Today))), 2) & Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.Day(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Second(TimeOfDay))), 2)

        ' The voucher prints before any database write, so a later database error still leaves a
        ' printed voucher.
        sPrint.PrinterSettings.PrinterName = cbPrinter
        sPrint.Print()

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' When the select finds no row for this day and branch, SQL becomes an insert, so the
        ' updates below have a row to add to. When a row exists, SQL stays the select and running
        ' it changes no data.
        SQL = "select * from teater" & " where date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddParams(WinConnCom, LogDay, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into teater (date,logbrano) values (?,?);"
        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddParams(WinConnCom, LogDay, userlogin.Branch_NO)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ' Fun_Key picks the counters; each branch adds the ticket count once to a ticket column
        ' and once to a paper column. Other keys update nothing here but still reach the paperout
        ' and tmat steps.
        Select Case Fun_Key
            Case "F1"
                SQL = "update teater set tickout=tickout+?,tpaperout=tpaperout+? where date=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, Val(vticket.Text), Val(vticket.Text), LogDay, userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            ' F2 and F3 also log a handcard row with kind T, card name and number PAPER, fntick 0
            ' and addtick equal to the ticket count. F3 counts into reissue instead of tickout.
            Case "F2"
                SQL = "update teater set tickout=tickout+?,tpaperout=tpaperout+? where date=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, Val(vticket.Text), Val(vticket.Text), LogDay, userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine)" & " values (?,?,?,?,'" & "T" & "','" & "PAPER" & "','" & "PAPER" & "',?,?,?,'')"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Val(0), Val(vticket.Text), User1)
                WinConnCom.ExecuteNonQuery()
            Case "F3"
                SQL = "update teater set reissue=reissue+?,tpaperout=tpaperout+? where date=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, Val(vticket.Text), Val(vticket.Text), LogDay, userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machine)" & " values (?,?,?,?,'" & "T" & "','" & "PAPER" & "','" & "PAPER" & "',?,?,?,'')"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Val(0), Val(vticket.Text), User1)
                WinConnCom.ExecuteNonQuery()
            ' F6 is the bonus path: counts go to bonusout and bpaperout, and its handcard row uses
            ' kind B. It also stores machno and the machine text passed through
            ' vgift_lib.tTransfer.
            Case "F6"
                SQL = "update teater set bonusout=bonusout+?,bpaperout=bpaperout+? where date=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, Val(vticket.Text), Val(vticket.Text), LogDay, userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()

                SQL = "insert into handcard (date,vtime,handkind,handname," &
                             "cardkind,cardname,cardno," &
                             "fntick," &
                             "addtick,user,machno,machine)" &
                             " values (?,?,?,?,'" & "B" & "','" & "PAPER" & "','" & "PAPER" & "',?,?,?,?,?)"

                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, LogDay, LogDay & " " & LogTime, Fun_Key, funhead.Text, Val(0), Val(vticket.Text), User1, machno.Text, vgift_lib.tTransfer(machine.Text))
                WinConnCom.ExecuteNonQuery()
        End Select

        ' Matches the handcard rows: B for F6, T for every other key.
        Dim Cardkind As String = "T"
        If Fun_Key = "F6" Then Cardkind = "B"
        ' Each pass checks the same ResData paper number and inserts only when it is missing.
        ' After one successful insert, the later passes find the row and add nothing. Useday is
        ' stored as text.
        For k As Integer = 1 To 6
            SQL = "select * from paperout where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddParams(WinConnCom, ResData)
            rs = WinConnCom.ExecuteReader

            If rs.Read = False Then
                SQL = "insert into paperout " &
                    "(paperno,user,ban,useday,cardkind,outdate) " &
                    "values " &
                    "(?,?,?,?,?,?)"


                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, ResData, User1, Fun_Key, CStr(Useday), Cardkind, LogDay)
                WinConnCom.ExecuteNonQuery()
            End If
            rs.Close()
        Next k

        ' One PAPER unit is used per voucher whatever the ticket count: stock and talking drop by
        ' one and beuse rises by one for this branch.
        SQL = "update tmat set stock=stock-'1',talking=talking-'1',beuse=beuse+'1' where logbrano=? and giftno='PAPER'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddParams(WinConnCom, userlogin.Branch_NO)
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()

        Msg.Text = GLang(userlogin.Area_Loca, "msgremovepaper")
        MsgBox(GLang(userlogin.Area_Loca, "msgremovepaper"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgend"))

        ' Unlocks the function keys. F1 clears the count and clicks f1button to begin the next
        ' issue; every other key returns through escbutton.
        fungroup.Enabled = True
        If Fun_Key = "F1" Then
            vticket.ReadOnly = True
            vticket.Text = Val(0)
            f1button.PerformClick()
        Else
            escbutton.PerformClick()
        End If
        Me.Focus()

        Exit Sub
' Shows the error number joined to its description, then closes whichever of pConn and WinConn is
' still open.
STOP_WORK:
        MsgBox(Err.Number & Err.Description, , "error")
        If pConn IsNot Nothing AndAlso pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn IsNot Nothing AndAlso WinConn.State = ConnectionState.Open Then WinConn.Close()

    End Sub

    ''' <summary>
    ''' Acts only while VIP_ST is set. Each tick does one of four things: shuts down on PressSTOP,
    ''' opens the reader if needed, hands off when a card is present, or probes the reader.
    ''' </summary>
    Private Sub Pollreader_Tick(sender As System.Object, e As System.EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            If PressSTOP = True Then
                Pollreader.Enabled = False : InsrtMSG.Visible = False
                Call IcCloseReader()
                Exit Sub
            End If
            If ReaderReady = False Then
                Call IcOpenReader()
            End If
            ' Once a card is present, the timer and RF polling both stop, so only one card handler
            ' runs. CKID 1 clears data and then checks the ID; any other value goes straight to
            ' IC_Start.
            If ReaderReady = True Then
                If IcCardIn() = True Then
                    Pollreader.Enabled = False
                    InsrtMSG.Visible = False
                    If RF_ST Then _cardPolling.StopPolling()
                    If CKID = 1 Then
                        ClearDATA()
                        ICcheckID()
                    Else
                        IC_Start()
                    End If
                Else
                    ' The timer pauses while the three reader commands run, so no tick can overlap
                    ' them. Any "NULL" reply closes the reader and leaves the timer off, which
                    ' ends the wait. The hex arguments are joined as decimal text after the
                    ' leading 4.
                    Pollreader.Enabled = False
                    If ICreader_DATA(Reader, "4," & &H45 & "," & &H47 & "," & &H46) = "NULL" Then
                        Pollreader.Enabled = False
                        Call IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If ICreader_DATA(Reader, "4," & &H45 & "," & &H52 & "," & &H46) = "NULL" Then
                        Pollreader.Enabled = False
                        Call IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If ICreader_DATA(Reader, "4," & &H45 & "," & &H47 & "," & &H4F) = "NULL" Then
                        Pollreader.Enabled = False
                        Call IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    ' All three commands answered, so polling resumes and the insert-card prompt
                    ' stays visible until a card arrives or PressSTOP is set.
                    Pollreader.Enabled = True
                    InsrtMSG.Visible = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty handlers: entering the group box and clicking the message label do nothing.
    ''' </summary>
    Private Sub fungroup_Enter(sender As System.Object, e As System.EventArgs) Handles fungroup.Enter

    End Sub

    Private Sub Msg_Click(sender As System.Object, e As System.EventArgs) Handles Msg.Click

    End Sub
End Class
