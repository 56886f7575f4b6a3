' Lists promotion redemption totals and lets the user drill into one promotion and export its
' detail to Excel. On load, a query over the mempromo table on the PCOIN connection fills Grid1
' with one row per promotion number, holding a count and the summed ticket, point, coin and gift
' quantities. Double-clicking a row opens GroupBox1 and fills Grid2 with that promotion's
' individual records, each joined to member details looked up on the VIP card connection. Button2
' copies Grid2 into a new Excel workbook. PConn is shared by the load and double-click paths, and
' its open state also serves as a busy flag.
Imports System.Data.Odbc
Imports System.Data.OleDb


Public Class vippromo

    Dim RF_ST As Boolean, ViPIDSTR As String, DataChecksum As Double, SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim sReaderList As String, ReaderCount As Integer, sReaderGroup As String
    Dim RFcbReader As String, codeB As String
    Dim vbQUITE As Boolean, Result As MsgBoxResult, UserID As String
    Dim LogTime As String, LogDay As String, Mach_no As String, Mach_ser As String, Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String, rs As OdbcDataReader, rs1 As OdbcDataReader, rs2 As OdbcDataReader
    Dim WinGiftStr As String, WinConn As New OdbcConnection, WinConnCom As OdbcCommand, Winrs As OdbcDataReader
    Dim PCOINStr As String, PConn As New OdbcConnection, pConnCom As OdbcCommand, Pcrs As OdbcDataReader
    Dim VIPCARDStr As String, VIPConn As New OdbcConnection, VIPConnCom As OdbcCommand, VIPrs As OdbcDataReader
    Dim MDBStr As String, MDBConn As New OleDbConnection, MDBCom As OleDbCommand, Mrs As OleDbDataReader
    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String, Promono As String
    Dim Amount As Long, Tickqty As Long, Coinqty As Long, Giftqty As Long, Poinqty As Long
    Dim RM As System.Resources.ResourceManager, CI As System.Globalization.CultureInfo
    Dim IsueLogDay As String, Foreign As Integer, Cgift As Integer, Cmsg As Integer, bYYMMDD As String, eYYMMDD As String
    Dim RowList As Integer, All_Mach As String, Mach_N As String, Mach_X As String
    Dim PTdata(100000, 20) As String, TotalLines As Integer = 0, Page As Integer = 0, Count As Integer = 0, Lines As Integer = 50

    Private Sub vippromo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Str puts a leading space before positive numbers, which Trim removes; prefixing "00" and
        ' keeping the right two characters zero-pads each part, so hour 7 becomes "007" and then
        ' "07".
        Me.LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        Me.LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        ' The connection strings are copied from the login form's properties once, at load, so
        ' later changes on that form are not seen here.
        VIPCARDStr = My.Forms.userlogin.VIPCard_Str
        WinGiftStr = My.Forms.userlogin.WinGift_Str
        PCOINStr = My.Forms.userlogin.PCOIN_Str
        MDBStr = My.Forms.userlogin.MDB_Str
        PConn = New OdbcConnection(PCOINStr)
        Try
        PConn.Open()
        ' Grouping by promono gives one grid row per promotion, where tTime is the number of
        ' mempromo records and the other columns are per-promotion sums.
        SQL = "Select promono,promoname,count(*) tTime,sum(ticketqty) tticketqty,sum(pointqty) tpointqty,sum(coinqty) tcoinqty,sum(giftqty) tgiftqty from mempromo group by promono"
        ' Clearing first keeps a reload from appending duplicate rows.
        Grid1.Rows.Clear()
        pConnCom = New OdbcCommand(SQL, PConn)
        rs = pConnCom.ExecuteReader
        Do While rs.Read
            Grid1.Rows.Add(rs("promono"), rs("promoname"), rs("tTime"), rs("tticketqty"), rs("tpointqty"), rs("tcoinqty"), rs("tgiftqty"))
        Loop
        rs.Close()
        Finally
            PConn.Close()
        End Try
        ' Sorting on column 0 puts the highest promotion numbers first, and selecting row 0 then
        ' puts the cursor on that top row.
        If Grid1.Rows.Count <> 0 Then
            Grid1.Sort(Me.Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Grid1_DoubleClick(sender As Object, e As System.EventArgs) Handles Grid1.DoubleClick
        ' An open PConn means a detail load is still running, because Application.DoEvents inside
        ' its loop lets a second double-click arrive; this check keeps that click from starting an
        ' overlapping load.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Grid1.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' Export stays disabled until Grid2 is completely filled.
        Button2.Enabled = False
        GroupBox1.Visible = True
        GroupBox1.Text = Grid1.CurrentRow.Cells(1).Value
        VIPConn = New OdbcConnection(VIPCARDStr)
        Try
        VIPConn.Open()
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        ' The ODBC placeholder ? is bound by position, and ordering by vtime lists the records in
        ' time order.
        SQL = "Select * from mempromo where promono=? order by vtime"
        Grid2.Rows.Clear()
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("promono", Convert.ToString(Grid1.CurrentRow.Cells(0).Value))
        Pcrs = pConnCom.ExecuteReader
        ' Both connections are open together because the mempromo reader stays open while each
        ' member lookup runs on VIPConn.
        Do While Pcrs.Read
            Application.DoEvents()
            SQL = "Select * from member where memberno=?"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.Parameters.AddWithValue("memberno", Convert.ToString(Pcrs("memberno")))
            rs = VIPConnCom.ExecuteReader
            If rs.Read Then
                ' Column 3 onward comes from the member table, so a promotion record with no
                ' matching member still gets a row, with blank member fields.
                Grid2.Rows.Add(Pcrs("vtime"), Pcrs("promono"), Pcrs("memberno"), rs("fullname"), rs("sex"), rs("tel"), Format(rs("birthday"), "yyy-MM-dd"))
            Else
                Grid2.Rows.Add(Pcrs("vtime"), Pcrs("promono"), Pcrs("memberno"), "", "", "", "")
            End If
            ' The member reader is closed on every pass so that the next lookup can run a new
            ' command on the same VIPConn.
            rs.Close()
        Loop
        Pcrs.Close()
        Finally
            VIPConn.Close()
            PConn.Close()
        End Try
        Button2.Enabled = True
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Grid2 keeps its rows while hidden until the next double-click clears it.
        GroupBox1.Visible = False
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Any error during automation jumps to ErrHandle, which shows the error's description and
        ' number instead of throwing.
        On Error GoTo ErrHandle
        Dim ExcelSheet As Object       ' Excel 工作表
        Dim ExcelBook As Object       ' Excel 應用程式
        Dim myI As Integer, myJ As Integer, myk As Integer
        ' Excel is late-bound through COM, so every member call below is resolved at run time, and
        ' the window is shown while the cells are filled.
        ExcelBook = CreateObject("excel.application")
        ExcelBook.Visible = True
        ExcelBook.workbooks.Add()
        ' Marking the new workbook as saved keeps Excel from asking to save it if the user closes
        ' it untouched.
        ExcelBook.ActiveWorkbook.Saved = True
        ExcelBook.Sheets(1).Select()        '選定第一個sheet
        ExcelBook.Columns("A").Select()     ' 選定欄 
        ExcelBook.selection.columnwidth = 10          ' 設定欄寬
        ExcelBook.selection.HorizontalAlignment = -4131 ' 靠左 
        ExcelBook.selection.NumberFormatLocal = "@" ' 文字顯示（防止變成科學符號）
        ExcelBook.Columns("B").Select()
        ExcelBook.selection.columnwidth = 25          ' 設定欄寬
        ExcelBook.selection.HorizontalAlignment = -4131 ' 靠左 
        ExcelBook.selection.NumberFormatLocal = "@" ' 文字顯示（防止變成科學符號）
        ExcelBook.Columns("C").Select()
        ExcelBook.selection.columnwidth = 10          ' 設定欄寬
        ExcelBook.selection.HorizontalAlignment = -4152 ' 靠右 
        ExcelBook.selection.NumberFormatLocal = "@" ' 文字顯示（防止變成科學符號）
        ExcelBook.Columns("D").Select()
        ExcelBook.selection.HorizontalAlignment = -4152 ' 靠右 
        ExcelBook.selection.columnwidth = 10          ' 設定欄寬
        ExcelBook.selection.NumberFormatLocal = "@" ' 文字顯示（防止變成科學符號）
        ExcelBook.Columns("E").Select()
        ExcelBook.selection.HorizontalAlignment = -4152 ' 靠右 
        ExcelBook.selection.columnwidth = 10          ' 設定欄寬
        ExcelBook.selection.NumberFormatLocal = "@" ' 文字顯示（防止變成科學符號）
        ExcelBook.Columns("F").Select()
        ExcelBook.selection.HorizontalAlignment = -4152 ' 靠右 
        ExcelBook.selection.columnwidth = 10          ' 設定欄寬
        ExcelBook.selection.NumberFormatLocal = "@" ' 文字顯示（防止變成科學符號）
        ExcelBook.Columns("G").Select()
        ExcelBook.selection.HorizontalAlignment = -4152 ' 靠右 
        ExcelBook.selection.columnwidth = 10          ' 設定欄寬
        ExcelBook.selection.NumberFormatLocal = "@" ' 文字顯示（防止變成科學符號）
        ' Excel cells are 1-based, so grid column k goes to Excel column k+1 on header row 1.
        For myk = 0 To Grid2.ColumnCount - 1
            ExcelBook.Cells(1, myk + 1).Value = Grid2.Columns(myk).HeaderText
        Next
        ' Data starts under the header, so grid row 0, column 0 lands in Excel cell (2,1), which
        ' is A2.
        For myI = 0 To Grid2.Rows.Count - 1
            For myJ = 0 To Grid2.ColumnCount - 1
                ExcelBook.Cells(myI + 2, myJ + 1).Value = Grid2.Rows(myI).Cells(myJ).Value
            Next
        Next
        MsgBox("匯出結束", vbOKOnly, "完成")
        ' Leaving here stops normal flow from falling into the error handler.
        Exit Sub
ErrHandle:
        MsgBox(Err.Description, vbOKOnly, "錯誤 " & Err.Number)
    End Sub
End Class
