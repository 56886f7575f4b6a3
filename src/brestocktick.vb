Imports System.Data.Odbc
Imports System.Resources
Imports System.Globalization

''' <summary>
''' Maintains restock documents for the logged-in branch. Grid1 lists document headers from rfloat,
''' and Grid2 shows the restock lines of the selected header through ShowData. Button4 creates a
''' header whose number is the two-digit year and month plus a four-digit counter kept in curr.
''' Button9 and Button7 add or remove a line: each changes the tmat totals by the same quantity and
''' cost, then recomputes the header amount from all remaining lines. Conn is opened and closed per
''' operation, and an Open state makes most handlers return at once. Workmon and Tickmon, loaded
''' once at startup, limit which month's documents may be changed. Printing copies Grid2 into PTdata
''' and pages through it across PrintPage calls using Page and Lines.
''' </summary>
Public Class brestocktick
    ''' <summary>
    ''' Reassigned to a new connection for each operation and closed afterwards; its State doubles
    ''' as a busy flag that several handlers check before touching the database.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand

    Dim VipGiftStr As String
    Dim VipMemberStr As String
    ''' <summary>
    ''' Copied from userlogin at load; every connection this form opens is built from VNGiftStr.
    ''' </summary>
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String

    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet

    ''' <summary>
    ''' Both are "yyyy/MM" strings from logstore. Button9 and Button7 compare the document date with
    ''' Tickmon when the gift number is TICKET, and with Workmon for any other gift.
    ''' </summary>
    Dim Workmon As String
    Dim Tickmon As String
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    ''' <summary>
    ''' Set to "7" at load and used as the ban value in every query on rfloat, restock and curr
    ''' here.
    ''' </summary>
    Dim Xban As String

    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As DataGridViewCellStyle = New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult

    ''' <summary>
    ''' Current print line on the page; each line is drawn at y = 20 * RowList.
    ''' </summary>
    Dim RowList As Integer
    ''' <summary>
    ''' Print buffer filled by Button11 and read by PrintPage; only columns 0 to 4 are used, and
    ''' indexes run from 0 to 100000.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' TotalLines is the number of filled PTdata rows, Page is the zero-based page being printed
    ''' (kept between PrintPage calls), Count is that page's first row, and Lines is rows per page.
    ''' </summary>
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50


    Private Sub brestocktick_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds hh:mm:ss and yyyy-MM-dd by padding each part with "00" and keeping the last two
        ' characters, e.g. 9:05:03 becomes "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        ' Defaults the search number to the two-digit year, e.g. 2024 gives "24", which matches
        ' the prefix Button4 puts on document numbers.
        sfloatno.Text = Microsoft.VisualBasic.Right(Trim(Str(Year(Today))), 2)
        Xban = "7"

        Try   '連接SQL Server
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch myerror As Exception   '連接失敗處理    
            MsgBox("無法連線到資料庫:" & myerror.Message)
            Me.Close()
            Exit Sub
        End Try

        ' Without a logstore row the load stops with the grid empty and the form still open,
        ' leaving Workmon and Tickmon unset.
        SQL = "Select * from logstore where brano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)      '執行sql 查詢 
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            ' Formats the month as "yyyy/MM", e.g. "2024/03"; Year() and Month() parse this string
            ' again when lines are added or deleted.
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox("分店作業代碼有誤", , "Error")
            Exit Sub
        End If
        rs.Close()

        ' Loads only this month's headers by matching the date text against a "yyyy-MM%" pattern,
        ' newest number first.
        SQL = "Select * from rfloat where ban='" & Xban & "' and date like'" & Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "%' and logbrano='" & userlogin.Branch_NO & "' order by floatno desc"
        ConnCom = New OdbcCommand(SQL, Conn)      '執行sql 查詢 
        rs = ConnCom.ExecuteReader()

        While rs.Read
            ' LogDay is reused as the display date of each row, so after loading it holds the last
            ' row's date; the handlers that stamp or print recompute it from today first.
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ' The amount is rounded to userlogin.Dig_Qty decimals and formatted with the same
            ' number of decimals.
            Grid1.Rows.Add({LogDay, rs("floatno"), rs("compno"), rs("ecomp"), FormatNumber(Math.Round(rs("amount"), userlogin.Dig_Qty), userlogin.Dig_Qty)})
        End While
        rs.Close()
        Conn.Close()

        ' Selecting the first row gives ShowData a CurrentRow to read.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        ' Called only after Conn is closed, because ShowData returns at once while it is open.
        Call ShowData()

        Grid1.Focus()
    End Sub
    ''' <summary>
    ''' Starts entry of a new header: it clears the fields, defaults the date to today, and opens
    ''' GroupBox3 while locking GroupBox5 and Grid1 until Button4 or Button10 runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        compno.Text = ""
        ecomp.Text = ""
        rdate.Text = LogDay
        floatno.Text = ""
        giftno.Text = ""
        gift.Text = ""
        unpri.Text = ""
        qty.Text = ""

        GroupBox3.Enabled = True
        GroupBox5.Enabled = False
        Me.Grid1.Enabled = False

        compno.Focus()  '將鼠標聚焦於相對應的位置
    End Sub

    ''' <summary>
    ''' Enter (13) submits the header through Button4. Lowercase a–z (97–122) is shifted down by 32
    ''' to uppercase, e.g. 'a' 97 becomes 'A' 65.
    ''' </summary>
    Private Sub compno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles compno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Button4.PerformClick()
        End If
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub
    ''' <summary>
    ''' Enter runs the gift lookup; any other lowercase letter is uppercased.
    ''' </summary>
    Private Sub giftno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles giftno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            CHGift()
        Else
            If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Allows digits (48–57), backspace (8) and '.' (46); any other key becomes Chr(0), which
    ''' cancels it.
    ''' </summary>
    Private Sub unpri_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles unpri.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then  '此段表示欄位只能輸入數字
        Else
            e.KeyChar = Chr(0)  '如不是數字則取消
        End If

    End Sub
    ''' <summary>
    ''' Enter clicks Button9 before the filter runs; the filter then cancels the Enter itself. There
    ''' is no '.' exception here, so quantities are typed as whole numbers.
    ''' </summary>
    Private Sub qty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Button9.PerformClick()
        End If
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then  '此段表示欄位只能輸入數字
        Else
            e.KeyChar = Chr(0)  '如不是數字則取消
        End If

    End Sub
    ''' <summary>
    ''' Locks the search and entry boxes and opens GroupBox2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox2.Enabled = True

    End Sub

    ''' <summary>
    ''' Looks up the branch on every edit, but not while another operation holds Conn open.
    ''' </summary>
    Private Sub compno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles compno.TextChanged
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If

        CHsupp()
    End Sub
    ''' <summary>
    ''' Fills ecomp with the branch name for the code typed in compno, or clears it. Button4 refuses
    ''' to create a header while ecomp is empty, so this lookup gates document creation.
    ''' </summary>
    Private Sub CHsupp()


        ' Codes shorter than 3 characters are not looked up, and ecomp keeps its previous text.
        If Len(compno.Text) < 3 Then
            Exit Sub
        End If
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Try   '連接SQL Server
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch myerror As Exception   '連接失敗處理    
            MsgBox("無法連線到資料庫:" & myerror.Message)
            Me.Close()
            Exit Sub
        End Try
        ' ODBC parameters are positional "?" markers; the "@brano" name given below does not
        ' affect binding.
        SQL = "select * from branch where brano=? order by brano"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@brano", compno.Text)
        rs = ConnCom.ExecuteReader()
        If rs.Read() Then
            ecomp.Text = rs("branch")
        Else
            ecomp.Text = ""
        End If
        rs.Close()
        Conn.Close()


    End Sub
    ''' <summary>
    ''' Fills the gift name and unit price from tmat for the typed gift number in this branch, then
    ''' moves focus to qty. Unlike CHsupp, a failed open is not caught here.
    ''' </summary>
    Private Sub CHGift()
        ' Fewer than 4 characters clears the dependent fields. Button9 then rejects the line
        ' because gift is empty.
        If Len(giftno.Text) < 4 Then
            gift.Text = ""
            qty.Text = ""
            unpri.Text = ""
            Exit Sub
        End If
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "select * from tmat where giftno=? and logbrano='" & userlogin.Branch_NO & "'"

        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        rs = ConnCom.ExecuteReader()

        If rs.Read Then
            gift.Text = rs("gift")
            unpri.Text = rs("unpri")
            qty.Focus()
        Else
            ' An unknown gift number clears the input so the user must retype it.
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msginputerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            giftno.Text = ""
            giftno.Focus()
        End If
        rs.Close()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Copies Grid2 into the print buffer, then either previews (Yes) or prints through the dialog
    ''' (No). Both paths raise PrintPage once per page.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If

        Grid1.Enabled = False
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)


        ' Resetting paging here makes each print or preview start from page 0 with 50 rows per
        ' page.
        TotalLines = 0
        Page = 0
        Count = 0
        Lines = 50    '設定列印笔数

        Dim i As Double
        For i = 0 To Grid2.Rows.Count - 1
            ' Only the five visible columns are copied; the vtime column 5 is not printed.
            PTdata(TotalLines, 0) = Grid2.Rows.Item(i).Cells(0).Value
            PTdata(TotalLines, 1) = Grid2.Rows.Item(i).Cells(1).Value
            PTdata(TotalLines, 2) = Grid2.Rows.Item(i).Cells(2).Value
            PTdata(TotalLines, 3) = Grid2.Rows.Item(i).Cells(3).Value
            PTdata(TotalLines, 4) = Grid2.Rows.Item(i).Cells(4).Value
            TotalLines = TotalLines + 1
        Next

        Me.Grid1.Enabled = True

        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))

        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog() = DialogResult.OK Then sPrintDoc.Print()
        Else
            sPrintPre.ShowDialog()
        End If

    End Sub

    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim Font As New Font("新細明體", 10)
        Dim FontB As New Font("新細明體", 14)
        Dim Font1 As New Font("新細明體", 10)
        Dim g As Graphics = e.Graphics
        Dim Line As Integer

        ' With no lines the page is left blank, and HasMorePages stays false.
        If Grid2.Rows.Count = 0 Then
            Font.Dispose()
            FontB.Dispose()
            Font1.Dispose()
            Exit Sub
        End If

        Count = Page * Lines          '換頁數量
        RowList = 0             'List=0
        For Line = Count To Count + Lines - 1
            ' RowList is 0 only on the first pass of each page, so the header is drawn once per
            ' page.
            If RowList = 0 Then     '表頭
                RowList = RowList + 1            '距上頁表頭
                g.DrawString("(" & Me.Text & ")", FontB, Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 2
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & " : " & LogDay & " " & LogTime, Font, Brushes.Black, 120, 20 * RowList)
                g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " : " & Page + 1, Font, Brushes.Black, 600, 20 * RowList)
                RowList = RowList + 2
                ' Header values come from the text boxes that ShowData filled for the selected
                ' document, labelled with Grid1's column headers.
                g.DrawString(DataGridViewTextBoxColumn1.HeaderText & " : " & rdate.Text, Font, Brushes.Black, 120, 20 * RowList)
                g.DrawString(DataGridViewTextBoxColumn3.HeaderText & " : " & floatno.Text, Font, Brushes.Black, 500, 20 * RowList)
                RowList = RowList + 1
                g.DrawString(DataGridViewTextBoxColumn2.HeaderText & " : " & compno.Text, Font, Brushes.Black, 120, 20 * RowList)
                g.DrawString(DataGridViewTextBoxColumn4.HeaderText & " : " & ecomp.Text, Font, Brushes.Black, 500, 20 * RowList)
                RowList = RowList + 1
                g.DrawString("===========================================================================", Font, Brushes.Black, 120, 20 * RowList)
                RowList = RowList + 1
                ' Column titles go through GLanguage.GWord with position pairs. When Area_Loca is
                ' "V", a second title line uses the following pairs.
                g.DrawString(GLanguage.GWord(Column1.HeaderText, 1, 10), Font1, Brushes.Black, 120, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column2.HeaderText, 1, 20), Font1, Brushes.Black, 200, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column3.HeaderText, 1, 10), Font1, Brushes.Black, 400, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column4.HeaderText, 1, 10), Font1, Brushes.Black, 500, 20 * RowList)
                g.DrawString(GLanguage.GWord(Column5.HeaderText, 1, 10), Font1, Brushes.Black, 600, 20 * RowList)
                If userlogin.Area_Loca = "V" Then
                    RowList = RowList + 1
                    g.DrawString(GLanguage.GWord(Column1.HeaderText, 11, 30), Font1, Brushes.Black, 120, 20 * RowList)
                    g.DrawString(GLanguage.GWord(Column2.HeaderText, 31, 60), Font1, Brushes.Black, 200, 20 * RowList)
                    g.DrawString(GLanguage.GWord(Column3.HeaderText, 11, 20), Font1, Brushes.Black, 400, 20 * RowList)
                    g.DrawString(GLanguage.GWord(Column4.HeaderText, 11, 20), Font1, Brushes.Black, 500, 20 * RowList)
                    g.DrawString(GLanguage.GWord(Column5.HeaderText, 11, 20), Font1, Brushes.Black, 600, 20 * RowList)
                End If

                RowList = RowList + 1
                g.DrawString("========", Font, Brushes.Black, 120, 20 * RowList)
                g.DrawString("========================", Font, Brushes.Black, 200, 20 * RowList)
                g.DrawString("===========", Font, Brushes.Black, 400, 20 * RowList)
                g.DrawString("===========", Font, Brushes.Black, 500, 20 * RowList)
                g.DrawString("============", Font, Brushes.Black, 600, 20 * RowList)
                RowList = RowList + 1
            End If

            g.DrawString(PTdata(Line, 0), Font, Brushes.Black, 120, 20 * RowList)
            g.DrawString(PTdata(Line, 1), Font, Brushes.Black, 200, 20 * RowList)
            ' Approximates right alignment by shifting x by 6 per character short of 13, e.g.
            ' "1,250" has 5 characters, so x = 400 + 8 * 6 = 448.
            g.DrawString(PTdata(Line, 2), Font, Brushes.Black, 400 + (13 - Len(Trim(PTdata(Line, 2)))) * 6, 20 * RowList)
            g.DrawString(PTdata(Line, 3), Font, Brushes.Black, 500 + (13 - Len(Trim(PTdata(Line, 3)))) * 6, 20 * RowList)
            g.DrawString(PTdata(Line, 4), Font, Brushes.Black, 600 + (15 - Len(Trim(PTdata(Line, 4)))) * 6, 20 * RowList)
            RowList = RowList + 1
            ' Stops at the last filled row, so a short final page does not draw empty buffer rows.
            If Line + 1 >= TotalLines Then Exit For
        Next
        ' More pages remain while the rows after this page are still below TotalLines.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            g.DrawString("===========================================================================", Font, Brushes.Black, 120, 20 * RowList)
            RowList = RowList + 1
            g.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgtotal"), Font, Brushes.Black, 120, 20 * RowList)
            ' The total is the selected Grid1 row's amount, i.e. the stored header amount, aligned
            ' to a width of 15 characters.
            g.DrawString(CType(Grid1.CurrentRow.Cells(4).Value, String), Font, Brushes.Black, 600 + (15 - Len(Trim(Grid1.CurrentRow.Cells(4).Value))) * 6, 20 * RowList)
            RowList = RowList + 2
            g.DrawString("區主管 :                                           主管 :                                               制表", Font, Brushes.Black, 100, 20 * RowList)
            e.HasMorePages = False
            ' Resetting Page lets a later preview or print start again from page 0.
            Page = 0
        End If
        Font.Dispose()
        FontB.Dispose()
        Font1.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes the selected Grid2 line. It undoes that line's tmat additions, removes the restock
    ''' row, recomputes the header amount from the lines that remain, and updates both grids.
    ''' </summary>
    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click   '刪除匯入貨品

        Dim Amount As Double = 0

        If Grid2.Rows.Count = 0 Then
            Exit Sub
        End If

        ' Grid2 stays disabled during the delete and is re-enabled on each path that returns after
        ' the month and stock checks.
        Me.Grid2.Enabled = False

        ' TICKET lines are checked against Tickmon, and all other lines against Workmon; a date in
        ' another month is refused.
        If Grid2.CurrentRow.Cells(0).Value <> "TICKET" Then
            If Year(rdate.Text) <> Year(Workmon) Or Month(rdate.Text) <> Month(Workmon) Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkmon") & Year(Workmon) & "/" & Month(Workmon), , GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"))
                Me.Grid2.Enabled = True
                Exit Sub
            End If
        Else
            If Year(rdate.Text) <> Year(Tickmon) Or Month(rdate.Text) <> Month(Tickmon) Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkmon") & Year(Tickmon) & "/" & Month(Tickmon), , GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"))
                Me.Grid2.Enabled = True
                Exit Sub
            End If
        End If
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If


        ' The confirmation defaults to No (DefaultButton2) and shows the gift number, name and
        ' quantity.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "delyesno") & "(" & Grid2.CurrentRow.Cells(0).Value & ")" & Grid2.CurrentRow.Cells(1).Value & "x" & Grid2.CurrentRow.Cells(3).Value, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GLanguage.GLang(userlogin.Area_Loca, "msgdel"))

        If Result = MsgBoxResult.No Then
            Me.Grid2.Enabled = True
        Else
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            SQL = "select * from tmat where giftno='" & Grid2.CurrentRow.Cells(0).Value & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = New OdbcCommand(SQL, Conn)
            rs = ConnCom.ExecuteReader()

            If rs.Read Then
                ' Refuses the delete when the line quantity, passed through vgift_lib.unFormatNum,
                ' exceeds the gift's talking value, which the update below reduces by that
                ' quantity.
                If vgift_lib.unFormatNum(Grid2.CurrentRow.Cells(3).Value) > rs("talking") Then
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                    rs.Close()
                    Conn.Close()
                    Me.Grid2.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msginputerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                rs.Close()
                Conn.Close()
                Me.Grid2.Enabled = True
                Exit Sub
            End If
            rs.Close()


            ' Reverses what Button9 added: restcost drops by price times quantity, and rqty, stock
            ' and talking drop by the quantity. E.g. price 2.5 and quantity 4 give restcost −10
            ' and −4 on each of the others.
            SQL = "update tmat set restcost=restcost-'" & vgift_lib.unFormatNum(Grid2.CurrentRow.Cells(2).Value) * vgift_lib.unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "',rqty=rqty-'" & vgift_lib.unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "',stock=stock-'" & vgift_lib.unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "',talking=talking-'" & vgift_lib.unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "'where logbrano='" & userlogin.Branch_NO & "' and giftno='" & Grid2.CurrentRow.Cells(0).Value & "'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()

            ' The line is found by its vtime (hidden Grid2 column 5) as well as gift number, so
            ' repeated lines of the same gift are deleted one at a time.
            SQL = "delete from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "' and vtime='" & Grid2.CurrentRow.Cells(5).Value & "' and giftno='" & Grid2.CurrentRow.Cells(0).Value & "'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()


            SQL = "select * from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "'"
            ConnCom = New OdbcCommand(SQL, Conn)
            rs = ConnCom.ExecuteReader()
            While rs.Read
                Amount = Amount + rs("unpri") * rs("qty")
            End While
            rs.Close()

            SQL = "update rfloat set amount='" & Amount & "' where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "';"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()
            ' Keeps the Grid1 amount equal to what was just stored in rfloat.
            Grid1.CurrentRow.Cells(4).Value = FormatNumber(Math.Round(Amount, userlogin.Dig_Qty), userlogin.Dig_Qty)
            Conn.Close()
            If Grid2.Rows.Count > 0 Then
                Grid2.Rows.RemoveAt(Grid2.CurrentCell.RowIndex)
            End If
            Me.Grid2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Creates a new header: it checks the branch and date, takes the next number from curr for the
    ''' date's year and month, inserts the rfloat row, then shows it at the top of Grid1 with an
    ''' empty Grid2.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim mfloat As String
        ' ecomp is filled only when CHsupp found the branch, so an unknown code cannot start a
        ' document.
        If compno.Text = "" Or ecomp.Text = "" Then
            compno.Focus()
            Exit Sub
        End If
        If IsDate(rdate.Text) = False Then
            Exit Sub
        End If
        ' Builds the "yyMM" prefix from the entered date, e.g. 2024-03-15 gives "2403".
        mfloat = Microsoft.VisualBasic.Right("00" & Trim(Str(Year(rdate.Text))), 2) & _
                 Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rdate.Text))), 2)
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "select * from curr where logbrano='" & userlogin.Branch_NO & "'" & _
              " and ban='" & Xban & "'" & _
              " and tfloat='" & mfloat & "'" & _
              " order by logbrano,ban,tfloat;"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader()
        ' The first document of a month inserts counter 1 and gets number "24030001". Later ones
        ' take currno + 1 padded to four digits, e.g. currno 12 gives "24030013", and then
        ' increment the stored counter.
        If rs.Read() = False Then
            SQL = "insert into curr (logbrano,ban,tfloat,currno) values " & "('" & userlogin.Branch_NO & "','" & Xban & "','" & mfloat & "',1);"
            floatno.Text = mfloat & "0001"
        Else
            floatno.Text = mfloat & Microsoft.VisualBasic.Right("0000" & Trim(Str(rs("currno") + 1)), 4)
            SQL = "update curr set currno=currno+1 where logbrano='" & userlogin.Branch_NO & "'" & _
                  " and ban='" & Xban & "'" & _
                  " and tfloat='" & mfloat & "';"
        End If
        rs.Close()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()

        ' amount is not set here, so the new Grid1 row shows 0 until a line is added.
        SQL = "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp) VALUES " & _
        "('" & userlogin.Branch_NO & "',?," & _
        "'" & Xban & "" & " ','" & floatno.Text & "',?,'" & vgift_lib.tTransfer(ecomp.Text) & "');"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", rdate.Text)
        ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        ConnCom.ExecuteNonQuery()
        Conn.Close()

        ' Inserting at row 0 and selecting it makes Button9's Grid1.CurrentRow update land on this
        ' new header.
        Grid1.Rows.Insert(0, rdate.Text, floatno.Text, compno.Text, ecomp.Text, 0)
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid2.Rows.Clear()
        Grid1.Enabled = True
        GroupBox5.Enabled = True
        GroupBox3.Enabled = False
        Grid1.Enabled = True
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns to the search box and locks the header and line boxes.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        GroupBox4.Enabled = False
    End Sub
    ''' <summary>
    ''' Copies the selected Grid1 row into the header boxes and reloads its restock lines into
    ''' Grid2, newest vtime first. Each row shows the price with 5 decimals, the quantity as a whole
    ''' number, and the line total with Dig_Qty decimals, plus vtime for deletes.
    ''' </summary>
    Public Sub ShowData()
        If Grid1.Rows.Count = 0 Then
            Exit Sub
        End If
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        rdate.Text = Grid1.CurrentRow.Cells(0).Value
        floatno.Text = Grid1.CurrentRow.Cells(1).Value
        compno.Text = Grid1.CurrentRow.Cells(2).Value
        ecomp.Text = Grid1.CurrentRow.Cells(3).Value

        Grid2.Rows.Clear()
        ' A header without a number leaves Grid2 empty.
        If Trim(floatno.Text) = "" Then Exit Sub
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "select * from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "' order by vtime desc"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            Grid2.Rows.Add(rs("giftno"), rs("gift"), FormatNumber(Math.Round(rs("unpri"), 5), 5), FormatNumber(rs("qty"), 0), FormatNumber(Math.Round((rs("unpri") * rs("qty")), userlogin.Dig_Qty), userlogin.Dig_Qty), rs("vtime"))
        End While
        rs.Close()
        Conn.Close()
        If Grid2.Rows.Count > 0 Then
            Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
        End If
        rs.Close()
        Conn.Close()

    End Sub
    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    ''' <summary>
    ''' Opens line entry in GroupBox4 and locks GroupBox6 and Grid2 until Button8 runs.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        giftno.Text = ""
        gift.Text = ""
        unpri.Text = ""
        qty.Text = ""
        GroupBox4.Enabled = True
        GroupBox6.Enabled = False
        Grid2.Enabled = False
        giftno.Focus()
    End Sub


    ''' <summary>
    ''' Leaves line entry and clears its fields. Button9 also calls it after each saved line.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        GroupBox4.Enabled = False
        GroupBox6.Enabled = True
        Grid2.Enabled = True
        giftno.Text = ""
        gift.Text = ""
        unpri.Text = ""
        qty.Text = ""
    End Sub

    ''' <summary>
    ''' Adds a line to the current document. The quantity and cost are added to tmat, a restock row
    ''' is inserted, the header amount is recomputed from all lines, and the row is shown at the top
    ''' of Grid2.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click   '匯入數量 
        Dim Amount As Double = 0

        If giftno.Text <> "TICKET" Then
            If Year(rdate.Text) <> Year(Workmon) Or Month(rdate.Text) <> Month(Workmon) Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkmon") & Year(Workmon) & "/" & Month(Workmon), , GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"))
                Exit Sub
            End If
        Else
            If Year(rdate.Text) <> Year(Tickmon) Or Month(rdate.Text) <> Month(Tickmon) Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkmon") & Year(Tickmon) & "/" & Month(Tickmon), , GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"))
                Exit Sub
            End If

        End If

        ' Needs a gift name filled by CHGift and a positive quantity; Val("") is 0, so an empty
        ' quantity is refused.
        If Trim(gift.Text) = "" Or Val(qty.Text) <= 0 Then
            giftno.Focus()
            Exit Sub
        Else
            If Conn.State = ConnectionState.Open Then
                Exit Sub
            End If
            ' The timestamp is taken once, so the same value becomes the restock vtime and Grid2
            ' column 5. Button7 later deletes by that value.
            LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
            LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            Try

            SQL = "select * from tmat where giftno=? and logbrano='" & userlogin.Branch_NO & "'"

            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            rs = ConnCom.ExecuteReader()
            rs.Close()

            ' Adds the quantity to rqty, stock and talking, and price times quantity to restcost,
            ' e.g. quantity 4 at 2.5 adds 10.
            SQL = "update tmat set restcost=restcost+'" & Val(qty.Text) * Val(unpri.Text) & "',rqty=rqty+'" & Val(qty.Text) & "',stock=stock+'" & Val(qty.Text) & "',talking=talking+'" & Val(qty.Text) & "'where logbrano='" & userlogin.Branch_NO & "' and giftno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            ConnCom.ExecuteNonQuery()

            SQL = "insert into restock (logbrano,vtime,date,ban,floatno,giftno,gift,unpri,qty,compno,ecomp) values ('" & userlogin.Branch_NO & "','" & LogDay & " " & LogTime & "',?,'" & Xban & "','" & floatno.Text & "',?," & "'" & vgift_lib.tTransfer(gift.Text) & "','" & Val(unpri.Text) & "','" & Val(qty.Text) & "',?,'" & vgift_lib.tTransfer(ecomp.Text) & "');"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@date", rdate.Text)
            ConnCom.Parameters.AddWithValue("@giftno", Trim(giftno.Text))
            ConnCom.Parameters.AddWithValue("@compno", compno.Text)
            ConnCom.ExecuteNonQuery()

            ' The header amount is rebuilt from every line, as in Button7, so it stays the sum of
            ' price times quantity.
            SQL = "select * from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "'"
            ConnCom = New OdbcCommand(SQL, Conn)
            rs = ConnCom.ExecuteReader()
            While rs.Read()
                Amount = Amount + rs("unpri") * rs("qty")
            End While
            rs.Close()

            SQL = "update rfloat set amount='" & Amount & "' where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "';"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()
            Grid1.CurrentRow.Cells(4).Value = FormatNumber(Math.Round(Amount, userlogin.Dig_Qty), userlogin.Dig_Qty)

            Finally
                Conn.Close()
            End Try
            ' The new grid row is built from the same Val values that were written to the
            ' database.
            Grid2.Rows.Insert(0, giftno.Text, gift.Text, FormatNumber(Math.Round(Val(unpri.Text), 5), 5), FormatNumber(Val(qty.Text), 0), FormatNumber(Math.Round(Val(unpri.Text) * Val(qty.Text), userlogin.Dig_Qty), userlogin.Dig_Qty), LogDay & " " & LogTime)
            If Grid2.Rows.Count > 0 Then
                Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
            End If
            Call Button8.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Leaves header entry without creating a document and reloads the selected one.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click  '匯入單退出
        GroupBox5.Enabled = True
        GroupBox3.Enabled = False
        Grid1.Enabled = True
        Call ShowData()
    End Sub
    Private Sub rdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdate.KeyPress
        ' Dates accept digits, '-' (45) and backspace.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 8 Then  '此段表示欄位只能輸入數字
        Else
            e.KeyChar = Chr(0)  '如不是數字則取消

        End If
    End Sub
    ''' <summary>
    ''' Shows the search panel GroupBox7; Button12 hides it again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GroupBox7.Visible = True
        scompno.Focus()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        GroupBox7.Visible = False
    End Sub

    ''' <summary>
    ''' Searches headers whose number and branch code start with the typed text, e.g. "24" matches
    ''' any 24xxxxxx document in any month. The results replace Grid1, and the first match is
    ''' loaded.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        Try   '連接SQL Server
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch myerror As Exception   '連接失敗處理    
            MsgBox("無法連線到資料庫:" & myerror.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "Select * from rfloat where ban='" & Xban & "' and floatno like ? and compno like ? and logbrano='" & userlogin.Branch_NO & "' order by floatno desc"
        ConnCom = New OdbcCommand(SQL, Conn)
        ' Appending "%" makes each LIKE a prefix match; an empty box matches everything.
        ConnCom.Parameters.AddWithValue("@floatno", sfloatno.Text & "%")
        ConnCom.Parameters.AddWithValue("@compno", scompno.Text & "%")
        rs = ConnCom.ExecuteReader()
        Grid1.Rows.Clear()
        While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add({LogDay, rs("floatno"), rs("compno"), rs("ecomp"), FormatNumber(Math.Round(rs("amount"), userlogin.Dig_Qty), userlogin.Dig_Qty)})
        End While
        rs.Close()
        Conn.Close()

        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Call ShowData()

        Grid1.Focus()


        GroupBox7.Visible = False
    End Sub

    Private Sub scompno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles scompno.KeyPress
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub sfloatno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles sfloatno.KeyPress
        ' Search numbers accept only digits and backspace.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then  '此段表示欄位只能輸入數字
        Else
            e.KeyChar = Chr(0)  '如不是數字則取消
        End If

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
