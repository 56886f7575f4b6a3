' Runs the shift close for one coin ATM: the staff pick a machine, review its open transactions,
' build a summary, print a slip, and then close the shift. Load reads the slip printer from an
' OleDb database and fills the machine list from the gift database. Picking a machine fills Grid1
' with open top-up rows and Grid3 with open coin rows; the summary button then totals the same
' open rows, up to the current time, into Grid2 and the total labels. Printing enables closing,
' and closing stamps those rows and writes a transreport record, so the order is select,
' summarize, print, close. BoothNo, LogDay/LogTime and pConn are shared by all handlers, and an
' open pConn also marks a query in progress.
Imports System.Data.Odbc
Imports System.Data.OleDb

Public Class transatm

    Dim HttpClient
    Dim PostData As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim HostURL As String
    ''' <summary>
    ''' Machine number taken from the selected list entry; it stays empty until a machine is picked,
    ''' and the summary handler does nothing while it is empty.
    ''' </summary>
    Dim BoothNo As String
    Dim FunPlayStr As String
    Dim WinGiftStr As String
    Dim PCOINStr As String
    Dim MDBStr As String
    Dim FunCardStr As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim AreaStr As String
    Dim vbQUITE As Boolean
    Dim Token_port As Integer

    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim Result As Microsoft.VisualBasic.MsgBoxResult

    Dim rs1, rs2 As OdbcDataReader
    Dim WinConn As OdbcConnection = New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As OdbcConnection = New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader

    ''' <summary>
    ''' Shared connection to the PCOINStr database, reopened by each handler. Because the read loops
    ''' call DoEvents, an open state here tells the summary and selection handlers that a query is
    ''' still running.
    ''' </summary>
    Dim pConn As OdbcConnection = New OdbcConnection
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader

    Dim MDBConn As OleDbConnection = New OleDbConnection
    Dim MDBCom As OleDbCommand
    Dim Mrs As OleDbDataReader

    ''' <summary>
    ''' LogDay ("yyyy-MM-dd") and LogTime ("HH:mm:ss") are set in Load and again by the summary; the
    ''' closing and void handlers reuse whatever values were set last, so the close uses the
    ''' summary's cut-off time.
    ''' </summary>
    Dim LogTime As String
    Dim LogDay As String

    Dim bYYMMDD As String 'SQL的起始時間字串
    Dim eYYMMDD As String 'SQL的結束時間字串

    Dim UseBan As String
    Dim Unpri As Double
    Dim Unpoint As Double
    Dim Unrate As Double
    ''' <summary>
    ''' Printer name for the shift slip, read from the first comports row in Load; it stays Nothing
    ''' if that table has no rows.
    ''' </summary>
    Dim Tickprinter As String
    ''' <summary>
    ''' White-on-red cell style for voided rows, applied when rows are loaded or voided.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle

    Private Sub transatm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red

        URL = userlogin.Branch_Url
        HostURL = userlogin.Host_URL
        vbQUITE = False


        ' Str puts a leading space on positive numbers, which Trim removes; Right("00" & ...) then
        ' pads to two digits, so month 7 becomes "07".
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        AreaStr = userlogin.Area_Loca

        Unpri = userlogin.UN_Price
        Unpoint = userlogin.UN_Point
        Unrate = userlogin.UN_Rate
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        BoothNo = ""
        MDBStr = userlogin.MDB_Str


        ' Only the tickprinter column of the first comports row is used.
        MDBConn = New OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader()
        If Mrs.Read() Then
            Tickprinter = Trim(Mrs!tickprinter)
        End If
        Mrs.Close()
        MDBConn.Close()


        bYYMMDD = "2021-07-01"
        eYYMMDD = LogDay
        GroupBox1.Text = "營業日期 " + LogDay

        Grid1.Rows.Clear()
        Grid3.Rows.Clear()

        ' Lists machines whose atmip kindno is B or C as "machno-machine"; the selection handler
        ' relies on that dash to recover machno.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from atmip where (kindno='B'or kindno='C') order by machno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader()
        While Winrs.Read()
            atm.Items.Add(Winrs("machno") & "-" & Winrs("machine"))
        End While
        Winrs.Close()
        WinConn.Close()


    End Sub

    Private Sub sPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage


        Dim FR As New Font("CODE 3of9", 25)
        Dim FC9 As New Font("新細明體", 9, FontStyle.Bold)
        Dim FC12 As New Font("新細明體", 12, FontStyle.Bold)
        Dim FC13 As New Font("新細明體", 13, FontStyle.Bold)
        Dim titleFont As New Font("標楷體", 20, FontStyle.Bold)
        Dim FC20 As New Font("新細明體", 20, FontStyle.Bold)
        Dim FC10 As New Font("新細明體", 10, FontStyle.Bold)

        Dim H As Integer = 0
        Dim i As Integer = 0
        'Printer
        With e.Graphics
            H = 0
            .DrawString(userlogin.Branch_Name, titleFont, Brushes.Black, 0, 0)
            H = H + 30
            .DrawString(LogDay, FC12, Brushes.Black, 0, H)
            .DrawString("ATM機號: " & BoothNo, FC12, Brushes.Black, 150, H)
            H = H + 20
            .DrawString("列印時間:" & LogTime, FC10, Brushes.Black, 0, H)
            .DrawString("(點數)", FC9, Brushes.Black, 150, H)
            .DrawString("(代幣)", FC9, Brushes.Black, 200, H)
            H = H + 15

            .DrawString("類別", FC9, Brushes.Black, 0, H)
            .DrawString("內容說明", FC9, Brushes.Black, 50, H)
            .DrawString("總金額", FC9, Brushes.Black, 150, H)
            .DrawString("購點數", FC9, Brushes.Black, 200, H)
            .DrawString("贈點", FC9, Brushes.Black, 248, H)
            H = H + 15
            .DrawString("---------------------------------------------------------------", FC9, Brushes.Black, 0, H)
            H = H + 15
            ' Row i is drawn at H = 95 + 15*i: the header lines add 30+20+15+15+15 = 95. After row
            ' 0, H becomes 95+15 = 110 for the next row. If Grid2 is empty, H stays 95.
            For i = 0 To Grid2.Rows.Count - 1
                .DrawString(Grid2.Rows(i).Cells(0).Value, FC9, Brushes.Black, 0, H)
                ' Only the first 10 characters of the promotion name are printed, so it fits
                ' before the amount column at x=150.
                .DrawString(Mid(Grid2.Rows(i).Cells(1).Value, 1, 10), FC9, Brushes.Black, 50, H)
                .DrawString(Grid2.Rows(i).Cells(2).Value, FC9, Brushes.Black, 150, H)
                .DrawString(Grid2.Rows(i).Cells(3).Value, FC9, Brushes.Black, 200, H)
                .DrawString(Grid2.Rows(i).Cells(4).Value, FC9, Brushes.Black, 248, H)
                H = 95 + 15 * (i + 1)
            Next

            .DrawString("---------------------------------------------------------------", FC9, Brushes.Black, 0, H)
            H = H + 15

            .DrawString("儲值總金額$$:", FC12, Brushes.Black, 0, H)
            .DrawString(money.Text, FC12, Brushes.Black, 200, H)
            H = H + 20

            .DrawString("總儲值點數:", FC12, Brushes.Black, 0, H)
            .DrawString(credit.Text, FC12, Brushes.Black, 200, H)
            H = H + 20

            .DrawString("總贈送點數:", FC12, Brushes.Black, 0, H)
            .DrawString(bonus.Text, FC12, Brushes.Black, 200, H)
            H = H + 20

            .DrawString("清幣枚數:", FC12, Brushes.Black, 0, H)
            .DrawString(coinback.Text, FC12, Brushes.Black, 200, H)
            H = H + 20

            .DrawString("補幣枚數:", FC12, Brushes.Black, 0, H)
            .DrawString(coinfill.Text, FC12, Brushes.Black, 200, H)
            H = H + 20

            .DrawString("提幣枚數:", FC12, Brushes.Black, 0, H)
            .DrawString(takecoin.Text, FC12, Brushes.Black, 200, H)
            H = H + 20

            .DrawString("使用提幣點數:", FC12, Brushes.Black, 0, H)
            .DrawString(usecredit.Text, FC12, Brushes.Black, 200, H)
            H = H + 20
            .DrawString("---------------------------------------------------------------", FC9, Brushes.Black, 0, H)
            H = H + 15


            .DrawString("營收總金額::", FC12, Brushes.Black, 0, H)
            .DrawString(Val(money.Text), FC12, Brushes.Black, 200, H)
            H = H + 20

            .DrawString("點數均值:", FC12, Brushes.Black, 0, H)
            ' Average value per point is money / (credit + bonus), rounded to 2 places. For
            ' example, 1000 / (700 + 100) = 1.25. When both are zero, a dash is printed so there
            ' is no division by zero.
            If Val(credit.Text) + Val(bonus.Text) <> 0 Then
                .DrawString(Math.Round(Val(money.Text) / (Val(credit.Text) + Val(bonus.Text)), 2), FC12, Brushes.Black, 200, H)
                H = H + 40
            Else
                .DrawString("-", FC12, Brushes.Black, 200, H)
                H = H + 40
            End If
            .DrawString("會計:                     製表:", FC12, Brushes.Black, 0, H)

        End With

        ' Every font created for the page is disposed here, including the barcode and size-13/20
        ' fonts, which are not drawn.
        FR.Dispose()
        FC9.Dispose()
        FC12.Dispose()
        FC13.Dispose()
        titleFont.Dispose()
        FC20.Dispose()
        FC10.Dispose()


    End Sub

    ''' <summary>
    ''' Enabling close before printing is what lets the shift be closed: the selection handler
    ''' disables Button4, so the slip must be printed after each new selection.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Button4.Enabled = True
        sPrint.PrinterSettings.PrinterName = Tickprinter
        sPrint.Print()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' This stops a second summary from starting while another query is still reading; that can
        ' happen because the loops below call DoEvents.
        If pConn.State = ConnectionState.Open Then Exit Sub
        If BoothNo = "" Then Exit Sub

        ' The time is taken again here, so the summary cut-off is the moment of this click, not
        ' the moment the form was loaded.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)

        GroupBox2.Text = "交班時間 " + LogDay + " " + LogTime
        GroupBox2.Visible = True

        ' The totals are reset before summing, because the loops add onto the current label values
        ' through Val.
        money.Text = 0
        credit.Text = 0
        bonus.Text = 0
        coinfill.Text = 0
        coinback.Text = 0
        takecoin.Text = 0
        usecredit.Text = 0

        Grid2.Rows.Clear()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Voided top-ups (ban='*') and rows logged after this summary time are left out of the
        ' shift totals. The tradecoins query below applies no ban filter.
        SQL = "select mach_no,kindno,promono,promoname,sum(money) tmoney,sum(credit) tcredit,sum(bonus) tbonus from refillcoins where mach_no=? and overtime='' and ban<>'*' and vtime<=? group by  kindno,promono "
        pConnCom = New OdbcCommand(SQL, pConn)
        ' ODBC parameters bind by position, so they must be added in the same order as the ?
        ' markers: machine first, then the vtime bound. The bound is text like "yyyy-MM-dd
        ' HH:mm:ss", so it compares correctly only when vtime uses the same zero-padded layout.
        pConnCom.Parameters.AddWithValue("?", BoothNo)
        pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
        Pcrs = pConnCom.ExecuteReader()
        ' Each row is one kindno/promono group. For example, three ATM top-ups of 100 under the
        ' same promotion arrive as a single row with tmoney 300.
        While Pcrs.Read()

            System.Windows.Forms.Application.DoEvents()

            UseBan = ""
            Select Case Pcrs!kindno
                Case "R"
                    UseBan = "儲值"
                Case "O"
                    UseBan = "提幣"
                Case "P"
                    UseBan = "ATM提幣"
                    ' For ATM withdrawals, tcredit is the coin count and tmoney the points used,
                    ' so they feed the coin-withdrawal and points-used totals rather than the
                    ' money total.
                    takecoin.Text = Val(takecoin.Text) + Pcrs!tcredit
                    usecredit.Text = Val(usecredit.Text) + Pcrs!tmoney
                Case "B"
                    UseBan = "ATM儲值"
                    ' Only ATM top-ups (kind B) add to the money, credit and bonus totals; the
                    ' other kinds appear in Grid2 but add to no total.
                    money.Text = Val(money.Text) + Pcrs!tmoney
                    credit.Text = Val(credit.Text) + Pcrs!tcredit
                    bonus.Text = Val(bonus.Text) + Pcrs!tbonus
                Case "I"
                    UseBan = "回收代幣"
                Case "S"
                    UseBan = "發附屬卡"
                Case "T"
                    UseBan = "回收附卡"
                Case "U"
                    UseBan = "公關招待"
                Case "G"
                    UseBan = "充值發卡"
                Case "H"
                    UseBan = "還卡"
            End Select

            ' The Grid2 columns are label, promotion, money, credit, bonus and machine; the print
            ' handler reads the first five.
            Grid2.Rows.Add(UseBan, Pcrs!promoname, Pcrs!tmoney, Pcrs!tcredit, Pcrs!tbonus, Pcrs!mach_no)

        End While
        Pcrs.Close()

        SQL = "select mach_no,kindno,promono,promoname,sum(money) tmoney,sum(credit) tcredit,sum(bonus) tbonus from tradecoins where mach_no=? and overtime='' and vtime<=? group by  kindno,promono "
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", BoothNo)
        pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read()

            System.Windows.Forms.Application.DoEvents()

            UseBan = ""
            Select Case Pcrs!kindno
                Case "V"
                    UseBan = "過卡買幣"
                Case "C"
                    UseBan = "無卡買幣"
                Case "D"
                    UseBan = "ATM買幣"
                Case "E"
                    UseBan = "ATM清幣"
                    ' Only ATM coin clearing (E) and ATM refill (F) feed the totals, each adding
                    ' its coin count from tcredit.
                    coinback.Text = Val(coinback.Text) + Pcrs!tcredit
                Case "A"
                    UseBan = "補幣"
                Case "F"
                    UseBan = "ATM補幣"
                    coinfill.Text = Val(coinfill.Text) + Pcrs!tcredit
            End Select

            Grid2.Rows.Add(UseBan, Pcrs!promoname, Pcrs!tmoney, Pcrs!tcredit, Pcrs!tbonus, Pcrs!mach_no)

        End While
        Pcrs.Close()
        pConn.Close()


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox2.Visible = False


    End Sub

    ''' <summary>
    ''' Has no body, so entering the group box does nothing.
    ''' </summary>
    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    ''' <summary>
    ''' Has no Handles clause; Button5 is wired to Button5_Click_1 instead.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' The confirmation defaults to No, so pressing Enter does not close the shift.
        Result = MsgBox("是否要交班結帳?", vbYesNo + vbDefaultButton2, "結帳")

        If Result = vbNo Then
            Exit Sub
        End If


        ' There is no busy check here. The machine and cut-off time come from the last selection
        ' and summary, and the totals come from the labels.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Only open rows of this machine logged up to the summary time are closed here, matching
        ' the totals, which come from the labels as last shown.
        SQL = "update refillcoins set overtime=? where mach_no=? and overtime='' and vtime<=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        ' The first marker is the new overtime value, the second the machine and the third the
        ' vtime bound, so the add order must stay as it is. Both tables get the same stamp, which
        ' removes these rows from the open (overtime='') lists.
        pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
        pConnCom.Parameters.AddWithValue("?", BoothNo)
        pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
        pConnCom.ExecuteNonQuery()
        SQL = "update tradecoins set overtime=? where mach_no=? and overtime='' and vtime<=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
        pConnCom.Parameters.AddWithValue("?", BoothNo)
        pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
        pConnCom.ExecuteNonQuery()


        ' Each close writes one transreport row with kindno 'B' and ticket fixed at 0. The other
        ' values are read back from the summary labels through Val, so a label that is not numeric
        ' becomes 0.
        SQL = "insert into transreport (mach_no,vtime,user,money,credit,bonus,ticket,coinback,coinfill,takecoin,usecredit,kindno) " & _
              "values (?,?,?,?,?," & _
              "?,?,?,?,?,?,'B')"

        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", BoothNo)
        pConnCom.Parameters.AddWithValue("?", LogDay & " " & LogTime)
        ' The user value stored is the logged-in name passed through vgift_lib.tTransfer.
        pConnCom.Parameters.AddWithValue("?", vgift_lib.tTransfer(userlogin.User_Name))
        pConnCom.Parameters.AddWithValue("?", Val(money.Text))
        pConnCom.Parameters.AddWithValue("?", Val(credit.Text))
        pConnCom.Parameters.AddWithValue("?", Val(bonus.Text))
        pConnCom.Parameters.AddWithValue("?", Val(0))
        pConnCom.Parameters.AddWithValue("?", Val(coinback.Text))
        pConnCom.Parameters.AddWithValue("?", Val(coinfill.Text))
        pConnCom.Parameters.AddWithValue("?", Val(takecoin.Text))
        pConnCom.Parameters.AddWithValue("?", Val(usecredit.Text))
        pConnCom.ExecuteNonQuery()
        pConn.Close()

        MsgBox("完成交易", vbOKOnly, "結束")


    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' Voiding needs a loaded Grid1 row, the permission at User_level index 17, a row of kind R
        ' or U (column 10), and a row not already marked '*' (column 9).
        If Grid1.Rows.Count = 0 Then Exit Sub

        If userlogin.User_level(17) = 0 Then
            MsgBox("未開此權限", vbOKOnly, "取消交易")
            Exit Sub
        End If

        If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(10).Value <> "R" And Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(10).Value <> "U" Then Exit Sub

        If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(9).Value = "*" Then
            Exit Sub
        End If

        ' Shows the row's time, type label, promotion and member number (columns 0, 1, 2 and 6) so
        ' the user can confirm.
        Result = MsgBox(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(2).Value & Chr(13) & _
                               Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(6).Value & Chr(13) & "是否要作廢?", vbYesNo + vbDefaultButton2, "作廢")

        If Result = vbNo Then
            Exit Sub
        End If

        ' The grid is marked and coloured before the database updates, so the screen shows the
        ' void even if the updates below fail.
        Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(9).Value = "*"
        Grid1.Item(0, Grid1.CurrentCell.RowIndex).Style = DColor
        Grid1.Item(1, Grid1.CurrentCell.RowIndex).Style = DColor
        Grid1.Item(2, Grid1.CurrentCell.RowIndex).Style = DColor
        Grid1.Item(6, Grid1.CurrentCell.RowIndex).Style = DColor

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' The refill row is found by machine, vtime and member_no (Grid1 columns 8, 0 and 7),
        ' because no separate row key is loaded into the grid.
        SQL = "update refillcoins set ban='*' where mach_no=? and vtime=? and member_no=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(8).Value)
        pConnCom.Parameters.AddWithValue("?", Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value)
        pConnCom.Parameters.AddWithValue("?", Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(7).Value)
        pConnCom.ExecuteNonQuery()
        ' This takes the row's credit (col 4), bonus (col 5), money (col 3) and ticket (col 11)
        ' back off the card it charged (col 13), and leaves lastpoint unchanged by subtracting 0.
        SQL = "update cardno  set newcredit=newcredit-?,newbonus=newbonus-?,amount=amount-?" & _
              ",newticket=newticket- ?,lastpoint=lastpoint-?,lastdate=?,lasttime=? where  member_no=? and card_no=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(4).Value))
        pConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(5).Value))
        pConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value))
        pConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(11).Value))
        pConnCom.Parameters.AddWithValue("?", Val(0))
        pConnCom.Parameters.AddWithValue("?", LogDay)
        ' Mid(LogTime, 1, 5) keeps hours and minutes, so "09:05:30" is stored as "09:05". The date
        ' and time are the values last set by Load or the summary, not the moment of the void.
        pConnCom.Parameters.AddWithValue("?", Mid(LogTime, 1, 5))
        pConnCom.Parameters.AddWithValue("?", Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(7).Value)
        pConnCom.Parameters.AddWithValue("?", Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(13).Value)
        pConnCom.ExecuteNonQuery()

        pConn.Close()

    End Sub

    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' The same busy guard as the summary applies, so a selection made during DoEvents does not
    ''' start a second load on pConn.
    ''' </summary>
    Private Sub atm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles atm.SelectedIndexChanged
        If pConn.State = ConnectionState.Open Then Exit Sub

        ' The machine number is the text before the first dash; for "12-Front" IndexOf gives 2 and
        ' Mid returns "12". This relies on the "machno-machine" entries built in Load.
        BoothNo = Mid(atm.Text, 1, atm.Text.IndexOf("-"))
        ' A summary belongs to one machine, so a new selection needs a new summary and slip
        ' before the shift can be closed.
        GroupBox2.Visible = False
        Button4.Enabled = False
        Grid1.Rows.Clear()
        Grid3.Rows.Clear()
        amount.Text = 0

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Open rows only (overtime=''), newest first. No ban filter is applied, so voided rows
        ' still appear here, coloured red.
        SQL = "select * from refillcoins where mach_no=? and overtime='' order by vtime desc"

        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", BoothNo)
        Pcrs = pConnCom.ExecuteReader()

        While Pcrs.Read()

            System.Windows.Forms.Application.DoEvents()

            UseBan = ""
            Select Case Pcrs!kindno
                Case "R"
                    UseBan = "儲值"
                Case "O"
                    UseBan = "提幣"
                Case "P"
                    UseBan = "ATM提幣"
                Case "B"
                    UseBan = "ATM儲值"
                    ' The amount label sums money from every open ATM top-up row, including rows
                    ' marked '*', while the summary's refill query leaves those rows out.
                    amount.Text = Val(amount.Text) + Pcrs!money
                Case "I"
                    UseBan = "回收代幣"
                Case "S"
                    UseBan = "發附屬卡"
                Case "T"
                    UseBan = "回收附卡"
                Case "U"
                    UseBan = "公關招待"
                Case "G"
                    UseBan = "充值發卡"
                Case "H"
                    UseBan = "還卡"
            End Select

            Dim umember = ""
            ' A member number of exactly 13 characters is looked up in cardno to show its memberno
            ' in column 6; any other length leaves that column blank. The lookup reuses pConn
            ' while Pcrs is still open.
            If Len(Pcrs!member_no) = 13 Then
                SQL = "select * from cardno where member_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", Pcrs!member_no)
                rs1 = pConnCom.ExecuteReader()
                If rs1.Read() Then
                    umember = rs1!memberno
                End If
                rs1.Close()
            End If

            ' The Grid1 column order is vtime, label, promotion, money, credit, bonus, shown
            ' member, member_no, machine, ban, kindno, ticket, user, card_no; the void handler
            ' reads columns 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11 and 13 by these indexes.
            Grid1.Rows.Add(Pcrs!vtime, UseBan, Pcrs!promoname, Pcrs!money, Pcrs!credit, Pcrs!bonus, umember, Pcrs!member_no, Pcrs!mach_no, Pcrs!ban, Pcrs!kindno, Pcrs!ticket, Pcrs!user, Pcrs!card_no)
            If Pcrs!ban = "*" Then
                Grid1.Item(0, Grid1.Rows.Count - 1).Style = DColor
                Grid1.Item(1, Grid1.Rows.Count - 1).Style = DColor
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
                Grid1.Item(6, Grid1.Rows.Count - 1).Style = DColor
            End If

        End While
        Pcrs.Close()
        SQL = "select * from tradecoins where mach_no=? and overtime='' order by vtime desc"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("?", BoothNo)
        Pcrs = pConnCom.ExecuteReader()
        While Pcrs.Read()

            System.Windows.Forms.Application.DoEvents()

            UseBan = ""
            Select Case Pcrs!kindno
                Case "V"
                    UseBan = "過卡買幣"
                Case "C"
                    UseBan = "無卡買幣"
                Case "D"
                    UseBan = "ATM買幣"
                Case "E"
                    UseBan = "ATM清幣"
                Case "A"
                    UseBan = "補幣"
                Case "F"
                    UseBan = "ATM補幣"
            End Select

            Dim umember = ""
            If Len(Pcrs!member_no) = 13 Then
                SQL = "select * from cardno where member_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("?", Pcrs!member_no)
                rs1 = pConnCom.ExecuteReader()
                If rs1.Read() Then
                    umember = rs1!memberno
                End If
                rs1.Close()
            End If

            ' Grid3 has no ban column, so kindno, ticket and user sit at indexes 9, 10 and 11, not
            ' at the Grid1 positions.
            Grid3.Rows.Add(Pcrs!vtime, UseBan, Pcrs!promoname, Pcrs!money, Pcrs!credit, Pcrs!bonus, umember, Pcrs!member_no, Pcrs!mach_no, Pcrs!kindno, Pcrs!ticket, Pcrs!user)

        End While
        Pcrs.Close()
        pConn.Close()

    End Sub


End Class
