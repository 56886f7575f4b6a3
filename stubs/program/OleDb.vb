' Stands in for the Jet 4.0 OLE DB provider behind System.Data.OleDb, which opens alderix.mdb (no Jet here).
' The calls go to Mono.Data.Sqlite on the file named by the connection string's Data Source
' (src/alderix.mdb is an SQLite file with the table comports). The program's SQL runs as written.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend Conn As SqliteConnection
        Private ReadOnly ConnStr As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            ConnStr = connectionString
        End Sub

        ''' <summary>
        ''' Only Data Source is read from the connection string; Provider and any other keys are
        ''' ignored here, whereas OleDbConnection hands them to the provider it names.
        ''' </summary>
        Public Sub Open()
            Dim b As New Global.System.Data.Common.DbConnectionStringBuilder()
            b.ConnectionString = ConnStr
            Dim file As String = CStr(b("Data Source")).Replace("\"c, Global.System.IO.Path.DirectorySeparatorChar)
            Dim s As New SqliteConnectionStringBuilder()
            s.DataSource = file
            s.FailIfMissing = True
            Conn = New SqliteConnection(s.ConnectionString)
            Conn.Open()
        End Sub

        Public Sub Close()
            If Conn IsNot Nothing Then Conn.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly Text As String
        Private ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Text = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Dim c As New SqliteCommand(Text, Connection.Conn)
            Return New OleDbDataReader(c, c.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using c As New SqliteCommand(Text, Connection.Conn)
                Return c.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Cmd As SqliteCommand
        Private ReadOnly Rs As SqliteDataReader

        Friend Sub New(ByVal command As SqliteCommand, ByVal reader As SqliteDataReader)
            Cmd = command
            Rs = reader
        End Sub

        Public Function Read() As Boolean
            Return Rs.Read()
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Rs.FieldCount
            End Get
        End Property

        Public Function GetName(ByVal i As Integer) As String
            Return Rs.GetName(i)
        End Function

        ' Jet gives Long (Int32) for integer columns; SQLite gives Int64.
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim v As Object = Rs(name)
                If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                Return v
            End Get
        End Property

        Public Sub Close()
            Rs.Close()
            Cmd.Dispose()
        End Sub
    End Class

End Namespace
