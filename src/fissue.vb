''' <summary>
''' Records the issue of gifts from the branch's master stock into a booth and keeps a grid of the
''' issue rows. On load it opens an ODBC connection, reads the branch's working month from logstore,
''' and lists today's issue rows of kind XKIND for the booth. Button1 starts an entry, Enter in
''' giftno looks up the gift, and Enter in qty or Button6 validates it and writes fgift, daylist,
''' issue and mgift in turn, then adds the row to the top of the grid. Button4 reloads the grid for
''' a date the user types. The handlers share the Conn, ConnCom and rs fields, and the lookup and
''' reload handlers return at once while Conn is open.
''' </summary>
Public Class fissue
    ''' <summary>
    ''' Each handler replaces and reopens this one connection and closes it when done, so an open
    ''' state means another step is still using it.
    ''' </summary>
    Dim Conn As New Odbc.OdbcConnection
    Dim ConnCom As Odbc.OdbcCommand
    Dim rs As Odbc.OdbcDataReader
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand

    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr As String
    ''' <summary>
    ''' Workmon is held as "YYYY/MM" from logstore.workmon, and Button6 only accepts an entry date
    ''' inside that month.
    ''' </summary>
    Dim MDBStr As String
    Dim Workmon, Tickmon As String

    Dim XKIND As String
    Dim SQL, LogTime, LogDay As String
    Dim SQLPars() As Object
    Dim RowList As Integer
    ''' <summary>
    ''' Untick and Unpri come from the last gift lookup in giftno_KeyPress, and Button6 writes them
    ''' into fgift and daylist, so they belong to whatever gift was looked up last.
    ''' </summary>
    Dim Untick, Unpri As Double
    ''' <summary>
    ''' Fstock is read from an existing fgift row before it is updated, or is 0 for a new row. It
    ''' seeds prestk of a new daylist row, e.g. Fstock 5 and qty 3 give prestk 5 and stock 8.
    ''' </summary>
    Dim Fstock As Integer
    Dim RM As Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As Microsoft.VisualBasic.MsgBoxResult

    ''' <summary>
    ''' Column order here must match the Rows.Add and Rows.Insert calls: 0 date, 1 giftno, 2 gift, 3
    ''' qty, 4 vtime, 5 id, 6 booth.
    ''' </summary>
    Sub ShowData() '顯示參數

        If Grid1.Rows.Count < 1 Then Exit Sub

        booth.Text = Grid1.CurrentRow.Cells(6).Value
        edate.Text = Grid1.CurrentRow.Cells(0).Value
        giftno.Text = Grid1.CurrentRow.Cells(1).Value
        gift.Text = Grid1.CurrentRow.Cells(2).Value
        qty.Text = Grid1.CurrentRow.Cells(3).Value
        vtime.Text = Grid1.CurrentRow.Cells(4).Value
        id.Text = Grid1.CurrentRow.Cells(5).Value

    End Sub

    ''' <summary>
    ''' ODBC binds "?" markers by position, not by name, so values must come in the same order as
    ''' the markers in the SQL. When an Object() array such as SQLPars is passed, it becomes Values
    ''' itself, so each element is one parameter.
    ''' </summary>
    Sub AddPars(ByVal Com As Odbc.OdbcCommand, ByVal ParamArray Values() As Object) '加入查詢參數
        For Each V As Object In Values
            Com.Parameters.AddWithValue("?", V)
        Next
    End Sub

    Private Sub fissue_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' The Insert shortcut works only while no entry is being edited, because GroupBox1 is
        ' enabled only during an entry.
        If GroupBox1.Enabled Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Insert
                Button1.PerformClick()  '新增

        End Select

    End Sub
    Private Sub fissue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' XKIND is stored as kindno on every issue row written here and filters every grid query.
        XKIND = "A"  'A.陳列 B.檳售

        ' Each part is padded to two digits by prefixing "00" and keeping the right two
        ' characters; Str adds a leading space that Trim removes. An hour of 9 gives "009", then
        ' "09".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        booth.Text = userlogin.Booth_No

        '檢查連接資料庫是否有誤
        Try
            ' If the connection fails, the form closes before any data is read.
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch e1 As Exception
            MsgBox("無法連線到資料庫:" & e1.Message)
            Me.Close()
            Exit Sub
        End Try

        '檢查設定變數是否有誤
        SQL = "Select * from logstore where brano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            ' Without a logstore row for the branch, Workmon stays unset and the grid stays empty,
            ' so the month check in Button6 rejects every entry.
            rs.Close()
            Conn.Close()
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        rs.Close()

        '讀取當天檔案
        SQL = "Select * from issue where date=? and logbrano=? and booth=? and kindno=? order by date desc "
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, LogDay, userlogin.Branch_NO, booth.Text, XKIND)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            ' LogDay is overwritten with each row's date. Button1 and Button4 recompute it from
            ' today before they use it.
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), rs("qty"), rs("vtime"), rs("id"), rs("booth"))
        Loop
        rs.Close()
        Conn.Close()

        ' Rows arrive newest first, so row 0 is the latest entry.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()

        If userlogin.Lang_X = "C" Then

            Dim I As Integer

            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, &H804)
            For Each ctl As Object In Me.Controls
                If TypeOf Me.Controls(I) Is Label Then
                    Me.Controls(I).Text = StrConv(Me.Controls(I).Text, vbSimplifiedChinese, &H804)
                End If
                If TypeOf Me.Controls(I) Is System.Windows.Forms.Button Then
                    Me.Controls(I).Text = StrConv(Me.Controls(I).Text, vbSimplifiedChinese, &H804)
                End If
                If TypeOf Me.Controls(I) Is GroupBox Then
                    vgift_lib.exChangSimpLe(Me.Controls(I))
                End If
                If TypeOf Me.Controls(I) Is Panel Then
                    vgift_lib.exChangSimpLe(Me.Controls(I))
                End If
                If TypeOf Me.Controls(I) Is MenuStrip Then
                    vgift_lib.exChangSimpLe(Me.Controls(I))
                End If
                If TypeOf Me.Controls(I) Is DataGridView Then
                    vgift_lib.exChangSimpLe(Me.Controls(I))
                End If
                I = I + 1
            Next

            ' Column headers are not control captions, so they are converted separately.
            For i = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(i).HeaderText = StrConv(Grid1.Columns(i).HeaderText, vbSimplifiedChinese, &H804)
            Next

        End If


    End Sub

    ''' <summary>
    ''' Starts a new entry: it stamps the current date and time and the user, clears the gift
    ''' fields, and locks the grid and GroupBox2 until Button6 succeeds or Button7 cancels.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click '重取當時時間
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        vtime.Text = LogDay & " " & LogTime
        edate.Text = LogDay
        id.Text = userlogin.Branch_User
        giftno.Text = ""
        gift.Text = ""
        qty.Text = 0

        reqty.Text = 0
        NewRow = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        Grid1.Enabled = False
        giftno.Enabled = True
        giftno.Focus()
    End Sub

    ''' <summary>
    ''' Cancelling throws away the typed values and reloads the fields from the selected grid row.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click '取消
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        ShowData()
    End Sub

    Private Sub giftno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles giftno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' A lookup is skipped while the shared connection is still open.
            If Conn.State = ConnectionState.Open Then Exit Sub

            SQL = "Select * from mgift where giftno=? and logbrano=?"
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New Odbc.OdbcCommand(SQL, Conn)
            AddPars(ConnCom, giftno.Text, userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader()
            If rs.Read Then
                gift.Text = rs("gift")
                ' The master's talking value becomes reqty, the most quantity Button6 will allow
                ' for this gift.
                reqty.Text = rs("talking")
                Untick = rs("untick")
                Unpri = rs("unpri")
            Else
                ' An unknown gift number sets reqty to 0, so any positive qty then fails the stock
                ' check. Untick and Unpri keep the previous lookup's values.
                gift.Text = ""
                reqty.Text = 0
                rs.Close()
                Conn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If

            rs.Close()
            Conn.Close()

            qty.Text = ""
            qty.Focus()
        End If

        ' Lowercase a to z are turned to uppercase by subtracting 32 from the code, e.g. "b" (98)
        ' becomes "B" (66).
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    Private Sub qty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles qty.KeyPress
        ' Enter fires Button6 first. Enter then falls into the filter below, because only digits 0
        ' to 9 (48 to 57) and Backspace (8) are kept.
        If Asc(e.KeyChar) = 13 Then Button6.PerformClick()
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click '確定 
        ' Checks run in this order: positive qty, qty not above reqty (reqty 10 with qty 12 is
        ' refused), a valid date, a date in the working month, and non-empty gift fields.
        If Val(qty.Text) <= 0 Then Exit Sub
        If Val(qty.Text) > Val(reqty.Text) Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If IsDate(edate.Text) = False Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdateerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' The entry date is reformatted as "YYYY/MM" so that it can be compared as text with
        ' Workmon.
        If Workmon = Trim(Str(Year(edate.Text))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(edate.Text))), 2) Then
        Else
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        If Trim(gift.Text) = "" Or Trim(giftno.Text) = "" Then Exit Sub

        ' The connection is opened outside the Try, and Finally closes it even if a statement
        ' throws. The exception still propagates, so the grid and buttons are not reset.
        Conn = New Odbc.OdbcConnection(VNGiftStr)
        Conn.Open()
        Try

        '檢查是否有此筆資料
        SQL = "select * from fgift where booth =? and giftno=? and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, booth.Text, giftno.Text, userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' An existing booth row gets qty added to adjin, stock and talking, and its unit values
        ' replaced. A new row starts with all three equal to qty. The gift name is put into the
        ' SQL text through vgift_lib.tTransfer rather than bound as a parameter.
        If rs.Read Then '有此筆資料
            Fstock = rs("fstock")
            SQL = "update fgift set unpri=?,untick=?,adjin=adjin+?,stock=stock+?,talking=talking+? where booth =? and giftno=? and logbrano=?;"
            SQLPars = New Object() {CStr(Unpri), CStr(Untick), CStr(Val(qty.Text)), CStr(Val(qty.Text)), CStr(Val(qty.Text)), booth.Text, giftno.Text, userlogin.Branch_NO}
        Else
            Fstock = 0
            SQL = "insert into fgift(logbrano,booth,giftno,gift,unpri,untick,adjin,stock,talking) values (?,?,?,'" & vgift_lib.tTransfer(gift.Text) & "',?,?,?,?,?)"
            SQLPars = New Object() {userlogin.Branch_NO, booth.Text, giftno.Text & " ", CStr(Unpri), CStr(Untick), CStr(Val(qty.Text)), CStr(Val(qty.Text)), CStr(Val(qty.Text))}
        End If
        rs.Close()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, SQLPars)
        ConnCom.ExecuteNonQuery()

        SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, booth.Text, giftno.Text, userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' An existing daylist row is increased by qty. A new one gets prestk Fstock and stock and
        ' talking Fstock plus qty.
        If rs.Read Then
            SQL = "update daylist set adjin=adjin+?,stock=stock+?,talking=talking+? where booth =? and giftno=? and logbrano=?;"
            SQLPars = New Object() {CStr(Val(qty.Text)), CStr(Val(qty.Text)), CStr(Val(qty.Text)), booth.Text, giftno.Text, userlogin.Branch_NO}
        Else
            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,adjin,stock,talking) values (?,?,?,'" & vgift_lib.tTransfer(gift.Text) & "',?," & "?,?,?,?,?);"
            SQLPars = New Object() {userlogin.Branch_NO, booth.Text, giftno.Text, CStr(Untick), CStr(Unpri), CStr(Fstock), CStr(Val(qty.Text)), CStr(Val(qty.Text) + Fstock), CStr(Val(qty.Text) + Fstock)}
        End If
        rs.Close()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, SQLPars)
        ConnCom.ExecuteNonQuery()

        ' The issue row logs the movement, and the grid and Button4 read these rows back.
        SQL = "insert into issue (logbrano,booth,date,giftno,gift,qty,vtime,id,kindno) values(?,?," & "?,?,'" & vgift_lib.tTransfer(gift.Text) & "',?,?,'" & vgift_lib.tTransfer(id.Text) & "',?)"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, userlogin.Branch_NO, booth.Text, edate.Text, giftno.Text, CStr(Val(qty.Text)), vtime.Text, XKIND)
        ConnCom.ExecuteNonQuery()

        ' The master loses qty from stock and talking and gains qty in adjout, matching what the
        ' booth tables received.
        SQL = "update mgift set stock=stock-?,talking=talking-?,adjout=adjout+? where giftno=? and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, CStr(Val(qty.Text)), CStr(Val(qty.Text)), CStr(Val(qty.Text)), giftno.Text, userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()

        Finally
            Conn.Close()
        End Try
        ' The new row goes at the top, the same order that the newest-first queries give.
        Grid1.Rows.Insert(0, edate.Text, giftno.Text, gift.Text, qty.Text, vtime.Text, id.Text, booth.Text)
        Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
    End Sub

    Private Sub Grid1_Click(sender As Object, e As EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    Private Sub giftno_TextChanged(sender As Object, e As EventArgs) Handles giftno.TextChanged

    End Sub

    ''' <summary>
    ''' Reloads the grid from a date the user types. A blank answer lists today; otherwise the text
    ''' is matched as a prefix with LIKE, so a year-month prefix lists the whole month.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim vtmp As String

        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)

        If Conn.State = ConnectionState.Open Then Exit Sub

        vtmp = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekdate") & " YYYY-MM-DD", GLanguage.GLang(userlogin.Area_Loca, "msgseek"))

        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch e1 As Exception
            MsgBox("無法連線到資料庫:" & e1.Message)
            Me.Close()
            Exit Sub
        End Try

        If Trim(vtmp) = "" Then
            SQL = "Select * from issue where date=? and logbrano=? and booth=? and kindno=?  order by date desc "
            SQLPars = New Object() {LogDay, userlogin.Branch_NO, booth.Text, XKIND}
        Else
            SQL = "Select * from issue where date like ? and logbrano=? and booth =? and kindno=? order by date desc"
            SQLPars = New Object() {vtmp & "%", userlogin.Branch_NO, booth.Text, XKIND}
        End If

        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        AddPars(ConnCom, SQLPars)
        rs = ConnCom.ExecuteReader

        ' The grid is cleared only after the query succeeds, so a failed connection leaves the old
        ' rows in place.
        Grid1.Rows.Clear()
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("giftno"), rs("gift"), rs("qty"), rs("vtime"), rs("id"), rs("booth"))
        Loop

        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ' The edit fields are refreshed only when rows were found; otherwise they keep their
            ' earlier values.
            ShowData()
        End If
        Grid1.Focus()

    End Sub

End Class
