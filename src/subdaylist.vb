' Shows and prints one day's subdaylist records for the logged-in branch and booth, on a date
' typed into three boxes and a time picked from the vtime list. Load fills the date boxes with
' today. Button1 lists the distinct times for that date and then calls Show_data, which fills
' Grid1 and the ticket totals for the selected time. Changing vtime also reruns Show_data. Button2
' reads the same rows into the PTdata buffer, and sPrintDoc_PrintPage draws that buffer page by
' page using the Page and Count fields.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing.Brushes
Imports System.Drawing.Graphics
Imports SrCardReader

Public Class subdaylist
    ''' <summary>
    ''' Shared by every query path: each handler replaces it with a new connection and closes it in
    ''' Finally, and its Open state is checked first so a handler does nothing while another query
    ''' still holds it.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand

    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String

    Dim Cn As New OdbcConnection

    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim eYesNO As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As DataGridViewCellStyle = New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    Dim YYMMDD As String
    ''' <summary>
    ''' Print buffer: row r (0 to TotalLines-1) holds one record, and columns 0 to 9 hold giftno,
    ''' gift, untick, prestk, adjin, adjout, comeback, beuse, stock and talking in that order.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' TotalLines counts buffered rows, Page is the zero-based page being printed, Count is that
    ''' page's first row index and Lines is rows per page.
    ''' </summary>
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50
    Private Sub subdaylist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Zero-pads each part by prefixing "00" and keeping the last two characters, e.g. 9:05:07
        ' gives "09:05:07"; it is taken once at load, so every printout shows the time the form
        ' opened.
        LogTime = (Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2)) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        ' Same padding gives yyyy-MM-dd, the format YYMMDD is later built in.
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)

        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        yy.Text = Trim(Str(DateAndTime.Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Val drops trailing non-digits and gives 0 for an empty box; Right keeps the last two
        ' characters, so a month of "3" becomes "03" and "123" becomes "23".
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(dd.Text), 2)
        ' Totals restart at zero; Show_data recomputes them.
        ticketin.Text = 0
        cometick.Text = 0
        YYMMDD = yy.Text & "-" & mm.Text & "-" & dd.Text

        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        Try
        Grid1.Rows.Clear()
        vtime.Items.Clear()
        vtime.Text = ""
        ' ODBC parameters are bound by position, so the AddWithValue calls must follow the order
        ' of the ? marks; the names are not used for matching.
        SQL = "Select time from subdaylist where date=? and logbrano=? and booth=? group by time"

        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", YYMMDD)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & "")
        ConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No & "")
        rs = ConnCom.ExecuteReader
        While rs.Read
            vtime.Items.Add(rs("time"))
            ' After the loop vtime.Text holds the last time read, so Show_data shows that group.
            ' If this assignment raises SelectedIndexChanged while Conn is open, Show_data returns
            ' at its guard.
            vtime.Text = rs("time")
        End While
        Finally
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try

        ' Runs after Finally has closed Conn, so Show_data's guard lets it through.
        Show_data()
    End Sub

    Private Sub yy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        ' Accepts only the digits 0 to 9 (codes 48 to 57) and backspace (8); any other key is
        ' cleared so it doesn't reach the box. Pasted text is not filtered, which is why the
        ' buttons normalize with Val and Right.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub mm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub dd_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dd.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(dd.Text), 2)
        YYMMDD = yy.Text & "-" & mm.Text & "-" & dd.Text
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        Try
        ' Same row query as Show_data, limited to the selected time.
        SQL = "Select * from subdaylist where date=? and logbrano=? and booth=? and time=? order by time,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", YYMMDD)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & "")
        ConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No & "")
        ConnCom.Parameters.AddWithValue("@time", vtime.Text)
        rs = ConnCom.ExecuteReader
        ' Paging restarts from the first row for each print run.
        TotalLines = 0
        Page = 0
        Count = 0
        While rs.Read
            PTdata(TotalLines, 0) = rs("giftno")
            PTdata(TotalLines, 1) = rs("gift")
            PTdata(TotalLines, 2) = rs("untick")
            PTdata(TotalLines, 3) = rs("prestk")
            PTdata(TotalLines, 4) = rs("adjin")
            PTdata(TotalLines, 5) = rs("adjout")
            PTdata(TotalLines, 6) = rs("comeback")
            PTdata(TotalLines, 7) = rs("beuse")
            PTdata(TotalLines, 8) = rs("stock")
            PTdata(TotalLines, 9) = rs("talking")

            TotalLines = TotalLines + 1
        End While
        Finally
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
        ' Yes opens the preview, which raises PrintPage itself; No opens the printer dialog, and
        ' cancelling it stops without printing.
        Result = MsgBox(GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog() = DialogResult.OK Then
                sPrintDoc.Print()
            Else
                Exit Sub
            End If
        Else
            sPrintPre.ShowDialog()
        End If
    End Sub

    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim PrFont As New Font("新細明體", 12)
        Dim g As Graphics = e.Graphics

        ' First row of this page, e.g. Page 1 starts at row 50.
        Count = Page * Lines

        RowList = 0
        ' Each page holds up to Lines rows, one line every 20 units down. The header is drawn on
        ' the first pass, while RowList is 0.
        For xx = Count To Count + Lines - 1
            If RowList = 0 Then
                g.DrawString("(" & Text & "-" & YYMMDD & "   " & vtime.Text & ")", PrFont, Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 1
                g.DrawString(GLang(userlogin.Area_Loca, "msgprintdate") & LogDay & " " & LogTime, PrFont, Brushes.Black, 0, 20 * RowList)
                g.DrawString(GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, PrFont, Brushes.Black, 700, 20 * RowList)
                ' Adds 2, leaving a blank line under the print date and page number.
                RowList = RowList + 2
                g.DrawString(GWord(Column1.HeaderText, 1, 8), PrFont, Brushes.Black, 0, 20 * RowList)
                g.DrawString(GWord(Column2.HeaderText, 1, 25), PrFont, Brushes.Black, 100, 20 * RowList)
                g.DrawString(GWord(Column4.HeaderText, 1, 8), PrFont, Brushes.Black, 300, 20 * RowList)
                g.DrawString(GWord(Column5.HeaderText, 1, 8), PrFont, Brushes.Black, 380, 20 * RowList)
                g.DrawString(GWord(Column6.HeaderText, 1, 8), PrFont, Brushes.Black, 460, 20 * RowList)
                g.DrawString(GWord(Column7.HeaderText, 1, 8), PrFont, Brushes.Black, 540, 20 * RowList)
                g.DrawString(GWord(Column8.HeaderText, 1, 8), PrFont, Brushes.Black, 620, 20 * RowList)
                g.DrawString(GWord(Column10.HeaderText, 1, 8), PrFont, Brushes.Black, 700, 20 * RowList)
                ' For area "V", a second header line is drawn from later character ranges of each
                ' header text.
                If userlogin.Area_Loca = "V" Then
                    RowList = RowList + 1
                    g.DrawString(GWord(Column1.HeaderText, 9, 30), PrFont, Brushes.Black, 0, 20 * RowList)
                    g.DrawString(GWord(Column2.HeaderText, 26, 30), PrFont, Brushes.Black, 100, 20 * RowList)
                    g.DrawString(GWord(Column4.HeaderText, 9, 30), PrFont, Brushes.Black, 300, 20 * RowList)
                    g.DrawString(GWord(Column5.HeaderText, 9, 30), PrFont, Brushes.Black, 380, 20 * RowList)
                    g.DrawString(GWord(Column6.HeaderText, 9, 30), PrFont, Brushes.Black, 460, 20 * RowList)
                    g.DrawString(GWord(Column7.HeaderText, 9, 30), PrFont, Brushes.Black, 540, 20 * RowList)
                    g.DrawString(GWord(Column8.HeaderText, 9, 30), PrFont, Brushes.Black, 620, 20 * RowList)
                    g.DrawString(GWord(Column10.HeaderText, 9, 30), PrFont, Brushes.Black, 700, 20 * RowList)
                End If
                RowList = RowList + 1
                g.DrawString("========", PrFont, Brushes.Black, 0, 20 * RowList)
                g.DrawString("======================", PrFont, Brushes.Black, 80, 20 * RowList)
                g.DrawString("========", PrFont, Brushes.Black, 300, 20 * RowList)
                g.DrawString("========", PrFont, Brushes.Black, 380, 20 * RowList)
                g.DrawString("========", PrFont, Brushes.Black, 460, 20 * RowList)
                g.DrawString("========", PrFont, Brushes.Black, 540, 20 * RowList)
                g.DrawString("========", PrFont, Brushes.Black, 620, 20 * RowList)
                g.DrawString("========", PrFont, Brushes.Black, 700, 20 * RowList)
                RowList = RowList + 1
            End If
            ' Stops once the data runs out, so a page with no rows left, or an empty result, still
            ' prints its header.
            If xx >= TotalLines Then Exit For
            g.DrawString(PTdata(xx, 0), PrFont, Brushes.Black, 0, 20 * RowList)
            g.DrawString(PTdata(xx, 1), PrFont, Brushes.Black, 100, 20 * RowList)
            ' Roughly right-aligns numbers by moving right 6 units for each character short of 11,
            ' e.g. "150" prints at 300+(11-3)*6=348.
            g.DrawString(PTdata(xx, 3), PrFont, Brushes.Black, 300 + (11 - Len(Trim(PTdata(xx, 3)))) * 6, 20 * RowList)
            g.DrawString(PTdata(xx, 4), PrFont, Brushes.Black, 380 + (11 - Len(Trim(PTdata(xx, 4)))) * 6, 20 * RowList)
            g.DrawString(PTdata(xx, 5), PrFont, Brushes.Black, 460 + (11 - Len(Trim(PTdata(xx, 5)))) * 6, 20 * RowList)
            g.DrawString(PTdata(xx, 6), PrFont, Brushes.Black, 540 + (11 - Len(Trim(PTdata(xx, 6)))) * 6, 20 * RowList)
            g.DrawString(PTdata(xx, 7), PrFont, Brushes.Black, 620 + (11 - Len(Trim(PTdata(xx, 7)))) * 6, 20 * RowList)
            g.DrawString(PTdata(xx, 9), PrFont, Brushes.Black, 700 + (11 - Len(Trim(PTdata(xx, 9)))) * 6, 20 * RowList)
            RowList = RowList + 1
        Next
        ' With 120 rows: page 0 (Count 0) and page 1 (Count 50) have more pages, and page 2 (Count
        ' 100) is last because 150 is not below 120.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            e.HasMorePages = False
            ' On the last page a rule and the ticket totals go under the final row.
            If RowList <> Lines Then
                g.DrawString(FillChar(150, "-"), PrFont, Brushes.Black, 0, 20 * RowList)
            End If
            RowList = RowList + 1
            ' The totals come from the labels filled by the last Show_data run, not from PTdata.
            g.DrawString("兌換張數:" & ticketin.Text, PrFont, Brushes.Black, 100, 20 * RowList)
            g.DrawString("退回張數:" & cometick.Text, PrFont, Brushes.Black, 410, 20 * RowList)
            ' Resetting Page makes the next preview or print start again at page 1.
            Page = 0
        End If
        PrFont.Dispose()
    End Sub

    Private Sub dd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dd.TextChanged

    End Sub

    Private Sub sPrintPre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sPrintPre.Load
    End Sub

    Private Sub Show_data()
        ' Returns early while another handler still has Conn open.
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(dd.Text), 2)
        ticketin.Text = 0
        cometick.Text = 0
        YYMMDD = yy.Text & "-" & mm.Text & "-" & dd.Text

        ' If the connection can't be opened, the error is shown and the form closes.
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        Grid1.Rows.Clear()

        Try
        SQL = "Select * from subdaylist where date=? and logbrano=? and booth=? and time=? order by time,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", YYMMDD)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & "")
        ConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No & "")
        ConnCom.Parameters.AddWithValue("@time", vtime.Text)
        rs = ConnCom.ExecuteReader
        While rs.Read
            ' Tickets used are summed as beuse times untick over all rows, e.g. (3×10)+(2×5)=40.
            ' The label text is reread with Val on each pass to keep the running total.
            ticketin.Text = Val(ticketin.Text) + rs("beuse") * rs("untick")
            cometick.Text = Val(cometick.Text) + rs("comeback") * rs("untick")
            ' Grid columns follow this order, with time third, unlike PTdata.
            Grid1.Rows.Add(rs("giftno"), rs("gift"), rs("time"), rs("prestk"), rs("adjin"), rs("adjout"), rs("comeback"), rs("beuse"), rs("stock"), rs("talking"))
        End While
        Finally
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
        ' Selects the first cell only when rows were found, since an empty grid has no cell to
        ' select.
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
    End Sub

    Private Sub vtime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vtime.SelectedIndexChanged
        ' Reloads the grid and totals for the newly picked time.
        Show_data()
    End Sub
End Class
