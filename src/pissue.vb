' A Windows form that moves gift stock from the branch's main gift table into a machine's stock
' and lists those movements. On load it opens an ODBC connection from the login's connection
' string and reads the branch's working month from logstore. It then fills Grid1 with today's
' issue rows of kind "F"; Button4 later reloads the grid for a date the user types. An entry runs
' Button1, then Enter in machno (machine lookup), then Enter in giftno (gift lookup), then Enter
' in qty or Button6, which checks the input, adds the quantity to vmachine, logs it in issue and
' subtracts it from mgift. Every handler shares Conn, and the lookup and search handlers treat an
' open Conn as busy.
Imports System.Data.OleDb

Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic

Public Class pissue
    ''' <summary>
    ''' Each handler replaces this with a new connection and closes it when done.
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
    ''' <summary>
    ''' The branch's working month as "yyyy/MM", set on load; Button6 rejects any edate whose year
    ''' and month differ from it.
    ''' </summary>
    Dim Workmon As String
    Dim Tickmon As String
    ''' <summary>
    ''' The kind code of the machine found by machno_KeyPress; Button6 writes it only into a newly
    ''' inserted vmachine row.
    ''' </summary>
    Dim mKindno As String
    Dim SQL As String
    Dim LogTime As String
    ''' <summary>
    ''' Holds today's date as "yyyy-MM-dd", but each grid fill overwrites it with every loaded row's
    ''' date, so it is recomputed before it is used again.
    ''' </summary>
    Dim LogDay As String
    Dim RowList As Integer
    Dim Untick As Double
    Dim Unpri As Double
    Dim Fstock As Integer
    ''' <summary>
    ''' Set to "F" on load; it filters the issue rows shown and is stored on each new issue row.
    ''' </summary>
    Dim XKIND As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    ''' <summary>
    ''' Copies the eight cells of the current row into the edit boxes. The cell order must match the
    ''' Rows.Add and Rows.Insert calls in load, Button4 and Button6. reqty is not restored, so it
    ''' keeps the value from the last gift lookup.
    ''' </summary>
    Public Sub ShowData()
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
    Private Sub pissue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' GroupBox1 is enabled only while an entry is open, so Insert starts a new entry only from
        ' browse mode.
        If GroupBox1.Enabled = True Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Insert
                Button1.PerformClick()

        End Select
    End Sub

    Private Sub pissue_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        XKIND = "F"
        ' Each part is padded to two digits: Str$(7) gives " 7", Trim$ makes "7", "00" & "7" is
        ' "007", and Right(…, 2) gives "07".
        LogTime = VB.Right("00" & Trim$(Str$(Hour(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim$(Str$(Minute(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim$(Str$(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & VB.Right("00" & Trim$(Str$(Month(Today))), 2) & "-" & VB.Right("00" & Trim$(Str$(VB.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        VNVipStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        ' If the connection fails, the form closes, because nothing else can work without the
        ' database.
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        '-------------------------------------------------------------------------------------------------
        SQL = "Select * from logstore where brano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' Only the first logstore row for the branch is read. If there is none, the method exits
        ' before the grid and the language step. Workmon then stays empty, so every later save
        ' fails the month check.
        If rs.Read = True Then
            Workmon = Trim$(Str$(Year(rs.Item("workmon")))) & "/" & VB.Right("00" & Trim$(Str$(Month(rs.Item("workmon")))), 2)
            Tickmon = Trim$(Str$(Year(rs.Item("tickmon")))) & "/" & VB.Right("00" & Trim$(Str$(Month(rs.Item("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        rs.Close()
        ' The date is matched as text against today's "yyyy-MM-dd"; only the branch number is
        ' bound to the ? placeholder.
        SQL = "Select * from issue where date='" & LogDay & "' and logbrano=? " & " and kindno='" & XKIND & "' " & " order by date desc "

        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        While rs.Read
            LogDay = Trim$(Str$(Year(rs.Item("date")))) & "-" & VB.Right("00" & Trim$(Str$(Month(rs.Item("date")))), 2) & "-" & VB.Right("00" & Trim$(Str$(VB.Day(rs.Item("date")))), 2)
            Grid1.Rows.Add(LogDay, rs.Item("machno"), rs.Item("machine"), rs.Item("giftno"), rs.Item("gift"), rs.Item("qty"), rs.Item("vtime"), rs.Item("id"))
        End While
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
        ' 2052 is the locale ID for Simplified Chinese. The For Each variable is not used: X
        ' counts alongside it to index Me.Controls. Labels and buttons are converted here, and
        ' container controls are passed to exChangSimpLe.
        If userlogin.Lang_X = "C" Then
            Dim X As Integer = 0
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            For Each ctrl In Me.Controls
                If TypeOf Me.Controls(X) Is System.Windows.Forms.Label Then
                    Me.Controls(X).Text = StrConv(Me.Controls(X).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(X) Is System.Windows.Forms.Button Then
                    Me.Controls(X).Text = StrConv(Me.Controls(X).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls(X) Is System.Windows.Forms.GroupBox Then
                    exChangSimpLe(Me.Controls(X))
                End If
                If TypeOf Me.Controls(X) Is System.Windows.Forms.Panel Then
                    exChangSimpLe(Me.Controls(X))
                End If
                If TypeOf Me.Controls(X) Is System.Windows.Forms.MenuStrip Then
                    exChangSimpLe(Me.Controls(X))
                End If
                If TypeOf Me.Controls(X) Is System.Windows.Forms.DataGridView Then
                    exChangSimpLe(Me.Controls(X))
                End If
                X = X + 1
            Next
            ' Column header texts are converted separately from the controls.
            For X = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(X).HeaderText = StrConv(Grid1.Columns(X).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Starts a new entry: it stamps vtime and edate with the current time, sets id to the
    ''' logged-in user and zeroes qty and reqty. It locks GroupBox2 and the grid, so only GroupBox1
    ''' is usable until Button6 succeeds or Button7 cancels.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        LogTime = VB.Right("00" & Trim$(Str$(Hour(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim$(Str$(Minute(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim$(Str$(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & VB.Right("00" & Trim$(Str$(Month(Today))), 2) & "-" & VB.Right("00" & Trim$(Str$(VB.Day(Today))), 2)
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
    ''' Cancels the entry and puts the selected grid row back into the boxes.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        ShowData()
    End Sub

    Private Sub giftno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles giftno.KeyPress
        ' Enter looks up the gift code for this branch. Its talking value goes into reqty, the
        ' most that Button6 allows, and unpri is kept for a new vmachine row.
        If Asc(e.KeyChar) = 13 Then

            ' If a connection is still open, another database step is running, so the key is
            ' ignored.
            If Conn.State = ConnectionState.Open Then Exit Sub
            SQL = "Select * from mgift where giftno=? and logbrano=?"
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read = True Then
                gift.Text = rs.Item("gift")
                reqty.Text = rs.Item("talking")
                Untick = rs.Item("untick")
                Unpri = rs.Item("unpri")
            Else
                ' When the gift is not found, gift and reqty are cleared, so Button6 stops at the
                ' empty-gift check or the quantity check.
                gift.Text = ""
                reqty.Text = 0
                rs.Close()
                Conn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            ' qty is emptied so the user must type a fresh quantity for this gift.
            qty.Text = ""
            qty.Focus()
        End If
        ' Lower-case a–z (97–122) become upper case by subtracting 32: 'b' (98) becomes 'B' (66).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    Private Sub qty_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles qty.KeyPress
        ' Enter saves at once; since 13 is not a digit, the next check then discards the Enter
        ' key.
        If Asc(e.KeyChar) = 13 Then Button6.PerformClick()
        ' Only digits 48–57 and backspace (8) reach the box; any other key is replaced so it is
        ' not typed.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' Example: qty 5 with reqty 12 passes; qty 15 shows msgstocklow; qty 0 or empty returns
        ' without a message.
        If Val(qty.Text) <= 0 Then Exit Sub
        If Val(qty.Text) > Val(reqty.Text) Then MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        If Not IsDate(edate.Text) Then MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdateerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        ' edate's year and month are formatted like Workmon, so month 3 becomes "03" before the
        ' compare.
        If Workmon <> Trim$(Str$(Year(edate.Text))) & "/" & VB.Right("00" & Trim$(Str$(Month(edate.Text))), 2) Then MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        If Trim$(gift.Text) = "" Then Exit Sub
        If Trim$(machine.Text) = "" Or Trim$(giftno.Text) = "" Then Exit Sub
        '-------------------------------------------------------------------------------------------------
        Conn = New OdbcConnection(VNGiftStr)
        Try
        Conn.Open()
        SQL = "select * from vmachine where machno =? and giftno=? and logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' Whether the machine already holds this gift decides between update and insert.
        Dim Exists As Boolean = rs.Read
        If Exists = True Then
            ' The quantity is placed into the SQL text as Val(qty.Text), which only the digit
            ' filter above feeds; the machine, gift and branch are bound as parameters.
            SQL = "update vmachine set adjin=adjin+'" & CStr(Val(qty.Text)) & "',stock=stock+'" & CStr(Val(qty.Text)) & "',talking=talking+'" & CStr(Val(qty.Text)) & "' where machno =? and giftno=? and logbrano=?;"
        Else
            ' A new row takes Unpri from the gift lookup and mKindno from the machine lookup, and
            ' adjin, stock and talking all start at the quantity.
            SQL = "insert into vmachine (logbrano,machno,machine,giftno,gift,unpri,adjin,stock,talking,kindno) values (?,?,'" & tTransfer(machine.Text) & "',?,'" & tTransfer(gift.Text) & "','" & Unpri & "','" & Val(qty.Text) & "','" & Val(qty.Text) & "','" & Val(qty.Text) & "',?)"

        End If
        ' The reader must be closed before the same connection can run the next command.
        rs.Close()
        ConnCom = New OdbcCommand(SQL, Conn)
        ' ODBC placeholders are positional: names like "@machno" are ignored. The AddWithValue
        ' order must follow the ? order in each statement: machno, giftno, logbrano for update,
        ' and logbrano, machno, giftno, kindno for insert.
        If Exists = True Then
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        Else
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            ConnCom.Parameters.AddWithValue("@giftno", giftno.Text & " ")
            ConnCom.Parameters.AddWithValue("@kindno", mKindno)
        End If
        ConnCom.ExecuteNonQuery()

        ' Each issue row records the branch, machine, edate, gift, quantity, vtime and user, with
        ' the kind XKIND. machine, gift and id pass through tTransfer before being quoted.
        SQL = "insert into issue (logbrano,machno,machine,date,giftno,gift,qty,vtime,id,kindno) values" & _
        "(?,?,'" & tTransfer(machine.Text) & "'," & "?,?,'" & tTransfer(gift.Text) & "','" & Val(qty.Text) & "'," & _
        "?,'" & tTransfer(id.Text) & "','" & XKIND & "')"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@date", edate.Text)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        ConnCom.Parameters.AddWithValue("@vtime", vtime.Text)
        ConnCom.ExecuteNonQuery()

        ' The same quantity leaves the main gift stock: stock and talking go down by it and adjout
        ' goes up by it, matching the increase in vmachine.
        SQL = "update mgift set stock=stock-'" & CStr(Val(qty.Text)) & "',talking=talking-'" & CStr(Val(qty.Text)) & "',adjout=adjout+'" & CStr(Val(qty.Text)) & "' where giftno=? and logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@giftno", giftno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Return
        Finally
            Conn.Close()
        End Try
        ' Reached only on success. The new row goes to the top to match the date-descending order
        ' of the loads.
        Grid1.Rows.Insert(0, edate.Text, machno.Text, machine.Text, giftno.Text, gift.Text, qty.Text, vtime.Text, id.Text)
        Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
    End Sub

    Private Sub Grid1_Click(sender As System.Object, e As System.EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    Private Sub giftno_TextChanged(sender As System.Object, e As System.EventArgs) Handles giftno.TextChanged

    End Sub

    ''' <summary>
    ''' Reloads the grid for a typed date, or for today if the input is empty.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim x As String
        LogTime = VB.Right("00" & Trim$(Str$(Hour(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim$(Str$(Minute(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim$(Str$(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & VB.Right("00" & Trim$(Str$(Month(Today))), 2) & "-" & VB.Right("00" & Trim$(Str$(VB.Day(Today))), 2)

        ' An open connection means another database step is running, so the search does not start.
        If Conn.State = ConnectionState.Open Then Exit Sub
        x = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekdate") & " YYYY-MM-DD", GLanguage.GLang(userlogin.Area_Loca, "msgseek"))

        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Empty input repeats the load query for today; other input becomes a LIKE prefix match.
        If Trim$(x) = "" Then

            SQL = "Select * from issue where date='" & LogDay & "' and logbrano=? and kindno='" & XKIND & "' order by date desc "
        Else
            SQL = "Select * from issue where date like ? and logbrano=? and kindno='" & XKIND & "' order by date desc"
        End If
        ConnCom = New OdbcCommand(SQL, Conn)
        ' The added "%" makes the input a prefix. This parameter is added before logbrano because
        ' its ? comes first.
        If Trim$(x) <> "" Then ConnCom.Parameters.AddWithValue("@date", x & "%")
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' The grid is cleared only after the connection and query succeed, so a failed connect
        ' leaves the old rows until the form closes.
        Grid1.Rows.Clear()
        While rs.Read
            LogDay = Trim$(Str$(Year(rs.Item("date")))) & "-" & VB.Right("00" & Trim$(Str$(Month(rs.Item("date")))), 2) & "-" & VB.Right("00" & Trim$(Str$(VB.Day(rs.Item("date")))), 2)
            Grid1.Rows.Add(LogDay, rs.Item("machno"), rs.Item("machine"), rs.Item("giftno"), rs.Item("gift"), rs.Item("qty"), rs.Item("vtime"), rs.Item("id"))

        End While
        rs.Close()
        Conn.Close()
        ' The first row is selected and shown so the edit boxes match the new result.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ShowData()
        End If
        Grid1.Focus()
    End Sub

    Private Sub machno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles machno.KeyPress
        ' Enter looks up a machine of kind 'F' for this branch and records its name and kind for
        ' Button6.
        If Asc(e.KeyChar) = 13 Then
            If Conn.State = ConnectionState.Open Then Exit Sub
            SQL = "Select * from machine where kindno='F' and machno=? and logbrano=?"
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read = True Then
                machine.Text = rs.Item("machine")
                mKindno = rs.Item("kindno")
            Else
                rs.Close()
                Conn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            ' giftno, gift and reqty are cleared so a gift is always chosen again after the machine changes.
            giftno.Text = ""
            gift.Text = ""
            reqty.Text = 0
            giftno.Focus()
        End If
        ' Machine codes are upper-cased the same way as gift codes.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    Private Sub machno_TextChanged(sender As System.Object, e As System.EventArgs) Handles machno.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub qty_TextChanged(sender As System.Object, e As System.EventArgs) Handles qty.TextChanged

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

    End Sub

End Class
