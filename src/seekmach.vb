' Searches the bb1 table in a SQL Server database and lists each matching row's bb1no, bb1name and
' bb1eng in Grid1, with a running row count in datalist. The Load handler copies connection
' strings from userlogin. Each search button then opens the shared MISConn with MISgiftStr, runs a
' parameterized LIKE query on the text in Des_Code, and closes the connection when it is done.
' Because the read loop calls DoEvents, a second click can arrive while a search is still running.
' Each button therefore returns at once while MISConn is open.
Imports System.Net
Imports System.Net.Sockets
Imports System.Data.SqlClient

Public Class seekmach
    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean 'User Quite

    ''' <summary>
    ''' Shared by both search buttons, so its Open state doubles as a busy flag between clicks.
    ''' </summary>
    Dim MISConn As New SqlConnection
    Dim MISGiftConCom As SqlCommand
    Dim MISGiftRs As SqlDataReader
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

    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim vbFP As System.Drawing.Font
    Dim vbHead As System.Drawing.Font
    Dim Result As MsgBoxResult


    Dim WithEvents WebClient As New WebClient

    Dim wc As WebClient

    ''' <summary>
    ''' MISgiftStr must be filled here before either button can open MISConn.
    ''' </summary>
    Private Sub seekmach_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MISgiftStr = userlogin.SQLGift_STR
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str

        Des_Code.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' While the previous search's read loop is still pumping events through DoEvents, the
        ' connection is open, and this click is ignored.
        If MISConn.State = ConnectionState.Open Then Exit Sub

        datalist.Text = 0
        Grid1.Rows.Clear()
        On Error GoTo err
        MISConn = New SqlConnection(MISgiftStr)
        MISConn.Open()

        ' Prefix match on the code, so "A1" finds "A1" and "A10", and an empty box returns every
        ' row.
        SQL = "select *  from bb1 where  bb1no like @code + '%' order by bb1no"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@code", Des_Code.Text)
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            ' Keeps the form repainting during long reads, which is what lets a second click
            ' re-enter.
            System.Windows.Forms.Application.DoEvents()
            ' Val reads the displayed count back as a number, so the label goes 0, 1, 2 and so on,
            ' one per row.
            datalist.Text = Val(datalist.Text) + 1
            Grid1.Rows.Add({MISGiftRs.Item("bb1no"), MISGiftRs.Item("bb1name"), MISGiftRs.Item("bb1eng")})
        End While
        MISGiftRs.Close()
        MISConn.Close()
        Exit Sub
' Closing the connection on error matters, because otherwise the Open check would block every
' later search.
err:    MsgBox(Err.Number & Err.Description, 0, "error")
        If MISConn.State = ConnectionState.Open Then MISConn.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MISConn.State = ConnectionState.Open Then Exit Sub
        datalist.Text = 0
        Grid1.Rows.Clear()
        On Error GoTo err
        MISConn = New SqlConnection(MISgiftStr)
        MISConn.Open()

        ' Substring match on the name, so "ab" finds any name containing it, with results sorted
        ' by name rather than code.
        SQL = "select *  from bb1 where  bb1name like '%' + @name + '%' order by bb1name"
        MISGiftConCom = New SqlCommand(SQL, MISConn)
        MISGiftConCom.Parameters.AddWithValue("@name", Des_Code.Text)
        MISGiftRs = MISGiftConCom.ExecuteReader
        While MISGiftRs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            Grid1.Rows.Add({MISGiftRs.Item("bb1no"), MISGiftRs.Item("bb1name"), MISGiftRs.Item("bb1eng")})
        End While
        MISGiftRs.Close()
        MISConn.Close()
        Exit Sub
err:    MsgBox(Err.Number & Err.Description, 0, "error")

        If MISConn.State = ConnectionState.Open Then MISConn.Close()
    End Sub

End Class
