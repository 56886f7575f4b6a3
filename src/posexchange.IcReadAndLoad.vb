' Runs a gift-exchange screen. It loads connection strings and port settings, resets the screen,
' switches between exchange and return modes, and reads a member's IC card into the form fields.
' IC_Read reads two card blocks through icWRJLData and slices them with Pcoin_Data.SelData and
' HexDec. It then looks up the branch name and the card's status in two ODBC databases. The load
' handler sets RF_ST and VIP_ST from the comports table. Those flags decide, on every exit,
' whether _cardPolling restarts or the Pollreader timer is re-enabled, so the load handler must
' run before any card handling.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO.Ports
Imports ALDERIX.ConvertFontSize

Partial Public Class posexchange
    Inherits Form

    ''' <summary>
    ''' Validates the card in stages and exits at the first failure. Rejections based on card data
    ''' call ICreader_DATA with "2,74" before resuming polling; only a card that passes every check
    ''' reaches IcCloseReader.
    ''' </summary>
    Public Sub IC_Read()

        ClearData()
        ' ClearData sets ReadCardOnly back to 1, so the value 2 must be set after it. It stays 2
        ' for the whole read and returns to 1 at the end.
        ReadCardOnly = 2
        ' icWRJLData signals a failed read with the literal text "ERROR" rather than an exception.
        ' Each of the two reads is checked for it.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")

            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If (RF_ST = True) Then
                _cardPolling.start(cbReader)
            End If
            If (VIP_ST = True) Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If

        ' The single character at offset 3 of the first block must be "M" or "O". Any other value
        ' is treated as a non-member card.
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If (RF_ST = True) Then
                _cardPolling.start(cbReader)
            End If
            If (VIP_ST = True) Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))
        isudate.Text = Trim(HexDec(Pcoin_Data.SelData("H", ResData, 8, 4)))
        ' The digits from HexDec are split as four, two and the rest, with Mid from position 7
        ' taking everything that remains, then joined with slashes. If the result is not a valid
        ' date, LogDay is shown instead; LogDay is formatted by Button4_Click as year-month-day
        ' with dashes.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If IsDate(isudate.Text) = False Then
            isudate.Text = LogDay
        End If
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)

        ' The second block carries the balances. The same offset 3 is then tested three ways: as
        ' hex "FF", as hex "00", and finally as a character that must equal "C".
        ResData = icWRJLData(Reader, "R", 1, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")

            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If (RF_ST = True) Then
                _cardPolling.start(cbReader)
            End If
            If (VIP_ST = True) Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If (RF_ST = True) Then
                _cardPolling.start(cbReader)
            End If
            If (VIP_ST = True) Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If (RF_ST = True) Then
                _cardPolling.start(cbReader)
            End If
            If (VIP_ST = True) Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If (RF_ST = True) Then
                _cardPolling.start(cbReader)
            End If
            If (VIP_ST = True) Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        storeno.Text = HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))
        ' Str adds a leading space that Trim removes, and Right pads to eight digits. For example,
        ' a HexDec value of 1234 becomes "00001234".
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8)
        credit.Text = HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))
        ticket.Text = HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))
        level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
        point.Text = Val(HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
        redate.Text = Trim(HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        total.Text = HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))
        ' addtick is blanked by ClearData and Val("") is 0, so newtick equals ticket unless
        ' addtick was filled in beforehand.
        newtick.Text = Val(ticket.Text) - Val(addtick.Text)

        SelReader = 3
        ' The branch code is followed by the card number, padded with zeros so the whole name is
        ' 10 characters. For example, brano "AB" with card number 1234 gives "AB00001234". It is
        ' computed again, identically, when the branch row is found.
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' If no branch row matches, sbranch stays empty and the read carries on.
        If rs.Read Then
            sbranch.Text = rs.Item("branch")
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        End If
        rs.Close()
        WinConn.Close()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from cardno where cardno=? and storeno=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        ' Both values go through Val and then CStr, so leading zeros are dropped: "00001234" is
        ' sent as "1234".
        pConnCom.Parameters.AddWithValue("@cardno", CStr(Val(cardno.Text)))
        pConnCom.Parameters.AddWithValue("@storeno", CStr(Val(storeno.Text)))
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' A ban value of "*" rejects the card as locked. Unlike the card-data failures, this
            ' path resumes polling without calling ICreader_DATA.
            If Pcrs.Item("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                If (RF_ST = True) Then
                    _cardPolling.start(cbReader)
                End If
                If (VIP_ST = True) Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' A cardkind other than "C" rejects the card and also clears connActive.
            If Pcrs.Item("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If (RF_ST = True) Then
                    _cardPolling.start(cbReader)
                End If
                If (VIP_ST = True) Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
        End If
        ' When no cardno row exists, the card is accepted with the values read from it.
        Pcrs.Close()
        pConn.Close()
        ReadCardOnly = 1
        IcCloseReader()
        Msg.Text = "查詢完成請取回卡片"
    End Sub
    ''' <summary>
    ''' Starts an exchange or a return. It does nothing when exticket is 0, or when InsrtMSG is
    ''' already visible, which keeps a second click from restarting the run.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim x As Integer
        If exticket.Text = 0 Then Exit Sub
        ' Each time part is zero-padded to two digits, so 9:05:07 becomes "09:05:07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        If InsrtMSG.Visible = True Then Exit Sub
        Button4.Enabled = False
        DebitOK = False
        Tcost = 0
        DebTotal = 0
        ' Tcost adds up column 6 times column 3 for each grid row whose first cell is not empty.
        ' For example, one row with 30 and 2 contributes 60.
        For x = 0 To Grid1.Rows.Count - 1
            If Grid1.Rows.Item(x).Cells(0).Value <> "" Then Tcost = Tcost + (Val(Grid1.Rows.Item(x).Cells(6).Value) * Val(Grid1.Rows.Item(x).Cells(3).Value))
        Next

        group1.Visible = True
        member_no.Text = ""
        card_no.Text = ""
        InsrtMSG.Visible = True

        FirstVip = False

        ToTalPoint = Val(exticket.Text)
        SubCost = Tcost
        ' In return mode (EXCOME) the points total is negated, and Button16 is enabled only in
        ' that mode.
        If EXCOME = True Then
            ToTalPoint = -1 * Val(exticket.Text)
            Button16.Enabled = True
        Else
            Button16.Enabled = False
        End If

        ' The IC reader timer is enabled before the _cardPolling Nothing check, so it still runs
        ' when no RF poller exists.
        If (VIP_ST = True) Then
            PressSTOP = False
            Pollreader.Enabled = True
        End If
        If _cardPolling Is Nothing Then
            Exit Sub
        End If

        ' Clicking again while the poller is busy stops it instead of starting a second run.
        If _cardPolling.isBusy() Then
            _cardPolling.StopPolling()
        Else
            _cardPolling.start(cbReader)
        End If

    End Sub

    ''' <summary>
    ''' Blanks every card and exchange field, sets exticket to 0 and ReadCardOnly to 1, and rebuilds
    ''' Grid1 as 12 empty rows. It leaves EXCOME unchanged, so callers set the mode themselves.
    ''' </summary>
    Private Sub ClearData()
        Dim x As Integer
        kindclass.Text = ""
        ReadCardOnly = 1
        brano.Text = ""
        isudate.Text = ""
        memberno.Text = ""
        exticket.Text = 0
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
        group1.Visible = False
        GroupBox4.Text = "品名"
        SetGiftImage(ShowGift, Nothing)
        InsrtMSG.Text = "請放上會員卡"
        Msg.Text = "請掃描贈品條碼"
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        Grid1.Rows.Clear()
        For x = 1 To 12
            Grid1.Rows.Add(New Object() {""})
        Next

        exbarcode.Focus()
    End Sub

    ''' <summary>
    ''' Cancels the current run. It stops whichever reader is configured, returns to exchange mode,
    ''' re-enables the action buttons and refreshes the voucher shortfall caption.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ClearData()
        InsrtMSG.Visible = False
        Button4.Enabled = True
        Button9.Enabled = True
        Button16.Enabled = False
        ReadCardOnly = 1
        If (RF_ST = True) Then
            _cardPolling.StopPolling()
        End If
        If (VIP_ST = True) Then
            PressSTOP = True
        End If

        exticket.Text = 0
        EXCOME = False
        exlable.Text = Button5.Text
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
        ' With exticket at 0, the difference is minus Paper_total. For example, a Paper_total of 3
        ' shows "差 -3 張" in black, because only values below zero are drawn in black.
        GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
        If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
            GroupBox6.ForeColor = Color.Black
        Else
            GroupBox6.ForeColor = Color.Red
        End If
    End Sub

    Private Sub exchange_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        exbarcode.Focus()
    End Sub

    ''' <summary>
    ''' F4 and F5 act only while GroupBox6 is visible, and F8 acts only while it is hidden.
    ''' </summary>
    Private Sub exchange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '快捷鍵設定
        Select Case e.KeyCode
            Case Keys.F1
                exbarcode.Text = ""
                exbarcode.Focus()
            Case Keys.F2
                Button6.PerformClick()
            Case Keys.F4
                If GroupBox6.Visible = False Then Exit Select
                paperno.Text = ""
                paperno.Focus()
            Case Keys.F5
                If GroupBox6.Visible = False Then Exit Select
                Button12.PerformClick()
            Case Keys.F8
                If GroupBox6.Visible = True Then Exit Select
                Button7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Copies the connection strings and paths from userlogin and reads the store's work and ticket
    ''' months plus the system settings. It then reads the port setup and finally resets the screen.
    ''' </summary>
    Private Sub posexchange_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim scml As Integer
        Dim o As Object

        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR

        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        HostURL = userlogin.Host_URL

        URL = userlogin.Branch_Url
        VIP_ST = False
        RF_ST = False
        Picpath = userlogin.PiC_Root
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Each month is formatted as year, a slash, and a two-digit month.
            Workmon = Trim(Str(Year(rs.Item("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs.Item("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs.Item("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs.Item("tickmon")))), 2)
        Else
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLanguage.GLang(userlogin.Area_Loca, "msgerror"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        rs.Close()
        SQL = "Select * from system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            Sname = rs.Item("cname")
            Loseqty = rs.Item("exticket")
            UseDay = rs.Item("useday")
            autoeaterok = rs.Item("autoeaterok")
        End If
        rs.Close()
        WinConn.Close()

        MDBConn = New OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            cbPrinter = Trim(Mrs.Item("tickprinter"))
            LCD = Mrs.Item("showlcd")
            cbReader = Trim(Mrs.Item("rfport"))
            ' A port name of "NULL" in any letter case means no RF reader. Otherwise the reader is
            ' initialised and RF_ST is set.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True '找到感應讀卡機
                InitReader(cbReader)
            End If
            IC_Port = Mrs.Item("icreader")
            ' Any non-zero icreader port enables VIP_ST.
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
        End If
        Mrs.Close()
        MDBConn.Close()
        ' The showlcd value read above is replaced here by userlogin.LCD_Port, and a value of 0 or
        ' less skips the display.
        LCD = userlogin.LCD_Port
        If LCD > 0 Then
            ' Chr(12) clears the display. Each of the two lines is then sent with an ESC "qE" or
            ' ESC "qF" prefix, the value right-aligned in 20 characters, and Chr(13) at the end.
            Send_Display(LCD, Chr(12)) '清除DISPLAY
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If

        SelReader = 1
        exticket.Text = 0
        EXCOME = False
        ClearData()
        exbarcode.Focus()
        If userlogin.Lang_X = "C" Then

            scml = 0
            ' Converts the captions to Simplified Chinese using locale 2052. The loop indexes
            ' Controls with the scml counter kept in step with For Each, and exChangSimpLe handles
            ' container controls.
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            For Each o In Me.Controls
                If TypeOf (Me.Controls(scml)) Is Label Then Me.Controls(scml).Text = StrConv(Me.Controls(scml).Text, VbStrConv.SimplifiedChinese, 2052)
                If TypeOf (Me.Controls(scml)) Is Button Then Me.Controls(scml).Text = StrConv(Me.Controls(scml).Text, VbStrConv.SimplifiedChinese, 2052)
                If TypeOf (Me.Controls(scml)) Is GroupBox Then exChangSimpLe(Me.Controls(scml))
                If TypeOf (Me.Controls(scml)) Is Panel Then exChangSimpLe(Me.Controls(scml))
                If TypeOf (Me.Controls(scml)) Is MenuStrip Then exChangSimpLe(Me.Controls(scml))

                scml = scml + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Switching to return mode is allowed only while exticket is 0, and the confirmation defaults
    ''' to No. The red label marks return mode, and Button4 relies on EXCOME to negate the points.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If exticket.Text <> 0 Then Exit Sub
        Result = MsgBox("是否要切換到贈出退回?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "贈出退回")
        If Result = MsgBoxResult.No Then Exit Sub
        ClearData()
        EXCOME = True
        exlable.Text = Button3.Text
        exlable.BackColor = Color.Red
        exbarcode.Focus()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' The barcode box is emptied even when the switch back to exchange mode is refused.
        exbarcode.Text = ""
        exbarcode.Focus()
        If exticket.Text <> 0 Then Exit Sub
        ClearData()
        EXCOME = False
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
    End Sub

    Private Sub exbarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exbarcode.Click
        exbarcode.Text = ""
    End Sub

End Class
