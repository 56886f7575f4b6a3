' Loads one month of pay-box records for the logged-in branch, shows them in a grid with running
' totals, copies each record into a second ODBC database, and prints the grid as a paged table.
' Each of the two load handlers runs the same steps. It validates the year and month, clears the
' totals and grid, and opens both connections. It deletes that month's earlier copies in the
' target table, then reads the source rows. For each row it looks up BRANCH details, adds a grid
' row, flags overdue rows and inserts the copy. The print button resets the paging fields, and the
' PrintPage handler then reads and advances them on each page callback. The loaders and the
' printer share grid columns 0 to 8 by position.
Imports System.Data.Odbc
Imports System.Drawing.Printing

Public Class paybox

    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs, rs1 As OdbcDataReader

    Dim Begdate As String = ""
    Dim Enddate As String = ""

    ''' <summary>
    ''' Target-side connection built from WinGiftStr. Each load replaces it with a new instance and
    ''' closes it at the end or in the error path.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    ''' <summary>
    ''' Source-side connection built from FunCardStr. It is replaced and closed the same way as
    ''' WinConn.
    ''' </summary>
    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader

    Dim WinGiftStr, PCOINStr, MDBStr, FunCardStr As String
    ''' <summary>
    ''' bColor (white on red) marks overdue cost cells. cColor (black on yellow) marks the code and
    ''' name cells of rows added by Button2's second pass.
    ''' </summary>
    Dim bColor, pColor, cColor As New DataGridViewCellStyle
    Dim SQL As String
    Dim LogTime, LogDay As String
    Dim RowList As Integer
    Dim GrideEditOK As Boolean
    ''' <summary>
    ''' True while a load runs. Both load handlers exit at once when it is set. Application.DoEvents
    ''' inside their loops lets clicks arrive mid-load, so this guard keeps a second load from
    ''' replacing the shared connections and readers.
    ''' </summary>
    Dim LoadBusy As Boolean
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As DataGridViewCellStyle = New DataGridViewCellStyle()
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' Lines is the number of grid rows per printed page. Page is the zero-based page being drawn,
    ''' and Count is the grid index of that page's first row.
    ''' </summary>
    Dim TotalLines As Integer = 0, Page As Integer = 0, Count As Integer = 0, Lines As Integer = 40

    Private Sub paybox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bColor.ForeColor = Color.White
        bColor.BackColor = Color.Red
        cColor.ForeColor = Color.Black
        cColor.BackColor = Color.Yellow
        pColor.ForeColor = Color.Black
        pColor.BackColor = Color.LightPink

        ' Builds HH:mm:ss by padding each part. Str puts a leading space on positive numbers, so
        ' Trim removes it; then "00" is prefixed and the last two characters are kept. For
        ' example, hour 9 becomes "009" and then "09".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' Builds yyyy-MM-dd the same way. The year is not padded because it already has four
        ' digits.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)


        ' Defaults the report period to the current year and month.
        EYY.Text = Trim(Str(Year(Today)))
        EMM.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)

        ' The connection strings are copied once when the form loads, so each later load uses
        ' these copies.
        WinGiftStr = userlogin.WinGift_Str

        FunCardStr = userlogin.VIPCard_Str


    End Sub

    ''' <summary>
    ''' Rebuilds the target TOKENPAYBOX rows for the chosen month from the source CREDITPAYBOX rows.
    ''' Only cost and coin are totalled and shown; ticket and bonus are copied but display as "-".
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click

        Dim Branch As String = ""
        Dim lastdate As String = ""
        Dim lastmonth As String = ""
        If LoadBusy Then Exit Sub
        ' Val followed by Str normalises the year text, so " 2024" and "2024abc" both become
        ' "2024".
        EYY.Text = Trim(Str(Val(EYY.Text)))
        ' Pads the month to two digits: "5" becomes "05". Only the last two characters are kept,
        ' so "123" becomes "23".
        EMM.Text = Microsoft.VisualBasic.Right("00" & Trim(EMM.Text), 2)

        ' Checks yyyy-MM-01 as a date, which rejects months such as 13 before any database is
        ' touched.
        If IsDate(EYY.Text & "-" & EMM.Text & "-01") = False Then Exit Sub
        ' From here on, any runtime error jumps to err_Renamed. Rows already deleted or inserted
        ' before the error stay as written, because no transaction wraps these commands.
        On Error GoTo err_Renamed
        LoadBusy = True
        Label1.Text = button1.Text
        ' Totals are set to 0 because the loop accumulates by re-parsing each label's text with
        ' Val.
        Me.money.Text = 0
        Me.ticket.Text = 0
        Me.bonus.Text = 0
        Me.total.Text = 0
        Me.credit.Text = 0
        Me.mlost.Text = 0

        Grid1.Rows.Clear()

        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Deleting this month's rows for the logged-in branch first means that clicking again
        ' replaces the copies instead of duplicating them. The target key is "yyyy-MM", while the
        ' source query below uses "yyyyMM".
        SQL = "delete from TOKENPAYBOX where date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' ODBC parameters bind by position to each "?", so the order of the AddWithValue calls
        ' must match the SQL. The "@" names are not used for binding.
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text & "-" & EMM.Text)
        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        WinConnCom.ExecuteNonQuery()

        SQL = "select *  from CREDITPAYBOX where date=? and brano=? order by date,logbrano"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("@date", EYY.Text & EMM.Text)
        FunCardConCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = FunCardConCom.ExecuteReader
        While rs.Read
            ' Keeps the form responsive during long reads. LoadBusy blocks re-entry while this
            ' runs.
            Application.DoEvents()

            ' Cost is rounded to userlogin.Dig_Qty places, with midpoints away from zero. With 0
            ' places, 2.5 becomes 3 and -2.5 becomes -3.
            Me.money.Text = Val(Me.money.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            Me.credit.Text = Val(credit.Text) + rs("coin")

            ' The branch code is the fallback name when BRANCH has no match. lastdate and
            ' lastmonth are cleared on every row so the previous row's values cannot carry over.
            Branch = rs("logbrano")
            lastdate = ""
            lastmonth = ""

            SQL = "select * from BRANCH where brano=?;"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", rs("logbrano"))
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read Then
                Branch = Winrs("branch")
                lastdate = Winrs("dp1over") & Winrs("dp1date")
                lastmonth = Winrs("oy1month")
            End If
            ' The lookup reader is closed before the same connection runs the insert below.
            Winrs.Close()

            ' Column order is code, name, cost, ticket, bonus, ticket+bonus, coin, last date, last
            ' month. PrintPage relies on this order. The "#.00" format drops a leading zero, so
            ' 0.5 shows as ".50".
            Grid1.Rows.Add(rs("logbrano"), Branch, Format(Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), "#.00"), "-", "-", "-", rs("coin"), lastdate, lastmonth)
            If lastmonth <> "" Then
                If Len(lastmonth) > 3 Then
                    ' This is a text comparison, not a date comparison. With equal-length digit
                    ' strings it orders like numbers: "202405" > "202403" turns the cost cell red
                    ' and adds the cost to mlost. The Len > 3 check skips short or blank values.
                    If EYY.Text & EMM.Text > lastmonth Then
                        Grid1.Item(2, Grid1.Rows.Count - 1).Style = bColor
                        Me.mlost.Text = Val(mlost.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                    End If
                End If
            End If

            ' ban is always written as '*'. brano takes the row's logbrano, and logbrano takes the
            ' logged-in branch, so the roles of the two source columns are swapped in the copy.
            SQL = "insert into TOKENPAYBOX (ban,brano,branch,date,logbrano,cost,ticket,bonus,coin) " &
                  "values ('*',?,?,?,?,?,?,?,?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", rs("logbrano"))
            WinConnCom.Parameters.AddWithValue("@branch", vgift_lib.tTransfer(Branch))
            ' The date is stored as "yyyy-MM" so the delete at the start of the next run matches
            ' these rows.
            WinConnCom.Parameters.AddWithValue("@date", Me.EYY.Text & "-" & Me.EMM.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("@cost", Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero))
            WinConnCom.Parameters.AddWithValue("@ticket", rs("ticket"))
            WinConnCom.Parameters.AddWithValue("@bonus", rs("bonus"))
            WinConnCom.Parameters.AddWithValue("@coin", rs("coin"))
            WinConnCom.ExecuteNonQuery()
        End While

        rs.Close()

        WinConn.Close()
        FunCardCon.Close()
        LoadBusy = False

        ' Rows arrive in source date/logbrano order, so the grid is re-sorted by the text of
        ' column 0.
        If Grid1.Rows.Count <> 0 Then Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows.Item(0).Cells(0)
        Call MsgBox("下載完成", MsgBoxStyle.OkOnly, "End")
        Exit Sub
' Reports the error, closes whichever connections are still open, and clears LoadBusy so later
' clicks work again.
err_Renamed:
        Call MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
        LoadBusy = False
    End Sub

    ''' <summary>
    ''' Rebuilds the target ICPAYBOX rows from the source PAYBOX rows, totalling cost, ticket, bonus
    ''' and their sum. It then appends the target's own PAYBOX rows for the month whose ban is not
    ''' '*'.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Branch As String = ""
        Dim Tebq, Tebp, Tebc As Double
        Dim lastdate As String = ""
        Dim lastmonth As String = ""
        Tebq = 0
        Tebp = 0
        Tebc = 0
        If LoadBusy Then Exit Sub
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" & Trim(EMM.Text), 2)
        If IsDate(EYY.Text & "-" & EMM.Text & "-01") = False Then Exit Sub
        On Error GoTo err_Renamed
        LoadBusy = True
        Label1.Text = Button2.Text
        Me.money.Text = 0
        Me.ticket.Text = 0
        Me.bonus.Text = 0
        Me.total.Text = 0
        Me.credit.Text = 0
        Me.mlost.Text = 0
        Grid1.Rows.Clear()

        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "delete from ICPAYBOX where date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text & "-" & EMM.Text)
        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        WinConnCom.ExecuteNonQuery()

        SQL = "select *  from PAYBOX where date=? and brano=? order by date,logbrano"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        FunCardConCom.Parameters.AddWithValue("@date", EYY.Text & EMM.Text)
        FunCardConCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = FunCardConCom.ExecuteReader
        While rs.Read
            Application.DoEvents()

            Me.money.Text = Val(money.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            Me.ticket.Text = Val(ticket.Text) + rs("ticket")
            Me.bonus.Text = Val(bonus.Text) + rs("bonus")
            ' total accumulates ticket plus bonus for each row. For example, ticket 30 and bonus 5
            ' add 35.
            Me.total.Text = Val(total.Text) + rs("ticket") + rs("bonus")
            ' Captures the row whose logbrano is the logged-in branch. If several rows match, the
            ' last one wins.
            If rs("logbrano") = userlogin.Branch_NO Then
                Tebq = Math.Round(rs("cost"), 2, MidpointRounding.AwayFromZero)
                ' Math.Round without a MidpointRounding argument rounds midpoints to even. At 2
                ' places, 0.125 becomes 0.12 here, while the cost line above would give 0.13.
                Tebp = Math.Round(rs("ticket"), 2)
                Tebc = Math.Round(rs("bonus"), 2)
            End If

            Branch = rs("logbrano")
            lastdate = ""
            lastmonth = ""

            SQL = "select * from BRANCH where brano=?;"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", rs("logbrano"))
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read Then
                Branch = Winrs("branch")
                lastdate = Winrs("dp1over") & Winrs("dp1date")
                lastmonth = Winrs("oy1month")
            End If
            Winrs.Close()

            ' Fills ticket, bonus and their sum into columns 3 to 5. Coin is shown as "-" here.
            Grid1.Rows.Add(rs("logbrano"), Branch, Format(Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), "#.00"), rs("ticket"), rs("bonus"), rs("ticket") + rs("bonus"), "-", lastdate, lastmonth)
            If lastmonth <> "" Then
                If Len(lastmonth) > 3 Then
                    If EYY.Text & EMM.Text > lastmonth Then
                        Grid1.Item(2, Grid1.Rows.Count - 1).Style = bColor
                        Me.mlost.Text = Val(mlost.Text) + Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                    End If
                End If
            End If
            SQL = "insert into ICPAYBOX (ban,brano,branch,date,logbrano,cost,ticket,bonus,coin) " &
                  "values ('*',?,?,?,?,?,?,?,?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", rs("logbrano"))
            WinConnCom.Parameters.AddWithValue("@branch", vgift_lib.tTransfer(Branch))
            WinConnCom.Parameters.AddWithValue("@date", Me.EYY.Text & "-" & Me.EMM.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("@cost", Math.Round(rs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero))
            WinConnCom.Parameters.AddWithValue("@ticket", rs("ticket"))
            WinConnCom.Parameters.AddWithValue("@bonus", rs("bonus"))
            WinConnCom.Parameters.AddWithValue("@coin", rs("coin"))
            WinConnCom.ExecuteNonQuery()
        End While

        rs.Close()
        ' The second pass reads PAYBOX from the target connection, using the "yyyy-MM" date form
        ' and excluding rows whose ban is '*'. These rows go into the totals and the grid but are
        ' not inserted anywhere.
        SQL = "select *  from PAYBOX where date=? and ban<>'*' and brano=? order by brano"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text & "-" & EMM.Text)
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        Winrs = WinConnCom.ExecuteReader
        While Winrs.Read
            Branch = Winrs("brano")
            lastdate = ""
            lastmonth = ""
            SQL = "select * from BRANCH where brano=?;"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@brano", Winrs("brano"))
            ' rs is reused for the BRANCH lookup because the source reader was closed above. Winrs
            ' stays open while this nested command runs.
            rs = WinConnCom.ExecuteReader
            If rs.Read Then
                Branch = rs("branch")
                lastdate = rs("dp1over") & rs("dp1date")
                lastmonth = rs("oy1month")
            End If
            rs.Close()
            Me.money.Text = Val(money.Text) + Math.Round(Winrs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            Me.ticket.Text = Val(ticket.Text) + Winrs("ticket")
            Me.bonus.Text = Val(bonus.Text) + Winrs("bonus")
            Me.total.Text = Val(total.Text) + Winrs("ticket") + Winrs("bonus")
            ' A "*" is appended to the code, and the code and name cells are yellowed, to tell
            ' these rows apart from the copied ones. No overdue check is made for them.
            Grid1.Rows.Add(Winrs("brano") & "*", Branch, Format(Math.Round(Winrs("cost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), "#.00"), Winrs("ticket"), Winrs("bonus"), Winrs("ticket") + Winrs("bonus"), "-", lastdate, lastmonth)
            Grid1.Item(0, Grid1.Rows.Count - 1).Style = cColor
            Grid1.Item(1, Grid1.Rows.Count - 1).Style = cColor
        End While

        Winrs.Close()

        WinConn.Close()
        FunCardCon.Close()
        LoadBusy = False

        ' The sort is by text, so "A01*" lands directly after "A01".
        If Grid1.Rows.Count <> 0 Then Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows.Item(0).Cells(0)
        Call MsgBox("下載完成", MsgBoxStyle.OkOnly, "End")
        Exit Sub
err_Renamed:
        Call MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If FunCardCon.State = ConnectionState.Open Then
            FunCardCon.Close()
        End If
        LoadBusy = False

    End Sub

    ''' <summary>
    ''' Prepares a print job. It snapshots the grid row count, resets paging to the first page,
    ''' stamps the current time for the header, and then either previews or prints.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Rows added to the grid after this point are not printed in this job.
        TotalLines = Grid1.Rows.Count
        Page = 0
        Count = 0
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)

        ' Answering Yes opens the preview. Answering No shows the printer dialog and prints only
        ' when it returns OK.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog() = Windows.Forms.DialogResult.OK Then sPrintDoc.Print()
        Else
            sPrintPre.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Draws one page of up to Lines grid rows as a box-drawn table. It uses Page to pick the rows
    ''' and advances or resets Page for the next callback.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim i As Integer
        Dim PTN As Integer
        Dim mFont As System.Drawing.Font
        Dim mFont1 As System.Drawing.Font

        ' Both fonts are created on every page and disposed at the end of the page or in the error
        ' path.
        mFont = New Font("新細明體", 10)
        mFont1 = New Font("新細明體", 14)
        Dim G As Graphics = e.Graphics


        On Error GoTo err_Renamed
        ' Page 0 starts at row 0 and page 1 at row 40, with Lines = 40.
        Count = Page * Lines

        ' RowList is a vertical cursor in 10-unit steps, drawn at y = 10 * RowList. Starting at 5
        ' places the title at y = 50.
        RowList = 5
        For i = Count To Count + Lines - 1
            PTN = i
            ' RowList is 5 only on the first pass of the loop, so the header block is drawn once
            ' per page.
            If RowList = 5 Then
                G.DrawString("(" & Me.Text & " - " & Me.Label1.Text & " )", mFont1, Brushes.Black, 310, 10 * RowList)
                RowList = RowList + 5


                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & ": " & LogDay & " " & LogTime, mFont, Brushes.Black, 10, 10 * RowList)
                G.DrawString("報表月份: " & Me.EYY.Text & "/" & Me.EMM.Text, mFont, Brushes.Black, 320, 10 * RowList)
                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, mFont, Brushes.Black, 730, 10 * RowList)


                ' Trace: title at 5, date line at 10, top rule at 12, column headers at 13,
                ' separator at 14, first data row at 15.
                RowList = RowList + 2

                ' Dashes every 10 units from 20 to 760 form the rule. The corner and tee glyphs
                ' overlay it at the column x positions 10, 80, 250, 320, 390, 460, 530, 600, 700
                ' and 770.
                For C As Integer = 20 To 760 Step 10
                    G.DrawString("─", mFont, Brushes.Black, C, 10 * RowList)
                Next C

                G.DrawString("┌", mFont, Brushes.Black, 10, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 80, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 250, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 320, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 390, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 460, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 530, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 600, 10 * RowList)
                G.DrawString("┬", mFont, Brushes.Black, 700, 10 * RowList)
                G.DrawString("┐", mFont, Brushes.Black, 770, 10 * RowList)
                RowList = RowList + 1

                G.DrawString("│" & Grid1.Columns(0).HeaderText, mFont, Brushes.Black, 10, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(1).HeaderText, mFont, Brushes.Black, 80, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(2).HeaderText, mFont, Brushes.Black, 250, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(3).HeaderText, mFont, Brushes.Black, 320, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(4).HeaderText, mFont, Brushes.Black, 390, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(5).HeaderText, mFont, Brushes.Black, 460, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(6).HeaderText, mFont, Brushes.Black, 530, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(7).HeaderText, mFont, Brushes.Black, 600, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(8).HeaderText, mFont, Brushes.Black, 700, 10 * RowList)
                G.DrawString("│", mFont, Brushes.Black, 770, 10 * RowList)
                RowList = RowList + 1

                For C As Integer = 20 To 760 Step 10
                    G.DrawString("─", mFont, Brushes.Black, C, 10 * RowList)
                Next C

                G.DrawString("├", mFont, Brushes.Black, 10, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 80, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 250, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 320, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 390, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 460, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 530, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 600, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 700, 10 * RowList)
                G.DrawString("┤", mFont, Brushes.Black, 770, 10 * RowList)
                RowList = RowList + 1
            End If

            ' On the last page the loop still runs Lines times, so indices past the grid are
            ' skipped here.
            If i < TotalLines Then

                G.DrawString("│" & Grid1.Rows(i).Cells(0).Value, mFont, Brushes.Black, 10, 10 * RowList)
                ' The name is cut to 11 characters to fit the 170-unit column between x = 80 and x
                ' = 250.
                G.DrawString("│" & Microsoft.VisualBasic.Left(Grid1.Rows(i).Cells(1).Value, 11), mFont, Brushes.Black, 80, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(i).Cells(2).Value, mFont, Brushes.Black, 250, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(i).Cells(3).Value, mFont, Brushes.Black, 320, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(i).Cells(4).Value, mFont, Brushes.Black, 390, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(i).Cells(5).Value, mFont, Brushes.Black, 460, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(i).Cells(6).Value, mFont, Brushes.Black, 530, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(i).Cells(7).Value, mFont, Brushes.Black, 600, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(i).Cells(8).Value, mFont, Brushes.Black, 700, 10 * RowList)
                G.DrawString("│", mFont, Brushes.Black, 770, 10 * RowList)
                ' Each data row uses two cursor steps, one for the text and one for its rule. A
                ' full page of 40 rows moves the cursor from 15 to 95.
                RowList = RowList + 1

                For C As Integer = 20 To 760 Step 10
                    G.DrawString("─", mFont, Brushes.Black, C, 10 * RowList)
                Next C

                G.DrawString("├", mFont, Brushes.Black, 10, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 80, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 250, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 320, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 390, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 460, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 530, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 600, 10 * RowList)
                G.DrawString("┼", mFont, Brushes.Black, 700, 10 * RowList)
                G.DrawString("┤", mFont, Brushes.Black, 770, 10 * RowList)
                RowList = RowList + 1
            End If

        Next

        ' Draws the bottom border where the cursor stopped: at 95 (y = 950) for a full page.
        For C As Integer = 20 To 760 Step 10
            G.DrawString("─", mFont, Brushes.Black, C, 10 * RowList)
        Next C

        G.DrawString("└", mFont, Brushes.Black, 10, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 80, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 250, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 320, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 390, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 460, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 530, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 600, 10 * RowList)
        G.DrawString("┴", mFont, Brushes.Black, 700, 10 * RowList)
        G.DrawString("┘", mFont, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 2

        ' Sign-off footer two steps below the border, at y = 970 for a full page.
        G.DrawString("區主管 :                                           主管 :                                               制表", mFont, Brushes.Black, 100, 10 * RowList)


        ' With 85 rows, the pages cover rows 0 to 39 and 40 to 79, and then 80 to 84 end the job.
        ' Page returns to 0 so the next preview or print starts from the first page.
        If (Count + Lines) < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            e.HasMorePages = False
            Page = 0
        End If
        mFont.Dispose() : mFont1.Dispose()
        Exit Sub

err_Renamed:
        ' The title shows PTN, the grid index being drawn when the error occurred, alongside
        ' TotalLines.
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error" & PTN & " " & TotalLines)
        mFont.Dispose() : mFont1.Dispose()

    End Sub
End Class
