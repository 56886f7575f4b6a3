' Looks up a promotion from a two-character code, shows its settings on the form and checks its
' date and weekday limits. For codes starting with "C" it records the redemption straight away in
' two ODBC databases, with no member card. Button2 arms card reading through the RF poller and/or
' the Pollreader timer, Button4 switches to QR entry, and Button1 cancels and clears the form.
' SeekPromo shares the WinConn, WinConnCom and Winrs fields with the rest of the class, and treats
' an open WinConn or a visible card prompt as a sign that work is already under way.
Partial Public Class memberpromo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the PROMOSET row for BItem into the form, then applies the expiry and weekday checks,
    ''' and writes the redemption rows only for "C" codes.
    ''' </summary>
    Public Sub SeekPromo()
        ' A visible prompt means the form is waiting for a card, so a new lookup must not clear
        ' the fields underneath it.
        If InsrtMSG.Visible = True Then
            Exit Sub
        End If
        ' An open WinConn means another query is still running on the shared connection, and
        ' replacing it here would orphan that query.
        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Clearing first resets the quantities to 0, so a code with no matching row leaves zeros
        ' and an empty promono.
        Call ClearData()
        Ban.Text = BItem
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from PROMOSET where ban=? and itemno=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        ' Only the first two characters of BItem are used: "C3" queries ban "C" and itemno "3".
        ' ODBC parameters are positional, so the order of the AddWithValue calls must match the
        ' order of the question marks.
        WinConnCom.Parameters.AddWithValue("ban", Mid(BItem, 1, 1))
        WinConnCom.Parameters.AddWithValue("itemno", Mid(BItem, 2, 1))
        Winrs = WinConnCom.ExecuteReader
        Try
        If Winrs.Read = True Then
            promoname.Text = Winrs("promoname")
            promono.Text = Winrs("promono")
            ' A peridok of 1 turns on the date window; otherwise begdate stays empty, and that
            ' empty value switches off the expiry check below.
            If Winrs("peridok") = 1 Then
                If IsDate(Winrs("begdate")) And IsDate(Winrs("enddate")) Then
                    begdate.Text = Winrs("begdate")
                    enddate.Text = Winrs("enddate")
                    ' Reformatting as yyyy-MM-dd makes the text comparable, character by
                    ' character, with LogDay.
                    begdate.Text = Format(Winrs("begdate"), "yyyy-MM-dd")
                    enddate.Text = Format(Winrs("enddate"), "yyyy-MM-dd")
                Else
                    begdate.Text = ""
                    enddate.Text = ""
                End If
            Else
                begdate.Text = ""
                enddate.Text = ""
            End If
            noallyear.Checked = Winrs("noallyear")
            dayonly.Checked = Winrs("dayonly")
            times.Text = Winrs("times")
            Level_N.Checked = Winrs("nvip")
            Level_V.Checked = Winrs("vvip")
            Level_S.Checked = Winrs("svip")
            PointQTY.Text = Winrs("pointqty")
            TicketQTY.Text = Winrs("ticketqty")
            CoinQTY.Text = Winrs("coinqty")
            GiftQTY.Text = Winrs("giftqty")


        End If

        Finally
            ' Closing in Finally also releases the WinConn guard at the top, even when reading a
            ' column throws.
            Winrs.Close()
            WinConn.Close()
        End Try
        ' Str leaves a leading space on positive numbers, so Trim removes it and Right("00" & …,
        ' 2) pads the result: hour 9 becomes "09", giving HH:mm:ss.
        LogTime = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Microsoft.VisualBasic.Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Month(Today))), 2) + "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Day(Today))), 2)

        If begdate.Text <> "" Then
            ' A plain string comparison works because both sides are fixed-width yyyy-MM-dd, and
            ' the window includes both end dates.
            If LogDay < begdate.Text Or LogDay > enddate.Text Then
                MsgBox("該活動已過期", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
        End If
        If noallyear.Checked = True Then
            ' With the default Sunday-first week, Weekday returns 1 for Sunday and 7 for Saturday,
            ' so noallyear blocks weekends.
            If DateAndTime.Weekday(LogDay) = 7 Or DateAndTime.Weekday(LogDay) = 1 Then
                MsgBox("本活動限非假日使用....", MsgBoxStyle.OkOnly, "ERROR")
                Exit Sub
            End If

        End If

        ' Only ban "C" promotions are redeemed here without a card; other codes wait for a card or
        ' QR scan started by the buttons.
        If Mid(BItem, 1, 1) = "C" Then
            ' An empty promono means no PROMOSET row was found.
            If promono.Text = "" Then Exit Sub
            Result = MsgBox("店內活動不需插卡確定兌換嗎？", MsgBoxStyle.YesNo, "店內活動")
            If Result = vbNo Then Exit Sub

            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()


            ' The coin text is converted to a number, so a HANDCARD row is written only when the
            ' promotion grants coins.
            If CoinQTY.Text > 0 Then
                ' The names are built into the SQL through tTransfer, and the other values are
                ' fixed literals; the three question marks bind, in order, to date, vtime,
                ' handkind and then addtick.
                SQL = ("insert into HANDCARD (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) values (?,?,?,'" & tTransfer(promoname.Text) & "','" & "C" & "','" & "贈幣" & "','" & "" & "','" & Val(0) & "',?,'" & tTransfer(userlogin.User_Name) & "','" & "" & "','" & "直接贈幣不儲值" & "','" & "')")
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", LogDay)
                WinConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("handkind", promono.Text)
                WinConnCom.Parameters.AddWithValue("addtick", CStr(Val(CoinQTY.Text)))
                WinConnCom.ExecuteNonQuery()
            End If

            ' Unlike the HANDCARD row, this row always goes to the pConn database and is marked
            ' "*".
            SQL = ("insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark,ticketqty,coinqty,giftqty,pointqty) values  (?,?,?,?,?,?,'" & tTransfer(promoname.Text) & "',?,?,'" & tTransfer(userlogin.User_Name) & "','" & "*',?,?,?,?)")
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("date", LogDay)
            pConnCom.Parameters.AddWithValue("time", LogTime)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            ' Val followed by CStr turns empty or non-numeric text into "0" rather than failing.
            pConnCom.Parameters.AddWithValue("storeno", CStr(Val(storeno.Text)))
            pConnCom.Parameters.AddWithValue("cardno", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("promono", promono.Text)
            pConnCom.Parameters.AddWithValue("localbranch", CStr(userlogin.Branch_SerNO))
            pConnCom.Parameters.AddWithValue("vtime", LogDay & " " & LogTime)
            pConnCom.Parameters.AddWithValue("ticketqty", TicketQTY.Text)
            pConnCom.Parameters.AddWithValue("coinqty", CoinQTY.Text)
            pConnCom.Parameters.AddWithValue("giftqty", GiftQTY.Text)
            pConnCom.Parameters.AddWithValue("pointqty", PointQTY.Text)
            pConnCom.ExecuteNonQuery()

            Finally
                ' Both connections are closed whether the inserts succeed or throw, which keeps
                ' the WinConn guard usable for the next lookup.
                WinConn.Close()
                If pConn IsNot Nothing Then pConn.Close()
            End Try

            MsgBox("完成兌換", MsgBoxStyle.OkOnly, "結束")
            Call ClearData()
        End If

    End Sub
    ''' <summary>
    ''' Resets every member, card and promotion field, sets ReadCardOnly to 1, restores the prompt
    ''' texts and sets all four quantities to 0.
    ''' </summary>
    Private Sub ClearData()


        kindclass.Text = ""
        ReadCardOnly = 1
        brano.Text = ""
        isudate.Text = ""

        memberno.Text = ""
        sbranch.Text = ""
        kindno.Text = ""
        storeno.Text = ""
        cardno.Text = ""
        credit.Text = ""
        ticket.Text = ""
        level.Text = ""
        point.Text = ""
        redate.Text = ""
        total.Text = ""
        addtick.Text = ""

        member_no.Text = ""
        card_no.Text = ""
        newtick.Text = ""
        Bday.Text = ""
        FullName.Text = ""
        promono.Text = ""
        promoname.Text = "活動說明"
        InsrtMSG.Text = "請放上會員卡"
        Msg.Text = "請選擇活動"
        begdate.Text = ""
        enddate.Text = ""
        PointQTY.Text = 0
        TicketQTY.Text = 0
        CoinQTY.Text = 0
        GiftQTY.Text = 0
    End Sub

    ''' <summary>
    ''' While VIP_ST is set, this tick handles a requested stop, opens the reader when it is not
    ''' ready, hands an inserted card to IC_Start, and otherwise probes the reader three times.
    ''' </summary>
    Private Sub Pollreader_Tick(sender As Object, e As EventArgs) Handles Pollreader.Tick
        If VIP_ST = True And PressSTOP = True Then
            Pollreader.Enabled = False
            InsrtMSG.Visible = False
            Call IcCloseReader()
            Exit Sub
        End If
        If VIP_ST = True And ReaderReady = False Then Call IcOpenReader()

        If VIP_ST = True And ReaderReady = True Then

            If IcCardIn() = True Then
                ' The timer is stopped before IC_Start so that later ticks cannot start it again
                ' while a card is being processed.
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                If RF_ST Then
                    _cardPolling.StopPolling()
                End If

                Call IC_Start()

            Else
                ' The timer stays off while the three reader queries run; any "NULL" reply closes
                ' the reader and hides the prompt, and only when all three succeed is the timer
                ' turned back on.
                Pollreader.Enabled = False
                If ICreader_DATA(Reader, "4," & 69 & "," & 71 & "," & 70) = "NULL" Then
                    Pollreader.Enabled = False
                    IcCloseReader()
                    InsrtMSG.Visible = False
                    Exit Sub

                Else
                    If ICreader_DATA(Reader, "4," & 69 & "," & 82 & "," & 70) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub

                    Else
                        If ICreader_DATA(Reader, "4," & 69 & "," & 71 & "," & 79) = "NULL" Then
                            Pollreader.Enabled = False
                            IcCloseReader()
                            InsrtMSG.Visible = False
                            Exit Sub
                        End If
                    End If
                End If
                Pollreader.Enabled = True
                InsrtMSG.Visible = True

            End If
        End If
    End Sub


    ''' <summary>
    ''' Resets RemTimes, checks the loaded promotion's dates against today, then shows the card
    ''' prompt and starts whichever card readers are enabled.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RemTimes = 0
        LogTime = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Microsoft.VisualBasic.Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Month(Today))), 2) + "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Day(Today))), 2)

        If begdate.Text <> "" Then
            If LogDay < begdate.Text Or LogDay > enddate.Text Then
                MsgBox("該活動已過期", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
        End If

        InsrtMSG.Text = "請放上會員卡"
        InsrtMSG.Visible = True

        If RF_ST Then
            If _cardPolling Is Nothing Then
                Exit Sub
            End If
            ' A poller that is already busy is stopped before start, so only one polling run is
            ' ever active.
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()
                _cardPolling.start(cbReader)
            Else
                _cardPolling.start(cbReader)
            End If
        End If

        If VIP_ST = True Then
            ' PressSTOP must be cleared here, or the first tick would close the reader straight
            ' away.
            PressSTOP = False
            Pollreader.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Cancels the current redemption: clears the form, hides the QR and card prompts, and stops
    ''' both reading paths.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call ClearData()
        QRCODE.Visible = False
        InsrtMSG.Visible = False
        If RF_ST AndAlso _cardPolling IsNot Nothing Then
            _cardPolling.StopPolling()
        End If
        ' The timer is not stopped here; the next tick sees PressSTOP, disables itself and closes
        ' the reader.
        If VIP_ST = True Then PressSTOP = True
    End Sub

    ''' <summary>
    ''' Performs the same expiry check as Button2, then switches to QR entry instead of card
    ''' reading.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        RemTimes = 0
        LogTime = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Microsoft.VisualBasic.Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Month(Today))), 2) + "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Day(Today))), 2)

        If begdate.Text <> "" Then
            If LogDay < begdate.Text Or LogDay > enddate.Text Then
                MsgBox("該活動已過期", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
        End If

        InsrtMSG.Text = "請掃碼會員....."
        InsrtMSG.Visible = True
        QRCODE.Visible = True
        QRCODE.Text = ""
        ' Focus moves to QRCODE so that the scanner's keystrokes arrive in that box.
        QRCODE.Focus()

    End Sub
End Class
