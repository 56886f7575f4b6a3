' Reports coin and ticket turnover for each hour of the day over a chosen date range, optionally
' narrowed to one machine, serial or coin slot. On load the form fills today's date, picks the UI
' culture, reads the unit price and points from the system table, lists the machines and lays out
' 24 hourly rows. The three pickers cascade: the machine pick fills the serial list, and the
' serial pick fills the coin slot list. Each pick rebuilds the shared All_Mach SQL fragment that
' the query button splices in ahead of its date tests. The query fills four hourly columns from
' summary tables, totals them and prices each hour, and a second button copies the grid into a new
' Excel workbook.
Imports ALDERIX.setsystem
Imports System.IO.File

Imports System.Threading
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.Interaction

Public Class turnovertime
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR, newViPIDSTR2 As String
    Dim sReaderList As String
    Dim ReaderCount As Int32
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID As String
    Dim LogTime As String
    Dim LogDay As String
    ''' <summary>
    ''' Machine number from the machine pick, kept so the serial and coin slot pickers can query by
    ''' it; the coin slot pick also needs Mach_ser from the serial pick, so picks must go machine,
    ''' then serial, then coin slot.
    ''' </summary>
    Dim Mach_no As String
    Dim Mach_ser As String
    Dim Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim rs, rs1, rs2 As Odbc.OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim PCOINStr As String
    ''' <summary>
    ''' Shared by every handler: each opens a fresh connection into it and closes it when done, so
    ''' its Open state tells the handlers a query is under way.
    ''' </summary>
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
    Dim RM As System.Resources.ResourceManager
    Dim CI As CultureInfo
    Dim IsueLogDay As String
    Dim Foreign, Cgift, Cmsg As Integer
    ''' <summary>
    ''' Query range as year-month-day text, rebuilt from the six date boxes; the hourly queries
    ''' compare vdate with them directly, and the transreport query appends a time of day.
    ''' </summary>
    Dim bYYMMDD, eYYMMDD As String
    ''' <summary>
    ''' SQL fragment placed right after WHERE in the four hourly queries: empty for no filter,
    ''' otherwise a condition ending in "and" such as "(mach_no='A1' ) and", so the date tests can
    ''' follow it.
    ''' </summary>
    Dim All_Mach As String
    Dim Mach_N, Mach_X As String

    Private Sub turnovertime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Str puts a leading space before positive numbers, so Trim removes it and Right("00" &
        ' ..., 2) zero-pads, e.g. hour 7 gives "07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        ' Both ends of the range start at today, so a query made without edits covers just the
        ' current day.
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text


        All_Mach = ""
        RM = New System.Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly)
        ' The area code picks the UI culture, and any unknown code falls back to zh-TW; it is set
        ' on the current thread so later resource lookups use it.
        Select Case userlogin.Area_Loca
            Case "T" : CI = New CultureInfo("zh-TW")
            Case "C" : CI = New CultureInfo("zh-CN")
            Case "V" : CI = New CultureInfo("vi")
            Case "E" : CI = New CultureInfo("en-US")
            Case Else : CI = New CultureInfo("zh-TW")
        End Select
        Thread.CurrentThread.CurrentUICulture = CI
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str


        ' PConn is opened only for setup and closed again below, leaving it closed so the busy
        ' checks in the handlers pass.
        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        ' The defaults stand only if the system table returns no row; later math reads these boxes
        ' back with Val.
        UNPoint.Text = 1 : UNPrice.Text = 5 '預設值
        SQL = "select * from system"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            UNPrice.Text = Pcrs("coinvalue")
            UNPoint.Text = Pcrs("creditvalue")
        End If
        Pcrs.Close()

        ' One item per machno as "machno-machine"; the blank first item lets the user pick no
        ' machine, which clears the filter.
        SQL = "select machno,machine from machcurr group by machno"
        pConnCom = New Odbc.OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        machdata.Items.Add("")
        While Pcrs.Read
            machdata.Items.Add(Pcrs("machno") & "-" & Pcrs("machine"))
        End While
        Pcrs.Close()

        PConn.Close()

        Dim slot As Integer, hh As String
        Grid1.Rows.Clear()
        ' There are 24 rows and each row index equals its hour; the query button relies on this
        ' when it uses Val of the hour text as a row index.
        For slot = 0 To 23
            hh = Microsoft.VisualBasic.Right("00" & Trim(Str(slot)), 2)
            Grid1.Rows.Add(hh & ":00 ~ " & hh & ":59", 0, 0, 0, 0)
        Next

    End Sub

    ''' <summary>
    ''' Runs the turnover query for the date range and the current All_Mach filter, fills the hourly
    ''' grid and the summary boxes, then prices each hour.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Dim slot, hh, data As String
        Dim i As Integer
        Dim j As Integer
        Dim car As String = ""
        Dim data1 As String = ""
        Dim newInsertcode As String = ""

        ' A second click arriving through DoEvents while the loops below run finds the connection
        ' open and returns, so totals are not reset mid-run.
        If PConn.State = ConnectionState.Open Then : Exit Sub
        Else
            ' Normalises the typed date parts, e.g. month "3" becomes "03"; Val also drops stray
            ' text from the year.
            byy.Text = Trim(Str(Val(byy.Text))) : bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2) : bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
            eyy.Text = Trim(Str(Val(eyy.Text))) : emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2) : edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
            bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text : eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
            elecoin.Text = 0 : elebonus.Text = 0 : total.Text = 0 : realcoin.Text = 0 : eleticket.Text = 0 : realticket.Text = 0 : AMOUNT.Text = 0
            ' The grid is rebuilt with zeros so hours with no result rows still show 0.
            Grid1.Rows.Clear()
            For i = 0 To 23
                hh = Microsoft.VisualBasic.Right("00" & Trim(Str(i)), 2)
                Grid1.Rows.Add(hh & ":00 ~ " & hh & ":59", 0, 0, 0, 0)
            Next
            PConn = New Odbc.OdbcConnection(PCOINStr)
            Try
            PConn.Open()
            ' Re-reads the system values, replacing whatever the price and point boxes held before
            ' the range-specific ratio below.
            SQL = "select * from system"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                UNPrice.Text = Pcrs("coinvalue")
                UNPoint.Text = Pcrs("creditvalue")
            End If
            Pcrs.Close()
            ' Points value is derived as money per credit over the range, e.g. tmoney 1000 and
            ' total 3000 give 0.33; a null or zero total keeps the system value.
            SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>=? and vtime<=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@bvtime", bYYMMDD & " 00:00:00")
            ' As text, "24:00:00" sorts after every real time of the end day, so the upper bound
            ' takes in that whole day.
            pConnCom.Parameters.AddWithValue("@evtime", eYYMMDD & " 24:00:00")
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                If Not IsDBNull(Pcrs("total")) Then
                    If Pcrs("total") <> 0 Then
                        UNPoint.Text = Math.Round(Pcrs("tmoney") / Pcrs("total"), 2)
                    End If
                End If
            End If
            Pcrs.Close()
            ' Rows are grouped by the first two characters of vtime, so vtime must begin with a
            ' two-digit hour; "09" gives Val 9 and lands in row 9.
            SQL = "select left(vtime,2) svtime,sum(qty) tqty,sum(lastbonus) tbonus from subelecoins where " & All_Mach & " vdate>=? and vdate<=? group by left(vtime,2)"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                ' DoEvents keeps the window responsive during long reads but lets other clicks in,
                ' which is why every handler checks PConn first.
                Application.DoEvents()
                data = Pcrs("svtime") & ":00 ~ " & Pcrs("svtime") & ":59"
                ' Cell 1 holds electronic coins plus bonus for that hour, and AMOUNT adds them at
                ' the points value, e.g. 4 coins, 1 bonus and points 0.5 add 2.5.
                Grid1.Rows(Val(Pcrs("svtime"))).Cells(1).Value = Pcrs("tqty") + Pcrs("tbonus")
                elecoin.Text = CStr(Val(elecoin.Text) + Pcrs("tqty"))
                elebonus.Text = CStr(Val(elebonus.Text) + Pcrs("tbonus"))
                total.Text = CStr(Val(total.Text) + Pcrs("tqty") + Pcrs("tbonus"))
                AMOUNT.Text = CStr(Val(AMOUNT.Text) + (Pcrs("tqty") + Pcrs("tbonus")) * Val(UNPoint.Text))
            End While
            Pcrs.Close()
            ' Physical coins go to cell 2 and are priced at UNPrice, e.g. 10 coins at 5 add 50 to
            ' AMOUNT.
            SQL = "select left(vtime,2)  svtime,sum(qty) tqty from subrealcoins where " & All_Mach & " vdate>=? and vdate<=? group by left(vtime,2)"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                Application.DoEvents()
                Grid1.Rows(Val(Pcrs("svtime"))).Cells(2).Value = Pcrs("tqty")
                realcoin.Text = CStr(Val(realcoin.Text) + Pcrs("tqty"))
                AMOUNT.Text = CStr(Val(AMOUNT.Text) + Pcrs("tqty") * Val(UNPrice.Text))
            End While
            Pcrs.Close()
            ' Restates the total as electronic coins plus bonus from the two boxes, which equals
            ' the running sum built in the first loop.
            total.Text = Val(elecoin.Text) + Val(elebonus.Text)
            ' Ticket counts fill cells 3 and 4 and their boxes but are not added to AMOUNT.
            SQL = "select left(vtime,2)  svtime,sum(qty) tqty from subeleticket where " & All_Mach & " vdate>=? and vdate<=? group by left(vtime,2)"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                Application.DoEvents()
                Grid1.Rows(Val(Pcrs("svtime"))).Cells(3).Value = Pcrs("tqty")
                eleticket.Text = CStr(Val(eleticket.Text) + Pcrs("tqty"))
            End While
            Pcrs.Close()

            SQL = "select left(vtime,2)  svtime,sum(qty) tqty from subrealticket where " & All_Mach & " vdate>=? and vdate<=? group by left(vtime,2)"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@bdate", bYYMMDD)
            pConnCom.Parameters.AddWithValue("@edate", eYYMMDD)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                Application.DoEvents()
                Grid1.Rows(Val(Pcrs("svtime"))).Cells(4).Value = Pcrs("tqty")
                realticket.Text = CStr(Val(realticket.Text) + Pcrs("tqty"))
            End While
            Pcrs.Close()
            Finally
            PConn.Close()
            End Try
            ' Cell 5 prices each hour as cell 1 times UNPoint plus cell 2 times UNPrice, e.g. 5 at
            ' 0.5 plus 10 at 5 gives 52.5, so column 5 sums to AMOUNT.
            For j = 0 To Grid1.Rows.Count - 1
                Grid1.Rows(j).Cells(5).Value = Val(Grid1.Rows(j).Cells(1).Value) * Val(UNPoint.Text) + Val(Grid1.Rows(j).Cells(2).Value) * Val(UNPrice.Text)
            Next
            MsgBox("查詢完成", , "End")
        End If
    End Sub

    Private Sub machdata_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles machdata.SelectedIndexChanged
        ' An open PConn means a query is still reading (DoEvents lets this pick through), so the
        ' pick returns rather than replacing its connection, reader and filter; the same in the
        ' serial and coin slot pickers.
        If PConn.State = ConnectionState.Open Then Exit Sub
        ' The serial and coin slot lists depend on the machine, so both are cleared; the serial
        ' list gets a blank first item for "no serial".
        coinno.Items.Clear()
        coinno.Text = ""
        machser.Items.Clear()
        machser.Text = ""
        machser.Items.Add("")
        If Mid(machdata.Text, 1, 1) = "" Then
            All_Mach = ""
            Mach_N = ""
        Else
            Mach_X = machdata.Text
            ' IndexOf is zero-based, so it equals the length of the prefix before the first dash,
            ' e.g. "12-Poker" gives 2 and Mid returns "12".
            Mach_N = Mid(machdata.Text, 1, Mach_X.IndexOf("-"))
            Mach_no = Mach_N
            All_Mach = "("
            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()
            ' Collects each non-empty mach_no under this machine into an OR list, doubling any
            ' quote so the value stays a SQL literal.
            SQL = "select machser,machno,mach_no from machcurr where machno=? and mach_no<>'' order  by machser"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no & "")
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                All_Mach = All_Mach & "mach_no='" & Microsoft.VisualBasic.Replace(Pcrs("mach_no") & "", "'", "''") & "' or "
            End While
            Pcrs.Close()
            ' Serial items are "machser-machno", and the serial pick reads the part before the
            ' first dash.
            SQL = "select machser,machno,mach_no from machcurr where machno=? group  by machser"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no & "")
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                machser.Items.Add(Pcrs("machser") & "-" & Pcrs("machno"))
            End While
            Pcrs.Close()
            PConn.Close()
            ' "(" plus one entry such as "(mach_no='A1' or " is already 17 characters, so more
            ' than 12 means at least one row was read; trimming the last three removes "or " and
            ' leaves "(mach_no='A1' ) and".
            If Len(All_Mach) > 12 Then
                All_Mach = Mid(All_Mach, 1, Len(All_Mach) - 3) & ") and"
            Else
                All_Mach = ""
            End If
        End If
    End Sub

    Private Sub machser_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles machser.SelectedIndexChanged
        If PConn.State = ConnectionState.Open Then Exit Sub
        coinno.Items.Clear()
        coinno.Text = ""
        coinno.Items.Add("")
        If Mid(machser.Text, 1, 1) = "" Then
            All_Mach = ""
            Mach_N = ""
        Else
            Mach_X = machser.Text
            Mach_N = Mid(machser.Text, 1, Mach_X.IndexOf("-"))
            Mach_ser = Mach_N
            All_Mach = "("
            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()
            ' Gathers the mach_no values for this machine and serial, using Mach_no kept from the
            ' machine pick.
            SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? order by machser"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no & "")
            pConnCom.Parameters.AddWithValue("@machser", Mach_ser & "")
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                All_Mach = All_Mach & "mach_no='" & Microsoft.VisualBasic.Replace(Pcrs("mach_no") & "", "'", "''") & "' or "
            End While
            Pcrs.Close()
            SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? group by coinno"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no & "")
            pConnCom.Parameters.AddWithValue("@machser", Mach_ser & "")
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                ' Coin slot items are "coinno-machser-mach_no", and the coin slot pick takes the
                ' part before the first dash as the coin number.
                coinno.Items.Add(Pcrs("coinno") & "-" & Pcrs("machser") & "-" & Pcrs("mach_no"))
            End While
            Pcrs.Close()
            PConn.Close()
            If Len(All_Mach) > 12 Then
                All_Mach = Mid(All_Mach, 1, Len(All_Mach) - 3) & ") and"
            Else
                ' When no mach_no rows exist, the filter falls back to matching the machno and
                ' machser columns directly.
                All_Mach = "machno='" & Microsoft.VisualBasic.Replace(Mach_no & "", "'", "''") & "' and machser='" & Microsoft.VisualBasic.Replace(Mach_ser & "", "'", "''") & "' and"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Narrows the filter to the single mach_no for the picked coin slot, giving "(mach_no='x')
    ''' and"; a blank pick leaves the filter from the serial pick in place.
    ''' </summary>
    Private Sub mach_no_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles coinno.SelectedIndexChanged
        If PConn.State = ConnectionState.Open Then Exit Sub
        If Trim(coinno.Text) = "" Then : Else
            Mach_X = coinno.Text
            Mach_N = Mid(coinno.Text, 1, Mach_X.IndexOf("-"))
            Coin_NO = Mach_N
            All_Mach = "("
            PConn = New Odbc.OdbcConnection(PCOINStr)
            PConn.Open()
            SQL = "select * from machcurr where machno=? and machser=? and coinno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@machno", Mach_no & "")
            pConnCom.Parameters.AddWithValue("@machser", Mach_ser & "")
            pConnCom.Parameters.AddWithValue("@coinno", Coin_NO & "")
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                All_Mach = All_Mach & "mach_no='" & Microsoft.VisualBasic.Replace(Pcrs("mach_no") & "", "'", "''") & "') and"
            End If
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Label6_Click(sender As System.Object, e As System.EventArgs) Handles eleticket.Click

    End Sub

    Private Sub realcoin_Click(sender As System.Object, e As System.EventArgs) Handles realcoin.Click

    End Sub

    ''' <summary>
    ''' Copies the grid's headers and cells into a new, visible Excel workbook through late-bound
    ''' automation.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        On Error GoTo cmdErr
        Dim App, FSO, MySheet As Object
        Dim myI, myJ As Integer
        ' Setting Saved to True marks the new workbook as unchanged, so closing it does not prompt
        ' to save.
        App = CreateObject("excel.application")
        With App
            .Visible = True
            .workbooks.Add()
            .ActiveWorkbook.Saved = True
            '調整A欄的欄寬及對齊方式
            .Sheets(1).Select()
            ' Columns A to G get text format "@" so cell values are kept as entered; columns A to
            ' D share one alignment code and E to G another.
            .Columns("A").Select()
            .selection.columnwidth = 10
            .selection.HorizontalAlignment = -4131
            .selection.NumberFormatLocal = "@"
            '調整B欄的欄寬及對齊方式
            .Columns("B").Select()
            .selection.columnwidth = 20
            .selection.HorizontalAlignment = -4131
            .selection.NumberFormatLocal = "@"
            '調整C欄的欄寬及對齊方式
            .Columns("C").Select()
            .selection.columnwidth = 10
            .selection.HorizontalAlignment = -4131
            .selection.NumberFormatLocal = "@"
            '調整D欄的欄寬及對齊方式
            .Columns("D").Select()
            .selection.HorizontalAlignment = -4131
            .selection.columnwidth = 30
            .selection.NumberFormatLocal = "@"
            '調整E欄的欄寬及對齊方式
            .Columns("E").Select()
            .selection.HorizontalAlignment = -4152
            .selection.columnwidth = 10
            .selection.NumberFormatLocal = "@"
            '調整F欄的欄寬及對齊方式
            .Columns("F").Select()
            .selection.HorizontalAlignment = -4152
            .selection.columnwidth = 10
            .selection.NumberFormatLocal = "@"
            '調整G欄的欄寬及對齊方式
            .Columns("G").Select()
            .selection.HorizontalAlignment = -4152
            .selection.columnwidth = 10
            .selection.NumberFormatLocal = "@"
            ' Excel cells are 1-based and the grid is 0-based, so headers go to row 1 and grid row
            ' i to row i + 2.
            For myJ = 0 To Grid1.ColumnCount - 1
                .Cells(1, myJ + 1).Value = Grid1.Columns(myJ).HeaderText
            Next
            For myI = 0 To Grid1.Rows.Count - 1
                For myJ = 0 To Grid1.ColumnCount - 1
                    .Cells(myI + 2, myJ + 1).Value = Grid1.Rows(myI).Cells(myJ).Value
                Next
            Next
        End With
        Exit Sub

' Any error above jumps here and shows its description and number; Excel stays open with whatever
' was written so far.
cmdErr:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub
End Class
