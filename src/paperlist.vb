' Lists paper vouchers from the paperout table for a date range in Grid1, newest first, and totals
' their quantities by whether intime is filled. On load the form copies the connection strings
' from userlogin, puts today's date in the begin and end fields, sums the quantity of every
' voucher with an empty intime into total, and then fills the grid. Button1 refills the grid from
' the edited date fields. Both paths read each voucher's issue time and quantity from fixed
' character positions inside paperno. WinConn is opened and closed within each handler.
Option Explicit On
Public Class paperlist
    Private RF_ST As Boolean, ViPIDSTR As String, DataChecksum As Double, SelKind As Integer
    Private ResData As String, newViPIDSTR As String, newViPIDSTR2 As String, sReaderList As String, ReaderCount As Integer, sReaderGroup As String, RFcbReader As String, codeB As String
    Dim vbQUITE As Boolean
    Private Result As MsgBoxResult
    Private UserID As String, LogTime As String, LogDay As String, Mach_no As String, Mach_ser As String, Coin_NO As String, OpertorKind As String, SQL As String
    Private rs As Odbc.OdbcDataReader
    Private rs1 As Odbc.OdbcDataReader
    Private rs2 As Odbc.OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim PCOINStr As String
    Dim PConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader

    Dim VIPCARDStr As String
    Dim VIPConn As New Odbc.OdbcConnection
    Dim VIPConnCom As Odbc.OdbcCommand
    Dim VIPrs As Odbc.OdbcDataReader
    Dim MDBStr As String
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    Dim MISConn As New Odbc.OdbcConnection
    Dim MISConnCom As Odbc.OdbcCommand
    Dim MIsStr As String, RM As Resources.ResourceManager, CI As System.Globalization.CultureInfo, IsueLogDay As String
    Dim Foreign As Integer, Cgift As Integer, Cmsg As Integer, bYYMMDD As String, eYYMMDD As String, kindno As String, amount As Long
    Private PTdata(100000, 20) As String, TotalLines As Integer = 0, Page As Integer = 0, Count As Integer = 0, Lines As Integer = 50, RowList As Integer
    Private Sub paperlist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each part is left-padded to two digits, so 9:05:07 becomes "09:05:07"; Trim is needed
        ' because Str puts a leading space before positive numbers.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' This yyyy-MM-dd value is overwritten by the row timestamps once the grid loop runs.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        QTYIN.Text = 0
        QTY.Text = 0
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' There is no date filter here, so total covers vouchers with an empty intime from every
        ' date.
        SQL = "select * from paperout where intime='' "
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        Do While rs.Read
            Application.DoEvents()
            ' Characters 13 to 17 of paperno hold the quantity: "00012" there adds 12, and text
            ' with no leading digits adds 0. total is not cleared first, so the sum adds onto
            ' whatever the box already shows.
            total.Text = Val(total.Text) + Val(Mid(rs("paperno"), 13, 5))
        Loop
        rs.Close()
        '兌換券檢察區=======================================================================
        SQL = "Select * from paperout where outdate between '" & bYYMMDD & "' and '" & eYYMMDD & "' order by outdate"
        Grid1.Rows.Clear()
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        Do While rs.Read
            Application.DoEvents()
            ' Characters 7 to 12 of paperno are read as hh, mm and ss: "143005" there gives
            ' "outdate 14:30:05". This column is the sort key below.
            LogDay = rs("outdate") & " " & Mid(rs("paperno"), 7, 2) & ":" & Mid(rs("paperno"), 9, 2) & ":" & Mid(rs("paperno"), 11, 2)
            Grid1.Rows.Add(LogDay, rs("paperno"), Val(Mid(rs("paperno"), 13, 5)), rs("intime"), rs("user"), rs("cardkind"), rs("useday"), rs("ban"))
            ' A row with any intime text counts toward QTYIN and any other row toward QTY, so the
            ' two boxes together equal the grid's quantity sum.
            If rs("intime") <> "" Then
                QTYIN.Text = Val(QTYIN.Text) + Val(Mid(rs("paperno"), 13, 5))
            Else
                QTY.Text = Val(QTY.Text) + Val(Mid(rs("paperno"), 13, 5))
            End If
        Loop
        rs.Close()
        WinConn.Close() 'end Wingift table--------------------------------------------
        ' The sort compares the text of column 0. That matches time order only when outdate has a
        ' fixed-width, year-first form, because the times are always two-digit.
        If Grid1.Rows.Count <> 0 Then Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        ' Selecting the top row scrolls the newest voucher into view.
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The read loop below lets clicks through, so the button is off until the list is read.
        Button1.Enabled = False
        Try
        ' Val followed by Str drops leading zeros and anything after the digits, so "abc" becomes
        ' "0".
        byy.Text = Trim(Str(Val(byy.Text)))
        ' Right keeps the last two characters: "3" becomes "03" and "123" becomes "23".
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        QTYIN.Text = 0
        QTY.Text = 0
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        '兌換券檢察區=======================================================================
        SQL = "Select * from paperout where outdate between ? and ? order by outdate"
        Grid1.Rows.Clear()
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        rs = WinConnCom.ExecuteReader()
        Do While rs.Read
            Application.DoEvents()
            LogDay = rs("outdate") & " " & Mid(rs("paperno"), 7, 2) & ":" & Mid(rs("paperno"), 9, 2) & ":" & Mid(rs("paperno"), 11, 2)
            Grid1.Rows.Add(LogDay, rs("paperno"), Val(Mid(rs("paperno"), 13, 5)), rs("intime"), rs("user"), rs("cardkind"), rs("useday"), rs("ban"))
            If rs("intime") <> "" Then
                QTYIN.Text = Val(QTYIN.Text) + Val(Mid(rs("paperno"), 13, 5))
            Else
                QTY.Text = Val(QTY.Text) + Val(Mid(rs("paperno"), 13, 5))
            End If
        Loop
        rs.Close()
        WinConn.Close() 'end Wingift table--------------------------------------------
        Finally
            ' This runs even when the open or the read throws; the exception still propagates, and
            ' in that case the sort below is skipped.
            Button1.Enabled = True
        End Try
        ' With no rows there is nothing to sort or select, so both steps are guarded.
        If Grid1.Rows.Count <> 0 Then Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        If Grid1.Rows.Count > 0 Then Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
    End Sub

End Class
