' Maintains per-machine quantities in the elecoins table through a grid, for the year and month
' typed into byy and bmm. Loading the form or pressing Button1 first deletes that month's rows
' whose qty and lastbonus are both zero, then lists the rows flagged ban='*' into Grid1. Button2
' adds a machine for one day by copying every machcurr row with the entered code into elecoins
' with qty 0. Double-clicking the qty column opens TextBox1 over the cell, and Enter writes the
' value back. Every handler shares PConn, and its Open state works as a busy flag across the
' handlers.
Option Explicit On


Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Math
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Globalization
Imports System.Resources

Public Class keyincredit
    Dim RF_ST As Boolean, ViPIDSTR As String
    Dim DataChecksum As Double, SelKind As Integer, ResData As String, newViPIDSTR As String, newViPIDSTR2 As String
    Dim Tickcost As Double, rate As Double

    Dim sReaderList As String

    Dim ReaderCount As Integer

    Dim sReaderGroup, RFcbReader As String

    Dim codeB As String
    Dim SQL1 As String, SQL2 As String, SQL3 As String, SQL4 As String

    Dim vbQUITE As Boolean

    Dim Result As MsgBoxResult

    Dim UserID, LogTime, LogDay As String, Mach_no, Mach_ser, Coin_NO, OpertorKind, SQL As String
    Dim rs As System.Data.Odbc.OdbcDataReader
    Dim rs1 As System.Data.Odbc.OdbcDataReader
    Dim rs2 As System.Data.Odbc.OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New OdbcConnection()
    Dim WinConnCom As OdbcCommand
    Dim Winrs As System.Data.Odbc.OdbcDataReader
    Dim PCOINStr As String
    ''' <summary>
    ''' Each database handler replaces this connection with a new one, opens it and closes it when
    ''' done. Application.DoEvents inside the read loops lets other events run while it is open, so
    ''' the handlers exit early when its State is Open.
    ''' </summary>
    Dim PConn As New OdbcConnection()
    Dim pConnCom As OdbcCommand
    Dim Pcrs As System.Data.Odbc.OdbcDataReader
    Dim VIPCARDStr As String
    Dim VIPConn As New OdbcConnection()
    Dim VIPConnCom As OdbcCommand

    Dim VIPrs As System.Data.Odbc.OdbcDataReader
    Dim MDBStr As String
    Dim MDBConn As New OleDbConnection()
    Dim MDBCom As OleDbCommand

    Dim Mrs As System.Data.OleDb.OleDbDataReader
    Dim MISConn As New OdbcConnection()
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String

    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim IsueLogDay As String
    Dim Foreign, Cgift, Cmsg As Integer
    Dim bYYMMDD, eYYMMDD, All_Mach As String

    Dim Mach_N, Mach_X As String
    Dim ShowTable(20000, 10) As String
    Private Sub keyincredit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each part is zero-padded to two digits with Right("00" & x, 2); for example, hour 9
        ' becomes "09".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)


        ' Holds only "yyyy-mm". The queries append "%", so LIKE matches every vdate in that month,
        ' provided vdate is stored as text that begins with that prefix.
        bYYMMDD = byy.Text + "-" + bmm.Text

        ' The UI culture comes from userlogin.Area_Loca, and any unlisted code falls back to
        ' zh-TW. Only CurrentUICulture is set, so number and date parsing keep the thread's
        ' formatting culture.
        RM = New System.Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly()) ' 宣告語系賦予 タイトル列 使用
        Select Case userlogin.Area_Loca
            Case "T"
                CI = New CultureInfo("zh-TW")
            Case "C"
                CI = New CultureInfo("zh-CN")
            Case "V"
                CI = New CultureInfo("vi")
            Case "E"
                CI = New CultureInfo("en-US")
            Case Else
                CI = New CultureInfo("zh-TW")
        End Select
        Thread.CurrentThread.CurrentUICulture = CI

        Mach_no = "" : Mach_ser = "" : Coin_NO = ""
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        ' There is no Try here, so an open failure during Load is raised as an exception instead
        ' of being shown as a message.
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        Grid1.Rows.Clear()

        ' Cleanup runs before each listing, so rows where nothing was recorded disappear whenever
        ' the month is loaded.
        SQL = "delete from elecoins where vdate like ? and (qty=0 and lastbonus=0)"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@vdate", bYYMMDD & "%")
        Call pConnCom.ExecuteNonQuery()

        ' Only ban='*' rows are listed, and Button2 inserts rows with that flag. The grid columns
        ' 0 to 6 are vdate, machno, machser, machine, mach_no, qty and mark, and the edit handlers
        ' depend on these indexes.
        SQL = "select * from elecoins where vdate like ? and ban='*' order by vdate,machno,machser"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@vdate", bYYMMDD & "%")
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read()
            Application.DoEvents()
            Grid1.Rows.Add(Pcrs("vdate"), Pcrs("machno"), Pcrs("machser"), Pcrs("machine"), Pcrs("mach_no"), Pcrs("qty"), Pcrs("mark"))


        End While
        Pcrs.Close()

        PConn.Close()

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This guard skips the reload while another handler still holds the connection open.
        If PConn.State = ConnectionState.Open Then Exit Sub
        ' Button2 stays disabled until the month reloads successfully. An invalid date exits
        ' before the re-enable, and typing in byy or bmm disables it again.
        Button2.Enabled = False
        ' Val removes spaces and leading zeros from the year. The month is padded, so "3" becomes
        ' "03", and a value like "123" keeps only its last two characters, "23".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bYYMMDD = byy.Text + "-" + bmm.Text
        ' The check includes the day text, although the query uses only the year and month. The
        ' connection is not opened yet, so this exit leaves nothing open.
        If IsDate(bYYMMDD + "-" + bdd.Text) = False Then
            MsgBox("日期有誤" & bYYMMDD + "-" + bdd.Text, , "Error") : Exit Sub
        End If
        Grid1.Rows.Clear()

        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        SQL = "delete from elecoins where vdate like ? and (qty=0 and lastbonus=0)"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@vdate", bYYMMDD & "%")
        Call pConnCom.ExecuteNonQuery()

        SQL = "select * from elecoins where vdate like ? and ban='*' order by vdate,machno,machser"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@vdate", bYYMMDD & "%")
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read()
            Application.DoEvents()
            Grid1.Rows.Add(Pcrs("vdate"), Pcrs("machno"), Pcrs("machser"), Pcrs("machine"), Pcrs("mach_no"), Pcrs("qty"), Pcrs("mark"))


        End While
        Pcrs.Close()

        PConn.Close()
        Button2.Enabled = True
        Exit Sub

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' All three parts are normalised here because the insert uses the full yyyy-mm-dd date; an
        ' invalid date exits without a message.
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)

        Dim vdate As String
        Dim machine As String
        vdate = byy.Text + "-" + bmm.Text + "-" + bdd.Text
        If IsDate(vdate) = False Then
            Exit Sub
        End If
        If PConn.State = ConnectionState.Open Then Exit Sub
        ' InputBox returns "" on Cancel, so both Cancel and an empty entry exit before any
        ' connection is opened.
        machine = InputBox("輸入機台代碼", "新增機台", "")
        If machine = "" Then Exit Sub
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        ' The duplicate check and the machcurr lookup below both use the upper-cased code.
        machine = UCase(machine)
        ' Any existing row for this exact day and machine code aborts the add. The reader and
        ' connection are closed before the message is shown.
        SQL = "select * from elecoins where vdate=? and machno=?"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@vdate", vdate)
        pConnCom.Parameters.AddWithValue("@machno", machine)

        Pcrs = pConnCom.ExecuteReader()
        If Pcrs.Read() Then
            Pcrs.Close() : PConn.Close() : MsgBox("機台重複", , "Error") : Exit Sub
        Else
            Pcrs.Close()
        End If

        ' One elecoins row is inserted per machcurr row with this code. If the code has no rows,
        ' nothing is inserted and no message appears.
        SQL = "select * from machcurr where machno=? order by machno,machser"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@machno", machine)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read()
            Application.DoEvents()
            ' New rows get qty 0 and ban '*' but no mark, so the listing shows them and the qty
            ' column stays editable. The machine column stores the vgift_lib.tTransfer result,
            ' while the grid shows the raw machcurr value.
            SQL = "insert into elecoins (vdate,machno,machser,machine,mach_no,qty,ban) values (?,?,?,?,?,'0','*')"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@vdate", vdate)
            pConnCom.Parameters.AddWithValue("@machno", Pcrs("machno"))
            pConnCom.Parameters.AddWithValue("@machser", Pcrs("machser"))
            pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(Pcrs("machine")))
            pConnCom.Parameters.AddWithValue("@mach_no", Pcrs("mach_no"))
            Call pConnCom.ExecuteNonQuery()
            ' The row is added to the end of the grid rather than in query order, and it is sorted
            ' only after the next reload.
            Grid1.Rows.Add(vdate, Pcrs("machno"), Pcrs("machser"), Pcrs("machine"), Pcrs("mach_no"), 0, "")


        End While
        Pcrs.Close()

        PConn.Close()

        Exit Sub

    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick

        If Grid1.Rows.Count = 0 Then Exit Sub

        ' Editing is allowed only in column 5 (qty) and only when no edit box is already open.
        If TextBox1.Visible = False And Grid1.CurrentCell.ColumnIndex = 5 Then
            ' Column 6 holds mark; "*" marks an imported count that must not change.
            If (Grid1.CurrentRow.Cells(6).Value = "*") Then MsgBox("已匯入開箱無法修改", , "Error") : Exit Sub

            Dim R As Rectangle
            ' The cell rectangle is relative to the grid, so adding Grid1.Left and Grid1.Top
            ' places TextBox1 in the grid's parent coordinates. Disabling the grid keeps
            ' CurrentCell fixed until Enter commits the edit.
            R = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            Dim ColX As Integer = R.Left + Grid1.Left
            R = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            Dim ColY As Integer = R.Top + Grid1.Top
            Grid1.Enabled = False
            TextBox1.Visible = True
            TextBox1.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            TextBox1.Top = ColY
            TextBox1.Left = ColX
            TextBox1.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            TextBox1.Focus()

        Else

        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (code 13) commits the edit. If the connection is busy, the box stays open and
        ' Enter can be pressed again.
        If Asc(e.KeyChar) = 13 Then
            TextBox1.Text = UCase(TextBox1.Text)
            If PConn.State = ConnectionState.Open Then Exit Sub
            Try
                PConn = New OdbcConnection(PCOINStr)
                PConn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" & ex.Message)
                Me.Close()
                Exit Sub
            End Try
            Dim n As Integer
            n = Grid1.CurrentCell.ColumnIndex
            ' Val followed by CStr turns "12abc" into "12" and an empty box into "0". The row is
            ' matched by vdate, machno, machser and mach_no from cells 0, 1, 2 and 4.
            If n = 5 Then
                SQL = "update elecoins set qty=? where machno=? and machser=? and vdate=? and mach_no=?"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@qty", CStr(Val(TextBox1.Text)))
                pConnCom.Parameters.AddWithValue("@machno", Grid1.CurrentRow.Cells(1).Value)
                pConnCom.Parameters.AddWithValue("@machser", Grid1.CurrentRow.Cells(2).Value)
                pConnCom.Parameters.AddWithValue("@vdate", Grid1.CurrentRow.Cells(0).Value)
                pConnCom.Parameters.AddWithValue("@mach_no", Grid1.CurrentRow.Cells(4).Value)
                Call pConnCom.ExecuteNonQuery()
            End If
            PConn.Close()
            ' The grid receives the upper-cased text, not the Val result, so an entry like "1.5.2"
            ' shows as typed while "1.5" is stored.
            Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = TextBox1.Text
            TextBox1.Visible = False
            Grid1.Enabled = True

            Grid1.Focus()
        Else
            If Grid1.CurrentCell.ColumnIndex = 5 Then
                ' And binds tighter than Or, so this reads as a digit, or backspace (8), or '.'
                ' (46), or '-' (45). Setting KeyChar to ChrW(0) swallows any other key.
                If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Or Asc(e.KeyChar) = 45 Then
                Else
                    e.KeyChar = ChrW(0)
                End If
            Else

            End If

        End If
    End Sub

    Private Sub byy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles byy.KeyPress
        ' Changing the year disables adding a machine until Button1 reloads. This filter accepts
        ' digits, backspace and '.', but not '-'.
        Button2.Enabled = False
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub bmm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles bmm.KeyPress
        ' Applies the same rule to the month field: Button2 is disabled, and only digits,
        ' backspace and '.' are accepted.
        Button2.Enabled = False
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub byy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles byy.TextChanged

    End Sub
End Class
