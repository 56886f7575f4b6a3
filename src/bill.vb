' Builds a monthly per-company summary for the user's branch and prints it as a paginated table.
' The query button reads grouped amounts from rfloat for the chosen year and month. It adds each
' amount to both a running branch-wide text box and the per-company accumulators, then fills Grid1
' with one row per company and a final total row. The print button sets TotalLines, Page and Count
' and opens either a preview or a print dialog. The PrintPage handler then reads those fields and
' the grid to draw 45 rows per page, with a grand-total footer on the last page.
Imports System.Drawing.Printing
Public Class bill

    Dim Conn, pConn As New Odbc.OdbcConnection
    Dim ConnCom, pConnCom As Odbc.OdbcCommand
    Dim rs, rs1 As Odbc.OdbcDataReader
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String

    Dim Cn As New Odbc.OdbcConnection
    Dim da As New Odbc.OdbcDataAdapter
    Dim ds As New DataSet
    Dim SQL, LogTime, LogDay, eYesNO As String
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    Dim YYMM As String
    ''' <summary>
    ''' Running totals for the company currently being read; they are rounded, written to Grid1 and
    ''' reset to zero each time compno changes.
    ''' </summary>
    Dim Tgiftrest, Tgiftcome, Tmatrest, Tmatcome, Tgiftsale, Tmatsale As Double
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' Shared print state: TotalLines is set from Grid1 before printing, Page counts pages already
    ''' printed and is advanced by PrintPage, and Count is the index of the first grid row on the
    ''' current page.
    ''' </summary>
    Dim TotalLines, Page, Count As Integer
    ''' <summary>
    ''' Grid rows printed per page; with 50 grid rows, page one prints rows 0 to 44 and page two
    ''' prints rows 45 to 49.
    ''' </summary>
    Dim Lines As Integer = 45

    Private Sub bill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i = 0 To Grid1.ColumnCount - 1
            Grid1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' Zero-pads each part by prefixing "00" and keeping the last two characters, so 9:05:03
        ' becomes "09:05:03"; LogDay gets the same treatment, for example "2024-03-07".
        Me.LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" _
                   & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" _
                   & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        Me.LogDay = Trim(Str(Year(Today()))) & "-" _
                         & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today()))), 2) & "-" _
                         & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today()))), 2)

        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str

        ' Defaults the query month to today; YYMM is rebuilt from these boxes on each query.
        yy.Text = Trim(Str(Year(Today())))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today()))), 2)
        YYMM = yy.Text + "-" + mm.Text
        ' Opens and closes the connection only to check that it can be reached; if it fails, the
        ' form is closed right after the message.
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
            Conn.Close()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim compno, ecomp As String

        ' Normalises the inputs before building the LIKE prefix: Val drops anything non-numeric
        ' ("" gives "0"), and Right keeps the last two digits of the month ("3" becomes "03",
        ' "123" becomes "23"), so YYMM looks like "2024-03".
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text + "-" + mm.Text

        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try

        ' Branch-wide totals are kept as text in these boxes and added to through Val, so they
        ' must start at zero before each query.
        giftrest.Text = 0
        giftcome.Text = 0
        matrest.Text = 0
        matcome.Text = 0
        giftsale.Text = 0
        matsale.Text = 0

        Tgiftrest = 0
        Tgiftcome = 0
        Tmatrest = 0
        Tmatcome = 0
        Tgiftsale = 0
        Tmatsale = 0
        compno = ""
        ecomp = ""
        ' Rows come back sorted by compno, and the loop below depends on that order to close one
        ' company's row before starting the next.
        SQL = "Select ban,compno,ecomp,sum(amount) total from rfloat" _
              & " where date like ? and logbrano=?" _
              & " group by compno,ban" _
              & " order by compno"
        Grid1.Rows.Clear()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ' ODBC parameters are positional, so they must be added in the same order as the two
        ' question marks; the trailing "%" matches every date string that starts with the year and
        ' month.
        ConnCom.Parameters.AddWithValue("@yymm", YYMM & "%")
        ConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' A first pass reads only the first row to seed compno and ecomp, so the first row of the
        ' main loop matches the current company instead of flushing an empty one; with no rows
        ' both stay "".
        If rs.Read() Then
            compno = rs("compno")
            ecomp = rs("ecomp")
        End If
        rs.Close()

        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@yymm", YYMM & "%")
        ConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        Do While rs.Read          '讀出所有進退銷
            ' Codes 1 and 5 both feed giftrest, 2 and 6 feed giftcome, 3 and 7 feed matrest, 4 and
            ' 8 feed matcome, S feeds giftsale and T feeds matsale; any other code adds nothing.
            Select Case rs("ban")
                Case "1"
                    giftrest.Text = Val(giftrest.Text) + rs("total")
                Case "5"
                    giftrest.Text = Val(giftrest.Text) + rs("total")
                Case "2"
                    giftcome.Text = Val(giftcome.Text) + rs("total")
                Case "6"
                    giftcome.Text = Val(giftcome.Text) + rs("total")
                Case "3"
                    matrest.Text = Val(matrest.Text) + rs("total")
                Case "7"
                    matrest.Text = Val(matrest.Text) + rs("total")
                Case "4"
                    matcome.Text = Val(matcome.Text) + rs("total")
                Case "8"
                    matcome.Text = Val(matcome.Text) + rs("total")
                Case "S"
                    giftsale.Text = Val(giftsale.Text) + rs("total")
                Case "T"
                    matsale.Text = Val(matsale.Text) + rs("total")
            End Select
            ' Example rows (A,1,100), (A,S,50), (B,2,30): A collects Tgiftrest 100 and Tgiftsale
            ' 50. When B arrives, A's row is written, the totals are reset, and 30 goes to
            ' Tgiftcome. B's row is written after the loop.
            If compno = rs("compno") Then '區別抓合計資料
                Select Case rs("ban")
                    Case "1"
                        Tgiftrest = Tgiftrest + rs("total")
                    Case "5"
                        Tgiftrest = Tgiftrest + rs("total")
                    Case "2"
                        Tgiftcome = Tgiftcome + rs("total")
                    Case "6"
                        Tgiftcome = Tgiftcome + rs("total")
                    Case "3"
                        Tmatrest = Tmatrest + rs("total")
                    Case "7"
                        Tmatrest = Tmatrest + rs("total")
                    Case "4"
                        Tmatcome = Tmatcome + rs("total")
                    Case "8"
                        Tmatcome = Tmatcome + rs("total")
                    Case "S"
                        Tgiftsale = Tgiftsale + rs("total")
                    Case "T"
                        Tmatsale = Tmatsale + rs("total")
                End Select
            Else
                ' Rounds with Dig_Qty decimals, and halves go away from zero: with Dig_Qty 0, 12.5
                ' becomes 13 and -12.5 becomes -13.
                Tgiftrest = Math.Round(Tgiftrest, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Tgiftcome = Math.Round(Tgiftcome, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Tmatrest = Math.Round(Tmatrest, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Tmatcome = Math.Round(Tmatcome, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Tgiftsale = Math.Round(Tgiftsale, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Tmatsale = Math.Round(Tmatsale, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
                Grid1.Rows.Add(compno, ecomp, Tgiftrest, Tgiftcome, Tmatrest, Tmatcome, Tgiftsale, Tmatsale)
                ' The row that triggered the flush belongs to the new company, so it is added
                ' again by the Select below after the reset.
                compno = rs("compno")
                ecomp = rs("ecomp")
                Tgiftrest = 0
                Tgiftcome = 0
                Tmatrest = 0
                Tmatcome = 0
                Tgiftsale = 0
                Tmatsale = 0
                Select Case rs("ban")
                    Case "1"
                        Tgiftrest = Tgiftrest + rs("total")
                    Case "5"
                        Tgiftrest = Tgiftrest + rs("total")
                    Case "2"
                        Tgiftcome = Tgiftcome + rs("total")
                    Case "6"
                        Tgiftcome = Tgiftcome + rs("total")
                    Case "3"
                        Tmatrest = Tmatrest + rs("total")
                    Case "7"
                        Tmatrest = Tmatrest + rs("total")
                    Case "4"
                        Tmatcome = Tmatcome + rs("total")
                    Case "8"
                        Tmatcome = Tmatcome + rs("total")
                    Case "S"
                        Tgiftsale = Tgiftsale + rs("total")
                    Case "T"
                        Tmatsale = Tmatsale + rs("total")
                End Select
            End If
        Loop
        rs.Close()
        Conn.Close()

        ' The last company never meets a change of compno inside the loop, so its totals are
        ' rounded and written here; with an empty result this still adds one row with empty codes
        ' and zero amounts.
        Tgiftrest = Math.Round(Tgiftrest, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        Tgiftcome = Math.Round(Tgiftcome, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        Tmatrest = Math.Round(Tmatrest, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        Tmatcome = Math.Round(Tmatcome, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        Tgiftsale = Math.Round(Tgiftsale, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        Tmatsale = Math.Round(Tmatsale, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)

        ' The branch-wide totals are rounded only once here, after all amounts have been added,
        ' rather than per company.
        giftrest.Text = Math.Round(Val(giftrest.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        giftcome.Text = Math.Round(Val(giftcome.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        matrest.Text = Math.Round(Val(matrest.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        matcome.Text = Math.Round(Val(matcome.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        giftsale.Text = Math.Round(Val(giftsale.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
        matsale.Text = Math.Round(Val(matsale.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero)

        Grid1.Rows.Add(compno, ecomp, Tgiftrest, Tgiftcome, Tmatrest, Tmatcome, Tgiftsale, Tmatsale)
        ' The total row takes its values from the text boxes, not from summing grid rows, so it
        ' can differ from the sum of the rounded company rows.
        Grid1.Rows.Add("", "合   計", giftrest.Text, giftcome.Text, matrest.Text, matcome.Text, giftsale.Text, matsale.Text)

    End Sub

    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        ' And binds tighter than Or, so the test reads (digit) Or backspace (code 8); only those
        ' keys pass unchanged, and any other key character is replaced.
        If (Asc(e.KeyChar) >= Asc("0")) And (Asc(e.KeyChar) <= Asc("9")) Or Asc(e.KeyChar) = 8 Then

        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        ' Same digit-or-backspace filter as the year box.
        If (Asc(e.KeyChar) >= Asc("0")) And (Asc(e.KeyChar) <= Asc("9")) Or Asc(e.KeyChar) = 8 Then

        Else
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Called once per page by the print document. Page and Lines select which grid rows to draw.
    ''' Setting e.HasMorePages makes it be called again for the next page.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage

        Dim iRow, i As Integer
        Dim PrintSmall As New Drawing.Font("新細明體", 10), PrintBig As Drawing.Font
        PrintBig = New Drawing.Font("新細明體", 14)

        Dim g As Graphics = e.Graphics
        ' Any drawing error jumps to Exception1, which reports it and disposes both fonts.
        On Error GoTo Exception1

        Count = Page * Lines '目前的筆數
        ' RowList counts vertical steps of 10 units, so y = 10 * RowList. Starting at 5 puts the
        ' title at y 50, the date line at 100, the top border at 120, the headers at 130, the
        ' separator at 140 and the first data row at 150.
        RowList = 5

        For iRow = Count To Count + Lines - 1 '單頁印表
            i = iRow
            ' The header block is drawn only on the first pass of the loop, because RowList stays
            ' above 5 afterwards.
            If RowList = 5 Then
                g.DrawString(Me.Text, PrintBig, Drawing.Brushes.Black, 310, 10 * RowList)
                RowList = RowList + 5
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") + ": " + LogDay + " " + LogTime, PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
                g.DrawString("報表月份: " + yy.Text + "/" + mm.Text, PrintSmall, Drawing.Brushes.Black, 320, 10 * RowList)
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, PrintSmall, Drawing.Brushes.Black, 730, 10 * RowList)
                RowList = RowList + 2
                ' Horizontal rules are made by repeating "─" every 10 units from x 20 to 770. The
                ' corner and junction characters are then drawn over the same line at the column x
                ' positions.
                For X = 20 To 770 Step 10
                    g.DrawString("─", PrintSmall, Drawing.Brushes.Black, X, 10 * RowList)
                Next X
                g.DrawString("┌", PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
                g.DrawString("┬", PrintSmall, Drawing.Brushes.Black, 80, 10 * RowList)
                g.DrawString("┬", PrintSmall, Drawing.Brushes.Black, 250, 10 * RowList)
                g.DrawString("┬", PrintSmall, Drawing.Brushes.Black, 330, 10 * RowList)
                g.DrawString("┬", PrintSmall, Drawing.Brushes.Black, 420, 10 * RowList)
                g.DrawString("┬", PrintSmall, Drawing.Brushes.Black, 510, 10 * RowList)
                g.DrawString("┬", PrintSmall, Drawing.Brushes.Black, 600, 10 * RowList)
                g.DrawString("┬", PrintSmall, Drawing.Brushes.Black, 690, 10 * RowList)
                g.DrawString("┐", PrintSmall, Drawing.Brushes.Black, 780, 10 * RowList)
                RowList = RowList + 1
                g.DrawString("│" + Grid1.Columns(0).HeaderText, PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
                g.DrawString("│" + Grid1.Columns(1).HeaderText, PrintSmall, Drawing.Brushes.Black, 80, 10 * RowList)
                g.DrawString("│贈品進貨", PrintSmall, Drawing.Brushes.Black, 250, 10 * RowList)
                g.DrawString("│贈品退貨", PrintSmall, Drawing.Brushes.Black, 330, 10 * RowList)
                g.DrawString("│耗材進貨", PrintSmall, Drawing.Brushes.Black, 420, 10 * RowList)
                g.DrawString("│耗材退貨", PrintSmall, Drawing.Brushes.Black, 510, 10 * RowList)
                g.DrawString("│贈品銷售", PrintSmall, Drawing.Brushes.Black, 600, 10 * RowList)
                g.DrawString("│耗材銷售", PrintSmall, Drawing.Brushes.Black, 690, 10 * RowList)
                g.DrawString("│", PrintSmall, Drawing.Brushes.Black, 780, 10 * RowList)
                RowList = RowList + 1
                For X = 20 To 770 Step 10
                    g.DrawString("─", PrintSmall, Drawing.Brushes.Black, X, 10 * RowList)
                Next X
                g.DrawString("├", PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 80, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 250, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 330, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 420, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 510, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 600, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 690, 10 * RowList)
                g.DrawString("┤", PrintSmall, Drawing.Brushes.Black, 780, 10 * RowList)
                RowList = RowList + 1
            End If
            ' The loop always runs Lines times, but rows at or past TotalLines are skipped, so a
            ' short last page draws only the rows that exist. Each data row uses two steps: one
            ' for the text and one for the rule under it.
            If iRow < TotalLines Then
                g.DrawString("│" & Grid1.Rows(iRow).Cells(0).Value, PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
                ' The company name is cut to 11 characters to fit between x 80 and the next column
                ' at 250.
                g.DrawString("│" & Microsoft.VisualBasic.Left(Grid1.Rows(iRow).Cells(1).Value, 11), PrintSmall, Drawing.Brushes.Black, 80, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(iRow).Cells(2).Value, PrintSmall, Drawing.Brushes.Black, 250, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(iRow).Cells(3).Value, PrintSmall, Drawing.Brushes.Black, 330, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(iRow).Cells(4).Value, PrintSmall, Drawing.Brushes.Black, 420, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(iRow).Cells(5).Value, PrintSmall, Drawing.Brushes.Black, 510, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(iRow).Cells(6).Value, PrintSmall, Drawing.Brushes.Black, 600, 10 * RowList)
                g.DrawString("│" & Grid1.Rows(iRow).Cells(7).Value, PrintSmall, Drawing.Brushes.Black, 690, 10 * RowList)
                g.DrawString("│", PrintSmall, Drawing.Brushes.Black, 780, 10 * RowList)
                RowList = RowList + 1
                For X = 20 To 770 Step 10
                    g.DrawString("─", PrintSmall, Drawing.Brushes.Black, X, 10 * RowList)
                Next X
                g.DrawString("├", PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 80, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 250, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 330, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 420, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 510, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 600, 10 * RowList)
                g.DrawString("┼", PrintSmall, Drawing.Brushes.Black, 690, 10 * RowList)
                g.DrawString("┤", PrintSmall, Drawing.Brushes.Black, 780, 10 * RowList)
                RowList = RowList + 1
            End If

        Next iRow
        ' The bottom rule is drawn over the row at the current RowList. After a full page of 45
        ' rows this is step 105, y 1050.
        For X = 20 To 770 Step 10
            g.DrawString("─", PrintSmall, Drawing.Brushes.Black, X, 10 * RowList)
        Next X
        g.DrawString("└", PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
        g.DrawString("┴", PrintSmall, Drawing.Brushes.Black, 80, 10 * RowList)
        g.DrawString("┴", PrintSmall, Drawing.Brushes.Black, 250, 10 * RowList)
        g.DrawString("┴", PrintSmall, Drawing.Brushes.Black, 330, 10 * RowList)
        g.DrawString("┴", PrintSmall, Drawing.Brushes.Black, 420, 10 * RowList)
        g.DrawString("┴", PrintSmall, Drawing.Brushes.Black, 510, 10 * RowList)
        g.DrawString("┴", PrintSmall, Drawing.Brushes.Black, 600, 10 * RowList)
        g.DrawString("┴", PrintSmall, Drawing.Brushes.Black, 690, 10 * RowList)
        g.DrawString("┘", PrintSmall, Drawing.Brushes.Black, 780, 10 * RowList)
        ' Another page is needed only if rows remain past this page's range. With 50 rows, page
        ' one ends at 45, which is below 50, so Page becomes 1 and this handler runs again.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            RowList = RowList + 2
            ' Addition binds tighter than &, so the two Vals are summed before being joined to the
            ' label: 100 and 20 print as "進貨總金額 : 120".
            g.DrawString("進貨總金額 : " & Val(giftrest.Text) + Val(matrest.Text), PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
            g.DrawString("退貨總金額 : " & Val(giftcome.Text) + Val(matcome.Text), PrintSmall, Drawing.Brushes.Black, 360, 10 * RowList)
            g.DrawString("銷售總金額 : " & Val(giftsale.Text) + Val(matsale.Text), PrintSmall, Drawing.Brushes.Black, 660, 10 * RowList)
            RowList = RowList + 2
            g.DrawString("區主管 :                                           主管 :                                               制表", PrintSmall, Drawing.Brushes.Black, 10, 10 * RowList)
            g.DrawString("製表單位:" + userlogin.Branch_NO, PrintSmall, Drawing.Brushes.Black, 660, 10 * RowList)
            e.HasMorePages = False
            ' Page is reset so that a later preview or print of the same document starts again
            ' from row 0.
            Page = 0
        End If
        PrintSmall.Dispose()
        PrintBig.Dispose()
        Exit Sub
Exception1:
        ' The message title carries the grid row index reached and TotalLines, to show where
        ' drawing stopped.
        MsgBox(Err.Number & Err.Description, , "error" & i & " " & TotalLines)
        PrintSmall.Dispose()
        PrintBig.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets the shared print state from the current grid, so the grid must be filled by a query
    ''' first. It also refreshes LogDay and LogTime so that the header shows the time of printing.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Me.TotalLines = Grid1.Rows.Count
        Page = 0
        Count = 0

        Me.LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" _
                   & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" _
                   & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2) '取得目前時間
        Me.LogDay = Trim(Str(Year(Today()))) & "-" _
                         & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today()))), 2) & "-" _
                         & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today()))), 2)
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))

        ' Answering No sends the document straight to the printer chosen in the print dialog;
        ' answering Yes opens the preview dialog instead.
        If Result = MsgBoxResult.No Then '使用PrintDialog列印
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog() '使用PrintPreviewDialog列印
        End If
    End Sub
End Class
