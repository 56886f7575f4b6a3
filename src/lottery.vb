' Builds a monthly cost report for one branch from an ODBC gift database, then prints it as a
' ruled, paged table followed by a summary box. Load seeds the year and month boxes and zeroes the
' total boxes. Button3 reads the balance, statistic and stock tables for the chosen month, sums
' figures into text boxes and fills Grid1 with stock rows placed two per grid row. Button2 stamps
' the print time and either previews or prints, and PrintPage draws 40 grid rows per page, keeping
' its position in the Page field between calls. The text boxes and totalcost carry the figures
' from query to printing, so Button3 must run before printing for the summary to hold real data.
Imports System.Data.Odbc
Imports System.Math
Imports System.Data.SqlClient

Public Class lottery
    ''' <summary>
    ''' Opened only while Button3 runs and closed in its Finally block, so its State also tells
    ''' whether a query is in progress.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim KINDNO As String
    Dim totalcost As String
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    ''' <summary>
    ''' Connection string for the report database, copied from userlogin at load and used to open
    ''' Conn.
    ''' </summary>
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    Dim MISConn As New SqlConnection
    Dim MISGiftConCom As SqlCommand
    Dim MISGiftRs As SqlDataReader
    Dim MISgiftStr As String

    Dim aMISConn As New SqlConnection
    Dim aMISGiftConCom As SqlCommand
    Dim aMISGiftRs As SqlDataReader
    Dim aMISgiftStr As String

    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter()
    Dim ds As New DataSet
    Dim SQL As String

    ''' <summary>
    ''' Print timestamp as zero-padded "HH:MM:SS"; LogDay holds "YYYY-MM-DD". Both are set at load,
    ''' refreshed before printing and drawn in each page header.
    ''' </summary>
    Dim LogTime As String
    Dim LogDay As String
    Dim eYesNO As String
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    ''' <summary>
    ''' Gift value per ticket, read from balance.truegift. It feeds totalcost and the summary lines,
    ''' and it keeps its last value when the month has no balance row.
    ''' </summary>
    Dim TRUEGIFT As Double
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    ''' <summary>
    ''' Query key built from the year text followed by the two-digit month text; Button3 rebuilds it
    ''' from the boxes before each query.
    ''' </summary>
    Dim YYMM As String
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' Grid row count taken when printing starts; rows at or beyond it are not drawn.
    ''' </summary>
    Dim TotalLines As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page being drawn. It persists across PrintPage calls and goes back
    ''' to 0 after the last page so the next print starts over.
    ''' </summary>
    Dim Page As Integer = 0
    ''' <summary>
    ''' Index of the first grid row on the current page, Page * Lines.
    ''' </summary>
    Dim Count As Integer = 0
    ''' <summary>
    ''' Grid rows per printed page.
    ''' </summary>
    Dim Lines As Integer = 40

    Private Sub lottery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MISgiftStr = userlogin.MIS2_Str
        money.Text = 0
        bonus.Text = 0
        trueticket.Text = 0
        ticket.Text = 0
        prize.Text = 0
        ' Str puts a leading space before positive numbers, so Trim removes it before padding; 7
        ' becomes " 7", then "7", then "007", and the right two characters give "07".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) _
       & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) _
       & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) _
            & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) _
            & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str

        ' Defaults the report month to the current year and month.
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        YYMM = yy.Text + mm.Text
    End Sub
    Private Sub yy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        ' Accepts only the digit keys 0 to 9 (codes 48 to 57) and backspace (8). Any other key is
        ' turned into ChrW(0), which the text box ignores.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub mm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        ' Same digit-and-backspace filter as the year box.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ChrW(0)
        End If
    End Sub

    ''' <summary>
    ''' Runs the monthly query. It reads the ticket values from balance, sums the per-machine
    ''' figures from statistic into the total boxes, then lists stock usage in Grid1 and sums its
    ''' cost into Lotcost. It finishes by computing totalcost for the printed summary.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim PriNum As Double
        Dim tmpgift As String = ""
        Dim total As Double = 0
        Dim UnTick As Double = 0
        Dim Giftno As String = ""
        Dim UsedQty As Integer = 0
        Dim hold As Double = 0
        Dim UnitPrice As Double = 0


        ' Application.DoEvents inside the read loops lets further clicks through while a query
        ' runs. With Conn still open, such a click does nothing instead of starting a second
        ' query.
        If Conn.State = ConnectionState.Open Then

        Else

            ' Val then Str and Trim normalize the year, so an empty box becomes "0". The month is
            ' padded to two digits, so "3" becomes "03"; longer input keeps only its last two
            ' characters, so "123" becomes "23".
            yy.Text = Trim(Str(Val(yy.Text)))
            mm.Text = Strings.Right("00" & Trim(mm.Text), 2)
            YYMM = yy.Text + mm.Text

            ' If the connection cannot open, the error is shown and the form closes, so no query
            ' runs.
            Try
                Conn = New OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" + ex.Message)

                Close()
                Exit Sub
            End Try

            Try
            ' Only the first matching balance row is used. With no row, ticketvalue and TRUEGIFT
            ' keep their earlier values.
            SQL = "select * from balance where date=?"

            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("date", YYMM)
            rs = ConnCom.ExecuteReader()
            If rs.Read Then
                ticketvalue.Text = rs("truepri")
                TRUEGIFT = rs("truegift")
            End If
            rs.Close()
            ' Every total is reset before summing, so repeating the query for a month replaces the
            ' old figures instead of adding to them.
            total = 0
            PriNum = 0
            Label8.Text = 0
            money.Text = 0
            bonus.Text = 0
            trueticket.Text = 0
            ticket.Text = 0
            Lotcost.Text = 0
            prize.Text = 0

            ' Statistic rows for this month and branch. Money and prize cost are summed only for
            ' kindno "A" rows, while bonus and tickets are summed for every row. Label8 counts the
            ' rows as a progress display.
            SQL = "Select * from statistic where date=? and logbrano=?" _
                & " order by machno"
            Grid1.Rows.Clear()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("date", YYMM)
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader()
            Do While rs.Read
                ' Keeps the window responsive and repaints the running counters during long reads.
                Application.DoEvents()
                Label8.Text = Val(Label8.Text) + 1
                If rs("kindno") = "A" Then
                    money.Text = Val(money.Text) + rs("money")
                    ' Gift cost is rounded to 3 decimals, with midpoints rounded away from zero,
                    ' before it is added.
                    prize.Text = Val(prize.Text) + Round(rs("giftcost"), 3, MidpointRounding.AwayFromZero)
                End If
                bonus.Text = Val(bonus.Text) + rs("bonus")
                ' Real tickets exclude saved tickets; a row with ticket 100 and ticksave 20 adds
                ' 80 here and 100 to ticket.
                trueticket.Text = Val(trueticket.Text) + rs("ticket") - rs("ticksave")
                ticket.Text = Val(ticket.Text) + rs("ticket")
            Loop
            rs.Close()

            ' Label8 restarts to count stock rows, and its parity decides which half of a grid row
            ' the current row fills.
            Label8.Text = 0
            ' Only stock rows whose net use (fbeuse minus comeback) is nonzero, ordered by untick
            ' and then giftno so the paired rows come in that order.
            SQL = "Select * from stock where date=? and logbrano=?" _
                & " and fbeuse-comeback<>'0' order by untick,giftno"
            Grid1.Rows.Clear()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("date", YYMM)
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader()
            Do While rs.Read
                Application.DoEvents()
                Label8.Text = Val(Label8.Text) + 1
                ' Row cost is average price times net use, rounded to userlogin.Dig_Qty decimals;
                ' avepri 2.5 with fbeuse 10 and comeback 4 gives 15. The running total is shown in
                ' Lotcost.
                PriNum = Round(rs("avepri") * (rs("fbeuse") - rs("comeback")), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                total += PriNum
                Lotcost.Text = total
                ' Odd-numbered rows are held in locals. Each even-numbered row adds one grid row
                ' with the held row in columns 0 to 5 and itself in columns 6 to 11, so five stock
                ' rows give three grid rows.
                If Val(Label8.Text) Mod 2 = 1 Then
                    UnTick = rs("untick")
                    Giftno = rs("giftno")
                    tmpgift = rs("gift")
                    UnitPrice = Round(rs("avepri"), 4, MidpointRounding.AwayFromZero)
                    UsedQty = rs("fbeuse") - rs("comeback")
                    hold = Round(rs("avepri") * (rs("fbeuse") - rs("comeback")), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Else
                    Grid1.Rows.Add(UnTick, Giftno, tmpgift, UnitPrice, UsedQty, hold, rs("untick"), rs("giftno"), rs("gift"), Round(rs("avepri"), 4, MidpointRounding.AwayFromZero), rs("fbeuse") - rs("comeback"), PriNum)
                End If

            Loop
            ' With an odd row count, the last held row has no partner and is added with only its
            ' left six cells filled.
            If Val(Label8.Text) Mod 2 = 1 Then
                Grid1.Rows.Add(UnTick, Giftno, tmpgift, UnitPrice, UsedQty, hold)

            End If
            rs.Close()
            Finally
                ' Closes the reader and the connection even when a query step throws. Closing Conn
                ' is what allows the next click to run the query again.
                If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
                Conn.Close()
            End Try
            ' Moves the selection to the first cell so the grid opens at the top after a refresh.
            If Grid1.Rows.Count > 0 Then
                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            End If
            Grid1.Focus()

            ' totalcost = round(real tickets × ticket value, 2) + round(bonus × TRUEGIFT, 2) +
            ' prize. For example, 80 × 1.5 + 10 × 0.5 + 30 gives 120 + 5 + 30 = 155. PrintPage
            ' reuses this value without recomputing it.
            totalcost = Round(Val(trueticket.Text) * Val(ticketvalue.Text), 2) + Round(Val(bonus.Text) * TRUEGIFT, 2) + Val(prize.Text)
        End If

    End Sub
    ''' <summary>
    ''' Captures the grid size and the current time for the printout. Answering Yes opens the
    ''' preview dialog. Answering No shows the printer dialog and prints sPrintDoc only if the user
    ''' confirms with OK.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TotalLines = Grid1.Rows.Count
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) _
       & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) _
       & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) _
            & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) _
            & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else

            sPrintPre.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Draws one page. The vertical position is 10 × RowList, so each RowList step is one text
    ''' line. Columns start at x offsets 10, 60, 110 and onward, shifted right by Pointer. Only the
    ''' last page gets the summary box.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim Font2 As New Font("新細明體", 7)
        Dim Font1 As New Font("新細明體", 14)
        Dim g As Graphics = e.Graphics
        Dim Pointer As Integer = 40
        ' RowList restarts at 5 on every page. The header block below is drawn only on the first
        ' loop pass, because RowList grows right after it.
        RowList = 5
        ' On page index 1 this gives Count 40, so the loop covers grid rows 40 to 79.
        Count = Page * Lines
        Dim Rec As Integer
        Dim row As Integer
        Dim Dline As Integer
        Dim LoopNum As Integer
        RowList = 5
        ' The loop always runs Lines times. Indexes at or beyond TotalLines draw nothing, so a
        ' short last page ends early without blank cells.
        For LoopNum = Count To Count + (Lines - 1)

            If RowList = 5 Then
                g.DrawString("表格五 " & Me.Text, Font1, Brushes.Black, 310, 10 * RowList)
                RowList = RowList + 5
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & ": " & LogDay & " " & LogTime, Font2, Brushes.Black, 10, 10 * RowList)
                g.DrawString("報表月份: " & yy.Text & "/" & mm.Text, Font2, Brushes.Black, 320, 10 * RowList)
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, Font2, Brushes.Black, 730, 10 * RowList)
                RowList = RowList + 2
                ' Each rule is the "─" glyph repeated every 10 units from x 60 to 740. Corner and
                ' junction glyphs are then drawn over it at the column borders.
                For row = 20 To 700 Step 10
                    g.DrawString("─", Font2, Brushes.Black, row + Pointer, 10 * RowList)
                Next
                g.DrawString("┌", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 60 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 110 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 210 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 260 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 310 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 360 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 410 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 460 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 560 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 610 + Pointer, 10 * RowList)
                g.DrawString("┬", Font2, Brushes.Black, 660 + Pointer, 10 * RowList)
                g.DrawString("┐", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
                RowList = RowList + 1
                ' Header text comes from Grid1 columns 0 to 11, so the grid must have at least 12
                ' columns.
                g.DrawString("│" & Grid1.Columns(0).HeaderText, Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(1).HeaderText, Font2, Brushes.Black, 60 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(2).HeaderText, Font2, Brushes.Black, 110 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(3).HeaderText, Font2, Brushes.Black, 210 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(4).HeaderText, Font2, Brushes.Black, 260 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(5).HeaderText, Font2, Brushes.Black, 310 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(6).HeaderText, Font2, Brushes.Black, 360 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(7).HeaderText, Font2, Brushes.Black, 410 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(8).HeaderText, Font2, Brushes.Black, 460 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(9).HeaderText, Font2, Brushes.Black, 560 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(10).HeaderText, Font2, Brushes.Black, 610 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Columns(11).HeaderText, Font2, Brushes.Black, 660 + Pointer, 10 * RowList)
                g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
                RowList = RowList + 1
                For Dline = 20 To 700 Step 10
                    g.DrawString("─", Font2, Brushes.Black, Dline + Pointer, 10 * RowList)
                Next
                g.DrawString("├", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 60 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 110 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 210 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 260 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 310 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 360 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 410 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 460 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 560 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 610 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 660 + Pointer, 10 * RowList)
                g.DrawString("┤", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
                RowList = RowList + 1
            End If
            If LoopNum < TotalLines Then
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(0).Value, Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(1).Value, Font2, Brushes.Black, 60 + Pointer, 10 * RowList)
                ' Gift names are cut to 9 characters to fit their 100-unit column; the second gift
                ' column at 299 is cut the same way.
                g.DrawString("│" & Strings.Left(Grid1.Rows(LoopNum).Cells(2).Value, 9), Font2, Brushes.Black, 110 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(3).Value, Font2, Brushes.Black, 210 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(4).Value, Font2, Brushes.Black, 260 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(5).Value, Font2, Brushes.Black, 310 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(6).Value, Font2, Brushes.Black, 360 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(7).Value, Font2, Brushes.Black, 410 + Pointer, 10 * RowList)
                g.DrawString("│" & Strings.Left(Grid1.Rows(LoopNum).Cells(8).Value, 9), Font2, Brushes.Black, 460 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(9).Value, Font2, Brushes.Black, 560 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(10).Value, Font2, Brushes.Black, 610 + Pointer, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(LoopNum).Cells(11).Value, Font2, Brushes.Black, 660 + Pointer, 10 * RowList)
                g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
                RowList = RowList + 1
                For Dline = 20 To 700 Step 10
                    g.DrawString("─", Font2, Brushes.Black, Dline + Pointer, 10 * RowList)
                Next
                g.DrawString("├", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 60 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 110 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 210 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 260 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 310 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 360 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 410 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 460 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 560 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 610 + Pointer, 10 * RowList)
                g.DrawString("┼", Font2, Brushes.Black, 660 + Pointer, 10 * RowList)
                g.DrawString("┤", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
                RowList = RowList + 1
            End If
        Next
        ' Closes the table after the last drawn row of this page.
        For Rec = 20 To 700 Step 10
            g.DrawString("─", Font2, Brushes.Black, Rec + Pointer, 10 * RowList)
        Next
        g.DrawString("└", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 60 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 110 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 210 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 260 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 310 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 360 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 410 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 460 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 560 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 610 + Pointer, 10 * RowList)
        g.DrawString("┴", Font2, Brushes.Black, 660 + Pointer, 10 * RowList)
        g.DrawString("┘", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
        RowList = RowList + 2
        ' More pages follow while rows remain past this page. With TotalLines 85, pages 0 and 1
        ' test 40 < 85 and 80 < 85 and continue, and page 2 tests 120 < 85 and ends.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            ' Last page only: a box of summary lines drawn from the text boxes, TRUEGIFT and
            ' totalcost filled in by Button3.
            For row = 20 To 700 Step 10
                g.DrawString("─", Font2, Brushes.Black, row + Pointer, 10 * RowList)
            Next
            g.DrawString("┌", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("┐", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 1

            ' Prints the ticket value box, that value minus TRUEGIFT, and TRUEGIFT.
            g.DrawString("│(真實票值) " & ticketvalue.Text & " = (彩票票值) " & Val(ticketvalue.Text) - TRUEGIFT & " - (贈品票值) " & TRUEGIFT, Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 1
            g.DrawString("│", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 1
            ' Recomputes the two rounded products used in totalcost, without the prize cost, and
            ' prints their sum and each part.
            g.DrawString("│(總票數X票值) " & Round((Val(trueticket.Text) * Val(ticketvalue.Text)), 2) + Round(Val(bonus.Text) * TRUEGIFT, 2) & " = (真實票值X出票總張數) " & Round(Val(trueticket.Text) * Val(ticketvalue.Text), 2) & " + (贈品票值XBonus總票數) " & Round(Val(bonus.Text) * TRUEGIFT, 2), Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 1
            g.DrawString("│", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 1
            ' Shows totalcost as computed in Button3 next to the prize total and the same ticket
            ' products.
            g.DrawString("│(營業總成本) " & totalcost & " = (出獎總成本) " & prize.Text & " + (總票數X票值) " & Round(Val(trueticket.Text) * Val(ticketvalue.Text), 2) + Round(Val(bonus.Text) * TRUEGIFT, 2), Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 1
            g.DrawString("│", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 1
            ' Net = money − (prize + Lotcost); money 500, prize 30 and Lotcost 150 give 320.
            g.DrawString("│(淨        利)  " & Val(money.Text) - (Val(prize.Text) + Val(Lotcost.Text)) & " = (開箱營業額) " & money.Text & " - (出獎成本+兌換成本) " & Val(prize.Text) + Val(Lotcost.Text), Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            ' A zero money total would divide by zero, so a dash is printed instead of the rate.
            If Val(money.Text) = 0 Then
                g.DrawString("(出獎率) -", Font2, Brushes.Black, 500 + Pointer, 10 * RowList)
            Else
                ' Rate = totalcost × 100 / money, rounded to 2 decimals; 155 × 100 / 500 prints
                ' "31%".
                g.DrawString("(出獎率) " & Round(totalcost * 100 / Val(money.Text), 2) & "%", Font2, Brushes.Black, 500 + Pointer, 10 * RowList)
            End If

            g.DrawString("│", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)

            RowList = RowList + 1
            For row = 20 To 700 Step 10
                g.DrawString("─", Font2, Brushes.Black, row + Pointer, 10 * RowList)
            Next
            g.DrawString("└", Font2, Brushes.Black, 10 + Pointer, 10 * RowList)
            g.DrawString("┘", Font2, Brushes.Black, 710 + Pointer, 10 * RowList)
            RowList = RowList + 2
            g.DrawString("區主管 :                                           主管 :                                               制表", Font2, Brushes.Black, 100, 10 * RowList)
            e.HasMorePages = False
            ' Resets the page index so the next print or preview starts again from the first page.
            Page = 0
        End If
        ' The fonts are created anew for each page, so they are disposed here.
        Font1.Dispose()
        Font2.Dispose()
    End Sub
End Class
