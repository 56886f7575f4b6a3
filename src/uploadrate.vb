' Shows per-machine statistics for one branch and month, recomputes each machine's rate, and
' copies those rates into two SQL Server tables. On load it reads the STATISTIC rows for the
' current year-month and branch over ODBC, sums money, bonus, tickets, saved tickets and gift cost
' into the total boxes, and lists each machine in Grid1. Button1 re-reads the month from yy and
' mm, takes the ticket and gift values from balance, recomputes and stores each rate, and redraws
' the grid. Button2 matches each be1 and be3 key to a STATISTIC row by machine number and writes
' that row's rate back. The shared YYMM value and the open state of Conn tie these steps together.
Imports System.Data.Odbc
Imports System.Data.SqlClient

Public Class uploadrate

    ''' <summary>
    ''' Shared ODBC connection to the gift database; both buttons treat its Open state as a busy
    ''' flag and return at once while it is open.
    ''' </summary>
    Private Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Private rs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String

    ''' <summary>
    ''' Reads the grouped be1 and be3 keys in Button2 and stays occupied by MISGiftRs for the whole
    ''' loop, so the updates go through aMISConn instead.
    ''' </summary>
    Private MISConn As New SqlClient.SqlConnection
    Private MISGiftConCom As SqlClient.SqlCommand
    Private MISGiftRs As SqlClient.SqlDataReader
    Dim MISgiftStr As String

    Private aMISConn As New SqlClient.SqlConnection
    Private aMISGiftConCom As SqlClient.SqlCommand
    Private aMISGiftRs As SqlClient.SqlDataReader
    Dim aMISgiftStr As String
    Private Cn As New OdbcConnection
    Private da As New OdbcDataAdapter
    Private ds As New DataSet
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim eYesNO As String

    Private RM As Resources.ResourceManager ' 此為內部使用變數名稱
    Private CI As System.Globalization.CultureInfo

    ''' <summary>
    ''' Value per bonus or coin unit, loaded from balance.truegift in Button1; it stays 0 when the
    ''' month has no balance row, which drops that term from the rate.
    ''' </summary>
    Private TRUEGIFT As Double

    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    ''' <summary>
    ''' Year followed by a two-digit month (month 3 gives the suffix "03"); it keys the date column
    ''' of statistic and balance and bh1ym2 in be1 and be3.
    ''' </summary>
    Dim YYMM As String


    Dim PTdata(100000, 20) As String

    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50


    Private Sub uploadrate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Connection strings are copied from userlogin only here, so both buttons depend on this
        ' load having run.
        MISgiftStr = userlogin.MIS2_Str
        ' Totals start at 0 because the loop below adds each row to Val of the current text.
        money.Text = 0
        bonus.Text = 0
        trueticket.Text = 0
        ticket.Text = 0
        saveticket.Text = 0
        prize.Text = 0
        ' Right("00" & n, 2) zero-pads to two digits, so hour 7 becomes "07"; LogTime is HH:mm:ss
        ' and LogDay is year-MM-dd.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today()))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today()))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today()))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        '-----------------------------------
        '取得作業年度月分
        '
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        YYMM = yy.Text + mm.Text
        '--------------------------------
        'Table：Statistic(  )
        'Index：Logbrano,Date,Machno
        '為了效率，所以我們要按順序取出資料,故使用Order By Machno子
        Try
            ' If the connection fails, the form closes itself during load and no grid is filled.
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try


        Try
        ' ODBC parameters are positional "?" markers, so the AddWithValue order (date, then
        ' logbrano) must match the placeholders; the names play no part.
        SQL = "Select * from statistic where date=? and logbrano=? order by machno"
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        While rs.Read
            ' Each total box holds a running sum as text, which Val reads back as a number before
            ' the row's value is added.
            money.Text = Val(money.Text) + rs!money
            bonus.Text = Val(bonus.Text) + rs!bonus
            ' Net tickets are ticket minus ticksave: 100 issued and 20 saved add 80 here.
            trueticket.Text = Val(trueticket.Text) + rs!ticket - rs!ticksave
            ticket.Text = Val(ticket.Text) + rs!ticket
            saveticket.Text = Val(saveticket.Text) + rs!ticksave
            ' Gift cost is rounded to two decimals per row before summing, so this total can
            ' differ slightly from rounding the sum.
            prize.Text = Val(prize.Text) + Math.Round(rs!giftcost, 2)
            ' Grid columns: kind, machine no, machine, qty, money, gift cost, bonus, tickets,
            ' saved, net tickets, and the rate stored in STATISTIC.
            Grid1.Rows.Add(rs!kindno, rs!machno, rs!machine, rs!qty, rs!money, Math.Round(rs!giftcost, 2), rs!bonus, rs!ticket, rs!ticksave, rs!ticket - rs!ticksave, rs!rate)
        End While
        Finally
            ' Runs even when the query throws, so the reader and Conn are closed and the button
            ' guards see a closed connection; the exception itself is not caught here.
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            Conn.Close()
        End Try
        ' The first cell is selected only when rows exist, since an empty grid has no row 0.
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()

    End Sub

    ''' <summary>
    ''' Recomputes the rate of every STATISTIC row for the entered month and branch, writes it back
    ''' to STATISTIC, and rebuilds the totals and grid.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim RATE As Double
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        TRUEGIFT = 0
        Label8.Text = 0
        ticketvalue.Text = 0
        ' Val normalises the year text, dropping leading zeros and turning an empty box into "0";
        ' Right keeps the last two month characters, so "3" becomes "03" and "123" becomes "23".
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text + mm.Text
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try

        Try
        ' Only the first balance row for the branch and month is read; with none, ticketvalue and
        ' TRUEGIFT stay 0.
        SQL = "select * from balance where logbrano=? and date=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            ticketvalue.Text = rs!truepri
            TRUEGIFT = rs!truegift
        End If

        ' The balance reader is closed before the same Conn runs the statistic query.
        rs.Close()

        money.Text = 0
        bonus.Text = 0
        trueticket.Text = 0
        ticket.Text = 0
        saveticket.Text = 0
        prize.Text = 0
        '--------------------------------
        'Table：Statistic(  )
        'Index：Logbrano,Date,Machno
        '為了效率，所以我們要按順序取出資料,故使用Order By Machno子
        SQL = "Select * from statistic where date=? and logbrano=? order by machno"
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        While rs.Read
            ' DoEvents repaints the Label8 row counter during the loop; it also lets clicks
            ' through, which the Conn checks at the top of both buttons reject.
            Application.DoEvents()
            Label8.Text = Val(Label8.Text) + 1
            money.Text = Val(money.Text) + rs!money
            bonus.Text = Val(bonus.Text) + rs!bonus
            trueticket.Text = Val(trueticket.Text) + rs!ticket - rs!ticksave
            ticket.Text = Val(ticket.Text) + rs!ticket
            saveticket.Text = Val(saveticket.Text) + rs!ticksave
            prize.Text = Val(prize.Text) + Math.Round(rs!giftcost, 2)
            RATE = 0
            ' Rows with zero or negative money keep rate 0, which avoids a division by zero.
            If rs!money > 0 Then
                ' Rate is 100 × (gift cost + net tickets × ticket value + (bonus + coin) ×
                ' TRUEGIFT) / money; e.g. giftcost 50, 80 net tickets at 0.5, bonus 10 at 2, money
                ' 200 gives 100 × (50 + 40 + 20) / 200 = 55.
                RATE = Math.Round((100 * (rs!giftcost + ((rs!ticket - rs!ticksave) * Val(ticketvalue.Text)) + ((rs!bonus + rs!coin) * TRUEGIFT))) / rs!money, 2)
            End If

            ' Each row's rate is saved to STATISTIC by machine number while the statistic reader
            ' is still open on Conn.
            SQL = "update STATISTIC set rate=? where logbrano=? and  date=? and machno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("rate", RATE)
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            ConnCom.Parameters.AddWithValue("date", YYMM)
            ConnCom.Parameters.AddWithValue("machno", rs!machno)
            ConnCom.ExecuteNonQuery()

            ' The grid shows the freshly computed RATE rather than the stored column.
            Grid1.Rows.Add(rs!kindno, rs!machno, rs!machine, rs!qty, rs!money, Math.Round(rs!giftcost, 2), rs!bonus, rs!ticket, rs!ticksave, rs!ticket - rs!ticksave, RATE)
        End While
        Finally
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            Conn.Close()
        End Try
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()


    End Sub

    ''' <summary>
    ''' Only digits (codes 48–57) and backspace (8) pass; And binds tighter than Or, so the test
    ''' reads (digit) Or backspace, and any other key is replaced by ChrW(0), which suppresses it.
    ''' </summary>
    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles yy.KeyPress
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = ChrW(0)
    End Sub

    ''' <summary>
    ''' Same digit-and-backspace filter as yy_KeyPress.
    ''' </summary>
    Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mm.KeyPress
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = ChrW(0)
    End Sub

    Private Sub ticketvalue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ticketvalue.TextChanged

    End Sub

    ''' <summary>
    ''' Copies rates from STATISTIC into be1 (kind 1) and be3 (kind 2) for YYMM, which is not
    ''' re-read from yy and mm here, so it is the month last set by the load or Button1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Label8.Text = 0
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If MISConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Any error after this jumps to Err_handler1; updates already executed stay in place.
        On Error GoTo Err_handler1

        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        MISConn = New SqlClient.SqlConnection(MISgiftStr)
        MISConn.Open()
        aMISConn = New SqlClient.SqlConnection(MISgiftStr)
        aMISConn.Open()
        '----------------------------------------------
        '.....KIND = 1 ==> 遊樂器
        SQL = "select bb1no,fe1no from  be1  where pl1no=@pl1no and bh1ym2=@bh1ym2 " & _
              " group by bb1no,fe1no"
        ' Grouping by bb1no and fe1no yields one row per machine key, so each key is updated once
        ' even if be1 holds several rows for it.
        MISGiftConCom = New SqlClient.SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        MISGiftConCom.Parameters.AddWithValue("@bh1ym2", YYMM)
        MISGiftRs = MISGiftConCom.ExecuteReader
        Dim Bb3no As String
        While MISGiftRs.Read
            Application.DoEvents()
            Label8.Text = Val(Label8.Text) + 1.0#
            ' The STATISTIC machine number is bb1no plus fe1no, except that fe1no "A" adds
            ' nothing: bb1no "12" with fe1no "B" gives "12B", and with "A" gives "12".
            Bb3no = Trim(MISGiftRs!fe1no)
            If Bb3no = "A" Then Bb3no = ""
            SQL = "select * from STATISTIC where logbrano=? and  date=? and machno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            ConnCom.Parameters.AddWithValue("date", YYMM)
            ConnCom.Parameters.AddWithValue("machno", Trim(MISGiftRs!bb1no) & Bb3no)
            rs = ConnCom.ExecuteReader()
            ' Keys without a STATISTIC row are skipped, leaving their be1 rate unchanged.
            If rs.Read Then
                '----------------------------------------------------------------------------------------
                '***  對連線必須在迴圈內，否則aMISGiftRs 將被重置因而無法取得資料
                '----------------------------------------------------------------------------------------
                SQL = "update be1 set rate=@rate" & _
                      " where pl1no=@pl1no" & _
                      " and bb1no=@bb1no and fe1no=@fe1no" & _
                      " and bh1ym2=@bh1ym2"
                aMISGiftConCom = New SqlClient.SqlCommand(SQL, aMISConn)
                aMISGiftConCom.Parameters.AddWithValue("@rate", rs!rate)
                aMISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
                aMISGiftConCom.Parameters.AddWithValue("@bb1no", Trim(MISGiftRs!bb1no))
                ' The update matches fe1no as read, including "A", not the shortened machine
                ' suffix.
                aMISGiftConCom.Parameters.AddWithValue("@fe1no", Trim(MISGiftRs!fe1no))
                aMISGiftConCom.Parameters.AddWithValue("@bh1ym2", YYMM)
                aMISGiftConCom.ExecuteNonQuery()
            End If
            ' The STATISTIC reader is closed on every pass so Conn can run the next lookup.
            rs.Close()
        End While
        MISGiftRs.Close()
        ' The counter restarts so Label8 shows progress for the be3 pass alone.
        Label8.Text = 0
        '----------------------------------------------
        '.....KIND = 2 ==> 彩票機
        SQL = "select bb1no,fe1no from  be3  where pl1no=@pl1no and bh1ym2=@bh1ym2 " & _
              " group by bb1no,fe1no"
        ' Same matching and update as the be1 pass, applied to be3.
        MISGiftConCom = New SqlClient.SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        MISGiftConCom.Parameters.AddWithValue("@bh1ym2", YYMM)
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            Application.DoEvents()
            Label8.Text = Val(Label8.Text) + 1.0#
            Bb3no = Trim(MISGiftRs!fe1no)
            If Bb3no = "A" Then Bb3no = ""
            SQL = "select * from STATISTIC where logbrano=? and  date=? and machno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            ConnCom.Parameters.AddWithValue("date", YYMM)
            ConnCom.Parameters.AddWithValue("machno", Trim(MISGiftRs!bb1no) & Bb3no)
            rs = ConnCom.ExecuteReader()
            If rs.Read Then
                '----------------------------------------------------------------------------------------
                '***  對連線必須在迴圈內，否則aMISGiftRs 將被重置因而無法取得資料
                '----------------------------------------------------------------------------------------
                SQL = "update be3 set rate=@rate" & _
                      " where pl1no=@pl1no" & _
                      " and bb1no=@bb1no and fe1no=@fe1no" & _
                      " and bh1ym2=@bh1ym2"
                aMISGiftConCom = New SqlClient.SqlCommand(SQL, aMISConn)
                aMISGiftConCom.Parameters.AddWithValue("@rate", rs!rate)
                aMISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
                aMISGiftConCom.Parameters.AddWithValue("@bb1no", Trim(MISGiftRs!bb1no))
                aMISGiftConCom.Parameters.AddWithValue("@fe1no", Trim(MISGiftRs!fe1no))
                aMISGiftConCom.Parameters.AddWithValue("@bh1ym2", YYMM)
                aMISGiftConCom.ExecuteNonQuery()
            End If
            rs.Close()
        End While
        MISGiftRs.Close()
        Conn.Close()
        MISConn.Close()
        aMISConn.Close()
        MsgBox("完成作業", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, "END")

        Exit Sub
Err_handler1:
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, "error")
        ' Each connection is closed only if open, since the error may come before all three were
        ' opened.
        If MISConn.State = ConnectionState.Open Then MISConn.Close()
        If Conn.State = ConnectionState.Open Then Conn.Close()
        If aMISConn.State = ConnectionState.Open Then aMISConn.Close()


    End Sub
End Class
