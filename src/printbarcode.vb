' Loads gift records from ODBC, SqlClient and OleDb sources into Grid1, lets the user set a
' per-row copy count in column 7, and sends labels to a GodexPrinter or lays the rows out on
' printed sheets and Excel workbooks. Load must run first: it sets the connection strings, reads
' the printer port into cbPrinter and fills the grid with today's records. Every ODBC loader
' reuses the shared Conn, and its Open state serves as a busy flag because the read loops call
' DoEvents and other buttons can fire mid-load. The sheet printers share PTdata, TotalLines, Page,
' Count, Lines, RowList and RowToTal between the button that fills the buffer and the PrintPage
' handler that pages through it.
Imports System.Xml.Serialization
Imports System.Data.Odbc
Imports System.Data.OleDb
Public Class printbarcode
    ''' <summary>
    ''' Shared ODBC connection that each loader replaces with a new one, opens and closes again at
    ''' the end. The loaders check Conn.State first and return at once while it is still open, so a
    ''' second query cannot start during another's DoEvents loop.
    ''' </summary>
    Dim Conn As New Odbc.OdbcConnection
    Dim ConnCom As Odbc.OdbcCommand
    ''' <summary>
    ''' rs is the outer reader; Button3 and Button15 open rs1 for a per-row mgift lookup on the same
    ''' Conn while rs stays open.
    ''' </summary>
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader
    ''' <summary>
    ''' VNGiftStr is the ODBC string for the mgift, restock and curr tables; MDBStr is the OleDb
    ''' string for the source holding the comports table. Load copies both from userlogin.
    ''' </summary>
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    ''' <summary>
    ''' SqlClient connection to the pt1 table, built from MISgiftStr and used only by Button1 and
    ''' Button9.
    ''' </summary>
    Dim MISConn As New SqlClient.SqlConnection
    Dim MISGiftConCom As SqlClient.SqlCommand
    Dim MISGiftRs As SqlClient.SqlDataReader
    Dim MISgiftStr As String
    Dim MIS2Conn As New SqlClient.SqlConnection
    Dim MIS2GiftConCom As SqlClient.SqlCommand
    Dim MIS2GiftRs As SqlClient.SqlDataReader
    Dim barFN As New Font("CODE 3of9", 25, FontStyle.Regular)
    ''' <summary>
    ''' cbPrinter is the port name that Load reads from comports.barcode and hands to every
    ''' GP.openport call. PressSTOP is set by Button4 and polled before each label in the label
    ''' loops.
    ''' </summary>
    Dim SQL As String, LogTime As String, LogDay As String, eYesNO, cbPrinter As String, PressSTOP As Boolean
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    ''' <summary>
    ''' RowList is the vertical offset within the page being drawn and is reset at the start of each
    ''' page. RowToTal counts entries drawn across all pages and is reset only when a job ends.
    ''' </summary>
    Dim RowStyle As New DataGridViewCellStyle, NewRow As Boolean, Result As MsgBoxResult, RowList, RowToTal As Integer
    ''' <summary>
    ''' Print buffer of up to 100001 entries by 4 slots, filled by Button16 or Button18; TotalLines
    ''' is the number of entries filled. Page is the zero-based page index, Count is the first entry
    ''' index on the current page and Lines is the number of entries per page.
    ''' </summary>
    Dim PTdata(100000, 3) As String, TotalLines As Integer = 0, Page As Integer = 0, Count As Integer = 0, Lines As Integer = 50
    ''' <summary>
    ''' Chooses the UI culture and gives the date boxes today's values, reads the label printer
    ''' port, then lists today's mgift rows for the user's branch. When the language is C, it also
    ''' converts the form texts to Simplified Chinese.
    ''' </summary>
    Private Sub printbarcode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Picks the UI culture from the area code. Only the four listed codes assign CI.
        Select Case userlogin.Area_Loca
            Case "T"
                CI = New Globalization.CultureInfo("zh-TW")
            Case "C"
                CI = New Globalization.CultureInfo("zh-CN")
            Case "V"
                CI = New Globalization.CultureInfo("vi")
            Case "E"
                CI = New Globalization.CultureInfo("en-US")
        End Select
        System.Threading.Thread.CurrentThread.CurrentUICulture = CI

        ' Each part is zero-padded to two digits. Hour 9 gives Str " 9", which trims to "9"; "00"
        ' & "9" is "009", and Right 2 yields "09". LogTime ends up as, for example, "09:05:07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' Builds today as yyyy-MM-dd, for example 2024-03-05. It becomes the @date parameter of
        ' the first mgift query below.
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        MISgiftStr = userlogin.SQLGift_STR
        If userlogin.Area_Loca = "T" Then
            Button18.Visible = False
        End If
        ' Gives the date boxes their defaults. Button3 reads them as the restock date, and
        ' Button15 reads them to build the curr lookup key.
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' A failure here closes the form and leaves the method, so none of the later queries run
        ' without a connection.
        Try
            MDBConn = New OleDbConnection(MDBStr)
            MDBConn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Only the first comports row is read. If the table is empty, cbPrinter stays unset.
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            cbPrinter = Mrs("barcode")
        End If
        Mrs.Close()
        MDBConn.Close()
        ' Excel export is disabled while the grid is being filled and is re-enabled once loading
        ' finishes.
        Button10.Enabled = False
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' ODBC binds ? placeholders by position, so the parameter names below are ignored. The
        ' AddWithValue calls must stay in the same order as the placeholders.
        SQL = "Select * from mgift where date=? and logbrano=? order by giftno"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", LogDay)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            ' Overwrites LogDay with each row's own date, reformatted to yyyy-MM-dd. After the
            ' loop it holds the last row's date rather than today.
            LogDay = Trim(Str(Year(CDate(rs("date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(rs("date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(rs("date"))))), 2)
            ' Grid column layout used throughout: 0 date, 1 giftno, 2 gift, 3 memo, 4 unit, 5
            ' untick, and 6 and 7 both talking. Column 7 is the editable copy count; column 6
            ' keeps the loaded value.
            Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), rs("memo"), rs("unit"), rs("untick"), rs("talking"), rs("talking"))
        End While
        rs.Close()
        Conn.Close()
        ' Selecting the first cell gives CurrentRow a row, which Button6 reads.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button10.Enabled = True
        ' LCID 2052 is Simplified Chinese. Labels and buttons are converted directly, while
        ' container-type controls are passed to vgift_lib.exChangSimpLe.
        If userlogin.Lang_X = "C" Then
            Dim i As Integer = 0
            Text = StrConv(Text, VbStrConv.SimplifiedChinese, 2052)
            ' The loop variable is not used. The counter i indexes Me.Controls in step with the
            ' For Each, so every top-level control is visited once.
            For Each Control As Object In Controls
                If TypeOf Me.Controls(i) Is Label Then
                    Me.Controls(i).Text = StrConv(Me.Controls(i).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(i) Is Button Then
                    Me.Controls(i).Text = StrConv(Me.Controls(i).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(i) Is GroupBox Then
                    vgift_lib.exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is Panel Then
                    vgift_lib.exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is MenuStrip Then
                    vgift_lib.exChangSimpLe(Me.Controls(i))
                End If
                If TypeOf Me.Controls(i) Is DataGridView Then
                    vgift_lib.exChangSimpLe(Me.Controls(i))
                End If
                i += 1
            Next
            ' Column header text is not part of Controls, so the headers are converted separately.
            For i = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(i).HeaderText = StrConv(Grid1.Columns(i).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Prints labels for the current row only, sending as many copies as its column 7 holds.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim GP As New EZWeb.GodexPrinter
        If Grid1.Rows.Count = 0 Then Exit Sub
        Dim PrintStr, BarStr, GiftStr As String
        Dim Cp, BarLen, I, J, Pos As Integer, M50, Star, End1 As Boolean
        PressSTOP = False
        ' PrintStr ends up holding the last font name assigned, and that is the value ecTextOutR
        ' receives.
        PrintStr = New String(Chr(0), 100)
        PrintStr = "微軟正黑體"
        PrintStr = "新細明體"
        PrintStr = "標楷體"
        ' Each job opens the port and begins the job before any command is sent, then ends the job
        ' and closes the port after the loop.
        GP.openport(cbPrinter)
        GP.beginjob(25, 7, 6, 0, 3, 0)
        ' Column 2 (gift) is printed as the text line, column 1 (giftno) goes into the barcode
        ' command and the upper text, and column 5 is the number shown with " 張".
        BarStr = Grid1.CurrentRow.Cells(2).Value
        GiftStr = Grid1.CurrentRow.Cells(1).Value
        BarLen = Grid1.CurrentRow.Cells(5).Value
        ' A copy count of 0 skips the loop, so the job opens and closes without sending a label.
        Cp = Grid1.CurrentRow.Cells(7).Value

        For I = 1 To Cp
            ' DoEvents lets a Button4 click run and set PressSTOP, which is checked before each
            ' label is built.
            Application.DoEvents()
            If PressSTOP = True Then Exit For
            GP.sendcommand("^H18" + vbCrLf)
            GP.sendcommand("^S2" & vbCrLf)
            GP.sendcommand("^R100" + vbCrLf)
            GP.sendcommand("^P1" + vbCrLf)
            GP.sendcommand("^W60" + vbCrLf)
            GP.sendcommand("^L" + vbCrLf)
            ' GiftStr is appended after the fixed parameters of the barcode command and closed
            ' with CRLF.
            GP.sendcommand("BA,45,15,1,4,60,0,0," + GiftStr + vbCrLf)
            GP.ecTextOutR(73, 80, 30, PrintStr, GiftStr, 30, 70, 0)
            M50 = False
            ' M50 becomes true when BarStr contains any character from 65 ("A") to 90 ("Z"). "PEN
            ' 12" then prints at size 15 and "12345" at size 20. Lowercase letters such as "pen"
            ' (112 and up) do not count.
            For J = 1 To Len(BarStr)
                If Asc(Mid(BarStr, J, 1)) >= Asc("A") And Asc(Mid(BarStr, J, 1)) <= 90 Then
                    M50 = True
                    Exit For
                End If
            Next
            If M50 = True Then
                GP.ecTextOutR(30, 115, 30, PrintStr, BarStr, 15, 70, 0)
            Else
                GP.ecTextOutR(30, 115, 30, PrintStr, BarStr, 20, 70, 0)
            End If
            ' Centres the count in a 12-character field of 12-unit steps. For BarLen 150,
            ' Len("150") is 3, Int(9/2) is 4, so the text starts at x = 30 + 48 = 78.
            Pos = Int((12 - Len(Trim(Str(BarLen)))) / 2)
            GP.ecTextOutR(30 + Pos * 12, 155, 30, PrintStr, Trim(Str(BarLen)) & " 張", 30, 70, 0)

            ' Each copy repeats the full setup-and-content sequence, and this line closes it.
            GP.sendcommand(vbCrLf & "E" & vbCrLf)
        Next
        GP.endjob()
        GP.closeport()
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), , GLanguage.GLang(userlogin.Area_Loca, "msgend"))

    End Sub

    ''' <summary>
    ''' Double-clicking opens the overlay editor, but only for column 7, the copy count.
    ''' </summary>
    Private Sub Grid1_DoubleClick(sender As Object, e As EventArgs) Handles Grid1.DoubleClick
        Dim CellRectangle As Rectangle, X, Y As Integer
        If Grid1.Rows.Count = 0 Then Exit Sub
        If TextBox1.Visible = False And Grid1.CurrentCell.ColumnIndex = 7 And Grid1.CurrentCell.RowIndex >= 0 Then
            ' The display rectangle is relative to the grid. Adding Grid1.Left and Grid1.Top
            ' places TextBox1 over the cell in the grid's parent coordinates.
            CellRectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            X = CellRectangle.Left + Grid1.Left
            CellRectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            Y = CellRectangle.Top + Grid1.Top
            ' Disabling the grid keeps CurrentCell fixed until TextBox1_KeyPress commits the value
            ' with Enter and re-enables it.
            Grid1.Enabled = False
            TextBox1.Visible = True
            TextBox1.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            TextBox1.Top = Y
            TextBox1.Left = X
            TextBox1.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            TextBox1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter commits the edit through Val: "007" becomes 7 and is stored as "7", and an empty box
    ''' stores 0. The value goes back into the cell the editor was opened on.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TextBox1.Text = Val(TextBox1.Text)
            Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
            TextBox1.Visible = False
            Grid1.Enabled = True
            Grid1.Focus()
            Exit Sub
        End If
        ' In column 7, only digits (48 to 57) and Backspace (8) get through. Any other key is
        ' replaced by Chr(0), so it is never typed.
        If Grid1.CurrentCell.ColumnIndex = 7 Then
            If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
            Else
                e.KeyChar = Chr(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns focus to the editor while it is visible. Together with the disabled grid, this means
    ''' Enter is the only way out of an edit.
    ''' </summary>
    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Visible = True Then TextBox1.Focus()
    End Sub

    Private Sub Grid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub
    ''' <summary>
    ''' Prints labels for every grid row in order, using each row's column 7 as its copy count.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim GP As New EZWeb.GodexPrinter
        If Grid1.Rows.Count = 0 Then Exit Sub
        Dim PrintStr, BarStr, GiftStr As String
        Dim Cp, BarLen, I, J, K, Pos As Integer, M50, Star, End1 As Boolean
        PressSTOP = False
        PrintStr = New String(Chr(0), 100)
        PrintStr = "Arial"
        PrintStr = "新細明體"
        PrintStr = "標楷體"
        GP.openport(cbPrinter)
        GP.beginjob(25, 7, 6, 0, 3, 0)
        ' Stop only leaves the inner loop. PressSTOP stays true, though, so each remaining row's
        ' inner loop exits on its first pass and no further labels are sent.
        For J = 0 To Grid1.Rows.Count - 1
            GiftStr = Grid1.Rows(J).Cells(1).Value
            BarStr = Grid1.Rows(J).Cells(2).Value
            BarLen = Grid1.Rows(J).Cells(5).Value
            Cp = Grid1.Rows(J).Cells(7).Value

            For I = 1 To Cp
                Application.DoEvents()
                If PressSTOP = True Then Exit For
                GP.sendcommand("^H18" + vbCrLf)
                GP.sendcommand("^S2" & vbCrLf)
                GP.sendcommand("^R100" + vbCrLf)
                GP.sendcommand("^P1" + vbCrLf)
                GP.sendcommand("^W60" + vbCrLf)
                GP.sendcommand("^L" + vbCrLf)
                GP.sendcommand("BA,45,15,1,4,60,0,0," + GiftStr + vbCrLf)
                GP.ecTextOutR(73, 80, 30, PrintStr, GiftStr, 30, 70, 0)
                M50 = False
                For K = 1 To Len(BarStr)
                    If Asc(Mid(BarStr, K, 1)) >= Asc("A") And Asc(Mid(BarStr, K, 1)) <= 90 Then
                        M50 = True
                        Exit For
                    End If
                Next
                If M50 = True Then
                    GP.ecTextOutR(30, 115, 30, PrintStr, BarStr, 15, 70, 0)
                Else
                    GP.ecTextOutR(30, 115, 30, PrintStr, BarStr, 20, 70, 0)
                End If
                Pos = Int((12 - Len(Trim(Str(BarLen)))) / 2)
                GP.ecTextOutR(30 + Pos * 12, 155, 30, PrintStr, Trim(Str(BarLen)) & " 張", 30, 70, 0)

                GP.sendcommand(vbCrLf & "E" & vbCrLf)
            Next
        Next
        GP.endjob()
        GP.closeport()
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), , GLanguage.GLang(userlogin.Area_Loca, "msgend"))

    End Sub

    ''' <summary>
    ''' Only sets the flag. The print loops see it on their next DoEvents pass.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles button4.Click
        PressSTOP = True
    End Sub

    ''' <summary>
    ''' Looks up one exact giftno and inserts it at row 0 without clearing the grid, so repeated
    ''' lookups stack at the top. If nothing matches, the grid is left as it was.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim wkGiftNo, SQLGRowcount As String
        ' Returns if another ODBC load still holds Conn open.
        If Conn.State = ConnectionState.Open Then Exit Sub
        wkGiftNo = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"), GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"))
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "Select * from mgift where giftno=? and logbrano=? order by giftno"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@giftno", wkGiftNo)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        If rs.Read Then
            LogDay = Trim(Str(Year(CDate(rs("date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(rs("date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(rs("date"))))), 2)
            Grid1.Rows.Insert(0, LogDay, rs("giftno"), rs("gift"), rs("memo"), rs("unit"), rs("untick"), rs("talking"), rs("talking"))
        End If
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Removes the row under the current cell. The check avoids touching CurrentCell on an empty
    ''' grid.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        '刪除列 
        If Grid1.Rows.Count > 0 Then
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Prefix search on giftno that replaces the grid contents. Export stays disabled until the
    ''' list is complete.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Button10.Enabled = False
        Dim wkGiftNo, SQLGRowcount As String
        If Conn.State = ConnectionState.Open Then Exit Sub
        wkGiftNo = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"), GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"))
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "Select * from mgift where giftno like ? and logbrano=? order by giftno"
        Grid1.RowCount = 0
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ' The input gets "%" appended, so "AB" matches every giftno starting with AB. An empty
        ' input becomes "%" and lists every giftno for the branch.
        ConnCom.Parameters.AddWithValue("@giftno", wkGiftNo & "%")
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            Application.DoEvents()
            LogDay = Trim(Str(Year(CDate(rs("date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(rs("date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(rs("date"))))), 2)
            Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), rs("memo"), rs("unit"), rs("untick"), rs("talking"), rs("talking"))
        End While
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button10.Enabled = True
    End Sub

    ''' <summary>
    ''' Lists restock rows with ban '1' for the date in yy/mm/dd, optionally narrowed to one compno,
    ''' with details taken from mgift.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim wkGiftNo, SQLGRowcount As String
        If Conn.State = ConnectionState.Open Then Exit Sub
        Button10.Enabled = False
        ' Normalises the date boxes. "2024" stays "2024", and an mm of "3" becomes " 3", then "3",
        ' then "03", so the parameter reads 2024-03-05.
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(mm.Text)), 2)
        dd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(dd.Text)), 2)
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        compno.Text = Trim(compno.Text)
        ' The two query forms differ by one placeholder. @compno is added only when compno is
        ' non-empty, so the parameter count always matches the query.
        If compno.Text = "" Then
            SQL = "Select * from restock where date=? and logbrano=? and ban='1' order by giftno"
        Else
            SQL = "Select * from restock where date=? and logbrano=? and ban='1' and compno=? order by giftno"
        End If

        Grid1.RowCount = 0
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", yy.Text & "-" & mm.Text & "-" & dd.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        If compno.Text <> "" Then ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            Application.DoEvents()
            LogDay = Trim(Str(Year(CDate(rs("date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(rs("date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(rs("date"))))), 2)
            ' For each restock row, mgift is queried by giftno. Rows with no mgift match are
            ' skipped, and restock qty fills both count columns.
            SQL = "Select * from mgift where giftno=? and logbrano=? order by giftno"
            ConnCom = New Odbc.OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@giftno", rs("giftno").ToString())
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs1 = ConnCom.ExecuteReader()
            If rs1.Read Then
                Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), rs1("memo"), rs1("unit"), rs1("untick"), rs("qty"), rs("qty"))
            End If
            rs1.Close()
        End While
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button10.Enabled = True
    End Sub

    ''' <summary>
    ''' Prefix search on pt1 rows whose del is 'N', through SqlClient. The input is uppercased and
    ''' must be at least 2 characters long.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim wkGiftNo, SQLGRowcount As String
        Button10.Enabled = False
        If Conn.State = ConnectionState.Open Then Exit Sub
        wkGiftNo = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"), GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"))
        ' Cancelling the InputBox returns an empty string, which fails the length test and
        ' re-enables export.
        If Len(wkGiftNo) < 2 Then
            Button10.Enabled = True
            Exit Sub
        End If
        ' From here on, any runtime error jumps to L0. L0 closes MISConn if it is open, shows the
        ' error number and text, and re-enables export.
        On Error GoTo L0
        MISConn = New SqlClient.SqlConnection(MISgiftStr)
        MISConn.Open()
        SQL = "select *  from pt1 where  del='N' and GIFTNO like @giftno order by GIFTNO"
        Grid1.RowCount = 0
        MISGiftConCom = New SqlClient.SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@giftno", UCase(wkGiftNo) & "%")
        MISGiftRs = MISGiftConCom.ExecuteReader()
        Do While MISGiftRs.Read
            Application.DoEvents()
            LogDay = Trim(Str(Year(CDate(MISGiftRs("pt1date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(MISGiftRs("pt1date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(MISGiftRs("pt1date"))))), 2)
            ' pt1 rows come in with both count columns set to 0. Nothing prints for them until a
            ' count is typed into column 7.
            Grid1.Rows.Add(LogDay, MISGiftRs("giftno"), MISGiftRs("gift"), MISGiftRs("model"), MISGiftRs("unit"), MISGiftRs("point"), 0, 0)
        Loop
        MISGiftRs.Close()
        MISConn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button10.Enabled = True
        Exit Sub
L0:
        If MISConn.State = ConnectionState.Open Then MISConn.Close()
        MsgBox(Err.Number & Err.Description, , "error")
        Button10.Enabled = True
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Adds one pt1 row by exact giftno, appending to the current list. Only inputs exactly 8
    ''' characters long are searched.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim wkGiftNo, SQLGRowcount As String
        If Conn.State = ConnectionState.Open Then Exit Sub
        wkGiftNo = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"), GLanguage.GLang(userlogin.Area_Loca, "msgseekbarcode"))
        ' A cancelled or wrongly sized entry returns before any connection is made.
        If Not Len(wkGiftNo) = 8 Then Exit Sub
        On Error GoTo L0
        MISConn = New SqlClient.SqlConnection(MISgiftStr)
        MISConn.Open()
        SQL = "select *  from pt1 where  del='N' and GIFTNO=@giftno"
        MISGiftConCom = New SqlClient.SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@giftno", UCase(wkGiftNo))
        MISGiftRs = MISGiftConCom.ExecuteReader()
        If MISGiftRs.Read Then
            LogDay = Trim(Str(Year(CDate(MISGiftRs("pt1date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(MISGiftRs("pt1date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(MISGiftRs("pt1date"))))), 2)
            ' Unlike Button1, column 7 starts at 1, so the added row prints once without further
            ' editing.
            Grid1.Rows.Add(LogDay, MISGiftRs("giftno"), MISGiftRs("gift"), MISGiftRs("model"), MISGiftRs("unit"), MISGiftRs("point"), 0, 1)
        End If
        MISGiftRs.Close()
        MISConn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Exit Sub
L0:
        If MISConn.State = ConnectionState.Open Then MISConn.Close()
        MsgBox(Err.Number & Err.Description, , "error")

    End Sub

    ''' <summary>
    ''' Exports the grid to a new Excel workbook through late-bound COM, with the application kept
    ''' visible while the cells are written.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim EXP As Object
        Dim EXPWB As Object
        Dim J, K As Integer
        Dim I As Integer
        If Grid1.Rows.Count = 0 Then Exit Sub
        On Error GoTo L0
        EXP = CreateObject("excel.application")

        EXP.Visible = True
        EXP.workbooks.Add()
        Button10.Enabled = False
        EXP.ActiveWorkbook.Saved = True
        EXP.Sheets(1).Select()
        EXP.Columns("A").Select()
        EXP.selection.columnwidth = 10
        EXP.selection.HorizontalAlignment = -4131
        ' The "@" number format stores cells as text, so values such as "0012" keep their leading
        ' zeros.
        EXP.selection.NumberFormatLocal = "@"
        EXP.Columns("B").Select()
        EXP.selection.columnwidth = 20
        EXP.selection.HorizontalAlignment = -4131
        EXP.selection.NumberFormatLocal = "@"
        EXP.Columns("C").Select()
        EXP.selection.columnwidth = 10
        EXP.selection.HorizontalAlignment = -4131
        EXP.selection.NumberFormatLocal = "@"
        EXP.Columns("D").Select()
        EXP.selection.HorizontalAlignment = -4152
        EXP.selection.columnwidth = 30
        EXP.selection.NumberFormatLocal = "@"
        EXP.Columns("E").Select()
        EXP.selection.HorizontalAlignment = -4152
        EXP.selection.columnwidth = 10
        EXP.selection.NumberFormatLocal = "@"

        EXP.Columns("F").Select()
        EXP.selection.HorizontalAlignment = -4152
        EXP.selection.columnwidth = 10
        EXP.selection.NumberFormatLocal = "@"

        EXP.Columns("G").Select()
        EXP.selection.HorizontalAlignment = -4152
        EXP.selection.columnwidth = 10
        EXP.selection.NumberFormatLocal = "@"

        ' Headers fill row 1, and grid row J goes to sheet row J + 2, so grid row 0 lands on row
        ' 2.
        For K = 0 To Grid1.ColumnCount - 1
            EXP.Cells(1, K + 1).Value = Grid1.Columns(K).HeaderText
            Application.DoEvents()
        Next
        For J = 0 To Grid1.Rows.Count - 1
            For I = 0 To Grid1.ColumnCount - 1
                EXP.Cells(J + 2, I + 1).Value = Grid1.Rows(J).Cells(I).Value
                Application.DoEvents()
            Next
        Next
        MsgBox("匯出完成", , "Done")
        Button10.Enabled = True
        Exit Sub
L0:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
        Button10.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets every row's copy count to 0. A later Button5 run then sends nothing until counts are
    ''' entered.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim I As Integer
        If Grid1.Rows.Count = 0 Then Exit Sub
        For I = 0 To Grid1.Rows.Count - 1
            Grid1.Rows(I).Cells(7).Value = 0
        Next
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Uppercases a to z as they are typed: 'a' is 97, minus 32 gives 65, which is 'A'.
    ''' </summary>
    Private Sub compno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles compno.KeyPress
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub compno_TextChanged(sender As Object, e As EventArgs) Handles compno.TextChanged

    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        '關閉指定 
        Panel1.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the manual-label panel with empty text, a note2 value of 0 and a quantity of 1.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ''指定開啟
        Panel1.Visible = True
        pgiftno.Text = ""
        note1.Text = ""
        note2.Text = 0
        pqty.Text = 1
    End Sub

    ''' <summary>
    ''' Prints labels from the panel fields instead of the grid. pgiftno supplies the barcode and
    ''' upper text, note1 the middle line and note2 the count.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ''Panel列印
        Dim GP As New EZWeb.GodexPrinter
        If pgiftno.Text = "" Then Exit Sub
        Dim PrintStr, BarStr As String
        Dim Cp, BarLen, I, J As Integer, M50, Star, End1 As Boolean
        PressSTOP = False
        PrintStr = New String(Chr(0), 100)
        PrintStr = "微軟正黑體"
        PrintStr = "標楷體"
        GP.openport(cbPrinter)
        GP.beginjob(25, 7, 6, 0, 3, 0)
        ' Val makes an empty or non-numeric quantity 0, and then no label is sent.
        For J = 1 To Val(pqty.Text)
            Application.DoEvents()
            If PressSTOP = True Then Exit For
            GP.sendcommand("^H18" + vbCrLf)
            GP.sendcommand("^S2" & vbCrLf)
            GP.sendcommand("^R100" + vbCrLf)
            GP.sendcommand("^P1" + vbCrLf)
            GP.sendcommand("^W60" + vbCrLf)
            GP.sendcommand("^L" + vbCrLf)
            GP.sendcommand("BA,45,15,1,4,60,0,0," + pgiftno.Text + vbCrLf)
            GP.ecTextOutR(73, 80, 30, PrintStr, pgiftno.Text, 30, 70, 0)
            M50 = False
            For I = 1 To Len(note1.Text)
                If Asc(Mid(note1.Text, I, 1)) >= Asc("A") And Asc(Mid(note1.Text, I, 1)) <= 90 Then
                    M50 = True
                    Exit For
                End If
            Next
            If M50 = True Then
                GP.ecTextOutR(30, 115, 30, PrintStr, note1.Text, 15, 70, 0)
            Else
                GP.ecTextOutR(30, 115, 30, PrintStr, note1.Text, 20, 70, 0)
            End If
            ' BarLen is reused here as the centring offset, taken from the trimmed text length. A
            ' note2 of "5" gives Int(11/2), which is 5, so x = 30 + 60 = 90.
            BarLen = Int((12 - Len(Trim(note2.Text))) / 2)
            GP.ecTextOutR(30 + BarLen * 12, 155, 30, PrintStr, Trim(Str(Val(note2.Text))) & " 張", 30, 70, 0)
            GP.sendcommand(vbCrLf & "E" & vbCrLf)
        Next
        GP.endjob()
        GP.closeport()
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), , GLanguage.GLang(userlogin.Area_Loca, "msgend"))

    End Sub

    ''' <summary>
    ''' Enter on a column 7 cell opens the same overlay editor as a double-click.
    ''' </summary>
    Private Sub Grid1_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid1.KeyDown
        Dim CellRectangle As Rectangle, X, Y As Integer
        If e.KeyCode = Keys.Enter Then
            ' Marking Enter handled stops the grid from moving to the next row before the editor
            ' is placed.
            e.Handled = True
            If Grid1.Rows.Count = 0 Then Exit Sub
            If TextBox1.Visible = False And Grid1.CurrentCell.ColumnIndex = 7 And Grid1.CurrentCell.RowIndex >= 0 Then
                CellRectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
                X = CellRectangle.Left + Grid1.Left
                CellRectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
                Y = CellRectangle.Top + Grid1.Top
                Grid1.Enabled = False
                TextBox1.Visible = True
                TextBox1.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
                TextBox1.Top = Y
                TextBox1.Left = X
                TextBox1.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub Grid1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Grid1.KeyPress
    End Sub

    ''' <summary>
    ''' Finds this month's last document number for the branch, asks for a document number and lists
    ''' that document's restock rows with mgift details.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim LastFloatNo, SQLFloatno As String
        LastFloatNo = ""
        If Conn.State = ConnectionState.Open Then Exit Sub
        Button15.Enabled = False
        Conn = New Odbc.OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "select * from curr where logbrano=? and ban='1' and tfloat=? order by logbrano,ban,tfloat;"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ' The key is the last two digits of the year plus the month: yy "2024" and mm "03" give
        ' "2403".
        ConnCom.Parameters.AddWithValue("@tfloat", Microsoft.VisualBasic.Right(yy.Text, 2) & mm.Text)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            ' A currno of 57 is padded to "0057", so the default offered is "24030057".
            LastFloatNo = Microsoft.VisualBasic.Right(yy.Text, 2) & mm.Text & Microsoft.VisualBasic.Right("0000" & Trim(Str(rs("currno"))), 4)
        End If
        rs.Close()
        ' The InputBox is prefilled with the default built above, or with an empty string when no
        ' curr row matched.
        SQLFloatno = InputBox("輸入單據編號", "依單據編號列印", LastFloatNo)
        SQL = "Select * from restock where floatno=? and logbrano=? and ban='1' order by giftno"
        Grid1.RowCount = 0
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@floatno", SQLFloatno)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            Application.DoEvents()
            LogDay = Trim(Str(Year(CDate(rs("date"))))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(CDate(rs("date"))))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(CDate(rs("date"))))), 2)
            SQL = "Select * from mgift where giftno=? and logbrano=? order by giftno"
            ConnCom = New Odbc.OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@giftno", rs("giftno").ToString())
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs1 = ConnCom.ExecuteReader()
            If rs1.Read Then
                Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), rs1("memo"), rs1("unit"), rs1("untick"), rs("qty"), rs("qty"))
            End If
            rs1.Close()
        End While
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        Button15.Enabled = True

    End Sub

    ''' <summary>
    ''' Prepares a plain text sheet of gift names, two per row and 16 per page, then previews it or
    ''' prints it.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim I As Integer
        RowToTal = 0
        Page = 0
        Count = 0
        Lines = 16

        RowList = 0
        TotalLines = 0
        Page = 0
        ' Only slot 0 (the gift name from column 2) is filled. Slot 2 is blanked because the page
        ' handler appends it.
        For I = 0 To Grid1.Rows.Count - 1
            PTdata(TotalLines, 0) = Grid1.Rows(I).Cells(2).Value
            PTdata(TotalLines, 2) = ""
            TotalLines += 1
        Next
        ' Yes opens the preview. No shows the printer dialog and prints only if it returns OK.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog = DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Draws one page of PTdata for Button16. Page and Count persist between calls, so every call
    ''' continues where the previous page stopped.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim printFont As New Font("標楷體", 30), printFont1 As New Font("新細明體", 18), printFont2 As New Font("新細明體", 12)
        Dim barFN As New Font("CODE 3of9", 50)
        Dim Colum0, Row1, ln As Integer, TotalTitle As Integer
        Dim g As Graphics = e.Graphics
        RowList = 0
        Count = Page * Lines
        ' Even entries go in the left column (x = -5) and odd ones in the right (x = 395). The row
        ' advances by 140 after each odd entry, giving 8 rows on a 16-entry page. Lines must stay
        ' even or the columns shift on later pages.
        For ln = Count To Count + Lines - 1
            If ln Mod 2 = 0 Then
                g.DrawString(PTdata(ln, 0) + PTdata(ln, 2), printFont, System.Drawing.Brushes.Black, -5, 50 + RowList)
            Else
                g.DrawString(PTdata(ln, 0) + PTdata(ln, 2), printFont, System.Drawing.Brushes.Black, 395, 50 + RowList)
                RowList = RowList + 140
            End If
            ' RowToTal counts across pages, so the loop stops at the last filled entry even when
            ' the page is not full.
            RowToTal += 1
            If RowToTal >= TotalLines Then Exit For
        Next
        ' With 20 entries: on page 0, 0 + 16 < 20, so another page follows. On page 1, Count is
        ' 16, and since 32 is not less than 20, the job ends.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            e.HasMorePages = False
            ' Resetting the paging state lets the preview's own print, or a later run, start again
            ' from page 0.
            Page = 0
            RowToTal = 0
            Page = 0
            Count = 0
            Lines = 16
            RowList = 0
        End If
        printFont.Dispose() : printFont1.Dispose() : printFont2.Dispose() : barFN.Dispose()
    End Sub

    ''' <summary>
    ''' Writes gift names from column 2 into a hidden workbook, three per worksheet row, then shows
    ''' it.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim EXP As Object
        Dim EXPWB As Object
        Dim I As Integer
        Dim J As Integer, PageNo As Integer

        On Error GoTo L0
        EXP = CreateObject("excel.application")
        EXP.Visible = False
        EXP.workbooks.Add()
        EXP.ActiveWorkbook.Saved = True
        EXP.Sheets(1).Select()
        EXP.Columns("A").Select()
        EXP.selection.columnwidth = 30
        EXP.selection.HorizontalAlignment = -4131
        EXP.Columns("B").Select()
        EXP.selection.columnwidth = 30
        EXP.selection.HorizontalAlignment = -4131
        EXP.Columns("C").Select()
        EXP.selection.columnwidth = 30
        EXP.selection.HorizontalAlignment = -4131
        PageNo = 0
        For I = 0 To Grid1.Rows.Count - 1
            Application.DoEvents()

            ' Grid rows 0, 1 and 2 fill columns 1, 2 and 3 of sheet row 1. Row 3 gives (3 + 1) Mod
            ' 3 = 1, which starts sheet row 2.
            If (I + 1) Mod 3 = 1 Then
                PageNo = PageNo + 1
            End If
            Select Case (I + 1) Mod 3
                Case 1
                    EXP.Cells(PageNo, 1).Value = Grid1.Rows(I).Cells(2).Value
                Case 2
                    EXP.Cells(PageNo, 2).Value = Grid1.Rows(I).Cells(2).Value
                Case 0
                    EXP.Cells(PageNo, 3).Value = Grid1.Rows(I).Cells(2).Value
            End Select
        Next
        EXP.Visible = True
        Exit Sub
L0:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub

    Private Sub sPrintPre_Load(sender As Object, e As EventArgs) Handles sPrintPre.Load

    End Sub
    ''' <summary>
    ''' Draws one page of Button18's buffer, four entries per row and 36 per page. Each entry shows
    ''' the asterisk-bracketed value in the barcode font, the giftno, the gift name and the count
    ''' line.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim printFont As New Font("標楷體", 30), printFont1 As New Font("新細明體", 18), printFont2 As New Font("新細明體", 12)
        Dim barFN As New Font("CODE 3of9", 20)
        Dim Colum0, Row1, ln As Integer, TotalTitle As Integer
        Dim g As Graphics = e.Graphics
        RowList = 0
        Count = Page * Lines
        For ln = Count To Count + Lines - 1
            ' The entry's index Mod 4 picks x = 10, 200, 390 or 580, and the fourth entry advances
            ' the row by 120. Because 36 is a multiple of 4, every page begins in the first
            ' column.
            Select Case ln Mod 4
                Case 0
                    g.DrawString("*" + PTdata(ln, 0) + "*", barFN, System.Drawing.Brushes.Black, 10, 20 + RowList)
                    g.DrawString(PTdata(ln, 0), printFont2, System.Drawing.Brushes.Black, 10, 50 + RowList)
                    g.DrawString(PTdata(ln, 1), printFont2, System.Drawing.Brushes.Black, 10, 70 + RowList)
                    ' PTdata slot 2 holds column 5 from the grid and is printed between the two
                    ' fixed words.
                    g.DrawString("彩票 " + PTdata(ln, 2) + " 張", printFont1, System.Drawing.Brushes.Black, 10, 90 + RowList)
                Case 1
                    g.DrawString("*" + PTdata(ln, 0) + "*", barFN, System.Drawing.Brushes.Black, 200, 20 + RowList)
                    g.DrawString(PTdata(ln, 0), printFont2, System.Drawing.Brushes.Black, 200, 50 + RowList)
                    g.DrawString(PTdata(ln, 1), printFont2, System.Drawing.Brushes.Black, 200, 70 + RowList)
                    g.DrawString("彩票 " + PTdata(ln, 2) + " 張", printFont1, System.Drawing.Brushes.Black, 200, 90 + RowList)
                Case 2
                    g.DrawString("*" + PTdata(ln, 0) + "*", barFN, System.Drawing.Brushes.Black, 390, 20 + RowList)
                    g.DrawString(PTdata(ln, 0), printFont2, System.Drawing.Brushes.Black, 390, 50 + RowList)
                    g.DrawString(PTdata(ln, 1), printFont2, System.Drawing.Brushes.Black, 390, 70 + RowList)
                    g.DrawString("彩票 " + PTdata(ln, 2) + " 張", printFont1, System.Drawing.Brushes.Black, 390, 90 + RowList)
                Case 3
                    g.DrawString("*" + PTdata(ln, 0) + "*", barFN, System.Drawing.Brushes.Black, 580, 20 + RowList)
                    g.DrawString(PTdata(ln, 0), printFont2, System.Drawing.Brushes.Black, 580, 50 + RowList)
                    g.DrawString(PTdata(ln, 1), printFont2, System.Drawing.Brushes.Black, 580, 70 + RowList)
                    g.DrawString("彩票 " + PTdata(ln, 2) + " 張", printFont1, System.Drawing.Brushes.Black, 580, 90 + RowList)
                    RowList = RowList + 120
            End Select
            RowToTal += 1
            If RowToTal >= TotalLines Then Exit For
        Next
        ' With 40 entries, page 0 draws 0 to 35, and since 36 < 40 another page follows. Page 1
        ' starts at 36 and stops after 39 when RowToTal reaches 40.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            e.HasMorePages = False
            Page = 0
            RowToTal = 0
            Page = 0
            Count = 0
            Lines = 36
            RowList = 0
        End If
        printFont.Dispose() : printFont1.Dispose() : printFont2.Dispose() : barFN.Dispose()
    End Sub

    ''' <summary>
    ''' Prepares the barcode sheet for PrintDocument1. It resets the paging state and copies giftno,
    ''' gift and column 5 of each row into PTdata.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Dim I As Integer
        RowToTal = 0
        Page = 0
        Count = 0
        Lines = 36
        RowList = 0
        TotalLines = 0
        Page = 0
        For I = 0 To Grid1.Rows.Count - 1
            PTdata(TotalLines, 0) = Grid1.Rows(I).Cells(1).Value
            PTdata(TotalLines, 1) = Grid1.Rows(I).Cells(2).Value
            PTdata(TotalLines, 2) = Grid1.Rows(I).Cells(5).Value
            TotalLines += 1
        Next
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If PrintDialog1.ShowDialog = DialogResult.OK Then
                PrintDocument1.Print()
            End If
        Else
            PrintPreviewDialog1.ShowDialog()
        End If

    End Sub
End Class
