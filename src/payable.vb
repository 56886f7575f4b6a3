' A Windows form that pulls one month of cross-branch payment records into Grid1, totals them, and
' writes results back to databases. On load it reads Masterno from the FunCardStr database.
' button1 lists CREDITPAYBOX rows that this branch logged for other branches. Button2 does the
' same for PAYBOX, adds figures from two SQL Server databases and updates the month's BALANCE row.
' Button3 rebuilds this branch's oy1yn and oy1 rows inside one SQL Server transaction, using
' PAYBOX rows that other branches logged against it. Every handler takes the month from EYY and
' EMM and looks up each branch in BRANCH over a second ODBC connection.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Resources
Imports System.Data.SqlClient
Imports System.Data.Odbc
Public Class payable
    Dim MISConn As New SqlConnection
    Dim MISGiftConCom As SqlCommand
    Dim MISGiftRs As SqlDataReader
    Dim MISgiftStr As String
    Dim MIS2giftStr As String
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    ''' <summary>
    ''' Shared reader for the FunCardStr queries; AddOy1Parameters reads the current row from it, so
    ''' it must still be open and on that row when that method runs.
    ''' </summary>
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim Begdate As String = ""
    Dim Enddate As String = ""
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    ''' <summary>
    ''' Branch master number from the first row of the system table. It stays empty when that table
    ''' has no rows, and Button3 uses it both to filter the oy1 delete and as the masterno of every
    ''' oy1 insert.
    ''' </summary>
    Dim Masterno As String
    Dim bColor As New DataGridViewCellStyle
    Dim pColor As New DataGridViewCellStyle
    Dim cColor As New DataGridViewCellStyle
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim RowList As Integer
    Dim GrideEditOK As Boolean

    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo      ' Culture Info class
    Dim RowStyle As New DataGridViewCellStyle   ' to define the style of Grid row
    Dim NewRow As Boolean       ' to determine the button can be save or edit
    Dim Result As MsgBoxResult  ' for message box use
    ''' <summary>
    ''' Array bounds in VB are inclusive, so this holds 100001 rows of 21 strings each.
    ''' </summary>
    Dim PTdata(100000, 20) As String        ' Printing Data Saving array
    Dim TotalLines As Integer = 0           ' Printing total lines
    Dim Page As Integer = 0                 ' Printing total page
    Dim Count As Integer = 0                ' Printing page count
    Dim Lines As Integer = 50               ' lines per page

    ''' <summary>
    ''' Sets the cell styles, the log stamps and the default year and month, then loads Masterno
    ''' before any button can be clicked.
    ''' </summary>
    Private Sub payable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bColor.ForeColor = Color.White
        bColor.BackColor = Color.Red
        cColor.ForeColor = Color.Black
        cColor.BackColor = Color.Yellow
        pColor.ForeColor = Color.Black
        pColor.BackColor = Color.LightPink
        ' Each part is zero-padded to two digits, so 9:05:07 becomes "09:05:07"; the next line
        ' builds the date the same way, for example "2024-05-03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        EYY.Text = Trim(Str(DateAndTime.Year(Today)))
        EMM.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2)

        MIS2giftStr = userlogin.MIS2_Str
        MISgiftStr = userlogin.MIS_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str

        Masterno = ""
        ' The connection is opened only to read one row and is closed right away; the button
        ' handlers open their own connections.
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        SQL = "select * from system"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        rs = FunCardConCom.ExecuteReader
        If rs.Read Then
            Masterno = rs.Item("brano")
        End If
        rs.Close()
        FunCardCon.Close()

    End Sub

    ''' <summary>
    ''' Lists CREDITPAYBOX rows for the chosen month that were logged by this branch for other
    ''' branches, and totals cost into money and coin into credit.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Dim paybox As String
        Dim branch As String = ""
        Dim oy1over As String = ""
        Dim oy1month As String
        paybox = "" : oy1over = "" : oy1month = ""
        ' Normalizes the inputs: Val drops trailing text from the year, and Right pads or trims
        ' the month to two characters, so "5" becomes "05" and "123" becomes "23".
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" & Trim(EMM.Text), 2)
        ' An invalid year or month leaves the grid and totals unchanged, because the exit comes
        ' before anything is cleared.
        If IsDate(EYY.Text & "-" & EMM.Text & "-01") = False Then
            Exit Sub
        End If
        ' From here on, any error jumps to Errhand, which shows the error number and text and
        ' closes whichever connections are open.
        On Error GoTo Errhand
        Label1.Text = button1.Text
        money.Text = 0 : ticket.Text = 0 : bonus.Text = 0 : total.Text = 0 : credit.Text = 0 : mlost.Text = 0
        Grid1.Rows.Clear()
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' The date column holds year and month run together, for example "202405". The other two
        ' filters keep rows logged by this branch whose target branch is a different one.
        SQL = "select *  from CREDITPAYBOX where date=? and logbrano=? and brano<>? order by date,brano"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("@date", EYY.Text & EMM.Text)
        FunCardConCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        FunCardConCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = FunCardConCom.ExecuteReader
        While rs.Read
            ' Lets the form repaint and handle messages while many rows are read.
            Application.DoEvents()
            ' The text box doubles as the running total: Val parses the earlier sum and the
            ' rounded cost is added. Math.Round is used here without a midpoint mode, so it rounds
            ' halves to even (2.5 at 0 digits gives 2), whereas Button2 and Button3 round halves
            ' away from zero.
            money.Text = Val(money.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty)
            credit.Text = Val(credit.Text) + rs("coin")
            branch = rs("brano")
            oy1over = "" : oy1month = ""
            SQL = "select * from BRANCH where brano=?;"
            ' The lookup runs on WinConn, a separate connection, which lets this reader be open
            ' while rs is still open on FunCardCon.
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", rs("brano"))
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read Then
                branch = Winrs.Item("branch")
                ' Column 7 of the grid shows dp1over and dp1date joined into one string.
                oy1over = Winrs.Item("dp1over") & Winrs.Item("dp1date")
                oy1month = Winrs.Item("oy1month")
            End If
            Winrs.Close()

            ' The amount cell is rounded with the configured digits, as in the money total, and a
            ' zero amount shows as ".00".
            Grid1.Rows.Add(rs.Item("brano"), branch, Format(Math.Round(rs("cost"), userlogin.Dig_Qty), "#.00"), "-", "-", "-", rs("coin"), oy1over, oy1month)
            ' A payable counts as lost only when oy1month has more than three characters and the
            ' selected month sorts after it as a string. For example, "202405" > "202403" marks
            ' the amount cell red and adds the cost to mlost.
            If oy1month <> "" Then
                If Len(oy1month) > 3 Then
                    If EYY.Text & EMM.Text > oy1month Then
                        Grid1.Item(2, Grid1.Rows.Count - 1).Style = bColor
                        mlost.Text = Val(mlost.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty)
                    End If
                End If
            End If
        End While
        rs.Close()
        WinConn.Close()
        FunCardCon.Close()
        If Grid1.Rows.Count <> 0 Then
            ' Sorts the rows by the branch-number column, using the cell values.
            Grid1.Sort(Grid1.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
        End If
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If

        MsgBox("下載完成", MsgBoxStyle.OkOnly, "End")
        Exit Sub
Errhand:
        ' Only the connections are closed here; the rows and totals loaded before the error stay
        ' on screen.
        MsgBox("" & Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Like button1 but reads PAYBOX with ticket and bonus. It then adds figures from the
    ''' MIS2giftStr and MISgiftStr SQL Server databases and writes all totals into this branch's
    ''' BALANCE row for the month.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim paybox As String
        Dim branch As String = ""
        Dim oy1over As String = ""
        Dim oy1month As String
        ' Of these, only MGift, MCASH, DQty and DGift are written to BALANCE.
        Dim MGift, MCASH, MQty, MVal, NGift, NQty, NVal, DGift, DQty, DVal As Double
        Dim Begdate, Enddate As String
        paybox = "" : oy1over = "" : oy1month = ""
        MVal = 0 : MGift = 0 : MCASH = 0 : MQty = 0 : NVal = 0 : NGift = 0 : NQty = 0 : DVal = 0 : DGift = 0 : DQty = 0
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" & Trim(EMM.Text), 2)
        If IsDate(EYY.Text & "-" & EMM.Text & "-01") = False Then
            Exit Sub
        End If
        Begdate = EYY.Text & "-" & EMM.Text & "-01"
        ' The end date's day part is the value that vgift_lib.Last_Date returns for the first of
        ' the month, so the range covers the whole month.
        Enddate = EYY.Text & "-" & EMM.Text & "-" & vgift_lib.Last_Date(CDate(EYY.Text & "-" & EMM.Text & "-01"))
        On Error GoTo Errhand
        Label1.Text = Button2.Text
        money.Text = 0 : ticket.Text = 0 : bonus.Text = 0 : total.Text = 0 : credit.Text = 0 : mlost.Text = 0
        Grid1.Rows.Clear()

        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select *  from PAYBOX where date=? and logbrano=? and brano<>? order by date,brano"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("@date", EYY.Text & EMM.Text)
        FunCardConCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        FunCardConCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = FunCardConCom.ExecuteReader
        While rs.Read
            Application.DoEvents()
            ' Halves round away from zero here, so 2.5 at 0 digits gives 3.
            money.Text = Val(money.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            ticket.Text = Val(ticket.Text) + rs("ticket")
            bonus.Text = Val(bonus.Text) + rs("bonus")
            ' total gets ticket plus bonus for each row, and the same sum fills grid column 5.
            total.Text = Val(total.Text) + rs("ticket") + rs("bonus")
            branch = rs("brano")
            oy1over = "" : oy1month = ""
            SQL = "select * from BRANCH where brano=?;"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", rs("brano"))
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read Then
                branch = Winrs.Item("branch")
                oy1over = Winrs.Item("dp1over") & Winrs.Item("dp1date")
                oy1month = Winrs.Item("oy1month")
            End If
            Winrs.Close()
            Grid1.Rows.Add(rs.Item("brano"), branch, Format(Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), "#.00"), rs("ticket"), rs("bonus"), rs("ticket") + rs("bonus"), "-", oy1over, oy1month)
            If oy1month <> "" Then
                If Len(oy1month) > 3 Then
                    If EYY.Text & EMM.Text > oy1month Then
                        Grid1.Item(2, Grid1.Rows.Count - 1).Style = bColor
                        mlost.Text = Val(mlost.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                    End If
                End If
            End If
        End While
        rs.Close()
        ' These queries run on a new SQL Server connection, while WinConn stays open for the
        ' BALANCE update at the end.
        MISConn = New SqlConnection(MIS2giftStr)
        MISConn.Open()
        SQL = "select *  from in2 where bk1date>=@begdate and bk1date<=@enddate and pl1no=@pl1no order by bk1date"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@begdate", CDate(Begdate))
        MISGiftConCom.Parameters.AddWithValue("@enddate", CDate(Enddate))
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            Application.DoEvents()
            ' MGift adds up six amount columns from every in2 row of this branch whose bk1date
            ' falls in the month; it becomes truemoney.
            MGift = MGift + MISGiftRs.Item("bk1cah") + MISGiftRs.Item("bk1oth2") + MISGiftRs.Item("bk1oth") + MISGiftRs.Item("bk1mon2") + MISGiftRs.Item("bk1mon3") + MISGiftRs.Item("be1price")
        End While
        MISGiftRs.Close()
        SQL = "select * from be1 where pl1no=@pl1no and bh1lst like @bh1lst and be1type='1'  order by fe1no,bh1lst,bb1no"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        ' The LIKE pattern is the last two digits of (year − 1911), then the month and a wildcard.
        ' For example, 2024 and "05" give 113, then "13", then "1305%".
        MISGiftConCom.Parameters.AddWithValue("@bh1lst", Microsoft.VisualBasic.Right("00" & Trim(Str(Val(EYY.Text - 1911))), 2) & EMM.Text & "%")
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            Application.DoEvents()
            ' be1qty from every matching type-'1' row adds up into MCASH, which is written as
            ' coinin.
            MCASH = MCASH + MISGiftRs.Item("be1qty")
        End While
        MISGiftRs.Close()
        MISConn.Close()
        ' sg1, sg2, sg4 and sg5 are read from the MISgiftStr database, not MIS2giftStr.
        MISConn = New SqlConnection(MISgiftStr)
        MISConn.Open()
        SQL = "select * from sg1 where  pl1no=@pl1no and sg1date>=@begdate and sg1date<=@enddate order by sg1date,bb1no"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        MISGiftConCom.Parameters.AddWithValue("@begdate", CDate(Begdate))
        MISGiftConCom.Parameters.AddWithValue("@enddate", CDate(Enddate))
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            Application.DoEvents()
            ' DQty is a net count: sg1 rows with st2no M or N add sg1qty2, sg2 rows with st2no D
            ' subtract sg2qty2, and every sg4 row subtracts sg4rqty. The result is written as
            ' coinout.
            If MISGiftRs.Item("st2no") = "M" Or MISGiftRs.Item("st2no") = "N" Then
                DQty = DQty + MISGiftRs.Item("sg1qty2")
            End If
        End While
        MISGiftRs.Close()
        SQL = "select * from sg2 where  pl1no=@pl1no and sg2date>=@begdate and sg2date<=@enddate order by sg2date,fe1no"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        MISGiftConCom.Parameters.AddWithValue("@begdate", CDate(Begdate))
        MISGiftConCom.Parameters.AddWithValue("@enddate", CDate(Enddate))
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            Application.DoEvents()
            If MISGiftRs.Item("st2no") = "D" Then
                DQty = DQty - MISGiftRs.Item("sg2qty2")
            End If
        End While
        MISGiftRs.Close()
        MISConn.Close()

        DGift = 0
        MISConn = New SqlConnection(MISgiftStr)
        MISConn.Open()
        SQL = "select * from sg4 where  pl1no=@pl1no and sg4date>=@begdate and sg4date<=@enddate order by sg4date,fe1no"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        MISGiftConCom.Parameters.AddWithValue("@begdate", CDate(Begdate))
        MISGiftConCom.Parameters.AddWithValue("@enddate", CDate(Enddate))
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            Application.DoEvents()
            DQty = DQty - MISGiftRs.Item("sg4rqty")
        End While
        MISGiftRs.Close()
        SQL = "select * from sg5 where  pl1no=@pl1no and sg5ym=@sg5ym"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        ' Year and month run together, for example "202405", the same key the BALANCE update uses
        ' for its date.
        MISGiftConCom.Parameters.AddWithValue("@sg5ym", Trim(Str(Val(EYY.Text))) & EMM.Text)
        MISGiftRs = MISGiftConCom.ExecuteReader
        If MISGiftRs.Read Then
            ' DGift stays 0 when sg5 has no row for this month; otherwise sg5pi is rounded to four
            ' places.
            DGift = Math.Round(MISGiftRs.Item("sg5pi"), 4)
        End If
        MISGiftRs.Close()
        MISConn.Close()
        ' This is an update only. If BALANCE has no row for this branch and month, no row is
        ' changed and none is added.
        SQL = "update BALANCE set truemoney=?,paybox=?,tick=?,bonus=?,coinout=?,coinin=?,coinval=? where logbrano=? and date=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@truemoney", MGift)
        WinConnCom.Parameters.AddWithValue("@paybox", Val(money.Text))
        WinConnCom.Parameters.AddWithValue("@tick", Val(ticket.Text))
        WinConnCom.Parameters.AddWithValue("@bonus", Val(bonus.Text))
        WinConnCom.Parameters.AddWithValue("@coinout", DQty)
        WinConnCom.Parameters.AddWithValue("@coinin", MCASH)
        WinConnCom.Parameters.AddWithValue("@coinval", DGift)
        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        WinConnCom.Parameters.AddWithValue("@date", Trim(Str(Val(EYY.Text))) & EMM.Text)
        ' Runs only after all MIS queries have succeeded; an earlier error skips the update
        ' through Errhand.
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()
        FunCardCon.Close()
        If Grid1.Rows.Count <> 0 Then
            Grid1.Sort(Grid1.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
        End If
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If

        MsgBox("下載完成", MsgBoxStyle.OkOnly, "End")
        Exit Sub
Errhand:
        MsgBox("" & Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If MISConn.State = ConnectionState.Open Then
            MISConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds this branch's oy1 rows for the month from PAYBOX rows that other branches logged
    ''' against it (brano is this branch). All SQL Server writes share one transaction and become
    ''' permanent only at the commit.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim branch As String
        Dim oy1over As String = ""
        Dim oy1month As String
        oy1month = ""
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" & Trim(EMM.Text), 2)
        If IsDate(EYY.Text & "-" & EMM.Text & "-01") = False Then
            Exit Sub
        End If
        Dim MISTrans As SqlTransaction
        On Error GoTo Errhand
        ' The buttons stay disabled while the loop calls DoEvents, so no handler can start again
        ' partway through the upload; both exit paths enable them again.
        button1.Enabled = False : Button2.Enabled = False : Button3.Enabled = False
        Label5.Text = 0 : mlost.Text = 0
        Dim monthStr As String
        ' The month key is (year − 1911) padded to three digits plus the month, so 2024 and "05"
        ' give "11305".
        monthStr = Microsoft.VisualBasic.Right("000" & Trim(Str(Val(EYY.Text) - 1911)), 3) & EMM.Text
        MISConn = New SqlConnection(userlogin.MIS_Str)
        MISConn.Open()
        MISTrans = MISConn.BeginTransaction()
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        Grid1.Rows.Clear()
        ' The condition is always true. Both deletes run, so a repeated upload replaces the
        ' month's rows instead of adding to them.
        If True Then
            SQL = "delete from oy1yn where pl1no=@pl1no and oy1ym=@oy1ym"
            MISGiftConCom = New SqlCommand(SQL, MISConn, MISTrans)
            MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
            MISGiftConCom.Parameters.AddWithValue("@oy1ym", monthStr)
            MISGiftConCom.ExecuteNonQuery()
            ' Only oy1 rows whose masterno is empty or equals Masterno are removed.
            SQL = "delete from oy1 where oy1ym=@oy1ym and oy1no1=@oy1no1 and (masterno='' or masterno=@masterno)"
            MISGiftConCom = New SqlCommand(SQL, MISConn, MISTrans)
            MISGiftConCom.Parameters.AddWithValue("@oy1ym", monthStr)
            MISGiftConCom.Parameters.AddWithValue("@oy1no1", userlogin.Branch_NO)
            MISGiftConCom.Parameters.AddWithValue("@masterno", Masterno)
            MISGiftConCom.ExecuteNonQuery()
        End If
        ' One oy1yn row flagged 'N' and dated today is written for the month.
        SQL = "insert into oy1yn (oy1ym,pl1no,oy1yn,oy1date) values (@oy1ym,@pl1no,'N',@oy1date)"
        MISGiftConCom = New SqlCommand(SQL, MISConn, MISTrans)
        MISGiftConCom.Parameters.AddWithValue("@oy1ym", monthStr)
        MISGiftConCom.Parameters.AddWithValue("@pl1no", userlogin.Branch_NO)
        MISGiftConCom.Parameters.AddWithValue("@oy1date", Today)
        MISGiftConCom.ExecuteNonQuery()
        ' This reverses button1's filter: the target branch is this one and the logging branch is
        ' another, ordered by logging branch.
        SQL = "select *  from PAYBOX where date=? and brano=? and logbrano<>? order by date,logbrano"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("@date", EYY.Text & EMM.Text)
        FunCardConCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        FunCardConCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = FunCardConCom.ExecuteReader
        While rs.Read
            Application.DoEvents()
            branch = "" : oy1over = "" : oy1month = ""
            SQL = "select * from BRANCH where brano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            ' The lookup uses logbrano, the branch that logged the row, not the brano of the
            ' PAYBOX row.
            WinConnCom.Parameters.AddWithValue("@brano", rs.Item("logbrano"))
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read Then
                branch = Winrs.Item("branch")
                oy1over = Winrs.Item("dp1over") & Winrs.Item("dp1date")
                oy1month = Winrs.Item("oy1month")
                ' An empty oy1month always leads to an insert, and its cost is added to Label5.
                If Winrs.Item("oy1month") = "" Then
                    If userlogin.Area_Loca = "C" Then
                        SQL = "insert into oy1 (oy1ym,oy1no1,oy1no2,oy1mon,oy1ticket,oy1bonus,masterno) values (@oy1ym,@oy1no1,@oy1no2,@oy1mon,@oy1ticket,@oy1bonus,@masterno)"
                    Else
                        SQL = "insert into oy1 (oy1ym,oy1no1,oy1no2,oy1mon,oy1ticket,oy1bonus,masterno) values (@oy1ym,@oy1no1,@oy1no2,@oy1mon,@oy1ticket,@oy1bonus,@masterno)"
                    End If
                    MISGiftConCom = New SqlCommand(SQL, MISConn, MISTrans)
                    AddOy1Parameters(MISGiftConCom, monthStr)
                    MISGiftConCom.ExecuteNonQuery()
                    Label5.Text = Val(Label5.Text) + Math.Round(rs.Item("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Else
                    ' This is a string comparison. With "202405", an oy1month of "202406" passes
                    ' and the row is inserted. An oy1month of "202403" fails, and because it has
                    ' more than three characters the row falls to the Else branch and adds to
                    ' mlost without an insert.
                    If EYY.Text & EMM.Text <= Winrs.Item("oy1month") And Len(Winrs.Item("oy1month")) > 3 Then
                        If userlogin.Area_Loca = "C" Then
                            SQL = "insert into oy1 (oy1ym,oy1no1,oy1no2,oy1mon,oy1ticket,oy1bonus,masterno) values (@oy1ym,@oy1no1,@oy1no2,@oy1mon,@oy1ticket,@oy1bonus,@masterno)"
                        Else
                            SQL = "insert into oy1 (oy1ym,oy1no1,oy1no2,oy1mon,oy1ticket,oy1bonus,masterno) values (@oy1ym,@oy1no1,@oy1no2,@oy1mon,@oy1ticket,@oy1bonus,@masterno)"
                        End If
                        MISGiftConCom = New SqlCommand(SQL, MISConn, MISTrans)
                        AddOy1Parameters(MISGiftConCom, monthStr)
                        MISGiftConCom.ExecuteNonQuery()
                        Label5.Text = Val(Label5.Text) + Math.Round(rs.Item("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                    ElseIf Len(Winrs.Item("oy1month")) < 4 Then
                        If userlogin.Area_Loca = "C" Then
                            SQL = "insert into oy1 (oy1ym,oy1no1,oy1no2,oy1mon,oy1ticket,oy1bonus,masterno) values (@oy1ym,@oy1no1,@oy1no2,@oy1mon,@oy1ticket,@oy1bonus,@masterno)"
                        Else
                            SQL = "insert into oy1 (oy1ym,oy1no1,oy1no2,oy1mon,oy1ticket,oy1bonus,masterno) values (@oy1ym,@oy1no1,@oy1no2,@oy1mon,@oy1ticket,@oy1bonus,@masterno)"
                        End If
                        MISGiftConCom = New SqlCommand(SQL, MISConn, MISTrans)
                        AddOy1Parameters(MISGiftConCom, monthStr)
                        MISGiftConCom.ExecuteNonQuery()
                        Label5.Text = Val(Label5.Text) + Math.Round(rs.Item("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                    Else
                        mlost.Text = Val(mlost.Text) + Math.Round(rs.Item("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                    End If
                End If
            End If
            Winrs.Close()
            ' Every PAYBOX row gets a grid row. When BRANCH has no match the name is blank, and
            ' neither an insert nor an mlost amount is made for it.
            Grid1.Rows.Add(rs.Item("logbrano"), branch, Format(Math.Round(rs.Item("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), "#.00"), rs.Item("ticket"), rs.Item("bonus"), rs.Item("ticket") + rs.Item("bonus"), "-", oy1over, oy1month)
        End While
        rs.Close()
        FunCardCon.Close()
        ' The commit comes only after all rows have been read; an error before this point leaves
        ' the deletes and inserts uncommitted.
        MISTrans.Commit()
        MISConn.Close()
        WinConn.Close()
        button1.Enabled = True : Button2.Enabled = True : Button3.Enabled = True
        MsgBox("上傳完成", MsgBoxStyle.OkOnly, "End")
        Exit Sub
Errhand:
        MsgBox("" & Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        button1.Enabled = True : Button2.Enabled = True : Button3.Enabled = True
        If Winrs IsNot Nothing AndAlso Not Winrs.IsClosed Then
            Winrs.Close()
        End If
        If rs IsNot Nothing AndAlso Not rs.IsClosed Then
            rs.Close()
        End If
        If FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
        ' Closing MISConn rolls back the uncommitted deletes and inserts.
        If MISConn.State = ConnectionState.Open Then
            MISConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Fills the named parameters of an oy1 insert. The logging branch, cost, ticket and bonus come
    ''' from the current row of the shared rs, so it must be called inside the read loop before rs
    ''' advances. Cost is rounded away from zero, the same way as the Label5 total.
    ''' </summary>
    Private Sub AddOy1Parameters(ByVal cmd As SqlCommand, ByVal monthStr As String)
        cmd.Parameters.AddWithValue("@oy1ym", monthStr)
        cmd.Parameters.AddWithValue("@oy1no1", userlogin.Branch_NO)
        cmd.Parameters.AddWithValue("@oy1no2", rs.Item("logbrano"))
        cmd.Parameters.AddWithValue("@oy1mon", Math.Round(rs.Item("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero))
        cmd.Parameters.AddWithValue("@oy1ticket", rs.Item("ticket"))
        cmd.Parameters.AddWithValue("@oy1bonus", rs.Item("bonus"))
        cmd.Parameters.AddWithValue("@masterno", Masterno)
    End Sub
    ''' <summary>
    ''' The handler body is empty, so clicking Label5 does nothing.
    ''' </summary>
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
End Class
