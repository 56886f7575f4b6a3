' Lists one branch's rfloat records for a month and shows the matching restock detail lines for
' the record the user picks. On load, the form opens an ODBC connection with the connection string
' taken from userlogin, checks that the branch has a logstore row, and then fills Grid1 with the
' current month's records. Button1 refills Grid1 for the year and month typed into yy and mm.
' Double-clicking a Grid1 row shows GroupBox2 and calls ShowData, which reads the floatno and ban
' code from that row and fills Grid2. Every handler opens the shared Conn field itself and closes
' it before returning.
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO.Ports
Imports System.data
Imports System.Data.Odbc
Public Class rfloat
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    ''' <summary>
    ''' VNGiftStr receives the connection string on load, and every handler opens Conn with it.
    ''' </summary>
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet
    Dim Workmon As String
    Dim Tickmon As String
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim Xban As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo

    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    Dim BanName As String

    Dim YYMM As String

    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50


    Private Sub rfloat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each time part is padded to two digits by keeping the last two characters of "00" plus
        ' the number, so 9 becomes "009" and then "09", giving HH:mm:ss.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' LogDay is built here as yyyy-MM-dd with the same padding, and the row loop below
        ' overwrites it for each record.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        ' yy and mm start at the current year and month, so Button1 reloads this same month unless
        ' the user edits them.
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        YYMM = yy.Text & "-" & mm.Text
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' The branch must have a logstore row; its workmon and tickmon dates are kept as yyyy/MM
        ' text.
        SQL = "Select * from logstore where brano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO & "")
        rs = ConnCom.ExecuteReader()
        If rs.Read Then
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            Conn.Close()
            MsgBox("分店作業代碼有誤", , "Error")
            Exit Sub
        End If
        rs.Close()



        ' The LIKE parameter is a "yyyy-MM%" prefix, so this filter depends on the date column
        ' matching as text in that form.
        SQL = "Select * from rfloat where date like ? and logbrano=? order by date,floatno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "%")
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
        rs = ConnCom.ExecuteReader()
        Do While rs.Read
            BanName = ""
            ' Codes 1 and 5, 2 and 6, 3 and 7, and 4 and 8 share the same label, while S and T
            ' each have their own; any other code leaves BanName empty.
            Select Case rs("ban")
                Case "1"
                    BanName = GLang(userlogin.Area_Loca, "msgrestock")
                Case "5"
                    BanName = GLang(userlogin.Area_Loca, "msgrestock")
                Case "2"
                    BanName = GLang(userlogin.Area_Loca, "msgcome")
                Case "6"
                    BanName = GLang(userlogin.Area_Loca, "msgcome")
                Case "3"
                    BanName = GLang(userlogin.Area_Loca, "msgrestticket")
                Case "7"
                    BanName = GLang(userlogin.Area_Loca, "msgrestticket")
                Case "4"
                    BanName = GLang(userlogin.Area_Loca, "msgcometick")
                Case "8"
                    BanName = GLang(userlogin.Area_Loca, "msgcometick")
                Case "S"
                    BanName = GLang(userlogin.Area_Loca, "msgsale")
                Case "T"
                    BanName = GLang(userlogin.Area_Loca, "msgtsale")
            End Select

            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ' The column order is date, floatno, compno, ecomp, amount rounded to Dig_Qty
            ' decimals, label, and raw ban code. The colouring loop and ShowData read cells 1 and
            ' 6 by index, so reordering the columns breaks them.
            Grid1.Rows.Add(LogDay, rs("floatno"), rs("compno"), rs("ecomp"), FormatNumber(Math.Round((rs("amount")), userlogin.Dig_Qty), userlogin.Dig_Qty), BanName, rs("ban"))

        Loop
        rs.Close()
        Conn.Close()
        Dim xx As String = ""
        If Grid1.Rows.Count > 0 Then
            For i As Integer = 0 To Grid1.Rows.Count - 1
                xx = Grid1.Rows(i).Cells(6).Value
                ' Rows with codes 2, 6, 4 or 8 get a red background with white text, S and T rows
                ' get a yellow background, and all other codes keep the default style.
                If xx = "2" Or xx = "6" Or xx = "4" Or xx = "8" Then
                    Me.Grid1.Rows(i).DefaultCellStyle.BackColor = Color.Red
                    Me.Grid1.Rows(i).DefaultCellStyle.ForeColor = Color.White
                End If
                If xx = "S" Or xx = "T" Then
                    Me.Grid1.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next
            ' Selecting the first cell makes CurrentRow valid, which the double-click handler and
            ' ShowData depend on.
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Val turns non-numeric input into 0, so a year entry of "abc" becomes "0" after Str and
        ' Trim.
        yy.Text = Trim(Str(Val(yy.Text)))
        ' Only the last two characters are kept, so "3" becomes "03", while "123" becomes "23".
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text & "-" & mm.Text
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' The old rows are cleared only after the connection opens; a failed connection closes the
        ' form instead.
        Grid1.Rows.Clear()
        SQL = "Select * from rfloat where date like ? and logbrano=? order by date,floatno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("date", YYMM & "%")
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
        rs = ConnCom.ExecuteReader()
        Do While rs.Read
            BanName = ""
            ' This is the same code-to-label mapping as on load and must be kept in step with it.
            Select Case rs("ban")
                Case "1"
                    BanName = GLang(userlogin.Area_Loca, "msgrestock")
                Case "5"
                    BanName = GLang(userlogin.Area_Loca, "msgrestock")
                Case "2"
                    BanName = GLang(userlogin.Area_Loca, "msgcome")
                Case "6"
                    BanName = GLang(userlogin.Area_Loca, "msgcome")
                Case "3"
                    BanName = GLang(userlogin.Area_Loca, "msgrestticket")
                Case "7"
                    BanName = GLang(userlogin.Area_Loca, "msgrestticket")
                Case "4"
                    BanName = GLang(userlogin.Area_Loca, "msgcometick")
                Case "8"
                    BanName = GLang(userlogin.Area_Loca, "msgcometick")
                Case "S"
                    BanName = GLang(userlogin.Area_Loca, "msgsale")
                Case "T"
                    BanName = GLang(userlogin.Area_Loca, "msgtsale")
            End Select
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("floatno"), rs("compno"), rs("ecomp"), FormatNumber(Math.Round((rs("amount")), userlogin.Dig_Qty), userlogin.Dig_Qty), BanName, rs("ban"))
        Loop
        rs.Close()
        Conn.Close()
        Dim xx As String = ""
        If Grid1.Rows.Count > 0 Then
            For i As Integer = 0 To Grid1.Rows.Count - 1
                xx = Grid1.Rows(i).Cells(6).Value
                If xx = "2" Or xx = "6" Or xx = "4" Or xx = "8" Then
                    Me.Grid1.Rows(i).DefaultCellStyle.BackColor = Color.Red
                    Me.Grid1.Rows(i).DefaultCellStyle.ForeColor = Color.White
                End If
                If xx = "S" Or xx = "T" Then
                    Me.Grid1.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    Sub ShowData()
        ' ShowData returns if there are no rows, or if Conn is still open from another query, so
        ' it never opens a second reader on the shared connection.
        If Grid1.Rows.Count = 0 Then Exit Sub
        If Conn.State = ConnectionState.Open Then Exit Sub

        Grid2.Rows.Clear()
        ' A row with a blank date cell leaves Grid2 empty.
        If Trim(Grid1.CurrentRow.Cells(0).Value) = "" Then Exit Sub
        Conn = New OdbcConnection(VNGiftStr)
        Conn.Open()
        Try
        ' Restock lines are matched on branch, ban code (cell 6) and floatno (cell 1) of the
        ' selected row, with the newest vtime first.
        SQL = "select * from restock where logbrano=? and ban=? and floatno=? order by vtime desc"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
        ConnCom.Parameters.AddWithValue("ban", Grid1.CurrentRow.Cells(6).Value & "")
        ConnCom.Parameters.AddWithValue("floatno", Grid1.CurrentRow.Cells(1).Value & "")
        rs = ConnCom.ExecuteReader()
        Do While rs.Read
            ' The line total is unpri times qty rounded to Dig_Qty decimals. For example, 12.5
            ' times 3 is 37.5, which becomes 38 when Dig_Qty is 0. The unit price always shows 2
            ' decimals and qty shows none.
            Grid2.Rows.Add(rs("giftno"), rs("gift"), FormatNumber(Math.Round(rs("unpri"), 2), 2), FormatNumber(rs("qty"), 0), FormatNumber(Math.Round((rs("unpri") * rs("qty")), userlogin.Dig_Qty), userlogin.Dig_Qty), (rs("vtime")))
        Loop
        Finally
            ' The Finally block closes the reader and the connection even if the query throws; rs
            ' may still hold the previous reader.
            If rs IsNot Nothing Then rs.Close()
            Conn.Close()
        End Try
        ' Selecting the first detail row only happens when the query returned at least one line.
        If Grid2.Rows.Count > 0 Then Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
        rs.Close()
        Conn.Close()
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        ' With no current row, the detail panel stays hidden.
        If Grid1.CurrentRow Is Nothing Then Exit Sub
        GroupBox2.Visible = True
        ' The panel heading joins date, floatno, ecomp and the code label from cells 0, 1, 3 and
        ' 5.
        Label1.Text = Grid1.CurrentRow.Cells(0).Value & " " & Grid1.CurrentRow.Cells(1).Value & " " & Grid1.CurrentRow.Cells(3).Value & " " & Grid1.CurrentRow.Cells(5).Value
        ShowData()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Hiding the panel leaves Grid2's rows in place until the next ShowData clears them.
        GroupBox2.Visible = False
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

End Class
