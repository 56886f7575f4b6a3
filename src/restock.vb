Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Globalization

Public Class restock
    'ODBC 的接續位置

    '資料庫連接宣告
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand

    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    ''' <summary>
    ''' SQL Server connection used only by CHGift to read the item master pt1. CHGift returns at
    ''' once while it is still open.
    ''' </summary>
    Dim MISConn As New SqlConnection
    Dim MISGiftConCom As SqlCommand
    Dim MISGiftRs As SqlDataReader
    Dim MISgiftStr As String '取得位置
    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet

    ''' <summary>
    ''' Working month of the branch as "yyyy/MM", read from logstore in Load. Button4, Button6 and
    ''' Button7 refuse any header whose date falls outside this year and month.
    ''' </summary>
    Dim Workmon As String
    Dim Tickmon As String
    Dim SQL As String
    ''' <summary>
    ''' Rebuilt from the clock before saving or printing. Button9 joins LogDay and LogTime into the
    ''' vtime of each restock row, and the print heading shows both. Load and Button13 also
    ''' overwrite LogDay with each header's date while they fill Grid1.
    ''' </summary>
    Dim LogTime As String 'Log_時間
    Dim LogDay As String 'LOG_日
    ''' <summary>
    ''' Set to "1" in Load and used as the ban value in the rfloat, restock and curr queries, so
    ''' only records with that ban are listed, numbered or totalled.
    ''' </summary>
    Dim Xban As String

    '多國語系
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo
    Dim RowStyle As New DataGridViewCellStyle

    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    ''' <summary>
    ''' Line counter for the page being printed. Each line is drawn at y = 20 * RowList.
    ''' </summary>
    Dim RowList As Integer
    ''' <summary>
    ''' The Insert key starts a new item line through Button6, but only when Button6 is enabled and
    ''' no item code is being typed.
    ''' </summary>
    Private Sub restock_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Button6.Enabled = False Or giftno.Text <> "" Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Insert
                Button6.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Reads the branch's working months, fills Grid1 with this month's headers for ban Xban
    ''' (newest number first) and shows the lines of the top header. When Lang_X is "C" it also
    ''' converts the captions to Simplified Chinese.
    ''' </summary>
    Private Sub restock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '(二) 初值設定
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2) 'Log_時間
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) 'Log_日
        MISgiftStr = userlogin.SQLGift_STR
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        ' Pre-fills the search filter for header numbers with the last two digits of the year.
        ' These are also the first two digits of every header number that Button4 builds.
        sfloatno.Text = Microsoft.VisualBasic.Right(Trim(Str(Year(Today))), 2)
        Xban = "1"
        '資料庫連線部份
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' The branch's logstore row supplies workmon and tickmon. Without that row a message is
        ' shown and loading stops, which leaves Workmon empty and Grid1 unfilled.
        SQL = "Select * from logstore where brano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            ' Year, "/", then the month padded to two digits, so month 3 gives "yyyy/03".
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox("分店作業代碼有誤", , "Error")
            Exit Sub
        End If
        rs.Close()
        ' The LIKE pattern is the current year, "-", the two-digit month and "%", so only headers
        ' dated in the current calendar month are listed.
        SQL = "Select * from rfloat where ban='" & Xban & "' and date like'" & Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "%' and logbrano='" & userlogin.Branch_NO & "' order by floatno desc"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        ' Rows arrive in descending floatno order, so the text boxes end up holding the last row
        ' read. ShowData below then overwrites them from Grid1's first row. DoEvents lets the
        ' window repaint while the rows load.
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2) 'Log_日
            ' Grid1 columns are date, header number, compno, ecomp and amount, with the amount
            ' rounded and formatted to Dig_Qty decimals. Cell 4 is the header total that Button7
            ' and Button9 update and that the printout shows.
            Grid1.Rows.Add(LogDay, rs("floatno"), rs("compno"), rs("ecomp"), FormatNumber(System.Math.Round(rs("amount"), userlogin.Dig_Qty), userlogin.Dig_Qty))
            rdate.Text = LogDay
            floatno.Text = rs("floatno")
            compno.Text = rs("compno")
            ecomp.Text = rs("ecomp")
        Loop
        rs.Close()
        Conn.Close()
        ' Selects the first (newest) header so that ShowData has a CurrentRow to read.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        ShowData()
        Grid1.Focus()
        If userlogin.Lang_X = "C" Then
            Dim ControlArrayLen As Integer = 0
            '將窗體內的控制項名稱及 Text值變成簡體中文
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            ' ControlArrayLen walks Me.Controls by index alongside the For Each. Labels and
            ' buttons are converted directly; group boxes, panels, menu strips and grids are
            ' passed to exChangSimpLe.
            For Each ctl In Me.Controls
                If TypeOf Me.Controls(ControlArrayLen) Is Label Then '文字字串轉換成簡體
                    Me.Controls(ControlArrayLen).Text = StrConv(Me.Controls(ControlArrayLen).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(ControlArrayLen) Is Button Then '文字字串轉換成簡體
                    Me.Controls(ControlArrayLen).Text = StrConv(Me.Controls(ControlArrayLen).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(ControlArrayLen) Is GroupBox Then
                    exChangSimpLe(Me.Controls(ControlArrayLen))
                End If
                If TypeOf Me.Controls(ControlArrayLen) Is Panel Then
                    exChangSimpLe(Me.Controls(ControlArrayLen))
                End If
                If TypeOf Me.Controls(ControlArrayLen) Is MenuStrip Then
                    exChangSimpLe(Me.Controls(ControlArrayLen))
                End If
                If TypeOf Me.Controls(ControlArrayLen) Is DataGridView Then
                    exChangSimpLe(Me.Controls(ControlArrayLen))
                End If
                ControlArrayLen += 1
            Next
            ' Grid column headers are not control Text, so they are converted here one by one.
            For i As Integer = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(i).HeaderText = StrConv(Grid1.Columns(i).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next
            For i As Integer = 0 To Grid2.ColumnCount - 1
                Grid2.Columns(i).HeaderText = StrConv(Grid2.Columns(i).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Starts a new header. It clears the header and item boxes, sets the date to today, and
    ''' enables header entry (GroupBox3). Grid1 and GroupBox5 stay locked until Button4 or Button10
    ''' re-enables them.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Conn.State = ConnectionState.Open Then Exit Sub
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2) 'Log_時間
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) 'Log_日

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
        Grid1.Enabled = False
        compno.Focus()


    End Sub

    ''' <summary>
    ''' Enter submits the header through Button4. ASCII a–z (97–122) minus 32 become A–Z, so 'b'
    ''' (98) becomes 'B' (66).
    ''' </summary>
    Private Sub compno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles compno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Button4.PerformClick()
        End If
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the item lookup in CHGift. Otherwise lowercase letters are uppercased the same
    ''' way as in compno.
    ''' </summary>
    Private Sub giftno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles giftno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            CHGift()
        ElseIf Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub
    Private Sub unpri_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles unpri.KeyPress
        ' Only digits (48–57), backspace (8) and '.' (46) are allowed. Any other key is replaced
        ' with Chr(0) so that no character is typed.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub qty_Click(sender As System.Object, e As System.EventArgs) Handles qty.Click

    End Sub

    Private Sub qty_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles qty.KeyPress
        ' Enter saves the line through Button9 before the filter below blanks the key. Because
        ' only digits and backspace pass, quantities are whole numbers.
        If Asc(e.KeyChar) = 13 Then
            Button9.PerformClick()
        End If
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Needs a selected header. It locks the header list and header entry and enables GroupBox2.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If floatno.Text = "" Then
            Exit Sub
        Else
            GroupBox1.Enabled = False
            GroupBox3.Enabled = False
            GroupBox2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Typing the header's compno triggers the supplier lookup, unless another database operation
    ''' holds Conn.
    ''' </summary>
    Private Sub compno_TextChanged(sender As Object, e As System.EventArgs) Handles compno.TextChanged
        If Conn.State = ConnectionState.Open Then Exit Sub
        CHsupp()
    End Sub
    Private Sub CHsupp()
        ' The lookup runs only at exactly two characters; at other lengths ecomp keeps its current
        ' text.
        If Len(compno.Text) <> 2 Then Exit Sub
        ' In area "T" an operator who is not a supervisor cannot pick "AU" while no supplier name
        ' is shown. Clearing the code fires TextChanged again with empty text, which stops at the
        ' length check.
        If userlogin.Area_Loca = "T" And UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" Then '分店
            If ecomp.Text = "" Then
                If Trim(compno.Text) = "AU" Then
                    compno.Text = ""
                    Exit Sub
                End If
            End If
        End If
        Select Case Conn.State
            Case ConnectionState.Open
                Exit Sub
            Case Else
                Try
                    Conn = New OdbcConnection(VNGiftStr)
                    Conn.Open()
                Catch ex As Exception
                    MsgBox("無法連線到資料庫:" & ex.Message)
                    Me.Close()
                    Exit Sub
                End Try
        End Select
        SQL = "select * from supp where compno=? order by compno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        rs = ConnCom.ExecuteReader
        ' ecomp is emptied when no supplier matches, and Button4 then refuses to create the
        ' header.
        If rs.Read Then
            ecomp.Text = rs("ecomp")
        Else
            ecomp.Text = ""
        End If
        rs.Close()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Full item code: the header's compno prefix plus the six-character code. CHGift and Button9
    ''' set it, and it is the giftno key in mgift and restock.
    ''' </summary>
    Private New_Gift As String
    Private Sub CHGift()
        ' Accepts a 6-character code, which is matched against pt1.giftno with the gifthead
        ' prefix, or a 13-character code, which is matched against pt1.pt1code. Any other length
        ' clears the item fields.
        If Len(giftno.Text) <> 6 And Len(giftno.Text) <> 13 Then '代號數不合
            gift.Text = ""
            qty.Text = ""
            unpri.Text = ""
            Exit Sub
        End If
        ' For example, gifthead "AB" and code "123456" give "AB123456".
        New_Gift = UCase(gifthead.Text & giftno.Text)
        ' Any runtime error below jumps to L0, which closes whichever connections are open and
        ' shows the error number and description.
        On Error GoTo L0

        ' Does nothing while a previous lookup's SQL Server connection is still open.
        If MISConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        '由SQL抓出資料流到LOCAL
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        MISConn = New SqlConnection(MISgiftStr)
        MISConn.Open()
        ' Both branches build the same pair of queries, so only the code length decides which
        ' column is matched.
        If userlogin.Area_Loca = "T" And gifthead.Text = "AU" Then '清貨
            If Len(giftno.Text) <> 13 Then
                SQL = "select * from pt1 where giftno=@giftno and  del='N' order by giftno"
            Else
                SQL = "select * from pt1 where pt1code=@pt1code and  del='N' order by pt1code"
            End If
        Else
            If Len(giftno.Text) <> 13 Then
                SQL = "select * from pt1 where giftno=@giftno and  del='N' order by giftno"
            Else
                SQL = "select * from pt1 where pt1code=@pt1code and  del='N' order by pt1code"
            End If
        End If
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        ' Both named parameters are supplied every time, and the chosen query refers to just one
        ' of them.
        MISGiftConCom.Parameters.AddWithValue("@giftno", New_Gift)
        MISGiftConCom.Parameters.AddWithValue("@pt1code", giftno.Text)
        MISGiftRs = MISGiftConCom.ExecuteReader
        If MISGiftRs.Read Then
            ' For a 13-character code, the item's compno must equal the header's prefix. The code
            ' box then shows characters 3–8 of pt1.giftno ("AB123456" becomes "123456"), so
            ' Button9's six-character check passes, and New_Gift takes the full code.
            If Len(giftno.Text) = 13 Then
                If gifthead.Text <> MISGiftRs("compno") Then
                    giftno.Text = ""
                    giftno.Focus()
                    MISGiftRs.Close()
                    MISConn.Close()
                    Conn.Close()
                    MsgBox(" 廠商碼不同", , "Error")
                    Exit Sub
                End If
                giftno.Text = Mid(MISGiftRs("giftno"), 3, 6)
                New_Gift = MISGiftRs("giftno")
            End If

            gift.Text = MISGiftRs("gift")
            ' unpri is filled with the pt1 cost. The user can still change it before Button9 saves
            ' the line.
            unpri.Text = MISGiftRs("cost")
            Dim pt1code As String
            pt1code = MISGiftRs("pt1code")
            Dim model As String
            model = MISGiftRs("model")
            Dim sectick As Double
            sectick = MISGiftRs("point2") '匯率*2
            Dim untick As Long
            untick = MISGiftRs("point") '匯率
            Dim yesno As String
            yesno = MISGiftRs("flag")
            ' Any flag other than "Y" is stored as "N".
            If yesno <> "Y" Then '生效否
                yesno = "N"
            End If

            ' Mirrors the item into this branch's mgift so that Button9's update has a row to
            ' change. The row is inserted when missing; otherwise price, flags, name and supplier
            ' name are refreshed.
            SQL = "select * from mgift where giftno=? and logbrano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@giftno", New_Gift)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read() = False Then
                ' The new row takes its cost from pt1 and its compno from the header box. ecomp,
                ' gift and unit are put into the SQL text through tTransfer; the other values are
                ' parameters.
                SQL = "insert into MGIFT(logbrano,compno,ecomp,giftno,gift,unit,unpri,untick,natcode,memo,sectick,yesno)" & " " & "values (?,?,'" & tTransfer(ecomp.Text) & "',?," & "'" & tTransfer(MISGiftRs("gift")) & "','" & tTransfer(MISGiftRs("unit")) & "',?,?,?,?,?,?)"
                ' ODBC binds "?" placeholders by position, so parameters must be added in the
                ' order the question marks appear; the "@" names are not used for matching.
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                ConnCom.Parameters.AddWithValue("@compno", compno.Text)
                ConnCom.Parameters.AddWithValue("@giftno", New_Gift)
                ConnCom.Parameters.AddWithValue("@unpri", CStr(MISGiftRs("cost")))
                ConnCom.Parameters.AddWithValue("@untick", CStr(untick))
                ConnCom.Parameters.AddWithValue("@natcode", pt1code)
                ConnCom.Parameters.AddWithValue("@memo", model)
                ConnCom.Parameters.AddWithValue("@sectick", CStr(sectick))
                ConnCom.Parameters.AddWithValue("@yesno", yesno)
            Else
                ' An existing row gets the header date and the price in the unpri box, which holds
                ' the pt1 cost just loaded. Stock quantities are not changed here.
                SQL = "update mgift set" & " " & "date=?,unpri=?,yesno=?,untick=?,sectick=?,gift='" & tTransfer(gift.Text) & "',ecomp='" & tTransfer(ecomp.Text) & "' where logbrano=? and giftno=?"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@date", rdate.Text)
                ConnCom.Parameters.AddWithValue("@unpri", CStr(Val(unpri.Text)))
                ConnCom.Parameters.AddWithValue("@yesno", yesno)
                ConnCom.Parameters.AddWithValue("@untick", CStr(untick))
                ConnCom.Parameters.AddWithValue("@sectick", CStr(sectick))
                ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                ConnCom.Parameters.AddWithValue("@giftno", New_Gift)
            End If
            ConnCom.ExecuteNonQuery()
            rs.Close()
        Else
            ' No matching item: close both connections, show the input-error message and clear the
            ' code for retyping.
            MISGiftRs.Close()
            MISConn.Close()
            Conn.Close()
            MsgBox(GLang(userlogin.Area_Loca, "msginputerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            giftno.Text = ""
            giftno.Focus()

            Exit Sub
        End If
        MISGiftRs.Close()
        MISConn.Close()
        Conn.Close()
        ' On success focus moves to qty, where Enter saves the line through Button9.
        qty.Focus()
        Exit Sub
L0:
        If Conn.State = ConnectionState.Open Then
            Conn.Close()
        End If
        If MISConn.State = ConnectionState.Open Then
            MISConn.Close()
        End If
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub
    ''' <summary>
    ''' Copies the first five columns of Grid2 into PTdata, resets paging to 40 lines per page, then
    ''' prints or previews. Both paths raise sPrintDoc.PrintPage.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        If Conn.State = ConnectionState.Open Then Exit Sub
        Grid1.Enabled = False
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2) 'Log_時間
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) 'Log_日

        TotalLines = 0
        ' 起始化頁數
        Page = 0
        ' 起始計數器
        Count = 0
        ' 設定每頁可印出行數
        Lines = 40
        ' TotalLines ends equal to Grid2's row count. PTdata has room for 100001 rows.
        For n As Double = 0 To Grid2.Rows.Count - 1 Step 1
            PTdata(TotalLines, 0) = Grid2.Rows(n).Cells(0).Value
            PTdata(TotalLines, 1) = Grid2.Rows(n).Cells(1).Value
            PTdata(TotalLines, 2) = Grid2.Rows(n).Cells(2).Value
            PTdata(TotalLines, 3) = Grid2.Rows(n).Cells(3).Value
            PTdata(TotalLines, 4) = Grid2.Rows(n).Cells(4).Value
            TotalLines = TotalLines + 1
        Next
        Grid1.Enabled = True
        ' MsgBox style 4 is Yes/No. Yes opens the preview; No shows the printer dialog and prints
        ' if it is confirmed. MsgBoxResult.No and DialogResult.No share the value 7, so the
        ' comparison works.
        Result = MsgBox(GLang(userlogin.Area_Loca, "msgpreprint"), 4, GLang(userlogin.Area_Loca, "msgprint"))
        If Result = DialogResult.No Then
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Paging state kept between PrintPage calls. TotalLines is the number of filled PTdata rows,
    ''' Page is the current page index, and Count is the first row of that page. Lines is the rows
    ''' per page, which Button11 sets to 40 before each print.
    ''' </summary>
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50
    ''' <summary>
    ''' Only columns 0–4 are filled: code, name, price, quantity and line total.
    ''' </summary>
    Private PTdata(100000, 20) As String
    ''' <summary>
    ''' Runs once per page. It draws the title, header details and column headings on every page,
    ''' then up to Lines rows, and on the last page the total and signature line.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim ptFont As New Font("新細明體", 10)
        Dim ptFont1 As New Font("新細明體", 14)
        Dim ptFont2 As New Font("新細明體", 10)
        Dim g As Graphics = e.Graphics
        If Grid2.Rows.Count = 0 Then
            ptFont.Dispose() : ptFont1.Dispose() : ptFont2.Dispose()
            Exit Sub
        End If
        Count = Page * Lines    ' 計算行數
        RowList = 0
        For i As Integer = Count To Count + Lines - 1
            ' The heading block is drawn on the first pass of each page only, and RowList then
            ' points below it for the data rows.
            If RowList = 0 Then
                RowList = RowList + 1
                g.DrawString("(" & Me.Text & ")", ptFont1, Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 2
                g.DrawString(GLang(userlogin.Area_Loca, "msgprintdate") & " : " & LogDay & " " & LogTime, ptFont, Brushes.Black, 120, 20 * RowList)
                g.DrawString(GLang(userlogin.Area_Loca, "msgpage") & " : " & Page + 1, ptFont, Brushes.Black, 600, 20 * RowList)
                RowList = RowList + 2
                g.DrawString(DataGridViewTextBoxColumn1.HeaderText & " : " & rdate.Text, ptFont, Brushes.Black, 120, 20 * RowList)
                g.DrawString(DataGridViewTextBoxColumn3.HeaderText & " : " & floatno.Text, ptFont, Brushes.Black, 500, 20 * RowList)
                RowList = RowList + 1
                g.DrawString(DataGridViewTextBoxColumn2.HeaderText & " : " & compno.Text, ptFont, Brushes.Black, 120, 20 * RowList)
                g.DrawString(DataGridViewTextBoxColumn4.HeaderText & " : " & ecomp.Text, ptFont, Brushes.Black, 500, 20 * RowList)
                RowList = RowList + 1
                g.DrawString("===========================================================================", ptFont, Brushes.Black, 120, 20 * RowList)
                RowList = RowList + 1
                g.DrawString(GWord(Column1.HeaderText, 1, 10), ptFont2, Brushes.Black, 120, 20 * RowList)
                g.DrawString(GWord(Column2.HeaderText, 1, 20), ptFont2, Brushes.Black, 200, 20 * RowList)
                g.DrawString(GWord(Column3.HeaderText, 1, 10), ptFont2, Brushes.Black, 400, 20 * RowList)
                g.DrawString(GWord(Column4.HeaderText, 1, 10), ptFont2, Brushes.Black, 500, 20 * RowList)
                g.DrawString(GWord(Column5.HeaderText, 1, 10), ptFont2, Brushes.Black, 600, 20 * RowList)
                ' Area "V" adds a second heading line with further parts of each column header.
                If userlogin.Area_Loca = "V" Then
                    RowList = RowList + 1
                    g.DrawString(GWord(Column1.HeaderText, 11, 30), ptFont2, Brushes.Black, 120, 20 * RowList)
                    g.DrawString(GWord(Column2.HeaderText, 31, 60), ptFont2, Brushes.Black, 200, 20 * RowList)
                    g.DrawString(GWord(Column3.HeaderText, 11, 20), ptFont2, Brushes.Black, 400, 20 * RowList)
                    g.DrawString(GWord(Column4.HeaderText, 11, 20), ptFont2, Brushes.Black, 500, 20 * RowList)
                    g.DrawString(GWord(Column5.HeaderText, 11, 20), ptFont2, Brushes.Black, 600, 20 * RowList)
                End If
                RowList = RowList + 1
                g.DrawString("========", ptFont, Brushes.Black, 120, 20 * RowList)
                g.DrawString("========================", ptFont, Brushes.Black, 200, 20 * RowList)
                g.DrawString("===========", ptFont, Brushes.Black, 400, 20 * RowList)
                g.DrawString("===========", ptFont, Brushes.Black, 500, 20 * RowList)
                g.DrawString("============", ptFont, Brushes.Black, 600, 20 * RowList)
                RowList = RowList + 1
            End If


            g.DrawString(PTdata(i, 0), ptFont, Brushes.Black, 120, 20 * RowList)
            g.DrawString(PTdata(i, 1), ptFont, Brushes.Black, 200, 20 * RowList)
            ' Numeric columns are right-aligned by moving x 6 units right for each character fewer
            ' than 13 (15 for the total column). "1,234.00" has 8 characters, so it is drawn at
            ' 400 + (13 − 8) × 6 = 430.
            g.DrawString(PTdata(i, 2), ptFont, Brushes.Black, 400 + (13 - Len(Trim(PTdata(i, 2)))) * 6, 20 * RowList)
            g.DrawString(PTdata(i, 3), ptFont, Brushes.Black, 500 + (13 - Len(Trim(PTdata(i, 3)))) * 6, 20 * RowList)
            g.DrawString(PTdata(i, 4), ptFont, Brushes.Black, 600 + (15 - Len(Trim(PTdata(i, 4)))) * 6, 20 * RowList)
            RowList = RowList + 1
            If i + 1 >= TotalLines Then
                Exit For
            End If
        Next
        ' More pages follow while rows remain past this page. With 95 rows, after page 1 the test
        ' is 40 + 40 < 95, which is true. After page 2 it is 80 + 40 ≥ 95, so the footer is drawn
        ' and Page is reset for the next print.
        If Count + Lines < TotalLines Then   ' 檢查是否有剩餘的資料還未印出
            e.HasMorePages = True
            Page = Page + 1
        Else
            g.DrawString("===========================================================================", ptFont, Brushes.Black, 120, 20 * RowList)
            RowList = RowList + 1
            g.DrawString(GLang(userlogin.Area_Loca, "msgtotal"), ptFont, Brushes.Black, 120, 20 * RowList)
            ' The grand total is the amount of Grid1's current header, not a sum of PTdata.
            g.DrawString(Grid1.CurrentRow.Cells(4).Value, ptFont, Brushes.Black, 600 + (15 - Len(Trim(Grid1.CurrentRow.Cells(4).Value))) * 6, 20 * RowList)
            RowList = RowList + 2
            g.DrawString("主管: :                                            會計: :                                               制表:", ptFont, Brushes.Black, 100, 20 * RowList)
            e.HasMorePages = False
            Page = 0
        End If
        ptFont.Dispose() : ptFont1.Dispose() : ptFont2.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes the selected line of the current header and reverses its stock effect. It is blocked
    ''' for "AU" when the operator in area T is neither supervisor nor administrator, and also when
    ''' there is no header, the date is outside Workmon, Grid2 is empty or Conn is busy.
    ''' </summary>
    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim amt As Double
        amt = 0
        If userlogin.Area_Loca = "T" And UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" And UCase(userlogin.Opertor_Kind) <> "ADMINISTRATOR" Then
            If compno.Text = "AU" Then '品牌代號正確
                Exit Sub
            End If
        End If
        Select Case floatno.Text
            Case ""
                Exit Sub
            Case Else
                If Year(rdate.Text) <> Year(Workmon) Or Month(rdate.Text) <> Month(Workmon) Then
                    MsgBox(GLang(userlogin.Area_Loca, "msgworkmon") & Year(Workmon) & "/" & Month(Workmon), , GLang(userlogin.Area_Loca, "msgworkerror"))
                    Exit Sub
                End If
                If Grid2.Rows.Count = 0 Then
                    Exit Sub
                End If
                Grid2.Enabled = False
                If Conn.State = ConnectionState.Open Then Exit Sub
                ' 4 + 256 means Yes/No with No as the default button. The prompt shows the line's
                ' code, name and quantity.
                Result = MsgBox(GLang(userlogin.Area_Loca, "delyesno") & "(" & Grid2.CurrentRow.Cells(0).Value & ")" & Grid2.CurrentRow.Cells(1).Value & "x" & Grid2.CurrentRow.Cells(3).Value, 4 + 256, GLang(userlogin.Area_Loca, "msgdel"))
                If Result = DialogResult.No Then
                    Grid2.Enabled = True
                    Exit Sub
                Else
                    '判斷庫存是否足夠
                    Conn = New OdbcConnection(VNGiftStr)
                    Conn.Open()
                    SQL = "select * from mgift where giftno='" & Grid2.CurrentRow.Cells(0).Value & "' and logbrano='" & userlogin.Branch_NO & "'"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    rs = ConnCom.ExecuteReader
                    ' Refuses when the line quantity exceeds the item's talking figure, so the
                    ' reversal cannot push it below zero. It also refuses when the branch has no
                    ' mgift row for the code.
                    If rs.Read Then
                        If unFormatNum(Grid2.CurrentRow.Cells(3).Value) > rs("talking") Then
                            MsgBox(GLang(userlogin.Area_Loca, "msgstocklow"), , GLang(userlogin.Area_Loca, "msgerror"))
                            rs.Close()
                            Conn.Close()
                            Grid2.Enabled = True
                            Exit Sub
                        End If
                    Else
                        MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                        rs.Close()
                        Conn.Close()
                        Grid2.Enabled = True
                        Exit Sub
                    End If
                    rs.Close()
                    ' Subtracts the line value (price × quantity) from restcost and the quantity
                    ' from rqty, stock and talking, the reverse of Button9's additions. Price
                    ' 12.50 and quantity 4 take 50 off restcost and 4 off each quantity.
                    SQL = "update mgift set restcost=restcost-'" & unFormatNum(Grid2.CurrentRow.Cells(2).Value) * unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "',rqty=rqty-'" & unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "',stock=stock-'" & unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "',talking=talking-'" & unFormatNum(Grid2.CurrentRow.Cells(3).Value) & "'where logbrano='" & userlogin.Branch_NO & "' and giftno='" & Grid2.CurrentRow.Cells(0).Value & "'"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.ExecuteNonQuery()
                    '刪除記錄檔
                    SQL = "delete from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "' and vtime='" & Grid2.CurrentRow.Cells(5).Value & "' and giftno='" & Grid2.CurrentRow.Cells(0).Value & "'"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.ExecuteNonQuery()
                    ' The header total is recomputed as the sum of unpri × qty over the remaining
                    ' lines rather than reduced. A header with no lines left gets 0.
                    SQL = "select * from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "'"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    rs = ConnCom.ExecuteReader
                    Do While rs.Read
                        amt = amt + rs("unpri") * rs("qty")
                    Loop
                    rs.Close()
                    SQL = "update rfloat set amount='" & amt & "' where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "';"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.ExecuteNonQuery()
                    ' Keeps Grid1's amount in step with rfloat.amount.
                    Grid1.CurrentRow.Cells(4).Value = FormatNumber(System.Math.Round(amt, userlogin.Dig_Qty), userlogin.Dig_Qty)
                    Conn.Close()
                    If Grid2.Rows.Count > 0 Then
                        Grid2.Rows.RemoveAt(Grid2.CurrentCell.RowIndex)
                    End If
                    Grid2.Enabled = True
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Creates a new header. It validates the supplier and date, takes the next number from the
    ''' curr counter, inserts the rfloat row, puts it at the top of Grid1 and opens item entry.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim SMM As String

        ' In area T an operator who is not a supervisor or administrator cannot use "AU"; the code
        ' and name are cleared and header entry stays open.
        If userlogin.Area_Loca = "T" And UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" And UCase(userlogin.Opertor_Kind) <> "ADMINISTRATOR" Then
            If Trim(compno.Text) = "AU" Then '品牌代號正確
                compno.Text = ""
                ecomp.Text = ""
                compno.Focus()
                GroupBox3.Enabled = True
                Exit Sub
            End If
        End If

        If compno.Text = "" Or ecomp.Text = "" Then '品牌代號正確
            compno.Focus()
        Else
            ' The date must parse and fall within the working month.
            If Not IsDate(rdate.Text) Then
                Exit Sub
            End If
            If Year(rdate.Text) <> Year(Workmon) Or Month(rdate.Text) <> Month(Workmon) Then
                MsgBox(GLang(userlogin.Area_Loca, "msgworkmon") & Year(Workmon) & "/" & Month(Workmon), , GLang(userlogin.Area_Loca, "msgworkerror"))
                Exit Sub
            End If
            ' SMM is the last two digits of the year followed by the two-digit month, so month 7
            ' supplies "07".
            SMM = Microsoft.VisualBasic.Right("00" & Trim(Str(Year(rdate.Text))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rdate.Text))), 2)
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            SQL = "select * from curr where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and tfloat='" & SMM & "' order by logbrano,ban,tfloat;"
            ConnCom = New OdbcCommand(SQL, Conn)
            rs = ConnCom.ExecuteReader
            ' The counter is kept per branch, ban and SMM. The first header of a month gets SMM &
            ' "0001" and a counter row set to 1. Later headers get currno + 1 padded to four
            ' digits, so currno 41 gives "0042". Right keeps only the last four digits, so currno
            ' 9999 would give "0000".
            If rs.Read = False Then
                SQL = "insert into curr (logbrano,ban,tfloat,currno) values ('" & userlogin.Branch_NO & "','" & Xban & "','" & SMM & "',1);"
                floatno.Text = SMM & "0001"
            Else
                floatno.Text = SMM & Microsoft.VisualBasic.Right("0000" & Trim(Str(rs("currno") + 1)), 4)
                SQL = "update curr set currno=currno+1 where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and tfloat='" & SMM & "';"
            End If
            rs.Close()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()
            ' Parameters bind by position. ban is written as Xban followed by one space.
            SQL = "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp) VALUES (?,?,?,?,?,'" & tTransfer(ecomp.Text) & "');"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            ConnCom.Parameters.AddWithValue("@date", rdate.Text)
            ConnCom.Parameters.AddWithValue("@ban", Xban & " ")
            ConnCom.Parameters.AddWithValue("@floatno", floatno.Text)
            ConnCom.Parameters.AddWithValue("@compno", compno.Text)
            ConnCom.ExecuteNonQuery()
            Conn.Close()
            ' The new header's amount starts at 0 until Button9 adds lines.
            Grid1.Rows.Insert(0, rdate.Text, floatno.Text, compno.Text, ecomp.Text, 0)
            If Grid1.Rows.Count > 0 Then
                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            End If
            Grid2.Rows.Clear()
            Grid1.Enabled = True
            GroupBox5.Enabled = True
            GroupBox3.Enabled = False
            Grid1.Enabled = True
            GroupBox1.Enabled = False
            GroupBox2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns to the header list and disables the item areas.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        GroupBox4.Enabled = False
    End Sub
    ''' <summary>
    ''' Loads the current Grid1 header into the header boxes and lists its restock lines in Grid2,
    ''' newest first. It runs after Load, Grid1 clicks, searches and Button10.
    ''' </summary>
    Public Sub ShowData()
        '將記錄顯示於GRID2
        If Grid1.Rows.Count = 0 Then
            Exit Sub
        End If
        rdate.Text = Grid1.CurrentRow.Cells(0).Value
        floatno.Text = Grid1.CurrentRow.Cells(1).Value
        compno.Text = Grid1.CurrentRow.Cells(2).Value
        ecomp.Text = Grid1.CurrentRow.Cells(3).Value
        Grid2.Rows.Clear()
        ' The boxes and Grid2 are already updated when this returns early because Conn is busy or
        ' no header number is set.
        If Conn.State = ConnectionState.Open Then Exit Sub
        If Trim(floatno.Text) = "" Then
            Exit Sub
        End If
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "select * from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "' order by vtime desc"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            ' Grid2 columns are code, name, price (2 decimals), quantity (no decimals), line total
            ' (Dig_Qty decimals) and vtime. Button7 reads cells 0, 2, 3 and 5 back.
            Grid2.Rows.Add(rs("giftno"), rs("gift"), FormatNumber(Math.Round(rs("unpri"), 2), 2), FormatNumber(rs("qty"), 0), FormatNumber(System.Math.Round(rs("unpri") * rs("qty"), userlogin.Dig_Qty), userlogin.Dig_Qty), rs("vtime"))
        Loop
        rs.Close()
        Conn.Close()
        If Grid2.Rows.Count > 0 Then
            Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
        End If
        rs.Close()
        Conn.Close()

    End Sub
    Private Sub Grid1_Click(sender As System.Object, e As System.EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    ''' <summary>
    ''' Opens item entry for the current header, with the same header, working-month and "AU" checks
    ''' as Button7. gifthead is set to compno, so six-character codes are looked up under the
    ''' header's supplier prefix.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click

        If floatno.Text = "" Then
            Exit Sub
        End If
        If Conn.State = ConnectionState.Open Then Exit Sub
        If userlogin.Area_Loca = "T" And UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" And UCase(userlogin.Opertor_Kind) <> "ADMINISTRATOR" Then
            If compno.Text = "AU" Then '品牌代號正確
                Exit Sub
            End If
        End If
        If Year(rdate.Text) <> Year(Workmon) Or Month(rdate.Text) <> Month(Workmon) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkmon") & Year(Workmon) & "/" & Month(Workmon), , GLang(userlogin.Area_Loca, "msgworkerror"))
            Exit Sub
        End If
        gifthead.Text = compno.Text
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
    ''' Closes item entry, re-enables the header list and Grid2, and clears the item boxes. Button9
    ''' also calls it after each save.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        GroupBox4.Enabled = False
        GroupBox6.Enabled = True
        Grid2.Enabled = True
        giftno.Text = ""
        gift.Text = ""
        unpri.Text = ""
        qty.Text = ""

    End Sub

    ''' <summary>
    ''' Saves one item line. It adds the quantity to the branch's stock figures in mgift, inserts
    ''' the restock line and recomputes the header total.
    ''' </summary>
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        Dim amt As Double
        amt = 0
        New_Gift = gifthead.Text & giftno.Text
        ' Needs a six-character code (CHGift shortens 13-character codes), a looked-up name and a
        ' quantity above 0.
        If Len(Trim(giftno.Text)) <> 6 Then
            giftno.Focus()
            Exit Sub
        End If
        If Trim(gift.Text) = "" Or Val(qty.Text) <= 0 Then
            giftno.Focus()
            Exit Sub
        End If
        If Conn.State = ConnectionState.Open Then Exit Sub
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2) 'Log_時間
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) 'Log_日
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        ' Quantity 5 at 12.50 adds 62.5 to restcost and 5 to rqty, stock and talking. The row's
        ' date and unpri are overwritten with this line's values.
        SQL = "update mgift set date=?,unpri=?,restcost=restcost+?,rqty=rqty+?,stock=stock+?,talking=talking+? where logbrano=? and giftno=?"

        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", rdate.Text)
        ConnCom.Parameters.AddWithValue("@unpri", CStr(Val(unpri.Text)))
        ConnCom.Parameters.AddWithValue("@restcost", CStr(Val(qty.Text) * Val(unpri.Text)))
        ConnCom.Parameters.AddWithValue("@rqty", CStr(Val(qty.Text)))
        ConnCom.Parameters.AddWithValue("@stock", CStr(Val(qty.Text)))
        ConnCom.Parameters.AddWithValue("@talking", CStr(Val(qty.Text)))
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@giftno", New_Gift)
        ConnCom.ExecuteNonQuery()
        '將新增記錄INSERT 至 記錄檔中
        SQL = "insert into restock (logbrano,vtime,date,ban,floatno,giftno,gift,unpri,qty,compno,ecomp) values (?,?,?,?,?,?," & "'" & tTransfer(gift.Text) & "',?,?,?,'" & tTransfer(ecomp.Text) & "');"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
        ConnCom.Parameters.AddWithValue("@date", rdate.Text)
        ConnCom.Parameters.AddWithValue("@ban", Xban)
        ConnCom.Parameters.AddWithValue("@floatno", floatno.Text)
        ConnCom.Parameters.AddWithValue("@giftno", Trim(New_Gift))
        ConnCom.Parameters.AddWithValue("@unpri", CStr(Val(unpri.Text)))
        ConnCom.Parameters.AddWithValue("@qty", CStr(Val(qty.Text)))
        ConnCom.Parameters.AddWithValue("@compno", compno.Text)
        ConnCom.ExecuteNonQuery()
        ' Recomputes the total over all lines of the header, the same way Button7 does.
        SQL = "select * from restock where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            amt = amt + rs("unpri") * rs("qty")
        Loop
        rs.Close()
        SQL = "update rfloat set amount='" & amt & "' where logbrano='" & userlogin.Branch_NO & "' and ban='" & Xban & "' and floatno='" & floatno.Text & "';"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        Grid1.CurrentRow.Cells(4).Value = FormatNumber(System.Math.Round(amt, userlogin.Dig_Qty), userlogin.Dig_Qty)
        Conn.Close()
        ' Prepends the new line locally in ShowData's column layout instead of reloading Grid2.
        Grid2.Rows.Insert(0, New_Gift, gift.Text, FormatNumber(System.Math.Round(Val(unpri.Text), 2), 2), FormatNumber(Val(qty.Text), 0), FormatNumber(System.Math.Round(Val(unpri.Text) * Val(qty.Text), userlogin.Dig_Qty), userlogin.Dig_Qty), LogDay & " " & LogTime)
        If Grid2.Rows.Count > 0 Then
            Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
        End If
        Button8.PerformClick()
    End Sub

    ''' <summary>
    ''' Cancels header creation, restores the header list and reloads the current header's lines.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        GroupBox5.Enabled = True
        GroupBox3.Enabled = False
        Grid1.Enabled = True
        ShowData()
    End Sub


    ''' <summary>
    ''' Only digits, '-' (45) and backspace are allowed in the date.
    ''' </summary>
    Private Sub rdate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles rdate.KeyPress
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Shows the search box and focuses its supplier filter.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        GroupBox7.Visible = True
        scompno.Focus()
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        GroupBox7.Visible = False
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Finds headers of ban Xban in this branch whose number and compno start with the typed
        ' text; empty filters match all. Unlike Load there is no month limit, so the default year
        ' prefix lists the whole year.
        SQL = "Select * from rfloat where ban=? and floatno like ? and compno like ? and logbrano=? order by floatno desc"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@ban", Xban)
        ConnCom.Parameters.AddWithValue("@floatno", sfloatno.Text & "%")
        ConnCom.Parameters.AddWithValue("@compno", scompno.Text & "%")
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        Grid1.Rows.Clear()
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)             'Log_日
            Grid1.Rows.Add(LogDay, rs("floatno"), rs("compno"), rs("ecomp"), FormatNumber(System.Math.Round(rs("amount"), userlogin.Dig_Qty), userlogin.Dig_Qty))
        Loop
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        ShowData()
        Grid1.Focus()
        GroupBox7.Visible = False
    End Sub

    ''' <summary>
    ''' Uppercases a–z the same way as compno.
    ''' </summary>
    Private Sub scompno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles scompno.KeyPress
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    ''' <summary>
    ''' Only digits and backspace are allowed in the header-number filter.
    ''' </summary>
    Private Sub sfloatno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles sfloatno.KeyPress
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub Grid2_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid2.CellContentClick

    End Sub

    ''' <summary>
    ''' A runtime error raised here is shown with its number and description.
    ''' </summary>
    Private Sub Grid2_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles Grid2.Scroll
        On Error GoTo L0
        Exit Sub
L0:
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    Private Sub Grid2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.SelectionChanged
        On Error GoTo L0
        Exit Sub
L0:
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

    Private Sub Grid2_Validated(sender As Object, e As System.EventArgs) Handles Grid2.Validated

    End Sub

    Private Sub Grid1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub GroupBox4_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub GroupBox3_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    Private Sub Grid1_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles Grid1.SelectionChanged

    End Sub

    Private Sub giftno_TextChanged(sender As System.Object, e As System.EventArgs) Handles giftno.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
