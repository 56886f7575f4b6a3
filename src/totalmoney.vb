' Reports takings per machine for a date range chosen on the form. The load handler sets both date
' ranges to today, picks the UI culture and copies connection strings from userlogin. button1
' opens the PCOINStr database and works out a value per coin and per point. It then merges
' electronic credit from elecoins with physical coins from realcoins into ShowTable, one row per
' machine, and writes priced rows to Grid1. Button2_Click_1 copies whatever Grid1 holds into a new
' Excel sheet, so a query must run first. While PConn is open, a new query cannot start.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Resources
Imports System.Reflection

''' <summary>
''' The Load handler and the button handlers share the dates, connection strings and the ShowTable
''' buffer through these form-level fields.
''' </summary>
Public Class totalmoney
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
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
    Dim rs As OdbcDataReader
    Dim rs1 As OdbcDataReader
    Dim rs2 As OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim PCOINStr As String
    ''' <summary>
    ''' Connection to the PCOINStr database. Both query handlers exit at once if it is open, so a
    ''' click that arrives through Application.DoEvents during a running query is ignored.
    ''' </summary>
    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    Dim VIPCARDStr As String
    Dim VIPConn As New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader
    Dim MDBStr As String
    Dim MDBConn As New System.Data.OleDb.OleDbConnection 'OleDbConnection
    Dim MDBCom As System.Data.OleDb.OleDbCommand	 'OleDbCommand 
    Dim Mrs As System.Data.OleDb.OleDbDataReader	 'OleDbDataReader 
    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo
    Dim IsueLogDay As String
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    ''' <summary>
    ''' Start and end of the range as year-month-day strings. They are rebuilt from the six date
    ''' boxes on every click, so edits to the boxes apply to the next query.
    ''' </summary>
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim All_Mach As String
    ''' <summary>
    ''' Work table for button1: column 0 is machine number, 1 is serial (blank unless listok is
    ''' checked), 2 is machine name, 3 is electronic credit plus bonus and 4 is physical coin count.
    ''' Column 5 is blanked but never filled. Only rows 0 to 2000 are cleared before each query.
    ''' </summary>
    Dim ShowTable(20000, 6) As String

    Private Sub totalmoney_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pads each part to two digits by putting "00" in front and keeping the rightmost two
        ' characters, so hour 7 becomes "07". LogDay and the date boxes use the same trick.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(DateAndTime.Year(DateAndTime.Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(DateAndTime.Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(DateAndTime.Today))), 2)
        eyy.Text = Trim(Str(DateAndTime.Year(DateAndTime.Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(DateAndTime.Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(DateAndTime.Today))), 2)
        byy.Text = Trim(Str(DateAndTime.Year(DateAndTime.Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Month(DateAndTime.Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(DateAndTime.Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        RM = New ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly)
        ' Area_Loca chooses the UI culture, and any unlisted code falls back to zh-TW. Setting
        ' CurrentUICulture makes resource lookups through RM follow that choice.
        Select Case userlogin.Area_Loca
            Case "T"
                CI = New CultureInfo("zh-TW")
            Case "C"
                CI = New CultureInfo("zh-CN")
            Case "V"
                CI = New CultureInfo("vi")
            Case "E"
                CI = New CultureInfo("en-US")
            Case Else
                CI = New CultureInfo("zh-TW")
        End Select
        System.Threading.Thread.CurrentThread.CurrentUICulture = CI
        Mach_no = ""
        Mach_ser = ""
        Coin_NO = ""
        ' Connection strings are read from userlogin, so it must be filled before this form loads.
        ' Only PCOINStr is opened by the code here.
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

    End Sub

    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Tidies typed dates before use. Val turns a non-numeric year into 0, and month and day
        ' are padded so "3" becomes "03".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        ' The read loops add onto the current label text through Val, so every total must restart
        ' at zero here.
        elecoin.Text = 0
        bonusCoin.Text = 0
        realcoin.Text = 0
        total.Text = 0
        amount.Text = 0
        Dim i, j As Integer
        i = 0
        j = 0
        For s As Integer = 0 To 2000
            ShowTable(s, 0) = ""
            ShowTable(s, 1) = ""
            ShowTable(s, 2) = ""
            ShowTable(s, 3) = ""
            ShowTable(s, 4) = ""
            ShowTable(s, 5) = ""
        Next
        Grid1.Rows.Clear()
        ' A new connection is made for each query. Finally closes it even if a query throws, and
        ' in that case the completion message below is skipped.
        PConn = New OdbcConnection(PCOINStr)
        Try
        PConn.Open()
        SQL = "select * from system"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        ' UNPrice is the value of one physical coin and UNPoint the value of one credit point,
        ' both taken from the first row of system.
        If Pcrs.Read Then
            UNPrice.Text = Trim(Str(Pcrs.Item("coinvalue")))
            UNPoint.Text = Trim(Str(Pcrs.Item("creditvalue")))
        End If
        Pcrs.Close()
        ' UNPoint is then replaced by the average for the period: money taken divided by credit
        ' plus bonus sold, rounded to two places. For example, 5000 over 12000 gives 0.42. If the
        ' sum is null or zero, the system value stays.
        SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>=? and vtime<=?"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@btime", bYYMMDD & " 00:00:00")
        ' The start uses 00:00:00 and the end uses 24:00:00 of the end day, so the whole last day
        ' falls inside the range.
        pConnCom.Parameters.AddWithValue("@etime", eYYMMDD & " 24:00:00")
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            If Not IsDBNull(Pcrs.Item("total")) Then
                If Pcrs.Item("total") <> 0 Then
                    UNPoint.Text = Trim(Str(Math.Round(Pcrs.Item("tmoney") / Pcrs.Item("total"), 2)))
                End If
            End If
        End If
        Pcrs.Close()
        ' With listok checked, rows are split by serial as well as machine number; otherwise there
        ' is one row per machine number.
        If listok.Checked Then
            SQL = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus from elecoins where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"
        Else
            SQL = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus from elecoins where  machno<>''  and vdate>=? and vdate<=? group by machno"
        End If
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        ' i and j go up together in this loop. Afterwards both equal the number of electronic
        ' rows: i limits the search below and j marks where new rows are added.
        While Pcrs.Read
            Application.DoEvents()
            elecoin.Text = Val(elecoin.Text) + Pcrs.Item("credit")
            bonusCoin.Text = Val(bonusCoin.Text) + Pcrs.Item("bonus")
            total.Text = Val(elecoin.Text) + Val(bonusCoin.Text)
            j = j + 1
            ShowTable(i, 0) = Pcrs.Item("machno")
            If Not listok.Checked Then
                ShowTable(i, 1) = ""
            Else
                ShowTable(i, 1) = Pcrs.Item("machser")
            End If
            ShowTable(i, 2) = Pcrs.Item("machine")
            ShowTable(i, 3) = Trim(Str(Pcrs.Item("credit") + Pcrs.Item("bonus")))
            ' The coin count starts at 0 and is filled only if realcoins has a matching machine.
            ShowTable(i, 4) = 0
            i = i + 1
        End While
        Pcrs.Close()
        If listok.Checked Then
            SQL = "select machno,machser,machine,sum(qty) credit from realcoins where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"
        Else
            SQL = "select machno,machser,machine,sum(qty) credit from realcoins where  machno<>''  and vdate>=? and vdate<=? group by machno"
        End If
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            realcoin.Text = Val(realcoin.Text) + Pcrs.Item("credit")
            Dim find As Boolean = False
            ' Searches only the electronic rows (0 to i-1). A machine that appears only in
            ' realcoins is added at j with zero credit, so each key ends up with one row.
            For lc1 As Integer = 0 To i - 1
                If Not listok.Checked Then
                    If ShowTable(lc1, 0) = Pcrs.Item("machno") Then
                        ShowTable(lc1, 4) = Pcrs.Item("credit")
                        find = True
                        Exit For
                    End If
                Else
                    If ShowTable(lc1, 0) = Pcrs.Item("machno") And ShowTable(lc1, 1) = Pcrs.Item("machser") Then
                        ShowTable(lc1, 4) = Pcrs.Item("credit")
                        find = True
                        Exit For
                    End If
                End If
            Next
            If find = False Then
                ShowTable(j, 0) = Pcrs.Item("machno")
                If Not listok.Checked Then
                    ShowTable(j, 1) = ""
                Else
                    ShowTable(j, 1) = Pcrs.Item("machser")
                End If
                ShowTable(j, 2) = Pcrs.Item("machine")
                ShowTable(j, 3) = 0
                ShowTable(j, 4) = Pcrs.Item("credit")
                j = j + 1
            End If
        End While
        Pcrs.Close()
        For lc1 As Integer = 0 To j - 1
            If ShowTable(lc1, 0) <> "" Then
                ' A row's value is points times UNPoint plus coins times UNPrice. For example, 100
                ' points at 0.42 and 20 coins at 10 give 42 + 200 = 242. The last column joins
                ' number and serial to make the sort key.
                Grid1.Rows.Add(ShowTable(lc1, 0), ShowTable(lc1, 1), ShowTable(lc1, 2), ShowTable(lc1, 3), ShowTable(lc1, 4), Val(ShowTable(lc1, 3)) * Val(UNPoint.Text) + Val(ShowTable(lc1, 4)) * Val(UNPrice.Text), ShowTable(lc1, 0) & "-" & ShowTable(lc1, 1))
                ' amount adds up the same value as the row's sixth column, so it matches the sum
                ' of that column in the grid.
                amount.Text = Trim(Str(Val(amount.Text) + Val(ShowTable(lc1, 3)) * Val(UNPoint.Text) + Val(ShowTable(lc1, 4)) * Val(UNPrice.Text)))
            End If
        Next
        If Grid1.Rows.Count <> 0 Then
            ' The key is text, so the sort is alphabetical: machine "10" comes before "9".
            Grid1.Sort(Grid1.Columns(6), System.ComponentModel.ListSortDirection.Ascending)
        End If
        Finally
            PConn.Close()
        End Try
        MsgBox("查詢完成", MsgBoxStyle.OkOnly, "End")

    End Sub

    ''' <summary>
    ''' Lists physical coins only, per machine and serial, with no electronic merge and no pricing.
    ''' Column 3 becomes the coin count, column 4 is left blank and column 5 repeats the count.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Grid1.Columns(3).HeaderText = "投幣枚數"
        Grid1.Columns(4).HeaderText = ""
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        realcoin.Text = 0
        Grid1.Rows.Clear()
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        SQL = "select machno,machser,machine,sum(qty) credit from realcoins where  machno<>''  and vdate>=? and vdate<=? group by machno,machser"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            realcoin.Text = Val(realcoin.Text) + Pcrs.Item("credit")
            Grid1.Rows.Add(Pcrs.Item("machno"), Pcrs.Item("machser"), Pcrs.Item("machine"), Pcrs.Item("credit"), "", Pcrs.Item("credit"))

        End While
        Pcrs.Close()
        PConn.Close()
        MsgBox("查詢完成", MsgBoxStyle.OkOnly, "End")
    End Sub

    ''' <summary>
    ''' Uses Excel through late-bound COM, so no interop reference is needed. Any error jumps to
    ''' EXCELERR1, and the Excel window that was opened stays open.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'EXCEL建立
        On Error GoTo EXCELERR1

        Dim excel, sheet



        excel = CreateObject("excel.application")
        excel.Visible = True

        excel.Workbooks.Add()
        excel.ActiveWorkbook.Saved = True


        ' Columns A to G get the text format "@", so values such as machine numbers keep leading
        ' zeros. A to D share one alignment value and E to G another.
        excel.Sheets(1).Select()
        excel.Columns("A").Select()
        excel.Selection.columnwidth = 10
        excel.Selection.HorizontalAlignment = "-4131"
        excel.Selection.NumberFormatLocal = "@"

        excel.Columns("B").Select()
        excel.Selection.columnwidth = 20
        excel.Selection.HorizontalAlignment = "-4131"
        excel.Selection.NumberFormatLocal = "@"
        excel.Columns("C").Select()
        excel.Selection.columnwidth = 10
        excel.Selection.HorizontalAlignment = "-4131"
        excel.Selection.NumberFormatLocal = "@"

        excel.Columns("D").Select()
        excel.Selection.HorizontalAlignment = "-4131"
        excel.Selection.columnwidth = 30
        excel.Selection.NumberFormatLocal = "@"


        excel.Columns("E").Select()
        excel.Selection.HorizontalAlignment = "-4152"
        excel.Selection.columnwidth = 10
        excel.Selection.NumberFormatLocal = "@"

        excel.Columns("F").Select()
        excel.Selection.HorizontalAlignment = "-4152"
        excel.Selection.columnwidth = 10
        excel.Selection.NumberFormatLocal = "@"

        excel.Columns("G").Select()
        excel.Selection.HorizontalAlignment = "-4152"
        excel.Selection.columnwidth = 10
        excel.Selection.NumberFormatLocal = "@"

        ' Row 1 holds the grid headers and grid row j goes to sheet row j+2. Excel counts from 1,
        ' hence the +1 on columns.
        For i = 0 To Grid1.ColumnCount - 1
            excel.Cells(1, i + 1).Value = Grid1.Columns(i).HeaderText
        Next i

        For j = 0 To Grid1.Rows.Count - 1
            For k = 0 To Grid1.ColumnCount - 1
                excel.Cells(j + 2, k + 1).Value = Grid1.Rows(j).Cells(k).Value
            Next k
        Next j
        Exit Sub
' Shows the error text with its number in the title, then returns without closing Excel.
EXCELERR1:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
        Exit Sub


    End Sub
End Class
