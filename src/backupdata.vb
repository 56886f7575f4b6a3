' Backs up three MySQL databases, reached over ODBC, into SQL script files in a backup folder
' beside the executable. The load handler takes two connection strings from userlogin, builds the
' date used in the file names, and makes the third button visible for a supervisor. Each button
' opens the shared WinConn, walks SHOW TABLES, and rebuilds every table as CREATE TABLE, index and
' auto_increment statements; the first two buttons add one INSERT per row, while the third writes
' structure only. The whole script is built in one string and written to disk after the connection
' is closed.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Net
Imports System.Globalization
Imports System.Resources
Imports System.Drawing.Printing

Public Class backupdata
    Dim FunPlayStr, WinGiftStr, PCOINStr, MDBStr, FunCardStr, OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean
    Dim MISConn As New SqlConnection
    Dim MISGiftConCom As SqlCommand
    Dim MISGiftRs As SqlDataReader
    Dim MISgiftStr As String      'MIS資料庫 
    ''' <summary>
    ''' Shared by all three backup buttons. Its Open state also serves as a busy flag, because a
    ''' button does nothing while this connection is open.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    ''' <summary>
    ''' Date stamp set once when the form loads and placed in the name of every backup file.
    ''' </summary>
    Dim Logday As String      'LOG檔名字串
    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    Dim FunConn As New OdbcConnection    '下載資料庫
    Dim FunConnCom As OdbcCommand
    Dim Funrs As OdbcDataReader
    Dim MDBConn As New System.Data.OleDb.OleDbConnection
    Dim MDBCom As System.Data.OleDb.OleDbCommand
    Dim Mrs As System.Data.OleDb.OleDbDataReader
    Dim SQL2Conn As New OdbcConnection
    Dim SQL2ConnCom As OdbcCommand
    Dim INtranet2Str As String
    Dim DownEnd, PressStop As Boolean

    Dim SQLConn As New OdbcConnection    'sql資料庫資料下載程式
    Dim SQLConnCom As OdbcCommand
    Dim SQLgiftStr As String
    ''' <summary>
    ''' For the current table, rs reads the columns, then the index list, then the data rows. rs1
    ''' makes a second pass over the index list while rs is still open on its first row.
    ''' </summary>
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim picname As String
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim vbFP, vbHead As Font
    Dim Result As MsgBoxResult
    Dim WithEvents WebClient As WebClient = New System.Net.WebClient
    Dim wc As WebClient

    ''' <summary>
    ''' Runs once per form load, so Logday keeps the load date even if a backup is started after
    ''' midnight.
    ''' </summary>
    Private Sub backupdata_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        ' Month and day are padded to two digits. For March, Str gives " 3", Trim gives "3", "00"
        ' & "3" gives "003", and Right(..., 2) gives "03". The year is used unpadded.
        Logday = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If UCase(userlogin.Opertor_Kind) = "SUPERVISOR" Then Button3.Visible = True
    End Sub

    ''' <summary>
    ''' Dumps the database behind WinGiftStr, both structure and data, to a file ending in
    ''' wingift.sql.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim info As New IO.DirectoryInfo(Application.StartupPath & "\backup")
        Dim buf As String
        Dim d() As Byte
        Dim TableNameAll As String
        ' DoEvents inside the loops lets the form take clicks during a run. A click that arrives
        ' mid-run finds the connection open and falls into the empty branch, so a second backup
        ' does not start on the same connection.
        If WinConn.State = ConnectionState.Open Then
        Else
            Result = MsgBox("是否要備份贈品資料庫?", vbYesNo, "備份")
            If Result = vbNo Then Exit Sub
            ' The backup folder is created on first use, before any file is written into it.
            If Not info.Exists Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\backup")
                MsgBox("")
            End If
            Dim ASCenc As New System.Text.ASCIIEncoding
            TableNameAll = ""
            Label1.Text = 0
            tLine.Items.Clear()
            ' A fresh connection replaces the one left closed by any earlier run.
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            ' MySQL names the single SHOW TABLES column Tables_in_ followed by the database name.
            ' Reading it as tables_in_wingift therefore depends on this connection being opened on
            ' that database.
            SQL = "show tables"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            Winrs = WinConnCom.ExecuteReader()
            Do While Winrs.Read()
                ' Keeps the form repainting, so tLine and Label1 show progress while the queries
                ' run.
                Application.DoEvents()
                tLine.Items.Add("Create table----------------" & LCase(Winrs.Item("tables_in_wingift")))
                buf = ""
                ' Lines starting with # are comments to MySQL. The section markers label the
                ' script for a reader and are skipped when the script is replayed.
                TableNameAll = TableNameAll & "#" & "create table " & LCase(Winrs.Item("tables_in_wingift")) & vbCrLf
                TableNameAll = TableNameAll & "create table " & LCase(Winrs.Item("tables_in_wingift")) & " ("  '建立TABLE
                SQL = "show columns from " & LCase(Winrs.Item("tables_in_wingift"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs = WinConnCom.ExecuteReader()
                ' Collects this table's auto_increment statements. They are added only after the
                ' index statements below.
                Dim autoInc = ""
                Do While rs.Read()
                    ' A column gets a quoted default only when it has one, and keeps NOT NULL. The
                    ' type is copied exactly as SHOW COLUMNS reports it. An auto_increment column
                    ' is set by a later statement, once its key exists.
                    buf = buf & rs.Item("field") & " " & rs.Item("type")
                    If rs.Item("null") = "NO" Then buf = buf & " not null"
                    If Not IsDBNull(rs.Item("default")) Then buf = buf & " default '" & rs.Item("default") & "'"
                    If InStr(LCase(rs.Item("extra")), "auto_increment") > 0 Then autoInc = autoInc & "alter table " & LCase(Winrs.Item("tables_in_wingift")) & " modify " & rs.Item("field") & " " & rs.Item("type") & " not null auto_increment" & vbCrLf
                    buf = buf & ","
                Loop
                rs.Close()
                ' Drops the comma left after the last column definition.
                buf = Mid(buf, 1, Len(buf) - 1)
                ' Every rebuilt table gets MyISAM and utf8, whatever engine and character set the
                ' source table uses.
                TableNameAll = TableNameAll & buf & ") ENGINE=MyISAM DEFAULT CHARSET=utf8"
                TableNameAll = TableNameAll & vbCrLf
                Dim key_name = ""
                SQL = "show index from " & LCase(Winrs.Item("tables_in_wingift"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs = WinConnCom.ExecuteReader()
                ' A table with no index produces no index statements and goes straight on to its
                ' auto_increment statements.
                If rs.Read() Then
                    ' rs only supplies the first row's statement heading, key name and table name,
                    ' and it stays on that row while rs1 walks the list.
                    buf = IndexHead(rs, rs.Item("table"))
                    key_name = rs.Item("key_name")
                    SQL = "show index from " & LCase(Winrs.Item("tables_in_wingift"))
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    ' rs1 reads the same list from the start. Its first row has the key name just
                    ' stored, so that row only adds its column.
                    rs1 = WinConnCom.ExecuteReader()
                    Do While rs1.Read()

                        ' SHOW INDEX lists the rows of one key together, so a new key_name ends
                        ' the previous statement. For example, PRIMARY(id), ix(a), ix(b) gives
                        ' "alter table t add primary key (id)" and "create index ix on t (a,b)".
                        If rs1.Item("key_name") <> key_name Then
                            buf = Mid(buf, 1, Len(buf) - 1)
                            buf = buf & ")"
                            TableNameAll = TableNameAll & buf & vbCrLf
                            key_name = rs1.Item("key_name")
                            ' The table name comes from rs, which is still on its first row. It is
                            ' the same for every row of this index list.
                            buf = IndexHead(rs1, rs.Item("table"))
                        End If
                        buf = buf & rs1.Item("column_name") & ","
                    Loop
                    rs1.Close()
                    ' Nothing after the last row triggers the key-change branch, so the last
                    ' statement is closed here.
                    buf = Mid(buf, 1, Len(buf) - 1)
                    buf = buf & ")"
                    TableNameAll = TableNameAll & buf & vbCrLf
                End If
                rs.Close()
                TableNameAll = TableNameAll & autoInc

                ' Reset for each table, so the count shown afterwards is the number of rows dumped
                ' from that table alone.
                Label1.Text = 0
                tLine.Items.Add("Dump data ------------" & LCase(Winrs.Item("tables_in_wingift")))
                TableNameAll = TableNameAll & "#" & "Dump Data " & LCase(Winrs.Item("tables_in_wingift")) & vbCrLf
                SQL = "select * from " & LCase(Winrs.Item("tables_in_wingift"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs = WinConnCom.ExecuteReader()
                Do While rs.Read()
                    Application.DoEvents()
                    Label1.Text = Val(Label1.Text) + 1
                    ' Each row becomes one INSERT with no column list, so its values must follow
                    ' the column order of the CREATE TABLE above. Every value goes through
                    ' tTransfer and is wrapped in single quotes. If tTransfer returns 7 and x for
                    ' a two-column row of table t, the line is insert into t values ('7','x').
                    buf = "insert into " & LCase(Winrs.Item("tables_in_wingift")) & " values ('"
                    For i As Integer = 0 To rs.FieldCount - 1
                        ' Every field but the last is followed by ',' and the last one closes the
                        ' list with ').
                        If Not i = rs.FieldCount - 1 Then
                            buf = buf & tTransfer(rs.Item(i)) & "','"
                        Else
                            buf = buf & tTransfer(rs.Item(i)) & "')"
                        End If

                    Next
                    TableNameAll = TableNameAll & buf & vbCrLf
                Loop
                rs.Close()
                ' End marker for the table, written after its last INSERT.
                TableNameAll = TableNameAll & "#" & LCase(Winrs.Item("tables_in_wingift")) & "------  Done" & vbCrLf
                tLine.Items.Add("Dump data ------------   " & Label1.Text)
            Loop
            Winrs.Close()
            Finally
                ' Closes any reader still open and the connection, even when a query fails. The
                ' exception then leaves the handler before the write below, so a failed run writes
                ' no file.
                If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
                If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
                If Winrs IsNot Nothing AndAlso Not Winrs.IsClosed Then Winrs.Close()
                WinConn.Close()
            End Try
            ReDim d(Len(TableNameAll) - 1)
            ASCenc.GetBytes(TableNameAll, 0, Len(TableNameAll), d, 0)
            ' The name is the branch number, then Logday, then wingift.sql. FileMode.Create
            ' overwrites an existing file, so a second backup of the same branch on the same day
            ' replaces the first.
            Dim di_Open As New IO.FileStream(Application.StartupPath & "\backup\" & userlogin.Branch_NO & Logday & "wingift.sql", IO.FileMode.Create)
            ' Closing the writer also closes the underlying FileStream.
            Dim sw As New System.IO.StreamWriter(di_Open, System.Text.Encoding.Default)
            sw.Write(TableNameAll)
            sw.Close()
            MsgBox("備份完成", , "結束")
        End If
    End Sub

    ''' <summary>
    ''' Same steps as Button1, applied to the database behind PCOINStr. Table names are read from
    ''' tables_in_pcoin, and the output goes to a file ending in pcoin.sql.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim info As New IO.DirectoryInfo(Application.StartupPath & "\backup")
        Dim buf As String
        Dim d() As Byte
        Dim TableNameAll As String
        If WinConn.State = ConnectionState.Open Then
        Else
            Result = MsgBox("是否要備份會員資料庫?", vbYesNo, "備份")
            If Result = vbNo Then Exit Sub
            If Not info.Exists Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\backup")
                MsgBox("")
            End If
            Dim ASCenc As New System.Text.ASCIIEncoding
            TableNameAll = ""
            Label1.Text = 0
            tLine.Items.Clear()
            ' Reuses the shared WinConn field, so the busy check above also covers runs started
            ' from the other buttons.
            WinConn = New OdbcConnection(PCOINStr)
            WinConn.Open()
            Try
            SQL = "show tables"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            Winrs = WinConnCom.ExecuteReader()
            Do While Winrs.Read()
                Application.DoEvents()
                tLine.Items.Add("Create table----------------" & LCase(Winrs.Item("tables_in_pcoin")))
                buf = ""
                TableNameAll = TableNameAll & "#" & "create table " & LCase(Winrs.Item("tables_in_pcoin")) & vbCrLf
                TableNameAll = TableNameAll & "create table " & LCase(Winrs.Item("tables_in_pcoin")) & " ("  '建立TABLE
                SQL = "show columns from " & LCase(Winrs.Item("tables_in_pcoin"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs = WinConnCom.ExecuteReader()
                Dim autoInc = ""
                Do While rs.Read()
                    buf = buf & rs.Item("field") & " " & rs.Item("type")
                    If rs.Item("null") = "NO" Then buf = buf & " not null"
                    If Not IsDBNull(rs.Item("default")) Then buf = buf & " default '" & rs.Item("default") & "'"
                    If InStr(LCase(rs.Item("extra")), "auto_increment") > 0 Then autoInc = autoInc & "alter table " & LCase(Winrs.Item("tables_in_pcoin")) & " modify " & rs.Item("field") & " " & rs.Item("type") & " not null auto_increment" & vbCrLf
                    buf = buf & ","
                Loop
                rs.Close()
                buf = Mid(buf, 1, Len(buf) - 1)
                TableNameAll = TableNameAll & buf & ") ENGINE=MyISAM DEFAULT CHARSET=utf8"
                TableNameAll = TableNameAll & vbCrLf
                Dim key_name = ""
                SQL = "show index from " & LCase(Winrs.Item("tables_in_pcoin"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs = WinConnCom.ExecuteReader()
                If rs.Read() Then
                    buf = IndexHead(rs, rs.Item("table"))
                    key_name = rs.Item("key_name")
                    SQL = "show index from " & LCase(Winrs.Item("tables_in_pcoin"))
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    rs1 = WinConnCom.ExecuteReader()
                    Do While rs1.Read()

                        If rs1.Item("key_name") <> key_name Then
                            buf = Mid(buf, 1, Len(buf) - 1)
                            buf = buf & ")"
                            TableNameAll = TableNameAll & buf & vbCrLf
                            key_name = rs1.Item("key_name")
                            buf = IndexHead(rs1, rs.Item("table"))
                        End If
                        buf = buf & rs1.Item("column_name") & ","
                    Loop
                    rs1.Close()
                    buf = Mid(buf, 1, Len(buf) - 1)
                    buf = buf & ")"
                    TableNameAll = TableNameAll & buf & vbCrLf
                End If
                rs.Close()
                TableNameAll = TableNameAll & autoInc

                ' The condition is constant, so the data dump always runs for each table.
                If True Then
                    Label1.Text = 0
                    tLine.Items.Add("Dump data ------------" & LCase(Winrs.Item("tables_in_pcoin")))
                    TableNameAll = TableNameAll & "#" & "Dump Data " & LCase(Winrs.Item("tables_in_pcoin")) & vbCrLf
                    SQL = "select * from " & LCase(Winrs.Item("tables_in_pcoin"))
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    rs = WinConnCom.ExecuteReader()
                    Do While rs.Read()
                        Application.DoEvents()
                        Label1.Text = Val(Label1.Text) + 1
                        buf = "insert into " & LCase(Winrs.Item("tables_in_pcoin")) & " values ('"
                        For i As Integer = 0 To rs.FieldCount - 1
                            If Not i = rs.FieldCount - 1 Then
                                buf = buf & tTransfer(rs.Item(i)) & "','"
                            Else
                                buf = buf & tTransfer(rs.Item(i)) & "')"
                            End If

                        Next
                        TableNameAll = TableNameAll & buf & vbCrLf
                    Loop
                    rs.Close()
                End If
                TableNameAll = TableNameAll & "#" & LCase(Winrs.Item("tables_in_pcoin")) & "------  Done" & vbCrLf
                tLine.Items.Add("Dump data ------------   " & Label1.Text)
            Loop
            Winrs.Close()
            Finally
                If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
                If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
                If Winrs IsNot Nothing AndAlso Not Winrs.IsClosed Then Winrs.Close()
                WinConn.Close()
            End Try
            ReDim d(Len(TableNameAll) - 1)
            ASCenc.GetBytes(TableNameAll, 0, Len(TableNameAll), d, 0)
            ' Branch number and Logday prefix the name here too, so the pcoin and wingift files of
            ' the same day sit side by side.
            Dim di_Open As New IO.FileStream(Application.StartupPath & "\backup\" & userlogin.Branch_NO & Logday & "pcoin.sql", IO.FileMode.Create)
            Dim sw As New System.IO.StreamWriter(di_Open, System.Text.Encoding.Default)
            sw.Write(TableNameAll)
            sw.Close()
            MsgBox("備份完成", , "結束")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds structure only for the database behind the vipcard ODBC data source. Tables,
    ''' columns, keys and auto_increment settings are written, but no rows are written.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim info As New IO.DirectoryInfo(Application.StartupPath & "\backup")
        Dim buf As String
        Dim d() As Byte
        Dim TableNameAll As String
        If WinConn.State = ConnectionState.Open Then
        Else
            Result = MsgBox("是否要備份贈品資料庫?", vbYesNo, "備份")
            If Result = vbNo Then Exit Sub
            If Not info.Exists Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\backup")
                MsgBox("")
            End If
            Dim ASCenc As New System.Text.ASCIIEncoding
            TableNameAll = ""
            Label1.Text = 0
            tLine.Items.Clear()
            ' Uses the data source name directly instead of a connection string taken from
            ' userlogin.
            WinConn = New OdbcConnection("dsn=vipcard")
            WinConn.Open()
            Try
            SQL = "show tables"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            Winrs = WinConnCom.ExecuteReader()
            Do While Winrs.Read()
                Application.DoEvents()
                tLine.Items.Add("Create table----------------" & LCase(Winrs.Item("tables_in_vipcard")))
                buf = ""
                TableNameAll = TableNameAll & "#" & "create table " & LCase(Winrs.Item("tables_in_vipcard")) & vbCrLf
                TableNameAll = TableNameAll & "create table " & LCase(Winrs.Item("tables_in_vipcard")) & " ("  '建立TABLE
                SQL = "show columns from " & LCase(Winrs.Item("tables_in_vipcard"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs = WinConnCom.ExecuteReader()
                Dim autoInc = ""
                Do While rs.Read()
                    buf = buf & rs.Item("field") & " " & rs.Item("type")
                    If rs.Item("null") = "NO" Then buf = buf & " not null"
                    If Not IsDBNull(rs.Item("default")) Then buf = buf & " default '" & rs.Item("default") & "'"
                    If InStr(LCase(rs.Item("extra")), "auto_increment") > 0 Then autoInc = autoInc & "alter table " & LCase(Winrs.Item("tables_in_vipcard")) & " modify " & rs.Item("field") & " " & rs.Item("type") & " not null auto_increment" & vbCrLf
                    buf = buf & ","
                Loop
                rs.Close()
                buf = Mid(buf, 1, Len(buf) - 1)
                TableNameAll = TableNameAll & buf & ") ENGINE=MyISAM DEFAULT CHARSET=utf8"
                TableNameAll = TableNameAll & vbCrLf
                Dim key_name = ""
                SQL = "show index from " & LCase(Winrs.Item("tables_in_vipcard"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs = WinConnCom.ExecuteReader()
                If rs.Read() Then
                    buf = IndexHead(rs, rs.Item("table"))
                    key_name = rs.Item("key_name")
                    SQL = "show index from " & LCase(Winrs.Item("tables_in_vipcard"))
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    rs1 = WinConnCom.ExecuteReader()
                    Do While rs1.Read()

                        If rs1.Item("key_name") <> key_name Then
                            buf = Mid(buf, 1, Len(buf) - 1)
                            buf = buf & ")"
                            TableNameAll = TableNameAll & buf & vbCrLf
                            key_name = rs1.Item("key_name")
                            buf = IndexHead(rs1, rs.Item("table"))
                        End If
                        buf = buf & rs1.Item("column_name") & ","
                    Loop
                    rs1.Close()
                    buf = Mid(buf, 1, Len(buf) - 1)
                    buf = buf & ")"
                    TableNameAll = TableNameAll & buf & vbCrLf
                End If
                rs.Close()
                TableNameAll = TableNameAll & autoInc
                ' No rows are dumped, so the end marker follows the structure statements directly.
                TableNameAll = TableNameAll & "#" & LCase(Winrs.Item("tables_in_vipcard")) & "------  Done" & vbCrLf
                ' Label1 is only reset at the start of this handler and is never incremented here.
                tLine.Items.Add("Dump data ------------   " & Label1.Text)
            Loop
            Winrs.Close()
            Finally
                If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
                If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
                If Winrs IsNot Nothing AndAlso Not Winrs.IsClosed Then Winrs.Close()
                WinConn.Close()
            End Try
            ReDim d(Len(TableNameAll) - 1)
            ASCenc.GetBytes(TableNameAll, 0, Len(TableNameAll), d, 0)
            ' The name begins with vipcard instead of the branch number, then takes Logday and
            ' ends in wingift.sql.
            Dim di_Open As New IO.FileStream(Application.StartupPath & "\backup\vipcard" & Logday & "wingift.sql", IO.FileMode.Create)
            Dim sw As New System.IO.StreamWriter(di_Open, System.Text.Encoding.Default)
            sw.Write(TableNameAll)
            sw.Close()
            MsgBox("備份完成", , "結束")
        End If
    End Sub

    ''' <summary>
    ''' Chooses how one key's statement starts, from the SHOW INDEX row it is given. PRIMARY is
    ''' tested first because a primary key also reports non_unique 0 and would otherwise become a
    ''' unique index. For example, key_name ix with non_unique 1 on table t gives "create index ix
    ''' on t (".
    ''' </summary>
    Private Function IndexHead(ByVal r As OdbcDataReader, ByVal tableName As Object) As String
        ' UCase makes the test independent of how the server cases the key name. A primary key can
        ' only be added with ALTER TABLE, not with CREATE INDEX.
        If UCase(r.Item("key_name")) = "PRIMARY" Then Return "alter table " & tableName & " add primary key ("
        ' non_unique 0 marks a unique key, and any other value falls through to a plain index.
        If CInt(r.Item("non_unique")) = 0 Then Return "create unique index " & r.Item("key_name") & " on " & tableName & " ("
        Return "create index " & r.Item("key_name") & " on " & tableName & " ("
    End Function
End Class
