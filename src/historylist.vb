' Fills Grid1 with ticket-history rows from six tables over a date range: cardmember, handcard and
' subpaybox, and their rf-prefixed counterparts. On load it shows today's rows. Button1 rebuilds
' the range from the six date boxes, normalizes the member number and reruns the same six queries
' with positional parameters, adding a member filter when a number remains. Both paths reuse the
' class-level WinConn, WinConnCom and Winrs in turn, closing each reader before building the next
' command. Each path clears the grid first and sorts it newest-first at the end.
Imports System.Globalization
Imports System.Resources
Imports System.Drawing
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.Data.OleDb
Public Class historylist
    Private RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double, SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim sReaderList As String, ReaderCount As Integer, sReaderGroup As String
    Dim RFcbReader As String, codeB As String

    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID As String
    Dim LogTime As String
    Dim LogDay As String
    Dim Mach_no As String
    Dim Mach_ser As String
    Dim Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader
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
    Dim MIsStr As String
    Dim RM As ResourceManager            ' declare the resource manager
    Dim CI As CultureInfo               ' declare culture info
    Dim IsueLogDay As String
    Dim Foreign As Integer      '海外遊客
    Dim Cgift, Cmsg As Integer
    ''' <summary>
    ''' Range bounds as text in year-month-day hour:minute:second form; the end bound uses the time
    ''' 24:00:00. Both Load and Button1 rebuild them, and AddQueryParams reads them.
    ''' </summary>
    Dim bYYMMDD, eYYMMDD As String
    Dim All_Mach, Mach_N, Mach_X As String
    ''' <summary>
    ''' White-on-red style applied to column 2 of every subpaybox and rfsubpaybox row.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle
    ''' <summary>
    ''' Connection strings are copied from userlogin here, so Button1 relies on this having run
    ''' first.
    ''' </summary>
    Private Sub historylist_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Memberno.Text = ""
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        ' Str puts a leading space before a positive number and Trim removes it; prefixing "00"
        ' and keeping the right two characters zero-pads. Hour 7 gives "007" and then "07", while
        ' 15 gives "0015" and then "15".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' The start and end boxes both hold today, so the first view covers a single day.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        Grid1.Rows.Clear()
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' On load the range strings are written straight into the SQL text and no member filter
        ' applies.
        SQL = "select * from cardmember where vtime>='" & bYYMMDD & "' and vtime<='" & eYYMMDD & "' order by vtime"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            ' Row layout: 0 vtime, 1 fntick, 2 extick or addtick, 3 their sum, 4 handname or kind
            ' label, 5 machno, 6 machine, 7 cardno, 8 memberno. Tables without machine data get
            ' empty strings in 5 and 6.
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") + Winrs.Item("extick"), Winrs.Item("handname"), "", "", Winrs.Item("cardno"), Winrs.Item("memberno"))
        Loop
        Winrs.Close()
        SQL = "select * from handcard  where vtime>='" & bYYMMDD & "' and vtime<='" & eYYMMDD & "' order by vtime"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("addtick"), Winrs.Item("fntick") + Winrs.Item("addtick"), Winrs.Item("handname"), Winrs.Item("machno"), Winrs.Item("machine"), Winrs.Item("cardno"), Winrs.Item("memberno"))
        Loop
        Winrs.Close()
        SQL = "select * from subpaybox where vtime>='" & bYYMMDD & "' and vtime<='" & eYYMMDD & "' order by vtime"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            ' The label starts as the first kind and switches to the second only when extick is
            ' negative.
            Dim Lkind As String = "兌換"
            If Winrs.Item("extick") < 0 Then Lkind = "贈退"
            ' Column 3 here is fntick minus extick, not the sum. With fntick 100 and extick 30 it
            ' is 70; with extick -20 it is 120, under the second label.
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") - Winrs.Item("extick"), Lkind, "", "", Winrs.Item("cardno"), Winrs.Item("memberno"))
            ' Rows are only appended before the final sort, so the last row is the one just added
            ' and gets the red style on column 2.
            Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
        Loop
        Winrs.Close()

        SQL = "select * from rfcardmember where vtime>='" & bYYMMDD & "' and vtime<='" & eYYMMDD & "' order by vtime"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            ' The rf tables also supply member_no as a tenth value, which goes to grid column 9.
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") + Winrs.Item("extick"), Winrs.Item("handname"), "", "", Winrs.Item("cardno"), Winrs.Item("memberno"), Winrs.Item("member_no"))
        Loop
        Winrs.Close()
        SQL = "select * from rfhandcard  where vtime>='" & bYYMMDD & "' and vtime<='" & eYYMMDD & "' order by vtime"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("addtick"), Winrs.Item("fntick") + Winrs.Item("addtick"), Winrs.Item("handname"), Winrs.Item("machno"), Winrs.Item("machine"), Winrs.Item("cardno"), Winrs.Item("memberno"), Winrs.Item("member_no"))
        Loop
        Winrs.Close()
        SQL = "select * from rfsubpaybox where vtime>='" & bYYMMDD & "' and vtime<='" & eYYMMDD & "' order by vtime"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Dim Lkind As String = "兌換"
            If Winrs.Item("extick") < 0 Then Lkind = "贈退"
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") - Winrs.Item("extick"), Lkind, "", "", Winrs.Item("cardno"), Winrs.Item("memberno"), Winrs.Item("member_no"))
            Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
        Loop
        Winrs.Close()
        WinConn.Close()
        ' Each query is ordered ascending on its own, so sorting column 0 descending merges the
        ' six sets into one newest-first list. The sort is skipped when no rows came back.
        If Grid1.Rows.Count <> 0 Then Grid1.Sort(Grid1.Columns.Item(0), ListSortDirection.Descending)
    End Sub

    Private Sub Memberno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Memberno.KeyPress
        ' Lowercase a–z (97–122) become uppercase by subtracting 32, so 'a' (97) becomes 'A' (65).
        ' Other keys pass unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    ''' <summary>
    ''' The ODBC provider binds ? placeholders by position, not by the names given here. Parameters
    ''' must therefore be added as begin, end, then member number. The member number is added only
    ''' when the box is non-empty, matching Button1's choice of the three-placeholder SQL. Call this
    ''' after WinConnCom is built for the current SQL.
    ''' </summary>
    Private Sub AddQueryParams()
        WinConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        If Memberno.Text <> "" Then WinConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim tmpPcoin_no, tmpID, tmpstr As String
        ' Leaves without querying or touching the grid while PConn is open.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Val turns the year text into a number, so non-numeric text becomes "0". Month and day
        ' keep their last two characters after "00" padding: "3" becomes "03" and "123" becomes
        ' "23".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        Grid1.Rows.Clear()
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        Try
        ' Only a member number longer than 3 characters is kept and reformatted. Anything shorter
        ' is cleared, so every query below runs without a member filter.
        If Len(Memberno.Text) > 3 Then

            ' Outside area "C", every number is reformatted. The first 3 characters are kept as a
            ' prefix, and the rest is left-filled with Pcoin_Data.FillChar(9, "0") and cut to its
            ' last 9 characters.
            If userlogin.Area_Loca <> "C" Then
                tmpID = Mid(Memberno.Text, 1, 3)
                Memberno.Text = tmpID & Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Microsoft.VisualBasic.Mid(Memberno.Text, 4, Len(Memberno.Text) - 3), 9)
            Else
                ' In area "C", the reformatting applies only when the first character is not a
                ' digit (ASCII 48–57). A number starting with a digit is left exactly as typed.
                If Asc(Mid(Memberno.Text, 1, 1)) < 48 Or Asc(Microsoft.VisualBasic.Mid(Memberno.Text, 1, 1)) > 57 Then
                    tmpID = Microsoft.VisualBasic.Mid(Memberno.Text, 1, 3)
                    Memberno.Text = tmpID & Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Microsoft.VisualBasic.Mid(Memberno.Text, 4, Len(Memberno.Text) - 3), 9)
                End If
            End If
        Else
            Memberno.Text = ""
        End If
        ' Every one of the six queries picks its SQL on the same test as AddQueryParams. This
        ' keeps the count of ? placeholders equal to the count of parameters.
        If Memberno.Text = "" Then
            SQL = "select * from cardmember where vtime>=? and vtime<=? order by vtime"
        Else
            SQL = "select * from cardmember where vtime>=? and vtime<=? and memberno=? order by vtime"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddQueryParams()
        ' The reader is read to the end and closed before the next command is built on the same
        ' connection.
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") + Winrs.Item("extick"), Winrs.Item("handname"), "", "", Winrs.Item("cardno"), Winrs.Item("memberno"))
        Loop
        Winrs.Close()
        If Memberno.Text = "" Then
            SQL = "select * from handcard  where vtime>=? and vtime<=? order by vtime"
        Else
            SQL = "select * from handcard  where vtime>=? and vtime<=? and memberno=? order by vtime"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddQueryParams()
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("addtick"), Winrs.Item("fntick") + Winrs.Item("addtick"), Winrs.Item("handname"), Winrs.Item("machno"), Winrs.Item("machine"), Winrs.Item("cardno"), Winrs.Item("memberno"))
        Loop
        Winrs.Close()
        If Memberno.Text = "" Then
            SQL = "select * from subpaybox where vtime>=? and vtime<=? order by vtime"
        Else
            SQL = "select * from subpaybox where vtime>=? and vtime<=? and memberno=? order by vtime"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddQueryParams()
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Dim Lkind As String = "兌換"
            If Winrs.Item("extick") < 0 Then Lkind = "贈退"
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") - Winrs.Item("extick"), Lkind, "", "", Winrs.Item("cardno"), Winrs.Item("memberno"))
            Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
        Loop
        Winrs.Close()

        If Memberno.Text = "" Then
            SQL = "select * from rfcardmember where vtime>=? and vtime<=? order by vtime"
        Else
            SQL = "select * from rfcardmember where vtime>=? and vtime<=? and memberno=? order by vtime"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddQueryParams()
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            ' The rf queries filter on memberno, not member_no, although both values are shown.
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") + Winrs.Item("extick"), Winrs.Item("handname"), "", "", Winrs.Item("cardno"), Winrs.Item("memberno"), Winrs.Item("member_no"))
        Loop
        Winrs.Close()
        If Memberno.Text = "" Then
            SQL = "select * from rfhandcard  where vtime>=? and vtime<=? order by vtime"
        Else
            SQL = "select * from rfhandcard  where vtime>=? and vtime<=? and memberno=? order by vtime"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddQueryParams()
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("addtick"), Winrs.Item("fntick") + Winrs.Item("addtick"), Winrs.Item("handname"), Winrs.Item("machno"), Winrs.Item("machine"), Winrs.Item("cardno"), Winrs.Item("memberno"), Winrs.Item("member_no"))
        Loop
        Winrs.Close()
        If Memberno.Text = "" Then
            SQL = "select * from rfsubpaybox where vtime>=? and vtime<=? order by vtime"
        Else
            SQL = "select * from rfsubpaybox where vtime>=? and vtime<=? and memberno=? order by vtime"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddQueryParams()
        Winrs = WinConnCom.ExecuteReader()
        Do While Winrs.Read()
            Dim Lkind As String = "兌換"
            If Winrs.Item("extick") < 0 Then Lkind = "贈退"
            Grid1.Rows.Add(Winrs.Item("vtime"), Winrs.Item("fntick"), Winrs.Item("extick"), Winrs.Item("fntick") - Winrs.Item("extick"), Lkind, "", "", Winrs.Item("cardno"), Winrs.Item("memberno"), Winrs.Item("member_no"))
            Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
        Loop
        Winrs.Close()
        WinConn.Close()
        Finally
            If Winrs IsNot Nothing AndAlso Not Winrs.IsClosed Then Winrs.Close()
            WinConn.Close()
        End Try
        ' The same newest-first merge as on load, skipped when the grid is empty.
        If Grid1.Rows.Count <> 0 Then Grid1.Sort(Grid1.Columns.Item(0), ListSortDirection.Descending)
    End Sub
End Class
