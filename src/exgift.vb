' Looks up one gift number's daily stock movements for the logged-in branch and booth and shows
' them in Grid1. Load and Button1_Click each open a new ODBC connection from the gift connection
' string taken from userlogin. Each runs parameterised queries, adds one grid row per record,
' closes the reader and connection, then selects the first row. The gift-number box turns typed
' lower-case letters into upper case and clears the gift name when clicked, so a new lookup starts
' with a blank name.
Imports System.Data.Odbc
Imports System.Drawing.Printing

Public Class exgift
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim VipGiftStr As String
    Dim VipMemberStr As String
    Dim VNGiftStr As String
    Dim VNVipStr As String
    Dim MDBStr As String
    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter
    Dim ds As New DataSet
    Dim SQL As String
    Dim LogTime As String
    Dim LogDay As String
    Dim eYesNO As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim RowList As Integer
    Dim YYMM As String
    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50
    Private Sub exgift_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        giftno.Focus()
    End Sub

    Private Sub exgift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds HH:mm:ss with zero padding, so 9 hours, 5 minutes and 3 seconds becomes
        ' "09:05:03"; Str puts a leading space before positive numbers, and Trim removes it before
        ' the "00" padding.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today()))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        '開啟資料庫
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch myerror As Exception
            MsgBox("無法連線到資料庫:" & myerror.Message)
            ' If the connection fails, the form closes and the handler stops before any query
            ' runs.
            Me.Close()
            Exit Sub
        End Try
        ' ODBC binds ? markers by position, not by name, so the three AddWithValue calls below
        ' must stay in gift number, branch, booth order.
        SQL = "Select * from subdaylist where giftno=? and logbrano=? and booth=? order by time,giftno"
        Grid1.Rows.Clear()
        ConnCom = New OdbcCommand(SQL, Conn)
        ' At load time the box holds only its starting text, so rows appear only if that text
        ' already matches a gift number.
        ConnCom.Parameters.AddWithValue("@giftno", Me.giftno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            ' Reformats each record's date as year-month-day with two-digit month and day, so a
            ' month of 3 becomes "03".
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("untick"), rs("prestk"), rs("adjin"), rs("adjout"), rs("comeback"), rs("beuse"), rs("stock"), rs("talking"))
        End While
        rs.Close()
        Conn.Close()
        ' Rows(0) exists only when the query returned something, so the first cell is selected
        ' only in that case.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '開啟資料庫
        Try
            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch myerror As Exception
            MsgBox("無法連線到資料庫:" & myerror.Message)
            Me.Close()
            Exit Sub
        End Try
        Grid1.Rows.Clear()
        SQL = "Select * from fgift where giftno=? and logbrano=? and booth=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@giftno", Me.giftno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
        Try
        rs = ConnCom.ExecuteReader()
        ' Only the first matching fgift record supplies the name; if none matches, gift keeps its
        ' current text.
        If rs.Read Then
            gift.Text = rs("gift")
        End If
        rs.Close()
        ' Sorted by date and then time, so the grid reads in date order.
        SQL = "Select * from subdaylist where giftno=? and logbrano=? and booth=? order by date,time,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("@giftno", Me.giftno.Text)
        ConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        ConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
        rs = ConnCom.ExecuteReader()
        While rs.Read
            LogDay = Trim(Str(Year(rs("date")))) & "-" & Strings.Right("00" & Trim(Str(Month(rs("date")))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(rs("date")))), 2)
            Grid1.Rows.Add(LogDay, rs("time"), rs("prestk"), rs("adjin"), rs("adjout"), rs("comeback"), rs("beuse"), rs("stock"), rs("talking"))
        End While
        Finally
            ' rs may still hold a reader from an earlier query, so it is closed only if open; the
            ' connection closes even if a query throws.
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            Conn.Close()
        End Try
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
    End Sub

    Private Sub giftno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles giftno.Click
        ' Blanks the shown name so a previous lookup's name does not stay beside a new number.
        gift.Text = ""
    End Sub

    Private Sub giftno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles giftno.KeyPress
        ' Only a to z are shifted down by 32 to their upper-case codes; digits and other
        ' characters pass through unchanged.
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub giftno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles giftno.TextChanged

    End Sub
End Class
