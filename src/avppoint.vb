' Windows form that reports money and credit per day over a date range typed into text boxes. On
' load it reads a default unit price (creditvalue) from the system table, which is kept in
' UN_Point. Each click of Button1 then sums transreport rows between the begin and end bounds into
' one grid row per day. It also accumulates overall totals and an average price, with UN_Point as
' the fallback whenever a total is zero. Both methods share pConn and Pcrs and close them in
' Finally blocks.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Resources
Imports Microsoft.VisualBasic.CallType

Public Class avppoint
    Dim FunPlayStr, WinGiftStr, PCOINStr, MDBStr, FunCardStr As String
    Dim OpertorKind, SQL, AreaStr As String
    Dim vbQUITE As Boolean
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim Result As MsgBoxResult

    Dim FunConn As New OdbcConnection
    Dim FunConnCom As OdbcCommand
    Dim rs, rs1 As OdbcDataReader

    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader

    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    Dim LogTime, LogDay As String
    Dim hubqty As Integer
    Dim Checksum As Long
    Dim myerror As Exception
    Dim Unpri As Double
    Dim xKindno As String
    Dim UN_Point As Double
    Dim lastset As Integer
    Dim machno, machine, machser As String
    Dim bYYMMDD, eYYMMDD, UseBan As String
    Dim DColor As New DataGridViewCellStyle

    Private Sub avppoint_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Str adds a leading space for positive numbers, which Trim removes; prefixing "00" and
        ' taking the last two characters zero-pads, so hour 7 becomes "07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2)
        LogDay = Trim(Str(Microsoft.VisualBasic.Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str

        eyy.Text = Trim(Str(Microsoft.VisualBasic.Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        byy.Text = Trim(Str(Microsoft.VisualBasic.Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " " & "00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " " & "24:00:00"
        Grid1.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        Try
        pConn.Open()
        SQL = "Select * from system "
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader

        If Pcrs.Read Then
            ' Only the first row is read; any further rows of the system table are ignored.
            UN_Point = Pcrs("creditvalue")
        End If
        Finally
            If Pcrs IsNot Nothing Then Pcrs.Close()
            pConn.Close()
        End Try
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Application.DoEvents inside the read loop lets a second click arrive while a query runs;
        ' an open connection marks a query in progress, so that click is ignored.
        If pConn.State = System.Data.ConnectionState.Open Then

            Exit Sub
        End If

        ' Val keeps the leading digits, so "2024x" becomes "2024"; Right keeps only the last two
        ' characters, so month "3" becomes "03" but "123" becomes "23".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " " & "00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " " & "24:00:00"
        MONEY.Text = 0
        CREDIT.Text = 0
        AVEPRICE.Text = UN_Point
        Grid1.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        Try
        pConn.Open()
        ' Rows are grouped by the first ten characters of vtime, the yyyy-mm-dd part, and only
        ' rows with an empty itemno count. ODBC binds "?" markers by position, so the two
        ' AddWithValue calls must stay in begin, end order.
        SQL = "select left(vtime,10) tvtime,sum(money) tmoney,sum(credit) tcredit,sum(bonus) tbonus,sum(credit+bonus) total from transreport where vtime>=? and vtime<=? and itemno='' " & " group by left(vtime,10)"

        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bYYMMDD", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@eYYMMDD", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            ' Leaving here still runs the Finally block, so the reader and connection are closed
            ' even if the form was disposed during DoEvents.
            If Me.IsDisposed Then Exit Sub
            Unpri = UN_Point
            ' The daily price is money per credit-plus-bonus: tmoney 150 and total 300 give 0.5; a
            ' zero total keeps UN_Point and avoids dividing by zero.
            If Pcrs("total") <> 0 Then Unpri = Math.Round(Pcrs("tmoney") / Pcrs("total"), 2)
            MONEY.Text = Val(MONEY.Text) + Pcrs("tmoney")
            CREDIT.Text = Val(CREDIT.Text) + Pcrs("total")
            Grid1.Rows.Add(Pcrs("tvtime"), Pcrs("tmoney"), Pcrs("tcredit"), Pcrs("tbonus"), Pcrs("total"), Unpri)
        End While
        ' Overall average from running totals: MONEY 1000 and CREDIT 800 give 1.25; with zero
        ' credit the UN_Point value set before the query remains.
        If Val(CREDIT.Text) <> 0 Then AVEPRICE.Text = Math.Round(Val(MONEY.Text) / Val(CREDIT.Text), 2)
        Finally
            If Pcrs IsNot Nothing Then Pcrs.Close()
            pConn.Close()
        End Try

    End Sub
End Class
