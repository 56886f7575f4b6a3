' Builds a per-machine report of coin and ticket totals for a date range and shows it in Grid1,
' with an optional export of the grid to Excel. Load fills the default dates, the UI culture, the
' connection strings taken from userlogin, Workmon and the machine list. The three selection
' handlers cascade from machdata to machser to coinno: each narrows the filter and rebuilds
' SQL1-SQL4 and SQLArgs, and button1_Click runs those queries. When no machine is chosen,
' button1_Click builds the queries itself. It merges the four result sets into ShowTable by the
' row label in column 0, then derives net and rate values for each row and fills the grid. The
' selections share Mach_no, Mach_ser, Coin_NO and the date strings, so a machine must be picked
' before a serial, and a serial before a coin.
Imports System.Data.Odbc
Imports com.Micromedia.WINCE.EZComPort
Imports System.Data.OleDb
Imports System.Threading
Imports System.Globalization


Public Class hubcoinrate
    Dim RF_ST As Boolean
    Dim ViPIDSTR As String
    Dim DataChecksum As Double
    Dim SelKind As Integer
    Dim ResData As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim Tickcost As Double
    ''' <summary>
    ''' Recomputed for each grid row in button1_Click as a percentage rounded to two places; it is
    ''' left at 0 when that row has no coin total to divide by.
    ''' </summary>
    Dim rate As Double

    Dim sReaderList As String
    Dim ReaderCount As Integer
    Dim sReaderGroup As String
    Dim RFcbReader As String
    Dim codeB As String
    ''' <summary>
    ''' SQL1-SQL4 each return machno, machser, machine, a summed credit and mach_no, and only SQL1
    ''' also returns a summed bonus. button1_Click runs them in order and stores their credits in
    ''' ShowTable columns 2 to 5.
    ''' </summary>
    Dim SQL1 As String
    Dim SQL2 As String
    Dim SQL3 As String
    Dim SQL4 As String
    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID As String
    Dim LogTime, LogDay As String
    Dim Mach_no As String
    Dim Mach_ser As String
    Dim Coin_NO As String
    Dim OpertorKind As String
    ''' <summary>
    ''' Scratch text for the one-off lookups; SQL1-SQL4 keep the report queries separate so a lookup
    ''' never overwrites them.
    ''' </summary>
    Dim SQL As String
    ''' <summary>
    ''' rs reads machcurr lookups while Pcrs is still open on the same connection inside the report
    ''' loops.
    ''' </summary>
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim WinGiftStr As String
    ''' <summary>
    ''' Opened and closed around each use against the WinGiftStr database, which holds the logstore,
    ''' balance and machine tables.
    ''' </summary>
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim PCOINStr As String
    ''' <summary>
    ''' Recreated for each use against PCOINStr; button1_Click checks its State to refuse a second
    ''' run while a report is still reading.
    ''' </summary>
    Dim PConn As New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim VIPCARDStr As String
    Dim VIPConn As New OdbcConnection
    Dim VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader

    Dim MDBStr As String
    Dim MDBConn As New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    Dim MISConn As New OdbcConnection
    Dim MISConnCom As OdbcCommand
    Dim MIsStr As String
    ''' <summary>
    ''' A four-digit year followed by a two-digit month, with no separator; balance rows whose date
    ''' equals it are skipped when the ticket value is looked up.
    ''' </summary>
    Dim Workmon As String
    Dim RM As Resources.ResourceManager '多國語言
    Dim CI As CultureInfo            '多國語言
    Dim IsueLogDay As String             '發行代幣日誌表之 Day
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    ''' <summary>
    ''' Begin and end dates as year-month-day text with dashes; they are rebuilt from the six date
    ''' boxes on every report run.
    ''' </summary>
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim All_Mach As String
    Dim Mach_N As String
    ''' <summary>
    ''' Mach_X holds a combo entry and Mach_N the text before its first dash. For "12-ABC", IndexOf
    ''' gives 2, so Mid(..., 1, 2) yields "12". Entries added by these handlers are built with a
    ''' dash, so a prefix is found.
    ''' </summary>
    Dim Mach_X As String
    ''' <summary>
    ''' Rows 0 to 20000 and columns 0 to 12, stored as strings. Column 0 is the label used to merge
    ''' rows, 1 is machine, 2 to 5 are the four query totals, and 6 to 9 start at 0.
    ''' </summary>
    Dim ShowTable(20000, 12) As String
    ''' <summary>
    ''' Positional values for the "?" marks in SQL1-SQL4, in placeholder order. The last two are the
    ''' begin and end dates.
    ''' </summary>
    Dim SQLArgs() As Object = New Object() {}

    Private Sub hubcoinrate_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each part is zero-padded by taking the right two characters of "00" plus the number, so
        ' hour 9, minute 5, second 7 become "09:05:07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Both the begin and end boxes default to today, so a first report with no edits covers a
        ' single day.
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        RM = New Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly) '多國語言
        ' The Area_Loca letter picks the culture for resource lookups on this thread; any letter
        ' not listed falls back to zh-TW.
        Select Case userlogin.Area_Loca  '多國語言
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
        Threading.Thread.CurrentThread.CurrentUICulture = CI
        '=========================================================
        Mach_no = ""
        Mach_ser = ""
        Coin_NO = ""
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        ' Today's year and month are the default, replaced below if the branch has a logstore row.
        Workmon = Trim(Str(Year(Today))) + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = NewCommand(SQL, WinConn, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        ' Only the first logstore row for Branch_NO is read; its workmon date is reduced to year
        ' plus two-digit month.
        If rs.Read Then
            Workmon = Trim(Str(Year(rs.Item("workmon")))) + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs.Item("workmon")))), 2)
        End If
        rs.Close()
        WinConn.Close()
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        ' Grouping by machno gives one entry per machno. The blank first item lets the user select
        ' "no machine", which button1_Click treats as all machines.
        SQL = "select machno,machine from machcurr group by machno"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        machdata.Items.Add("")
        Do While Pcrs.Read
            ' Entries read "machno-machine"; the selection handler keeps only the text before the
            ' first dash.
            machdata.Items.Add(Pcrs.Item("machno") & "-" & Pcrs.Item("machine"))
        Loop
        Pcrs.Close()
        PConn.Close()

    End Sub

    ''' <summary>
    ''' Picking a machine clears the serial and coin lists so stale choices from another machine
    ''' cannot remain. The blank entry leaves SQL1-SQL4 untouched, because button1_Click rebuilds
    ''' them whenever machdata is empty.
    ''' </summary>
    Private Sub machdata_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles machdata.SelectedIndexChanged

        coinno.Items.Clear()
        coinno.Text = ""
        machser.Items.Clear()
        machser.Text = ""
        machser.Items.Add("")
        ' The first character of the text is empty only when the whole text is empty, which is the
        ' blank entry.
        If Mid(machdata.Text, 1, 1) = "" Then
            All_Mach = ""
            Mach_N = ""
        Else
            Mach_X = machdata.Text
            Mach_N = Mid(machdata.Text, 1, Mach_X.IndexOf("-"))
            Mach_no = Mach_N
            ' Groups by machno and machser, so each serial of the chosen machine becomes its own
            ' report row; three placeholders match the three SQLArgs below.
            SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno=? and vdate>=? and vdate<=? group by machno,machser"
            SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno=? and vdate>=? and vdate<=? group by machno,machser"
            SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno=? and vdate>=? and vdate<=? group by machno,machser"
            SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno=? and vdate>=? and vdate<=? group by machno,machser"
            SQLArgs = New Object() {Mach_no, bYYMMDD, eYYMMDD}

            ' Checking listok makes button1_Click label rows as machno-machser, which is the key
            ' these grouped queries produce.
            listok.Checked = True
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()
            ' Serial entries read "machser-machno", and the serial handler takes the part before
            ' the dash.
            SQL = "select machser,machno,mach_no from machcurr where machno=? group  by machser"
            pConnCom = NewCommand(SQL, PConn, Mach_no)
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                machser.Items.Add(Pcrs.Item("machser") & "-" & Pcrs.Item("machno"))
            Loop
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' This requires Mach_no from a machine selection made earlier. A blank serial entry keeps the
    ''' machine-level queries from the machdata handler.
    ''' </summary>
    Private Sub machser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles machser.SelectedIndexChanged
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
            ' Four placeholders, machno, machser and the two dates, grouped by mach_no so each
            ' mach_no under the serial is a row.
            SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno=?  and machser=? and vdate>=? and vdate<=? group by mach_no"
            SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno=?  and machser=? and vdate>=? and vdate<=? group by mach_no"
            SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno=?  and machser=? and vdate>=? and vdate<=? group by mach_no"
            SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno=?  and machser=? and vdate>=? and vdate<=? group by mach_no"
            SQLArgs = New Object() {Mach_no, Mach_ser, bYYMMDD, eYYMMDD}

            listok.Checked = True
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()
            ' Coin entries read "coinno-machser-mach_no", and the coin handler keeps only the
            ' coinno part.
            SQL = "select coinno,mach_no,machser from machcurr where machno=? and machser=? group by coinno"
            pConnCom = NewCommand(SQL, PConn, Mach_no, Mach_ser)
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                coinno.Items.Add(Pcrs.Item("coinno") & "-" & Pcrs.Item("machser") & "-" & Pcrs.Item("mach_no"))
            Loop
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Narrows the report to one coin slot. The machcurr row supplies the mach_no used as the third
    ''' filter. If no row matches, or the text is blank, the serial-level queries stay in force.
    ''' </summary>
    Private Sub mach_no_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coinno.SelectedIndexChanged
        If Trim(coinno.Text) <> "" Then
            Mach_X = coinno.Text
            Mach_N = Mid(coinno.Text, 1, Mach_X.IndexOf("-"))
            Coin_NO = Mach_N
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()
            SQL = "select * from machcurr where machno=? and machser=? and coinno=?"
            pConnCom = NewCommand(SQL, PConn, Mach_no, Mach_ser, Coin_NO)
            Pcrs = pConnCom.ExecuteReader
            If Pcrs.Read Then
                SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno=?  and machser=? and mach_no=? and vdate>=? and vdate<=? group by mach_no"
                SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno=?  and machser=? and mach_no=? and vdate>=? and vdate<=? group by mach_no"
                SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from eleticket where  machno=?  and machser=? and mach_no=? and vdate>=? and vdate<=? group by mach_no"
                SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realticket where  machno=?  and machser=? and mach_no=? and vdate>=? and vdate<=? group by mach_no"
                ' Five values, in the order of the five placeholders above. mach_no is copied out
                ' of the reader before it is closed.
                SQLArgs = New Object() {Mach_no, Mach_ser, Pcrs.Item("mach_no"), bYYMMDD, eYYMMDD}
            End If
            Pcrs.Close()
            PConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only digits (48-57), backspace (8) and '.' (46) pass. Any other key is replaced by Chr(0),
    ''' so the box ignores it.
    ''' </summary>
    Private Sub byy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles byy.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the begin-year box. button1_Click later pads this value to two digits.
    ''' </summary>
    Private Sub bmm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles bmm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub bdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles bdd.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Same filter for the end year. button1_Click runs the typed value through Val and Str, so any
    ''' leading zeros are dropped.
    ''' </summary>
    Private Sub eyy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles eyy.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub emm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles emm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub edd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edd.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Copies Grid1, headers included, into a new workbook in a visible Excel instance through late
    ''' binding. Any COM failure jumps to MyError and is shown with its number.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo MyError
        Dim RowId, ColumnId As Integer
        Dim excelApp As Object
        Dim excelBook As Object
        excelApp = CreateObject("excel.application")
        excelApp.Visible = True
        excelApp.workbooks.Add()
        ' Marking the new workbook as saved lets the user close Excel without a save prompt.
        excelApp.ActiveWorkbook.Saved = True
        excelApp.Sheets(1).Select()
        excelApp.Columns("A").Select()
        excelApp.selection.columnwidth = 10
        excelApp.selection.HorizontalAlignment = -4131
        ' Text format "@" keeps the values as written instead of letting Excel convert them.
        ' Columns after G keep Excel's defaults.
        excelApp.selection.NumberFormatLocal = "@"

        excelApp.Columns("B").Select()
        excelApp.selection.columnwidth = 25
        excelApp.selection.HorizontalAlignment = -4131
        excelApp.selection.NumberFormatLocal = "@"

        excelApp.Columns("C").Select()
        excelApp.selection.columnwidth = 10
        excelApp.selection.HorizontalAlignment = -4152
        excelApp.selection.NumberFormatLocal = "@"

        excelApp.Columns("D").Select()
        excelApp.selection.HorizontalAlignment = -4152
        excelApp.selection.columnwidth = 10
        excelApp.selection.NumberFormatLocal = "@"

        excelApp.Columns("E").Select()
        excelApp.selection.HorizontalAlignment = -4152
        excelApp.selection.columnwidth = 10
        excelApp.selection.NumberFormatLocal = "@"

        excelApp.Columns("F").Select()
        excelApp.selection.HorizontalAlignment = -4152
        excelApp.selection.columnwidth = 10
        excelApp.selection.NumberFormatLocal = "@"

        excelApp.Columns("G").Select()
        excelApp.selection.HorizontalAlignment = -4152
        excelApp.selection.columnwidth = 10
        excelApp.selection.NumberFormatLocal = "@"

        '起始列名
        For ColumnId = 0 To Grid1.ColumnCount - 1
            ' Excel cells are 1-based, so grid column 0 goes to spreadsheet column 1 and the
            ' headers fill row 1.
            excelApp.Cells(1, ColumnId + 1).Value = Me.Grid1.Columns.Item(ColumnId).HeaderText
        Next
        '起始資料訂位於2列1行
        For RowId = 0 To Grid1.Rows.Count - 1
            For ColumnId = 0 To Grid1.ColumnCount - 1
                ' Data starts on row 2 and follows the grid's current row order, which is the
                ' sorted order left by the last report.
                excelApp.Cells(RowId + 2, ColumnId + 1).Value = Me.Grid1.Rows(RowId).Cells(ColumnId).Value
            Next
        Next
        Exit Sub
MyError:
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub


    ''' <summary>
    ''' Runs the report. It normalises the dates, finds the ticket value and the point value, then
    ''' runs SQL1 to SQL4 and merges their rows into ShowTable by label. Afterwards it computes net
    ''' and rate for each row, fills Grid1 and, in whole-machine mode, adds per-unit figures from
    ''' the machine table.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Dim ShowOK As Boolean = False
        Dim i, Viprow, Vipi, row As Integer
        Dim Sumtickets As Double
        Dim intj, l As Integer
        ' The loops below call Application.DoEvents, so this button can be clicked again mid-run;
        ' while PConn is open, that second click does nothing.
        If PConn.State = ConnectionState.Open Then
        Else
            '月份轉換
            byy.Text = Trim(Str(Val(byy.Text)))
            bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
            bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)
            eyy.Text = Trim(Str(Val(eyy.Text)))
            emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
            edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
            bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
            eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

            bonus.Text = 0
            Amount.Text = 0
            elecoin.Text = 0
            bonusCoin.Text = 0
            total.Text = 0
            realcoin.Text = 0
            eleticket.Text = 0
            realticket.Text = 0
            tickettotal.Text = 0
            Grid1.Rows.Clear()
            Tickcost = 0
            row = 0
            Viprow = 0
            ' Rows 0 to 2000 and columns 0 to 9 are blanked before the new results are written
            ' over them.
            For l = 0 To 2000
                ShowTable(l, 0) = ""
                ShowTable(l, 1) = ""
                ShowTable(l, 2) = ""
                ShowTable(l, 3) = ""
                ShowTable(l, 4) = ""
                ShowTable(l, 5) = ""
                ShowTable(l, 6) = ""
                ShowTable(l, 7) = ""
                ShowTable(l, 8) = ""
                ShowTable(l, 9) = ""
            Next
            '================================================================================
            Tickval.Text = 0
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            ' Looks up the balance row for the begin year and month, for example year text plus
            ' "03", as long as it is not the Workmon month.
            SQL = "select * from balance where date=? and date<>?"
            WinConnCom = NewCommand(SQL, WinConn, byy.Text & bmm.Text, Workmon)
            Winrs = WinConnCom.ExecuteReader
            If Winrs.Read Then
                Tickval.Text = Winrs.Item("truepri")
            End If
            Winrs.Close()
            ' Tickval.Text is converted to a number for this compare, so the reset value 0 or a
            ' non-positive truepri triggers the fallback.
            If Tickval.Text <= 0 Then
                ' The fallback takes the most recent positive truepri outside the Workmon month.
                SQL = "select * from balance where truepri>0 and date<>? order by date desc limit 1"
                WinConnCom = NewCommand(SQL, WinConn, Workmon)
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read Then
                    Tickval.Text = Winrs.Item("truepri")
                End If
                Winrs.Close()
            End If
            WinConn.Close()
            PConn = New OdbcConnection(PCOINStr)
            ' Finally closes PConn even when a query fails, which the open-state check at the top
            ' relies on to allow the next run.
            Try
            PConn.Open()
            SQL = "select * from system"
            pConnCom = New OdbcCommand(SQL, PConn)
            Pcrs = pConnCom.ExecuteReader()
            If Pcrs.Read Then
                ' Starting values from the system table; UNPoint is replaced below when sales data
                ' gives a measured ratio.
                UNPrice.Text = Pcrs.Item("coinvalue")
                UNPoint.Text = Pcrs.Item("creditvalue")
            End If
            Pcrs.Close()
            '不含遊戲幣
            SQL = "select sum(money) tmoney,sum(credit+bonus) total from transreport where vtime>=? and vtime<=? and itemno=''"
            pConnCom = NewCommand(SQL, PConn, bYYMMDD & " 00:00:00", eYYMMDD & " 24:00:00")
            Pcrs = pConnCom.ExecuteReader()
            If Pcrs.Read Then
                If Not IsDBNull(Pcrs.Item("total")) Then
                    If Pcrs.Item("total") <> 0 Then
                        ' Money per point, rounded to two places; for example tmoney 150 over
                        ' total 60 gives 2.5. A null or zero total keeps the system value and
                        ' avoids dividing by zero.
                        UNPoint.Text = Math.Round(Pcrs.Item("tmoney") / Pcrs.Item("total"), 2)
                    End If
                End If
            End If
            Pcrs.Close()

            ' With no machine chosen, listok picks per-serial rows (machno and machser) or
            ' per-machine rows (machno only); both forms take just the two dates.
            If machdata.Text = "" Then
                If listok.Checked Then
                    SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno<>'' " & " and vdate>=? and vdate<=? group by machno,machser"
                    SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno<>'' " & " and vdate>=? and vdate<=? group by machno,machser"
                    SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from savecoins where  machno<>'' " & " and vdate>=? and vdate<=? group by machno,machser"
                    SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realoutcoin where  machno<>'' " & " and vdate>=? and vdate<=? group by machno,machser"
                Else
                    SQL1 = "select machno,machser,machine,sum(qty) credit,sum(lastbonus) bonus,mach_no from elecoins where  machno<>'' " & " and vdate>=? and vdate<=? group by machno"
                    SQL2 = "select machno,machser,machine,sum(qty) credit,mach_no from realcoins where  machno<>'' " & " and vdate>=? and vdate<=? group by machno"
                    SQL3 = "select machno,machser,machine,sum(qty) credit,mach_no from savecoins where  machno<>'' " & " and vdate>=? and vdate<=? group by machno"
                    SQL4 = "select machno,machser,machine,sum(qty) credit,mach_no from realoutcoin where  machno<>'' " & " and vdate>=? and vdate<=? group by machno"
                End If
                SQLArgs = New Object() {bYYMMDD, eYYMMDD}
            End If
            ' SQL1-SQL4 and SQLArgs are always assigned together, either here or in the selection
            ' handlers, so each SQL's "?" count matches SQLArgs. If one is changed, the other must
            ' change with it. When a machine is selected, this click does not rebuild them; it puts
            ' the dates just computed into the last two SQLArgs, the dates of every SQL1-SQL4.
            SQLArgs(SQLArgs.Length - 2) = bYYMMDD
            SQLArgs(SQLArgs.Length - 1) = eYYMMDD
            pConnCom = NewCommand(SQL1, PConn, SQLArgs)
            Pcrs = pConnCom.ExecuteReader
            ' SQL1 creates every row it returns, and its grouping gives each label once. It also
            ' adds to the credit and bonus totals shown above the grid.
            Do While Pcrs.Read
                Application.DoEvents()
                '==================
                elecoin.Text = Val(elecoin.Text) + Pcrs.Item("credit")
                bonusCoin.Text = Val(bonusCoin.Text) + Pcrs.Item("bonus")
                total.Text = Val(elecoin.Text) + Val(bonusCoin.Text)
                '================================================
                ShowTable(row, 0) = Pcrs.Item("machno")
                If listok.Checked = False Then
                    ShowTable(row, 0) = Pcrs.Item("machno")
                Else
                    ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser")
                    If machser.Text <> "" Or coinno.Text <> "" Then
                        Coin_NO = ""
                        SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                        pConnCom = NewCommand(SQL, PConn, Pcrs.Item("mach_no"), Pcrs.Item("machno"), Pcrs.Item("machser"))
                        rs = pConnCom.ExecuteReader
                        If rs.Read Then
                            Coin_NO = rs.Item("coinno")
                            ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser") & "-" & rs.Item("coinno")
                        End If
                        rs.Close()
                    End If
                End If
                ShowTable(row, 1) = Pcrs.Item("machine")
                ' Str puts a leading space before a positive number, which Trim removes; credit
                ' 100 plus bonus 20 gives "120".
                ShowTable(row, 2) = Trim(Str(Pcrs.Item("credit") + Pcrs.Item("bonus")))
                ShowTable(row, 3) = 0
                ShowTable(row, 4) = 0
                ShowTable(row, 5) = 0
                ShowTable(row, 6) = 0
                ShowTable(row, 7) = 0
                ShowTable(row, 8) = 0
                ShowTable(row, 9) = 0
                row = row + 1
            Loop
            Pcrs.Close()
            '=================================================================================
            Viprow = row
            pConnCom = NewCommand(SQL2, PConn, SQLArgs)
            Pcrs = pConnCom.ExecuteReader
            ' SQL2 writes its credit into column 3 of the row with the same label; an unmatched
            ' result appends a row whose other totals are 0.
            Do While Pcrs.Read
                Application.DoEvents()
                realcoin.Text = Val(realcoin.Text) + Pcrs.Item("credit")
                ShowOK = False
                For Vipi = 0 To Viprow - 1
                    If listok.Checked = False Then
                        If ShowTable(Vipi, 0) = Pcrs.Item("machno") Then
                            ShowTable(Vipi, 3) = Pcrs.Item("credit")
                            ShowOK = True
                            Exit For
                        End If

                    Else
                        ' Coin_NO is reset for each candidate row. In this branch, machcurr is
                        ' queried once per existing row until a match is found. A new row below
                        ' looks its slot up again, as there may have been no row to try.
                        Coin_NO = ""
                        If machser.Text <> "" Or coinno.Text <> "" Then
                            SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                            pConnCom = NewCommand(SQL, PConn, Pcrs.Item("mach_no"), Pcrs.Item("machno"), Pcrs.Item("machser"))
                            rs = pConnCom.ExecuteReader
                            If rs.Read Then
                                Coin_NO = rs.Item("coinno")
                                If ShowTable(Vipi, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser") & "-" & rs.Item("coinno") Then

                                    ShowTable(Vipi, 3) = Pcrs.Item("credit")
                                    ShowOK = True
                                    rs.Close()
                                    Exit For
                                End If
                            End If
                            rs.Close()
                        Else
                            ' Without a serial or coin filter, the label has no coinno part and is
                            ' compared as machno-machser.
                            If ShowTable(Vipi, 0) = (Pcrs.Item("machno") & "-" & Pcrs.Item("machser")) Then

                                ShowTable(Vipi, 3) = Pcrs.Item("credit")
                                ShowOK = True
                                Exit For
                            End If
                        End If

                    End If
                Next
                If ShowOK = False Then
                    If listok.Checked = False Then
                        ShowTable(row, 0) = Pcrs.Item("machno")
                    Else
                        If machser.Text <> "" Or coinno.Text <> "" Then
                            ' ExecuteScalar returns Nothing when machcurr has no row;
                            ' concatenating with "" then gives an empty coinno and a label ending
                            ' in a dash.
                            Coin_NO = "" & NewCommand("select coinno from machcurr where mach_no=? and machno=? and machser=?", PConn, Pcrs.Item("mach_no"), Pcrs.Item("machno"), Pcrs.Item("machser")).ExecuteScalar()
                            ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser") & "-" & Coin_NO
                        Else
                            ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser")
                        End If
                    End If
                    ShowTable(row, 1) = Pcrs.Item("machine")
                    ShowTable(row, 2) = 0
                    ShowTable(row, 3) = Pcrs.Item("credit")
                    ShowTable(row, 4) = 0
                    ShowTable(row, 5) = 0
                    ShowTable(row, 6) = 0
                    ShowTable(row, 7) = 0
                    ShowTable(row, 8) = 0
                    ShowTable(row, 9) = 0
                    row = row + 1
                End If
            Loop
            Pcrs.Close()
            '=================================================================================
            Viprow = row
            ' Same merge as the SQL2 pass, but the credit goes to column 4 and the ticket total.
            pConnCom = NewCommand(SQL3, PConn, SQLArgs)
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                Application.DoEvents()
                eleticket.Text = Val(eleticket.Text) + Pcrs.Item("credit")
                ShowOK = False
                For Vipi = 0 To Viprow - 1
                    If listok.Checked = False Then
                        If ShowTable(Vipi, 0) = Pcrs.Item("machno") Then
                            ShowTable(Vipi, 4) = Pcrs.Item("credit")
                            ShowOK = True
                            Exit For
                        End If
                    Else
                        Coin_NO = ""
                        If machser.Text <> "" Or coinno.Text <> "" Then
                            SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                            pConnCom = NewCommand(SQL, PConn, Pcrs.Item("mach_no"), Pcrs.Item("machno"), Pcrs.Item("machser"))
                            rs = pConnCom.ExecuteReader
                            If rs.Read Then
                                Coin_NO = rs.Item("coinno")
                                If ShowTable(Vipi, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser") & "-" & rs.Item("coinno") Then
                                    ShowTable(Vipi, 4) = Pcrs.Item("credit")
                                    ShowOK = True
                                    rs.Close()
                                    Exit For
                                End If
                            End If
                            rs.Close()
                        Else
                            If ShowTable(Vipi, 0) = (Pcrs.Item("machno") & "-" & Pcrs.Item("machser")) Then
                                ShowTable(Vipi, 4) = Pcrs.Item("credit")
                                ShowOK = True
                                Exit For
                            End If
                        End If

                    End If

                Next
                If ShowOK = False Then
                    If listok.Checked = False Then
                        ShowTable(row, 0) = Pcrs.Item("machno")
                    Else
                        If machser.Text <> "" Or coinno.Text <> "" Then
                            Coin_NO = "" & NewCommand("select coinno from machcurr where mach_no=? and machno=? and machser=?", PConn, Pcrs.Item("mach_no"), Pcrs.Item("machno"), Pcrs.Item("machser")).ExecuteScalar()
                            ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser") & "-" & Coin_NO
                        Else
                            ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser")
                        End If
                    End If
                    ShowTable(row, 1) = Pcrs.Item("machine")
                    ShowTable(row, 2) = 0
                    ShowTable(row, 3) = 0
                    ShowTable(row, 4) = Pcrs.Item("credit")
                    ShowTable(row, 5) = 0
                    ShowTable(row, 6) = 0
                    ShowTable(row, 7) = 0
                    ShowTable(row, 8) = 0
                    ShowTable(row, 9) = 0
                    row = row + 1
                End If
            Loop
            Pcrs.Close()
            '=================================================================================
            Viprow = row
            ' Same merge again for column 5 and the fourth total.
            pConnCom = NewCommand(SQL4, PConn, SQLArgs)
            Pcrs = pConnCom.ExecuteReader
            Do While Pcrs.Read
                Application.DoEvents()
                realticket.Text = Val(realticket.Text) + Pcrs.Item("credit")
                ShowOK = False
                For Vipi = 0 To Viprow - 1
                    If listok.Checked = False Then
                        If ShowTable(Vipi, 0) = Pcrs.Item("machno") Then
                            ShowTable(Vipi, 5) = Pcrs.Item("credit")
                            ShowOK = True
                            Exit For
                        End If
                    Else

                        Coin_NO = ""
                        If machser.Text <> "" Or coinno.Text <> "" Then
                            SQL = "select * from machcurr where mach_no=? and machno=? and machser=?"
                            pConnCom = NewCommand(SQL, PConn, Pcrs.Item("mach_no"), Pcrs.Item("machno"), Pcrs.Item("machser"))
                            rs = pConnCom.ExecuteReader
                            If rs.Read Then
                                Coin_NO = rs.Item("coinno")
                                If ShowTable(Vipi, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser") & "-" & rs.Item("coinno") Then
                                    ShowTable(Vipi, 5) = Pcrs.Item("credit")
                                    ShowOK = True
                                    rs.Close()
                                    Exit For
                                End If
                            End If
                            rs.Close()
                        Else
                            If ShowTable(Vipi, 0) = (Pcrs.Item("machno") & "-" & Pcrs.Item("machser")) Then
                                ShowTable(Vipi, 5) = Pcrs.Item("credit")
                                ShowOK = True
                                Exit For
                            End If
                        End If

                    End If
                Next
                If ShowOK = False Then
                    If listok.Checked = False Then
                        ShowTable(row, 0) = Pcrs.Item("machno")
                    Else
                        If machser.Text <> "" Or coinno.Text <> "" Then
                            Coin_NO = "" & NewCommand("select coinno from machcurr where mach_no=? and machno=? and machser=?", PConn, Pcrs.Item("mach_no"), Pcrs.Item("machno"), Pcrs.Item("machser")).ExecuteScalar()
                            ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser") & "-" & Coin_NO
                        Else
                            ShowTable(row, 0) = Pcrs.Item("machno") & "-" & Pcrs.Item("machser")
                        End If
                    End If
                    ShowTable(row, 1) = Pcrs.Item("machine")
                    ShowTable(row, 2) = 0
                    ShowTable(row, 3) = 0
                    ShowTable(row, 4) = 0
                    ShowTable(row, 5) = Pcrs.Item("credit")
                    ShowTable(row, 6) = 0
                    ShowTable(row, 7) = 0
                    ShowTable(row, 8) = 0
                    ShowTable(row, 9) = 0
                    row = row + 1
                End If
            Loop
            Pcrs.Close()
            Finally
            PConn.Close()
            End Try
            ' From here on, rows 0 to Viprow-1 of ShowTable hold the whole merged result, in the
            ' order they were created.
            Viprow = row
            ' Sums the two ticket totals and bonus.Text, which this method reset to 0 above.
            tickettotal.Text = Val(eleticket.Text) + Val(realticket.Text) + Val(bonus.Text)
            Sumtickets = 0
            For intj = 0 To Viprow - 1
                Application.DoEvents()
                ' Tickcost is (column 4 + 5 + 6) times the ticket value, rounded to two places;
                ' for example (30+20+0) × 1.5 = 75.
                Tickcost = Math.Round((Val(ShowTable(intj, 4)) + Val(ShowTable(intj, 5)) + Val(ShowTable(intj, 6))) * Val(Tickval.Text), 2)
                ' Net for the row is coins in minus tickets out; 120 + 80 − 30 − 20 = 150. It is
                ' also added to Amount.
                Sumtickets = Val(ShowTable(intj, 2)) + Val(ShowTable(intj, 3)) - Val(ShowTable(intj, 4)) - Val(ShowTable(intj, 5))
                Amount.Text = Val(Amount.Text) + Sumtickets
                rate = 0
                If Val(ShowTable(intj, 2)) + Val(ShowTable(intj, 3)) <> 0 Then
                    ' Tickets out as a percentage of coins in; (30+20) / (120+80) × 100 = 25.
                    rate = Math.Round((Val(ShowTable(intj, 4)) + Val(ShowTable(intj, 5))) / (Val(ShowTable(intj, 2)) + Val(ShowTable(intj, 3))) * 100, 2)
                End If
                ' Grid columns are label, machine, the four totals, net, rate and ShowTable column
                ' 9. Columns 2 to 5 go through Val so the grid holds numbers.
                Grid1.Rows.Add(ShowTable(intj, 0), ShowTable(intj, 1), Val(ShowTable(intj, 2)), Val(ShowTable(intj, 3)), Val(ShowTable(intj, 4)), Val(ShowTable(intj, 5)), Sumtickets, rate, ShowTable(intj, 9))
            Next
            ' This only runs in whole-machine mode, where each label is a bare machno and can be
            ' used directly as the machine key. The grid is still in ShowTable order here, because
            ' sorting happens after this block.
            If listok.Checked = False And machdata.Text = "" Then
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                For intj = 0 To Viprow - 1
                    Application.DoEvents()
                    SQL = "select * from machine where machno=? and logbrano=?"
                    WinConnCom = NewCommand(SQL, WinConn, Grid1.Rows(intj).Cells(0).Value, userlogin.Branch_NO)
                    Winrs = WinConnCom.ExecuteReader
                    If Winrs.Read() Then
                        ' Column 8 gets the machine qty for the branch. Column 9 gets net divided
                        ' by qty with one decimal; 150 / 4 gives "37.5", and 0.5 is shown as ".5".
                        ' A qty of 0 leaves column 9 at its earlier value.
                        Grid1.Rows(intj).Cells(8).Value = Winrs.Item("qty")
                        If Winrs.Item("qty") > 0 Then
                            Grid1.Rows(intj).Cells(9).Value = Format(Math.Round(Val(Grid1.Rows(intj).Cells(6).Value) / Winrs.Item("qty"), 1), "#.0")
                        End If
                    End If
                    Winrs.Close()
                Next
                WinConn.Close()
            End If
            If Grid1.Rows.Count <> 0 Then
                ' Labels are strings, so the sort is textual and "10" comes before "9".
                Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            End If
            MsgBox("查詢完成", 0, "End")
        End If
    End Sub


    ''' <summary>
    ''' ODBC binds parameters by position, so the "?" name is ignored and args must follow the
    ''' placeholder order in text. Passing an Object array such as SQLArgs binds each element in
    ''' turn, and passing nothing adds no parameters.
    ''' </summary>
    Private Function NewCommand(ByVal text As String, ByVal conn As OdbcConnection, ByVal ParamArray args() As Object) As OdbcCommand
        Dim cmd As New OdbcCommand(text, conn)
        For Each arg As Object In args
            cmd.Parameters.AddWithValue("?", arg)
        Next
        Return cmd
    End Function

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub
End Class
