' Copies supplier records from a SQL Server table into an ODBC table in two user-driven steps,
' with the grid as the hand-off between them. Loading the form reads the connection strings from
' userlogin and, for language "C", converts the visible texts to Simplified Chinese. Button7 fills
' Grid1 from su1, and Button1 then replaces the whole supp table with the grid's rows. Each step
' counts processed rows in datalist.
Imports System.Resources
Imports System.Globalization
Public Class newsupp
    Private FunPlayStr As String
    Private WinGiftStr As String
    Private PCOINStr As String
    Private MDBStr As String
    Private FunCardStr As String
    Private OpertorKind As String
    Private SQL As String
    Private AreaStr As String
    Private vbQUITE As Boolean
    Dim MISConn As New SqlClient.SqlConnection
    Dim MISGiftConCom As SqlClient.SqlCommand
    Dim MISGiftRs As SqlClient.SqlDataReader
    Dim MISgiftStr As String
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim PConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader
    Dim FunConn As New Odbc.OdbcConnection
    Dim FunConnCom As Odbc.OdbcCommand
    Dim Funrs As Odbc.OdbcDataReader
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    Dim SQL2Conn As New Odbc.OdbcConnection
    Dim SQL2ConnCom As Odbc.OdbcCommand
    Dim INtranet2Str As String
    Dim DownEnd As Boolean
    Dim PressStop As Boolean
    Dim SQLConn As New Odbc.OdbcConnection
    Dim SQLConnCom As Odbc.OdbcCommand
    Dim SQLgiftStr As String
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim picname As String
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim vbFP As Font
    Dim vbHead As Font
    Dim Result As MsgBoxResult
    Dim WithEvents WebClient As New System.Net.WebClient
    Dim wc As System.Net.WebClient
    Private Sub newsupp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MISgiftStr = userlogin.SQLGift_STR
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str


        ' StrConv with locale 2052 converts labels and buttons directly, while containers
        ' (GroupBox, Panel, MenuStrip, DataGridView) are passed to exChangSimpLe.
        If userlogin.Lang_X = "C" Then
            Dim vbLangCount, vbI As Integer
            vbLangCount = 0
            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, 2052)
            ' vbLangCount follows the For Each position, so Controls.Item(vbLangCount) is the same
            ' control as vbControl.
            For Each vbControl As Object In Me.Controls
                If TypeOf Me.Controls.Item(vbLangCount) Is Label Then
                    Me.Controls.Item(vbLangCount).Text = StrConv((Me.Controls.Item(vbLangCount).Text), vbSimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls.Item(vbLangCount) Is Button Then
                    Me.Controls.Item(vbLangCount).Text = StrConv((Me.Controls.Item(vbLangCount).Text), vbSimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls.Item(vbLangCount) Is GroupBox Then
                    Call exChangSimpLe(Me.Controls.Item(vbLangCount))
                End If
                If TypeOf Me.Controls.Item(vbLangCount) Is Panel Then
                    Call exChangSimpLe(Me.Controls.Item(vbLangCount))
                End If
                If TypeOf Me.Controls.Item(vbLangCount) Is MenuStrip Then
                    Call exChangSimpLe(Me.Controls.Item(vbLangCount))
                End If
                If TypeOf Me.Controls.Item(vbLangCount) Is DataGridView Then
                    Call exChangSimpLe(Me.Controls.Item(vbLangCount))
                End If
                vbLangCount = vbLangCount + 1
            Next
            ' Grid column headers are not in Me.Controls, so they are converted in a separate
            ' loop.
            For vbI = 0 To Grid1.ColumnCount - 1
                Grid1.Columns.Item(vbI).HeaderText = StrConv(Grid1.Columns.Item(vbI).HeaderText, vbSimplifiedChinese, 2052)
            Next
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim compno As String = ""
        ' An open connection means a download is still running: DoEvents in the loop lets the
        ' button be clicked again, and this check turns that second click away.
        If MISConn.State = ConnectionState.Open Then Exit Sub
        Result = MsgBox("是否要下載廠商?", MsgBoxStyle.YesNo, "下載廠商")
        If Result = vbNo Then
            Exit Sub
        End If
        ' Clears the counter and the grid so that a second download replaces the rows rather than
        ' appending to them.
        datalist.Text = 0
        Grid1.Rows.Clear()
        On Error GoTo err_handle
        MISConn = New SqlClient.SqlConnection(MISgiftStr)
        MISConn.Open()
        SQL = "select *  from su1 where compno<>'' order by compno"
        MISGiftConCom = New SqlClient.SqlCommand(SQL, MISConn)
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            compno = Convert.ToString(MISGiftRs.Item("comp"))
            ' A blank comp falls back to ecomp, so grid column 1 holds a name whenever either
            ' field is set.
            If Trim(compno) = "" Then
                compno = Convert.ToString(MISGiftRs.Item("ecomp"))
            End If
            ' Grid columns 0 to 9 are compno, name, ecomp, jointer, num, tel1, fax, compadd,
            ' su1addr and exp, and Button1 depends on this order.
            Grid1.Rows.Add(MISGiftRs.Item("compno"), compno, MISGiftRs.Item("ecomp"), MISGiftRs.Item("jointer"), MISGiftRs.Item("num"), MISGiftRs.Item("tel1"), MISGiftRs.Item("fax"), MISGiftRs.Item("compadd"), MISGiftRs.Item("su1addr"), MISGiftRs.Item("exp"))

        End While
        MISGiftRs.Close()
        MISConn.Close()
        Exit Sub
' Any failure after On Error shows the error number and text, then closes the connection so that
' the guard above lets a later retry through.
err_handle:
        MsgBox(Err.Number & Err.Description, , "error")
        If MISConn.State = ConnectionState.Open Then MISConn.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Me.Grid1.Rows.Count = 0 Then
            Exit Sub
        End If
        ' Turns away a repeat click while an upload started by an earlier click is still running.
        If WinConn.State = ConnectionState.Open Then Exit Sub
        datalist.Text = 0
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        Try
        ' Every existing supp row is deleted first, so after a run supp holds exactly the rows in
        ' the grid.
        SQL = "delete from supp"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()

        For ii As Integer = 0 To Me.Grid1.Rows.Count - 1
            Application.DoEvents()
            SQL = "insert into SUPP (compno,comp,ecomp,licno,jointer,stel,sfax,sadd,sladd,note) values (?,?,?,?,?,?,?,?,?,?)"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            ' Parameters are matched by position, so this index list reorders cells into the
            ' insert's columns. licno takes cell 4 (num) and jointer takes cell 3, while every
            ' other column takes the cell at its own position.
            For Each col As Integer In New Integer() {0, 1, 2, 4, 3, 5, 6, 7, 8, 9}
                WinConnCom.Parameters.AddWithValue("?", Convert.ToString(Me.Grid1.Rows(ii).Cells(col).Value))
            Next
            WinConnCom.ExecuteNonQuery()

            datalist.Text = Val(datalist.Text) + 1
        Next
        Finally
            ' The connection is closed whether the inserts finish or one of them throws, so the
            ' open-state guard does not block the next upload.
            WinConn.Close()
        End Try
    End Sub

End Class
