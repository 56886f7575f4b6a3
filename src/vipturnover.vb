' Reports VIP card turnover per day over a date range typed into the byy/bmm/bdd and eyy/emm/edd
' text boxes, reading from the PCOIN ODBC database. On load the range is set to today and a credit
' value is read from the system table. Button1 normalizes the date fields, sets a unit-point ratio
' from transreport and then walks elecoins joined with cardno. It splits each day's qty plus bonus
' into members (member-number prefix characters 2–3 equal "0R") and everyone else. A running
' per-day buffer is flushed into Grid1 whenever the date changes and once more after the loop, and
' overall totals go into text boxes.
Imports Microsoft.VisualBasic.FileIO
Imports System.Resources
Imports System.Globalization
Imports System.Data.Odbc
Imports System.Data.OleDb
Public Class vipturnover

  Private FunPlayStr As String
  Private WinGiftStr As String
  Private PCOINStr As String
  Private MDBStr As String
  Private FunCardStr As String
  Private OpertorKind As String
  Private SQL As String
  Private AreaStr As String
  Private vbQUITE As Boolean
  Private RM As ResourceManager
  Private CI As CultureInfo
  Private Result As MsgBoxResult

  Private FunConn As New OdbcConnection
  Private FunConnCom As OdbcCommand, rs As OdbcDataReader, rs1 As OdbcDataReader
  Private FunCardCon As New OdbcConnection
  Private FunCardConCom As OdbcCommand, FunCardRs As OdbcDataReader
  Private pConn As New OdbcConnection
  Private pConnCom As OdbcCommand, Pcrs As OdbcDataReader
  Private MDBConn As New OleDbConnection
  Private MDBCom As OleDbCommand, Mrs As OleDbDataReader
  Private LogTime As String
  Private LogDay As String
  Private hubqty As Integer
  Private Checksum As Long
  Private myerror As Exception
  Private Unpri As Double
  Private xKindno As String
  Private UN_Point As Double
  Private lastset As Integer
  Private machno As String
  Private machine As String
  Private machser As String
  Private bYYMMDD As String
  Private eYYMMDD As String
  Private UseBan As String
  Private DColor As New DataGridViewCellStyle

  Private Sub vipturnover_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    ' Builds HH:MM with zero padding, so 9:05 becomes "09:05"; Str puts a leading space before
    ' positive numbers, which Trim removes.
    LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
    ' Same padding gives a yyyy-MM-dd day, for example "2024-03-07".
    LogDay = Trim(Str(Microsoft.VisualBasic.Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

    DColor.ForeColor = System.Drawing.Color.White
    DColor.BackColor = System.Drawing.Color.Red

    PCOINStr = userlogin.PCOIN_Str
    WinGiftStr = userlogin.WinGift_Str
    FunCardStr = userlogin.VIPCard_Str

    MDBStr = userlogin.MDB_Str

    eyy.Text = Trim(Str(Microsoft.VisualBasic.Year(Today)))
    emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Month(Today))), 2)
    edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

    byy.Text = Trim(Str(Microsoft.VisualBasic.Year(Today)))
    bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Month(Today))), 2)
    bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
    ' These load-time strings carry a time part, but Button1 rebuilds them as date only and
    ' appends the times when it binds parameters.
    bYYMMDD = byy.Text + "-" + bmm.Text + "-" + bdd.Text + " 00:00:00"
    eYYMMDD = eyy.Text + "-" + emm.Text + "-" + edd.Text + " 24:00:00"
    Grid1.Rows.Clear()

    pConn = New OdbcConnection(PCOINStr)
    pConn.Open()
    SQL = "Select * from system "
    pConnCom = New OdbcCommand(SQL, pConn)
    Pcrs = pConnCom.ExecuteReader()
    If Pcrs.Read Then
      ' Only the first row of system is used, and UN_Point stays 0 when the table is empty.
      UN_Point = Pcrs!creditvalue
    Else
    End If
    Pcrs.Close()
    pConn.Close()
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Dim idate As String = ""
    Dim tqty As Double = 0
    Dim tmoney As Double = 0
    Dim itime As Integer = 0
    Dim ntime As Integer = 0
    Dim tcontinu As Double = 0

    ' The report runs only while pConn is not open, so a click that arrives through DoEvents
    ' during a running report is ignored.
    If pConn.State = ConnectionState.Open Then
    Else
      ' Val drops trailing non-digits, and Right("00" & x, 2) pads "7" to "07" but also cuts "123"
      ' down to "23".
      byy.Text = Trim(Str(Val(byy.Text)))
      bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
      bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
      eyy.Text = Trim(Str(Val(eyy.Text)))
      emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
      edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
      bYYMMDD = byy.Text + "-" + bmm.Text + "-" + bdd.Text
      eYYMMDD = eyy.Text + "-" + emm.Text + "-" + edd.Text

      MONEY.Text = 0
      funMON.Text = 0
      memberMON.Text = 0
      rate.Text = 0

      Dim funBonus As Double = 0
      Dim memberBonus As Double = 0
      Dim funTimes As Integer = 0
      Dim member_times As Integer = 0

      Grid1.Rows.Clear()

      pConn = New OdbcConnection(PCOINStr)
      Try
      pConn.Open()
      SQL = "select * from system"
      pConnCom = New OdbcCommand(SQL, pConn)
      Pcrs = pConnCom.ExecuteReader()
      If Pcrs.Read Then
        ' This is the fallback unit point; the transreport ratio below replaces it whenever that
        ' total is nonzero.
        UNPoint.Text = Pcrs!creditvalue
      End If
      Pcrs.Close()

      ' The ratio is money over credit plus bonus; for example, money 500 and total 1000 give a
      ' UNPoint of 0.5, which later prices each day's turnover.
      SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>=? and vtime<=? and itemno='' "
      pConnCom = New OdbcCommand(SQL, pConn)
      pConnCom.Parameters.AddWithValue("@bTime", bYYMMDD & " 00:00:00")
      pConnCom.Parameters.AddWithValue("@eTime", eYYMMDD & " 24:00:00")
      Pcrs = pConnCom.ExecuteReader()
      If Pcrs.Read Then
        If Not IsDBNull(Pcrs!total) Then
          If Pcrs!total <> 0 Then
            UNPoint.Text = Math.Round(Pcrs!tmoney / Pcrs!total, 2)
          End If
        End If
      End If
      Pcrs.Close()

      ' Seeds idate with the vdate of the first group returned, so rows of that date count as the
      ' current day rather than flushing an empty row first; with no rows idate stays "".
      SQL = "select vdate tvtime,sum(qty) tqty,sum(lastbonus) tbonus from elecoins where vdate>=? and vdate<=?" _
              & " and card_no<>'' and mach_no<>''  group by vdate"

      pConnCom = New OdbcCommand(SQL, pConn)
      pConnCom.Parameters.AddWithValue("@bDate", bYYMMDD)
      pConnCom.Parameters.AddWithValue("@eDate", eYYMMDD)
      Pcrs = pConnCom.ExecuteReader()
      If Pcrs.Read Then
        idate = Pcrs!tvtime
      End If
      Pcrs.Close()

      ' One row per date and three-character member-number prefix, where tTime counts the elecoins
      ' rows in that group.
      SQL = "select count(*) tTime,elecoins.vdate tvtime,sum(elecoins.qty) tqty,sum(elecoins.lastbonus) tbonus,left(cardno.memberno,3) tmemberno from elecoins,cardno where elecoins.vdate>=? and elecoins.vdate<=?" _
              & " and  elecoins.card_no=cardno.card_no " _
              & "and elecoins.card_no<>'' and elecoins.mach_no<>''" _
              & "group by elecoins.vdate,left(cardno.memberno,3)"

      pConnCom = New OdbcCommand(SQL, pConn)
      pConnCom.Parameters.AddWithValue("@bDate", bYYMMDD)
      pConnCom.Parameters.AddWithValue("@eDate", eYYMMDD)
      Pcrs = pConnCom.ExecuteReader()
      Do While Pcrs.Read
        ' Keeps the form responsive during long reads, which is also why the open-connection check
        ' above matters.
        Application.DoEvents()
        If True Then
          ' Mid(…, 2, 2) takes characters 2–3 of the prefix, so "A0R" counts as member and "A1X"
          ' does not.
          If Mid(Pcrs!tmemberno, 2, 2) = "0R" Then
            memberMON.Text = Val(memberMON.Text) + Pcrs!tqty + Pcrs!tbonus
          Else
            funMON.Text = Val(funMON.Text) + Pcrs!tqty + Pcrs!tbonus
          End If
          MONEY.Text = Val(MONEY.Text) + Pcrs!tqty + Pcrs!tbonus

          ' Control break: a new date first writes the buffered totals of idate, then restarts the
          ' buffer with this row.
          If idate <> Pcrs!tvtime Then
            If memberBonus <> 0 Then
              ' Member share in percent, so member 300 and fun 100 give 75.00; it is guarded so
              ' that zero member turnover yields 0.
              tcontinu = memberBonus * 100 / (memberBonus + funBonus)
            Else
              tcontinu = 0
            End If
            ' The last column prices the day's total with UNPoint, so 0.5 × 400 gives "200.0".
            Grid1.Rows.Add(idate, memberBonus, member_times, funBonus,
                           funTimes, memberBonus + funBonus, funTimes + member_times,
                           Format(Math.Round(tcontinu, 2), "#.00"),
                           Format(Math.Round(Val(UNPoint.Text) * (memberBonus + funBonus), 2), "#.0"))
            idate = Pcrs!tvtime

            memberBonus = 0
            funBonus = 0
            funTimes = 0
            member_times = 0

            If Mid(Pcrs!tmemberno, 2, 2) = "0R" Then
              memberBonus = Pcrs!tqty + Pcrs!tbonus
              member_times = Pcrs!tTime
            Else
              funBonus = Pcrs!tqty + Pcrs!tbonus
              funTimes = Pcrs!tTime
            End If
          Else
            If Mid(Pcrs!tmemberno, 2, 2) = "0R" Then
              memberBonus += Pcrs!tqty + Pcrs!tbonus
              member_times += Pcrs!tTime
            Else
              funBonus += Pcrs!tqty + Pcrs!tbonus
              funTimes += Pcrs!tTime
            End If
          End If
        Else
          Grid1.Rows.Add(Pcrs!tvtime, Pcrs!tqty + Pcrs!tbonus)
          MONEY.Text = Val(MONEY.Text) + Pcrs!tqty + Pcrs!tbonus
        End If
      Loop
      ' Final flush for the last date, which runs even when no rows were read and then adds a row
      ' with an empty date and zeros.
      If memberBonus <> 0 Then
        tcontinu = memberBonus * 100 / (memberBonus + funBonus)
      Else
        tcontinu = 0
      End If

      Grid1.Rows.Add(idate, memberBonus, member_times, funBonus, funTimes,
                     memberBonus + funBonus, funTimes + member_times,
                     Format(Math.Round(tcontinu, 2), "#.00"),
                     Format(Math.Round(Val(UNPoint.Text) * (memberBonus + funBonus), 2), "#.0"))
      ' Overall member share of all turnover, skipped when the total is 0 to avoid dividing by
      ' zero.
      If Val(MONEY.Text) <> 0 Then
        rate.Text = Math.Round((Val(memberMON.Text) * 100) / Val(MONEY.Text), 2)
      End If

      Pcrs.Close()
      Finally
      ' Closing here in Finally returns pConn to the closed state, which the check at the top of
      ' the handler needs before the next run.
      pConn.Close()
      End Try
    End If
  End Sub
End Class
