Imports SrCardReader.COMMLIB
Public Class subtradelist
    ''' <summary>
    ''' Set here but not read by any handler in this class.
    ''' </summary>
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    Dim vbQUITE As Boolean                 '是否有開窗
    Dim Result As MsgBoxResult
    Dim UserID As String            '操作人員
    Dim LogTime As String       '登入時間
    Dim LogDay As String        '登入日期
    Dim Mach_no As String       '端末機代號
    Dim Mach_ser As String     '端末機序號
    Dim Coin_NO As String       '員工卡號
    Dim OpertorKind As String  '操作人員層級
    Dim SQL As String
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader
    Dim WinGiftStr As String
    ''' <summary>
    ''' Created with the form and not opened by any handler in this class. Those handlers work
    ''' through PConn and VIPConn.
    ''' </summary>
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader            '記錄集
    Dim PCOINStr As String
    ''' <summary>
    ''' Each query replaces this with a new connection to the PCOIN_Str database, reads one row and
    ''' closes it again. Its Open state is checked so a second query cannot start while one is
    ''' running.
    ''' </summary>
    Dim PConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader            '記錄集
    Dim VIPCARDStr As String
    ''' <summary>
    ''' Each query opens a new connection to the VIPCard_Str database and keeps it open across
    ''' several readers until the end of that query. Other handlers check its Open state to refuse
    ''' work meanwhile. Some loops call Application.DoEvents, so clicks can arrive mid-query.
    ''' </summary>
    Dim VIPConn As New Odbc.OdbcConnection
    Dim VIPConnCom As Odbc.OdbcCommand
    Dim VIPrs As Odbc.OdbcDataReader
    Dim MDBStr As String
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    Dim MISConn As New Odbc.OdbcConnection
    Dim MISConnCom As Odbc.OdbcCommand
    Dim MIsStr As String
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    Dim IsueLogDay As String       '發卡登入日期
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    Dim bYYMMDD As String           '報表開始時間
    Dim eYYMMDD As String           '報表結束時間
    Dim All_Mach As String          '是否為全機台
    Dim Mach_N As String        '開始機台
    Dim Mach_X As String        '結束機台
    ''' <summary>
    ''' Cell styles set once in Load. DColor (white on red) marks deduction rows. OColor (white on
    ''' blue) marks rows from another card number and one special machine-row case. Tcoin (black on
    ''' yellow-green) marks 提幣 rows.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle
    Dim OColor As New DataGridViewCellStyle
    Dim Tcoin As New DataGridViewCellStyle
   
    ''' <summary>
    ''' Puts the cursor back in the member-number box each time the form is activated, so the
    ''' operator can type or scan immediately.
    ''' </summary>
    Private Sub subtradelist_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Memberno.Focus()
    End Sub

    ''' <summary>
    ''' Copies the connection strings from userlogin, so they must be filled in before this form
    ''' loads. It also prepares the cell styles, stamps LogTime and LogDay, and sets the default
    ''' balance colours.
    ''' </summary>
    Private Sub subtradelist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        OColor.ForeColor = Color.White
        OColor.BackColor = Color.Blue
        Tcoin.ForeColor = Color.Black
        Tcoin.BackColor = Color.YellowGreen
        ' Str puts a leading space before non-negative numbers, so Trim comes before padding.
        ' Prefixing "00" and keeping the right two characters zero-pads each part. For example,
        ' hour 9 gives "009", which becomes "09", so 9:05:03 becomes "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' The year is used as is. Month and day are padded the same way as the time, so month 3
        ' becomes "03", which gives a yyyy-MM-dd string.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        brano.Text = ""
        ' Default colours are blue for the credit and Ticket boxes and yellow for Bcredit and
        ' BTicket. A lookup swaps them when the card's last branch is the login branch.
        credit.ForeColor = Color.Blue
        Ticket.ForeColor = Color.Blue
        Bcredit.ForeColor = Color.Yellow
        BTicket.ForeColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' Shows the ticket history of one member in Grid1. It normalises the typed member number and
    ''' reads the balances from the PCOIN database. It then reads the card row from the VIP
    ''' database, followed by ticket additions from exgcard and gift exchanges from subpaybox.
    ''' Finally it sorts everything newest first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim CARDNO As String
        Dim HeadNo As String
        Dim faverStr As String
        Dim member As String
        Dim newcredit As Double
        Dim KeyNo As String
        ' Either connection being open means a query is still running. The click is then ignored
        ' rather than reusing the shared fields.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Trim(Memberno.Text) = "" Then
            Exit Sub
        End If
        HeadNo = Mid(Memberno.Text, 1, 3)
        ' The first 3 characters stay as typed. The rest is right-aligned into 9 characters, so a
        ' longer tail keeps only its last 9. Input of 3 characters or fewer has an empty tail,
        ' which becomes all zeros.
        Memberno.Text = HeadNo & Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Mid(Memberno.Text, 4), 9)
        ' Grid1's headers are shared with the point view in Button2_Click, so each of these
        ' handlers relabels them before filling the grid.
        Column1.HeaderText = ("原來票數")
        Column6.HeaderText = ("異動張數")
        Column2.HeaderText = ("剩餘票數")

        ' Balances are reset to 0 first, so a member with no matching row shows zeros instead of
        ' the previous member's figures.
        credit.Text = 0
        Ticket.Text = 0

        Bcredit.Text = 0
        BTicket.Text = 0
        ' The PCOIN lookup sorts by card_no descending and reads only the first row. When a member
        ' has several cards, the highest card_no supplies Bcredit (credit plus bonus) and BTicket.
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        SQL = ("select * from cardno where memberno=? and card_no<>''" & " order by card_no desc")
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            Bcredit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
            BTicket.Text = Pcrs.Item("newticket")
        End If
        Pcrs.Close()
        PConn.Close()
        credit.ForeColor = Color.Blue
        Ticket.ForeColor = Color.Blue
        Bcredit.ForeColor = Color.Yellow
        BTicket.ForeColor = Color.Yellow
        Grid1.Rows.Clear()
        card_no.Text = ""
        member = ""
        CARDNO = ""
        brano.Text = ""
        issuedate.Text = ""
        card_no.Text = ""
        member_no.Text = ""
        oldticket.Text = 0
        point.Text = 0
        ' The VIP connection stays open for three readers in turn. The Finally block below closes
        ' the last reader and the connection even if a query throws, so the Open-state guards do
        ' not block the form afterwards.
        VIPConn = New Odbc.OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        Try
        ' Joins cardno to branch through storeno/branchser to get the branch code with the card.
        ' Only the first matching row is used.
        SQL = ("select cardno.ban eban,cardno.lastpoint elastpoint,cardno.card_no ecard_no,cardno.cardno ecardno,cardno.member_no emember_no,cardno.issuedate eissuedate,cardno.newcredit enewcredit,cardno.newbonus enewbonus,cardno.lastticket elastticket,cardno.newticket enewticket,cardno.newcredit enewcredit,branch.brano ebrano,cardno.lastbrano elastbrano from cardno,branch  where cardno.storeno=branch.branchser and cardno.memberno=?")
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader
        If VIPrs.Read Then
            CARDNO = VIPrs.Item("ebrano")
            brano.Text = "最後停留分店位置:" & VIPrs.Item("elastbrano")
            ' If the card was last used at the branch the operator logged in to, the colours swap
            ' to highlight the VIP-side balances.
            If VIPrs.Item("elastbrano") = userlogin.Branch_NO Then
                credit.ForeColor = Color.Yellow
                Ticket.ForeColor = Color.Yellow
                Bcredit.ForeColor = Color.Blue
                BTicket.ForeColor = Color.Blue
            End If
            credit.Text = VIPrs.Item("enewcredit") + VIPrs.Item("enewbonus")
            Ticket.Text = VIPrs.Item("enewticket")
            oldticket.Text = VIPrs.Item("elastticket")
            ' VB Format with a date pattern renders the issue date as yyyy-MM-dd.
            issuedate.Text = Format(VIPrs.Item("eissuedate"), "yyyy-MM-dd")
            card_no.Text = VIPrs.Item("ecard_no")
            member_no.Text = VIPrs.Item("emember_no")
            point.Text = VIPrs.Item("elastpoint")
            ' The prefix supplies at most seven zeros. A short branch code with a short card
            ' number can therefore give fewer than 10 characters: "A" with card number 1 gives
            ' "A00000001".
            CARDNO = Trim(CARDNO) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(VIPrs.Item("ecardno"))), 10 - Len(Trim(CARDNO)))
            ' A ban value of "*" only triggers a warning box. The history query still runs for a
            ' locked card.
            If VIPrs.Item("eban") = "*" Then
                MsgBox("此卡已鎖卡", MsgBoxStyle.ApplicationModal, "無效卡")
            End If
        Else
            ' With no card row, "ERROR" is bound as the card number. History then matches only
            ' through the member key, and every row gets the other-card colour at the comparison
            ' below.
            CARDNO = "ERROR"
        End If
        VIPrs.Close()
        ' The default key is the card's member_no column with the stored member_no. When "all" is
        ' unchecked, or the card has no member_no, the query switches to the memberno column with
        ' the typed number. The second test overrides the first.
        SQL = "select * from exgcard where member_no=? or cardno=? order by vtime"
        KeyNo = member_no.Text
        If all.Checked = False Then
            SQL = "select * from exgcard where memberno=? or cardno=? order by vtime"
            KeyNo = Memberno.Text
        End If
        If member_no.Text = "" Then
            SQL = "select * from exgcard where memberno=? or cardno=? order by vtime"
            KeyNo = Memberno.Text
        End If
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        ' ODBC binds "?" markers by position, not by name. The key must be added before the card
        ' number to match the WHERE clause.
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        Do Until Not VIPrs.Read
            ' Keeps the member_no of the latest history row when the card itself had none.
            If VIPrs.Item("member_no") <> "" And member_no.Text = "" Then
                member = VIPrs.Item("member_no")
            End If
            ' A row with zero fntick, a machine number, rfban "*" and cardkind "B" is shown
            ' without original and remaining counts. Its change cell is coloured blue.
            If VIPrs.Item("fntick") = 0 And VIPrs.Item("machno") <> "" And VIPrs.Item("rfban") = "*" And VIPrs.Item("cardkind") = "B" Then
                ' Grid1 columns are, in order: time, original, change, remaining, handler, machine
                ' no, machine, card no, memberno, member_no, branch with rfban, and upload time.
                Grid1.Rows.Add(VIPrs.Item("vtime"), "", VIPrs.Item("addtick"), "", VIPrs.Item("handname"), VIPrs.Item("machno"), VIPrs.Item("machine"), VIPrs.Item("cardno"), VIPrs.Item("memberno"), VIPrs.Item("member_no"), VIPrs.Item("logbrano") & "  " & VIPrs.Item("rfban"), VIPrs.Item("uptime"))
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = OColor
            Else
                ' For additions the remaining count is computed as fntick + addtick. For example,
                ' 50 original plus 20 added shows 70.
                Grid1.Rows.Add(VIPrs.Item("vtime"), VIPrs.Item("fntick"), VIPrs.Item("addtick"), VIPrs.Item("fntick") + VIPrs.Item("addtick"), VIPrs.Item("handname"), VIPrs.Item("machno"), VIPrs.Item("machine"), VIPrs.Item("cardno"), VIPrs.Item("memberno"), VIPrs.Item("member_no"), VIPrs.Item("logbrano") & "  " & VIPrs.Item("rfban"), VIPrs.Item("uptime"))
            End If
            ' A history row whose card number differs from the looked-up CARDNO is marked blue in
            ' the change and card columns. This covers rows reached only through the member key.
            If CARDNO <> VIPrs.Item("cardno") Then
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = OColor
                Grid1.Item(7, Grid1.Rows.Count - 1).Style = OColor
            End If
        Loop
        VIPrs.Close()
        ' Gift exchanges are deductions. The remaining count is fntick - extick, and the change
        ' cell is always red.
        SQL = "select * from subpaybox where member_no=? or cardno=? order by vtime"
        KeyNo = member_no.Text
        If all.Checked = False Then
            SQL = ("select * from subpaybox where memberno=? or cardno=? order by vtime")
            KeyNo = Memberno.Text
        End If
        If member_no.Text = "" Then
            SQL = ("select * from subpaybox where memberno=? or cardno=? order by vtime")
            KeyNo = Memberno.Text
        End If
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        Do Until Not VIPrs.Read
            If VIPrs.Item("member_no") <> "" And member_no.Text = "" Then
                member = VIPrs.Item("member_no")
            End If
            Grid1.Rows.Add(VIPrs.Item("vtime"), VIPrs.Item("fntick"), VIPrs.Item("extick"), VIPrs.Item("fntick") - VIPrs.Item("extick"), "兌換贈品", "", "", VIPrs.Item("cardno"), VIPrs.Item("memberno"), VIPrs.Item("member_no"), VIPrs.Item("logbrano") & "  " & VIPrs.Item("rfban"), VIPrs.Item("uptime"))
            Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
            If CARDNO <> VIPrs.Item("cardno") Then
                Grid1.Item(7, Grid1.Rows.Count - 1).Style = OColor
            End If
        Loop
        Finally
            If VIPrs IsNot Nothing Then
                VIPrs.Close()
            End If
            VIPConn.Close()
        End Try
        ' Rows from two tables are appended one after the other, so the per-query ORDER BY is
        ' replaced by one descending sort on the time column's cell values.
        If Grid1.Rows.Count <> 0 Then
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        MsgBox("查詢完成" & vbCrLf & vbCrLf & vbCrLf & "(2018年以前完整資料請找資訊室調閱)", MsgBoxStyle.OkOnly, "END")
    End Sub
    ''' <summary>
    ''' Builds a per-day point summary in Grid2. Stored points come from exgcredit and used points
    ''' from subcredit, merged on the first ten characters of vtime. A running balance is then
    ''' walked backwards from the current credit.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim CARDNO As String
        Dim HeadNo As String
        Dim faverStr As String
        Dim member As String
        Dim newcredit As Double
        Dim vQTY As Double = 0
        Dim KeyNo As String

        ' Only VIPConn is checked here, because PConn is opened and closed before anything that
        ' could let another click in.
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Trim(Memberno.Text) = "" Then
            Exit Sub
        End If
        ' Grid2 stays visible until it is double-clicked. Its headers are relabelled for points,
        ' because Button3_Click uses the same grid for tickets.
        Grid2.Visible = True
        head2.HeaderText = ("原來點數")
        head3.HeaderText = ("存入點數")
        head4.HeaderText = ("使用點數")
        head5.HeaderText = ("剩餘點數")

        credit.ForeColor = Color.Blue
        Ticket.ForeColor = Color.Blue
        Bcredit.ForeColor = Color.Yellow
        BTicket.ForeColor = Color.Yellow

        credit.Text = 0
        Ticket.Text = 0

        Bcredit.Text = 0
        BTicket.Text = 0

        ' Same member-number normalisation as the other queries. The first 3 characters are kept,
        ' and the tail is zero-padded or cut to its last 9.
        HeadNo = Mid(Memberno.Text, 1, 3)
        Memberno.Text = HeadNo & Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Mid(Memberno.Text, 4), 9)
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        SQL = ("select * from cardno where memberno=? and card_no<>''" & " order by card_no desc")
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            Bcredit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
            BTicket.Text = Pcrs.Item("newticket")
        End If
        Pcrs.Close()
        PConn.Close()
        Grid2.Rows.Clear()
        card_no.Text = ""
        member = ""
        CARDNO = ""
        brano.Text = ""
        issuedate.Text = ""
        card_no.Text = ""
        member_no.Text = ""
        oldticket.Text = 0
        point.Text = 0
        VIPConn = New Odbc.OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        SQL = "select cardno.ban eban,cardno.lastpoint elastpoint,cardno.card_no ecard_no,cardno.cardno ecardno,cardno.member_no emember_no,cardno.issuedate eissuedate,cardno.newcredit enewcredit,cardno.newbonus enewbonus,cardno.lastticket elastticket,cardno.newticket enewticket,cardno.newcredit enewcredit,branch.brano ebrano,cardno.lastbrano elastbrano from cardno,branch  where cardno.storeno=branch. branchser and cardno.memberno=?"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader
        If VIPrs.Read Then
            CARDNO = VIPrs.Item("ebrano")
            brano.Text = "最後停留分店位置:" & VIPrs.Item("elastbrano")
            If VIPrs.Item("elastbrano") = userlogin.Branch_NO Then
                credit.ForeColor = Color.Yellow
                Ticket.ForeColor = Color.Yellow
                Bcredit.ForeColor = Color.Blue
                BTicket.ForeColor = Color.Blue
            End If
            credit.Text = VIPrs.Item("enewcredit") + VIPrs.Item("enewbonus")
            Ticket.Text = VIPrs.Item("enewticket")
            oldticket.Text = VIPrs.Item("elastticket")
            issuedate.Text = Format(VIPrs.Item("eissuedate"), "yyyy-MM-dd")
            card_no.Text = VIPrs.Item("ecard_no")
            member_no.Text = VIPrs.Item("emember_no")
            point.Text = VIPrs.Item("elastpoint")
            CARDNO = Trim(CARDNO) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(VIPrs.Item("ecardno"))), 10 - Len(Trim(CARDNO)))
            If VIPrs.Item("eban") = "*" Then
                MsgBox("此卡已鎖卡", MsgBoxStyle.ApplicationModal, "無效卡")
            End If
        Else
            CARDNO = "ERROR"
        End If
        VIPrs.Close()
        ' Each result row is one distinct ten-character prefix of vtime together with the summed
        ' points stored under it. There is no "all" checkbox test here; only an empty member_no
        ' switches the key.
        SQL = "select left(vtime,10) xvtime ,sum(addtick) qty from exgcredit where member_no=? or cardno=? group by left(vtime,10)"
        KeyNo = member_no.Text
        If member_no.Text = "" Then
            SQL = "select left(vtime,10) xvtime ,sum(addtick) qty from exgcredit where memberno=? or cardno=? group by left(vtime,10)"
            KeyNo = Memberno.Text
        End If
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        Do Until Not VIPrs.Read
            ' DoEvents keeps the window responsive during long reads. It also lets other events
            ' fire, which is why the handlers check VIPConn first.
            Application.DoEvents()
            ' Grid2 columns are: key, original, stored, used and remaining. A stored-only day
            ' starts with zeros for used and balance.
            Grid2.Rows.Add(VIPrs.Item("xvtime"), 0, VIPrs.Item("qty"), 0, 0)
        Loop
        VIPrs.Close()
        SQL = "select left(vtime,10) xvtime ,sum(extick) qty  from subcredit where member_no=? or cardno=? group by left(vtime,10)"
        KeyNo = member_no.Text
        If member_no.Text = "" Then
            SQL = "select left(vtime,10) xvtime ,sum(extick) qty from subcredit where memberno=? or cardno=? group by left(vtime,10)"
            KeyNo = Memberno.Text
        End If
        Dim FindDD As Boolean = False
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        ' Each used-points day is merged into the row with the same key by a linear search. A day
        ' that has no stored row gets a new row with only the used column set.
        Do Until Not VIPrs.Read
            Application.DoEvents()
            FindDD = False
            For ii = 0 To Grid2.Rows.Count - 1
                ' Both sides are Objects, so the comparison is late-bound on the cell value and
                ' the reader value.
                If Grid2.Rows.Item(ii).Cells(0).Value = VIPrs.Item("xvtime") Then
                    Grid2.Rows.Item(ii).Cells(3).Value = VIPrs.Item("qty")
                    FindDD = True
                    Exit For
                End If
            Next
        
            If FindDD = False Then
                Grid2.Rows.Add(VIPrs.Item("xvtime"), 0, 0, VIPrs.Item("qty"), 0)
            End If
        Loop
        VIPrs.Close()
        VIPConn.Close()
        newcredit = 0
        ' The balance is walked from the newest day back. Each day's remaining count is the
        ' running value. Its original count is remaining + used - stored, and that becomes the
        ' remaining count of the next older day. For example, credit 100 with 30 stored and 10
        ' used gives an original of 80.
        If Grid2.Rows.Count <> 0 Then
            Grid2.Sort(Grid2.Columns(0), System.ComponentModel.ListSortDirection.Descending)
            ' credit.Text holds the VIP credit plus bonus, or 0 when no card was found. It is
            ' converted implicitly to Double.
            newcredit = credit.Text
            For i = 0 To Grid2.RowCount - 1
                ' The remaining cell is written first, because the original count on the next line
                ' reads it back through Val.
                Grid2.Rows.Item(i).Cells(4).Value = newcredit
                Grid2.Rows.Item(i).Cells(1).Value = Val(Grid2.Rows.Item(i).Cells(4).Value) + Val(Grid2.Rows.Item(i).Cells(3).Value) - Val(Grid2.Rows.Item(i).Cells(2).Value)
                newcredit = Grid2.Rows.Item(i).Cells(1).Value
            Next
        End If
        MsgBox("查詢完成" & vbCrLf & vbCrLf & vbCrLf & "(2018年以前完整資料請找資訊室調閱)", MsgBoxStyle.OkOnly, "END")
    End Sub

    ''' <summary>
    ''' Double-clicking hides Grid2 to show Grid1 again. This is refused while either connection is
    ''' open.
    ''' </summary>
    Private Sub Grid2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.DoubleClick
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Grid2.Visible = False
    End Sub

    ''' <summary>
    ''' Per-day ticket summary in Grid2. Stored tickets come from exgcard and exchanged tickets from
    ''' subpaybox, with the same key choice as Button1_Click. The balance is walked back from the
    ''' current ticket count, and total stored, total exchanged and their difference are shown.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim CARDNO As String
        Dim HeadNo As String
        Dim member As String
        Dim newcredit As Double
        Dim GridQER As Double
        Dim KeyNo As String
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Trim(Memberno.Text) = "" Then
            Exit Sub
        End If

        HeadNo = Mid(Memberno.Text, 1, 3)
        Memberno.Text = HeadNo & Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Mid(Memberno.Text, 4), 9)
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        SQL = ("select * from cardno where memberno=? and card_no<>''" & " order by card_no desc")
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            Bcredit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
            BTicket.Text = Pcrs.Item("newticket")
        End If
        Pcrs.Close()
        PConn.Close()
        Grid2.Rows.Clear()
        head2.HeaderText = ("原來票數")
        head3.HeaderText = ("存票")
        head4.HeaderText = ("兌換")
        head5.HeaderText = ("剩餘票數")
        credit.ForeColor = Color.Blue
        Ticket.ForeColor = Color.Blue
        Bcredit.ForeColor = Color.Yellow
        BTicket.ForeColor = Color.Yellow
        card_no.Text = ""
        member = ""
        CARDNO = ""
        brano.Text = ""
        issuedate.Text = ""
        card_no.Text = ""
        member_no.Text = ""
        oldticket.Text = 0
        point.Text = 0
        VIPConn = New Odbc.OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        SQL = "select cardno.ban eban,cardno.lastpoint elastpoint,cardno.card_no ecard_no,cardno.cardno ecardno,cardno.member_no emember_no,cardno.issuedate eissuedate,cardno.newcredit enewcredit,cardno.newbonus enewbonus,cardno.lastticket elastticket,cardno.newticket enewticket,cardno.newcredit enewcredit,branch.brano ebrano,cardno.lastbrano elastbrano from cardno,branch  where cardno.storeno=branch. branchser and cardno.memberno=?"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader
        If VIPrs.Read Then
            CARDNO = VIPrs.Item("ebrano")
            brano.Text = "最後停留分店位置:" & VIPrs.Item("elastbrano")
            If VIPrs.Item("elastbrano") = userlogin.Branch_NO Then
                credit.ForeColor = Color.Yellow
                Ticket.ForeColor = Color.Yellow
                Bcredit.ForeColor = Color.Blue
                BTicket.ForeColor = Color.Blue
            End If
            credit.Text = VIPrs.Item("enewcredit") + VIPrs.Item("enewbonus")
            Ticket.Text = VIPrs.Item("enewticket")
            oldticket.Text = VIPrs.Item("elastticket")
            issuedate.Text = Format(VIPrs.Item("eissuedate"), "yyyy-MM-dd")
            card_no.Text = VIPrs.Item("ecard_no")
            member_no.Text = VIPrs.Item("emember_no")
            point.Text = VIPrs.Item("elastpoint")
            CARDNO = Trim(CARDNO) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(VIPrs.Item("ecardno"))), 10 - Len(Trim(CARDNO)))
            If VIPrs.Item("eban") = "*" Then
                MsgBox("此卡已鎖卡", MsgBoxStyle.ApplicationModal, "無效卡")
            End If
        Else
            CARDNO = "ERROR"
        End If
        VIPrs.Close()
        Grid2.Visible = True
        ' As in Button1_Click, an unchecked "all" or an empty member_no switches to the memberno
        ' column and the typed number.
        SQL = "select left(vtime,10) xvtime ,sum(addtick) qty from exgcard where member_no=? or cardno=? group by left(vtime,10)"
        KeyNo = member_no.Text
        If all.Checked = False Then
            SQL = "select left(vtime,10) xvtime,sum(addtick) qty from exgcard where memberno=? or cardno=? group by left(vtime,10)"
            KeyNo = Memberno.Text
        End If

        If member_no.Text = "" Then
            SQL = "select left(vtime,10) xvtime,sum(addtick) qty from exgcard where memberno=? or cardno=? group by left(vtime,10)"
            KeyNo = Memberno.Text
        End If
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        Do Until Not VIPrs.Read
            Application.DoEvents()
            Grid2.Rows.Add(VIPrs.Item("xvtime"), 0, VIPrs.Item("qty"), 0, 0)
        Loop
        VIPrs.Close()
        SQL = "select left(vtime,10) xvtime,sum(extick) qty  from subpaybox where member_no=? or cardno=? group by left(vtime,10)"
        KeyNo = member_no.Text
        If all.Checked = False Then
            SQL = "select left(vtime,10) xvtime,sum(extick) qty from subpaybox where memberno=? or cardno=? group by left(vtime,10)"
            KeyNo = Memberno.Text
        End If
        If member_no.Text = "" Then
            SQL = "select left(vtime,10) xvtime,sum(extick) qty from subpaybox where memberno=? or cardno=? group by left(vtime,10)"
            KeyNo = Memberno.Text
        End If
        Dim FindDD As Boolean = False
        Dim vQty As Double = 0
        Dim eQty As Double = 0
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        ' Exchanged totals are merged into the stored-day rows by matching the key. Unmatched days
        ' become new rows with only column 3 set.
        Do Until Not VIPrs.Read
            Application.DoEvents()
          
            FindDD = False
            For ii = 0 To Grid2.Rows.Count - 1
                If Grid2.Rows.Item(ii).Cells(0).Value = VIPrs.Item("xvtime") Then
                    Grid2.Rows.Item(ii).Cells(3).Value = VIPrs.Item("qty")

                    FindDD = True
                    Exit For
                End If
            Next
           
            If FindDD = False Then

                Grid2.Rows.Add(VIPrs.Item("xvtime"), 0, 0, VIPrs.Item("qty"), 0)
            End If
        Loop
        VIPrs.Close()
        VIPConn.Close()
        newcredit = 0
        If Grid2.Rows.Count <> 0 Then
            Grid2.Sort(Grid2.Columns(0), System.ComponentModel.ListSortDirection.Descending)

            ' The walk starts from newticket. When the card has no member_no, including when no
            ' card was found, it starts from lastticket instead.
            newcredit = Ticket.Text
            If member_no.Text = "" Then
                newcredit = oldticket.Text
            End If
            For i = 0 To Grid2.RowCount - 1
                Grid2.Rows.Item(i).Cells(4).Value = newcredit
                Grid2.Rows.Item(i).Cells(1).Value = Val(Grid2.Rows.Item(i).Cells(4).Value) + Val(Grid2.Rows.Item(i).Cells(3).Value) - Val(Grid2.Rows.Item(i).Cells(2).Value)
                newcredit = Grid2.Rows.Item(i).Cells(1).Value
                ' These totals count only the listed days, so the title's difference is stored
                ' minus exchanged within the grid, not the card balance. For example, 120 stored
                ' and 90 exchanged shows 30.
                vQty = vQty + Val(Grid2.Rows.Item(i).Cells(2).Value)
                eQty = eQty + Val(Grid2.Rows.Item(i).Cells(3).Value)
            Next

            MsgBox("總存票: " & vQty & vbCrLf & vbCrLf & "總兌換: " & eQty, MsgBoxStyle.OkOnly, "剩餘數: " & vQty - eQty)
        End If
        MsgBox("查詢完成" & vbCrLf & vbCrLf & vbCrLf & "(2018年以前完整資料請找資訊室調閱)", MsgBoxStyle.OkOnly, "END")
    End Sub

    Private Sub Memberno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Memberno.Click
        ' Clicking the box clears the input and the card fields so the next lookup starts empty.
        ' The grids are cleared by the query buttons. While a query holds a connection, the click
        ' is ignored.
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Memberno.Text = ""
        Ticket.Text = 0
        credit.Text = 0
        issuedate.Text = ""
        member_no.Text = ""
        point.Text = 0
        Memberno.Focus()
    End Sub

    ''' <summary>
    ''' Lowercase a–z (codes 97–122) become uppercase by subtracting 32, so "a" (97) becomes "A"
    ''' (65). Every other key passes through unchanged.
    ''' </summary>
    Private Sub Memberno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Memberno.KeyPress
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub Memberno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Memberno.TextChanged


    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    ''' <summary>
    ''' Lists point transactions in Grid1. Additions come from exgcredit and deductions from
    ''' subcredit, keyed like the ticket view but with no "all" checkbox. While reading, it sums
    ''' addtick over rows whose handkind is "S1".
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim CARDNO As String
        Dim HeadNo As String
        Dim faverStr As String
        Dim member As String
        Dim newcredit As Double
        Dim BRTicket As Double = 0
        Dim KeyNo As String
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Trim(Memberno.Text) = "" Then
            Exit Sub
        End If
        ' Relabels Grid1's shared headers for points. Button1_Click sets them back for tickets.
        Column1.HeaderText = ("原來點數")
        Column6.HeaderText = ("異動點數")
        Column2.HeaderText = ("剩餘點數")
        credit.ForeColor = Color.Blue
        Ticket.ForeColor = Color.Blue

        Bcredit.ForeColor = Color.Yellow
        BTicket.ForeColor = Color.Yellow

        credit.Text = 0
        Ticket.Text = 0

        Bcredit.Text = 0
        BTicket.Text = 0

        HeadNo = Mid(Memberno.Text, 1, 3)
        Memberno.Text = HeadNo & Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Mid(Memberno.Text, 4), 9)
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        SQL = ("select * from cardno where memberno=? and card_no<>''" & " order by card_no desc")
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            Bcredit.Text = Pcrs.Item("newcredit") + Pcrs.Item("newbonus")
            BTicket.Text = Pcrs.Item("newticket")
        End If
        Pcrs.Close()
        PConn.Close()
        Grid1.Rows.Clear()
        card_no.Text = ""
        member = ""
        CARDNO = ""
        brano.Text = ""
        issuedate.Text = ""
        card_no.Text = ""
        member_no.Text = ""
        oldticket.Text = 0
        point.Text = 0
        VIPConn = New Odbc.OdbcConnection(VIPCARDStr)
        VIPConn.Open()
        SQL = "select cardno.ban eban,cardno.lastpoint elastpoint,cardno.card_no ecard_no,cardno.cardno ecardno,cardno.member_no emember_no,cardno.issuedate eissuedate,cardno.newcredit enewcredit,cardno.newbonus enewbonus,cardno.lastticket elastticket,cardno.newticket enewticket,cardno.newcredit enewcredit,branch.brano ebrano,cardno.lastbrano elastbrano from cardno,branch  where cardno.storeno=branch. branchser and cardno.memberno=?"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader
        If VIPrs.Read Then
            CARDNO = VIPrs.Item("ebrano")
            brano.Text = "最後停留分店位置:" & VIPrs.Item("elastbrano")
            If VIPrs.Item("elastbrano") = userlogin.Branch_NO Then
                credit.ForeColor = Color.Yellow
                Ticket.ForeColor = Color.Yellow
                Bcredit.ForeColor = Color.Blue
                BTicket.ForeColor = Color.Blue
            End If
            credit.Text = VIPrs.Item("enewcredit") + VIPrs.Item("enewbonus")
            Ticket.Text = VIPrs.Item("enewticket")
            oldticket.Text = VIPrs.Item("elastticket")
            issuedate.Text = Format(VIPrs.Item("eissuedate"), "yyyy-MM-dd")
            card_no.Text = VIPrs.Item("ecard_no")
            member_no.Text = VIPrs.Item("emember_no")
            point.Text = VIPrs.Item("elastpoint")
            CARDNO = Trim(CARDNO) & Microsoft.VisualBasic.Right("0000000" & Trim(Str(VIPrs.Item("ecardno"))), 10 - Len(Trim(CARDNO)))
            If VIPrs.Item("eban") = "*" Then
                MsgBox("此卡已鎖卡", MsgBoxStyle.ApplicationModal, "無效卡")
            End If
        Else
            CARDNO = "ERROR"
        End If
        VIPrs.Close()
        SQL = "select * from exgcredit where member_no=? or cardno=? order by vtime"
        KeyNo = member_no.Text
        If member_no.Text = "" Then
            SQL = "select * from exgcredit where memberno=? or cardno=? order by vtime"
            KeyNo = Memberno.Text
        End If
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        Do Until Not VIPrs.Read
            If VIPrs.Item("member_no") <> "" And member_no.Text = "" Then
                member = VIPrs.Item("member_no")
            End If
            ' Only "S1" additions count toward BRTicket. The unary plus leaves the value
            ' unchanged, so this is a plain running sum.
            If VIPrs.Item("handkind") = "S1" Then
                BRTicket = BRTicket + +VIPrs.Item("addtick")
            End If
            ' Additions show the remaining count as fntick + addtick. Branch is written without
            ' the rfban suffix used in the ticket view.
            Grid1.Rows.Add(VIPrs.Item("vtime"), VIPrs.Item("fntick"), VIPrs.Item("addtick"), VIPrs.Item("fntick") + VIPrs.Item("addtick"), VIPrs.Item("handname"), VIPrs.Item("machno"), VIPrs.Item("machine"), VIPrs.Item("cardno"), VIPrs.Item("memberno"), VIPrs.Item("member_no"), VIPrs.Item("logbrano"), VIPrs.Item("uptime"))
            If CARDNO <> VIPrs.Item("cardno") Then
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = OColor
                Grid1.Item(7, Grid1.Rows.Count - 1).Style = OColor
            End If
        Loop
        VIPrs.Close()
        SQL = "select * from subcredit where member_no=? or cardno=? order by vtime"
        KeyNo = member_no.Text
        If member_no.Text = "" Then
            SQL = "select * from subcredit where memberno=? or cardno=? order by vtime"
            KeyNo = Memberno.Text
        End If
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("@keyno", KeyNo)
        VIPConnCom.Parameters.AddWithValue("@cardno", CARDNO)
        VIPrs = VIPConnCom.ExecuteReader
        Do Until Not VIPrs.Read
            If VIPrs.Item("member_no") <> "" And member_no.Text = "" Then
                member = VIPrs.Item("member_no")
            End If
            ' A deduction with a non-empty kindno is labelled 提幣 and coloured yellow-green. Any
            ' other deduction is labelled 機台 and coloured red.
            If VIPrs.Item("kindno") <> "" Then
                Grid1.Rows.Add(VIPrs.Item("vtime"), VIPrs.Item("fntick"), VIPrs.Item("extick"), VIPrs.Item("fntick") - VIPrs.Item("extick"), "提幣", VIPrs.Item("machno"), VIPrs.Item("machine"), VIPrs.Item("cardno"), VIPrs.Item("memberno"), VIPrs.Item("member_no"), VIPrs.Item("logbrano"), VIPrs.Item("uptime"))
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = Tcoin
            Else
                Grid1.Rows.Add(VIPrs.Item("vtime"), VIPrs.Item("fntick"), VIPrs.Item("extick"), VIPrs.Item("fntick") - VIPrs.Item("extick"), "機台", VIPrs.Item("machno"), VIPrs.Item("machine"), VIPrs.Item("cardno"), VIPrs.Item("memberno"), VIPrs.Item("member_no"), VIPrs.Item("logbrano"), VIPrs.Item("uptime"))
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor

            End If
            ' Only the card column is marked for other-card deductions. The change cell keeps its
            ' yellow-green or red colour.
            If CARDNO <> VIPrs.Item("cardno") Then
                Grid1.Item(7, Grid1.Rows.Count - 1).Style = OColor
            End If
        Loop
        VIPrs.Close()
        VIPConn.Close()
        If Grid1.Rows.Count <> 0 Then
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        ' The S1 total is appended to the message box title, for example "END250" when the S1
        ' additions sum to 250.
        MsgBox("查詢完成" & vbCrLf & vbCrLf & vbCrLf & "(本日機台交易資料隔日方可查詢)", MsgBoxStyle.OkOnly, "END" & BRTicket)

    End Sub
End Class
