' Shows one branch's monthly ticket and bonus redemption report for the year and month in yy and
' mm, and prints it. Load and Button1 run the same reads over one ODBC connection: other-branch
' collection sums from ICPAYBOX, the balance from BALANCE and the issued count from STATISTIC.
' They then read the daily rows of the teater table, which fill Grid1 plus a totals row and leave
' monthly sums in text boxes and the T fields. Button2 rewrites each day's tickin/bonusin split
' using B-card sums read over a second connection, then re-runs Button1. Button4 prints or
' previews, and sPrintDoc_PrintPage draws the grid and a rate summary from whatever the last load
' left behind. Conn being open acts as a busy flag, so both buttons return at once while it is
' open.
Imports System.Data.Odbc
Public Class teater
    ''' <summary>
    ''' Shared by Load, Button1 and Button2. Each opens a fresh connection into this field and
    ''' closes it when done, so its Open state tells the button handlers that a run is still in
    ''' progress.
    ''' </summary>
    Dim Conn As New Odbc.OdbcConnection

    Dim ConnCom As Odbc.OdbcCommand
    Dim rs As Odbc.OdbcDataReader
    Dim pConn As New Odbc.OdbcConnection

    Dim pConnCom As Odbc.OdbcCommand
    Private VipGiftStr, VipMemberStr As String
    Private VNGiftStr, VNVipStr As String
    Private MDBStr, FunCardStr As String

    ''' <summary>
    ''' Opened only by Button2, with FunCardStr, to read PAYMENT sums while the teater rows are
    ''' being read on Conn.
    ''' </summary>
    Dim FunCardCon As New Odbc.OdbcConnection
    Dim FunCardConCom As Odbc.OdbcCommand
    Dim FunCardRs As Odbc.OdbcDataReader

    ''' <summary>
    ''' TrueTickout is the month's issued count from STATISTIC. It is the denominator of the
    ''' recovery rate printed in sPrintDoc_PrintPage, where 0 prints a dash instead.
    ''' </summary>
    Dim TrueTickout, PtTickout, PtTickin As Double

    ''' <summary>
    ''' Monthly column totals of the teater rows. Each is summed per row exactly like its matching
    ''' grid cell, so the final 總 合 row equals the sum of the daily rows above it. The print summary
    ''' reads several of them.
    ''' </summary>
    Dim Ttickout, Tbonusout, Ttpaperout, Tbpaperout, Treissue, Tdetick, Ttickin, Tbonusin As Double
    Dim Tcometick, Ttpaperin, Tbpaperin, Tshorttick, Tnewticket As Double

    Dim Cn As New Odbc.OdbcConnection
    Dim da As New Odbc.OdbcDataAdapter
    Dim ds As New DataSet
    ''' <summary>
    ''' LogTime and LogDay hold zero-padded time and date text. The daily loops reuse LogDay for
    ''' each row's date, so Button4 rebuilds both before printing.
    ''' </summary>
    Dim SQL, LogTime, LogDay, eYesNO As String
    Dim RM As Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo

    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    ''' <summary>
    ''' Current print line. sPrintDoc_PrintPage draws at y = 10 * RowList, so one step is 10 units.
    ''' </summary>
    Dim RowList As Integer
    Dim YYMM As String
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' Paging state for sPrintDoc_PrintPage. Page numbers the header and goes back to 0 after the
    ''' last page; Count, Lines and TotalLines decide whether another page follows.
    ''' </summary>
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50
    Private Sub teater_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Builds HH:mm:ss. Str puts a leading space before positive numbers, Trim drops it, and
        ' Right("00" & n, 2) pads, so hour 7 becomes "07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' Connection strings are read once here and reused by the buttons. Branch_NO is read from
        ' userlogin at each query.
        FunCardStr = userlogin.VIPCard_Str
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str

        ' Defaults the report to the current year and month. The normalising lines below are the
        ' same ones Button1 and Button2 apply to typed input.
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)

        YYMM = yy.Text & "-" & mm.Text

        ' Val, then Str and Trim, turn the year into plain digits, dropping leading zeros. Right
        ' keeps the last two characters of the padded month, so "3" becomes "03" and "123" becomes
        ' "23".
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)

        ' YYMM is "yyyy-mm" and becomes the LIKE prefix for the teater query below.
        YYMM = yy.Text & "-" & mm.Text

        ' If the open fails, the form shows the driver message and closes itself, so none of the
        ' totals below are computed.
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ''
        bticket.Text = 0 : bbonus.Text = 0
        lticket.Text = 0 : lbonus.Text = 0
        ' ICPAYBOX is matched on the dashed "yyyy-mm" text, while BALANCE and STATISTIC below use
        ' "yyyymm" without the dash. Rows whose brano equals the logged-in branch are skipped, so
        ' lticket and lbonus sum other branches only; with no rows both stay 0.
        SQL = "select * from ICPAYBOX where date=? and logbrano=? order by logbrano,date,brano"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", yy.Text & "-" & mm.Text)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        ' The text boxes double as accumulators. Val reads the running total back as a number and
        ' the sum is written back as text, e.g. "40" plus 15 stores "55".
        While rs.Read()
            If rs("brano") <> userlogin.Branch_NO Then
                lticket.Text = Val(lticket.Text) + rs("ticket")
                lbonus.Text = Val(lbonus.Text) + rs("bonus")
            End If
        End While
        rs.Close()


        ' Only the first BALANCE row is read. If its tick is NULL, bticket and bbonus both keep 0
        ' even when bonus has a value.
        SQL = "select * from BALANCE where  logbrano=? and date=? order by logbrano,date"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("date", yy.Text & mm.Text)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("tick")) Then
                bticket.Text = rs("tick")
                bbonus.Text = rs("bonus")
            End If
        End If
        rs.Close()
        Fticketout.Text = 0
        TrueTickout = 0
        ' SUM returns one row holding NULL when no STATISTIC rows match, and the IsDBNull check
        ' turns that into an issued count of 0.
        SQL = "select sum(ticket-ticksave) tickout1  from STATISTIC where logbrano=? and  date=? order by  logbrano,date"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("date", yy.Text & mm.Text)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("tickout1")) Then
                TrueTickout = TrueTickout + rs("tickout1")
                Fticketout.Text = TrueTickout
            End If
        End If
        rs.Close()
        ''
        Ttickout = 0 : Tbonusout = 0 : Ttpaperout = 0 : Tbpaperout = 0 : Treissue = 0 : Tdetick = 0
        ' The T totals are fields, so they must be zeroed here or they would keep the sums from
        ' the previous run.
        Ttickin = 0 : Tbonusin = 0 : Tcometick = 0 : Ttpaperin = 0 : Tbpaperin = 0 : Tshorttick = 0 : Tnewticket = 0

        TDtickout.Text = 0
        detick.Text = 0 : ticketout.Text = 0 : ticketin.Text = 0 : bonusout.Text = 0 : bonusin.Text = 0

        PtTickout = 0 : PtTickin = 0

        ' LIKE with "yyyy-mm%" takes every teater row whose date starts with the month, in date
        ' order, so the grid lists one row per stored day followed by the totals row.
        SQL = "Select * from teater where date like ? and logbrano=? order by date"
        Grid1.Rows.Clear()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM & "%")
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read()
            ' The text-box totals differ from the grid columns. ticketout takes raw tickout,
            ' bonusout adds bpaperout, ticketin adds cometick and subtracts bpaperin, and bonusin
            ' adds bpaperin. The print summary builds its rates from these.
            ticketout.Text = Val(ticketout.Text) + rs("tickout")
            bonusout.Text = Val(bonusout.Text) + rs("bonusout") + rs("bpaperout")
            ticketin.Text = Val(ticketin.Text) + rs("tickin") + rs("cometick") - rs("bpaperin")
            bonusin.Text = Val(bonusin.Text) + rs("bonusin") + rs("bpaperin")
            detick.Text = Val(detick.Text) + rs("detick")
            ' TDtickout is rewritten on each row from the current running sums, so after the loop
            ' it equals total tickout plus total detick.
            TDtickout.Text = Val(ticketout.Text) + Val(detick.Text)
            Ttickout = Ttickout + rs("tickout") - rs("tpaperout")
            Tbonusout = Tbonusout + rs("bonusout")
            Ttpaperout = Ttpaperout + rs("tpaperout")
            Tbpaperout = Tbpaperout + rs("bpaperout")
            Treissue = Treissue + rs("reissue")
            Tdetick = Tdetick + rs("detick")
            Ttickin = Ttickin + rs("tickin") - rs("tpaperin") - rs("bpaperin")
            Tbonusin = Tbonusin + rs("bonusin")
            Tcometick = Tcometick + rs("cometick")
            Ttpaperin = Ttpaperin + rs("tpaperin")
            Tbpaperin = Tbpaperin + rs("bpaperin")
            Tshorttick = Tshorttick + rs("shorttick")
            Tnewticket = Tnewticket + rs("newticket")
            ' Overwrites LogDay with this row's date as "yyyy-mm-dd"; rs("date") must convert to a
            ' Date for Year, Month and Day to work.
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ' Cells follow the grid's column order: date, tickout minus tpaperout, bonusout,
            ' tpaperout, bpaperout, reissue, detick, tickin minus tpaperin and bpaperin, bonusin,
            ' cometick, tpaperin, bpaperin, shorttick, newticket.
            Grid1.Rows.Add(LogDay, rs("tickout") - rs("tpaperout"), rs("bonusout"), rs("tpaperout"), rs("bpaperout"), rs("reissue"), rs("detick"), rs("tickin") - rs("tpaperin") - rs("bpaperin"), rs("bonusin"), rs("cometick"), rs("tpaperin"), rs("bpaperin"), rs("shorttick"), rs("newticket"))

        End While
        ' The totals row is added even when no day matched, giving a single row of zeros.
        Grid1.Rows.Add("總 合", Ttickout, Tbonusout, Ttpaperout, Tbpaperout, Treissue, Tdetick, Ttickin, Tbonusin, Tcometick, Ttpaperin, Tbpaperin, Tshorttick, Tnewticket)
        rs.Close()
        Conn.Close()
        ' The count check avoids indexing row 0 of an empty grid.
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' An open Conn means a load or update is still running. Button2 calls DoEvents, so clicks
        ' can arrive mid-run, and returning here keeps a second run from replacing the connection.
        If Conn.State = ConnectionState.Open Then
            Exit Sub

        End If
        ' Same normalisation as in Load, applied to whatever the user typed; an empty or
        ' non-numeric year becomes "0".
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text & "-" & mm.Text

        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' This Try has no Catch, so a query error still leaves the handler. The Finally closes the
        ' reader and Conn first, so the busy check at the top does not block later clicks.
        Try
        ''
        bticket.Text = 0 : bbonus.Text = 0
        lticket.Text = 0 : lbonus.Text = 0
        ' Same ICPAYBOX, BALANCE and STATISTIC reads as in Load, now for the typed year and month.
        SQL = "select * from ICPAYBOX where date=? and logbrano=? order by logbrano,date,brano"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", yy.Text & "-" & mm.Text)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read()
            If rs("brano") <> userlogin.Branch_NO Then
                lticket.Text = Val(lticket.Text) + rs("ticket")
                lbonus.Text = Val(lbonus.Text) + rs("bonus")
            End If
        End While
        rs.Close()


        SQL = "select * from BALANCE where  logbrano=? and date=? order by logbrano,date"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("date", yy.Text & mm.Text)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("tick")) Then
                bticket.Text = rs("tick")
                bbonus.Text = rs("bonus")
            End If
        End If
        rs.Close()
        Fticketout.Text = 0
        TrueTickout = 0
        SQL = "select sum(ticket-ticksave) tickout1  from STATISTIC where logbrano=? and  date=? order by  logbrano,date"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("date", yy.Text & mm.Text)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            If Not IsDBNull(rs("tickout1")) Then
                TrueTickout = TrueTickout + rs("tickout1")
                Fticketout.Text = TrueTickout
            End If
        End If
        rs.Close()

        ' detick and TDtickout are summed in the daily loop below.
        TDtickout.Text = 0
        detick.Text = 0
        ''
        Ttickout = 0 : Tbonusout = 0 : Ttpaperout = 0 : Tbpaperout = 0 : Treissue = 0
        Ttickin = 0 : Tbonusin = 0 : Tcometick = 0 : Ttpaperin = 0 : Tbpaperin = 0 : Tshorttick = 0 : Tnewticket = 0 : Tdetick = 0

        detick.Text = 0
        ticketout.Text = 0 : ticketin.Text = 0 : bonusout.Text = 0 : bonusin.Text = 0

        PtTickout = 0 : PtTickin = 0

        ' Same daily loop as in Load. The grid is cleared first so a repeated query does not
        ' append to the previous month's rows.
        SQL = "Select * from teater where date like ? and logbrano=? order by date"
        Grid1.Rows.Clear()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM & "%")
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read()
            ticketout.Text = Val(ticketout.Text) + rs("tickout")
            bonusout.Text = Val(bonusout.Text) + rs("bonusout") + rs("bpaperout")
            ticketin.Text = Val(ticketin.Text) + rs("tickin") + rs("cometick") - rs("bpaperin")
            bonusin.Text = Val(bonusin.Text) + rs("bonusin") + rs("bpaperin")
            detick.Text = Val(detick.Text) + rs("detick")
            TDtickout.Text = Val(ticketout.Text) + Val(detick.Text)
            Ttickout = Ttickout + rs("tickout") - rs("tpaperout")
            Tbonusout = Tbonusout + rs("bonusout")
            Ttpaperout = Ttpaperout + rs("tpaperout")
            Tbpaperout = Tbpaperout + rs("bpaperout")
            Treissue = Treissue + rs("reissue")
            Tdetick = Tdetick + rs("detick")
            Ttickin = Ttickin + rs("tickin") - rs("tpaperin") - rs("bpaperin")
            Tbonusin = Tbonusin + rs("bonusin")
            Tcometick = Tcometick + rs("cometick")
            Ttpaperin = Ttpaperin + rs("tpaperin")
            Tbpaperin = Tbpaperin + rs("bpaperin")
            Tshorttick = Tshorttick + rs("shorttick")
            Tnewticket = Tnewticket + rs("newticket")
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("tickout") - rs("tpaperout"), rs("bonusout"), rs("tpaperout"), rs("bpaperout"), rs("reissue"), rs("detick"), rs("tickin") - rs("tpaperin") - rs("bpaperin"), rs("bonusin"), rs("cometick"), rs("tpaperin"), rs("bpaperin"), rs("shorttick"), rs("newticket"))

        End While
        Grid1.Rows.Add("總 合", Ttickout, Tbonusout, Ttpaperout, Tbpaperout, Treissue, Tdetick, Ttickin, Tbonusin, Tcometick, Ttpaperin, Tbpaperin, Tshorttick, Tnewticket)
        Finally
            ' Runs on success and on error alike.
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
    End Sub

    Private Sub yy_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        ' VB evaluates And before Or, so this reads as (digit) Or Backspace. Only 0 to 9 and
        ' Backspace (code 8) pass; any other key is replaced by Chr(0) so it is not typed.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub mm_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        ' Same digit-and-Backspace filter as yy_KeyPress. Pasted text is not filtered here, and
        ' the Val and Right normalising in the button handlers still applies to it.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites each day of the month in teater so bonusin holds that day's B-card ticket sum from
    ''' PAYMENT and tickin takes the rest, keeping tickin plus bonusin unchanged per row. It then
    ''' reloads the view through Button1.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' T9Amount is a Long, so PAYMENT's sum is stored as a whole number. It is 0 on the first
        ' row and is reset to 0 before each lookup.
        Dim T9Amount As Long
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text & "-" & mm.Text

        ' On Error covers both opens and the loop. The handler closes whichever connections are
        ' open, so the Conn.State guard does not lock out later clicks.
        On Error GoTo ErrHandler

        FunCardCon = New Odbc.OdbcConnection(FunCardStr)
        FunCardCon.Open()

        Conn = New Odbc.OdbcConnection(VNGiftStr)
        Conn.Open()

        ' Only these five boxes are reset; the other totals and the grid are rebuilt when Button1
        ' runs at the end.
        ticketout.Text = 0
        ticketin.Text = 0
        bonusout.Text = 0
        bonusin.Text = 0
        Fticketout.Text = 0


        SQL = "Select * from teater where date like ? and logbrano=? order by date"
        Grid1.Rows.Clear()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM & "%")
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read()
            ' DoEvents keeps the form repainting during a long update. Button clicks can also be
            ' processed here, and the Conn.State checks make them return.
            Application.DoEvents()
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ticketout.Text = Val(ticketout.Text) + rs("tickout")
            ' The two T9Amount terms cancel, so each row adds tickin + bonusin + cometick as read
            ' before this row's update.
            ticketin.Text = Val(ticketin.Text) + (rs("tickin") + rs("bonusin") - T9Amount) + T9Amount + rs("cometick")
            bonusout.Text = Val(bonusout.Text) + rs("bonusout")
            bonusin.Text = Val(bonusin.Text) + rs("tpaperin") + rs("bpaperin")
            Fticketout.Text = Val(Fticketout.Text) + rs("shorttick")

            ' PAYMENT is grouped by cardkind and date with cardkind fixed to 'B', so at most one
            ' row per date is read. With no row, or a NULL cardkind, T9Amount stays 0.
            T9Amount = 0
            SQL = "select cardkind,date,sum(ticket) 'tickin',sum(cost) 'totcost',logbrano from PAYMENT where date=? and  brano=? and cardkind='B'  group by cardkind,date"
            FunCardConCom = New Odbc.OdbcCommand(SQL, FunCardCon)
            ' LogDay is the "yyyy-mm-dd" text built above, so PAYMENT's date is matched as text,
            ' while teater is updated by the row's own date value.
            FunCardConCom.Parameters.AddWithValue("date", LogDay)
            FunCardConCom.Parameters.AddWithValue("brano", userlogin.Branch_NO)
            FunCardRs = FunCardConCom.ExecuteReader()
            If FunCardRs.Read() Then
                If Not IsDBNull(FunCardRs("cardkind")) Then
                    T9Amount = FunCardRs("tickin")
                End If
            End If
            FunCardRs.Close()

            ' ODBC parameters are positional, so the four AddWithValue calls below must stay in
            ' the order of the ? marks. Example: tickin 100, bonusin 10, T9Amount 30 gives tickin
            ' 80 and bonusin 30, leaving the total of 110 unchanged. With T9Amount 0 the whole
            ' bonusin moves into tickin.
            SQL = "update teater set tickin=tickin+bonusin-?,bonusin=? where date=? and logbrano=?"

            ConnCom = New Odbc.OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("tickin", T9Amount)
            ConnCom.Parameters.AddWithValue("bonusin", T9Amount)
            ' Using rs("date") as read keeps the WHERE on the exact stored value of the row being
            ' processed.
            ConnCom.Parameters.AddWithValue("date", rs("date"))
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            ConnCom.ExecuteNonQuery()


        End While
        rs.Close()
        ' Conn must be closed before PerformClick, because Button1 returns at once while Conn is
        ' open.
        Conn.Close()
        FunCardCon.Close()
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
        MsgBox("更新完成", MsgBoxStyle.OkOnly, "結束")

        ' Re-runs the query so the grid and totals show the rewritten rows.
        Button1.PerformClick()
        Exit Sub

ErrHandler:
        If Conn.State = ConnectionState.Open Then Conn.Close()
        If FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub

    ''' <summary>
    ''' Asks whether to preview: Yes opens sPrintPre, No shows sPrintDia and prints directly. Either
    ''' way, sPrintDoc_PrintPage draws the page from the data currently on the form.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        ' Rebuilt here because the daily loops leave LogDay holding the last row's date, and the
        ' page header prints both as the print time.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        On Error GoTo ErrHandler

        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            ' Printing only starts when the print dialog returns OK; cancelling does nothing.
            If sPrintDia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()

            End If

        Else
            sPrintPre.ShowDialog()
        End If
        Exit Sub
ErrHandler:
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    ''' <summary>
    ''' Draws one report page on 10-unit text lines: a header, the grid as a box-drawn table, a
    ''' summary box of counts and rates, then the sign-off line. Every value comes from Grid1, the
    ''' text boxes and the T fields as the last load or query left them.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim sPrintFont7 As New System.Drawing.Font("新細明體", 7)
        Dim strBranchNO As String
        Dim intScanLine As Integer
        Dim intRow As Integer

        Dim sPrintFont10 As New System.Drawing.Font("新細明體", 10)


        Dim sPrintFont14 As New System.Drawing.Font("新細明體", 14)
        Dim mGrap As Graphics
        mGrap = e.Graphics

        ' RowList restarts at 5 on every page, so each page draws its title at y = 50.
        RowList = 5

        mGrap.DrawString("(表格三 " + Me.Text + ")", sPrintFont14, Brushes.Black, 310, 10 * RowList)
        RowList = RowList + 4
        strBranchNO = "製表單位:" + userlogin.Branch_NO


        mGrap.DrawString(strBranchNO, sPrintFont10, Brushes.Black, 10, 10 * RowList)
        RowList = RowList + 2

        ' The header line shows the print time from Button4, the report month from yy and mm, and
        ' Page + 1 as the page number, so the first page shows 1.
        mGrap.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") + ": " & LogDay & " " & LogTime, sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("報表月份: " & yy.Text & "/" & mm.Text, sPrintFont10, Brushes.Black, 320, 10 * RowList)
        mGrap.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") + " " & Page + 1, sPrintFont10, Brushes.Black, 730, 10 * RowList)

        RowList = RowList + 2

        '>====画出上边线==========================================================================================
        For intScanLine = 20 To 760 Step 10
            mGrap.DrawString("─", sPrintFont7, Brushes.Black, intScanLine, 10 * RowList)
        Next
        ' The rule is 75 dash glyphs at x = 20, 30, up to 760. The corner and junction glyphs at
        ' the 13 column starts (10 to 710) and the right edge at 770 are drawn over it.
        mGrap.DrawString("┌", sPrintFont7, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 60, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 120, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 180, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 240, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 300, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 350, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 400, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 460, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 520, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 570, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 640, 10 * RowList)
        mGrap.DrawString("┬", sPrintFont7, Brushes.Black, 710, 10 * RowList)
        mGrap.DrawString("┐", sPrintFont7, Brushes.Black, 770, 10 * RowList)

        RowList = RowList + 1
        ' Headers of grid columns 0 to 12 are drawn at the same x values as the junctions above.
        ' Moving a column means changing its x in every rule and row block below.
        mGrap.DrawString("│" & Grid1.Columns.Item(0).HeaderText, sPrintFont7, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(1).HeaderText, sPrintFont7, Brushes.Black, 60, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(2).HeaderText, sPrintFont7, Brushes.Black, 120, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(3).HeaderText, sPrintFont7, Brushes.Black, 180, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(4).HeaderText, sPrintFont7, Brushes.Black, 240, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(5).HeaderText, sPrintFont7, Brushes.Black, 300, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(6).HeaderText, sPrintFont7, Brushes.Black, 350, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(7).HeaderText, sPrintFont7, Brushes.Black, 400, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(8).HeaderText, sPrintFont7, Brushes.Black, 460, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(9).HeaderText, sPrintFont7, Brushes.Black, 520, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(10).HeaderText, sPrintFont7, Brushes.Black, 570, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(11).HeaderText, sPrintFont7, Brushes.Black, 640, 10 * RowList)
        mGrap.DrawString("│" & Grid1.Columns.Item(12).HeaderText, sPrintFont7, Brushes.Black, 710, 10 * RowList)
        mGrap.DrawString("│", sPrintFont7, Brushes.Black, 770, 10 * RowList)

        RowList = RowList + 1

        For intScanLine = 20 To 760 Step 10
            mGrap.DrawString("─", sPrintFont7, Brushes.Black, intScanLine, 10 * RowList)
        Next
        mGrap.DrawString("├", sPrintFont7, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 60, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 120, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 180, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 240, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 300, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 350, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 400, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 460, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 520, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 570, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 640, 10 * RowList)
        mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 710, 10 * RowList)
        mGrap.DrawString("┤", sPrintFont7, Brushes.Black, 770, 10 * RowList)

        RowList = RowList + 1


        ' Each grid row, the totals row included, takes two print lines (values, then a
        ' separator), so 20 units of height. Only cells 0 to 12 are drawn, so the 14th value added
        ' by the loaders is not printed.
        For intRow = 0 To Grid1.Rows.Count - 1
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(0).Value, sPrintFont7, Brushes.Black, 10, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(1).Value, sPrintFont7, Brushes.Black, 60, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(2).Value, sPrintFont7, Brushes.Black, 120, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(3).Value, sPrintFont7, Brushes.Black, 180, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(4).Value, sPrintFont7, Brushes.Black, 240, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(5).Value, sPrintFont7, Brushes.Black, 300, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(6).Value, sPrintFont7, Brushes.Black, 350, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(7).Value, sPrintFont7, Brushes.Black, 400, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(8).Value, sPrintFont7, Brushes.Black, 460, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(9).Value, sPrintFont7, Brushes.Black, 520, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(10).Value, sPrintFont7, Brushes.Black, 570, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(11).Value, sPrintFont7, Brushes.Black, 640, 10 * RowList)
            mGrap.DrawString("│" & Grid1.Rows(intRow).Cells(12).Value, sPrintFont7, Brushes.Black, 710, 10 * RowList)
            mGrap.DrawString("│", sPrintFont7, Brushes.Black, 770, 10 * RowList)
            RowList = RowList + 1
            For intScanLine = 20 To 760 Step 10
                mGrap.DrawString("─", sPrintFont7, Brushes.Black, intScanLine, 10 * RowList)
            Next
            mGrap.DrawString("├", sPrintFont7, Brushes.Black, 10, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 60, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 120, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 180, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 240, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 300, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 350, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 400, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 460, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 520, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 570, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 640, 10 * RowList)
            mGrap.DrawString("┼", sPrintFont7, Brushes.Black, 710, 10 * RowList)
            mGrap.DrawString("┤", sPrintFont7, Brushes.Black, 770, 10 * RowList)
            RowList = RowList + 1

            '====== for迴圈 END
        Next
        For intScanLine = 20 To 760 Step 10
            mGrap.DrawString("─", sPrintFont7, Brushes.Black, intScanLine, 10 * RowList)
        Next
        mGrap.DrawString("└", sPrintFont7, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 60, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 120, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 180, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 240, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 300, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 350, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 400, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 460, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 520, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 570, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 640, 10 * RowList)
        mGrap.DrawString("┴", sPrintFont7, Brushes.Black, 710, 10 * RowList)
        mGrap.DrawString("┘", sPrintFont7, Brushes.Black, 770, 10 * RowList)

        RowList = RowList + 2

        For intScanLine = 20 To 760 Step 10
            mGrap.DrawString("─", sPrintFont10, Brushes.Black, intScanLine, 10 * RowList)
        Next
        mGrap.DrawString("┌", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("┐", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        ' Unredeemed = issued (ticketout + bonusout + Tdetick) minus redeemed (ticketin +
        ' bonusin). Example: 600 + 400 + 0 issued and 700 + 150 redeemed prints 150 = 1000 - 850.
        mGrap.DrawString("│(本月未兌換張數) " & Val(ticketout.Text) + Val(bonusout.Text) + Tdetick - Val(ticketin.Text) - Val(bonusin.Text) & " = (本月開出總張數) " & Val(ticketout.Text) + Val(bonusout.Text) + Tdetick & " - (本月兌換總張數) " & Val(ticketin.Text) + Val(bonusin.Text), sPrintFont10, Brushes.Black, 10, 10 * RowList)
        ' A zero issued total prints a dash instead of dividing. Otherwise the rate is redeemed *
        ' 100 / issued, rounded to 2 places, so 850 * 100 / 1000 gives 85%.
        If Val(ticketout.Text) + Val(bonusout.Text) + Tdetick = 0 Then
            mGrap.DrawString("(兌換率) -", sPrintFont10, Brushes.Black, 600, 10 * RowList)
        Else
            mGrap.DrawString("(兌換率) " & Math.Round((Val(ticketin.Text) + Val(bonusin.Text)) * 100 / (Val(ticketout.Text) + Val(bonusout.Text) + Tdetick), 2) & "%", sPrintFont10, Brushes.Black, 600, 10 * RowList)
        End If
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│(本月出票總張數) " & TrueTickout, sPrintFont10, Brushes.Black, 10, 10 * RowList)
        ' Ttickout already has tpaperout subtracted per row, so adding Ttpaperout gives the
        ' month's raw tickout total. The recovery rate divides it by TrueTickout, e.g. 900 of 1200
        ' gives 75%.
        mGrap.DrawString("(本月裁票總張數) " & Ttickout + Ttpaperout, sPrintFont10, Brushes.Black, 360, 10 * RowList)
        If TrueTickout = 0 Then
            mGrap.DrawString("(彩票回收率) -", sPrintFont10, Brushes.Black, 600, 10 * RowList)
        Else
            mGrap.DrawString("(彩票回收率) " & Math.Round((Ttickout + Ttpaperout) * 100 / TrueTickout, 2) & "%", sPrintFont10, Brushes.Black, 600, 10 * RowList)
        End If

        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│(兌換券彩票開出) " & Ttpaperout, sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("(兌換券Bonus開出) " & Tbpaperout, sPrintFont10, Brushes.Black, 360, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│(兌換券彩票兌換) " & Ttpaperin, sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("(兌換券Bonus兌換) " & Tbpaperin, sPrintFont10, Brushes.Black, 360, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        ' bticket and bbonus come from BALANCE; lticket and lbonus below are the ICPAYBOX sums for
        ' other branches. The actual-redemption line adds the first pair and subtracts the second.
        mGrap.DrawString("│(分店代收T卡張數) + " & bticket.Text, sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("(分店代收B卡張數) + " & bbonus.Text, sPrintFont10, Brushes.Black, 360, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│(本店代收T卡張數) - " & lticket.Text, sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("(本店代收B卡張數) - " & lbonus.Text, sPrintFont10, Brushes.Black, 360, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
        ' Actual redeemed = ticketin + bonusin + bticket + bbonus - lticket - lbonus, e.g. 700 +
        ' 150 + 20 + 10 - 30 - 0 = 850. Its rate divides by ticketout + bonusout only, without
        ' Tdetick, unlike the first rate.
        mGrap.DrawString("│(實際兌換張數) " & Val(ticketin.Text) + Val(bonusin.Text) + Val(bticket.Text) + Val(bbonus.Text) - Val(lticket.Text) - Val(lbonus.Text), sPrintFont10, Brushes.Black, 10, 10 * RowList)
        If Val(ticketout.Text) + Val(bonusout.Text) = 0 Then
            mGrap.DrawString("(實際兌換率) -", sPrintFont7, Brushes.Black, 200, 10 * RowList)
        Else
            mGrap.DrawString("(實際兌換率) " & Math.Round((Val(ticketin.Text) + Val(bonusin.Text) + Val(bticket.Text) + Val(bbonus.Text) - Val(lticket.Text) - Val(lbonus.Text)) * 100 / (Val(ticketout.Text) + Val(bonusout.Text)), 2) & "%", sPrintFont10, Brushes.Black, 200, 10 * RowList)
        End If
        ' The T-card and Bonus rates split the same sum: the ticket parts over ticketout and the
        ' bonus parts over bonusout. Each prints a dash when its denominator is 0.
        If Val(ticketout.Text) = 0 Then
            mGrap.DrawString("(實際彩票T卡兌換率) -", sPrintFont10, Brushes.Black, 360, 10 * RowList)
        Else
            mGrap.DrawString("(實際彩票T卡兌換率) " & Math.Round((Val(ticketin.Text) + Val(bticket.Text) - Val(lticket.Text)) * 100 / Val(ticketout.Text), 2) & "%", sPrintFont10, Brushes.Black, 400, 10 * RowList)
        End If
        If Val(bonusout.Text) = 0 Then
            mGrap.DrawString("(實際Bonus兌換率) -", sPrintFont10, Brushes.Black, 600, 10 * RowList)
        Else
            mGrap.DrawString("(實際Bonus兌換率) " & Math.Round((Val(bonusin.Text) + Val(bbonus.Text) - Val(lbonus.Text)) * 100 / Val(bonusout.Text), 2) & "%", sPrintFont10, Brushes.Black, 600, 10 * RowList)
        End If

        mGrap.DrawString("│", sPrintFont10, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1

        For intScanLine = 20 To 760 Step 10
            mGrap.DrawString("─", sPrintFont10, Brushes.Black, intScanLine, 10 * RowList)
        Next

        mGrap.DrawString("└", sPrintFont10, Brushes.Black, 10, 10 * RowList)
        mGrap.DrawString("┘", sPrintFont10, Brushes.Black, 770, 10 * RowList)

        RowList = RowList + 2

        mGrap.DrawString("區主管 :                                           主管 :                                               制表", sPrintFont10, Brushes.Black, 100, 10 * RowList)
        RowList = RowList + 4

        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            e.HasMorePages = False
            Page = 0
        End If
        ' The fonts are created on every page, so they are disposed here before the handler
        ' returns.
        sPrintFont7.Dispose() : sPrintFont10.Dispose() : sPrintFont14.Dispose()
    End Sub

    Private Sub sPrintPre_Load(sender As System.Object, e As System.EventArgs) Handles sPrintPre.Load

    End Sub
End Class
