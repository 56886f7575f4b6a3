' Reads a member card through an IC reader into the form's fields, checks the card against the
' branch and card databases, and drives the gift-exchange screen around that read. At form load,
' connection strings and device ports are taken from userlogin and from the comports table, which
' set RF_ST (RF reader) and VIP_ST (IC reader). Those two flags decide, in IC_Read, Button4_Click
' and Button2_Click, whether _cardPolling is started or stopped and whether the Pollreader timer
' is re-enabled or PressSTOP is set. ClearData is the shared reset used by load, mode switches and
' each read. exticket, EXCOME and ReadCardOnly are form state that several handlers check.
Imports System.Runtime.InteropServices
Imports ALDERIX.ResingBizs
Partial Public Class exchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads two blocks from the card. It accepts only kind "M" or "O" in the first block and "C"
    ''' in the second, then looks up the branch name and the card record. Every rejection sends
    ''' "2,74" to the reader, restarts whichever polling is configured and exits, so another card
    ''' can be presented.
    ''' </summary>
    Public Sub IC_Read()

        ' ClearData sets ReadCardOnly back to 1, so it must run before ReadCardOnly is set to 2 on
        ' the next line.
        ClearData()
        ReadCardOnly = 2
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        ' icWRJLData reports failure as the literal string "ERROR" rather than by throwing.
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Character 3 of the first block gives the card class, and only "M" or "O" is accepted
        ' here.
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "M" And Pcoin_Data.SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        kindclass.Text = Pcoin_Data.SelData("C", ResData, 3, 1)
        brano.Text = Trim(Pcoin_Data.SelData("C", ResData, 4, 4))
        isudate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 8, 4)))
        ' The hex-decoded digits are split as 4/2/rest, so "12345678" becomes "1234/56/78". That
        ' is not a valid date, so the next check falls back to LogDay.
        isudate.Text = Mid(isudate.Text, 1, 4) & "/" & Mid(isudate.Text, 5, 2) & "/" & Mid(isudate.Text, 7, 8)
        If IsDate(isudate.Text) = False Then
            isudate.Text = LogDay
        End If
        memberno.Text = Pcoin_Data.SelData("C", ResData, 12, 12)
        ' cardnno
        ResData = icWRJLData(Reader, "R", 1, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", , "Error")
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Byte 3 of the second block is compared as hex first. "FF" and "00" are rejected with the
        ' same not-VIP message, and any other value must then read as character "C".
        If Pcoin_Data.SelData("H", ResData, 3, 1) = "FF" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If Pcoin_Data.SelData("H", ResData, 3, 1) = "00" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If Pcoin_Data.SelData("C", ResData, 3, 1) <> "C" Then
            Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
            If RF_ST = True Then _cardPolling.start(cbReader)
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindno.Text = Pcoin_Data.SelData("C", ResData, 3, 1)

        storeno.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 4, 2))

        ' The decoded card number is left-padded to 8 digits; a value of 1234 gives "00001234".
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 6, 3)))), 8)

        credit.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 9, 3))

        ticket.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 12, 3))

        level.Text = Pcoin_Data.SelData("C", ResData, 15, 1)
        point.Text = Val(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 16, 3)))
        redate.Text = Trim(Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 20, 4)))
        redate.Text = Mid(redate.Text, 1, 4) & "/" & Mid(redate.Text, 5, 2) & "/" & Mid(redate.Text, 7, 8)
        total.Text = Pcoin_Data.HexDec(Pcoin_Data.SelData("H", ResData, 24, 3))
        ' After ClearData, addtick is empty and Val gives 0, so newtick equals the ticket balance
        ' just read.
        newtick.Text = Val(ticket.Text) - Val(addtick.Text)

        SelReader = 3
        ' Cardname is brano followed by the card number, zero-padded so the whole is 10
        ' characters. For brano "AB" and cardno "00001234", Str/Trim gives "1234", Right(…, 8)
        ' gives "00001234", and Cardname is "AB00001234".
        Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' sbranch is filled only when a branch row exists; with no row, the read continues with
        ' sbranch left empty.
        If rs.Read Then
            sbranch.Text = rs("branch")
            Cardname = Trim(brano.Text) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        End If
        rs.Close()
        WinConn.Close()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        ' Val removes leading zeros, so the lookup matches "00001234" as 1234 and the store number
        ' as a plain number.
        SQL = "select * from cardno where cardno='" & Val(cardno.Text) & "' and storeno='" & Val(storeno.Text) & "'"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' A ban value of "*" marks the card as locked. The reader and database are closed and
            ' the read is rejected.
            If Pcrs("ban") = "*" Then
                Pcrs.Close()
                pConn.Close()
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            ' Only cardkind "C" may be used; other kinds get the secondary-card message and also
            ' clear connActive.
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()
                Pcoin_Data.ICreader_DATA(Reader, "2," & 74)
                MsgBox("附屬卡無法使用", , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                connActive = False
                If RF_ST = True Then _cardPolling.start(cbReader)
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
        End If
        ' A card with no row in the cardno table is still accepted; only a found row can reject
        ' it.
        Pcrs.Close()
        pConn.Close()
        ' On success, ReadCardOnly returns to 1 and the reader is closed; polling is not restarted
        ' here.
        ReadCardOnly = 1
        IcCloseReader()

        Msg.Text = "查詢完成請取回卡片"


    End Sub
    ''' <summary>
    ''' Starts a redemption. It totals the grid cost, sets ToTalPoint and SubCost, shows the card
    ''' prompt and begins card polling. Nothing happens when exticket is 0.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim RowIdx As Integer
        If exticket.Text = 0 Then
            Exit Sub
        End If

        ' LogTime is built as hh:mm:ss and LogDay as yyyy-MM-dd, each part zero-padded to two
        ' digits.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' A visible InsrtMSG means a card prompt is already pending, which blocks a second start;
        ' Button4 is then disabled until Button2 resets it.
        If InsrtMSG.Visible = True Then
            Exit Sub
        End If
        Button4.Enabled = False
        DebitOK = False
        Tcost = 0

        DebTotal = 0
        ' Tcost sums column 6 times column 3 over rows whose first cell is not empty. A row with 2
        ' and 50 adds 100.
        For RowIdx = 0 To Grid1.Rows.Count - 1 Step 1
            If Grid1.Rows(RowIdx).Cells(0).Value <> "" Then
                Tcost = Tcost + (Val(Grid1.Rows(RowIdx).Cells(6).Value) * Val(Grid1.Rows(RowIdx).Cells(3).Value))
            End If
        Next RowIdx

        member_no.Text = ""
        card_no.Text = ""
        InsrtMSG.Visible = True
        FirstVip = False

        ' ToTalPoint is positive for an exchange and negated in return mode (EXCOME True), so an
        ' exticket of 300 gives -300.
        ToTalPoint = Val(exticket.Text)
        SubCost = Tcost

        If EXCOME = True Then
            ToTalPoint = -1 * Val(exticket.Text)
            Button16.Enabled = True
        Else
            Button16.Enabled = False
        End If

        If VIP_ST = True Then
            PressSTOP = False
            Pollreader.Enabled = True
        End If

        If _cardPolling Is Nothing Then
            Exit Sub
        End If

        ' If polling is already running, this press stops it and returns without restarting.
        If _cardPolling.isBusy() Then
            _cardPolling.StopPolling()
            Exit Sub
        End If
        _cardPolling.start(cbReader)


    End Sub

    ''' <summary>
    ''' Resets every card and balance field, the gift image and the messages, and rebuilds the grid
    ''' as 12 blank rows. exticket becomes 0, which the mode-switch handlers need before they act.
    ''' </summary>
    Private Sub ClearData()
        Dim index As Integer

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

        GroupBox4.Text = "品名"

        ' SetGiftImage with Nothing clears the gift picture shown.
        SetGiftImage(ShowGift, Nothing)
        InsrtMSG.Text = "請放上會員卡"

        Msg.Text = "請掃描贈品條碼"
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        Grid1.Rows.Clear()
        For index = 1 To 12
            Grid1.Rows.Add("")
        Next
        exbarcode.Focus()

    End Sub

    ''' <summary>
    ''' Cancels the current operation. It clears the screen, re-enables Button4 and Button9, stops
    ''' RF polling or sets PressSTOP for the IC timer, and returns to exchange mode.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ClearData()
        InsrtMSG.Visible = False
        Button4.Enabled = True
        Button9.Enabled = True
        Button16.Enabled = False
        ReadCardOnly = 1


        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then
            PressSTOP = True
        End If

        exticket.Text = 0
        EXCOME = False

        exlable.Text = Button5.Text
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
        ' The caption shows exticket minus Paper_total. With exticket reset to 0 and Paper_total
        ' 5, it reads "差 -5" in black; a difference of 0 or more turns it red.
        GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
        If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
            GroupBox6.ForeColor = Color.Black
        Else
            GroupBox6.ForeColor = Color.Red
        End If
    End Sub

    Private Sub exchange_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        exbarcode.Focus()
    End Sub

    ''' <summary>
    ''' F4 and F5 act only while GroupBox6 is visible, F8 only while it is hidden, and F1 and F2
    ''' always act.
    ''' </summary>
    Private Sub exchange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                exbarcode.Text = ""
                exbarcode.Focus()
                Exit Sub
            Case Keys.F2
                Button6.PerformClick()
                Exit Sub
            Case Keys.F4
                If GroupBox6.Visible = False Then
                    Exit Sub
                End If
                paperno.Text = ""
                paperno.Focus()
                Exit Sub
            Case Keys.F5
                If GroupBox6.Visible = False Then
                    Exit Sub
                End If
                Button12.PerformClick()
                Exit Sub
            Case Keys.F8
                If GroupBox6.Visible = True Then
                    Exit Sub
                End If
                Button7.PerformClick()
                Exit Sub

        End Select
    End Sub

    ''' <summary>
    ''' Copies connection strings from userlogin, reads branch months and system settings, and reads
    ''' device ports from the local database. It then initialises the readers and LCD, resets the
    ''' screen, and optionally converts captions to Simplified Chinese.
    ''' </summary>
    Private Sub exchange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '啟始化資料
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
        '找出分店及系統資料檔資料
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Workmon and Tickmon are stored as yyyy/MM with a zero-padded month.
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            ' With no logstore row for the branch, load stops here, before any device setup or
            ' ClearData.
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLanguage.GLang(userlogin.Area_Loca, "msgerror"), , "Error")
            Exit Sub
        End If
        rs.Close()
        SQL = "Select * from system"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            Sname = rs("cname")
            Loseqty = rs("exticket")
            UseDay = rs("useday")
            autoeaterok = rs("autoeaterok")
        End If
        rs.Close()
        WinConn.Close()
        MDBConn = New OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            cbPrinter = Trim(Mrs("tickprinter"))
            LCD = Mrs("showlcd")
            cbReader = Trim(Mrs("rfport"))

            ' The text "NULL" in rfport (any case) leaves the RF reader off; any other value
            ' initialises it and sets RF_ST.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If
            IC_Port = Mrs("icreader")
        End If
        Mrs.Close()
        MDBConn.Close()
        ' A non-zero icreader port enables the IC reader path through VIP_ST.
        If IC_Port <> 0 Then
            VIP_ST = True
        End If
        ' The LCD port read from comports is replaced by userlogin.LCD_Port, and the display is
        ' used only when that port is above 0.
        LCD = userlogin.LCD_Port
        If LCD > 0 Then
            ' Chr(&HC) is sent first. Each of the two lines is then sent with its escape prefix
            ' and a value right-aligned in 20 characters.
            Send_Display(LCD, Chr(&HC))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(&H1B) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(&H1B) & "qF" & LcdData & Chr(13))
        End If

        SelReader = 1
        exticket.Text = 0
        EXCOME = False
        ClearData()
        exbarcode.Focus()
        If userlogin.Lang_X = "C" Then
            Dim GI As Integer = 0, X As Object
            ' Conversion uses locale 2052. Labels and buttons are converted directly, and
            ' container controls are passed to exChangSimpLe.
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            For Each X In Me.Controls

                ' GI counts alongside the For Each, so Me.Controls(GI) is the same control as X on
                ' each pass.
                If TypeOf Me.Controls(GI) Is Label Then Me.Controls(GI).Text = StrConv(Me.Controls(GI).Text, VbStrConv.SimplifiedChinese, 2052)
                If TypeOf Me.Controls(GI) Is Button Then Me.Controls(GI).Text = StrConv(Me.Controls(GI).Text, VbStrConv.SimplifiedChinese, 2052)
                If TypeOf Me.Controls(GI) Is GroupBox Then exChangSimpLe(Me.Controls(GI))
                If TypeOf Me.Controls(GI) Is Panel Then exChangSimpLe(Me.Controls(GI))
                If TypeOf Me.Controls(GI) Is MenuStrip Then exChangSimpLe(Me.Controls(GI))
                GI += 1
            Next
        End If

    End Sub

    ''' <summary>
    ''' Switches to return mode only when exticket is 0. The confirmation defaults to No, and the
    ''' mode label turns red.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If exticket.Text <> 0 Then
            Exit Sub
        End If
        Result = MsgBox("是否要切換到贈出退回?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "贈出退回")
        If Result = MsgBoxResult.No Then
            Exit Sub
        End If
        ClearData()
        EXCOME = True
        exlable.Text = Button3.Text
        exlable.BackColor = Color.Red
        exbarcode.Focus()

    End Sub

    ''' <summary>
    ''' The barcode box is always cleared, but the switch back to exchange mode happens only when
    ''' exticket is 0.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        exbarcode.Text = ""
        exbarcode.Focus()
        If exticket.Text <> 0 Then
            Exit Sub
        End If
        ClearData()
        EXCOME = False
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
    End Sub

    ''' <summary>
    ''' Clicking the barcode box empties it, ready for the next scan.
    ''' </summary>
    Private Sub exbarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exbarcode.Click
        exbarcode.Text = ""
    End Sub


End Class
