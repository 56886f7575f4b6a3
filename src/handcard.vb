Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
''' <summary>
''' Form that lists records from the handcard and rfhandcard tables for a vtime date range in Grid1.
''' A permitted user can edit a row's machine code in place, and the rows can be printed grouped by
''' handkind with a subtotal for each group. The grid, the PTdata buffer and the paging fields below
''' pass state between the load, query, edit and print handlers.
''' </summary>
Public Class handcard
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR, newViPIDSTR2 As String
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    '
    Dim UserID, LogTime, LogDay, Mach_no, Mach_ser, Coin_NO, OpertorKind As String
    Dim SQL As String
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim PCOINStr As String
    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim VIPCARDStr As String
    Dim VIPConn As New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader

    Dim MDBStr As String
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String

    Private RM As Resources.ResourceManager
    Private CI As System.Globalization.CultureInfo

    Private IsueLogDay As String
    Private Foreign, Cgift, Cmsg As Integer

    ''' <summary>
    ''' bYYMMDD and eYYMMDD are the query range bounds built from the date text boxes; kindno holds
    ''' the handkind of the group currently being printed.
    ''' </summary>
    Private bYYMMDD, eYYMMDD, kindno As String
    ''' <summary>
    ''' Running total of PTdata column 7 (addtick) for the current print group; it carries across
    ''' pages because it lives in a field.
    ''' </summary>
    Private amount As Long

    ''' <summary>
    ''' Print buffer filled by Button2_Click from the grid and read by sPrintDoc_PrintPage; only
    ''' columns 0 to 8 are used, and rows 0 to TotalLines-1 are valid.
    ''' </summary>
    Dim PTdata(100000, 20) As String
    ''' <summary>
    ''' Number of filled rows in PTdata; PrintPage stops at this count.
    ''' </summary>
    Dim TotalLines As Integer = 0
    ''' <summary>
    ''' Zero-based page index that PrintPage advances after each page and resets to 0 after the last
    ''' one, so the next print or preview starts again from row 0.
    ''' </summary>
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    ''' <summary>
    ''' Rows per printed page; Button2_Click sets it to 35 before printing, replacing the initial
    ''' 50.
    ''' </summary>
    Dim Lines As Integer = 50
    ''' <summary>
    ''' Line counter within the current page; each item is drawn at y = 20 * RowList.
    ''' </summary>
    Dim RowList As Integer
    ''' <summary>
    ''' Loads today's records when the form opens, using the same two-table query that Button1 runs.
    ''' </summary>
    Private Sub handcard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each part is zero-padded to two digits by keeping the right two characters of "00" plus
        ' the number, e.g. 7 gives "007" and then "07".
        LogTime = VB.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & VB.Right("00" & Trim(Str(Month(Today))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        PConn = New OdbcConnection(PCOINStr)

        ' The PCOIN connection is opened and closed at once, so a source that cannot be reached
        ' raises an exception during load.
        PConn.Open()
        PConn.Close()

        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = VB.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = VB.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' On load both bounds come from today's begin fields, which at this point equal the end
        ' fields.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 24:00:00"

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from handcard where vtime between ? and ? order by vtime"
        Grid1.Rows.Clear()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & VB.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ' Grid columns: 0 vtime, 1 handname with cardname and cardkind in brackets, 2 machno,
            ' 3 machine, 4 handkind, 5 cardno, 6 fntick, 7 addtick, 8 fntick plus addtick, 9 user,
            ' 10 memberno, 11 member_no. Later handlers address cells by these indexes.
            Grid1.Rows.Add(rs("vtime"), rs("handname") & "(" & rs("cardname") & "-" & rs("cardkind") & ")", rs("machno"), rs("machine"), rs("handkind"), rs("cardno"), rs("fntick"), rs("addtick"), rs("fntick") + rs("addtick"), rs("user"), rs("memberno"), rs("member_no"))
        Loop
        rs.Close()


        ' The rfhandcard rows are appended to the same grid, so the grid holds both tables until
        ' the sort below merges them.
        SQL = "Select * from rfhandcard where vtime between ? and ? order by vtime"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & VB.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(rs("vtime"), rs("handname") & "(" & rs("cardname") & "-" & rs("cardkind") & ")", rs("machno"), rs("machine"), rs("handkind"), rs("cardno"), rs("fntick"), rs("addtick"), rs("fntick") + rs("addtick"), rs("user"), rs("memberno"), rs("member_no"))
        Loop
        rs.Close()
        WinConn.Close()
        If Grid1.Rows.Count <> 0 Then
            ' The descending sort on column 0 interleaves the two result sets by vtime, newest
            ' first, because each query was only ordered within its own table.
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        ' Selects the first row so that CurrentRow and CurrentCell are set for the keyboard and
        ' double-click handlers.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If

        Grid1.Focus()
        Button2.Enabled = True

    End Sub
    ''' <summary>
    ''' Normalizes the typed dates before querying. Val keeps the leading number of the year, e.g.
    ''' "2024x" gives 2024, and month or day "3" becomes "03". The end bound uses the end fields.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = VB.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = VB.Right("00" & Trim(bdd.Text), 2)

        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = VB.Right("00" & Trim(emm.Text), 2)
        edd.Text = VB.Right("00" & Trim(edd.Text), 2)
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"

        ' Button2 stays disabled while the grid is being rebuilt and is enabled again once loading
        ' finishes.
        Button2.Enabled = False
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from handcard where vtime between ? and ? order by vtime"
        Grid1.Rows.Clear()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & VB.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(rs("vtime"), rs("handname") & "(" & rs("cardname") & "-" & rs("cardkind") & ")", rs("machno"), rs("machine"), rs("handkind"), rs("cardno"), rs("fntick"), rs("addtick"), rs("fntick") + rs("addtick"), rs("user"), rs("memberno"), rs("member_no"))
        Loop
        rs.Close()


        SQL = "Select * from rfhandcard where vtime between ? and ? order by vtime"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & VB.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ' Here rfhandcard rows get "*" after handkind, which marks their source table in the
            ' grid; the "F6" test in Grid1_DoubleClick reads only the first two characters, so the
            ' suffix does not change it.
            Grid1.Rows.Add(rs("vtime"), rs("handname") & "(" & rs("cardname") & "-" & rs("cardkind") & ")", rs("machno"), rs("machine"), rs("handkind") & "*", rs("cardno"), rs("fntick"), rs("addtick"), rs("fntick") + rs("addtick"), rs("user"), rs("memberno"), rs("member_no"))
        Loop
        rs.Close()
        WinConn.Close()
        If Grid1.Rows.Count <> 0 Then
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Button2.Enabled = True
        Grid1.Focus()
    End Sub
    ''' <summary>
    ''' Opens an inline editor over the current cell. Users whose User_level(18) is 0 get a message
    ''' and nothing else happens.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If userlogin.User_level(18) = 0 Then
            MsgBox("未開此權限" & userlogin.User_level(18), MsgBoxStyle.OkOnly, "取消交易")
            Exit Sub
        End If
        If Grid1.Rows.Count = 0 Then
            Exit Sub
        End If

        ' Editing starts only when no edit is already open, the current column is 2 (machno) and
        ' handkind begins with "F6". Appending "00" makes sure Mid always has two characters to
        ' read: an empty handkind gives "00", which does not match.
        If TextBox1.Visible = False And Grid1.CurrentCell.ColumnIndex = 2 And Mid(Grid1.CurrentRow.Cells(4).Value & "00", 1, 2) = "F6" Then
            ' The cell rectangle is relative to the grid, so the grid's Left and Top are added to
            ' place TextBox1 in form coordinates over the cell.
            Dim V_left As Integer = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Left + Grid1.Left
            Dim V_top As Integer = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Top + Grid1.Top
            ' With the grid disabled, TextBox1 is the only input until Enter closes the edit in
            ' TextBox1_KeyPress.
            Grid1.Enabled = False
            TextBox1.Visible = True
            TextBox1.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            TextBox1.Top = V_top
            TextBox1.Left = V_left
            TextBox1.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            TextBox1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter writes the edited value to the database and the grid; other keys may be filtered
    ''' below.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Leaves at once if WinConn is still open, which stops a second Enter from starting
            ' another write while one is running.
            If WinConn.State() = ConnectionState.Open Then Exit Sub
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' The table to update is chosen from cell 11 (member_no): an empty value means the row
            ' came from handcard, otherwise from rfhandcard. The row is matched by its vtime text
            ' from cell 0.
            Select Case Grid1.CurrentCell.ColumnIndex
                Case 2
                    SQL = "select * from machine where machno=?"

                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@machno", TextBox1.Text)
                    rs = WinConnCom.ExecuteReader
                    ' The code is checked against the machine table first. Only a known machno
                    ' updates the machine name in column 3, the database row and column 2.
                    If rs.Read Then
                        Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value = rs("machine")
                        If Grid1.CurrentRow.Cells(11).Value = "" Then
                            SQL = "update handcard set machno='" & vgift_lib.tTransfer(Me.TextBox1.Text) & "',machine='" & vgift_lib.tTransfer(rs("machine")) & "' where vtime='" & Grid1.CurrentRow.Cells(0).Value & "'"
                        Else
                            SQL = "update rfhandcard set machno='" & vgift_lib.tTransfer(Me.TextBox1.Text) & "',machine='" & vgift_lib.tTransfer(rs("machine")) & "' where vtime='" & Grid1.CurrentRow.Cells(0).Value & "'"
                        End If
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.ExecuteNonQuery()
                        Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
                    Else
                        ' An unknown code writes nothing, but the editor still closes below.
                        MsgBox("代碼有誤", MsgBoxStyle.OkOnly, "Error")
                    End If
                    rs.Close()
                Case 7
                    ' Column 8 is recomputed as fntick plus the new addtick, e.g. fntick 10 and
                    ' input "5" give 15; Val turns text that is not a number into 0.
                    Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(8).Value = Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(6).Value) + Val(Me.TextBox1.Text)
                    If Grid1.CurrentRow.Cells(11).Value = "" Then

                        SQL = "update handcard set addtick='" + Str(Val(Me.TextBox1.Text)) + "' where vtime='" + Grid1.CurrentRow.Cells(0).Value + "'"
                    Else
                        SQL = "update rfhandcard set addtick='" + Str(Val(Me.TextBox1.Text)) + "' where vtime='" + Grid1.CurrentRow.Cells(0).Value + "'"

                    End If
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.ExecuteNonQuery()
                    Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
            End Select
            WinConn.Close()

            ' The editor closes and the grid is enabled again after every Enter, whichever case
            ' ran.
            TextBox1.Visible = False
            Grid1.Enabled = True
            Grid1.Focus()
            Exit Sub
        End If

        ' In columns 3 and 5, only digits (48 to 57), backspace (8) and '.' (46) are accepted. Any
        ' other key is replaced with Chr(0), which cancels the keystroke.
        If Grid1.CurrentCell.ColumnIndex = 3 Or Grid1.CurrentCell.ColumnIndex = 5 Then
            If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or (Asc(e.KeyChar) = 8) Or (Asc(e.KeyChar) = 46) Then
                Exit Sub
            Else
                e.KeyChar = Chr(0)
            End If
        End If
    End Sub
    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
    End Sub

    ''' <summary>
    ''' Sends focus back to the editor while it is visible, so the user cannot leave the edit
    ''' without pressing Enter.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If TextBox1.Visible = True Then
            TextBox1.Focus()
        End If
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    ''' <summary>
    ''' Reloads the range for printing, ordered by handkind and then vtime, and does not re-sort.
    ''' The grid therefore shows the handcard groups first and then the rfhandcard groups, and
    ''' column 1 shows only handname.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = VB.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = VB.Right("00" & Trim(bdd.Text), 2)

        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = VB.Right("00" & Trim(emm.Text), 2)
        edd.Text = VB.Right("00" & Trim(edd.Text), 2)

        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"

        Button2.Enabled = False
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "Select * from handcard where vtime between ? and ? order by handkind,vtime"
        Grid1.Rows.Clear()
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & VB.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(rs("vtime"), rs("handname"), rs("machno"), rs("machine"), rs("handkind"), rs("cardno"), rs("fntick"), rs("addtick"), rs("fntick") + rs("addtick"), rs("user"), rs("memberno"), rs("member_no"))
        Loop
        rs.Close()
        SQL = "Select * from rfhandcard where vtime between ? and ? order by handkind,vtime"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & VB.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            ' rfhandcard rows get "*" on both handkind and memberno. Because kindno is compared as
            ' an exact string, "F6*" forms a separate print group from "F6".
            Grid1.Rows.Add(rs("vtime"), rs("handname"), rs("machno"), rs("machine"), rs("handkind") & "*", rs("cardno"), rs("fntick"), rs("addtick"), rs("fntick") + rs("addtick"), rs("user"), rs("memberno") & "*", rs("member_no"))
        Loop
        rs.Close()
        WinConn.Close()
        ' kindno starts as the first row's handkind, so the first printed row adds to the subtotal
        ' instead of triggering a group break.
        kindno = ""
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            kindno = Grid1.Rows(0).Cells(4).Value
        End If

        Button2.Enabled = True
        Grid1.Focus()
        ' Resets the subtotal and paging state so that PrintPage starts at page 0 with an empty
        ' total.
        amount = 0
        LogTime = VB.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & VB.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & VB.Right("00" & Trim(Str(Month(Today))), 2) & "-" & VB.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        TotalLines = 0
        Page = 0
        Count = 0
        Lines = 35
        ' Copies the grid into PTdata. Print column 5 takes memberno (cell 10), not cardno (cell
        ' 5).
        For i = 0 To Grid1.Rows.Count - 1
            PTdata(TotalLines, 0) = Grid1.Rows(i).Cells(0).Value
            PTdata(TotalLines, 1) = Grid1.Rows(i).Cells(1).Value
            PTdata(TotalLines, 2) = Grid1.Rows(i).Cells(2).Value
            PTdata(TotalLines, 3) = Grid1.Rows(i).Cells(3).Value
            PTdata(TotalLines, 4) = Grid1.Rows(i).Cells(4).Value
            PTdata(TotalLines, 5) = Grid1.Rows(i).Cells(10).Value
            PTdata(TotalLines, 6) = Grid1.Rows(i).Cells(6).Value
            PTdata(TotalLines, 7) = Grid1.Rows(i).Cells(7).Value
            PTdata(TotalLines, 8) = Grid1.Rows(i).Cells(8).Value
            TotalLines = TotalLines + 1

        Next
        ' Answering No opens the printer dialog and prints directly; Yes opens the preview, which
        ' renders pages through sPrintDoc_PrintPage.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))

        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Prints one page for each call, Lines rows from Page*Lines on. Each page has a title and
    ''' column header. A subtotal block is drawn each time handkind changes. Example with
    ''' handkind/addtick rows A/5, A/3, B/2: A totals 8 and is printed when B appears; B's total of
    ''' 2 is printed after the last row.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage

        Dim hFont As New Font("新細明體", 10)
        Dim titleFont As New Font("新細明體", 14)
        Dim columnFont As New Font("新細明體", 10)
        Dim p As Graphics = e.Graphics
        If Grid1.Rows.Count = 0 Then
            hFont.Dispose()
            titleFont.Dispose()
            columnFont.Dispose()
            Exit Sub
        End If
        Count = Page * Lines
        RowList = 0

        For i As Integer = Count To Count + Lines - 1
            ' To print the column name of the grid
            If RowList = 0 Then
                RowList = RowList + 1
                p.DrawString("(" & Me.Text & ")", titleFont, Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 2
                p.DrawString("======================================================================================================", hFont, Brushes.Black, 10, 20 * RowList)

                RowList = RowList + 1
                p.DrawString(GLanguage.GWord(Column1.HeaderText, 1, 10), columnFont, Brushes.Black, 10, 20 * RowList)
                p.DrawString(GLanguage.GWord(Column2.HeaderText, 1, 20), columnFont, Brushes.Black, 130, 20 * RowList)
                p.DrawString(GLanguage.GWord(Column3.HeaderText, 1, 10), columnFont, Brushes.Black, 250, 20 * RowList)
                p.DrawString(GLanguage.GWord(Column4.HeaderText, 1, 10), columnFont, Brushes.Black, 310, 20 * RowList)
                p.DrawString(GLanguage.GWord(Column5.HeaderText, 1, 10), columnFont, Brushes.Black, 450, 20 * RowList)
                p.DrawString(GLanguage.GWord(Column6.HeaderText, 1, 10), columnFont, Brushes.Black, 500, 20 * RowList)
                p.DrawString(GLanguage.GWord(Column9.HeaderText, 1, 10), columnFont, Brushes.Black, 720, 20 * RowList)

                RowList = RowList + 1
                p.DrawString("===============", hFont, Brushes.Black, 10, 20 * RowList)
                p.DrawString("==============", hFont, Brushes.Black, 130, 20 * RowList)
                p.DrawString("=======", hFont, Brushes.Black, 250, 20 * RowList)
                p.DrawString("=================", hFont, Brushes.Black, 310, 20 * RowList)
                p.DrawString("=====", hFont, Brushes.Black, 450, 20 * RowList)
                p.DrawString("===========", hFont, Brushes.Black, 500, 20 * RowList)
                p.DrawString("=======", hFont, Brushes.Black, 600, 20 * RowList)
                p.DrawString("=======", hFont, Brushes.Black, 660, 20 * RowList)
                p.DrawString("=======", hFont, Brushes.Black, 720, 20 * RowList)
                RowList = RowList + 1
            End If
            ' The same handkind adds this row's addtick to the subtotal. A new handkind prints the
            ' finished group's total and restarts the sum with this row's value.
            If kindno = PTdata(i, 4) Then
                amount = amount + Val(PTdata(i, 7))
            Else
                p.DrawString("======================================================================================================", hFont, Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1
                p.DrawString(kindno, hFont, Brushes.Black, 450, 20 * RowList)
                ' Numbers are right-aligned by shifting 6 units for each character under 8, e.g.
                ' "15" is drawn at 660 + 6*6 = 696.
                p.DrawString(amount, hFont, Brushes.Black, 660 + ((8 - Len(Trim(amount))) * 6), 20 * RowList)

                RowList = RowList + 1
                p.DrawString("======================================================================================================", hFont, Brushes.Black, 10, 20 * RowList)
                RowList = RowList + 1
                kindno = PTdata(i, 4)
                amount = Val(PTdata(i, 7))
            End If

            p.DrawString(PTdata(i, 0), hFont, Brushes.Black, 10, 20 * RowList)
            p.DrawString(PTdata(i, 1), hFont, Brushes.Black, 130, 20 * RowList)
            p.DrawString(PTdata(i, 2), hFont, Brushes.Black, 250, 20 * RowList)
            p.DrawString(PTdata(i, 3), hFont, Brushes.Black, 310, 20 * RowList)
            p.DrawString(PTdata(i, 4), hFont, Brushes.Black, 450, 20 * RowList)
            p.DrawString(PTdata(i, 5), hFont, Brushes.Black, 500, 20 * RowList)
            p.DrawString(PTdata(i, 6), hFont, Brushes.Black, 600 + ((8 - Len(Trim(PTdata(i, 6)))) * 6), 20 * RowList)
            p.DrawString(PTdata(i, 7), hFont, Brushes.Black, 660 + ((8 - Len(Trim(PTdata(i, 7)))) * 6), 20 * RowList)
            p.DrawString(PTdata(i, 8), hFont, Brushes.Black, 720 + ((8 - Len(Trim(PTdata(i, 8)))) * 6), 20 * RowList)
            RowList = RowList + 1

            ' Stops after the last filled row so that empty PTdata entries are not printed on the
            ' final page.
            If i + 1 >= TotalLines Then
                Exit For

            End If
        Next
        ' More pages remain while rows exist past this page, e.g. with 80 rows and 35 per page,
        ' pages 0 and 1 request more and page 2 (70+35 ≥ 80) is the last.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else

            ' Only the last page prints the final group's subtotal and the signature line.
            p.DrawString("======================================================================================================", hFont, Brushes.Black, 10, 20 * RowList)
            RowList = RowList + 1
            p.DrawString(kindno, hFont, Brushes.Black, 450, 20 * RowList)
            p.DrawString(amount, hFont, Brushes.Black, 660 + ((8 - Len(Trim(amount))) * 6), 20 * RowList)
            RowList = RowList + 2

            p.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgmaster") & "                                           " & _
            GLanguage.GLang(userlogin.Area_Loca, "msgacount") & "                                               " & _
            GLanguage.GLang(userlogin.Area_Loca, "msgmaker"), hFont, Brushes.Black, 120, 20 * RowList)
            ' Restores the starting subtotal state, so a second rendering of the same data (such
            ' as printing from the preview) produces the same totals.
            amount = 0
            kindno = PTdata(0, 4)
            e.HasMorePages = False
            Page = 0
        End If
        ' Fonts are created and disposed on each page call, including the early exit for an empty
        ' grid.
        hFont.Dispose()
        titleFont.Dispose()
        columnFont.Dispose()

    End Sub
    Private Sub sPrintPre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sPrintPre.Load
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
