Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Math

''' <summary>
''' Windows form that records, lists and deletes per-machine money entries for the logged-in branch
''' in an ODBC database, and imports a whole month of amounts from other sources. A manual save adds
''' a row to `money` and adds the same amount to that machine's monthly `statistic` total; a delete
''' removes the row and subtracts the amount again. For imports, Button3 opens the import panel,
''' then Button9 (SQL Server sales tables) or Button11 (a second ODBC coin database) fills GRID2 and
''' re-enables Button10. Button10 then replaces the month's `money` rows with GRID2's rows. Handlers
''' share one `Conn` field, and several treat an already open `Conn` as a sign that another
''' operation is still running.
''' </summary>
Public Class money
    ''' <summary>
    ''' SQL Server connections for the Button9 import. Three are kept because a SqlConnection can
    ''' hold only one open reader at a time, and the area "C" path reads from `be5` while it queries
    ''' `bd1` and `be1` in the loop.
    ''' </summary>
    Dim MISConn As New SqlConnection
    Dim MISGiftConCom As SqlCommand
    Dim MISGiftRs As SqlDataReader
    Dim MISgiftStr As String
    Dim MISConn1 As New SqlConnection
    Dim MISGiftConCom1 As SqlCommand
    Dim MISGiftRs1 As SqlDataReader
    Dim MISConn2 As New SqlConnection
    Dim MISGiftConCom2 As SqlCommand
    Dim MISGiftRs2 As SqlDataReader
    ''' <summary>
    ''' Shared ODBC connection to the branch database. Each handler assigns a new object before
    ''' opening it, and `Conn.State = Open` is used as a busy guard by the query, lookup and delete
    ''' handlers.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim pConnCom As OdbcCommand
    Dim pConn As New OdbcConnection
    Dim Pcoinstr As String
    Dim Pcrs As OdbcDataReader
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    Dim Workmon As String
    Dim Tickmon As String
    Dim yy As String
    Dim mm, dd As String
    Dim cKind As Integer = 0
    ''' <summary>
    ''' Shared scratch values. Loops overwrite `LogDay` with each row's date, so every handler
    ''' rebuilds `LogDay` and `LogTime` from the clock before using them.
    ''' </summary>
    Dim SQL, LogTime, LogDay As String
    Dim RowList As Integer
    Dim Untick As Double
    Dim Unpri As Double
    Dim Fstock As Integer
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    ''' <summary>
    ''' Copies the current grid row into the edit fields in column order: date, machine number,
    ''' machine name, amount, entry time and user. Save and delete read these fields, so this must
    ''' run before them. An empty grid leaves the fields unchanged.
    ''' </summary>
    Public Sub ShowData()
        If Grid1.Rows.Count < 1 Then Exit Sub
        edate.Text = Grid1.CurrentRow.Cells(0).Value
        machno.Text = Grid1.CurrentRow.Cells(1).Value
        machine.Text = Grid1.CurrentRow.Cells(2).Value
        qty.Text = Grid1.CurrentRow.Cells(3).Value
        vtime.Text = Grid1.CurrentRow.Cells(4).Value
        id.Text = Grid1.CurrentRow.Cells(5).Value
    End Sub


    Private Sub money_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Builds `HH:mm:ss` and `yyyy-MM-dd` by hand. `Str` gives a leading space for positive
        ' numbers, `Trim` removes it, and `Right("00" & n, 2)` pads to two digits. For example,
        ' hour 7 becomes " 7", then "7", then "007", then "07".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        yy = Trim(Str(Year(Today)))
        mm = Strings.Right("00" & Trim(Str(Month(Today))), 2)
        dd = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)


        ' Connection strings come from `userlogin` and stay in fields for the later handlers. If
        ' the branch database cannot be opened, the form closes.
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        MISgiftStr = userlogin.MIS2_Str
        Pcoinstr = userlogin.PCOIN_Str
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try

        ' The branch must have a `logstore` row. If it does not, the form stays open with an empty
        ' grid. `workmon` and `tickmon` are turned into `yyyy/MM` text.
        SQL = "Select * from logstore where brano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Strings.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Strings.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox("分店作業代碼有誤", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        rs.Close()
        ' Loads only the current month's entries. The LIKE pattern `yyyy-MM%` depends on the
        ' `date` column's text starting with a year and two-digit month.
        SQL = "Select * from money where date like '" & yy & "-" & mm & "%' and logbrano='" & userlogin.Branch_NO & "' order by date desc "
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        While rs.Read
            LogDay = Trim(Str(Year(rs!date))) & "-" & Strings.Right("00" & Trim(Str(Month(rs!date))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs!date))), 2)
            Grid1.Rows.Add(LogDay, rs!machno, rs!machine, rs!money, rs!vtime, rs!id)
        End While
        rs.Close()
        Conn.Close()
        ' Selects the first row, which is the newest because of the descending sort.
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Starts a new entry. It fills today's date, the current time and the logged-in user, and
    ''' locks the grid and the other buttons. Only the edit panel stays active until Button6 saves
    ''' or Button7 cancels.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        vtime.Text = LogDay & " " & LogTime
        edate.Text = LogDay
        id.Text = userlogin.Branch_User
        machno.Text = ""
        machine.Text = ""
        qty.Text = 0
        NewRow = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        Grid1.Enabled = False
        machno.Enabled = True
        machno.Focus()
    End Sub

    ''' <summary>
    ''' Cancels editing. It restores the normal layout and reloads the selected row into the fields,
    ''' which discards anything typed.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        Call ShowData()
    End Sub

    Private Sub qty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles qty.KeyPress
        ' Enter saves first. Because 13 is not a digit, the key is then swallowed by the filter
        ' below. Only digits 0-9 (codes 48-57) and backspace (8) reach the box.
        If Asc(e.KeyChar) = 13 Then Button6.PerformClick()
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Saves a manual entry. It needs a positive amount, a valid date and a machine name already
    ''' filled in by the machine-number lookup; otherwise it returns silently.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim NewStat As Boolean
        If Val(qty.Text) <= 0 Then Exit Sub
        If Not IsDate(edate.Text) Then
            MsgBox("日期格式有誤", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        ' The statistic key is the entry date's year and two-digit month joined with no separator,
        ' such as "2024" and "03" giving "202403".
        yy = Trim(Str(Year(CDate(edate.Text))))
        mm = Strings.Right("00" & Trim(Str(Month(CDate(edate.Text)))), 2)
        If Trim(machine.Text) = "" Then Exit Sub

        Try
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        ' Checks whether this machine already has a statistic row for that month. That decides
        ' whether the next statement adds to the existing total or creates the row.
        SQL = "select * from statistic where machno =? and date='" & yy & mm & "' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        rs = ConnCom.ExecuteReader
        ' ODBC parameters are positional, so `AddWithValue` calls must follow the order of the `?`
        ' marks, and the names are ignored. The update has one `?` (machine number), while the
        ' insert has two (machine number, then machine name), which is why the name is added only
        ' when `NewStat` is true.
        If rs.Read Then
            SQL = "update statistic set money=money+'" & Val(qty.Text) & "'  where machno =? and date='" & yy & mm & "' and logbrano='" & userlogin.Branch_NO & "'"
            NewStat = False
        Else

            SQL = "insert into statistic (logbrano,machno,machine,date,money) values ('" & userlogin.Branch_NO & "',?,?,'" & yy & mm & "','" & Val(qty.Text) & "')"
            NewStat = True
        End If
        rs.Close()
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        If NewStat Then ConnCom.Parameters.AddWithValue("@machine", tTransfer(machine.Text))
        ConnCom.ExecuteNonQuery()

        ' Placeholders in order: machine number, machine name, date, entry time, user. The
        ' parameter calls below follow that order.
        SQL = "insert into money (logbrano,machno,machine,date,money,vtime,id) values('" & userlogin.Branch_NO & "',?,?,?,'" & Val(qty.Text) & "',?,?)"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@machine", tTransfer(machine.Text))
        ConnCom.Parameters.AddWithValue("@date", edate.Text)
        ConnCom.Parameters.AddWithValue("@vtime", vtime.Text)
        ConnCom.Parameters.AddWithValue("@id", tTransfer(id.Text))
        ConnCom.ExecuteNonQuery()
        Finally
        Conn.Close()
        End Try
        ' Inserts at the top so the grid keeps the newest-first order of the loaded data.
        Grid1.Rows.Insert(0, edate.Text, machno.Text, machine.Text, qty.Text, vtime.Text, id.Text)
        Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
    End Sub

    Private Sub Grid1_Click(sender As Object, e As EventArgs) Handles Grid1.Click
        Call ShowData()
    End Sub

    ''' <summary>
    ''' Query by date. A blank answer, including Cancel on the input box, lists today's exact date.
    ''' Otherwise the text is used as a prefix, so "2024-05" matches the whole month and
    ''' "2024-05-03" matches one day.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim XYM As String

        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Returns without doing anything if another handler still has the shared connection open.
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        XYM = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekdate") & " YYYY-MM-DD", GLanguage.GLang(userlogin.Area_Loca, "msgseek"))
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        If Trim(XYM) = "" Then
            SQL = "Select * from money where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'  order by date desc "
        Else
            SQL = "Select * from money where date like ? and logbrano='" & userlogin.Branch_NO & "' order by date desc"
        End If

        ConnCom = New OdbcCommand(SQL, Conn)
        If Trim(XYM) <> "" Then ConnCom.Parameters.AddWithValue("@date", XYM & "%")
        rs = ConnCom.ExecuteReader
        ' The grid is cleared only after the query has run. An empty result leaves an empty grid
        ' without a selection.
        Grid1.Rows.Clear()
        While rs.Read
            LogDay = Trim(Str(Year(rs!date))) & "-" & Strings.Right("00" & Trim(Str(Month(rs!date))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs!date))), 2)
            Grid1.Rows.Add(LogDay, rs!machno, rs!machine, rs!money, rs!vtime, rs!id)
        End While
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ShowData()
        End If
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Enter looks up the typed machine number for this branch. On a match it fills the machine
    ''' name, clears the amount and moves focus to it. On no match it shows the lookup-error message
    ''' and keeps focus here.
    ''' </summary>
    Private Sub machno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles machno.KeyPress

        If Asc(e.KeyChar) = 13 Then
            If Conn.State = ConnectionState.Open Then
                Exit Sub
            End If

            SQL = "Select * from machine where machno=? and logbrano='" & userlogin.Branch_NO & "'"
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@machno", machno.Text)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                machine.Text = rs!machine
            Else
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
        ' Lowercase a-z (codes 97-122) are turned into uppercase by subtracting 32; for example
        ' 'b' (98) becomes 'B' (66). This happens after the Enter check, so the lookup uses the
        ' text typed before this key.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub qty_TextChanged(sender As Object, e As EventArgs) Handles qty.TextChanged

    End Sub

    ''' <summary>
    ''' Deletes the selected entry. `ShowData` first reloads the fields from the current row, so the
    ''' delete always uses the highlighted row and not any edited text.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Grid1.Rows.Count = 0 Then
            Exit Sub
        End If
        Call ShowData()
        If Val(qty.Text) <= 0 Then Exit Sub
        If Not IsDate(edate.Text) Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdateerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        yy = Trim(Str(Year(CDate(edate.Text))))
        mm = Strings.Right("00" & Trim(Str(Month(CDate(edate.Text)))), 2)
        If Trim(machine.Text) = "" Then Exit Sub
        Grid1.Enabled = False
        ' The confirmation defaults to No (second button). The grid stays disabled while the
        ' dialog is open.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "delyesno") & "(" & Grid1.CurrentRow.Cells(0).Value & ")" & Grid1.CurrentRow.Cells(1).Value & Grid1.CurrentRow.Cells(2).Value & vbCr & Grid1.CurrentRow.Cells(3).Value, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GLanguage.GLang(userlogin.Area_Loca, "msgdel"))
        If Result = MsgBoxResult.No Then
            Grid1.Enabled = True
            Exit Sub
        End If

        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        ' The entry is identified by machine number plus its entry time text within the branch.
        ' The statistic total for the entry date's month is then reduced by the same amount,
        ' reversing what Button6 added.
        SQL = "delete from  money where machno =? and vtime=? and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.Parameters.AddWithValue("@vtime", vtime.Text)
        ConnCom.ExecuteNonQuery()
        SQL = "update statistic set money=money-'" & Val(qty.Text) & "' where machno =? and date='" & yy & mm & "' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@machno", machno.Text)
        ConnCom.ExecuteNonQuery()

        Conn.Close()
        Grid1.Enabled = True
        If Grid1.Rows.Count > 0 Then
            ' Removes the grid row in place instead of reloading. `ShowData` then shows whichever
            ' row becomes current.
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
            Call ShowData()
        End If

    End Sub

    Private Sub edate_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles edate.MaskInputRejected

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

    End Sub

    ''' <summary>
    ''' Opens the import panel preset to the current year and month, and clears the previous preview
    ''' and total.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        EYY.Text = Trim(Str(Year(Today)))
        EMM.Text = Strings.Right("00" & Trim(Str(Month(Today))), 2)

        GroupBox3.Visible = True
        GRID2.Rows.Clear()
        Label3.Text = 0
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        GroupBox3.Visible = False
    End Sub

    Private Sub GroupBox3_Enter(sender As Object, e As EventArgs) Handles GroupBox3.Enter

    End Sub

    ''' <summary>
    ''' Imports a month from the SQL Server tables into `BMONEY` and the GRID2 preview. `On Error
    ''' GoTo ReadEnd` sends any failure to the handler at the end, which reports the error and
    ''' closes the open connections; Button10 then stays disabled.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim flno, bbno As String

        Dim lastdate As String
        Dim machine, kindno, kind As String
        Dim unitPrice As Double
        If Not IsNumeric(EYY.Text) Then Exit Sub

        ' Normalises the input: the month is padded to two digits ("3" becomes "03"). The first
        ' day of that month must parse as a date, or the import stops.
        EYY.Text = Trim(Str(EYY.Text))
        EMM.Text = Strings.Right("00" & Trim(EMM.Text), 2)
        If Not IsDate(EYY.Text & "-" & EMM.Text & "-01") Then
            Exit Sub
        End If
        lastdate = EYY.Text & "-" & EMM.Text & "-" & Last_Date(EYY.Text & "-" & EMM.Text & "-01")
        On Error GoTo ReadEnd
        cKind = 0
        Label3.Text = 0
        GRID2.Rows.Clear()
        Button10.Enabled = False
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        ' Clears this branch's `BMONEY` rows for the month first, so running the import again
        ' replaces the data instead of duplicating it.
        SQL = "delete from BMONEY where logbrano='" & userlogin.Branch_NO & "' and date='" & EYY.Text & EMM.Text & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        MISConn = New SqlConnection(MISgiftStr)
        MISConn.Open()
        ' `bh1lst` is matched on a prefix made of the year minus 1911, trimmed to two digits, plus
        ' the month. For example, 2024 gives 113, so "000113" keeps "13", and with month "05" the
        ' pattern is "1305%". Rows are grouped per machine, suffix and price.
        SQL = "select bb1no,sum(be1qty) tbe1qty,fe1no,be1price,sum(be1qty*be1price) tmoney from be1 where bh1lst like '" & Strings.Right("000" & Trim(Str(Val(EYY.Text) - 1911)), 2) & EMM.Text & "%' and pl1no='" & userlogin.Branch_NO & "' group by bb1no,fe1no,be1price"

        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            System.Windows.Forms.Application.DoEvents()
            flno = Trim(MISGiftRs("fe1no"))
            bbno = Trim(MISGiftRs("bb1no"))
            ' A suffix of "A" counts as no suffix. Machine lookups use the number followed by the
            ' suffix, while `BMONEY` stores them in separate columns.
            If flno = "A" Then flno = ""

            SQL = "insert into BMONEY (logbrano,date,machno,money,flno) values ('" & userlogin.Branch_NO & "','" & EYY.Text & EMM.Text & "',?,'" & Math.Round(MISGiftRs("tmoney"), 2) & "',?)"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@machno", bbno)
            ConnCom.Parameters.AddWithValue("@flno", flno)
            ConnCom.ExecuteNonQuery()
            machine = ""
            kindno = ""
            kind = ""
            SQL = "select * from machine where logbrano='" & userlogin.Branch_NO & "' and machno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@machno", bbno & flno)
            rs = ConnCom.ExecuteReader
            ' An unmatched machine still appears in the preview, with empty name and kind.
            If rs.Read Then
                machine = rs!machine
                kindno = rs!kindno
                kind = rs!kind
            End If
            rs.Close()
            Label3.Text = Val(Label3.Text) + Math.Round(MISGiftRs("tbe1qty") * MISGiftRs("be1price"), 2)
            GRID2.Rows.Add(lastdate, bbno & flno, machine, Math.Round(MISGiftRs("tbe1qty") * MISGiftRs("be1price"), 2), kindno, kind)
        End While
        MISGiftRs.Close()
        ' Area "C" adds amounts from `be5`. The first `be1` price found for the month is used as
        ' the unit price, and it stays 1 if there is none.
        If userlogin.Area_Loca = "C" Then
            MISConn2 = New SqlConnection(MISgiftStr)
            MISConn2.Open()
            MISConn1 = New SqlConnection(MISgiftStr)
            MISConn1.Open()
            unitPrice = 1
            SQL = "select * from be1 where  pl1no='" & userlogin.Branch_NO & "'  And  bh1ym2='" & EYY.Text & EMM.Text & "'"
            MISGiftConCom2 = New SqlCommand(SQL, MISConn2)
            MISGiftRs2 = MISGiftConCom2.ExecuteReader
            If MISGiftRs2.Read Then
                unitPrice = MISGiftRs2("be1price")
            End If
            MISGiftRs2.Close()
            SQL = "select bb1id,bb1no,sum(be1qty) tbe1qty,sum(be1price) tbe1price from be5 where bh1ym2='" & EYY.Text & EMM.Text & "' and pl1no='" & userlogin.Branch_NO & "' group by bb1id,bb1no"
            MISGiftConCom = New SqlCommand(SQL, MISConn)
            MISGiftRs = MISGiftConCom.ExecuteReader
            While MISGiftRs.Read
                System.Windows.Forms.Application.DoEvents()
                flno = ""
                bbno = Trim(MISGiftRs("bb1no"))
                ' `bd1` supplies the suffix and may replace the machine number for this `be5` row.
                ' It is read on its own connection because the `be5` reader is still open on
                ' `MISConn`.
                SQL = "select * from bd1  where pl1no='" & userlogin.Branch_NO & "' and bb1yyyy='" & EYY.Text & "' and bb1id=@bb1id and bb1no=@bb1no"
                MISGiftConCom1 = New SqlCommand(SQL, MISConn1)
                MISGiftConCom1.Parameters.AddWithValue("@bb1id", MISGiftRs("bb1id").ToString())
                MISGiftConCom1.Parameters.AddWithValue("@bb1no", MISGiftRs("bb1no").ToString())
                MISGiftRs1 = MISGiftConCom1.ExecuteReader
                If MISGiftRs1.Read Then
                    flno = Trim(MISGiftRs1("fe1no"))
                    bbno = Trim(MISGiftRs1("bb1no"))
                End If
                MISGiftRs1.Close()
                If flno = "A" Then flno = ""
                machine = ""
                kindno = ""
                kind = ""

                SQL = "select * from machine where logbrano='" & userlogin.Branch_NO & "' and machno=?"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("@machno", bbno & flno)
                rs = ConnCom.ExecuteReader
                If rs.Read Then
                    machine = rs!machine
                    kindno = rs!kindno
                    kind = rs!kind
                End If

                rs.Close()
                ' This is an ordinal string comparison of the six-character year-month text.
                ' Periods after the threshold use quantity times the unit price, marked "*price"
                ' in the preview. Earlier ones use the summed `be1price` from `be5`, marked "*".
                If EYY.Text & EMM.Text > "202502" Then  '2025-03 use price
                    Label3.Text = Val(Label3.Text) + Math.Round(MISGiftRs("tbe1qty") * unitPrice, 2)
                    SQL = "insert into BMONEY (logbrano,date,machno,money,flno) values ('" & userlogin.Branch_NO & "','" & EYY.Text & EMM.Text & "',?,'" & Math.Round(MISGiftRs("tbe1qty") * unitPrice, 2) & "',?)"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("@machno", bbno)
                    ConnCom.Parameters.AddWithValue("@flno", flno)
                    ConnCom.ExecuteNonQuery()
                    GRID2.Rows.Add(lastdate, bbno & flno, machine, Math.Round(MISGiftRs("tbe1qty") * unitPrice, 2), kindno, kind, "*" & unitPrice)
                Else
                    Label3.Text = Val(Label3.Text) + Math.Round(MISGiftRs("tbe1price"), 2)
                    SQL = "insert into BMONEY (logbrano,date,machno,money,flno) values ('" & userlogin.Branch_NO & "','" & EYY.Text & EMM.Text & "',?,'" & Math.Round(MISGiftRs("tbe1price"), 2) & "',?)"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("@machno", bbno)
                    ConnCom.Parameters.AddWithValue("@flno", flno)
                    ConnCom.ExecuteNonQuery()
                    GRID2.Rows.Add(lastdate, Trim(bbno) & Trim(flno), machine, Math.Round(MISGiftRs("tbe1price"), 2), kindno, kind, "*")
                End If
            End While
            MISGiftRs.Close()
            MISConn1.Close()
            MISConn2.Close()
        End If
        MISConn.Close()
        Conn.Close()
        MsgBox("下載完成", MsgBoxStyle.OkOnly, "End")
        Button10.Enabled = True
        Exit Sub
ReadEnd:
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "Error")
        If MISConn.State = ConnectionState.Open Then MISConn.Close()
        If MISConn1.State = ConnectionState.Open Then MISConn1.Close()
        If MISConn2.State = ConnectionState.Open Then MISConn2.Close()
        If Conn.State = ConnectionState.Open Then Conn.Close()
    End Sub

    ''' <summary>
    ''' Writes the preview to `MONEY`. All of the branch's `MONEY` rows for the month are deleted
    ''' first, including manual entries. Each GRID2 row is then inserted with the month's last date,
    ''' the current time as entry time and a fixed user text.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim i As Integer
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        Label3.Text = 0
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "delete from MONEY where logbrano='" & userlogin.Branch_NO & "' and date like '" & EYY.Text & "-" & EMM.Text & "%'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        For i = 0 To GRID2.Rows.Count - 1
            ' The total is rebuilt from the grid amounts instead of reusing the value left by the
            ' import.
            Label3.Text = Val(Label3.Text) + GRID2.Rows(i).Cells(3).Value
            System.Windows.Forms.Application.DoEvents()
            ' Placeholders in order: date, machine number, machine name, kind number, kind. The
            ' amount, user and time are put into the SQL text directly.
            SQL = "insert into MONEY (logbrano,date,machno,machine,money,id,vtime,kindno,kind) values ('" & userlogin.Branch_NO & "',?,?,?,'" & GRID2.Rows(i).Cells(3).Value & "','" & tTransfer("自動匯入") & "','" & LogDay & " " & LogTime & "',?,?);"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@date", Convert.ToString(GRID2.Rows(i).Cells(0).Value))
            ConnCom.Parameters.AddWithValue("@machno", Convert.ToString(GRID2.Rows(i).Cells(1).Value))
            ConnCom.Parameters.AddWithValue("@machine", Convert.ToString(tTransfer(GRID2.Rows(i).Cells(2).Value)))
            ConnCom.Parameters.AddWithValue("@kindno", Convert.ToString(GRID2.Rows(i).Cells(4).Value))
            ConnCom.Parameters.AddWithValue("@kind", Convert.ToString(GRID2.Rows(i).Cells(5).Value))
            ConnCom.ExecuteNonQuery()

        Next
        Conn.Close()
        MsgBox("匯入完成", MsgBoxStyle.OkOnly, "End")
        ' Reopens the connection and reloads the main grid with the imported month, so the user
        ' sees what was written.
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "Select * from money where date like '" & EYY.Text & "-" & EMM.Text & "%' and logbrano='" & userlogin.Branch_NO & "'  order by date desc "
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Grid1.Rows.Clear()
        While rs.Read
            LogDay = Trim(Str(Year(rs!date))) & "-" & Strings.Right("00" & Trim(Str(Month(rs!date))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs!date))), 2)
            Grid1.Rows.Add((LogDay), rs!machno, rs!machine, rs!money, rs!vtime, rs!id)
        End While
        rs.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ShowData()
        End If
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Imports a month from the coin database into GRID2 only. Nothing is written until Button10
    ''' runs, and no `BMONEY` rows are involved.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim EX, machine, kindno, kind As String
        Dim MISvdate, lastdate As String
        MISvdate = ""
        machine = ""
        kindno = ""
        kind = ""
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Not IsNumeric(EYY.Text) Then Exit Sub

        EYY.Text = Trim(Str(EYY.Text))
        EMM.Text = Strings.Right("00" & Trim(EMM.Text), 2)
        If Not IsDate(EYY.Text & "-" & EMM.Text & "-01") Then
            Exit Sub
        End If
        lastdate = EYY.Text & "-" & EMM.Text & "-" & Last_Date(EYY.Text & "-" & EMM.Text & "-01")
        EX = EYY.Text & "-" & EMM.Text & "-01"
        Dim coins As Double
        coins = 0
        cKind = 1
        Label3.Text = 0
        GRID2.Rows.Clear()
        Button10.Enabled = False
        Try
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        pConn = New OdbcConnection(Pcoinstr)
        pConn.Open()
        SQL = "select * from system"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            ' Default rates come from the coin database's `system` row.
            UNPoint.Text = Pcrs("creditvalue")
            UNPrice.Text = Pcrs("coinvalue")
        End If
        Pcrs.Close()

        ' The month's ratio of money to credit plus bonus replaces the default rate, rounded to
        ' two places away from zero. For example, 500 divided by 200 gives 2.5. If there is no
        ' data or the total is 0, the default rate is kept.
        SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>='" & EX & " 00:00:00' and vtime<='" & lastdate & " 24:00:00' and itemno=''"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            If Not IsDBNull(Pcrs("total")) Then
                If Pcrs("total") <> 0 Then
                    UNPoint.Text = Math.Round(Pcrs("tmoney") / Pcrs("total"), 2, MidpointRounding.AwayFromZero)
                End If
            End If
        End If
        Pcrs.Close()

        SQL = "select machno,machser,machine,sum(qty+lastbonus) credit,mach_no from elecoins where  machno<>''  and vdate>='" & EX & "' and vdate<='" & lastdate & "' group by machno"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            System.Windows.Forms.Application.DoEvents()
            ' Credits are converted with that rate and rounded to whole units away from zero; for
            ' example, 37 × 2.5 = 92.5 becomes 93. Area "C" uses the raw credit instead.
            coins = Math.Round(Pcrs("credit") * Val(UNPoint.Text), 0, MidpointRounding.AwayFromZero)
            If userlogin.Area_Loca = "C" Then coins = Pcrs("credit")
            Label3.Text = Val(Label3.Text) + coins
            machine = ""
            kindno = ""
            kind = ""
            SQL = "select * from machine where logbrano='" & userlogin.Branch_NO & "' and machno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@machno", Pcrs("machno").ToString())
            rs = ConnCom.ExecuteReader
            ' Only kind number and kind come from the branch `machine` table; the machine name
            ' comes from the coin data.
            If rs.Read Then
                kindno = rs("kindno")
                kind = rs("kind")
            End If
            rs.Close()
            GRID2.Rows.Add(lastdate, Pcrs("machno"), Pcrs("machine"), coins, kindno, kind)
        End While
        Pcrs.Close()
        Finally
        Conn.Close()
        pConn.Close()
        End Try
        Button10.Enabled = True
    End Sub
End Class
