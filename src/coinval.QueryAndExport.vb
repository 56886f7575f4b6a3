' Builds a monthly report for the logged-in branch and can copy it into a spreadsheet. The load
' handler records the session's log date and time, copies connection strings from userlogin and
' defaults the year and month boxes to today, whose concatenation forms the yyyyMM key YYMM.
' Button1 opens the shared Conn, reads several tables for that month into labels, Grid1 and GRID2,
' then closes it and enables Button3. Button3 pushes Grid1's headers and cells into a new Excel
' workbook through late-bound COM.
Imports System.Data.OleDb


Partial Public Class coinval
    Inherits System.Windows.Forms.Form

    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        ' Only the digits and backspace (code 8) pass; replacing any other key with Chr(0) stops
        ' it from reaching the box.
        Select Case Asc(e.KeyChar)
            Case Asc("0") To Asc("9"), 8
            Case Else
                e.KeyChar = Chr(0)
        End Select
    End Sub


    Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        ' Same digit-and-backspace filter as the year box.
        Select Case Asc(e.KeyChar)
            Case Asc("0") To Asc("9"), 8
            Case Else
                e.KeyChar = Chr(0)
        End Select
    End Sub

    Private Sub coinval_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Str puts a leading space before positive numbers, so each part is trimmed and then
        ' left-padded by taking the last two characters of "00" plus the value, e.g. hour 7
        ' becomes "007" and then "07".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        ' The year and month strings are joined directly to form the yyyyMM key used by the
        ' balance, statistic, stock and matstock queries.
        YYMM = yy.Text + mm.Text
    End Sub

    ''' <summary>
    ''' The month's balance row gives the header figures (t_card, b_card and paybox: the T and B
    ''' tickets and cost of other branches' cards paid out here, as payable stores them); statistic,
    ''' summed per machine kind, gives one grid row per kind (exchange cost = issued tickets x real
    ''' ticket value + bonus x gift ticket value, as lottery computes it), and the kind's totalrate
    ''' row ("yyyy/MM", as balance.vb writes it) its card columns: tick/bonus this branch's T and B
    ''' cards paid out here, btick/bbonus those paid out at other branches (icpaybox), card, funcard,
    ''' vipcard and paper the month's use of custody, FUN and VIP cards and vouchers (matstock).
    ''' payment is the cost other branches paid out on this branch's cards (icpaybox, "yyyy-MM", as
    ''' balance.vb sums it). GRID2 gives the month's use and cost of gifts (stock, as balance.vb
    ''' sums beusecost), lottery tickets and cards/vouchers (Grid1's totals at matstock's average
    ''' price).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Conn stays open while a query runs, and the DoEvents calls in the loop below can let a
        ' second click arrive, so an open connection means a query is already in progress.
        If Conn.State = ConnectionState.Open Then Exit Sub
        Dim i As Integer, tr(7) As Double, qty(5) As Double, cost(5) As Double
        Dim items() As String = {"", "TICKET", "CARD", "FUNCARD", "VIPCARD", "PAPER"}
        ' Val drops anything after the leading digits, and Trim(Str()) removes the sign space.
        ' Month "3" is padded to "03", while a three-digit entry keeps only its last two digits.
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Strings.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text + mm.Text
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" + ex.Message)
            Exit Sub
        End Try
        Grid1.Rows.Clear()
        ' Every figure is reset first, so a month with no balance row shows zeros rather than the
        ' previous query's values.
        ticketvalue.Text = 0 : TRUEGIFT.Text = 0 : tremoney.Text = 0 : coin_out.Text = 0
        coin_in.Text = 0 : paybox.Text = 0 : erprate.Text = 0 : Label8.Text = 0
        t_card.Text = 0 : b_card.Text = 0 : payment.Text = 0 : GRID2.Rows.Clear()
        ConnCom = New Odbc.OdbcCommand("select * from balance where date=? and logbrano=?", Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        If rs.Read Then
            ' Concatenating with "" turns a DBNull field into an empty string, which Val reads as
            ' 0.
            ticketvalue.Text = Val("" & rs("truepri")) : TRUEGIFT.Text = Val("" & rs("truegift"))
            tremoney.Text = Val("" & rs("truemoney")) : coin_out.Text = Val("" & rs("coinout"))
            coin_in.Text = Val("" & rs("coinin")) : paybox.Text = Val("" & rs("paybox"))
            erprate.Text = Val("" & rs("coinval")) : t_card.Text = Val("" & rs("tick")) : b_card.Text = Val("" & rs("bonus"))
        End If
        rs.Close()
        ConnCom = New Odbc.OdbcCommand("select kindno, kind, sum(money) as money, sum(giftcost) as giftcost, sum(ticket) as ticket, sum(ticksave) as ticksave, sum(bonus) as bonus from statistic where date=? and logbrano=? group by kindno, kind order by kindno", Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            Application.DoEvents()
            ' Label8 counts the machine kinds processed, giving visible progress.
            Label8.Text = Val(Label8.Text) + 1
            ' A fresh zeroed array is made for each kind, so a kind with no totalrate row shows
            ' zeros instead of the previous kind's card figures.
            tr = New Double(7) {}
            ConnCom = New Odbc.OdbcCommand("select tick, bonus, btick, bbonus, card, funcard, vipcard, paper from totalrate where date=? and kindno=? and logbrano=?", Conn)
            ConnCom.Parameters.AddWithValue("date", yy.Text & "/" & mm.Text)
            ConnCom.Parameters.AddWithValue("kindno", rs("kindno"))
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            rs1 = ConnCom.ExecuteReader()
            If rs1.Read Then
                ' Columns are read by position, so tr(0) to tr(7) follow the select list order
                ' from tick to paper.
                For i = 0 To 7 : tr(i) = Val("" & rs1(i)) : Next
            End If
            rs1.Close()
            ' The fourth column is the exchange cost: each product is rounded to 2 places before
            ' the two are added. For example, ticket 1000, ticksave 200 and ticket value 0.5 give
            ' 400, bonus 50 at gift value 0.2 gives 10, and the total is 410.
            Grid1.Rows.Add(rs("kindno"), rs("kind"), Val("" & rs("money")), Math.Round((Val("" & rs("ticket")) - Val("" & rs("ticksave"))) * Val(ticketvalue.Text), 2) + Math.Round(Val("" & rs("bonus")) * Val(TRUEGIFT.Text), 2), Math.Round(Val("" & rs("giftcost")), 3, MidpointRounding.AwayFromZero), Val("" & rs("ticket")), Val("" & rs("bonus")), tr(0), tr(1), tr(2), tr(3), tr(4), tr(5), tr(6), tr(7))
            ' The ticket total uses the raw issued tickets, not the count net of ticksave.
            qty(1) = qty(1) + Val("" & rs("ticket"))
            ' tr(4) to tr(7) (card, funcard, vipcard, paper) add into qty(2) to qty(5), matching
            ' the positions of their names in items.
            For i = 2 To 5 : qty(i) = qty(i) + tr(i + 2) : Next
        End While
        rs.Close()
        ConnCom = New Odbc.OdbcCommand("select sum(cost) as cost from icpaybox where date=? and logbrano=? and brano<>?", Conn)
        ConnCom.Parameters.AddWithValue("date", yy.Text & "-" & mm.Text)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        ' Rounds to the user's configured number of decimal digits, with halves rounded away from
        ' zero.
        If rs.Read Then payment.Text = Math.Round(Val("" & rs("cost")), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        rs.Close()
        ConnCom = New Odbc.OdbcCommand("select sum(fbeuse+mbeuse+vbeuse) as qty, sum(avepri*(fbeuse+mbeuse+vbeuse)) as cost from stock where date=? and logbrano=?", Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        ' In a single-line If, both assignments after Then run only when a row was read.
        If rs.Read Then qty(0) = Val("" & rs("qty")) : cost(0) = Val("" & rs("cost"))
        rs.Close()
        ConnCom = New Odbc.OdbcCommand("select giftno, avepri from matstock where date=? and logbrano=?", Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            ' The lookup is case-insensitive through UCase. An unknown code gives -1 and a blank
            ' code gives 0, so the i > 0 test skips both and leaves slot 0 for the stock-based
            ' gift cost. If a code appears more than once, the last row's price wins.
            i = Array.IndexOf(items, UCase("" & rs("giftno")))
            If i > 0 Then cost(i) = qty(i) * Val("" & rs("avepri"))
        End While
        rs.Close()
        ' Rounding happens only after every cost is computed, so the quantity-times-price products
        ' are not rounded twice.
        For i = 0 To 5 : cost(i) = Math.Round(cost(i), 2) : Next
        GRID2.Rows.Add("數量", qty(0), qty(1), qty(2), qty(3), qty(4), qty(5), "")
        GRID2.Rows.Add("成本", cost(0), cost(1), cost(2), cost(3), cost(4), cost(5), Math.Round(cost(0) + cost(1) + cost(2) + cost(3) + cost(4) + cost(5), 2))
        ' Closing here lets the guard at the top of the handler accept the next query.
        Conn.Close()
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
        ' Export is enabled only after a query has filled Grid1.
        Button3.Enabled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Any COM or automation error jumps to the handler, which shows Err's description and
        ' number.
        On Error GoTo err_Renamed

        Dim ExcelBook As Object
        Dim ExcelApp As Object

        ExcelApp = CreateObject("excel.application", "")

        ' The workbook is shown while it fills and is left open for the user to save.
        ExcelApp.Visible = True

        ExcelApp.workbooks.Add()

        Label8.Text = 0

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer


        ' Marking the new workbook as saved stops Excel from prompting to save if it is closed
        ' without edits.
        ExcelApp.ActiveWorkbook.Saved = True
        ExcelApp.Sheets(1).Select()

        ExcelApp.Columns("A").Select()
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.HorizontalAlignment = -4131       '靠左對齊
        ' The text format "@" keeps codes such as kindno from losing leading zeros or being
        ' converted into numbers. Only columns A to G are formatted; Grid1's remaining columns
        ' keep Excel's default format.
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("B").Select()
        ExcelApp.selection.columnwidth = 25
        ExcelApp.selection.HorizontalAlignment = -4131       '靠左對齊
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("C").Select()
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("D").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("E").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("F").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("G").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"


        For i = 0 To Grid1.ColumnCount - 1
            ' Row 1 holds the grid headers, so the data starts at row 2 (j + 2), and the 0-based
            ' grid indexes are shifted to Excel's 1-based cells.
            ExcelApp.Cells(1, i + 1).Value = Grid1.Columns(i).HeaderText
        Next

        For j = 0 To Grid1.Rows.Count - 1
            System.Windows.Forms.Application.DoEvents()
            For k = 0 To Grid1.ColumnCount - 1
                ExcelApp.Cells(j + 2, k + 1).Value = Grid1.Rows(j).Cells(k).Value
            Next
            ' Label8 is reused as a count of exported rows. Only Grid1 is exported; GRID2 is not.
            Label8.Text = Val(Label8.Text) + 1
        Next


        MsgBox("轉換完成", MsgBoxStyle.OkOnly, "結束")
        Exit Sub
err_Renamed:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "錯誤 " & Err.Number)
    End Sub
End Class
