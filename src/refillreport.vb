' Builds a refill report that splits refill amounts per day between member cards and other cards
' over a date range the user enters. Load fills both date boxes with today and reads a credit
' value from the system table. Button1 and Button2 each run the report into Grid1 and into the
' MONEY, memberMON, funMON and rate boxes. Both handlers build their SQL from the shared Cho
' filter and the shared bYYMMDD/eYYMMDD bounds. Button1 gets grouped totals from one joined query.
' Button2 looks up each day's refills one by one.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Linq
Public Class refillreport
    Dim FunPlayStr, WinGiftStr, PCOINStr, MDBStr, FunCardStr As String
    Dim OpertorKind, SQL, AreaStr As String
    Dim vbQUITE As Boolean
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim Result As MsgBoxResult
    Dim FunConn As New OdbcConnection, FunConnCom As OdbcCommand
    Dim rs As OdbcDataReader, rs1 As OdbcDataReader
    Dim FunCardCon As New OdbcConnection, FunCardConCom As OdbcCommand, FunCardRs As OdbcDataReader
    Dim pConn As New OdbcConnection, pConnCom As OdbcCommand, Pcrs As OdbcDataReader
    Dim MDBConn As New OleDbConnection, MDBCom As OleDbCommand, Mrs As OleDbDataReader
    Dim LogTime, LogDay As String
    Dim hubqty As Integer
    Dim Checksum As Long, myerror As Exception
    Dim Unpri As Double, xKindno As String, UN_Point As Double
    Dim lastset As Integer, machno As String, machine As String, machser As String
    Dim bYYMMDD, eYYMMDD As String
    Dim UseBan As String
    ''' <summary>
    ''' Cell style with black text on yellow, applied to column 5 (the day's combined amount) of
    ''' each row Button1 adds.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle
    ''' <summary>
    ''' SQL fragment ending in "and" that restricts kindno to 'R', 'B' or both according to the
    ''' radio buttons; it is spliced directly into the WHERE clauses. If no button is checked, it
    ''' keeps its previous value.
    ''' </summary>
    Dim Cho As String = ""
    Private Sub refillreport_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Zero-pads hour and minute to two digits, e.g. 9:05 gives "09:05"; LogDay below is built
        ' the same way as "yyyy-MM-dd".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Microsoft.VisualBasic.Str(DateAndTime.Hour(DateAndTime.TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Microsoft.VisualBasic.Str(DateAndTime.Minute(DateAndTime.TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) & "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        DColor.ForeColor = Color.Black
        DColor.BackColor = Color.Yellow
        Cho = ""
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        ' The end bound uses " 24:00:00" because vtime is compared as text: any time on the end
        ' day, such as "23:59:59", sorts below it, so the whole day is included.
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        Grid1.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "Select * from system "
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        ' Only the first row of the system table is read; if the table is empty, UN_Point keeps
        ' its previous value.
        If Pcrs.Read Then
            UN_Point = Pcrs.Item("creditvalue")
        End If
        Pcrs.Close()
        pConn.Close()
        Dim SColor As Color
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        Dim LastVtime As String, CountMoney As Double, SumCount As Integer, Total2 As Integer
        Dim Count2Total As Double, Total2Money As Double, Rate2Total As Double
        Count2Total = 0.0
        Total2Money = 0.0
        LastVtime = ""
        Rate2Total = 0
        ' Application.DoEvents inside the read loops lets this button be clicked again mid-query;
        ' an open pConn means a run is in progress, so the new click is ignored.
        If pConn.State = ConnectionState.Open Then Exit Sub

        byy.Text = Trim(Str(Val(byy.Text)))
        ' Pads month and day to two digits, e.g. "5" becomes "05", so the bounds compare correctly
        ' as text against vtime.
        bmm.Text = Microsoft.VisualBasic.Right("00" + Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" + Trim(bdd.Text), 2)

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" + Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" + Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"

        If (RB1.Checked = True) Then Cho = " kindno='R' and "
        If (RB2.Checked = True) Then Cho = " kindno='B' and "
        If (RB3.Checked = True) Then Cho = " (kindno='R' or kindno='B') and "

        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        ' Summary boxes are reset to 0 because the loop below accumulates into them through Val of
        ' their current text.
        MONEY.Text = 0
        funMON.Text = 0
        memberMON.Text = 0
        rate.Text = 0
        Count2Total = 0.0
        Total2Money = 0.0
        SumCount = 0
        Total2 = 0
        Grid1.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        ' Per-day totals query; only its first row is read, to seed LastVtime with a day so that
        ' the first joined row below is not flushed as a separate empty day when the two queries
        ' start on the same day.
        SQL = "select left(vtime,10) tvtime,sum(money) tmoney from refillcoins where " & Cho & " vtime>=? and vtime<=? and ban<>'*' group by left(vtime,10)"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            LastVtime = Pcrs("tvtime")
        End If
        Pcrs.Close()

        ' The same kindno filter is rebuilt with the refillcoins table prefix for use in the
        ' two-table query below.
        If (RB1.Checked = True) Then Cho = " refillcoins.kindno='R' and "
        If (RB2.Checked = True) Then Cho = " refillcoins.kindno='B' and "
        If (RB3.Checked = True) Then Cho = " (refillcoins.kindno='R' or refillcoins.kindno='B') and "
        ' Joins refills to cardno by card number, skipping empty card numbers and keeping only
        ' member numbers whose characters 2–3 are "0R" or "NR". It groups by day and by the
        ' 3-character member prefix, so one day can yield several rows that the loop must merge.
        SQL = "select count(*) tTime,left(refillcoins.vtime,10) tvtime,sum(refillcoins.money) tmoney,left(cardno.memberno,3) tmemberno from refillcoins,cardno where " & Cho & " refillcoins.vtime>=? and refillcoins.vtime<=? and refillcoins.ban<>'*' and refillcoins.card_no<>'' and refillcoins.card_no=cardno.card_no and (mid(cardno.memberno,2,2) ='0R'or mid(cardno.memberno,2,2)='NR') group by left(refillcoins.vtime,10),left(cardno.memberno,3)"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            ' Because of the Exit While at the end, this inner loop body runs exactly once per
            ' reader row.
            While (True)
                ' A prefix of "0R" counts as member money; every other prefix that passes the
                ' query ("NR") goes to funMON.
                If Microsoft.VisualBasic.Mid(Pcrs.Item("tmemberno"), 2, 2) = "0R" Then
                    memberMON.Text = Val(memberMON.Text) + Pcrs.Item("tmoney")
                Else
                    funMON.Text = Val(funMON.Text) + Pcrs.Item("tmoney")
                End If
                MONEY.Text = Val(MONEY.Text) + Pcrs.Item("tmoney")
                ' A new day value means the previous day's totals are complete. They are written
                ' as a grid row, and the accumulators restart from the current row. This relies on
                ' rows of the same day arriving next to each other.
                If LastVtime <> Pcrs.Item("tvtime") Then
                    If Count2Total <> 0 Then
                        ' Member share of the day in percent, e.g. 300 member and 200 other gives
                        ' 300*100/500 = 60, shown as "60.00" by the "#.00" format; a zero share
                        ' shows as ".00".
                        Rate2Total = Count2Total * 100 / (Count2Total + Total2Money)
                    End If
                    Grid1.Rows.Add(New Object() {LastVtime, Count2Total, SumCount, Total2Money, Total2, Count2Total + Total2Money, Total2 + SumCount, Format(Math.Round(Rate2Total, 2), "#.00")})
                    Grid1.Item(5, Grid1.Rows.Count - 1).Style = DColor
                    LastVtime = Pcrs.Item("tvtime")
                    Count2Total = 0
                    Total2Money = 0.0
                    Total2 = 0
                    SumCount = 0
                    Rate2Total = 0
                    If Microsoft.VisualBasic.Mid(Pcrs.Item("tmemberno"), 2, 2) = "0R" Then
                        Count2Total = Pcrs.Item("tmoney")
                        SumCount = Pcrs.Item("tTime")
                    Else
                        Total2Money = Pcrs.Item("tmoney")
                        Total2 = Pcrs.Item("tTime")
                    End If

                Else
                    If Microsoft.VisualBasic.Mid(Pcrs.Item("tmemberno"), 2, 2) = "0R" Then
                        Count2Total = Count2Total + Pcrs.Item("tmoney")
                        SumCount = SumCount + Pcrs.Item("tTime")
                    Else
                        Total2Money = Total2Money + Pcrs.Item("tmoney")
                        Total2 = Total2 + Pcrs.Item("tTime")
                    End If
                End If
                Exit While
            End While

        End While
        ' Flushes the last day after the loop ends. If the joined query returned no rows, this
        ' still adds one row of zeros labelled with the seeded LastVtime.
        If Count2Total <> 0 Then
            Rate2Total = Count2Total * 100 / (Count2Total + Total2Money)
        End If
        Grid1.Rows.Add(New Object() {LastVtime, Count2Total, SumCount, Total2Money, Total2, Count2Total + Total2Money, Total2 + SumCount, Format(Math.Round(Rate2Total, 2), "#.00")})
        Grid1.Item(5, Grid1.Rows.Count - 1).Style = DColor
        ' Overall member percentage across the whole range, e.g. memberMON 300 of MONEY 500 gives
        ' 60; skipped when MONEY is 0 to avoid dividing by zero.
        If Val(MONEY.Text) <> 0 Then
            rate.Text = Math.Round(Val(memberMON.Text) * 100 / Val(MONEY.Text), 2)
        End If
        Pcrs.Close()
        pConn.Close()
        MsgBox("查詢完成", 0, "End")
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim LastVtime As String, CountMoney As Double, SumCount As Integer, Total2 As Integer
        Dim Count2Total As Double, Total2Money As Double, Rate2Total As Double
        Count2Total = 0.0
        Total2Money = 0.0
        LastVtime = ""
        Rate2Total = 0
        If pConn.State = ConnectionState.Open Then Exit Sub

        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" + Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" + Trim(bdd.Text), 2)

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" + Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" + Trim(edd.Text), 2)

        If (RB1.Checked = True) Then Cho = " kindno='R' and "
        If (RB2.Checked = True) Then Cho = " kindno='B' and "
        If (RB3.Checked = True) Then Cho = " (kindno='R' or kindno='B') and "

        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        LastVtime = ""
        MONEY.Text = 0
        funMON.Text = 0
        memberMON.Text = 0
        rate.Text = 0
        Count2Total = 0.0
        Total2Money = 0.0
        SumCount = 0
        Total2 = 0
        Grid1.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()

        ' One row per day with that day's count and total over card refills; for each day the loop
        ' below re-reads the individual refills to split them.
        SQL = "select count(*) tTime,left(vtime,10) tvtime,sum(money) tmoney from refillcoins where " & Cho & " vtime>=? and vtime<=? and  ban<>'*'and refillcoins.card_no<>''  group by left(vtime,10)"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            rate.Text = 0
            Count2Total = 0.0
            Total2Money = 0.0
            SumCount = 0
            Total2 = 0
            Rate2Total = 0
            MONEY.Text = Val(MONEY.Text) + Pcrs.Item("tmoney")
            ' Fetches the day's individual refills with the same kindno, ban and non-empty card
            ' filters, so their sum matches the day total above.
            SQL = "select * from refillcoins where  " & Cho & "left(vtime,10)=? and ban<>'*' and card_no<>''"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("@vday", Pcrs.Item("tvtime").ToString())
            rs = pConnCom.ExecuteReader
            While rs.Read
                Application.DoEvents()
                SQL = "select * from cardno where card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@cardno", rs.Item("card_no").ToString())
                rs1 = pConnCom.ExecuteReader
                ' A refill whose card is found with memberno characters 2–3 equal to "0R" counts
                ' as member money. A card that is not found, or has another prefix, counts as
                ' other money.
                If rs1.Read Then
                    If Microsoft.VisualBasic.Mid(rs1.Item("memberno"), 2, 2) = "0R" Then
                        Count2Total = Count2Total + rs.Item("money")
                        SumCount = SumCount + 1
                        memberMON.Text = Val(memberMON.Text) + rs.Item("money")
                    Else
                        Total2 = Total2 + 1
                        funMON.Text = Val(funMON.Text) + rs.Item("money")
                    End If
                Else
                    Total2 = Total2 + 1
                    funMON.Text = Val(funMON.Text) + rs.Item("money")
                End If
                rs1.Close()
            End While
            rs.Close()

            ' Other money is taken as the day total minus the member sum rather than summed
            ' directly, so it covers every refill not classed as member.
            Total2Money = Pcrs.Item("tmoney") - Count2Total
            If Count2Total <> 0 Then
                Rate2Total = Count2Total * 100 / (Count2Total + Total2Money)
            End If
            ' Unlike Button1, the rate here is a rounded number rather than "#.00" text, and no
            ' yellow style is applied to the combined column.
            Grid1.Rows.Add(New Object() {Pcrs.Item("tvtime"), Count2Total, SumCount, Total2Money, Total2, Count2Total + Total2Money, Total2 + SumCount, Math.Round(Rate2Total, 2)})
        End While
        Pcrs.Close()
        pConn.Close()
        If Val(MONEY.Text) <> 0 Then
            rate.Text = Math.Round(Val(memberMON.Text) * 100 / Val(MONEY.Text), 2)
        End If
        MsgBox("查詢完成", 0, "End")
    End Sub


End Class
