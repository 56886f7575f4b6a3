' Looks up a promotion in PROMOSET from a two-character key, shows it on the form, and checks its
' date window and weekday rule. For keys starting with "C" it also records a redemption that needs
' no member card. SeekPromo fills the form controls, and later steps read the promotion's values
' back from those controls. Button2 starts card detection, either through _cardPolling or through
' the Pollreader timer, which calls IC_Start once a card is present. Button4 opens QR input, and
' Button1 cancels both. WinConn, LogDay/LogTime, PressSTOP and the visibility of InsrtMSG are
' shared between these handlers.
Imports System.Data.Odbc

Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    'Windows Database Connections


    Sub SeekPromo()
        ' While the card prompt is showing, a card wait is pending, so a lookup must not clear the
        ' form.
        If InsrtMSG.Visible = True Then
            Exit Sub
        End If
        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        ClearData()
        Ban.Text = BItem
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from PROMOSET where ban=? and itemno=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' ODBC binds "?" markers by position, so these parameters must keep the placeholder order.
        ' The key is split by character: BItem "C3" gives ban "C" and itemno "3", and any later
        ' characters are ignored.
        WinConnCom.Parameters.AddWithValue("@ban", Mid(BItem, 1, 1))
        WinConnCom.Parameters.AddWithValue("@itemno", Mid(BItem, 2, 1))
        Winrs = WinConnCom.ExecuteReader
        Try
        If Winrs.Read Then
            promoname.Text = Winrs.Item("promoname")
            promono.Text = Winrs.Item("promono")
            ' A date window applies only when peridok is 1 and both dates parse. Otherwise both
            ' dates are blanked, and the expiry checks later skip the window entirely.
            If Winrs.Item("peridok") = 1 Then
                If IsDate(Winrs.Item("begdate")) And IsDate(Winrs.Item("enddate")) Then
                    begdate.Text = Winrs.Item("begdate")
                    enddate.Text = Winrs.Item("enddate")
                    ' The expiry checks compare plain strings, and zero-padded yyyy-MM-dd text
                    ' sorts in the same order as the dates.
                    begdate.Text = Format(Winrs.Item("begdate"), "yyyy-MM-dd")
                    enddate.Text = Format(Winrs.Item("enddate"), "yyyy-MM-dd")
                Else
                    begdate.Text = ""
                    enddate.Text = ""
                End If
            Else
                begdate.Text = ""
                enddate.Text = ""
            End If

            noallyear.Checked = Winrs.Item("noallyear")
            dayonly.Checked = Winrs.Item("dayonly")
            times.Text = Winrs.Item("times")

            Level_N.Checked = Winrs.Item("nvip")
            Level_V.Checked = Winrs.Item("vvip")
            Level_S.Checked = Winrs.Item("svip")
            ' These quantities exist only as control text from here on, and the "C" branch reads
            ' them back from the controls.
            PointQTY.Text = Winrs.Item("pointqty")
            TicketQTY.Text = Winrs.Item("ticketqty")
            CoinQTY.Text = Winrs.Item("coinqty")
            GiftQTY.Text = Winrs.Item("giftqty")
        End If
        Finally
            Winrs.Close()
            WinConn.Close()
        End Try

        'Log time
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' LogDay is zero-padded to match the stored format, so month 3 and day 7 become "03" and
        ' "07".
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If begdate.Text <> "" Then
            ' Both bounds are inclusive as strings. A LogDay equal to enddate passes, and one day
            ' later fails because "…-03-08" > "…-03-07".
            If LogDay < begdate.Text Or LogDay > enddate.Text Then
                MsgBox("該活動已過期", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
        End If

        If noallyear.Checked = True Then
            ' With the default first day of the week, Weekday returns 1 for Sunday and 7 for
            ' Saturday, so this check rejects weekends.
            If Weekday(CDate(LogDay)) = 7 Or Weekday(CDate(LogDay)) = 1 Then
                MsgBox("本活動限非假日使用....", MsgBoxStyle.OkOnly, "ERROR")
                Exit Sub
            End If
        End If

        ' Only keys starting with "C" are redeemed here. Any other key ends after validation, with
        ' the promotion left displayed on the form.
        If Mid(BItem, 1, 1) = "C" Then
            If promono.Text = "" Then Exit Sub
            Result = MsgBox("店內活動不需插卡確定兌換嗎？", MsgBoxStyle.YesNo, "店內活動")
            If Result = MsgBoxResult.No Then
                Exit Sub
            End If
            ' The two inserts run on separate connections without a transaction, so each one is
            ' committed on its own.
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try

            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()

            ' The text is converted to a number for this comparison. A value of "5" writes a
            ' HANDCARD row with fntick 0 and addtick 5, while "0" (set by ClearData) skips the
            ' row.
            If CoinQTY.Text > 0 Then
                'Write HANDCARD
                SQL = "insert into HANDCARD " + "(date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban) " + _
                      "values (?,?,?,?,?,?,?,?,?,?,?,?,?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", LogDay)
                ' LogTime was taken before the confirmation prompt, so vtime records when the
                ' lookup ran rather than when the user confirmed.
                WinConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
                WinConnCom.Parameters.AddWithValue("@handkind", promono.Text)
                WinConnCom.Parameters.AddWithValue("@handname", tTransfer(promoname.Text))
                WinConnCom.Parameters.AddWithValue("@cardkind", "C")
                WinConnCom.Parameters.AddWithValue("@cardname", "贈幣")
                WinConnCom.Parameters.AddWithValue("@cardno", "")
                WinConnCom.Parameters.AddWithValue("@fntick", Val(0))
                WinConnCom.Parameters.AddWithValue("@addtick", Val(CoinQTY.Text))
                WinConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
                WinConnCom.Parameters.AddWithValue("@machno", "")
                WinConnCom.Parameters.AddWithValue("@machine", "直接贈幣不儲值")
                WinConnCom.Parameters.AddWithValue("@ban", "")
                WinConnCom.ExecuteNonQuery()
            End If


            SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,vtime,user,mark" + _
                  ",ticketqty,coinqty,giftqty,pointqty" + _
                  ") values  (?,?,?,?,?," + _
                  "?,?,?,?,?,?," + _
                  "?,?,?,?)"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@date", LogDay)
            pConnCom.Parameters.AddWithValue("@time", LogTime)
            pConnCom.Parameters.AddWithValue("@memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("@storeno", Val(storeno.Text))
            pConnCom.Parameters.AddWithValue("@cardno", Val(cardno.Text))
            pConnCom.Parameters.AddWithValue("@promono", promono.Text)
            pConnCom.Parameters.AddWithValue("@promoname", tTransfer(promoname.Text))
            pConnCom.Parameters.AddWithValue("@localbranch", userlogin.Branch_SerNO)
            pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
            pConnCom.Parameters.AddWithValue("@user", tTransfer(userlogin.User_Name))
            pConnCom.Parameters.AddWithValue("@mark", "*")
            pConnCom.Parameters.AddWithValue("@ticketqty", TicketQTY.Text)
            pConnCom.Parameters.AddWithValue("@coinqty", CoinQTY.Text)
            pConnCom.Parameters.AddWithValue("@giftqty", GiftQTY.Text)
            pConnCom.Parameters.AddWithValue("@pointqty", PointQTY.Text)
            pConnCom.ExecuteNonQuery()
            Finally
                ' Both connections are closed even if an insert throws. In that case the exception
                ' propagates, and the success message and ClearData are skipped.
                WinConn.Close()
                If pConn IsNot Nothing Then pConn.Close()
            End Try
            MsgBox("完成兌換", MsgBoxStyle.OkOnly, "結束")
            ClearData()
        End If
    End Sub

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
    ''' Pollreader_Tick acts only in VIP_ST mode. A PressSTOP set by Button1 is handled here by
    ''' stopping the timer and closing the reader, and the reader is opened lazily before each
    ''' check.
    ''' </summary>
    Private Sub Pollreader_Tick(sender As System.Object, e As System.EventArgs) Handles Pollreader.Tick

        If VIP_ST = False Then
            Exit Sub
        End If
        If PressSTOP = True Then
            Pollreader.Enabled = False
            InsrtMSG.Visible = False
            IcCloseReader()
            Exit Sub
        End If

        If ReaderReady = False Then IcOpenReader()
        If ReaderReady = True Then
            ' The timer is disabled before IC_Start so a later tick cannot re-enter while the card
            ' is being processed. Hiding the prompt also lets SeekPromo run again.
            If IcCardIn() = True Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                If RF_ST = True Then
                    '中斷偵測卡機程式
                    _cardPolling.StopPolling()
                End If

                IC_Start()

            Else
                Pollreader.Enabled = False
                If ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) = "NULL" Then
                    Pollreader.Enabled = False
                    IcCloseReader()
                    InsrtMSG.Visible = False
                    Exit Sub
                End If
                If ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) = "NULL" Then
                    Pollreader.Enabled = False
                    IcCloseReader()
                    InsrtMSG.Visible = False
                    Exit Sub
                End If
                If ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("O")) = "NULL" Then
                    Pollreader.Enabled = False
                    IcCloseReader()
                    InsrtMSG.Visible = False
                    Exit Sub
                End If
                Pollreader.Enabled = True
                InsrtMSG.Visible = True
            End If
        End If

    End Sub



    ''' <summary>
    ''' Button2_Click repeats SeekPromo's expiry check against the current date before waiting for a
    ''' card. Both reader modes can be started if both flags are set.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        RemTimes = 0
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If begdate.Text <> "" Then
            If LogDay < begdate.Text Or LogDay > enddate.Text Then
                MsgBox("該活動已過期", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
        End If
        InsrtMSG.Text = "請放上會員卡"
        InsrtMSG.Visible = True
        If RF_ST = True Then
            If _cardPolling Is Nothing Then
                Exit Sub
            End If
            ' Running polling is stopped before start, so each press begins a fresh cycle with
            ' cbReader.
            If _cardPolling.isBusy() Then
                _cardPolling.StopPolling()
                _cardPolling.start(cbReader)
            Else
                _cardPolling.start(cbReader)
            End If
        End If

        If VIP_ST = True Then
            ' PressSTOP must be cleared before enabling the timer, or the first tick would shut it
            ' down straight away.
            PressSTOP = False
            Pollreader.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Button1_Click cancels card or QR input. For the timer reader it only sets PressSTOP, and the
    ''' next tick disables the timer and closes the reader.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ClearData()
        QRCODE.Visible = False
        InsrtMSG.Visible = False
        If RF_ST = True AndAlso _cardPolling IsNot Nothing Then
            '中斷偵測卡機程式
            _cardPolling.StopPolling()
        End If
        If VIP_ST = True Then
            PressSTOP = True
        End If
    End Sub

    ''' <summary>
    ''' Button4_Click runs the same expiry check, then shows an empty, focused QRCODE box so that
    ''' scanner input goes straight into it.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        RemTimes = 0
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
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
        QRCODE.Focus()

    End Sub


End Class
