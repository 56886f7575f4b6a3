' This form records gifts issued from stock to machines and lists those issue rows for the current
' branch. On load it reads the branch's work month from logstore and fills Grid1 with today's
' issue rows of kind XKIND. Button1 opens the entry group. Enter in machno looks up the machine,
' and Enter in giftno looks up the gift and its available quantity. Enter in qty triggers Button6,
' which validates the entry, writes vmachine, issue and mgift in that order, then puts the new row
' at the top of the grid. Button6 relies on Workmon, mKindno and Unpri, which the load and the two
' lookups set first.
Imports System
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.Odbc
Public Class missue
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    ''' <summary>
    ''' Issue kind code, set to "B" on load; it filters every issue query and is written into each
    ''' new issue row.
    ''' </summary>
    Dim XKIND As String
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    ''' <summary>
    ''' Work month as "yyyy/MM" from logstore.workmon; Button6 rejects any entry date whose year and
    ''' month differ from it.
    ''' </summary>
    Dim Workmon As String
    Dim Tickmon As String
    ''' <summary>
    ''' Kind of the machine found by the machno lookup; it is stored only when Button6 inserts a new
    ''' vmachine row.
    ''' </summary>
    Dim mKindno As String
    Dim SQL As String
    Dim LogTime, LogDay As String
    Dim RowList As Integer
    Dim Untick As Double
    ''' <summary>
    ''' Unit price from the gift lookup, written into a new vmachine row.
    ''' </summary>
    Dim Unpri As Double
    Dim Fstock As Integer
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult

    ''' <summary>
    ''' Copies the current grid row into the edit fields. Cell indexes 0 to 7 follow the column
    ''' order used by Rows.Add in the load and in Button4, and by Rows.Insert in Button6. With an
    ''' empty grid it returns and leaves the fields as they are.
    ''' </summary>
    Sub ShowData()
        If Grid1.Rows.Count < 1 Then Exit Sub
        edate.Text = Grid1.CurrentRow.Cells(0).Value
        machno.Text = Grid1.CurrentRow.Cells(1).Value
        machine.Text = Grid1.CurrentRow.Cells(2).Value
        giftno.Text = Grid1.CurrentRow.Cells(3).Value
        gift.Text = Grid1.CurrentRow.Cells(4).Value
        qty.Text = Grid1.CurrentRow.Cells(5).Value
        vtime.Text = Grid1.CurrentRow.Cells(6).Value
        id.Text = Grid1.CurrentRow.Cells(7).Value
    End Sub
    Private Sub missue_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While an entry is open (GroupBox1 enabled), Insert does nothing, so an entry in progress
        ' is not reset.
        If GroupBox1.Enabled = True Then Exit Sub
        Dim KD As Keys = e.KeyCode

        If KD = Keys.Insert Then Button1.PerformClick()
    End Sub

    Private Sub missue_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        XKIND = "B"
        ' Builds a zero-padded HH:mm:ss string: for hour 9, Str gives " 9", Trim gives "9", and
        ' the right two characters of "009" give "09".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay()))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay()))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay()))), 2)
        ' Builds yyyy-MM-dd in the same way, padding month and day to two digits. This string is
        ' the date parameter for the first issue query.
        LogDay = Trim(Str(Year(Today()))) & "-" & Strings.Right("00" & Trim(Str(Month(Today()))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str

        MDBStr = userlogin.MDB_Str
        ' If the connection fails, the form shows the error and closes.
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Return
        End Try
        ' The branch must have a logstore row. If there is none, the form stays open with an empty
        ' grid and Workmon unset.
        SQL = "Select * from logstore where brano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            ' Month 7 of the work month becomes "/07", giving the "yyyy/MM" shape that Button6
            ' compares against.
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Strings.Right("00" & Trim$(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Strings.Right("00" & Trim$(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        rs.Close()

        ' Loads only today's issue rows for this branch and kind. The kind value is joined into
        ' the SQL text, while date and branch are bound parameters.
        SQL = "Select * from issue where date=? and logbrano=? and kindno='" & XKIND & "' order by date desc "
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", LogDay)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            ' LogDay is reused to format each row's date as yyyy-MM-dd, so after the loop it holds
            ' the last row's date rather than today's. Button1 and Button4 recompute it before
            ' they use it.
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Trim$(Str(Month(rs("date")))), 2) & "-" & Strings.Right("00" & Trim$(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2) & ""

            Grid1.Rows.Add(LogDay, rs("machno"), rs("machine"), rs("giftno"), rs("gift"), rs("qty"), rs("vtime"), rs("id"))
        Loop
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()

        ' When Lang_X is "C", captions are converted to Simplified Chinese with StrConv. The L
        ' index walks Me.Controls in step with the For Each. Labels and buttons are converted
        ' directly, and containers are passed to exChangSimpLe.
        If userlogin.Lang_X = "C" Then
            Dim L As Integer = 0
            Text = StrConv(Text, VbStrConv.SimplifiedChinese, 2052)
            For Each c In Me.Controls
                If TypeOf Me.Controls(L) Is Label Then
                    Me.Controls(L).Text = StrConv(Me.Controls(L).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(L) Is Button Then
                    Me.Controls(L).Text = StrConv(Me.Controls(L).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(L) Is GroupBox Then
                    exChangSimpLe(Me.Controls(L))
                End If
                If TypeOf Me.Controls(L) Is Panel Then
                    exChangSimpLe(Me.Controls(L))
                End If
                If TypeOf Me.Controls(L) Is MenuStrip Then
                    exChangSimpLe(Me.Controls(L))
                End If
                If TypeOf Me.Controls(L) Is DataGridView Then
                    exChangSimpLe(Me.Controls(L))
                End If
                L = L + 1
            Next
            ' Column header text is converted separately here.
            For K = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(K).HeaderText = StrConv(Grid1.Columns(K).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Starts a new entry. It fills vtime with the current date and time, edate with today and id
    ''' with the logged-in user. It clears the machine and gift fields and sets qty and reqty to 0.
    ''' It enables only GroupBox1, so the grid and GroupBox2 cannot change the selection mid-entry.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay()))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay()))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay()))), 2)
        LogDay = Trim(Str(Year(Today()))) & "-" & Strings.Right("00" & Trim(Str(Month(Today()))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        vtime.Text = LogDay & " " & LogTime
        edate.Text = LogDay
        id.Text = userlogin.Branch_User
        machno.Text = ""
        machine.Text = ""
        giftno.Text = ""
        gift.Text = ""
        qty.Text = 0
        reqty.Text = 0
        NewRow = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        Grid1.Enabled = False
        machno.Enabled = True
        machno.Focus()
    End Sub

    ''' <summary>
    ''' Cancels the entry, re-enables the grid and GroupBox2, and restores the fields from the
    ''' current grid row.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As System.EventArgs) Handles Button7.Click
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        ShowData()
    End Sub

    ''' <summary>
    ''' On Enter, looks up the typed gift for this branch. It does nothing while Conn is still open.
    ''' A match fills gift, puts the talking column into reqty as the available quantity, keeps
    ''' untick and unpri, clears qty and moves focus there. A miss clears gift, sets reqty to 0 and
    ''' shows the seek-error message.
    ''' </summary>
    Private Sub giftno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles giftno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Conn.State = ConnectionState.Open Then Exit Sub
            SQL = "Select * from mgift where giftno=? and logbrano=?"
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                gift.Text = rs("gift")
                reqty.Text = rs("talking")
                Untick = rs("untick")
                Unpri = rs("unpri")
            Else
                gift.Text = ""
                reqty.Text = 0
                rs.Close()
                Conn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            qty.Text = ""
            qty.Focus()
        End If
        ' Lowercase a to z are turned to uppercase as typed: 'b' (98) minus 32 gives 'B' (66).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    ''' <summary>
    ''' Enter submits through Button6. Only digits 48 to 57 and backspace (8) are kept; any other
    ''' key, Enter included, is replaced by Chr(0) and dropped.
    ''' </summary>
    Private Sub qty_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles qty.KeyPress
        If Asc(e.KeyChar) = 13 Then Button6.PerformClick()
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: qty above 0, qty not above reqty, edate a valid date, edate in the
    ''' work month, then gift, gift number and machine filled. Any failure returns before the
    ''' database is touched.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As System.EventArgs) Handles Button6.Click
        If Val(qty.Text) <= 0 Then Return
        If Val(qty.Text) > Val(reqty.Text) Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        If Not IsDate(edate.Text) Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdateerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If
        ' Example: with Workmon ending "/05", an edate in month 6 yields "/06", which differs from
        ' Workmon and gives msgworkerror.
        If Workmon <> Trim(Str(Year(edate.Text))) & "/" & Strings.Right("00" & Trim$(Str(Month(edate.Text))), 2) Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        End If

        ' Missing gift or machine fields end the click without a message.
        If Trim(gift.Text) = "" Or Trim(giftno.Text) = "" Then Exit Sub
        If Trim(machine.Text) = "" Then Exit Sub
        Conn = New OdbcConnection(VNGiftStr)
        Try
        Conn.Open()
        ' Looks for an existing vmachine row for this machine, gift and branch to decide between
        ' an update and an insert.
        SQL = "select * from vmachine where machno =? and giftno=? and logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            ' Existing row: adjin, stock and talking each rise by qty.
            SQL = "update vmachine set adjin=adjin+?,stock=stock+?,talking=talking+? where machno =? and giftno=? and logbrano=?;"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@adjin", Val(qty.Text))
            ConnCom.Parameters.AddWithValue("@stock", Val(qty.Text))
            ConnCom.Parameters.AddWithValue("@talking", Val(qty.Text))
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        Else
            ' No row yet: a new vmachine row starts with adjin, stock and talking all equal to
            ' qty, priced with Unpri from the gift lookup and tagged with mKindno from the machine
            ' lookup.
            SQL = "insert into vmachine (logbrano,machno,machine,giftno,gift,unpri,adjin,stock,talking,kindno) values (?,?,'" & _
                                              tTransfer(machine.Text) & "',?,'" & tTransfer(gift.Text) & "'," & _
                                              "?,?,?,?,?)"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            ConnCom.Parameters.AddWithValue("@unpri", Unpri)
            ConnCom.Parameters.AddWithValue("@adjin", Val(qty.Text))
            ConnCom.Parameters.AddWithValue("@stock", Val(qty.Text))
            ConnCom.Parameters.AddWithValue("@talking", Val(qty.Text))
            ConnCom.Parameters.AddWithValue("@kindno", mKindno)
        End If
        ' The reader is closed before the prepared update or insert runs on the same connection.
        rs.Close()
        ConnCom.ExecuteNonQuery()

        ' Records the issue row itself. The machine name, gift name and id are joined into the SQL
        ' text through tTransfer; XKIND is joined as it stands.
        SQL = "insert into issue (logbrano,machno,machine,date,giftno,gift,qty,vtime,id,kindno) values(?,?,'" & tTransfer(machine.Text) & "'," & _
             "?,?,'" & tTransfer(gift.Text) & "',?,?,'" & tTransfer(id.Text) & "','" & XKIND & "')"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@date", edate.Text)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        ConnCom.Parameters.AddWithValue("@qty", Val(qty.Text))
        ConnCom.Parameters.AddWithValue("@vtime", vtime.Text)
        ConnCom.ExecuteNonQuery()
        ' Takes the same qty out of mgift: stock and talking fall and adjout rises. The quantity
        ' added to vmachine is therefore the quantity removed from mgift.
        SQL = "update mgift set stock=stock-?,talking=talking-?,adjout=adjout+? where giftno=? and logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@stock", Val(qty.Text))
        ConnCom.Parameters.AddWithValue("@talking", Val(qty.Text))
        ConnCom.Parameters.AddWithValue("@adjout", Val(qty.Text))
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        Finally
            Conn.Close()
        End Try
        ' On success, the new row goes to the top of the grid in ShowData's column order, and the
        ' form returns to browse mode.
        Grid1.Rows.Insert(0, edate.Text, machno.Text, machine.Text, giftno.Text, gift.Text, qty.Text, vtime.Text, id.Text)
        Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True

    End Sub

    ''' <summary>
    ''' Clicking the grid reloads the edit fields from the selected row.
    ''' </summary>
    Private Sub Grid1_Click(sender As Object, e As System.EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    Private Sub giftno_TextChanged(sender As Object, e As System.EventArgs) Handles giftno.TextChanged

    End Sub

    ''' <summary>
    ''' Searches issue rows by date. It exits while Conn is open.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As System.EventArgs) Handles Button4.Click
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay()))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay()))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay()))), 2)
        LogDay = Trim(Str(Year(Today()))) & "-" & Strings.Right("00" & Trim(Str(Month(Today()))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        If Conn.State = ConnectionState.Open Then Exit Sub
        ' The prompt asks for a YYYY-MM-DD date.
        Dim kDate As String = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekdate") & " YYYY-MM-DD", GLanguage.GLang(userlogin.Area_Loca, "msgseek"))
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Return
        End Try
        ' An empty answer searches today's date exactly. Otherwise the text plus "%" is used with
        ' LIKE, so a year-month prefix matches every day of that month.
        If Trim(kDate) = "" Then
            SQL = "Select * from issue where date=? and logbrano=? and kindno='" & XKIND & "' order by date desc "
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@date", LogDay)
        Else
            SQL = "Select * from issue where date like ? and logbrano=? and kindno='" & XKIND & "' order by date desc"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@date", kDate & "%")
        End If
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' The grid is cleared only after the query has run, then refilled. The first row, if any,
        ' is selected and shown.
        Grid1.Rows.Clear()
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Trim$(Str(Month(rs("date")))), 2) & "-" & Strings.Right("00" & Trim$(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2) & ""
            Grid1.Rows.Add(LogDay, rs("machno"), rs("machine"), rs("giftno"), rs("gift"), rs("qty"), rs("vtime"), rs("id"))
        Loop
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ShowData()
        End If
        Grid1.Focus()
    End Sub
    ''' <summary>
    ''' On Enter, looks up the machine for this branch, skipping machines whose kindno is 'F'. A
    ''' match sets the machine name and mKindno. A miss shows the seek-error message and leaves the
    ''' previous machine text in place.
    ''' </summary>
    Private Sub machno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles machno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Conn.State = ConnectionState.Open Then Exit Sub
            SQL = "Select * from machine where kindno<>'F' and machno=? and logbrano=?"
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                machine.Text = rs("machine")
                mKindno = rs("kindno")
            Else
                rs.Close()
                Conn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            ' Clearing giftno, gift and reqty forces a fresh gift lookup after the machine changes.
            giftno.Text = ""
            gift.Text = ""
            reqty.Text = 0
            giftno.Focus()
        End If
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    Private Sub machno_TextChanged(sender As Object, e As System.EventArgs) Handles machno.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub qty_TextChanged(sender As Object, e As System.EventArgs) Handles qty.TextChanged

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

    End Sub
End Class
