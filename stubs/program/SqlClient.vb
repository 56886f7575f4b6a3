' Stands in for System.Data.SqlClient and the head-office SQL Server databases intranet / intranet2
' (no SQL Server here). The calls go through System.Data.Odbc (MariaDB ODBC driver) to the MariaDB
' database named by the connection string's Initial Catalog on the host named by Data Source
' ("host" or "host,port"; port 3306 by default), with the connection string's User ID and Password.
' Schema: stubs/mssql/*.sql, loaded by scripts/db.sh. T-SQL the program sends is put into MariaDB form:
' @name parameters become ? in order of use, and + next to a string literal or string parameter
' concatenates (the session runs with PIPES_AS_CONCAT and NO_BACKSLASH_ESCAPES, as T-SQL strings do).
Imports System.Data.Odbc

Namespace Global.System.Data.SqlClient

    Public Class SqlConnection
        Friend Conn As OdbcConnection
        Private ReadOnly ConnStr As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            ConnStr = connectionString
        End Sub

        Public Sub Open()
            Dim b As New Global.System.Data.Common.DbConnectionStringBuilder()
            b.ConnectionString = ConnStr
            Dim host() As String = CStr(b("Data Source")).Split(","c)
            Dim port As String = If(host.Length > 1, host(1).Trim(), "3306")
            Dim o As New OdbcConnectionStringBuilder()
            o.Driver = "MariaDB Unicode"
            o("SERVER") = host(0).Trim()
            o("PORT") = port
            o("DATABASE") = b("Initial Catalog")
            o("UID") = If(b.ContainsKey("User ID"), b("User ID"), "")
            o("PWD") = If(b.ContainsKey("Password"), b("Password"), "")
            o("CHARSET") = "utf8mb4"
            Conn = New OdbcConnection(o.ConnectionString)
            Conn.Open()
            Using c As New OdbcCommand("SET SESSION sql_mode = CONCAT_WS(',', NULLIF(@@SESSION.sql_mode, ''), 'PIPES_AS_CONCAT', 'NO_BACKSLASH_ESCAPES')", Conn)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            If Conn IsNot Nothing Then Conn.Close()
        End Sub

        Public Function BeginTransaction() As SqlTransaction
            Return New SqlTransaction(Conn.BeginTransaction())
        End Function

        Public ReadOnly Property State As ConnectionState
            Get
                If Conn Is Nothing Then Return ConnectionState.Closed
                Return Conn.State
            End Get
        End Property
    End Class

    Public Class SqlTransaction
        Friend ReadOnly Tx As OdbcTransaction

        Friend Sub New(ByVal transaction As OdbcTransaction)
            Tx = transaction
        End Sub

        Public Sub Commit()
            Tx.Commit()
        End Sub
    End Class

    Public Class SqlParameterCollection
        Friend ReadOnly Names As New Global.System.Collections.Generic.List(Of String)
        Friend ReadOnly Values As New Global.System.Collections.Generic.List(Of Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Names.Add(parameterName.TrimStart("@"c).ToLowerInvariant())
            Values.Add(value)
        End Sub
    End Class

    Public Class SqlCommand
        Private ReadOnly Text As String
        Private ReadOnly Connection As SqlConnection
        Private ReadOnly Transaction As SqlTransaction
        Public ReadOnly Property Parameters As New SqlParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As SqlConnection)
            Text = cmdText
            Me.Connection = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As SqlConnection, ByVal transaction As SqlTransaction)
            Me.New(cmdText, connection)
            Me.Transaction = transaction
        End Sub

        ' T-SQL to MariaDB: string literals are copied, @name becomes ? (bound in order of use), and a +
        ' beside a string literal or a string parameter becomes ||.
        Private Function Build() As OdbcCommand
            Dim cmd As New OdbcCommand("", Connection.Conn)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Tx
            Dim toks As New Global.System.Collections.Generic.List(Of String)
            Dim isStr As New Global.System.Collections.Generic.List(Of Boolean)
            Dim i As Integer = 0
            While i < Text.Length
                Dim ch As Char = Text(i)
                Dim j As Integer = i + 1
                Dim s As Boolean = False
                If ch = "'"c Then
                    While j < Text.Length
                        If Text(j) = "'"c Then
                            If j + 1 < Text.Length AndAlso Text(j + 1) = "'"c Then j += 1 Else Exit While
                        End If
                        j += 1
                    End While
                    j = Math.Min(j + 1, Text.Length)
                    s = True
                    toks.Add(Text.Substring(i, j - i))
                ElseIf ch = "@"c AndAlso j < Text.Length AndAlso (Char.IsLetterOrDigit(Text(j)) OrElse Text(j) = "_"c) Then
                    While j < Text.Length AndAlso (Char.IsLetterOrDigit(Text(j)) OrElse Text(j) = "_"c)
                        j += 1
                    End While
                    Dim k As Integer = Parameters.Names.IndexOf(Text.Substring(i + 1, j - i - 1).ToLowerInvariant())
                    ' SQL Server reports a parameter missing from the collection as a SqlException
                    ' from the server; this stub throws InvalidOperationException before anything
                    ' is sent.
                    If k < 0 Then Throw New InvalidOperationException("The parameterized query expects the parameter '" & Text.Substring(i, j - i) & "', which was not supplied.")
                    Dim v As Object = Parameters.Values(k)
                    ' A parameter added with Nothing is sent as NULL here, while SqlClient treats
                    ' a null Value as not supplied and the server rejects the query.
                    cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, If(v, DBNull.Value))
                    s = TypeOf v Is String
                    toks.Add("?")
                ElseIf Char.IsWhiteSpace(ch) Then
                    While j < Text.Length AndAlso Char.IsWhiteSpace(Text(j))
                        j += 1
                    End While
                    toks.Add(Text.Substring(i, j - i))
                Else
                    toks.Add(ch.ToString())
                End If
                isStr.Add(s)
                i = j
            End While
            For t As Integer = 0 To toks.Count - 1
                ' A + with no string literal or string parameter beside it stays +, which MariaDB
                ' takes as numeric addition even where SQL Server would concatenate two string
                ' columns.
                If toks(t) = "+" Then
                    Dim p As Integer = t - 1, n As Integer = t + 1
                    If p >= 0 AndAlso toks(p).Trim() = "" Then p -= 1
                    If n < toks.Count AndAlso toks(n).Trim() = "" Then n += 1
                    If (p >= 0 AndAlso isStr(p)) OrElse (n < toks.Count AndAlso isStr(n)) Then toks(t) = "||"
                End If
            Next
            cmd.CommandText = String.Concat(toks)
            Return cmd
        End Function

        Public Function ExecuteReader() As SqlDataReader
            Dim c As OdbcCommand = Build()
            Return New SqlDataReader(c, c.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using c As OdbcCommand = Build()
                Return c.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class SqlDataReader
        Private ReadOnly Cmd As OdbcCommand
        Private ReadOnly Rs As OdbcDataReader

        Friend Sub New(ByVal command As OdbcCommand, ByVal reader As OdbcDataReader)
            Cmd = command
            Rs = reader
        End Sub

        Public Function Read() As Boolean
            Return Rs.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Rs(name)
            End Get
        End Property

        Public Sub Close()
            Rs.Close()
            Cmd.Dispose()
        End Sub
    End Class

End Namespace
