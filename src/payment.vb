' Builds a monthly supplier payment statement for the logged-in branch from stock and restock
' tables over ODBC, shows it in Grid1 with a running total, and prints it. Button2 fills the
' supplier range with the lowest and highest compno in supp, and Button1 loads the grid for that
' range and month. Button3 copies the grid into PTdata and opens print or preview.
' sPrintDoc_PrintPage then walks PTdata one page per call, using the shared fields TotalLines,
' Page, CurrentLines, PayCompNO and the running totals. Button1 must run before Button3, or PTdata
' stays empty and nothing prints.
Imports System.IO.StringReader
Imports System.Data.Odbc
Public Class payment
  ''' <summary>
  ''' Button1 and Button2 do nothing while this shared connection is open, which also blocks a
  ''' second load started by a click during Application.DoEvents.
  ''' </summary>
  Dim Conn As New OdbcConnection
  Dim ConnCom As OdbcCommand
  Dim rs, rs1 As OdbcDataReader
  Dim pConn As New OdbcConnection
  Dim pConnCom As OdbcCommand
  Dim VipGiftStr As String
  Dim VipMemberStr As String
  Dim VNGiftStr As String
  Dim VNVipStr As String
  Dim MDBStr As String
  ''' <summary>
  ''' These form-level totals are used only by printing, as running sums per supplier; Button1
  ''' declares locals of the same names that hide them.
  ''' </summary>
  Dim restcost, comecost As Double
  Dim Cn As New OdbcConnection
  Dim da As New OdbcDataAdapter
  Dim ds As New DataSet
  ''' <summary>
  ''' LogTime and LogDay hold the zero-padded time and date printed in the page header; Button3
  ''' refreshes them before each print.
  ''' </summary>
  Dim SQL, LogTime, LogDay, eYesNO As String
  Dim RM As System.Resources.ResourceManager
  Dim CI As System.Globalization.CultureInfo
  Dim RowStyle As New DataGridViewCellStyle
  Dim NewRow As Boolean
  Dim Result As MsgBoxResult
  Dim RowList As Integer
  ''' <summary>
  ''' Load sets this to "yyyy-mm", but Button1 rebuilds it without the dash, so year 2024 and month
  ''' 3 give "202403" for the stock date match.
  ''' </summary>
  Dim YYMM As String
  Dim TotalPayment As Double
  Dim PayCompNO As String
  ''' <summary>
  ''' Snapshot of the grid for printing, filled by Button3; only columns 0 to 13 are used, one row
  ''' per grid row.
  ''' </summary>
  Dim PTdata(100000, 20) As String
  ''' <summary>
  ''' Paging state shared across PrintPage calls: TotalLines rows in PTdata, zero-based Page, Count
  ''' as the fixed-size page start, Lines as the most rows per page, and CurrentLines as the next
  ''' row to print.
  ''' </summary>
  Dim TotalLines As Integer = 0
  Dim Page As Integer = 0
  Dim Count As Integer = 0
  Dim Lines As Integer = 45
  Dim CurrentLines As Integer = 0

  Private Sub payment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim i As Integer
    ' Loads the localized resources used for the button caption below.
    RM = New Resources.ResourceManager("ALDERIX.payment", System.Reflection.Assembly.GetExecutingAssembly())
    ' The login area code picks the UI culture: Taiwan and mainland Chinese, Vietnamese or US
    ' English.
    Select Case userlogin.Area_Loca
      Case "T"
        CI = New System.Globalization.CultureInfo("zh-TW")
      Case "C"
        CI = New System.Globalization.CultureInfo("zh-CN")
      Case "V"
        CI = New System.Globalization.CultureInfo("vi")
      Case "E"
        CI = New System.Globalization.CultureInfo("en-US")
    End Select
    System.Threading.Thread.CurrentThread.CurrentUICulture = CI
    Button1.Text = RM.GetString("Button1.Text")
    ' Sorting is disabled so the grid keeps the giftno order from the query, because printing
    ' groups rows by supplier prefix and expects each supplier's rows together.
    For i = 0 To Grid1.ColumnCount - 1
      Grid1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
    Next i
    TextBox1.Text = 0
    ' Each part is padded and cut to two digits, so 9:05:07 becomes "09:05:07"; LogDay gives
    ' "yyyy-mm-dd" the same way.
    LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
    LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
    VNGiftStr = userlogin.WinGift_Str
    MDBStr = userlogin.MDB_Str
    ' Defaults the month inputs to today, with the month padded to two digits.
    yy.Text = Trim(Str(Year(Today)))
    mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
    YYMM = yy.Text + "-" + mm.Text
  End Sub

  ''' <summary>
  ''' Loads one grid row per stock item of the chosen month, branch and supplier range, and sums
  ''' each row's amount into TextBox1.
  ''' </summary>
  Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Dim restcost, comecost As Double
    Dim totrestcost, totcomecost As Long
    Dim result As Double
    If Conn.State = ConnectionState.Open Then
    Else
      ' Val drops trailing junk and spaces, so " 24a" becomes "24"; the month is padded or cut to
      ' two characters, so "3" gives "03" and "123" gives "23".
      yy.Text = Trim(Str(Val(yy.Text)))
      mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
      YYMM = yy.Text + mm.Text
      Try
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
      Catch ex As Exception
        MsgBox("無法連線到資料庫:" + ex.Message)
        Me.Close()
        Exit Sub
      End Try
      Grid1.Rows.Clear()
      Label4.Text = 0
      TextBox1.Text = 0
      ' compno is first set from the first two characters of giftno for this month and branch, so
      ' the range test on compno in the loop matches the prefix used by the query.
      SQL = "update stock set compno=left(giftno,2) where date=? and logbrano=?"
      ConnCom = New OdbcCommand(SQL, Conn)
      ConnCom.Parameters.AddWithValue("@date", YYMM)
      ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
      ConnCom.ExecuteNonQuery()
      ' Only the lower bound begno goes into SQL. Rows come in giftno order, so their
      ' two-character prefix only rises, and the loop can stop at the first compno above endno.
      SQL = "Select * from stock where date=? and logbrano=? and  left(giftno,2)>=? order by giftno"
      ConnCom = New OdbcCommand(SQL, Conn)
      ConnCom.Parameters.AddWithValue("@date", YYMM)
      ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
      ConnCom.Parameters.AddWithValue("@begno", Trim(begno.Text))
      rs = ConnCom.ExecuteReader
      Try
      While rs.Read
        ' The strings are compared as text, so with endno "B5" a row with compno "B6" ends the
        ' load.
        If rs("compno") > Trim(endno.Text) Then
          Exit While
        End If
        ' DoEvents lets the window repaint so the Label4 row counter stays visible during long
        ' loads.
        Application.DoEvents()
        Label4.Text = Val(Label4.Text) + 1
        ' The per-item values are reset on each row so a "Y" row never keeps restock sums from the
        ' row before it.
        result = 0
        totrestcost = 0
        totcomecost = 0
        restcost = 0
        comecost = 0
        ' "Y" items take their amount from the stock row alone: (prestk + rqty − returnqty −
        ' talking) × unpri, so (10 + 5 − 2 − 3) × 4 = 40.
        If rs("yesno") = "Y" Then
          result = ((rs("prestk") + rs("rqty")) - rs("returnqty") - rs("talking")) * rs("unpri")
        Else
          SQL = "select sum(qty) totqty,sum(qty*unpri) totrestcost from restock where giftno=? and compno=? and logbrano=? and ban='1' and date like ?"
          SQL = "select * from restock where giftno=? and compno=? and logbrano=? and ban='1' and date like ?"
          ' Other items sum this month's restock rows instead: ban '1' rows feed the quantity and
          ' value in, and ban '2' rows the quantity and value out.
          ConnCom = New OdbcCommand(SQL, Conn)
          ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
          ConnCom.Parameters.AddWithValue("@compno", rs("compno"))
          ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
          ' The LIKE pattern is "yyyy-mm%", so it matches any date text that starts with the
          ' chosen year and month.
          ConnCom.Parameters.AddWithValue("@date", yy.Text + "-" + mm.Text + "%")
          rs1 = ConnCom.ExecuteReader
          While rs1.Read
            ' totrestcost counts quantity, not cost, and restcost holds value; rows of 3 at 10 and
            ' 2 at 5 give 5 and 40.
            totrestcost = totrestcost + rs1("qty")
            restcost = restcost + (rs1("qty") * rs1("unpri"))
          End While
          rs1.Close()
          SQL = "select * from restock where giftno=? and compno=? and logbrano=? and ban='2' and date like ?"
          ConnCom = New OdbcCommand(SQL, Conn)
          ConnCom.Parameters.AddWithValue("@giftno", rs("giftno"))
          ConnCom.Parameters.AddWithValue("@compno", rs("compno"))
          ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
          ConnCom.Parameters.AddWithValue("@date", yy.Text + "-" + mm.Text + "%")
          rs1 = ConnCom.ExecuteReader
          While rs1.Read
            totcomecost = totcomecost + rs1("qty")
            comecost = comecost + (rs1("qty") * rs1("unpri"))
          End While
          rs1.Close()
          ' The amount is value in minus value out, so 40 in and 15 out give 25.
          result = restcost - comecost
        End If
        ' The running total is kept as plain digits and formatted only after the loop, because Val
        ' stops at a group separator and would read "1,234" as 1.
        TextBox1.Text = Val(TextBox1.Text) + result
        ' Items with no amount and no restock value are left out; "Y" items are always listed.
        If result <> 0 Or restcost <> 0 Or comecost <> 0 Or rs("yesno") = "Y" Then
          If rs("yesno") = "Y" Then
            ' Column order: yesno, giftno, gift, ecomp, amount, unit price, prestk, precost,
            ' quantity in, value in, quantity out, value out, remaining quantity, talking. "Y"
            ' rows take the in and out figures from stock, others from the restock sums.
            Grid1.Rows.Add(rs("yesno"), rs("giftno"), rs("gift"), rs("ecomp"), FormatNumber(Math.Round(result, userlogin.Dig_Qty), userlogin.Dig_Qty), FormatNumber(Math.Round(rs("unpri"), 2), 2), rs("prestk"), FormatNumber(Math.Round(rs("precost"), userlogin.Dig_Qty), userlogin.Dig_Qty), rs("rqty"), FormatNumber(Math.Round(rs("restcost"), userlogin.Dig_Qty), userlogin.Dig_Qty), rs("returnqty"), FormatNumber(Math.Round(rs("rtncost"), userlogin.Dig_Qty), userlogin.Dig_Qty), (rs("prestk") + rs("rqty") - rs("returnqty")) - rs("talking"), rs("talking"))
          Else
            Grid1.Rows.Add(rs("yesno"), rs("giftno"), rs("gift"), rs("ecomp"), FormatNumber(Math.Round(result, userlogin.Dig_Qty), userlogin.Dig_Qty), FormatNumber(Math.Round(rs("unpri"), 2), 2), rs("prestk"), FormatNumber(Math.Round(rs("precost"), userlogin.Dig_Qty), userlogin.Dig_Qty), totrestcost, FormatNumber(Math.Round(restcost, userlogin.Dig_Qty), userlogin.Dig_Qty), totcomecost, FormatNumber(Math.Round(comecost, userlogin.Dig_Qty), userlogin.Dig_Qty), rs("prestk") + rs("rqty") - rs("returnqty") - rs("talking"), rs("talking"))
          End If
        End If
      End While
      Finally
        ' Readers and the connection are closed even if a row fails, so the open-state guard does
        ' not lock out the next load.
        If rs1 IsNot Nothing Then rs1.Close()
        rs.Close()
        Conn.Close()
      End Try
      TextBox1.Text = FormatNumber(Math.Round(Val(TextBox1.Text), userlogin.Dig_Qty), userlogin.Dig_Qty)
      ' Selects the first cell so keyboard focus lands on the grid's first row.
      If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Me.Grid1.Rows(0).Cells(0)
      Grid1.Focus()
      MsgBox("下載完成", , "END")
    End If
  End Sub

  ''' <summary>
  ''' Fills begno and endno with the lowest and highest compno in supp, which sets the full supplier
  ''' range as the default.
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    If Conn.State = ConnectionState.Open Then
    Else
      Try
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
      Catch ex As Exception
        MsgBox("無法連線到資料庫:" + ex.Message)
        Me.Close()
        Exit Sub
      End Try
      SQL = "select * from supp order by compno"
      ConnCom = New OdbcCommand(SQL, Conn)
      rs = ConnCom.ExecuteReader
      ' An empty supp table leaves both range boxes as they were.
      If rs.Read Then
        begno.Text = rs("compno")
      End If
      rs.Close()
      SQL = "select * from supp order by compno desc"
      ConnCom = New OdbcCommand(SQL, Conn)
      rs = ConnCom.ExecuteReader
      If rs.Read Then
        endno.Text = rs("compno")
      End If
      rs.Close()
      Conn.Close()
    End If
  End Sub

  Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
    ' Only digits (codes 48 to 57) and backspace (8) pass. VB's And binds tighter than Or, so the
    ' test reads as digit Or backspace, and any other key is swallowed by setting it to Chr(0).
    If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
    Else : e.KeyChar = Chr(0)
    End If
  End Sub

  Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
    If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
    Else : e.KeyChar = Chr(0)
    End If
  End Sub

  Private Sub beg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles begno.KeyPress
    ' Lower-case a to z (97 to 122) become upper case by subtracting 32, so typed supplier codes
    ' are always upper case.
    If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
      e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End If
  End Sub

  Private Sub endno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles endno.KeyPress
    If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
      e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End If
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    ' Any runtime error while snapshotting or printing shows its number and description instead of
    ' ending the program.
    On Error GoTo L0
    Dim i As Integer
    ' Totals and paging are reset so each print or preview starts at the first row with fresh
    ' supplier sums.
    restcost = 0
    comecost = 0
    PayCompNO = ""
    TotalPayment = 0
    TotalLines = 0
    Page = 0
    Count = 0
    CurrentLines = 0
    For i = 0 To Grid1.Rows.Count - 1
      PTdata(TotalLines, 0) = Grid1.Rows(i).Cells(0).Value
      PTdata(TotalLines, 1) = Grid1.Rows(i).Cells(1).Value
      PTdata(TotalLines, 2) = Grid1.Rows(i).Cells(2).Value
      PTdata(TotalLines, 3) = Grid1.Rows(i).Cells(3).Value
      PTdata(TotalLines, 4) = Grid1.Rows(i).Cells(4).Value
      ' Only the unit price column passes through unFormatNum before storage; the other formatted
      ' columns are handled that way later, when they are summed in PrintPage.
      PTdata(TotalLines, 5) = unFormatNum(Grid1.Rows(i).Cells(5).Value)
      PTdata(TotalLines, 6) = Grid1.Rows(i).Cells(6).Value
      PTdata(TotalLines, 7) = Grid1.Rows(i).Cells(7).Value
      PTdata(TotalLines, 8) = Grid1.Rows(i).Cells(8).Value
      PTdata(TotalLines, 9) = Grid1.Rows(i).Cells(9).Value
      PTdata(TotalLines, 10) = Grid1.Rows(i).Cells(10).Value
      PTdata(TotalLines, 11) = Grid1.Rows(i).Cells(11).Value
      PTdata(TotalLines, 12) = Grid1.Rows(i).Cells(12).Value
      PTdata(TotalLines, 13) = Grid1.Rows(i).Cells(13).Value
      TotalLines = TotalLines + 1
    Next
    ' PayCompNO starts as the first row's two-character prefix, so the first row does not count as
    ' a supplier change.
    If Grid1.Rows.Count > 0 Then PayCompNO = Mid(PTdata(0, 1), 1, 2)
    LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
    LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
    ' Yes opens the preview and No opens the printer dialog; both raise sPrintDoc_PrintPage once
    ' per page.
    Result = MsgBox(GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgprint"))
    If Result = MsgBoxResult.No Then
      If Me.sPrintDia.ShowDialog() = Windows.Forms.DialogResult.OK Then
        Me.sPrintDoc.Print()
      End If
    Else
      Me.sPrintPre.ShowDialog()
    End If
    Exit Sub
L0:
    MsgBox(Err.Number & Err.Description, , "error")
  End Sub


  ''' <summary>
  ''' Draws one page from PTdata starting at CurrentLines and moves the shared paging state forward.
  ''' A page ends when 45 rows are drawn, when the data runs out, or when the supplier prefix
  ''' changes, so each supplier starts on a new page.
  ''' </summary>
  Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
    Dim PageRows As Integer
    Dim i As Integer
    Dim row As Integer
    Dim ShowPayment As Boolean
    Dim font As New Font("新細明體", 10)
    Dim head As New Font("新細明體", 14)
    Dim g As Graphics = e.Graphics
    ' With an empty snapshot the fonts are released and no page content is drawn.
    If TotalLines = 0 Then font.Dispose() : head.Dispose() : Exit Sub

    ' Supplier breaks can end pages early, so CurrentLines may be below Count. The PageRows count,
    ' not this loop bound, is what caps a page at Lines rows.
    Count = Page * Lines
    ' RowList counts vertical steps of 10 units, so every line is drawn at y = 10 × RowList.
    PageRows = 0
    RowList = 0
    For row = CurrentLines To Count + Lines - 1
      ' A new prefix ends the page before that row is drawn and sets ShowPayment so the footer
      ' prints the finished supplier's totals. PayCompNO already holds the new prefix, so the next
      ' page does not break on the same row again.
      If PayCompNO <> Mid(PTdata(row, 1), 1, 2) Then
        PayCompNO = Mid(PTdata(row, 1), 1, 2)
        ShowPayment = True
        Exit For
      Else
        ShowPayment = False
      End If
      ' The header is drawn once per page, before its first data row.
      If RowList = 0 Then
        RowList = RowList + 2
        g.DrawString("(廠商請款對帳單)", head, Brushes.Black, 300, 10 * RowList)
        RowList = RowList + 3
        g.DrawString(GLang(userlogin.Area_Loca, "msgprintdate") & " : " & LogDay & " " & LogTime, font, Brushes.Black, 20, 10 * RowList)
        g.DrawString("請款月份: " & yy.Text & "/" & mm.Text, font, Brushes.Black, 320, 10 * RowList)
        g.DrawString(GLang(userlogin.Area_Loca, "msgpage") & " : " & (Page + 1), font, Brushes.Black, 550, 10 * RowList)
        RowList = RowList + 2
        g.DrawString("廠商名稱: " & PTdata(row, 3), font, Brushes.Black, 20, 10 * RowList)
        g.DrawString("分店名稱: " & userlogin.Branch_Name, font, Brushes.Black, 550, 10 * RowList)
        RowList = RowList + 1
        ' A ruled line is made of dash characters every 10 units from x 20 to 760, with corner and
        ' tee glyphs at the column edges 10, 80, 250, 340, 430, 500, 570, 640, 710 and 770.
        For i = 20 To 760 Step 10
          g.DrawString("─", font, Brushes.Black, i, 10 * RowList)
        Next
        g.DrawString("┌", font, Brushes.Black, 10, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 80, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 250, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 340, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 430, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 500, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 570, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 640, 10 * RowList)
        g.DrawString("┬", font, Brushes.Black, 710, 10 * RowList)
        g.DrawString("┐", font, Brushes.Black, 770, 10 * RowList)

        RowList = RowList + 1
        g.DrawString("│" & GWord(Column2.HeaderText, 1, 8), font, Brushes.Black, 10, 10 * RowList)
        g.DrawString("│" & GWord(Column3.HeaderText, 1, 15), font, Brushes.Black, 80, 10 * RowList)
        g.DrawString("│" & GWord(Column5.HeaderText, 1, 10), font, Brushes.Black, 250, 10 * RowList)
        g.DrawString("│" & GWord(Column6.HeaderText, 1, 10), font, Brushes.Black, 340, 10 * RowList)
        g.DrawString("│" & GWord(Column7.HeaderText, 1, 8), font, Brushes.Black, 430, 10 * RowList)
        g.DrawString("│" & GWord(Column9.HeaderText, 1, 8), font, Brushes.Black, 500, 10 * RowList)
        g.DrawString("│" & GWord(Column11.HeaderText, 1, 8), font, Brushes.Black, 570, 10 * RowList)
        g.DrawString("│" & GWord(Column13.HeaderText, 1, 8), font, Brushes.Black, 640, 10 * RowList)
        g.DrawString("│盤存數", font, Brushes.Black, 710, 10 * RowList)
        g.DrawString("│", font, Brushes.Black, 770, 10 * RowList)
        ' The Vietnamese layout wraps each header onto a second line with a second slice of its
        ' text.
        If userlogin.Area_Loca = "V" Then
          RowList = RowList + 1
          g.DrawString("│" & GWord(Column2.HeaderText, 9, 16), font, Brushes.Black, 10, 10 * RowList)
          g.DrawString("│" & GWord(Column3.HeaderText, 16, 30), font, Brushes.Black, 80, 10 * RowList)
          g.DrawString("│" & GWord(Column5.HeaderText, 11, 25), font, Brushes.Black, 250, 10 * RowList)
          g.DrawString("│" & GWord(Column6.HeaderText, 11, 20), font, Brushes.Black, 340, 10 * RowList)
          g.DrawString("│" & GWord(Column7.HeaderText, 9, 16), font, Brushes.Black, 430, 10 * RowList)
          g.DrawString("│" & GWord(Column9.HeaderText, 9, 16), font, Brushes.Black, 500, 10 * RowList)
          g.DrawString("│" & GWord(Column11.HeaderText, 9, 16), font, Brushes.Black, 570, 10 * RowList)
          g.DrawString("│" & GWord(Column13.HeaderText, 9, 16), font, Brushes.Black, 640, 10 * RowList)
          g.DrawString("│" & GWord(Column14.HeaderText, 9, 16), font, Brushes.Black, 710, 10 * RowList)
          g.DrawString("│", font, Brushes.Black, 770, 10 * RowList)
        End If
        RowList = RowList + 1
        For i = 20 To 760 Step 10
          g.DrawString("─", font, Brushes.Black, i, 10 * RowList)
        Next
        g.DrawString("├", font, Brushes.Black, 10, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 80, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 250, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 340, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 430, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 500, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 570, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 640, 10 * RowList)
        g.DrawString("┼", font, Brushes.Black, 710, 10 * RowList)
        g.DrawString("┤", font, Brushes.Black, 770, 10 * RowList)
        RowList = RowList + 1
      End If
      g.DrawString("│", font, Brushes.Black, 10, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 80, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 250, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 340, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 430, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 500, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 570, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 640, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 710, 10 * RowList)
      g.DrawString("│", font, Brushes.Black, 770, 10 * RowList)
      ' A "*" in the left margin marks "Y" items.
      If PTdata(row, 0) = "Y" Then
        g.DrawString("*", font, Brushes.Black, 5, 10 * RowList)
      End If
      g.DrawString(PTdata(row, 1), font, Brushes.Black, 20, 10 * RowList)
      g.DrawString(PTdata(row, 2), font, Brushes.Black, 90, 10 * RowList)
      ' Numbers are right-aligned by shifting 6 units for each character below the column width,
      ' so "1,234.00" (8 characters) in a 14-wide column lands at 260 + 6 × 6 = 296.
      g.DrawString(PTdata(row, 4), font, Brushes.Black, 260 + (14 - Len(PTdata(row, 4))) * 6, 10 * RowList) '請款金額
      g.DrawString(PTdata(row, 5), font, Brushes.Black, 350 + (13 - Len(PTdata(row, 5))) * 6, 10 * RowList)
      g.DrawString(PTdata(row, 6), font, Brushes.Black, 440 + (10 - Len(PTdata(row, 6))) * 6, 10 * RowList)
      g.DrawString(PTdata(row, 8), font, Brushes.Black, 510 + (10 - Len(PTdata(row, 8))) * 6, 10 * RowList)
      g.DrawString(PTdata(row, 10), font, Brushes.Black, 580 + (10 - Len(PTdata(row, 10))) * 6, 10 * RowList)
      g.DrawString(PTdata(row, 12), font, Brushes.Black, 650 + (10 - Len(PTdata(row, 12))) * 6, 10 * RowList)
      g.DrawString(PTdata(row, 13), font, Brushes.Black, 710 + (10 - Len(PTdata(row, 13))) * 6, 10 * RowList) '盤存數
      ' Supplier totals add the value in, value out and amount columns, read back from their
      ' formatted text.
      restcost = restcost + Val(unFormatNum(PTdata(row, 9)))
      comecost = comecost + Val(unFormatNum(PTdata(row, 11)))
      TotalPayment += Val(unFormatNum(PTdata(row, 4)))
      PageRows = PageRows + 1
      CurrentLines = CurrentLines + 1
      RowList = RowList + 1
      For i = 20 To 760 Step 10
        g.DrawString("─", font, Brushes.Black, i, 10 * RowList)
      Next
      g.DrawString("├", font, Brushes.Black, 10, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 80, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 250, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 340, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 430, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 500, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 570, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 640, 10 * RowList)
      g.DrawString("┼", font, Brushes.Black, 710, 10 * RowList)
      g.DrawString("┤", font, Brushes.Black, 770, 10 * RowList)

      RowList = RowList + 1
      ' Stops after the last snapshot row, so the final page may hold fewer than 45 rows.
      If CurrentLines >= TotalLines Then Exit For
      If PageRows = Lines Then
        PageRows = 0
        ' At a full page the next row's prefix is checked, so a supplier that ends exactly at a
        ' page boundary still gets its totals footer.
        If PayCompNO <> Mid(PTdata(CurrentLines, 1), 1, 2) Then PayCompNO = Mid(PTdata(CurrentLines, 1), 1, 2) : ShowPayment = True
        Exit For
      End If

    Next
    ' Closes the table under the last drawn row.
    For i = 20 To 760 Step 10
      g.DrawString("─", font, Brushes.Black, i, 10 * RowList)
    Next
    g.DrawString("└", font, Brushes.Black, 10, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 80, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 250, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 340, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 430, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 500, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 570, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 640, 10 * RowList)
    g.DrawString("┴", font, Brushes.Black, 710, 10 * RowList)
    g.DrawString("┘", font, Brushes.Black, 770, 10 * RowList)

    ' With rows left, the footer and signature line print only when the supplier changed, and its
    ' totals then restart from zero. Otherwise the totals carry onto the next page for the same
    ' supplier.
    If CurrentLines < TotalLines Then
      If ShowPayment Then
        RowList = RowList + 2
        g.DrawString("應付金額 : " & FormatNumber(Math.Round(TotalPayment, userlogin.Dig_Qty), userlogin.Dig_Qty), font, Brushes.Black, 260, 10 * RowList)
        g.DrawString("進貨金額 : " & FormatNumber(Math.Round(restcost, userlogin.Dig_Qty), userlogin.Dig_Qty), font, Brushes.Black, 460, 10 * RowList)
        g.DrawString("退貨金額 : " & FormatNumber(Math.Round(comecost, userlogin.Dig_Qty), userlogin.Dig_Qty), font, Brushes.Black, 660, 10 * RowList)
        RowList = RowList + 4
        ' Signature line for area manager, manager and preparer.
        g.DrawString("區主管 :                                           主管 :                                               制表", font, Brushes.Black, 100, 10 * RowList)
        TotalPayment = 0
        restcost = 0
        comecost = 0
      End If
      e.HasMorePages = True
      Page += 1
    Else
      ' The last page always prints the remaining totals. Page, CurrentLines and the sums are then
      ' reset so printing from the preview starts again at row 0.
      RowList = RowList + 2
      g.DrawString("應付金額 : " & FormatNumber(Math.Round(TotalPayment, userlogin.Dig_Qty), userlogin.Dig_Qty), font, Brushes.Black, 260, 10 * RowList)
      g.DrawString("進貨金額 : " & FormatNumber(Math.Round(restcost, userlogin.Dig_Qty), userlogin.Dig_Qty), font, Brushes.Black, 460, 10 * RowList)
      g.DrawString("退貨金額 : " & FormatNumber(Math.Round(comecost, userlogin.Dig_Qty), userlogin.Dig_Qty), font, Brushes.Black, 660, 10 * RowList)
      RowList = RowList + 4
      g.DrawString("區主管 :                                           主管 :                                               制表", font, Brushes.Black, 100, 10 * RowList)
      e.HasMorePages = False
      Page = 0
      CurrentLines = 0
      TotalPayment = 0
      restcost = 0
      comecost = 0
    End If
    font.Dispose()
    head.Dispose()
  End Sub

    Private Sub Grid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub
End Class
