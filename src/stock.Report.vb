Partial Public Class stock
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guards Button3_Click against re-entry, because the DoEvents call in its row loop can
    ''' dispatch a second click. It is set before the export starts and cleared on every exit:
    ''' completion, a disposed form, and the error handler.
    ''' </summary>
    Private exporting As Boolean

    ''' <summary>
    ''' Only the digits 0-9 (codes 48 to 57) and backspace (code 8) get through; any other key is
    ''' cancelled.
    ''' </summary>
    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' This is the same digit-and-backspace filter as yy, applied to the month box.
    ''' </summary>
    Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Copies Grid1 into a new, visible Excel workbook. Headers go in row 1 and data starts at row
    ''' 2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Any COM failure, such as Excel not being installed, jumps to ErrHand. Excel stays open
        ' and partly filled because it was made visible first.
        If exporting Then Exit Sub
        exporting = True
        On Error GoTo ErrHand
        Dim xlSheet, excel
        Dim col As Integer
        Dim row As Integer
        Dim cellCol As Integer
        ' Excel is late bound as Object, so every member call below is resolved at run time.
        excel = CreateObject("excel.application")
        excel.Visible = True
        excel.workbooks.Add()
        Label8.Text = 0
        excel.ActiveWorkbook.Saved = True
        excel.Sheets(1).Select()
        excel.Columns("A").Select()
        excel.selection.columnwidth = 10
        ' -4131 is Excel's left alignment and -4152 its right alignment. Only columns A to G are
        ' formatted, so grid columns past the seventh keep Excel's defaults.
        excel.selection.HorizontalAlignment = -4131
        ' Text format "@" keeps cell values as typed, so leading zeros are not stripped and codes
        ' are not turned into numbers or dates.
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("B").Select()
        excel.selection.columnwidth = 25
        excel.selection.HorizontalAlignment = -4131
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("C").Select()
        excel.selection.columnwidth = 10
        excel.selection.HorizontalAlignment = -4152
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("D").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("E").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("F").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("G").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        ' Headers take sheet row 1 and Excel cells are 1-based, so grid cell (row r, col c) lands
        ' at (r + 2, c + 1). For example, grid (0, 0) goes to A2.
        For col = 0 To Grid1.ColumnCount - 1
            excel.Cells(1, col + 1).Value = Grid1.Columns(col).HeaderText
        Next
        For row = 0 To Grid1.Rows.Count - 1
            ' This lets Label8 repaint during the slow cell-by-cell COM writes. Other events,
            ' including clicks, can also run mid-export.
            Application.DoEvents()
            ' Closing the form during DoEvents disposes Grid1 and Label8, so the loop stops here
            ' instead of reading them. Excel keeps the rows written so far.
            If Me.IsDisposed Then
                exporting = False
                Exit Sub
            End If
            For cellCol = 0 To Grid1.ColumnCount - 1
                excel.Cells(row + 2, cellCol + 1).Value = Grid1.Rows(row).Cells(cellCol).Value
            Next
            ' This counts exported rows and was reset to 0 above.
            Label8.Text = Val(Label8.Text) + 1
        Next row
        exporting = False
        MsgBox("轉換完成", , "結束")
        Exit Sub
ErrHand:
        ' Clearing the flag here too lets the button run again after a failed export.
        exporting = False
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' LogDay and LogTime are stamped here so the printed header shows when printing was requested.
    ''' PrintPage passes them on as one "date time" string.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Str adds a leading space that Trim removes. Right("00" + x, 2) pads to two digits, so
        ' hour 9 becomes "09".
        Dim printTime As Date = TimeOfDay
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(printTime))), 2) + ":" _
                + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(printTime))), 2) + ":" _
                + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(printTime))), 2)

        ' This builds year-month-day, with month and day zero-padded the same way.
        LogDay = Trim(Str(Year(Today))) + "-" _
               + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" _
               + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        On Error GoTo ErrHand
        ' The Yes/No answer is kept in the shared Result field.
        Result = MsgBox(GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgprint"))
        ' No prints directly through the print dialog, and only on OK. Yes opens the preview.
        If Result = MsgBoxResult.No Then
            ' Cancelling the printer dialog ends the click without printing anything.
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
        Exit Sub
ErrHand:
        ' The error number is written directly in front of its description.
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    ''' <summary>
    ''' Seeds the print stamps and the connection strings from userlogin. It also sets yy and mm to
    ''' today, so month 7 shows as "07" and YYMM becomes the four-digit year followed by "07".
    ''' </summary>
    Private Sub stock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        YYMM = yy.Text + mm.Text
    End Sub

    ''' <summary>
    ''' The month's stock rows, one grid row per gift, with the cost totals that substock shows;
    ''' GRID2 lists the totals.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The Double locals start at 0, so each w total is a plain running sum. beuse holds only
        ' the current row's usage value.
        Dim wprecost, wrestcost, wrtncost, wsalecost, wbeuse, wstock, wtalking, beuse As Double
        ' An open connection means a load is still running, since DoEvents in the read loop can
        ' accept another click.
        If Conn.State = ConnectionState.Open Then Exit Sub
        ' Val then Str and Trim normalise the year: "abc" becomes "0", and leading zeros are
        ' dropped.
        yy.Text = Trim(Str(Val(yy.Text)))
        ' The month is padded to two characters, so "7" becomes "07". A longer entry keeps only
        ' its last two characters, so "123" becomes "23".
        mm.Text = Microsoft.VisualBasic.Right("00" + Trim(mm.Text), 2)
        YYMM = yy.Text + mm.Text
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" + ex.Message)
            Exit Sub
        End Try
        ' Both grids are cleared, and export stays disabled until the new rows and totals are
        ' complete.
        Grid1.Rows.Clear()
        GRID2.Rows.Clear()
        Button3.Enabled = False
        ' ODBC binds the ? markers by position, so the date parameter must be added before
        ' logbrano.
        ConnCom = New Odbc.OdbcCommand("Select * from stock where date=? and logbrano=? order by giftno", Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        While (rs.Read)
            System.Windows.Forms.Application.DoEvents()
            ' Usage value is avepri x (fbeuse + mbeuse - comeback), rounded to Dig_Qty away from
            ' zero. With avepri 2.5, fbeuse 3, mbeuse 1 and comeback 2 it is 2.5 x 2 = 5. With
            ' Dig_Qty 0 and a net quantity of 1 it is 2.5, which rounds to 3.
            beuse = Math.Round(rs("avepri") * (rs("fbeuse") + rs("mbeuse") - rs("comeback")), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            ' Each figure is rounded before it is added, so a total equals the sum of the rounded
            ' values shown in the grid row.
            wprecost = wprecost + Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wrestcost = wrestcost + Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wrtncost = wrtncost + Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wsalecost = wsalecost + Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wbeuse = wbeuse + beuse
            wstock = wstock + Math.Round(rs("avepri") * rs("stock"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            wtalking = wtalking + Math.Round(rs("avepri") * rs("talking"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            ' The cell order must match Grid1's columns: giftno, gift, the four costs, usage
            ' value, loss value avepri x (stock - talking), talking quantity, stock value and
            ' talking value. The Excel export copies the columns in the same order.
            Grid1.Rows.Add(rs("giftno"), rs("gift"), Math.Round(rs("precost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), Math.Round(rs("restcost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), Math.Round(rs("rtncost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), Math.Round(rs("salecost"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), beuse, Math.Round(rs("avepri") * (rs("stock") - rs("talking")), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), rs("talking"), Math.Round(rs("stock") * rs("avepri"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), Math.Round(rs("talking") * rs("avepri"), userlogin.Dig_Qty, MidpointRounding.AwayFromZero))
        End While
        ' Closing the connection re-arms the open-state guard above, so the next click can load
        ' again.
        rs.Close()
        Conn.Close()
        tprecost.Text = wprecost
        trestcost.Text = wrestcost
        trtncost.Text = wrtncost
        tsalecost.Text = wsalecost
        tbeuse.Text = wbeuse
        ' The loss total comes from the rounded stock and talking totals, not from the per-row
        ' loss column. For example, with Dig_Qty 0, avepri 0.7, stock 5 and talking 3, the totals
        ' give 4 - 2 = 2, while the row shows round(1.4) = 1.
        tlost.Text = wstock - wtalking
        ttalking.Text = wtalking
        ' GRID2 pairs each caption label with its total in a fixed order. PrintPage prints these
        ' pairs after the last page of Grid1.
        GRID2.Rows.Add(Label1.Text, tprecost.Text)
        GRID2.Rows.Add(Label2.Text, trestcost.Text)
        GRID2.Rows.Add(Label3.Text, trtncost.Text)
        GRID2.Rows.Add(label11.Text, tsalecost.Text)
        GRID2.Rows.Add(Label5.Text, tbeuse.Text)
        GRID2.Rows.Add(Label6.Text, tlost.Text)
        GRID2.Rows.Add(Label7.Text, ttalking.Text)
        ' Rows(0) would fail on an empty result, so the first cell is only selected when rows
        ' exist.
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
        Button3.Enabled = True
    End Sub

    ''' <summary>
    ''' Prints Grid1, Lines rows a page; the last page adds GRID2.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        ' The font is disposed on both exits, for a middle page and for the last page.
        Dim font As New Font("新細明體", 8)
        Dim G As Graphics = e.Graphics
        Dim i As Integer
        ' PrintGridPage receives the current Page and Lines. Its return value, kept in RowList, is
        ' used below as the next line index.
        RowList = PrintGridPage(e, Me.Text, LogDay & " " & LogTime, yy.Text & "/" & mm.Text, Grid1, Page, Lines, font)
        ' HasMorePages means grid rows remain, so only the page number advances and GRID2 waits
        ' for the final page.
        If e.HasMorePages Then
            Page = Page + 1
            font.Dispose()
            Exit Sub
        End If
        ' One blank line separates the grid from the totals. Line n is drawn at y = 16 x n, so a
        ' RowList of 30 puts the first total at y = 496.
        RowList = RowList + 1
        For i = 0 To GRID2.Rows.Count - 1
            ' The placeholder new row that a DataGridView may show is skipped.
            If Not GRID2.Rows(i).IsNewRow Then
                G.DrawString(GRID2.Rows(i).Cells(0).Value & " : " & GRID2.Rows(i).Cells(1).Value, font, Brushes.Black, 10, 16 * RowList)
                RowList = RowList + 1
            End If
        Next
        ' Page is reset after the final page because Button4_Click does not reset it, and the next
        ' print or preview must start from the first page.
        Page = 0
        font.Dispose()
    End Sub

End Class
