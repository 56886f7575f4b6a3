' Records tickets issued to machines for the logged-in branch and lists those records in Grid1.
' Load reads the branch's ticket month from logstore and lists this month's tickout rows. Insert
' or Button1 opens an entry. Pressing Enter in machno looks up the machine name and the available
' TICKET quantity. Enter in qty runs the save in Button6, which adds to the machine's monthly
' statistic, inserts a tickout row and moves quantity out of tmat stock; Button2 reverses all
' three writes for the selected row. Every handler reuses the Conn field, and several of them skip
' their work while it is still open.
Imports System
Imports vb = Microsoft.VisualBasic
Imports System.Object
Imports System.Drawing.Printing
Imports System.Resources
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data
Public Class tickout
    ''' <summary>
    ''' Shared by every handler: each one assigns a fresh connection and closes it when done, and
    ''' Button4, machno_KeyPress and Button2 return early if it is still open.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    ''' <summary>
    ''' Only VNGiftStr is assigned here; it takes userlogin.WinGift_Str at load and supplies the
    ''' connection string for every later connection.
    ''' </summary>
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    ''' <summary>
    ''' Both hold "YYYY/MM" text built from logstore at load; Tickmon is compared with the entry
    ''' date in Button6 and Button2, so saves and deletes only go through for dates in that month.
    ''' </summary>
    Dim Workmon, Tickmon As String
    ''' <summary>
    ''' Year and zero-padded month and day as text; Button6 and Button2 reset yy and mm from edate,
    ''' and yy &amp; mm (year digits followed by two month digits) is the date key of the statistic
    ''' table.
    ''' </summary>
    Dim yy, mm, dd As String
    Dim SQL As String
    Dim LogTime, LogDay As String
    Dim RowList As Integer
    Dim Untick, Unpri As Double
    Dim Fstock As Integer
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Private RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult

    ''' <summary>
    ''' Copies the current grid row into the edit boxes in the same column order used by every
    ''' Rows.Add and Rows.Insert; it does nothing on an empty grid.
    ''' </summary>
    Public Sub ShowData()
        If Grid1.Rows.Count < 1 Then
            Exit Sub
        End If
        edate.Text = Grid1.CurrentRow.Cells(0).Value()
        machno.Text = Grid1.CurrentRow.Cells(1).Value()
        machine.Text = Grid1.CurrentRow.Cells(2).Value()
        qty.Text = Grid1.CurrentRow.Cells(3).Value()
        vtime.Text = Grid1.CurrentRow.Cells(4).Value()
        id.Text = Grid1.CurrentRow.Cells(5).Value()

    End Sub
    ''' <summary>
    ''' Insert starts a new entry only while the entry group is disabled, so pressing it again
    ''' during an entry is ignored.
    ''' </summary>
    Private Sub tickout_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If GroupBox1.Enabled = True Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Insert
                Button1.PerformClick()

        End Select
    End Sub
    ''' <summary>
    ''' Sets today's date in edate, opens the database, reads the branch's months and then fills the
    ''' grid with this month's records.
    ''' </summary>
    Private Sub tickout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each part is padded to two digits: Str(7) gives " 7", Trim gives "7", and Right("007",
        ' 2) gives "07".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today()))) & "-" & Strings.Right("00" & Trim(Str(Month(Today()))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        yy = Trim(Str(Year(Today())))
        mm = Strings.Right("00" & Trim(Str(Month(Today()))), 2)
        dd = Strings.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        edate.Text = LogDay
        VNGiftStr = userlogin.WinGift_Str
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' If no logstore row exists, the handler returns with Tickmon still unset and the grid
        ' empty, so every later month check fails.
        SQL = "Select * from logstore where brano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox("分店作業代碼有誤", , "Error")
            Exit Sub
        End If
        rs.Close()
        ' The date column is matched as text against "yyyy-mm%", so all days of the current month
        ' are returned, newest first.
        SQL = "Select * from tickout where date like ? and logbrano=? order by date desc "
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", yy & "-" & mm & "%")
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            ' LogDay is reused as scratch text for each row; handlers that need today's date
            ' rebuild it before using it.
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(rs("date")))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("machno"), rs("machine"), rs("ticket"), rs("vtime"), rs("id"))
        Loop
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()

    End Sub
    ''' <summary>
    ''' Prepares a blank entry stamped with the current date and time to the second. Button2 later
    ''' finds the row to delete by that vtime together with machno and branch.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today()))) & "-" & Strings.Right("00" & Trim(Str(Month(Today()))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        vtime.Text = LogDay & " " & LogTime
        id.Text = userlogin.Branch_User
        machno.Text = ""
        machine.Text = ""
        ' Setting reqty to zero means no positive quantity can pass the stock check in Button6
        ' until the machno lookup has filled reqty.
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
    ''' Cancels the entry: it restores the grid and buttons and reloads the boxes from the selected
    ''' row, discarding typed values.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        ShowData()

    End Sub

    ''' <summary>
    ''' Enter triggers the save. Enter (13) is not one of the allowed keys, so it is then replaced
    ''' by Chr(0). Only digits, backspace and the minus sign get through, and the save rejects zero
    ''' or negative values.
    ''' </summary>
    Private Sub qty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles qty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Button6.PerformClick()
        End If

        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: positive quantity, quantity not above reqty, valid date, date in
    ''' Tickmon's month, machine name present. For example, with reqty 12, a quantity of 5 passes
    ''' and 13 is rejected. Then three writes follow on one connection: statistic, tickout, tmat.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Val(qty.Text) <= 0 Then
            Exit Sub
        End If
        If Val(qty.Text) > Val(reqty.Text) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgstocklow"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If Not IsDate(edate.Text) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgdateerror") + " YYYY/MM/DD", , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' The entry date is turned into the same "YYYY/MM" form as Tickmon; month 3 pads to "03",
        ' so the two strings can be compared directly.
        If Tickmon <> Trim(Str(Year(CDate(edate.Text)))) & "/" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(CDate(edate.Text)))), 2) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkmon") & " " & Tickmon, , GLang(userlogin.Area_Loca, "msgworkerror"))
            Exit Sub
        End If

        yy = Trim(Str(Year(CDate(edate.Text))))
        mm = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(CDate(edate.Text)))), 2)

        If Trim(machine.Text) = "" Then
            Exit Sub
        End If

        ' There is no Try here, so a failed open raises out of the handler instead of closing the
        ' form.
        Conn = New Odbc.OdbcConnection(VNGiftStr)
        Conn.Open()
        ' A statistic row is keyed by machine number, year-month and branch; whether one exists
        ' decides between adding to it and inserting it.
        SQL = "select * from statistic where machno =? and date=? and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@date", yy & mm)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            ' ODBC binds ? markers by position, not by name. Both the update and the insert have
            ' their markers in the order branch, machine number, date, so the one parameter list
            ' below serves either statement.
            SQL = "update statistic set ticket=ticket+'" & Val(qty.Text) & "' " & " where logbrano=? and machno =? and date=?"
        Else   '新增

            SQL = "insert into statistic (logbrano,machno,machine,date,ticket) values (" &
            "?" & "," &
            "?" & "," &
            "'" & tTransfer(machine.Text) & "'" & "," &
            "?" & "," &
            "'" & Val(qty.Text) & "'" & ")"
        End If
        ' The reader must be closed before the same connection runs the next command.
        rs.Close()
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@date", yy & mm)
        ConnCom.ExecuteNonQuery()

        ' The positional markers are branch, machine number, date and vtime, matching the four
        ' parameters added below in that order; machine, ticket and id are written into the
        ' statement text.
        SQL = "insert into tickout (logbrano,machno,machine,date,ticket,vtime,id) values(" &
            "?" & "," &
            "?" & "," &
            "'" & tTransfer(machine.Text) & "'" & "," &
            "?" & "," &
            "'" & Val(qty.Text) & "'" & "," &
            "?" & "," &
            "'" & tTransfer(id.Text) & "'" & ")"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@date", edate.Text)
        ConnCom.Parameters.AddWithValue("@vtime", vtime.Text)
        ConnCom.ExecuteNonQuery()
        ' Takes the quantity out of stock and talking and adds it to beuse on the branch's TICKET
        ' row. talking is what the machno lookup shows in reqty, so the next entry sees the
        ' reduced amount.
        SQL = "update tmat set stock=stock-'" & Val(qty.Text) & "',talking=talking-'" & Val(qty.Text) & "',beuse=beuse+'" & Val(qty.Text) & "' where giftno='TICKET' and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        Conn.Close()

        ' The new row goes to the top to match the newest-first order of the listings.
        Grid1.Rows.Insert(0, edate.Text, machno.Text, machine.Text, qty.Text, vtime.Text, id.Text)
        Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True

    End Sub

    ''' <summary>
    ''' Clicking the grid shows the clicked row in the edit boxes.
    ''' </summary>
    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    ''' <summary>
    ''' Searches tickout for the branch. Blank input gives an exact match on today's date; any other
    ''' input is used as a prefix, so a year-month typed in YYYY-MM form lists the whole month.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim seekdate As String
        Dim seekvalue As String
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today()))) & "-" & Strings.Right("00" & Trim(Str(Month(Today()))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today()))), 2)
        If Conn.State = ConnectionState.Open Then Exit Sub
        seekdate = InputBox(GLang(userlogin.Area_Loca, "msgseekdate") + " YYYY-MM-DD", GLang(userlogin.Area_Loca, "msgseek"))
        Try
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try

        If Trim(seekdate) = "" Then
            SQL = "Select * from tickout where date=? and logbrano=? " & " order by date desc "
            seekvalue = LogDay
        Else
            SQL = "Select * from tickout where date like ?" & " and logbrano=?" & " order by date desc"
            seekvalue = seekdate & "%"
        End If
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@date", seekvalue)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' The grid is cleared only after the query has run, so the results replace the current
        ' listing.
        Grid1.Rows.Clear()
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(rs("date")))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("machno"), rs("machine"), rs("ticket"), rs("vtime"), rs("id"))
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
    ''' On Enter, looks up the machine name for the typed number and then the branch's available
    ''' TICKET quantity into reqty, then moves to qty. If either lookup finds nothing, it shows an
    ''' error and leaves qty untouched.
    ''' </summary>
    Private Sub machno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles machno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If Conn.State = ConnectionState.Open Then Exit Sub
            SQL = "Select * from machine where machno=? and logbrano=?"
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                machine.Text = rs("machine")
            Else
                rs.Close()
                Conn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()

            SQL = "Select * from tmat where giftno='TICKET' and logbrano=?"
            Conn = New Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                reqty.Text = rs("talking")
            Else
                rs.Close()
                Conn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
            rs.Close()
            Conn.Close()
            qty.Text = ""
            qty.Focus()
        End If
        ' Lowercase letters are shifted by 32 to uppercase, for example 'a' (97) becomes 'A' (65),
        ' so machine numbers are typed in capitals.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    ''' <summary>
    ''' ShowData runs first, so the deletion uses the selected row's stored values rather than
    ''' anything typed in the boxes. After the same date and month checks as the save, and a
    ''' confirmation that defaults to No, it undoes the save's three writes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Conn.State = ConnectionState.Open Then Exit Sub
        If Grid1.Rows.Count = 0 Then Exit Sub
        ShowData()
        If Val(qty.Text) <= 0 Then
            Exit Sub
        End If

        If Not IsDate(edate.Text) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgdateerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        yy = Trim(Str(Year(CDate(edate.Text))))
        mm = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(CDate(edate.Text)))), 2)

        If Trim(machine.Text) = "" Then
            Exit Sub
        End If

        If Tickmon <> Trim(Str(Year(CDate(edate.Text)))) & "/" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(CDate(edate.Text)))), 2) Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If


        Grid1.Enabled = False
        Result = MsgBox(GLang(userlogin.Area_Loca, "delyesno") + "(" & Grid1.CurrentRow.Cells(0).Value() & ")" & Grid1.CurrentRow.Cells(1).Value() &
                           Grid1.CurrentRow.Cells(2).Value() & vbCr &
                           Grid1.CurrentRow.Cells(3).Value(), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, GLang(userlogin.Area_Loca, "msgdel"))
        If Result = MsgBoxResult.No Then
            Grid1.Enabled = True
            Exit Sub
        End If

        Conn = New Odbc.OdbcConnection(VNGiftStr)
        Conn.Open()
        ' Rows are matched by machine number, timestamp and branch, so every row sharing those
        ' three values is removed.
        SQL = "delete from  tickout where machno =? and vtime=? and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@vtime", vtime.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()

        ' yy and mm come from the row's own date, so the subtraction hits the same monthly
        ' statistic row that the save added to.
        SQL = "update statistic set ticket=ticket-'" & Val(qty.Text) & "' where machno =? and date=? and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@date", yy & mm)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()

        ' This is the exact reverse of the save's tmat update: stock and talking rise by the
        ' quantity and beuse falls by it.
        SQL = "update tmat set stock=stock+'" & Val(qty.Text) & "',talking=talking+'" & Val(qty.Text) & "',beuse=beuse-'" & Val(qty.Text) & "' where giftno='TICKET' and logbrano=?"
        ConnCom = New Odbc.OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        Conn.Close()
        Grid1.Enabled = True

        ' Removes the row that was confirmed, then reloads the boxes from whichever row becomes
        ' current.
        If Grid1.Rows.Count > 0 Then
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
            ShowData()
        End If

    End Sub

End Class
