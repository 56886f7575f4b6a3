' Looks up sales records for one branch or supplier code over a date range, totals them, and
' prints the list as a boxed table. When the code box reaches three characters, CHsupp shows the
' matching name. Button1 queries the restock table and fills Grid1 and the total. Button4 resets
' the page state and then previews or prints, and sPrintDoc_PrintPage draws Grid1 45 rows at a
' time. The handlers share Conn, LogDay, Page, Count, RowList and TotalLines, and each query opens
' Conn and closes it again when done.
Imports System.Data.Odbc
Public Class salelist
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    ''' <summary>
    ''' VNGiftStr and MDBStr are copied from userlogin on load, and VNGiftStr is the connection
    ''' string for every query here.
    ''' </summary>
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim eYesNO As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As Microsoft.VisualBasic.MsgBoxResult
    ''' <summary>
    ''' RowList is the vertical print cursor; each unit is 10 drawing units, so RowList 5 draws at y
    ''' = 50.
    ''' </summary>
    Dim RowList As Integer
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    ''' <summary>
    ''' TotalLines holds Grid1's row count, captured by Button4 before printing, and it bounds which
    ''' rows PrintPage draws.
    ''' </summary>
    Dim PTdata(100000, 20) As String, TotalLines As Integer = 0
    ''' <summary>
    ''' Page is the zero-based index of the page being printed; PrintPage advances it and sets it
    ''' back to 0 after the last page.
    ''' </summary>
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    ''' <summary>
    ''' Lines is the number of grid rows per printed page; Count = Page * Lines is the first row of
    ''' the current page.
    ''' </summary>
    Dim Lines As Integer = 45
    Private Sub salelist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        total.Text = 0
        ' Right("00" & n, 2) pads to two digits, so 9:05:03 becomes "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        ' Both the begin and end date boxes start at today, so the first query covers a single
        ' day.
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
    End Sub


    Private Sub compno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles compno.KeyPress
        ' Codes 97–122 are lowercase a–z; subtracting 32 gives the uppercase letter, e.g. "b" (98)
        ' becomes "B" (66).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    Private Sub compno_TextChanged(sender As Object, e As EventArgs) Handles compno.TextChanged
        ' Returns while a connection is open, so text changes made during a lookup or query don't
        ' open a second connection.
        If Conn.State = ConnectionState.Open Then Exit Sub
        ' With fewer than three characters no lookup runs and ecomp keeps its previous text.
        If Len(compno.Text) < 3 Then Exit Sub
        CHsupp()

    End Sub
    Private Sub CHsupp()
        Dim es As Exception
        If Conn.State = ConnectionState.Open Then Exit Sub
        Try
            ' If the connection fails, the message is shown and the whole form closes.
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch es
            MsgBox("無法連線到資料庫:" + es.Message)
            Me.Close()
            Exit Sub
        End Try
        ' A code of exactly two characters is looked up in supp and fills ecomp from column ecomp;
        ' any other length is looked up in branch and fills ecomp from column branch.
        If Len(compno.Text) = 2 Then
            SQL = "select * from supp where compno=? order by compno"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@compno", compno.Text)
            rs = ConnCom.ExecuteReader
            ' Only the first matching row is used; with no match the name box is cleared.
            If rs.Read Then
                ecomp.Text = rs("ecomp")
            Else
                ecomp.Text = ""
            End If
        Else
            SQL = "select * from branch where brano=? order by brano"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@brano", compno.Text)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                ecomp.Text = rs("branch")
            Else
                ecomp.Text = ""
            End If
        End If
        rs.Close()
        Conn.Close()
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Val then Str normalises the year, so "2024x" becomes "2024" and an empty box becomes
        ' "0".
        byy.Text = Trim(Str(Val(byy.Text)))
        ' Right keeps the last two characters, so "3" becomes "03", but "123" becomes "23".
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        ' The date is built as a "yyyy-mm-dd" string and passed as a query parameter.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        total.Text = 0

        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" + ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' BETWEEN includes both end dates, and only rows with ban S or T are fetched, sorted by
        ' date. ODBC placeholders are positional, so the parameters must be added in the order
        ' begin date, end date, code.
        SQL = "Select * from restock where date between ? and ? and compno=? and (ban='S' or ban='T') order by date"
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        ConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        rs = ConnCom.ExecuteReader
        While rs.Read
            Dim tban As String = ""
            ' The running total lives in total.Text as text and is read back with Val on each row,
            ' adding the unrounded unpri × qty (e.g. 12.5 × 3 adds 37.5).
            total.Text = Val(total.Text) + rs("unpri") * rs("qty")
            ' Maps the ban code to a localized label through GLanguage.GLang, and the raw code is
            ' also kept in the grid's eighth column.
            Select Case rs("ban")
                Case "1"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestock")
                Case "5"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestock")
                Case "2"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgcome")
                Case "6"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgcome")
                Case "3"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestticket")
                Case "7"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgrestticket")
                Case "4"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgcometick")
                Case "8"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgcometick")
                Case "S"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgsale")
                Case "T"
                    tban = GLanguage.GLang(userlogin.Area_Loca, "msgtsale")
            End Select
            ' LogDay is reused here as the row's date, so after a query it holds the last row's
            ' date until Button4 stamps it again.
            LogDay = Trim(Str(Year(CDate(rs("date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(rs("date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(CDate(rs("date"))))), 2)
            ' The unit price is shown with 5 decimals and the amount with userlogin.Dig_Qty
            ' decimals.
            Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), FormatNumber(Math.Round(rs("unpri"), 5), 5), rs("qty"), FormatNumber(Math.Round(rs("unpri") * rs("qty"), userlogin.Dig_Qty), userlogin.Dig_Qty), tban, rs("ban"))
        End While
        ' The total is rounded away from zero, so with Dig_Qty = 2 a sum of 10.125 shows as 10.13.
        total.Text = FormatNumber(Math.Round(Val(total.Text), userlogin.Dig_Qty, MidpointRounding.AwayFromZero), userlogin.Dig_Qty)
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub
    Private Sub sPrintDoc_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim prtFont As New Font("新細明體", 10)
        Dim prtFontB As New Font("新細明體", 14)
        Dim pg As Graphics = e.Graphics
        Dim l1 As Integer = 80
        Dim i, ii, j, jj, k, PTN As Integer
        On Error GoTo error1
        ' Count is the first row of this page, so the second page (Page = 1) starts at row 45.
        Count = Page * Lines
        ' Setting RowList to 5 makes the title and header block draw once at the top of every
        ' page.
        RowList = 5
        ' The loop always walks 45 slots; slots at or past TotalLines draw nothing, so on the last
        ' page the closing border follows the final row.
        For i = Count To Count + Lines - 1
            PTN = i
            If RowList = 5 Then
                pg.DrawString("(" & Me.Text & ")", prtFontB, Brushes.Black, 310, 10 * RowList)
                RowList = RowList + 5
                pg.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & ": " & LogDay & " " & LogTime, prtFont, Brushes.Black, 10, 10 * RowList)
                pg.DrawString("銷售期間: " & bYYMMDD & " ~ " & eYYMMDD, prtFont, Brushes.Black, 320, 10 * RowList)
                pg.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, prtFont, Brushes.Black, 730, 10 * RowList)
                RowList = RowList + 2
                pg.DrawString("分店名稱: " & ecomp.Text, prtFont, Brushes.Black, 10, 10 * RowList)
                RowList = RowList + 2
                '**********表頭
                For j = 20 To 630 Step 10
                    pg.DrawString("─", prtFont, Brushes.Black, j + l1, 10 * RowList)
                Next j
                pg.DrawString("┌", prtFont, Brushes.Black, 10 + l1, 10 * RowList)
                pg.DrawString("┬", prtFont, Brushes.Black, 90 + l1, 10 * RowList)
                pg.DrawString("┬", prtFont, Brushes.Black, 160 + l1, 10 * RowList)
                pg.DrawString("┬", prtFont, Brushes.Black, 360 + l1, 10 * RowList)
                pg.DrawString("┬", prtFont, Brushes.Black, 430 + l1, 10 * RowList)
                pg.DrawString("┬", prtFont, Brushes.Black, 500 + l1, 10 * RowList)
                pg.DrawString("┬", prtFont, Brushes.Black, 570 + l1, 10 * RowList)
                pg.DrawString("┐", prtFont, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
                ' Headers come from Grid1 columns 0–6; the ban-code column 7 is not printed.
                pg.DrawString("│" & Grid1.Columns(0).HeaderText, prtFont, Brushes.Black, 10 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Columns(1).HeaderText, prtFont, Brushes.Black, 90 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Columns(2).HeaderText, prtFont, Brushes.Black, 160 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Columns(3).HeaderText, prtFont, Brushes.Black, 360 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Columns(4).HeaderText, prtFont, Brushes.Black, 430 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Columns(5).HeaderText, prtFont, Brushes.Black, 500 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Columns(6).HeaderText, prtFont, Brushes.Black, 570 + l1, 10 * RowList)
                pg.DrawString("│", prtFont, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
                For k = 20 To 630 Step 10
                    pg.DrawString("─", prtFont, Brushes.Black, k + l1, 10 * RowList)
                Next k
                pg.DrawString("├", prtFont, Brushes.Black, 10 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 90 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 160 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 360 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 430 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 500 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 570 + l1, 10 * RowList)
                pg.DrawString("┤", prtFont, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
            End If
            If i < TotalLines Then
                pg.DrawString("│" & Grid1.Rows.Item(i).Cells(0).Value, prtFont, Brushes.Black, 10 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Rows.Item(i).Cells(1).Value, prtFont, Brushes.Black, 90 + l1, 10 * RowList)
                ' The gift name is cut to 11 characters to fit its 200-unit column.
                pg.DrawString("│" & Microsoft.VisualBasic.Left(Grid1.Rows.Item(i).Cells(2).Value, 11), prtFont, Brushes.Black, 160 + l1, 10 * RowList)
                ' The unit price, already formatted to 5 decimals in the grid, is read back with
                ' CDbl and printed rounded to 3.
                pg.DrawString("│" & Math.Round(CDbl(Grid1.Rows.Item(i).Cells(3).Value), 3), prtFont, Brushes.Black, 360 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Rows.Item(i).Cells(4).Value, prtFont, Brushes.Black, 430 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Rows.Item(i).Cells(5).Value, prtFont, Brushes.Black, 500 + l1, 10 * RowList)
                pg.DrawString("│" & Grid1.Rows.Item(i).Cells(6).Value, prtFont, Brushes.Black, 570 + l1, 10 * RowList)
                pg.DrawString("│", prtFont, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
                ' Each data row is followed by a separator line, so one row takes two RowList
                ' units. A full page ends with RowList 17 + 90 = 107, which puts the bottom border
                ' at y = 1070.
                For jj = 20 To 630 Step 10
                    pg.DrawString("─", prtFont, Brushes.Black, jj + l1, 10 * RowList)
                Next jj
                pg.DrawString("├", prtFont, Brushes.Black, 10 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 90 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 160 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 360 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 430 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 500 + l1, 10 * RowList)
                pg.DrawString("┼", prtFont, Brushes.Black, 570 + l1, 10 * RowList)
                pg.DrawString("┤", prtFont, Brushes.Black, 640 + l1, 10 * RowList)
                RowList = RowList + 1
            End If
        Next i
        For ii = 20 To 630 Step 10
            pg.DrawString("─", prtFont, Brushes.Black, ii + l1, 10 * RowList)
        Next ii
        pg.DrawString("└", prtFont, Brushes.Black, 10 + l1, 10 * RowList)
        pg.DrawString("┴", prtFont, Brushes.Black, 90 + l1, 10 * RowList)
        pg.DrawString("┴", prtFont, Brushes.Black, 160 + l1, 10 * RowList)
        pg.DrawString("┴", prtFont, Brushes.Black, 360 + l1, 10 * RowList)
        pg.DrawString("┴", prtFont, Brushes.Black, 430 + l1, 10 * RowList)
        pg.DrawString("┴", prtFont, Brushes.Black, 500 + l1, 10 * RowList)
        pg.DrawString("┴", prtFont, Brushes.Black, 570 + l1, 10 * RowList)
        pg.DrawString("┘", prtFont, Brushes.Black, 640 + l1, 10 * RowList)

        ' More pages follow while rows remain. With 100 rows: page 0 (0+45<100) and page 1
        ' (45+45<100) continue, and page 2 prints rows 90–99 plus the totals.
        If (Count + Lines) < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            ' The total and signature line appear only on the final page.
            RowList = RowList + 2
            pg.DrawString("銷售總合: " & total.Text, prtFont, Brushes.Black, 500, 10 * RowList)
            RowList = RowList + 2
            pg.DrawString("區主管 :                                           主管 :                                               制表", prtFont, Brushes.Black, 100, 10 * RowList)
            e.HasMorePages = False
            ' Resetting Page lets a later print or preview start again from the first page.
            Page = 0
        End If
        prtFont.Dispose()
        prtFontB.Dispose()
        Return
error1:
        ' On any drawing error, shows the error with the row index PTN and TotalLines in the
        ' title. HasMorePages keeps its default of False, so printing stops after this page.
        MsgBox(Err.Number & Err.Description, , "error" & PTN & " " & TotalLines)
        prtFont.Dispose()
        prtFontB.Dispose()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Captures the row count at print time, and resets Page and Count so each print starts at
        ' the first page.
        TotalLines = Grid1.Rows.Count
        Page = 0
        Count = 0
        ' The print time and date are stamped again because Button1 overwrote LogDay with row
        ' dates.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        ' Answering No goes to the printer dialog and prints directly, while Yes opens the preview
        ' dialog sPrintPre.
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
    End Sub
End Class
