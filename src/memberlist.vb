' Lists members for export. A query is chosen by a button: active cards with at least a given
' number of tickets, cards with at least a given amount, or the member table alone. Each query can
' be narrowed by a birthday window, a birth month, sex and a minimum visit count. Matching rows go
' into Grid1. All three query handlers share one ODBC connection, StConn, whose open state also
' stops a second query from starting while one runs. Export reads Grid1 only, so a query must fill
' the grid first; the output is either a CSV file under the startup folder's report directory or a
' live Excel workbook.
Imports System.Data.Odbc
Imports System.Resources
Imports System.Globalization
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO

Public Class memberlist
    Dim NColor, DColor As New DataGridViewCellStyle
    Dim RowList, Yearx As Integer
    ''' <summary>
    ''' begdate and enddate hold the birthday window as yyyy-mm-dd text. Each query handler rebuilds
    ''' them before writing its SQL; begdate is the older bound and enddate the younger.
    ''' </summary>
    Dim begdate, enddate, VIPCardStr, StGiftStr, MDBStr, OpertorKind As String
    Dim SQL As String
    Dim vbQUITE As Boolean
    Dim YYMM As String
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim vbFP, vbHead As Drawing.Font
    Dim VIPConn As New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader
    ''' <summary>
    ''' FUNCardStr is copied from userlogin.PCOIN_Str when the form loads and is the connection
    ''' string each query handler opens StConn with.
    ''' </summary>
    Dim FUNCardStr, WinGiftStr As String
    Dim date_from, date_to As Date
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand

    ''' <summary>
    ''' Each query replaces StConn with a new connection. Its Open state is tested at the start of
    ''' every query so that a click arriving through Application.DoEvents during a running loop
    ''' returns at once.
    ''' </summary>
    Dim StConn As New OdbcConnection

    Dim StConnCom As OdbcCommand
    ''' <summary>
    ''' STrs walks the cardno result while RS reads the matching member row for each card, so two
    ''' readers are open on StConn at the same time inside the card loops.
    ''' </summary>
    Dim STrs, RS As OdbcDataReader
    Dim birth_dat As String

    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    Dim MISConn As New SqlConnection
    Dim MISGiftConCom As SqlCommand
    Dim MISGiftRs As SqlDataReader
    Dim MISgiftStr As String

    Dim MIS2Conn As New SqlConnection
    Dim MIS2GiftConCom As SqlCommand
    Dim MIS2GiftRs As SqlDataReader
    ''' <summary>
    ''' Choic_CH is either empty or a sex condition ending in "and ", so it can be pasted straight
    ''' in front of the next condition in a WHERE clause.
    ''' </summary>
    Dim Gender, Choic_CH, Area_X, Area_N As String
    Dim All_branch As String = ""
    Dim LogTime, LogDay As String
    Dim screenWidth = Screen.PrimaryScreen.Bounds.Width
    Dim screenHeight = Screen.PrimaryScreen.Bounds.Height

    Private Sub memberlist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FUNCardStr = userlogin.PCOIN_Str

        ' Each part is zero-padded by trimming the leading space that Str gives a positive number
        ' and keeping the last two characters: hour 9 becomes "9", then "009", then "09".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        Dim i As Integer
        ' The blank first entry means no month filter; the queries test birth.Text = "" to pick
        ' the SQL without month(birthday)=?.
        birth.Items.Add("")
        For i = 1 To 12
            birth.Items.Add(i)
        Next

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        If all00.Checked = True Then
            date_from = DateAdd("yyyy", -200, Today)
            date_to = DateAdd("yyyy", 0, Today)
        End If
        If all01.Checked = True Then
            date_from = DateAdd("yyyy", -19, Today)
            date_to = DateAdd("yyyy", -10, Today)
        End If
        If all02.Checked = True Then
            date_from = DateAdd("yyyy", -29, Today)
            date_to = DateAdd("yyyy", -20, Today)
        End If
        If all03.Checked = True Then
            date_from = DateAdd("yyyy", -39, Today)
            date_to = DateAdd("yyyy", -30, Today)
        End If
        If all04.Checked = True Then
            date_from = DateAdd("yyyy", -49, Today)
            date_to = DateAdd("yyyy", -40, Today)
        End If
        If all05.Checked = True Then
            date_from = DateAdd("yyyy", -59, Today)
            date_to = DateAdd("yyyy", -50, Today)
        End If
        If all06.Checked = True Then
            date_from = DateAdd("yyyy", -69, Today)
            date_to = DateAdd("yyyy", -60, Today)
        End If
        If all07.Checked = True Then
            date_from = DateAdd("yyyy", -79, Today)
            date_to = DateAdd("yyyy", -70, Today)
        End If

        ' These two lines set the window that is actually used, from the age text boxes: with
        ' Frmyear 20 and Toyear 29, date_from is 29 years before today and date_to 20 years
        ' before, so only birthdays of people aged roughly 20 to 29 fall inside. Empty boxes give
        ' 0 from Val, so both bounds become today.
        date_from = DateAdd("yyyy", -1 * Val(Toyear.Text), Today)
        date_to = DateAdd("yyyy", -1 * Val(Frmyear.Text), Today)

        ' Built the same way as LogDay in the Load handler: month 3 becomes "003", then "03". The
        ' result compares in order as text against birthday in the SQL.
        begdate = Trim(Str(Year(date_from))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(date_from))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(date_from))), 2)
        enddate = Trim(Str(Year(date_to))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(date_to))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(date_to))), 2)
        Label8.Text = begdate & " ~ " & enddate
        ' Rewrites the box with its numeric value, so text Val cannot read becomes 0 and the query
        ' gets a plain number.
        Ticket.Text = Val(Ticket.Text)
        If Val(Ticket.Text) < 0 Then
            MsgBox("彩票不的低於0張", , "Error")
            Exit Sub
        End If

        ' The query is refused while a previous one still holds StConn open.
        If StConn.State = ConnectionState.Open Then Exit Sub
        exportdata.Enabled = False
        If StConn.State = ConnectionState.Open Then Exit Sub

        Choic_CH = ""
        If sex0.Enabled = False Then
            If sex1.Enabled = True Then
                Gender = "M"
            Else
                Gender = "F"
            End If
        Else
            Gender = ""
        End If
        If Gender <> "" Then Choic_CH = "sex='" & Gender & "' and "

        amount.Text = 0


        Label4.Text = 0
        Label3.Text = 0
        StConn = New OdbcConnection(FUNCardStr)
        StConn.Open()
        Try
        ' Counts unbanned cards whose memberno has "0R" as its second and third characters and
        ' whose last or new ticket total reaches the threshold. The count goes to amount, while
        ' Label3 and Label4 count progress in the loop below.
        SQL = "Select count(*) total from cardno where ban<>'*' and mid(memberno,2,2)='0R' and (lastticket>='" & Val(Ticket.Text) & "' or newticket>='" & Val(Ticket.Text) & "')"

        StConnCom = New OdbcCommand(SQL, StConn)
        STrs = StConnCom.ExecuteReader()
        If STrs.Read Then
            amount.Text = STrs.Item("total")
        End If
        STrs.Close()
        ' Same conditions as the count above, so amount shows how many cards will be scanned
        ' before any member filter applies.
        SQL = "Select * from cardno where ban<>'*' and mid(memberno,2,2)='0R' and (lastticket>='" & Val(Ticket.Text) & "' or newticket>='" & Val(Ticket.Text) & "')"

        StConnCom = New OdbcCommand(SQL, StConn)

        STrs = StConnCom.ExecuteReader()

        Grid1.Rows.Clear()

        ' Label3 counts cards scanned and Label4 counts rows added. The difference is the number
        ' of cards with no member row that passes the sex, class, birthday and visit filters.
        Do While STrs.Read
            Label3.Text = Val(Label3.Text) + 1
            Application.DoEvents()
            ' The sex filter is rebuilt on every card from the two check boxes. If both are
            ' checked, sex2 wins and only F is kept.
            Choic_CH = ""
            If sex1.Checked = True Then Choic_CH = "sex='M' and "
            If sex2.Checked = True Then Choic_CH = "sex='F' and "

            If birth.Text = "" Then
                ' Placeholders are positional for ODBC. When a month is chosen, the month
                ' parameter must be added before memberno, matching the order of the two ? marks
                ' in this SQL.
                SQL = "Select * from member where " & Choic_CH & " class='M' and memberno=? and (birthday>='" & begdate & "' and birthday<='" & enddate & "')"
            Else

                SQL = "Select * from member where " & Choic_CH & " class='M' and month(birthday)=? and memberno=? and (birthday>='" & begdate & "' and birthday<='" & enddate & "')"

            End If

            ' A visit count of 0 or an empty box adds no condition; any positive value keeps
            ' members whose cometimes reaches it.
            If Val(Promo_times.Text) > 0 Then
                SQL = SQL & " and cometimes>='" & Val(Promo_times.Text) & "'"
            End If

            StConnCom = New OdbcCommand(SQL, StConn)
            If birth.Text <> "" Then StConnCom.Parameters.AddWithValue("month", birth.Text)
            StConnCom.Parameters.AddWithValue("memberno", STrs.Item("memberno"))

            RS = StConnCom.ExecuteReader()

            ' Only the first member row is used. A card whose member fails the filters adds
            ' nothing to the grid.
            If RS.Read Then
                birth_dat = ""
                ' A birthday that IsDate rejects, such as a null, leaves the column blank instead
                ' of failing the row.
                If IsDate(RS.Item("birthday")) Then birth_dat = Year(RS.Item("birthday")) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(RS.Item("birthday")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(RS.Item("birthday")))), 2)

                ' Column order here fixes the CSV and Excel column order: branch, member number,
                ' card number, last plus new tickets, new credit plus bonus, amount, last visit
                ' date and time, then the member fields.
                Grid1.Rows.Add(userlogin.Branch_NO, STrs.Item("memberno"), STrs.Item("card_no"), STrs.Item("lastticket") + STrs.Item("newticket"), STrs.Item("newcredit") + STrs.Item("newbonus"), STrs.Item("amount"), STrs.Item("lastdate") & " " & STrs.Item("lasttime"), RS.Item("fullname"), birth_dat, RS.Item("sex"), RS.Item("tel"), RS.Item("certificate"), RS.Item("cityarea"), RS.Item("address"), RS.Item("cometimes"))

                Label4.Text = Val(Label4.Text) + 1
            End If
            RS.Close()

        Loop
        STrs.Close()

        ' Closing here clears the busy test at the top, so the next query can run; the Catch
        ' branch closes it for the same reason.
        StConn.Close()
        MsgBox("下载完成", , "結束")
        exportdata.Enabled = True
        Catch ex As Exception
            StConn.Close()
            MsgBox(ex.Message, , "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Empty handler with no Handles clause; nothing runs here.
    ''' </summary>
    Private Sub area_code_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub area_code_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' Lists members straight from the member table without touching cardno. Every class except X
    ''' is allowed, and the same birthday, month, sex and visit filters apply.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If all00.Checked = True Then
            date_from = DateAdd("yyyy", -200, Today)
            date_to = DateAdd("yyyy", 0, Today)
        End If
        If all01.Checked = True Then
            date_from = DateAdd("yyyy", -19, Today)
            date_to = DateAdd("yyyy", -10, Today)
        End If
        If all02.Checked = True Then
            date_from = DateAdd("yyyy", -29, Today)
            date_to = DateAdd("yyyy", -20, Today)
        End If
        If all03.Checked = True Then
            date_from = DateAdd("yyyy", -39, Today)
            date_to = DateAdd("yyyy", -30, Today)
        End If
        If all04.Checked = True Then
            date_from = DateAdd("yyyy", -49, Today)
            date_to = DateAdd("yyyy", -40, Today)
        End If
        If all05.Checked = True Then
            date_from = DateAdd("yyyy", -59, Today)
            date_to = DateAdd("yyyy", -50, Today)
        End If
        If all06.Checked = True Then
            date_from = DateAdd("yyyy", -69, Today)
            date_to = DateAdd("yyyy", -60, Today)
        End If
        If all07.Checked = True Then
            date_from = DateAdd("yyyy", -79, Today)
            date_to = DateAdd("yyyy", -70, Today)
        End If

        date_from = DateAdd("yyyy", -1 * Val(Toyear.Text), Today)
        date_to = DateAdd("yyyy", -1 * Val(Frmyear.Text), Today)

        ' Unlike the card queries, the sex filter is set once before the SQL is built, since there
        ' is only one query.
        Choic_CH = ""
        If sex1.Checked = True Then Choic_CH = "sex='M' and "
        If sex2.Checked = True Then Choic_CH = "sex='F' and "

        begdate = Trim(Str(Year(date_from))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(date_from))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(date_from))), 2)
        enddate = Trim(Str(Year(date_to))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(date_to))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(date_to))), 2)

        Label8.Text = begdate & " ~ " & enddate

        If StConn.State = ConnectionState.Open Then Exit Sub
        Choic_CH = ""
        If sex1.Checked = True Then Choic_CH = "sex='M' and "
        If sex2.Checked = True Then Choic_CH = "sex='F' and "

        exportdata.Enabled = False
        amount.Text = 0
        Label3.Text = 0
        Label4.Text = 0
        StConn = New OdbcConnection(FUNCardStr)
        StConn.Open()
        Try

        If birth.Text = "" Then
            ' There is no memberno placeholder here, so when a month is chosen it is the only
            ' parameter.
            SQL = "Select * from member where  " & Choic_CH & " class<>'X' and (birthday>='" & begdate & "' and birthday<='" & enddate & "')"

        Else
            SQL = "Select * from member where " & Choic_CH & " class<>'X' and month(birthday)=? and (birthday>='" & begdate & "' and birthday<='" & enddate & "')"

        End If

        If Val(Promo_times.Text) > 0 Then
            SQL = SQL & " and cometimes>='" & Val(Promo_times.Text) & "'"
        End If

        StConnCom = New OdbcCommand(SQL, StConn)
        If birth.Text <> "" Then StConnCom.Parameters.AddWithValue("month", birth.Text)

        RS = StConnCom.ExecuteReader()
        Grid1.Rows.Clear()
        Do While RS.Read
            ' With no second filter step, Label3 and Label4 rise together and end equal to the
            ' number of member rows returned.
            Label3.Text = Val(Label3.Text) + 1
            Application.DoEvents()
            birth_dat = ""
            If IsDate(RS.Item("birthday")) Then birth_dat = Year(RS.Item("birthday")) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(RS.Item("birthday")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(RS.Item("birthday")))), 2)

            ' The four card columns are left as empty strings so the row keeps the same column
            ' layout the card queries produce, and export positions stay aligned.
            Grid1.Rows.Add(userlogin.Branch_NO, RS.Item("memberno"), RS.Item("card_no"), "", "", "", "", RS.Item("fullname"), birth_dat, RS.Item("sex"), RS.Item("tel"), RS.Item("certificate"), RS.Item("cityarea"), RS.Item("address"), RS.Item("cometimes"))

            Label4.Text = Val(Label4.Text) + 1
        Loop
        RS.Close()

        StConn.Close()
        MsgBox("下载完成", , "結束")
        exportdata.Enabled = True
        Catch ex As Exception
            StConn.Close()
            MsgBox(ex.Message, , "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Copies Grid1 into a new Excel workbook through late-bound COM automation. Excel is kept
    ''' hidden while filling and shown only after the last row is written.
    ''' </summary>
    Private Sub open_data()
        On Error GoTo Err_Handler

        Dim objApp, objBook As Object
        Dim xlRow, xlCol As Integer
        ' CreateObject needs Excel to be installed and registered. If it is not, control jumps to
        ' Err_Handler with objApp still Nothing, so the Quit call there is skipped.
        objApp = CreateObject("excel.application")

        objApp.Visible = False

        objBook = objApp.workbooks.Add()


        ' Marking the new workbook as saved means closing Excel will not ask to save it unless the
        ' user changes it.
        objApp.ActiveWorkbook.Saved = True
        objApp.Sheets(1).Select()
        '設定欄寬
        objApp.Columns("A").Select()
        ' Columns A to J are set to text format so values such as member numbers keep their exact
        ' characters instead of being turned into numbers by Excel. Columns from K on keep Excel's
        ' default format.
        objApp.selection.columnwidth = 10
        objApp.selection.HorizontalAlignment = -4131

        objApp.selection.NumberFormatLocal = "@" ' 文字

        objApp.Columns("B").Select()
        objApp.selection.columnwidth = 20
        objApp.selection.HorizontalAlignment = -4131

        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("C").Select()
        objApp.selection.columnwidth = 10
        objApp.selection.HorizontalAlignment = -4131

        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("D").Select()
        objApp.selection.HorizontalAlignment = -4131
        objApp.selection.columnwidth = 30
        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("E").Select()
        objApp.selection.HorizontalAlignment = -4152
        objApp.selection.columnwidth = 10
        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("F").Select()
        objApp.selection.HorizontalAlignment = -4152
        objApp.selection.columnwidth = 10
        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("G").Select()
        objApp.selection.HorizontalAlignment = -4152
        objApp.selection.columnwidth = 10
        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("H").Select()
        objApp.selection.HorizontalAlignment = -4152
        objApp.selection.columnwidth = 10
        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("I").Select()
        objApp.selection.HorizontalAlignment = -4152
        objApp.selection.columnwidth = 10
        objApp.selection.NumberFormatLocal = "@" ' 文字


        objApp.Columns("J").Select()
        objApp.selection.HorizontalAlignment = -4152
        objApp.selection.columnwidth = 10
        objApp.selection.NumberFormatLocal = "@" ' 文字
        Label3.Text = 0

        ' Excel cells are 1-based, so grid column 0 goes to column 1. Headers take row 1 and data
        ' starts at row 2.
        For xlCol = 0 To Grid1.ColumnCount - 1
            objApp.Cells(1, xlCol + 1).Value = Grid1.Columns(xlCol).HeaderText
        Next
        For xlRow = 0 To Grid1.Rows.Count - 1
            Application.DoEvents()
            For xlCol = 0 To Grid1.ColumnCount - 1
                ' One COM call per cell, so the time grows with rows times columns. Label3 shows
                ' the number of rows copied, and DoEvents keeps the form repainting.
                objApp.Cells(xlRow + 2, xlCol + 1).Value = Grid1.Rows(xlRow).Cells(xlCol).Value
            Next
            Label3.Text = Val(Label3.Text) + 1
        Next

        objApp.Visible = True

        Exit Sub
Err_Handler:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
        ' DisplayAlerts is turned off first so Quit closes the hidden instance without a save
        ' prompt.
        If objApp IsNot Nothing Then objApp.DisplayAlerts = False : objApp.Quit()


    End Sub

    ''' <summary>
    ''' Asks whether to write a CSV file (Yes) or open the grid in Excel (No). DefaultButton2 makes
    ''' No the button that Enter presses.
    ''' </summary>
    Private Sub exportdata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exportdata.Click
        Dim linestr As String
        Dim Writer As System.IO.StreamWriter
        Dim t, i As Integer

        Select Case MsgBox("YES直接匯出CSV檔,NO直接以excell讀出", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "轉檔")


            Case MsgBoxResult.No


                open_data()

                ' The Excel path returns here, so exportdata stays enabled and the CSV steps below
                ' are skipped.
                Exit Sub

        End Select
        On Error GoTo Err_Handler

        Dim byData() As Byte
        Dim ascEncoding As New System.Text.ASCIIEncoding()

        exportdata.Enabled = False
        linestr = ""
        Label3.Text = 0
        For i = 0 To Grid1.ColumnCount - 1
            ' Every header, including the last, is followed by a comma. Data rows below put commas
            ' only between cells.
            linestr = linestr & Grid1.Columns(i).HeaderText & ","
        Next
        ' Each line ends with a newline followed by the character with code 3, and the same ending
        ' is used after every data row.
        linestr = linestr & vbNewLine & Chr(3)
        For t = 0 To Grid1.Rows.Count - 1
            Application.DoEvents()
            For i = 0 To Grid1.ColumnCount - 1
                ' Cell values are joined as they are, with no quoting. A Nothing value adds
                ' nothing, so empty card columns from the member-only query still keep their
                ' commas.
                linestr = linestr & Grid1.Rows(t).Cells(i).Value
                If Grid1.ColumnCount - 1 <> i Then linestr = linestr & ","
            Next
            linestr = linestr & vbNewLine & Chr(3)
            Label3.Text = Val(Label3.Text) + 1
        Next

        ' byData is filled with the ASCII bytes of the text, but the file below is written from
        ' linestr itself.
        ReDim byData(Len(linestr) - 1)
        ascEncoding.GetBytes(linestr, 0, Len(linestr), byData, 0)



        ' The report folder under the program's startup path is created on first export; later
        ' exports reuse it.
        Dim dir As New DirectoryInfo(Application.StartupPath & "\report")


        If Not dir.Exists Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\report")

        End If
        ' FileMode.Create replaces any earlier member.csv, so each export overwrites the last one.
        Dim fsa As New FileStream(Application.StartupPath & "\report\member.csv", FileMode.Create)

        ' Encoding.Default writes in the system's ANSI code page, so Chinese names stay readable
        ' to programs using the same code page.
        Writer = New System.IO.StreamWriter(fsa, System.Text.Encoding.Default)
        Writer.Write(linestr)

        Writer.Close()
        MsgBox(Application.StartupPath & "\report\member.csv" & vbCrLf & "為資料存檔位置", , "Done")

        exportdata.Enabled = True


        Exit Sub
Err_Handler:
        MsgBox(Err.Description, , "Error Code: " & Err.Number)
        exportdata.Enabled = True
        ' Writer is closed only if it was created, so an error while building the text does not
        ' touch it.
        If Writer IsNot Nothing Then Writer.Close()


    End Sub

    ''' <summary>
    ''' Any key typed into the birth month box has its character overwritten, so the month can only
    ''' be chosen from the list built at load.
    ''' </summary>
    Private Sub birth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles birth.KeyPress
        e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' Keeps digits (codes 48 to 57), backspace (8) and the period (46); any other key has its
    ''' character overwritten. The same rule guards Promo_times, Frmyear and Toyear below.
    ''' </summary>
    Private Sub ticket_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Ticket.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Shifts a to z down by 32 to upper case: a, code 97, becomes A, code 65.
    ''' </summary>
    Private Sub cityname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    Private Sub promo_times_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Promo_times.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub Frmyear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Frmyear.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub toyear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Toyear.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If all00.Checked = True Then
            date_from = DateAdd("yyyy", -200, Today)
            date_to = DateAdd("yyyy", 0, Today)
        End If
        If all01.Checked = True Then
            date_from = DateAdd("yyyy", -19, Today)
            date_to = DateAdd("yyyy", -10, Today)
        End If
        If all02.Checked = True Then
            date_from = DateAdd("yyyy", -29, Today)
            date_to = DateAdd("yyyy", -20, Today)
        End If
        If all03.Checked = True Then
            date_from = DateAdd("yyyy", -39, Today)
            date_to = DateAdd("yyyy", -30, Today)
        End If
        If all04.Checked = True Then
            date_from = DateAdd("yyyy", -49, Today)
            date_to = DateAdd("yyyy", -40, Today)
        End If
        If all05.Checked = True Then
            date_from = DateAdd("yyyy", -59, Today)
            date_to = DateAdd("yyyy", -50, Today)
        End If
        If all06.Checked = True Then
            date_from = DateAdd("yyyy", -69, Today)
            date_to = DateAdd("yyyy", -60, Today)
        End If
        If all07.Checked = True Then
            date_from = DateAdd("yyyy", -79, Today)
            date_to = DateAdd("yyyy", -70, Today)
        End If

        date_from = DateAdd("yyyy", -1 * Val(Toyear.Text), Today)
        date_to = DateAdd("yyyy", -1 * Val(Frmyear.Text), Today)

        begdate = Trim(Str(Year(date_from))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(date_from))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(date_from))), 2)
        enddate = Trim(Str(Year(date_to))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(date_to))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(date_to))), 2)
        Label8.Text = begdate & " ~ " & enddate
        money.Text = Val(money.Text)
        If Val(money.Text) < 0 Then
            MsgBox("彩票不的低於0張", , "Error")
            Exit Sub
        End If

        If StConn.State = ConnectionState.Open Then Exit Sub
        exportdata.Enabled = False
        If StConn.State = ConnectionState.Open Then Exit Sub

        Choic_CH = ""
        If sex0.Enabled = False Then
            If sex1.Enabled = True Then
                Gender = "M"
            Else
                Gender = "F"
            End If
        Else
            Gender = ""
        End If
        If Gender <> "" Then Choic_CH = "sex='" & Gender & "' and "

        amount.Text = 0


        Label4.Text = 0
        Label3.Text = 0
        StConn = New OdbcConnection(FUNCardStr)
        StConn.Open()
        Try
        SQL = "Select count(*) total from cardno where ban<>'*' and mid(memberno,2,2)='0R' and amount>='" & Val(money.Text) & "'"

        StConnCom = New OdbcCommand(SQL, StConn)
        STrs = StConnCom.ExecuteReader()
        If STrs.Read Then
            amount.Text = STrs.Item("total")
        End If
        STrs.Close()
        SQL = "Select * from cardno where ban<>'*' and mid(memberno,2,2)='0R' and amount>='" & Val(money.Text) & "'"

        StConnCom = New OdbcCommand(SQL, StConn)

        STrs = StConnCom.ExecuteReader()

        Grid1.Rows.Clear()

        Do While STrs.Read
            Label3.Text = Val(Label3.Text) + 1
            Application.DoEvents()
            Choic_CH = ""
            If sex1.Checked = True Then Choic_CH = "sex='M' and "
            If sex2.Checked = True Then Choic_CH = "sex='F' and "

            If birth.Text = "" Then
                SQL = "Select * from member where " & Choic_CH & " class='M' and memberno=? and (birthday>='" & begdate & "' and birthday<='" & enddate & "')"
            Else

                SQL = "Select * from member where " & Choic_CH & " class='M' and month(birthday)=? and memberno=? and (birthday>='" & begdate & "' and birthday<='" & enddate & "')"

            End If

            If Val(Promo_times.Text) > 0 Then
                SQL = SQL & " and cometimes>='" & Val(Promo_times.Text) & "'"
            End If

            StConnCom = New OdbcCommand(SQL, StConn)
            If birth.Text <> "" Then StConnCom.Parameters.AddWithValue("month", birth.Text)
            StConnCom.Parameters.AddWithValue("memberno", STrs.Item("memberno"))

            RS = StConnCom.ExecuteReader()

            If RS.Read Then
                birth_dat = ""
                If IsDate(RS.Item("birthday")) Then birth_dat = Year(RS.Item("birthday")) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(RS.Item("birthday")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(RS.Item("birthday")))), 2)

                Grid1.Rows.Add(userlogin.Branch_NO, STrs.Item("memberno"), STrs.Item("card_no"), STrs.Item("lastticket") + STrs.Item("newticket"), STrs.Item("newcredit") + STrs.Item("newbonus"), STrs.Item("amount"), STrs.Item("lastdate") & " " & STrs.Item("lasttime"), RS.Item("fullname"), birth_dat, RS.Item("sex"), RS.Item("tel"), RS.Item("certificate"), RS.Item("cityarea"), RS.Item("address"), RS.Item("cometimes"))

                Label4.Text = Val(Label4.Text) + 1
            End If
            RS.Close()

        Loop
        STrs.Close()

        StConn.Close()
        MsgBox("下载完成", , "結束")
        exportdata.Enabled = True
        Catch ex As Exception
            StConn.Close()
            MsgBox(ex.Message, , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Forces the form back to the primary screen's full size on every resize. The grid keeps its
    ''' top-left position and stretches to 40 pixels less than the screen width and down to 100
    ''' pixels above the screen bottom: on a 1920 by 1080 screen, a grid at y 120 becomes 1880 by
    ''' 860.
    ''' </summary>
    Private Sub memberlist_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        Me.Size = New System.Drawing.Size(screenWidth, screenHeight)
        Dim x As Integer = Grid1.Location.X
        Dim y As Integer = Grid1.Location.Y

        Grid1.Size = New System.Drawing.Size(screenWidth - 40, screenHeight - y - 100)


    End Sub

  
End Class
