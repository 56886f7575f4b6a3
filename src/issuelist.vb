' Reports card issue and return totals from the refillcoins table for a chosen date range. On
' load, the form puts today's date into the begin and end boxes and reads creditvalue from the
' first row of the system table into UN_Point. Each Button1 click rebuilds the range strings from
' the boxes, runs one grouped query over ODBC and fills Grid1 and the cardout, cardin and qty
' totals. Both handlers open and close the shared pConn field, which Button1 also checks to refuse
' a second run.
Imports System.Resources
Imports System.Globalization
Imports System.Data.Odbc

Public Class issuelist
    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim Result As Microsoft.VisualBasic.MsgBoxResult
    'fun館連線
    Dim FunConn As New OdbcConnection
    Dim FunConnCom As OdbcCommand
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    'Fun卡連線
    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    'PCoin連線
    Dim pConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    'MDB連線
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader

    Dim LogTime As String
    Dim LogDay As String
    Dim hubqty As Integer
    Dim Checksum As Long
    Dim myerror As Exception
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

    Private Sub issuelist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Str puts a leading space before positive numbers, so Trim is needed, and Right pads to
        ' two digits: hour 9 gives "09", so 9:05 becomes "09:05".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        ' The end bound uses hour 24. If vtime compares as text, "… 24:00:00" sorts after every
        ' "HH:MM:SS" of that day, so the whole end day is included.
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        Grid1.Rows.Clear()

        ' If the system table has no rows, UN_Point keeps its previous value (0 on first load).
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "Select * from system "
        pConnCom = New OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader()
        If Pcrs.Read Then
            UN_Point = Pcrs("creditvalue")
        End If
        Pcrs.Close()
        pConn.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim issuedTotal As Long
        Dim returnedTotal As Long
        ' Application.DoEvents in the read loop lets the button be clicked again while a query
        ' runs. The open connection marks that run, and this check makes the second click return
        ' at once.
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Val drops trailing non-digits from the year. Right keeps the last two characters: "3"
        ' becomes "03", but "123" becomes "23".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        ' All totals and the grid restart from zero on each run. Rows are never added to an
        ' earlier result.
        cardout.Text = 0
        cardin.Text = 0
        qty.Text = 0
        Grid1.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        Try
        ' The ODBC driver binds "?" markers by position, so the parameter names below are ignored.
        ' Only the order of the two AddWithValue calls decides which bound is which.
        SQL = "select kindno,promoname,promono,left(vtime,10) tvtime,sum(money) tmoney,count(*) tqty,sum(credit+bonus) total from refillcoins where (kindno='H' or kindno='G') and vtime>=? and vtime<=? group by left(vtime,10),kindno,promono"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bYYMMDD", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@eYYMMDD", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader()

        While Pcrs.Read
            Application.DoEvents()
            ' Each grid row shows its total in the issued column for kind G or the returned column
            ' for kind H, never both.
            issuedTotal = 0 : returnedTotal = 0
            Select Case Pcrs("kindno")
                Case "G"
                    issuedTotal = Pcrs("total")
                    returnedTotal = 0
                    Select Case Pcrs("promono")
                        Case "C01"
                            ' Only C01 and C11 count as cards out. C04 and C14 show in the grid
                            ' but add to no total.
                            cardout.Text = Val(cardout.Text) + Pcrs("total")
                            qty.Text = Val(qty.Text) - Pcrs("tqty")
                        Case "C11"
                            cardout.Text = Val(cardout.Text) + Pcrs("total")
                            qty.Text = Val(qty.Text) - Pcrs("tqty")
                        Case "C04"
                        Case "C14"
                    End Select
                Case "H"
                    issuedTotal = 0
                    returnedTotal = Pcrs("total")
                    Select Case Pcrs("promono")
                        Case "C02"
                            cardin.Text = Val(cardin.Text) + Pcrs("total")
                            ' qty is cards returned by C02 minus cards issued by C01 or C11. For
                            ' example, 5 returned and 3 issued give 2. C03 adds to cardin but does
                            ' not change qty.
                            qty.Text = Val(qty.Text) + Pcrs("tqty")
                        Case "C03"
                            cardin.Text = Val(cardin.Text) + Pcrs("total")
                        Case Else

                    End Select
            End Select
            ' Columns are day, issued, returned, row count, promono joined with promoname, and
            ' kind.
            Grid1.Rows.Add(Pcrs("tvtime"), issuedTotal, returnedTotal, Pcrs("tqty"), Pcrs("promono") & Pcrs("promoname"), Pcrs("kindno"))


        End While
        Finally
            ' Closing here, even when the query throws, puts pConn back in the closed state, so
            ' the next click passes the check at the top.
            If Pcrs IsNot Nothing Then Pcrs.Close()
            pConn.Close()
        End Try
    End Sub
End Class
