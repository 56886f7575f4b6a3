' The form lists restock records for one supplier or branch code over a date range, totals them,
' and prints the list as a ruled table spread over pages. Typing a code looks up its name into
' ecomp. Button1 queries the records into Grid1, fills the two totals and colours rows by type
' code. Button4 resets the paging fields and starts preview or printing, and sPrintDoc_PrintPage
' then draws each page from the grid, the stored date range, the totals and ecomp. Each database
' step opens the shared Conn field and closes it again when done.
Imports System.Data.Odbc
Public Class restlist
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet
    Dim SQL, LogTime, LogDay, eYesNO As String
    Dim RM As Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As Microsoft.VisualBasic.MsgBoxResult
    Dim RowList As Integer
    Dim bYYMMDD, eYYMMDD As String
    Private PTdata(100000, 20) As String
    ''' <summary>
    ''' Paging state for sPrintDoc_PrintPage: TotalLines is the grid row count taken by Button4,
    ''' Page is the zero-based page being drawn, Count is the first grid row index of that page, and
    ''' Lines is the number of grid rows per page.
    ''' </summary>
    Private TotalLines As Integer = 0
    Private Page As Integer = 0
    Private Count As Integer = 0
    Private Lines As Integer = 45

    ''' <summary>
    ''' Sets both totals to 0, reads the gift and MDB connection strings from userlogin, and fills
    ''' both ends of the date range with today's date. The year is left unpadded and the month and
    ''' day are padded to two digits, so the 3rd becomes "03".
    ''' </summary>
    Private Sub restlist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        resttotal.Text = 0 : cometotal.Text = 0
        ' Str puts a leading space before positive numbers, which Trim removes. Prefixing "00" and
        ' keeping the right two characters zero-pads each part, so 7 becomes "07" and the time
        ' reads hh:mm:ss.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
    End Sub

    Private Sub compno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles compno.KeyPress
        ' Shifts ASCII a–z (codes 97–122) down by 32 to A–Z, so codes always reach the lookup in
        ' upper case. Other characters pass through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub compno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles compno.TextChanged
        ' No lookup is started while Conn is still open from another step. Once the code has two
        ' or more characters, every further change repeats the lookup.
        If Conn.State = ConnectionState.Open Then Exit Sub
        If Len(compno.Text) < 2 Then
            Exit Sub
        Else
            CHsupp()
        End If
    End Sub

    ''' <summary>
    ''' Fills ecomp with the name for the code in compno, or clears it when no row matches. If the
    ''' connection cannot be opened, a message is shown and the form closes.
    ''' </summary>
    Private Sub CHsupp()
        If Conn.State = ConnectionState.Open Then Exit Sub
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫" & ":" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        Try
        ' Exactly two characters are taken as a supplier code and read from supp.ecomp. Anything
        ' longer is taken as a branch code and read from branch.branch, so "AB" goes to supp and
        ' "AB1" goes to branch.
        If Len(compno.Text) = 2 Then
            SQL = "select * from supp where compno=? order by compno"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@compno", compno.Text)
            rs = ConnCom.ExecuteReader()
            ' Only the first matching row is read.
            If rs.Read() Then
                ecomp.Text = rs("ecomp")
            Else
                ecomp.Text = ""
            End If
        Else
            SQL = "select * from branch where brano=? order by brano"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@brano", compno.Text)
            rs = ConnCom.ExecuteReader()
            If rs.Read() Then
                ecomp.Text = rs("branch")
            Else
                ecomp.Text = ""
            End If
        End If
        Finally
            ' Runs even when the query throws, so Conn is closed again and the next keystroke can
            ' start a new lookup.
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Normalises the date fields, queries restock rows for the code and range, and shows them in
    ''' Grid1 with running totals and row colours. A non-numeric year becomes "0" through Val, and a
    ''' month of "3" becomes "03".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Strings.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Strings.Right("00" & Trim(bdd.Text), 2)
        ' bYYMMDD and eYYMMDD are kept in fields because the print header reuses them.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Strings.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Strings.Right("00" & Trim(edd.Text), 2)
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        ' Both totals must start at 0 here, because the loop below reads them back with Val and
        ' adds to them.
        resttotal.Text = 0 : cometotal.Text = 0
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫" & ":" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' The ODBC "?" markers are filled by position, so the three AddWithValue calls must stay
        ' in the order begin date, end date, code. The parameter names are not used for matching.
        SQL = "Select * from restock where date between ? and ? and compno=?" & " and (ban<>'S' and ban<>'T') order by date"
        ' Rows from an earlier query are cleared so each run replaces the grid contents.
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        ConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Try
        ConnCom.Parameters.AddWithValue("@compno", compno.Text) : rs = ConnCom.ExecuteReader()
        Do While rs.Read()
            Dim tban As String = ""
            ' Codes 1, 5, 3 and 7 add unpri*qty to resttotal, and codes 2, 6, 4 and 8 add it to
            ' cometotal. Any other code leaves tban empty and adds nothing to either total.
            If rs("ban") = "1" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestock")
                resttotal.Text = Val(resttotal.Text) + rs("unpri") * rs("qty")
            ElseIf rs("ban") = "5" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestock")
                resttotal.Text = Val(resttotal.Text) + rs("unpri") * rs("qty")
            ElseIf rs("ban") = "2" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgcome")
                cometotal.Text = Val(cometotal.Text) + rs("unpri") * rs("qty")
            ElseIf rs("ban") = "6" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgcome")
                cometotal.Text = Val(cometotal.Text) + rs("unpri") * rs("qty")

            ElseIf rs("ban") = "3" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestticket")
                resttotal.Text = Val(resttotal.Text) + rs("unpri") * rs("qty")
            ElseIf rs("ban") = "7" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestticket")
                resttotal.Text = Val(resttotal.Text) + rs("unpri") * rs("qty")
            ElseIf rs("ban") = "4" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgcometick")
                cometotal.Text = Val(cometotal.Text) + rs("unpri") * rs("qty")
            ElseIf rs("ban") = "8" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgcometick")
                cometotal.Text = Val(cometotal.Text) + rs("unpri") * rs("qty")
            ElseIf rs("ban") = "S" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgsale")
            ElseIf rs("ban") = "T" Then
                tban = GLanguage.GLang(userlogin.Area_Loca, "msgtsale")
            End If

            ' Reformats each row's date as yyyy-mm-dd for grid column 0. This overwrites the
            ' LogDay field, and Button4 sets it back to today before printing.
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ' The grid columns are: date, giftno, gift, unit price at 5 decimals, qty, amount
            ' rounded to Dig_Qty places, type label, and the raw ban code in column 7. For
            ' example, unpri 1.5 and qty 4 with Dig_Qty 2 give an amount of "6.00".
            Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), FormatNumber(Math.Round(rs("unpri"), 5), 5), rs("qty"), FormatNumber(Math.Round(rs("unpri") * rs("qty"), userlogin.Dig_Qty), userlogin.Dig_Qty), tban, rs("ban"))
        Loop
        ' The final totals round away from zero, so with Dig_Qty 0 a total of 12.5 shows as 13
        ' rather than the even value 12.
        resttotal.Text = FormatNumber(Math.Round(Val(resttotal.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), userlogin.Dig_Qty)
        cometotal.Text = FormatNumber(Math.Round(Val(cometotal.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), userlogin.Dig_Qty)
        Finally
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
        Dim i As Integer = 0

        ' The Count check is needed because selecting Rows(0) would throw on an empty grid. Column
        ' 7 drives the colours: codes 2, 6, 4 and 8 get a red background with white text, and S
        ' and T get yellow.
        If Grid1.Rows.Count > 0 Then
            Dim CodeNO As String
            For i = 0 To Grid1.Rows.Count - 1
                CodeNO = Grid1.Rows(i).Cells(7).Value
                If CodeNO = "2" Or CodeNO = "6" Or CodeNO = "4" Or CodeNO = "8" Then
                    Grid1.Rows(i).DefaultCellStyle.BackColor = Color.Red
                    Grid1.Rows(i).DefaultCellStyle.ForeColor = Color.White
                End If
                If CodeNO = "S" Or CodeNO = "T" Then
                    Grid1.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Called once per page. It draws the header block before the first row, then up to Lines grid
    ''' rows each followed by a rule, and then the closing rule. Each text line sits at a height of
    ''' 10 × RowList, and RowList is advanced after every line drawn.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim X1, X2, X3, X4, X5, X6, X7, i As Integer
        Dim Fnt As New Font("新細明體", 10)
        Dim TitleFnt As New Font("新細明體", 14)
        Dim G As System.Drawing.Graphics = e.Graphics
        Dim l1 = 70
        On Error GoTo errp
        ' Gives the first grid row of this page: Page 1 starts at row 45 and covers rows 45–89.
        Count = Page * Lines
        RowList = 5
        ' The loop always runs Lines times. Indices at or past TotalLines are skipped by the X1
        ' check, so the last page draws only the rows that remain.
        For i = 0 + Count To Lines + (Count - 1)
            X1 = i
            ' RowList is 5 only on the first pass of a page, because drawing the header moves it
            ' on. This prints the header exactly once at the top of each page.
            If RowList = 5 Then
                G.DrawString("(" & Me.Text & ")", TitleFnt, Brushes.Black, 310, 10 * RowList)
                RowList = RowList + 5
                ' LogDay and LogTime hold the print time set in Button4, not the date of any
                ' record.
                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & ": " & LogDay & " " & LogTime, Fnt, Brushes.Black, 10, 10 * RowList)
                G.DrawString("進貨期間: " & bYYMMDD & " ~ " & eYYMMDD, Fnt, Brushes.Black, 320, 10 * RowList)
                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, Fnt, Brushes.Black, 730, 10 * (RowList))
                RowList = RowList + 2
                G.DrawString("廠商名稱: " & ecomp.Text, Fnt, Brushes.Black, 10, 10 * RowList)
                RowList = RowList + 2
                ' The column edges at 10, 90, 160, 360, 430, 500, 570 and 640 (each shifted by l1)
                ' must match the header, row and footer rules. Grid column 7, the raw ban code, is
                ' never printed.
                For X2 = 20 To 630 Step 10
                    G.DrawString("─", Fnt, Brushes.Black, X2 + l1, 10 * RowList)
                Next
                G.DrawString("┌", Fnt, Brushes.Black, 10 + l1, 10 * RowList)
                G.DrawString("┬", Fnt, Brushes.Black, 90 + l1, 10 * RowList)
                G.DrawString("┬", Fnt, Brushes.Black, 160 + l1, 10 * RowList)
                G.DrawString("┬", Fnt, Brushes.Black, 360 + l1, 10 * RowList)
                G.DrawString("┬", Fnt, Brushes.Black, 430 + l1, 10 * RowList)
                G.DrawString("┬", Fnt, Brushes.Black, 500 + l1, 10 * RowList)
                G.DrawString("┬", Fnt, Brushes.Black, 570 + l1, 10 * RowList)
                G.DrawString("┐", Fnt, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
                G.DrawString("│" & Grid1.Columns(0).HeaderText, Fnt, Brushes.Black, 10 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(1).HeaderText, Fnt, Brushes.Black, 90 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(2).HeaderText, Fnt, Brushes.Black, 160 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(3).HeaderText, Fnt, Brushes.Black, 360 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(4).HeaderText, Fnt, Brushes.Black, 430 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(5).HeaderText, Fnt, Brushes.Black, 500 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(6).HeaderText, Fnt, Brushes.Black, 570 + l1, 10 * RowList)
                G.DrawString("│", Fnt, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
                For X2 = 20 To 630 Step 10
                    G.DrawString("─", Fnt, Brushes.Black, X2 + l1, 10 * RowList)
                Next
                G.DrawString("├", Fnt, Brushes.Black, 10 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 90 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 160 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 360 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 430 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 500 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 570 + l1, 10 * RowList)
                G.DrawString("┤", Fnt, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
            End If
            If X1 < TotalLines Then
                G.DrawString("│" & Grid1.Rows(X1).Cells(0).Value, Fnt, Brushes.Black, 10 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(X1).Cells(1).Value, Fnt, Brushes.Black, 90 + l1, 10 * RowList)
                ' Only the first 11 characters of the gift name are printed, so it fits between
                ' the edges at 160 and 360.
                G.DrawString("│" & Microsoft.VisualBasic.Left(Grid1.Rows(X1).Cells(2).Value, 11), Fnt, Brushes.Black, 160 + l1, 10 * RowList)
                ' CDbl parses the 5-decimal text from the grid, and the price is printed rounded
                ' to 3 decimals.
                G.DrawString("│" & Math.Round(CDbl(Grid1.Rows(X1).Cells(3).Value), 3), Fnt, Brushes.Black, 360 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(X1).Cells(4).Value, Fnt, Brushes.Black, 430 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(X1).Cells(5).Value, Fnt, Brushes.Black, 500 + l1, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(X1).Cells(6).Value, Fnt, Brushes.Black, 570 + l1, 10 * RowList)
                G.DrawString("│", Fnt, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
                ' Dashes are drawn every 10 units from 20 to 630, and the tee glyphs drawn after
                ' them sit on the column edges.
                For X2 = 20 To 630 Step 10
                    G.DrawString("─", Fnt, Brushes.Black, X2 + l1, 10 * RowList)
                Next
                G.DrawString("├", Fnt, Brushes.Black, 10 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 90 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 160 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 360 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 430 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 500 + l1, 10 * RowList)
                G.DrawString("┼", Fnt, Brushes.Black, 570 + l1, 10 * RowList)
                G.DrawString("┤", Fnt, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
            End If
        Next i
        For X2 = 20 To 630 Step 10
            G.DrawString("─", Fnt, Brushes.Black, X2 + l1, 10 * RowList)
        Next
        G.DrawString("└", Fnt, Brushes.Black, 10 + l1, 10 * RowList)
        G.DrawString("┴", Fnt, Brushes.Black, 90 + l1, 10 * RowList)
        G.DrawString("┴", Fnt, Brushes.Black, 160 + l1, 10 * RowList)
        G.DrawString("┴", Fnt, Brushes.Black, 360 + l1, 10 * RowList)
        G.DrawString("┴", Fnt, Brushes.Black, 430 + l1, 10 * RowList)
        G.DrawString("┴", Fnt, Brushes.Black, 500 + l1, 10 * RowList)
        G.DrawString("┴", Fnt, Brushes.Black, 570 + l1, 10 * RowList)
        G.DrawString("┘", Fnt, Brushes.Black, 640 + l1, 10 * RowList)
        ' With 100 rows, page 0 covers rows 0–44 (45 < 100, so more pages follow), page 1 covers
        ' rows 45–89 (90 < 100), and page 2 covers rows 90–99 (135 ≥ 100). Page 2 is the last page
        ' and gets the totals and signature line.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            RowList = RowList + 2
            G.DrawString("進貨金額 : " & resttotal.Text & "   退貨金額 : " & cometotal.Text, Fnt, Brushes.Black, 300, 10 * RowList)
            RowList = RowList + 2
            G.DrawString("區主管 :                                           主管 :                                               制表", Fnt, Brushes.Black, 100, 10 * RowList)
            e.HasMorePages = False
            ' Setting Page back to 0 lets a later preview or print run start again from the first
            ' row.
            Page = 0
        End If
        Fnt.Dispose() : TitleFnt.Dispose()
        Exit Sub
errp:
        ' The message title shows the failing row index X1 and TotalLines. HasMorePages is not set
        ' on this path, so the job ends after this page.
        MsgBox(Err.Number & Err.Description, 0, "error" & X1 & " " & TotalLines)
        Fnt.Dispose() : TitleFnt.Dispose()
    End Sub

    ''' <summary>
    ''' Takes TotalLines from the grid, resets the paging fields and records the current time for
    ''' the page header. Any answer except No opens sPrintPre. No opens sPrintDia and prints only
    ''' when it returns OK.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TotalLines = Grid1.Rows.Count
        Page = 0 : Count = 0
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result <> MsgBoxResult.No Then
            sPrintPre.ShowDialog()
        Else
            If sPrintDia.ShowDialog() = DialogResult.OK Then
                sPrintDoc.Print()
            End If
        End If
    End Sub
End Class
