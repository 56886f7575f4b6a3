' Shows the per-machine statistic rows of one year and month for the logged-in branch, totals
' their columns, and lets the user edit the saved-ticket or note cell in place. Loading the form
' and Button1 both open the connection from userlogin.WinGift_Str, delete that month's rows with
' an empty machno, then refill Grid1 and the totals. The form-level YYMM set by those two paths
' keys every later statistic query. A double-click floats TextBox1 over the chosen cell and
' disables the grid, and Enter writes the value back, re-reads the month's totals and pushes the
' used-ticket count into the tmat TICKET row.
Imports System.Data.Odbc
Public Class remainder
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
    ''' <summary>
    ''' Set on load from logstore.workmon in the same "yyyy/MM" form as Tickmon.
    ''' </summary>
    Dim Workmon As String

    ''' <summary>
    ''' Branch ticket month as "yyyy/MM", read on load; Grid1_DoubleClick lets the saved-ticket
    ''' column be edited only when the shown year and month equal it.
    ''' </summary>
    Dim Tickmon As String
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim eYesNO As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As DataGridViewCellStyle = New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As Microsoft.VisualBasic.MsgBoxResult

    Dim RowList As Integer
    ''' <summary>
    ''' Four-digit year followed by two-digit month, the date key of every statistic query.
    ''' </summary>
    Dim YYMM As String
    Dim PTdata(100000, 20) As String

    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50

    Private Sub remainder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ticket.Text = 0
        ticksave.Text = 0
        beuse.Text = 0
        money.Text = 0
        bonus.Text = 0

        ' Right("00" & n, 2) pads each part to two digits, so 7 becomes "007" and then "07".
        LogTime = Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Hour(TimeOfDay)))), 2) & ":" & Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Minute(TimeOfDay)))), 2) & ":" & Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Second(TimeOfDay)))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Month(Today)))), 2) & "-" & Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Day(Today)))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Month(Today)))), 2)
        YYMM = yy.Text & mm.Text
        ' On failure the form closes and nothing is loaded.
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" + ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Rows with an empty machno are removed before display so they never reach the grid or the
        ' totals.
        SQL = "delete from statistic where date=? and  logbrano=? and machno=''"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        SQL = "Select * from logstore where brano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' The branch must have a logstore row; otherwise an error is shown and loading stops with
        ' an empty grid and zero totals.
        If rs.Read Then
            Workmon = Trim(Str$(Year(rs!workmon))) & "/" & Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Month(rs!workmon)))), 2)
            Tickmon = Trim(Str$(Year(rs!tickmon))) & "/" & Microsoft.VisualBasic.Right(("00" & Trim(Str(DateAndTime.Month(rs!tickmon)))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        rs.Close()
        SQL = "Select * from statistic where date=? and  logbrano=? order by machno"
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        ' Cells are added in the order kindno, machno, machine, qty, money, ticket, ticksave,
        ' bonus, note, so machno is column 1, ticksave 6 and note 8, the indices the edit handlers
        ' rely on. Each total adds to Val of its current text; beuse sums ticket minus ticksave,
        ' so rows (10,4) and (5,5) give 6.
        Do While rs.Read
            Grid1.Rows.Add(rs!kindno, rs!machno, rs!machine, rs!qty, rs!money, rs!ticket, rs!ticksave, rs!bonus, rs!note)
            ticket.Text = Val(ticket.Text) + rs!ticket
            ticksave.Text = Val(ticksave.Text) + rs!ticksave
            beuse.Text = Val(beuse.Text) + rs!ticket - rs!ticksave
            money.Text = Val(money.Text) + rs!money
            bonus.Text = Val(bonus.Text) + rs!bonus
        Loop
        rs.Close()
        Conn.Close()
        ' Rows(0) exists only when the query returned rows.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' While the editor is shown, focus is pulled back to it, so an edit can only end through
    ''' Enter.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Visible Then
            TextBox1.Focus()
        End If
    End Sub

    Private Sub Grid1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellDoubleClick

    End Sub

    Private Sub Grid1_DoubleClick(sender As Object, e As EventArgs) Handles Grid1.DoubleClick
        Dim C As Rectangle
        Dim X As Integer
        Dim Y As Integer

        If Grid1.Rows.Count = 0 Then
            Exit Sub
        End If
        ' Year goes through Val and month is padded to two digits before comparing with Tickmon;
        ' the note column (8) is editable in any month.
        If Tickmon <> Trim(Str(Val(yy.Text))) & "/" & Microsoft.VisualBasic.Right(("00" & Trim(Str(mm.Text))), 2) And Grid1.CurrentCell.ColumnIndex = 6 Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
        Else
            If Not TextBox1.Visible And (Grid1.CurrentCell.ColumnIndex = 6 Or Grid1.CurrentCell.ColumnIndex = 8) And Grid1.CurrentCell.RowIndex >= 0 Then
                ' The cell rectangle is relative to the grid, so the grid's own Left and Top are
                ' added to place TextBox1 over the cell.
                C = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
                X = C.Left + Grid1.Left
                C = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
                Y = C.Top + Grid1.Top
                ' Disabling the grid keeps the current cell fixed until Enter saves it.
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

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then 'ENTER KEY
            If Conn.State = ConnectionState.Open Then
                Exit Sub
            End If
            Try
                Conn = New OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" + ex.Message)
                Me.Close()
                Exit Sub
            End Try
            Try
            ' ODBC binds ? placeholders by position, so the value must be added first, then date,
            ' machno and logbrano. Column 6 stores Val of the text, so non-numeric input is saved
            ' as 0.
            Select Case Grid1.CurrentCell.ColumnIndex
                Case 6
                    SQL = "update statistic set ticksave=? where date=? and  machno=? and logbrano=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("ticksave", CStr(Val(TextBox1.Text)))
                Case 8
                    SQL = "update statistic set note=? where date=? and  machno=? and logbrano=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("note", TextBox1.Text)
            End Select
            ConnCom.Parameters.AddWithValue("date", YYMM)
            ' The row is identified by its machno in column 1.
            ConnCom.Parameters.AddWithValue("machno", Convert.ToString(Grid1.CurrentRow.Cells(1).Value))
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            ConnCom.ExecuteNonQuery()
            ' Totals are re-read from the database over the whole month rather than summed from
            ' the grid; money and bonus are left as they are.
            SQL = "Select sum(ticksave) tsave,sum(ticket) toaltick from statistic where date=? and logbrano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("date", YYMM)
            ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                ticket.Text = rs!toaltick
                ticksave.Text = rs!tsave
                beuse.Text = rs!toaltick - rs!tsave
                ' The TICKET row of tmat gets beuse as total tickets minus saved tickets, stock is
                ' recomputed from prestk+rqty-returnqty-sale-beuse, and talking is set from stock.
                SQL = "update tmat set beuse=?,stock=prestk+rqty-returnqty-sale-beuse,talking=stock where logbrano=? and giftno='TICKET'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("beuse", rs!toaltick - rs!tsave)
                ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
                ConnCom.ExecuteNonQuery()
            End If
            Finally
                ' The reader and connection are closed even when a statement throws, and the
                ' exception then skips the grid update below, leaving the editor open.
                If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
                Conn.Close()
            End Try
            ' The grid shows the text as typed, even where the database stored its Val.
            Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
            TextBox1.Visible = False
            Grid1.Enabled = True
            Grid1.Focus()
        ElseIf (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Or Asc(e.KeyChar) = 45 Then 'numbers keys

        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid and totals for the year and month typed in yy and mm, repeating the load
    ''' steps except the logstore read, so Tickmon keeps its load-time value.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        yy.Text = Trim(Str(Val(yy.Text)))
        ' Pads the month to two digits, so "3" becomes "03" and "12" stays "12".
        mm.Text = Microsoft.VisualBasic.Right(("00") & Trim(mm.Text), 2)
        YYMM = yy.Text & mm.Text
        ticket.Text = 0
        ticksave.Text = 0
        beuse.Text = 0
        money.Text = 0
        bonus.Text = 0
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" + ex.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "delete from statistic where date=? and  logbrano=? and machno=''"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        SQL = "Select * from statistic where date=? and  logbrano=? order by machno"
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            Grid1.Rows.Add(rs!kindno, rs!machno, rs!machine, rs!qty, rs!money, rs!ticket, rs!ticksave, rs!bonus, rs!note)
            ticket.Text = Val(ticket.Text) + rs!ticket
            ticksave.Text = Val(ticksave.Text) + rs!ticksave
            beuse.Text = Val(beuse.Text) + rs!ticket - rs!ticksave
            money.Text = Val(money.Text) + rs!money
            bonus.Text = Val(bonus.Text) + rs!bonus
        Loop
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)

        End If
        Grid1.Focus()
    End Sub

    Private Sub Grid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
