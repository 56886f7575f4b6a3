' Maintains two ODBC databases, one opened with the wingift connection string and one with the
' pcoin string. For each database, one button asks the server to repair every table, and another
' drops and recreates every index. Connection strings and the operator role are copied from
' userlogin when the form loads, so every button depends on that load step. WinConn and pConn are
' the shared connections, and each handler returns at once while either is open, so a click during
' Application.DoEvents can't start overlapping work. ListBox1 is shared as well: repair handlers
' append result lines to it, while reset handlers clear it, fill it with generated SQL and then
' execute its items in order.
Imports System
Imports System.Math
Imports System.IO
Imports System.Text
Imports System.Drawing.Printing
Imports System.globalization
Imports System.Net.HttpWebRequest
Imports System.Net.HttpWebResponse
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports coolie.SrCardDll

Public Class resetfile
    Dim HttpClient As Object
    Dim PostData As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim HostURL As String
    Dim BoothNo As String
    Dim EXCOME As Boolean
    Dim ToTalPoint As Int64
    Dim FirstVip As Boolean
    Dim SubCost As Double

    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String

    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean
    Dim Token_port As Int32
    ''' <summary>
    ''' rs and rs1 are shared by all four handlers; rs1 is always read nested inside rs, so two
    ''' readers (three in the reset handlers) are open on one connection at the same time.
    ''' </summary>
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader
    Dim VIP_ST As Boolean
    Dim RF_ST As Boolean
    Dim IC_Port As Integer

    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean
    Dim autoeaterok As Integer

    ''' <summary>
    ''' The Open state of WinConn and pConn is checked by every button handler before it starts, so
    ''' a handler that leaves its connection open makes all later clicks do nothing.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    Dim LogTime As String
    Dim LogDay As String
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim UseBan As String
    Dim Unpri As Double
    Dim Unpoint As Double
    Dim Unrate As Double

    Dim Tickprinter As String
    Dim SelReader As Integer

    Dim DColor As New DataGridViewCellStyle
    Dim ResData As String
    Dim SendData As String

    Dim AreaNO As String
    Dim Factory_NO As String
    Dim YYM As String
    Dim DataChecksum As Int64
    Dim Workmon As String
    Dim Tickmon As String
    Dim Loseqty As Integer
    Dim UseDay As Integer

    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo

    Dim ViPIDSTR As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String

    Dim codeB As String
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    Dim Eater_NO(4) As Integer
    Dim LCD As Integer
    Dim LcdData As String

    Dim Picpath As String
    Dim ReadCardOnly As Integer
    Dim Cardname As String

    Dim Newday As String
    Dim tempStr As String
    Dim Tcost As Double
    Dim YY As String
    Dim MM As String
    Dim DD As String

    Dim rnd = New System.Random
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    Dim Result As MsgBoxResult

    Dim newticket As Integer
    Dim debticket As Integer

    Private Sub resetfile_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' UCase makes the role check case-insensitive; only these two roles get the index-reset
        ' buttons enabled here.
        If UCase(userlogin.Opertor_Kind) = "SUPERVISOR" Or UCase(userlogin.Opertor_Kind) = "ADMINISTRATOR" Then
            Button2.Enabled = True
            Button3.Enabled = True
        End If

        AreaNO = userlogin.Area_Loca  ' 場域

        ' The handlers build new connections from these copied strings rather than reading
        ' userlogin again.
        PCOINStr = userlogin.PCOIN_Str       ' pcoinstr

        WinGiftStr = userlogin.WinGift_Str

        FunCardStr = userlogin.VIPCard_Str       'Funcard VIP

        MDBStr = userlogin.MDB_Str

        ListBox1.Items.Clear()

    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click

        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Label1 counts repaired tables; it is reset to 0 because the loop increments it with
        ' Val(Label1.Text) + 1.
        Label1.Text = 0
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "show tables"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader

        Do While rs.Read

            Application.DoEvents()

            ' Table names come from the Tables_in_wingift column that MySQL's SHOW TABLES returns,
            ' so the loop only finds tables in a schema of that name; each name is concatenated
            ' into REPAIR TABLE as it stands.
            SQL = "repair table " & rs("tables_in_wingift")
            WinConnCom = New OdbcCommand(SQL, WinConn)
            rs1 = WinConnCom.ExecuteReader

            ' REPAIR TABLE answers with Table, Op, Msg_type and Msg_text columns; only its first
            ' row per table is listed and counted.
            If rs1.Read Then
                ListBox1.Items.Add(rs1("table") & "   " & rs1("op") & "   " & rs1("msg_type") & "   " & rs1("msg_text"))
                Label1.Text = Val(Label1.Text) + 1
            End If
            rs1.Close()

        Loop
        rs.Close()

        WinConn.Close()
        MsgBox("Wingift完成重整", vbOKOnly, "結束")

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Label2.Text = 0
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        SQL = "show tables"
        pConnCom = New OdbcCommand(SQL, pConn)
        rs = pConnCom.ExecuteReader

        Do While rs.Read

            Application.DoEvents()

            ' Same flow as the wingift repair, keyed on the Tables_in_pcoin column and counted in
            ' Label2.
            SQL = "repair table " & rs("tables_in_pcoin")
            pConnCom = New OdbcCommand(SQL, pConn)
            rs1 = pConnCom.ExecuteReader

            If rs1.Read Then
                ListBox1.Items.Add(rs1("table") & "   " & rs1("op") & "   " & rs1("msg_type") & "   " & rs1("msg_text"))
                Label2.Text = Val(Label2.Text) + 1
            End If
            rs1.Close()

        Loop
        rs.Close()

        pConn.Close()
        MsgBox("Pcoin完成重整", vbOKOnly, "結束")

    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Drops and recreates every index of every wingift table, first generating the statements into
    ''' ListBox1 and then executing them.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim idxcreate As String
        Dim N_INDEX As String
        Dim RecDir As DirectoryInfo = New DirectoryInfo(Application.StartupPath & "\backup")

        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        Result = MsgBox("是否要RESET資料庫?", vbYesNo, "RESET")
        If Result = vbNo Then Exit Sub

        Dim Encoder As New ASCIIEncoding()

        Dim nownum As String = ""

        Label1.Text = 0

        ' Clearing matters because phase two executes every item in the list; leftover repair
        ' result lines would otherwise be sent as SQL.
        ListBox1.Items.Clear()

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "show tables"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader

        ' Phase one only reads metadata and queues statements; nothing in the database changes
        ' until the second loop.
        Do While Winrs.Read

            Application.DoEvents()

            idxcreate = ""
            N_INDEX = ""
            Dim T_Name = ""

            SQL = "show index from " & LCase(Winrs("tables_in_wingift"))
            WinConnCom = New OdbcCommand(SQL, WinConn)
            rs = WinConnCom.ExecuteReader

            ' A table with no indexes returns no rows and queues nothing.
            If rs.Read Then

                ' The first key's drop is queued here; the nested loop doesn't queue it again
                ' because its first row matches N_INDEX.
                If UCase(rs("key_name")) <> "PRIMARY" Then ListBox1.Items.Add("drop index " & rs("key_name") & "  on " & LCase(Winrs("tables_in_wingift")))
                T_Name = LCase(Winrs("tables_in_wingift"))

                N_INDEX = rs("key_name")
                idxcreate = IdxCreateHead(rs("key_name"), LCase(Winrs("tables_in_wingift")), rs("non_unique"))

                ' Index metadata is queried again so the nested loop starts from the first row;
                ' grouping relies on SHOW INDEX listing rows grouped by key name in column order.
                SQL = "show index from " & LCase(Winrs("tables_in_wingift"))
                WinConnCom = New OdbcCommand(SQL, WinConn)
                rs1 = WinConnCom.ExecuteReader
                Do While rs1.Read

                    ' Example: rows PRIMARY(id), idx_a(a), idx_a(b) with idx_a non-unique queue
                    ' "alter table t drop primary key, add primary key (id)", then "drop index
                    ' idx_a  on t", then "create index idx_a on t (a,b)".
                    If rs1("key_name") <> N_INDEX Then

                        ' A change of key finishes the pending statement: the trailing comma is
                        ' cut and ")" added before it is queued.
                        idxcreate = Mid(idxcreate, 1, Len(idxcreate) - 1)
                        idxcreate = idxcreate & ")"
                        ListBox1.Items.Add(idxcreate)

                        If UCase(rs1("key_name")) <> "PRIMARY" Then ListBox1.Items.Add("drop index " & rs1("key_name") & "  on " & LCase(Winrs("tables_in_wingift")))
                        N_INDEX = rs1("key_name")

                        ' rs("table") is the table column of the first index row, which names the
                        ' same table as the outer row.
                        idxcreate = IdxCreateHead(rs1("key_name"), rs("table"), rs1("non_unique"))

                    End If

                    idxcreate = idxcreate & rs1("column_name") & ","

                Loop
                rs1.Close()

                ' The table's last index is finished after the loop, since no key change follows
                ' it.
                idxcreate = Mid(idxcreate, 1, Len(idxcreate) - 1)
                idxcreate = idxcreate & ")"
                ListBox1.Items.Add(idxcreate)

            End If
            rs.Close()

        Loop
        Winrs.Close()
        WinConn.Close()

        Label1.Text = 0

        ' Phase two reopens the connection and runs the queued statements in list order, so each
        ' drop runs before its matching create; Label1 now counts executed statements.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        Try
        For i = 0 To ListBox1.Items.Count - 1

            Application.DoEvents()

            SQL = ListBox1.Items.Item(i).ToString

            WinConnCom = New OdbcCommand(SQL, WinConn)

            WinConnCom.ExecuteNonQuery()
            Label1.Text = Val(Label1.Text) + 1

        Next i

        Winrs.Close()

        Finally
            ' Finally closes the connection even when a statement fails, so the open-state check
            ' doesn't block later clicks; the error still propagates and the completion message is
            ' skipped.
            WinConn.Close()
        End Try
        MsgBox("RESET完成", vbOKOnly, "結束")

    End Sub
    ''' <summary>
    ''' Same two-phase index rebuild as Button3_Click, run against the pcoin connection, reading the
    ''' Tables_in_pcoin column and counting in Label2.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim idxcreate As String
        Dim N_INDEX As String
        Dim RecDir As DirectoryInfo = New DirectoryInfo(Application.StartupPath & "\backup")

        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        Result = MsgBox("是否要RESET資料庫?", vbYesNo, "RESET")
        If Result = vbNo Then Exit Sub

        Dim Encoder As New ASCIIEncoding()

        Dim nownum As String = ""

        Label2.Text = 0

        ListBox1.Items.Clear()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        SQL = "show tables"
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader

        Do While Pcrs.Read

            Application.DoEvents()

            idxcreate = ""
            N_INDEX = ""
            Dim T_Name = ""

            SQL = "show index from " & LCase(Pcrs("tables_in_pcoin"))
            pConnCom = New OdbcCommand(SQL, pConn)
            rs = pConnCom.ExecuteReader

            If rs.Read Then

                ' Non-primary keys get a drop statement ahead of their create; the primary key
                ' needs none because IdxCreateHead returns an ALTER TABLE that drops and re-adds
                ' it.
                If UCase(rs("key_name")) <> "PRIMARY" Then ListBox1.Items.Add("drop index " & rs("key_name") & "  on " & LCase(Pcrs("tables_in_pcoin")))
                T_Name = LCase(Pcrs("tables_in_pcoin"))


                N_INDEX = rs("key_name")
                idxcreate = IdxCreateHead(rs("key_name"), LCase(Pcrs("tables_in_pcoin")), rs("non_unique"))

                SQL = "show index from " & LCase(Pcrs("tables_in_pcoin"))
                pConnCom = New OdbcCommand(SQL, pConn)
                rs1 = pConnCom.ExecuteReader
                Do While rs1.Read

                    If rs1("key_name") <> N_INDEX Then

                        idxcreate = Mid(idxcreate, 1, Len(idxcreate) - 1)
                        idxcreate = idxcreate & ")"
                        ListBox1.Items.Add(idxcreate)

                        If UCase(rs1("key_name")) <> "PRIMARY" Then ListBox1.Items.Add("drop index " & rs1("key_name") & "  on " & LCase(Pcrs("tables_in_pcoin")))
                        N_INDEX = rs1("key_name")

                        idxcreate = IdxCreateHead(rs1("key_name"), rs("table"), rs1("non_unique"))

                    End If

                    idxcreate = idxcreate & rs1("column_name") & ","

                Loop
                rs1.Close()

                idxcreate = Mid(idxcreate, 1, Len(idxcreate) - 1)
                idxcreate = idxcreate & ")"
                ListBox1.Items.Add(idxcreate)

            End If
            rs.Close()

        Loop
        Pcrs.Close()
        pConn.Close()

        Label2.Text = 0
        ' A fresh connection is opened because the metadata connection was closed after phase one;
        ' the open-state check covers this handler too.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        Try
        For i = 0 To ListBox1.Items.Count - 1

            Application.DoEvents()

            SQL = ListBox1.Items.Item(i).ToString

            pConnCom = New OdbcCommand(SQL, pConn)

            pConnCom.ExecuteNonQuery()
            Label2.Text = Val(Label2.Text) + 1

        Next i

        Pcrs.Close()
        Finally
            pConn.Close()
        End Try

        MsgBox("RESET完成", vbOKOnly, "結束")

    End Sub

    ''' <summary>
    ''' The returned text ends in an open parenthesis; callers append "column," for each index row
    ''' and later replace the final comma with ")".
    ''' </summary>
    Private Function IdxCreateHead(ByVal keyName As String, ByVal tbl As String, ByVal nonUnique As Object) As String
        ' The primary key is dropped and added back in one statement.
        If UCase(keyName) = "PRIMARY" Then Return "alter table " & tbl & " drop primary key, add primary key ("
        ' A non_unique value of 0 selects the unique form; Val also yields 0 for text that doesn't
        ' start with a number, which gives the unique form as well.
        If Val(nonUnique.ToString) = 0 Then Return "create unique index " & keyName & " on " & tbl & " ("
        Return "create index " & keyName & " on " & tbl & " ("
    End Function
End Class
