' Keypad buttons build an amount in the money box, and a card-reader workflow checks a card before
' loading its account into the form. Load copies the login settings and starts the reader named in
' the local comports table. Button11 starts or stops card polling. RF_Start reads and checks the
' card blocks, posts the card to the branch URL and then loads the cardno row under rules set by
' xKindno. While InsrtMSG is visible, every keypad handler ignores input, so a card read in
' progress locks the amount entry.
Imports System.IO.Ports
Imports System.Math
Imports System.String
Imports System.Web
Imports System.Threading.Thread
Imports System.Data.Odbc
Partial Public Class urlsmall
    Inherits System.Windows.Forms.Form

    Private Sub Key5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key5.Click
        If InsrtMSG.Visible = True Then Exit Sub
        ' A lone "0" is cleared before the digit is appended, so pressing 5 on "0" gives "5"
        ' rather than "05".
        If money.Text = "0" Then money.Text = ""

        money.Text = money.Text & Key5.Text
        ' With no account loaded yet, any keypress sets Start_cardIn to True.
        If AccountNO.Text = "" Then Start_cardIn = True
    End Sub
    Private Sub Key6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key6.Click
        If InsrtMSG.Visible = True Then Exit Sub
        If money.Text = "0" Then money.Text = ""
        money.Text = money.Text & Key6.Text
        If AccountNO.Text = "" Then Start_cardIn = True
    End Sub
    Private Sub Key7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key7.Click
        If InsrtMSG.Visible = True Then Exit Sub
        If money.Text = "0" Then money.Text = ""
        money.Text = money.Text & Key7.Text
        If AccountNO.Text = "" Then Start_cardIn = True
    End Sub
    Private Sub Key8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key8.Click
        If InsrtMSG.Visible = True Then Exit Sub
        If money.Text = "0" Then money.Text = ""
        money.Text = money.Text & Key8.Text
        If AccountNO.Text = "" Then Start_cardIn = True
    End Sub
    Private Sub Key9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key9.Click
        If InsrtMSG.Visible = True Then Exit Sub
        If money.Text = "0" Then money.Text = ""
        money.Text = money.Text & Key9.Text
        If AccountNO.Text = "" Then Start_cardIn = True
    End Sub
    Private Sub Key0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key0.Click, Key00.Click, Key000.Click, Key1.Click, Key2.Click, Key3.Click, Key4.Click
        If InsrtMSG.Visible = True Then Exit Sub
        If money.Text = "0" Then money.Text = ""
        ' One handler serves seven buttons by appending the clicked button's own Text, so with
        ' money at "12" Key000 gives "12000".
        money.Text = money.Text & CType(sender, System.Windows.Forms.Button).Text
        If AccountNO.Text = "" Then Start_cardIn = True
    End Sub
    Private Sub urlsmall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        rBonus = True
        URL = userlogin.Branch_Url
        HostURL = userlogin.Host_URL
        UserName = userlogin.User_Name
        SmallURL = userlogin.URL_Small
        BranchNO = userlogin.Branch_NO
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        RF_ST = False
        ' Only the first comports row is read, and its rfport value picks the reader port; the
        ' comparison uses UCase, so "null" in any case leaves RF_ST False and the reader is not
        ' started.
        MDBConn = New OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            cbReader = Strings.Trim(Mrs("rfport"))
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If
        End If
        Mrs.Close()
        MDBConn.Close()
    End Sub
    Private Sub Button2_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If InsrtMSG.Visible = True Then Exit Sub
        money.Text = 0
    End Sub
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        If InsrtMSG.Visible = True Then Exit Sub
        If Val(money.Text) > 0 Then
            ' Backspace drops the last character and Val normalizes the rest: "120" becomes "12",
            ' and "5" becomes "" and then "0".
            money.Text = Microsoft.VisualBasic.Left(money.Text, Len(money.Text) - 1)
            money.Text = Val(money.Text)
        Else
            money.Text = 0
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        ' Setting InsrtMSG visible first blocks the keypad even when polling is not available,
        ' because the handler exits early when _cardPolling is Nothing.
        InsrtMSG.Visible = True
        ' Old card fields are cleared only when no operation kind is selected, so a chosen xKindno
        ' keeps fields such as member_id, which kind B compares later.
        If xKindno = "" Then ClearData()
        If _cardPolling Is Nothing Then
            Exit Sub
        ElseIf _cardPolling.isBusy Then
            _cardPolling.StopPolling()
        Else
            _cardPolling.start(cbReader)
        End If


    End Sub
    Public Sub RF_Start()
        Dim Ai As Integer

        Dim searching As Boolean = True
        InsrtMSG.Visible = False
        ' From here on, any runtime error jumps to Error0, which resets ProCard and CardRD and
        ' closes whichever database connections are open.
        On Error GoTo Error0
        ' ProCard is set True after the checks below pass, so a later call skips the block reads
        ' and reuses the Card_no and memberno already shown.
        If ProCard = False Then
            ResData = RF_Read(newViPIDSTR, 0, 3)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", , "Error")
                _cardPolling.StopPolling()
                ClearData()
                Exit Sub
            End If
            Card_no.Text = SelData("HC", ResData, 18, 5)
            ResData = RF_Read(ViPIDSTR, 5, 3)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", , "Error")
                _cardPolling.StopPolling()
                ClearData()
                Exit Sub
            End If
            memberno.Text = SelData("C", ResData, 11, 12)
            ResData = RF_Read(ViPIDSTR, 6, 3)
            If ResData = "ERROR" Then
                _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤", , "Error")
                _cardPolling.StopPolling()
                ClearData()
                Exit Sub
            End If
            ' The member number read from one block must match the twelve characters at offset 34
            ' of the next block, or the card is rejected and cleared.
            If memberno.Text <> SelData("C", ResData, 34, 12) Then
                _cardPolling.StopPolling()
                MsgBox("卡片讀取有誤,未轉換成功", , "Error")
                _cardPolling.StopPolling()
                ClearData()
                Exit Sub
            End If
            If SelData("C", ResData, 2, 1) <> "C" Then
                _cardPolling.StopPolling()
                MsgBox("附屬卡無法使用", , "Error")
                _cardPolling.StopPolling()
                ClearData()
                Exit Sub
            End If
            If Mid(memberno.Text, 2, 2) <> "0R" Then
                _cardPolling.StopPolling()
                MsgBox("限使用小程序專用卡", , "Error")
                _cardPolling.StopPolling()
                ClearData()
                Exit Sub
            End If
        End If
            ' The JSON posts mach_no as "ATM" plus the booth number, the card number, and a value
            ' of 0.
            ProCard = True
        Txt_Str = "{""method"":""reader.incard"",""data"":{""mach_no"":""ATM" & userlogin.Booth_No & """,""card_no"":""" & Card_no.Text & """,""value"":" & 0 & "}}"
            Ai = 0

        ' There are at most three synchronous POST attempts, about one second apart. The loop ends
        ' early once the reply's exstatus is 0. The cardno lookup below runs after either outcome,
        ' and it is skipped entirely when CardRD is False.
        While searching And CardRD And Ai < 3
            Ai = Ai + 1
            Msg.Text = "Searching VIP Card......"
            Application.DoEvents()
            HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
            HttpClient.Open("POST", userlogin.Branch_Url, False)
            HttpClient.setRequestHeader("Content-Type", "application/json")
            PostData = Txt_Str
            HttpClient.send(PostData)
            ' The readyState loop pumps window messages until the reply is complete, which is
            ' state 4.
            While HttpClient.readyState <> 4
                Application.DoEvents()
            End While
            Rec_Data = HttpClient.responseText
            JSONString = Rec_Data
            If Val(Json("exstatus", JSONString)) = 0 Then
                _cardPolling.StopPolling()
                Exit While
            End If
            Msg.Text = "尋找中......"
            TimeDelay(1000)
        End While
        _cardPolling.StopPolling()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        ' ODBC parameters are positional, so the AddWithValue calls must follow the order of the ?
        ' placeholders.
        SQL = "Select * from cardno where memberno=? and card_no=? and lastbrano=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        pConnCom.Parameters.AddWithValue("card_no", Card_no.Text)
        pConnCom.Parameters.AddWithValue("lastbrano", CStr(userlogin.Branch_NO))
        rs = pConnCom.ExecuteReader

        If rs.Read = False Then
            WinConn.Close()
            rs.Close()
            pConn.Close()
            Msg.Text = "已完成跨店搜尋,查無此卡號......."
            MsgBox("查無此卡號", , "Error")
            Card_no.Text = ""
            memberno.Text = ""
            AccountNO.Text = ""
            Exit Sub
        End If

        ' Kind E accepts only a card with ban "*" and a bound giftcard_no, and every other kind
        ' rejects a card with ban "*".
        If xKindno = "E" Then

            If rs("ban") <> "*" Or rs("giftcard_no") = "" Then
                WinConn.Close()
                rs.Close()
                pConn.Close()
                Msg.Text = "該卡非無卡還卡,請直接正常還卡......"
                MsgBox("該卡非無卡還卡,請直接正常還卡", , "Error")
                Card_no.Text = ""
                memberno.Text = ""
                AccountNO.Text = ""
                Exit Sub
            End If
        Else
            If rs("ban") = "*" Then
                WinConn.Close()
                rs.Close()
                pConn.Close()
                Msg.Text = "已鎖卡,或已無卡還卡......"
                MsgBox("已鎖卡,或已無卡還卡", , "Error")
                Card_no.Text = ""
                memberno.Text = ""
                AccountNO.Text = ""
                Exit Sub
            End If
        End If

        Storeno_IC = rs("storeno")
        AccountNO.Text = rs("member_no")
        Ticket.Text = rs("newticket")
        Coins.Text = rs("newcredit")
        Bonus.Text = rs("newbonus")
        amount.Text = rs("amount")
        points.Text = rs("lastpoint")
        ' A stored point value outside 0 to 10000 is shown as 0 and written back to the row, so
        ' 12000 becomes 0.
        If rs("lastpoint") < 0 Or rs("lastpoint") > 10000 Then
            points.Text = 0
            SQL = "update  cardno set lastpoint='0' where memberno=? and card_no=? and lastbrano=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("memberno", memberno.Text)
            pConnCom.Parameters.AddWithValue("card_no", Card_no.Text)
            pConnCom.Parameters.AddWithValue("lastbrano", CStr(userlogin.Branch_NO))
            pConnCom.ExecuteNonQuery()
        End If
        bday.Text = rs("bday")
        If xKindno = "C" Or xKindno = "D" Then
            ' Load sets rBonus to True, so this zero-bonus check for kinds C and D applies only
            ' once rBonus is False.
            If rBonus = False Then
                If Bonus.Text <> 0 Then
                    pConn.Close()
                    WinConn.Close()
                    Msg.Text = "贈幣餘額部份需歸0後才可回收"
                    MsgBox("贈幣部份尚有餘額...", , "無法回收")
                    ' PerformClick re-runs Button11's handler, which shows InsrtMSG again and
                    ' toggles polling according to isBusy.
                    Button11.PerformClick()
                    Exit Sub
                End If
            End If
        End If

        ' Kinds A and F need an unbound card. Kind B needs a bound card whose giftcard_no equals
        ' member_id. Any other kind copies giftcard_no into member_id and needs it to be
        ' non-empty.
        If xKindno = "A" Or xKindno = "F" Then
            If rs("giftcard_no") <> "" Then
                pConn.Close()
                WinConn.Close()
                Msg.Text = "此卡非新卡,已綁定過"
                MsgBox("請換新卡...", , "此卡非新卡,已綁定過")
                Button11.PerformClick()
                Exit Sub
            End If
        ElseIf xKindno = "B" Then
            If rs("giftcard_no") = "" Then
                pConn.Close()
                WinConn.Close()
                Msg.Text = "此卡未綁定"
                MsgBox("請換已綁定過卡", , "此卡未綁定")
                Button11.PerformClick()
                Exit Sub
            End If
            If member_id.Text <> rs("giftcard_no") Then
                pConn.Close()
                WinConn.Close()
                Msg.Text = "此卡未綁定"
                MsgBox("請換已綁定過卡", , "此卡未綁定")
                Button11.PerformClick()
                Exit Sub
            End If
        Else
            member_id.Text = rs("giftcard_no")
            If rs("giftcard_no") = "" Then
                pConn.Close()
                WinConn.Close()
                Msg.Text = "此卡未綁定"
                MsgBox("請換已綁定過卡", , "此卡未綁定")
                Button11.PerformClick()
                Exit Sub
            End If
        End If


        SQL = "Select * from branch where branchser=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' The first four characters of the card number go through Pcoin_Data.HexDec to give the
        ' branchser key. When no branch row matches, branch.Text is left unchanged.
        WinConnCom.Parameters.AddWithValue("branchser", CStr(Pcoin_Data.HexDec(Mid(Card_no.Text, 1, 4))))
        Winrs = WinConnCom.ExecuteReader
        If Winrs.Read = True Then
            branch.Text = Winrs.Item("brano") & Winrs.Item("branch")
        End If
        Winrs.Close()

        ' Xused is set to 0 only for an unused card of this store whose member number has "0R" at
        ' characters 2 and 3 and whose amount, credit plus bonus, and tickets are all zero.
        ' Otherwise Xused keeps its previous value.
        If rs("used") = 0 And Storeno_IC = userlogin.Branch_SerNO And Mid(memberno.Text, 2, 2) = "0R" And rs("amount") = 0 And rs("newcredit") + rs("newbonus") = 0 And rs("newticket") = 0 Then Xused = 0
        rs.Close()
        pConn.Close()
        WinConn.Close()
        Msg.Text = "請取會員卡"
        ' Kinds G and F move on to scanning a QR code instead of taking the card.
        If xKindno = "G" Or xKindno = "F" Then
            Msg.Text = "請掃兌換券二維碼..."
        End If
        Exit Sub
Error0:
        ' Resetting ProCard and CardRD makes the next RF_Start read the card blocks again.
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        ProCard = False
        CardRD = False
        Msg.Text = "讀卡有誤請重放卡"
        MsgBox(Err.Number & Err.Description, , "error")
        Card_no.Text = ""
        memberno.Text = ""
        AccountNO.Text = ""
        If pConn IsNot Nothing AndAlso pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn IsNot Nothing AndAlso WinConn.State = ConnectionState.Open Then WinConn.Close()
    End Sub
    ''' <summary>
    ''' Only the card and account fields and counters are reset, while money, xKindno and the grid
    ''' are left as they are.
    ''' </summary>
    Private Sub ClearData()

        Card_no.Text = ""
        memberno.Text = ""
        AccountNO.Text = ""
        Ticket.Text = 0
        Coins.Text = 0
        Bonus.Text = 0
        amount.Text = 0
        points.Text = 0
        bday.Text = ""
        member_id.Text = ""
        coin_num.Text = 0
        ticket_num.Text = 0

    End Sub
    ''' <summary>
    ''' Cancel returns the form to the start state by stopping polling, clearing the amount, grid,
    ''' kind and card fields, re-enabling Setpad2 and Button11, disabling Button12, and hiding the
    ''' QR and card-list panels.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        InsrtMSG.Visible = False
        _cardPolling.StopPolling()
        Msg.Text = "請選作業選項"
        money.Text = 0
        Grid1.Rows.Clear()
        Setpad2.Enabled = True
        kindname.Text = "請選作業選項"
        xKindno = ""
        Button11.Enabled = True
        Button12.Enabled = False
        scanqrc.Visible = False
        cardlist.Visible = False
        ClearData()
    End Sub

End Class
