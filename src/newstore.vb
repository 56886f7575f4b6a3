' Copies branch records from a SQL Server depcode table into a BRANCH table reached through ODBC,
' with the grid acting as staging between the two steps. Button7 fills Grid1 from depcode for the
' user's area, and Button1 then writes each grid row to BRANCH. The two steps share nothing but
' the grid, so Button1 depends on Button7 having loaded it first. On load, when the language flag
' is "C", the form's visible text is converted to Simplified Chinese.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports EZWEB.UTL
Imports System.Net
Imports SrCardReader

Partial Public Class newstore
    Private FunPlayStr As String
    Private WinGiftStr As String
    Private PCOINStr As String
    Private MDBStr As String
    Private FunCardStr As String

    Private OpertorKind As String
    Private SQL As String
    Private AreaStr As String
    Private vbQUITE As Boolean
    ''' <summary>
    ''' Button7 replaces this connection with a new one on each run; its Open state is what stops a
    ''' second click from starting another download.
    ''' </summary>
    Private MISConn As New System.Data.SqlClient.SqlConnection
    Private MISGiftConCom As System.Data.SqlClient.SqlCommand
    Private MISGiftRs As System.Data.SqlClient.SqlDataReader

    Private MISgiftStr As String

    ''' <summary>
    ''' Button1 replaces this connection on each run, and its state guards that handler against
    ''' re-entry in the same way.
    ''' </summary>
    Private WinConn As New System.Data.Odbc.OdbcConnection
    Private WinConnCom As System.Data.Odbc.OdbcCommand
    Private Winrs As System.Data.Odbc.OdbcDataReader

    Private PConn As New System.Data.Odbc.OdbcConnection
    Private pConnCom As System.Data.Odbc.OdbcCommand
    Private Pcrs As System.Data.Odbc.OdbcDataReader

    Private FunConn As New System.Data.Odbc.OdbcConnection
    Private FunConnCom As System.Data.Odbc.OdbcCommand
    Private Funrs As System.Data.Odbc.OdbcDataReader

    Private MDBConn As New System.Data.OleDb.OleDbConnection
    Private MDBCom As System.Data.OleDb.OleDbCommand
    Private Mrs As System.Data.OleDb.OleDbDataReader

    Private SQL2Conn As New System.Data.Odbc.OdbcConnection
    Private SQL2ConnCom As System.Data.Odbc.OdbcCommand
    Private INtranet2Str As String

    Private DownEnd As Boolean
    Private PressStop As Boolean

    Private SQLConn As New System.Data.Odbc.OdbcConnection
    Private SQLConnCom As System.Data.Odbc.OdbcCommand
    Private SQLgiftStr As String
    Private rs As System.Data.Odbc.OdbcDataReader
    Private rs1 As System.Data.Odbc.OdbcDataReader
    Private picname As String
    Private RM As System.Resources.ResourceManager
    Private CI As System.Globalization.CultureInfo
    Private vbFP As Font
    Private vbHead As Font
    Private Result As MsgBoxResult
    Private WithEvents WebClient As New System.Net.WebClient

    Private wc As WebClient
    Private Sub newstore_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim I, K As Integer

        ' The second assignment overwrites the first, so MISgiftStr ends up holding
        ' userlogin.MIS_Str, and that is the string Button7 connects with.
        MISgiftStr = userlogin.SQLGift_STR
        MISgiftStr = userlogin.MIS_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        If userlogin.Lang_X = "C" Then
            I = 0
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            '--以下是轉換所有的控制項
            For Each ctl As Object In Me.Controls
                If TypeOf Me.Controls.Item(I) Is Label Then
                    Me.Controls.Item(I).Text = StrConv(Me.Controls.Item(I).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls.Item(I) Is Button Then
                    Me.Controls.Item(I).Text = StrConv(Me.Controls.Item(I).Text, VbStrConv.SimplifiedChinese, 2052)
                End If

                '--1222 解決無法轉資料庫中，中文字串問題
                If TypeOf Me.Controls.Item(I) Is System.Windows.Forms.GroupBox Then
                    exChangSimpLe(Me.Controls.Item(I))
                End If
                If TypeOf Me.Controls.Item(I) Is System.Windows.Forms.Panel Then
                    exChangSimpLe(Me.Controls.Item(I))
                End If
                If TypeOf Me.Controls.Item(I) Is MenuStrip Then
                    exChangSimpLe(Me.Controls.Item(I))
                End If
                If TypeOf Me.Controls.Item(I) Is DataGridView Then
                    exChangSimpLe(Me.Controls.Item(I))
                End If
                '--1222 解決無法轉資料庫中，中文字串問題

                I = I + 1
            Next
            '下面這段是轉換標題的
            For K = 0 To Grid1.ColumnCount - 1
                Grid1.Columns.Item(K).HeaderText = StrConv(Grid1.Columns.Item(K).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next
            '--以上是轉換所有的控制項

        End If

    End Sub


    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        Dim dp1over As String = ""
        Dim dp1date As String = ""
        ' DoEvents inside the read loop lets the button be clicked again while a download is
        ' running; this check makes that second click do nothing.
        If MISConn.State = ConnectionState.Open Then Exit Sub

        Result = MsgBox("是否要下載分店?", MsgBoxStyle.YesNo, "下載分店")
        If Result = MsgBoxResult.No Then Exit Sub

        ' The counter and the grid are reset only after the user confirms, so answering No leaves
        ' the previous download on screen.
        datalist.Text = 0
        Grid1.Rows.Clear()
        On Error GoTo errtrap

        MISConn = New System.Data.SqlClient.SqlConnection(MISgiftStr)


        MISConn.Open()
        SQL = "select * from depcode where (dp1yn='Y' or dp1no='CSO') and dp1lun=@dp1lun order by dp1no"
        MISGiftConCom = New System.Data.SqlClient.SqlCommand(SQL, MISConn)
        ' A Nothing Area_Loca is sent as an empty string instead. The query then matches only rows
        ' whose dp1lun equals "".
        MISGiftConCom.Parameters.AddWithValue("@dp1lun", If(userlogin.Area_Loca, ""))
        MISGiftRs = MISGiftConCom.ExecuteReader


        Do While MISGiftRs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            dp1over = ""
            ' dp1over is stored as "Y" or as an empty string, so any other stored value turns into
            ' "".
            If MISGiftRs("dp1over") = "Y" Then
                dp1over = "Y"
            End If

            dp1date = ""
            ' Values that are not dates become an empty string, and real dates are reformatted.
            ' For example, a stored date of 5 March 2021 is shown as "2021-03-05".
            If IsDate(MISGiftRs("dp1date")) Then
                dp1date = Format(MISGiftRs("dp1date"), "yyyy-MM-dd")
            End If

            ' The grid columns are, in order: 0 dp1over, 1 dp1no, 2 dp1name, 3 the Store_Num value
            ' for dp1no, 4 dp1date, 5 oy1month, 6 dp1lun2. Button1 reads the cells by these
            ' positions.
            Grid1.Rows.Add(dp1over, MISGiftRs("dp1no"), MISGiftRs("dp1name"), Pcoin_Data.Store_Num(MISGiftRs("dp1no")), dp1date, MISGiftRs("oy1month"), MISGiftRs("dp1lun2"))

        Loop
        MISGiftRs.Close()
        MISConn.Close()

        Exit Sub
errtrap:
        ' The error handler shows the error number followed by its description, then closes the
        ' connection so that the Open-state guard lets the next click run.
        MsgBox(Err.Number & Err.Description, , "error")
        If MISConn.State = ConnectionState.Open Then
            MISConn.Close()
        End If

    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim I As Integer
        If Grid1.Rows.Count = 0 Then
            Exit Sub
        End If
        ' DoEvents in the loop below could let this handler start again while a run is in
        ' progress; the open connection blocks that.
        If WinConn.State = ConnectionState.Open Then Exit Sub
        datalist.Text = 0
        newbranch.Text = 0
        oldbranch.Text = 0
        On Error GoTo errtrap
        WinConn = New System.Data.Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' Each row is written on its own with no transaction around the loop, so rows written
        ' before an error stay in BRANCH.
        For I = 0 To Grid1.Rows.Count - 1
            System.Windows.Forms.Application.DoEvents()
            SQL = "select * from BRANCH where brano=?"
            WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
            ' Cell 1 (dp1no) is the key used to match rows in BRANCH.
            WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(1).Value))
            rs = WinConnCom.ExecuteReader
            Dim found As Boolean = rs.Read
            ' The lookup reader is closed before the update or insert runs on the same connection.
            rs.Close()
            If found = True Then
                ' With ODBC the "?" markers are bound by position, so the four AddWithValue calls
                ' below must follow this order: dp1over, dp1date, oy1month, then brano.
                SQL = "update BRANCH set icpass='1',dp1over=?,dp1date=?,oy1month=? where brano=?"
                WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(0).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(4).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(5).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(1).Value))
                WinConnCom.ExecuteNonQuery()
                ' oldbranch counts updated rows and newbranch counts inserted rows. Their sum
                ' equals datalist once every row has gone through.
                oldbranch.Text = Val(oldbranch.Text) + 1
            Else
                ' For an insert, branch takes the name from cell 2 and branchser takes the
                ' Store_Num value from cell 3. Column 6 is never written.
                SQL = "insert into BRANCH (brano,branch,branchser,icpass,dp1over,dp1date,oy1month) values (?,?,?,'1',?,?,?)"
                WinConnCom = New System.Data.Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(1).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(2).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(3).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(0).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(4).Value))
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.Rows.Item(I).Cells(5).Value))
                WinConnCom.ExecuteNonQuery()
                newbranch.Text = Val(newbranch.Text) + 1
            End If
            datalist.Text = Val(datalist.Text) + 1

        Next
        WinConn.Close()

        Exit Sub
errtrap:
        ' After a failure part-way through, the counters show how many rows were handled before
        ' it.
        MsgBox(Err.Number & Err.Description, , "error")
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If


    End Sub
End Class
