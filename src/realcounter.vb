' A till shift-close screen. On load it reads the ticket printer name from an OLE DB table and
' fills the atm list with kind 'A' machines from the WinGift ODBC source. Choosing a machine lists
' its open refillcoins rows in Grid1, where R or U rows can be voided in both refillcoins and
' cardno. Button2 builds a per-kind summary into Grid2 and the total labels, Button1 prints it and
' enables Button4, and Button4 stamps the rows closed and writes a transreport row. LogDay and
' LogTime are shared by all of these, and pConn's Open state serves as a busy guard while DoEvents
' runs inside the read loops.
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports System.Globalization
Imports System.Resources
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System
Imports System.Net.Sockets

Public Class realcounter
    Dim HttpClient As Object
    Dim PostData, Txt_Str, JSONString, URL, Rec_Data, HostURL As String
    Dim FunPlayStr, WinGiftStr, PCOINStr, MDBStr, FunCardStr, OpertorKind As String
    Dim SQL, AreaStr As String
    Dim vbQUITE As Boolean
    Dim Token_port As Integer
    Dim RM As ResourceManager
    Dim CI As CultureInfo
    Dim Result As MsgBoxResult
    Dim rs1, rs2 As OdbcDataReader
    ''' <summary>
    ''' Till number taken from the chosen atm entry; every refillcoins query, update and insert
    ''' filters on it, and it is empty until a machine is picked.
    ''' </summary>
    Dim BoothNo As String
    Dim WinConn As OdbcConnection = New OdbcConnection()
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As OdbcConnection = New OdbcConnection()
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    ''' <summary>
    ''' Shared connection for the refillcoins and cardno work. Handlers that find it Open exit at
    ''' once, because DoEvents in the read loops lets other clicks run mid-query.
    ''' </summary>
    Dim pConn As OdbcConnection = New OdbcConnection()
    Dim pConnCom As OdbcCommand
    Dim Pcrs As OdbcDataReader
    Dim MDBConn As OleDb.OleDbConnection = New OleDb.OleDbConnection()
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    ''' <summary>
    ''' Set at load and on each summary as "yyyy-MM-dd" and "HH:mm:ss"; they are the summary cutoff,
    ''' the close stamp and the void's lastdate/lasttime.
    ''' </summary>
    Dim LogTime, LogDay As String
    Dim bYYMMDD, eYYMMDD As String
    Dim UseBan As String
    Dim Unpri, Unpoint, Unrate As Double
    ''' <summary>
    ''' Printer name from the first comports row; it stays Nothing when the table has no rows.
    ''' </summary>
    Dim Tickprinter As String
    ''' <summary>
    ''' White-on-red style that marks voided rows on cells 0, 1, 2 and 6 in both the load loop and
    ''' the void handler.
    ''' </summary>
    Dim DColor As DataGridViewCellStyle = New DataGridViewCellStyle()

    Private Sub realcounter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        URL = userlogin.Branch_Url
        HostURL = userlogin.Host_URL
        vbQUITE = False
        ' Str puts a leading space before positive numbers, Trim removes it, and Right("00" & n,
        ' 2) pads to two digits, so month 3 becomes "03".
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' Same padding for the time; Hour gives 0 to 23, so the result is a 24-hour HH:mm:ss that
        ' sorts and compares as text.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        AreaStr = userlogin.Area_Loca
        Unpri = userlogin.UN_Price
        Unpoint = userlogin.UN_Point
        Unrate = userlogin.UN_Rate

        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        MDBConn = New OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        ' Only the first comports row is read; any further rows are ignored.
        If Mrs.Read = True Then
            Tickprinter = Mrs.Item("tickprinter")
        End If
        Mrs.Close()
        MDBConn.Close()

        bYYMMDD = "2021-07-01"
        eYYMMDD = LogDay
        GroupBox1.Text = "營業日期 " & LogDay

        ' Each list entry is "machno-machine"; atm_SelectedIndexChanged splits the machno back out
        ' at the first dash.
        Grid1.Rows.Clear()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from atmip where kindno='A' order by machno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        Winrs = WinConnCom.ExecuteReader
        Do While Winrs.Read
            atm.Items.Add(Winrs.Item("machno") & "-" & Winrs.Item("machine"))
        Loop
        Winrs.Close()
        WinConn.Close()

    End Sub

    ''' <summary>
    ''' Draws the whole summary on one page at fixed coordinates, with columns at x 0, 50, 150, 200
    ''' and 248. It reads Grid2 and the total labels, so it shows whatever the last Button2 run left
    ''' there.
    ''' </summary>
    Private Sub sPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
        Dim barFont As New Font("CODE 3of9", 25)
        Dim bF As Font = New Font("新細明體", 9, FontStyle.Bold)
        Dim itemFont As Font = New Font("新細明體", 12, FontStyle.Bold)
        Dim bsFont As Font = New Font("新細明體", 13, FontStyle.Bold)
        Dim titleFont As Font = New Font("標楷體", 20, FontStyle.Bold)
        Dim sfont As Font = New Font("新細明體", 20, FontStyle.Bold)
        Dim s6font As Font = New Font("新細明體", 10, FontStyle.Bold)
        Dim Y, i As Integer

        With e.Graphics
            Y = 0
            .DrawString(userlogin.Branch_Name, titleFont, Brushes.Black, 0, 0)
            Y = Y + 30
            .DrawString(LogDay, itemFont, Brushes.Black, 0, Y)
            .DrawString("收銀台: " & BoothNo, itemFont, Brushes.Black, 150, Y)
            Y = Y + 20
            .DrawString("列印時間:" & LogTime, s6font, Brushes.Black, 0, Y)
            .DrawString("(點數)", bF, Brushes.Black, 150, Y)
            .DrawString("(代幣)", bF, Brushes.Black, 200, Y)
            Y = Y + 15
            .DrawString("類別", bF, Brushes.Black, 0, Y)
            .DrawString("內容說明", bF, Brushes.Black, 50, Y)
            .DrawString("總金額", bF, Brushes.Black, 150, Y)
            .DrawString("購點數", bF, Brushes.Black, 200, Y)
            .DrawString("贈點", bF, Brushes.Black, 248, Y)
            Y = Y + 15
            .DrawString("---------------------------------------------------------------", bF, Brushes.Black, 0, Y)
            Y = Y + 15
            ' The header ends at Y=95 (30+20+15+15+15). After row i, Y is set to 95+15*(i+1): row
            ' 0 prints at 95, row 1 at 110. This is the same as adding 15 each time.
            For i = 0 To Grid2.Rows.Count - 1
                .DrawString(Grid2.Rows(i).Cells(0).Value, bF, Brushes.Black, 0, Y)
                ' The promo name is cut to 10 characters so it stops before the amount column at
                ' x=150.
                .DrawString(Mid(Grid2.Rows(i).Cells(1).Value, 1, 10), bF, Brushes.Black, 50, Y)
                .DrawString(Grid2.Rows(i).Cells(2).Value, bF, Brushes.Black, 150, Y)
                .DrawString(Grid2.Rows(i).Cells(3).Value, bF, Brushes.Black, 200, Y)
                .DrawString(Grid2.Rows(i).Cells(4).Value, bF, Brushes.Black, 248, Y)
                Y = 95 + 15 * (i + 1)
            Next i
            .DrawString("---------------------------------------------------------------", bF, Brushes.Black, 0, Y)
            Y = Y + 15
            .DrawString("總儲值金額$:", itemFont, Brushes.Black, 0, Y)
            .DrawString(money.Text, itemFont, Brushes.Black, 200, Y)

            Y = Y + 20
            .DrawString("總儲值點數:", itemFont, Brushes.Black, 0, Y)
            .DrawString(credit.Text, itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("總贈送點數:", itemFont, Brushes.Black, 0, Y)
            .DrawString(bonus.Text, itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("總回收代幣:", itemFont, Brushes.Black, 0, Y)
            .DrawString(coins.Text, itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("總回存點數:", itemFont, Brushes.Black, 0, Y)
            .DrawString(outcredit.Text, itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("發出附屬卡$:", itemFont, Brushes.Black, 0, Y)
            .DrawString(subcard.Text, itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("回收附屬卡$:", itemFont, Brushes.Black, 0, Y)
            .DrawString(desubcard.Text, itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("公關招待點數:", itemFont, Brushes.Black, 0, Y)
            .DrawString(freecredit.Text, itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("---------------------------------------------------------------", bF, Brushes.Black, 0, Y)
            Y = Y + 15

            .DrawString("營收總金額::", itemFont, Brushes.Black, 0, Y)
            ' Revenue is money plus issued plus returned sub-card amounts; e.g. 1000+200+100
            ' prints 1300.
            .DrawString(Val(money.Text) + Val(subcard.Text) + Val(desubcard.Text), itemFont, Brushes.Black, 200, Y)
            Y = Y + 20
            .DrawString("點數均值:", itemFont, Brushes.Black, 0, Y)
            ' Average price per point is money over credit plus bonus, rounded to 2 places; e.g.
            ' 1000/(900+100) prints 1. A zero sum prints "-" so there is no division by zero.
            If Val(credit.Text) + Val(bonus.Text) <> 0 Then
                .DrawString(Math.Round(Val(money.Text) / (Val(credit.Text) + Val(bonus.Text)), 2), itemFont, Brushes.Black, 200, Y)
                Y = Y + 40
            Else
                .DrawString("-", itemFont, Brushes.Black, 200, Y)
                Y = Y + 40
            End If
            .DrawString("會計:                     製表:", itemFont, Brushes.Black, 0, Y)
        End With
        barFont.Dispose() : bF.Dispose() : itemFont.Dispose() : bsFont.Dispose() : titleFont.Dispose() : sfont.Dispose() : s6font.Dispose()
    End Sub
    ''' <summary>
    ''' Printing is what enables Button4, so a shift can only be closed after its summary has been
    ''' printed. Picking another machine disables it again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Button4.Enabled = True
        sPrint.PrinterSettings.PrinterName = Tickprinter
        sPrint.Print()
    End Sub

    ''' <summary>
    ''' Builds the shift summary. Refreshing LogDay and LogTime here makes this moment the cutoff
    ''' that the later close uses for its update and its stamp.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        GroupBox2.Text = "交班時間 " & LogDay & " " & LogTime
        GroupBox2.Visible = True
        ' The labels are zeroed because the loop adds to them with Val(label) and would otherwise
        ' stack onto the previous summary.
        money.Text = 0
        credit.Text = 0
        bonus.Text = 0
        outcredit.Text = 0
        coins.Text = 0
        desubcard.Text = 0
        subcard.Text = 0
        freecredit.Text = 0

        Grid2.Rows.Clear()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' Voided rows (ban='*'), rows already closed by a shift (overtime not empty) and rows
        ' logged after this summary time are left out. One summary row is produced per kind and
        ' promotion.
        SQL = "select mach_no,kindno,promono,promoname,sum(money) tmoney,sum(credit) tcredit,sum(bonus) tbonus from refillcoins where mach_no=? and overtime='' and ban<>'*' and vtime<=? group by  kindno,promono "
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@mach_no", "" & BoothNo)
        pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            ' DoEvents keeps the form painting; the Open guard on pConn keeps other handlers from
            ' starting their own query meanwhile.
            Application.DoEvents()
            UseBan = ""
            ' Only R, I, S, T and U feed the totals. O, P and B rows are listed in Grid2 but
            ' counted nowhere, and an unknown kind gets an empty type text.
            Select Case Pcrs.Item("kindno")
                Case "R"
                    UseBan = "儲值"
                    ' Promos of one kind add up; e.g. two R promos with 500 and 300 give money
                    ' 800.
                    money.Text = Val(money.Text) + Pcrs.Item("tmoney")
                    credit.Text = Val(credit.Text) + Pcrs.Item("tcredit")
                    bonus.Text = Val(bonus.Text) + Pcrs.Item("tbonus")
                Case "O"
                    UseBan = "提幣"
                Case "P"
                    UseBan = "ATM提幣"
                Case "B"
                    UseBan = "ATM儲值"
                Case "I"
                    UseBan = "回收代幣"
                    ' For recovered tokens, the summed money goes to returned points (outcredit)
                    ' and the summed credit goes to coins.
                    outcredit.Text = Val(outcredit.Text) + Pcrs.Item("tmoney")
                    coins.Text = Val(coins.Text) + Pcrs.Item("tcredit")
                Case "S"
                    UseBan = "發附屬卡"
                    subcard.Text = Val(subcard.Text) + Pcrs.Item("tmoney")
                Case "T"
                    UseBan = "回收附卡"
                    desubcard.Text = Val(desubcard.Text) + Pcrs.Item("tmoney")
                Case "U"
                    UseBan = "公關招待"
                    ' Complimentary rows count credit plus bonus as one figure.
                    freecredit.Text = Val(freecredit.Text) + Pcrs.Item("tcredit") + Pcrs.Item("tbonus")
            End Select
            ' Cells 0 to 4 are what PrintPage draws. Cell 5, the till, is kept but not printed.
            Grid2.Rows.Add(UseBan, Pcrs.Item("promoname"), Pcrs.Item("tmoney"), Pcrs.Item("tcredit"), Pcrs.Item("tbonus"), Pcrs.Item("mach_no"))
        Loop
        Pcrs.Close()
        pConn.Close()
    End Sub

    ''' <summary>
    ''' Hides the summary panel only; the labels and Grid2 keep their values.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox2.Visible = False
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' DefaultButton2 makes No the default, so pressing Enter does not close the shift.
        Result = MsgBox("是否要交班結帳?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "結帳")
        If Result = vbNo Then
            Exit Sub
        End If
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        Try
        ' The close time is the LogDay and LogTime taken when the summary was built. The update
        ' covers only open rows of the till logged up to the summary time, matching the report
        ' row below, which takes its figures from the summary labels.
        SQL = "update refillcoins set overtime='" & LogDay & " " & LogTime & "' where mach_no=? and overtime='' and vtime<=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@mach_no", "" & BoothNo)
        pConnCom.Parameters.AddWithValue("@vtime", LogDay & " " & LogTime)
        pConnCom.ExecuteNonQuery()

        ' The figures come from the summary labels, not from a new query, and the ticket column is
        ' always written as 0. Only mach_no is a parameter; the other values are placed in the
        ' text as quoted strings.
        SQL = "insert into transreport (mach_no,vtime,user,money,credit,bonus,ticket,recoins,savecredit,subcard,resubcard,freecredit) values (?,'" & LogDay & " " & LogTime & "','" & tTransfer(userlogin.User_Name) & "','" & Val(money.Text) & "','" & Val(credit.Text) & "'," & "'" & Val(bonus.Text) & "','" & Val(0) & "','" & Val(coins.Text) & "','" & Val(outcredit.Text) & "','" & Val(subcard.Text) & "','" & Val(desubcard.Text) & "','" & Val(freecredit.Text) & "')"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@mach_no", "" & BoothNo)
        pConnCom.ExecuteNonQuery()

        Finally
        pConn.Close()
        End Try
        ' Disabling Button4 after success stops the same summary from being closed twice. A new
        ' close needs another print first.
        Button4.Enabled = False
        GroupBox2.Visible = False
        MsgBox("完成交易", MsgBoxStyle.OkOnly, "結束")
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Guards run in order: the grid has rows, no query is running, permission flag 17 is
        ' nonzero, cell 10 kind is R or U, and cell 9 is not already "*".
        If Grid1.Rows.Count = 0 Then Exit Sub
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If userlogin.User_level(17) = 0 Then
            MsgBox("未開此權限", MsgBoxStyle.OkOnly, "取消交易")
            Exit Sub
        End If
        If (Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(10).Value <> "R") And (Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(10).Value <> "U") Then
            Exit Sub
        End If
        If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(9).Value = "*" Then
            Exit Sub
        End If
        ' The prompt shows vtime, kind text, promo name and account from cells 0, 1, 2 and 6, one
        ' per line.
        Result = MsgBox(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(2).Value & Chr(13) & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(6).Value & Chr(13) & "是否要作廢?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "作廢")
        If Result = vbNo Then
            Exit Sub
        End If
        ' The grid is marked before either database update runs. Grid2 and the totals are not
        ' changed, so a summary built earlier still counts this row until Button2 is pressed
        ' again.
        Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(9).Value = "*"
        Grid1.Item(0, Grid1.CurrentCell.RowIndex).Style = DColor
        Grid1.Item(1, Grid1.CurrentCell.RowIndex).Style = DColor
        Grid1.Item(2, Grid1.CurrentCell.RowIndex).Style = DColor
        Grid1.Item(6, Grid1.CurrentCell.RowIndex).Style = DColor

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        Try
        ' Every refillcoins row with the same till, vtime and member number is marked. The grid's
        ' cells only carry these three keys for the row.
        SQL = "update refillcoins set ban='*' where mach_no=? and vtime=? and member_no=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@mach_no", "" & BoothNo)
        pConnCom.Parameters.AddWithValue("@vtime", "" & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value)
        pConnCom.Parameters.AddWithValue("@member_no", "" & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(7).Value)
        pConnCom.ExecuteNonQuery()

        ' This takes the voided row's points back off the card it charged (its card_no is the
        ' row's Tag), not off the member's other cards: Cells(4) credit comes from
        ' newcredit, Cells(5) bonus from newbonus, Cells(3) money from amount, and Cells(11)
        ' ticket from newticket. lastpoint is reduced by 0, so it is unchanged. LogTime is the one
        ' set at load or at the last summary, not the moment of the void.
        SQL = "update cardno  set newcredit=newcredit-'" & Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(4).Value) & "',newbonus=newbonus-'" & Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(5).Value) & "',amount=amount-'" & Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3).Value) & "',newticket=newticket- '" & Val(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(11).Value) & "',lastpoint=lastpoint-'" & Val(0) & "',lastdate='" & LogDay & "',lasttime='" & Mid(LogTime, 1, 5) & "' where  member_no=? and card_no=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@member_no", "" & Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(7).Value)
        pConnCom.Parameters.AddWithValue("@card_no", "" & Grid1.Rows(Grid1.CurrentCell.RowIndex).Tag)
        pConnCom.ExecuteNonQuery()
        Finally
        pConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' This is the close button bound to Button5; Button5_Click above has no Handles clause.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Loads the chosen till's open rows into Grid1 and resets the summary panel and Button4.
    ''' </summary>
    Private Sub atm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles atm.SelectedIndexChanged
        Dim memberstr As String
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        ' The till number is the text before the first dash; e.g. "05-Front" gives "05". With no
        ' dash, IndexOf returns -1 and Mid raises an ArgumentException.
        BoothNo = Mid(atm.Text, 1, atm.Text.IndexOf("-"))
        Grid1.Rows.Clear()
        GroupBox2.Visible = False
        Button4.Enabled = False
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        Try
        ' Rows closed by a shift drop out because their overtime is set. Voided rows still appear
        ' here, newest first, in red.
        SQL = "select * from refillcoins where mach_no=? and overtime='' order by vtime desc"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@mach_no", "" & BoothNo)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            Application.DoEvents()
            UseBan = ""
            Select Case Pcrs.Item("kindno")
                Case "R"
                    UseBan = "儲值"
                Case "O"
                    UseBan = "提幣"
                Case "P"
                    UseBan = "ATM提幣"
                Case "B"
                    UseBan = "ATM儲值"
                Case "I"
                    UseBan = "回收代幣"
                Case "S"
                    UseBan = "發附屬卡"
                Case "T"
                    UseBan = "回收附卡"
                Case "U"
                    UseBan = "公關招待"
            End Select
            memberstr = ""
            ' Only a 13-character member_no triggers the cardno lookup. Otherwise, or when no card
            ' row matches, the account cell stays empty.
            If Len(Pcrs.Item("member_no")) = 13 Then
                SQL = "select * from cardno where member_no=? and card_no=?"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@member_no", "" & Pcrs.Item("member_no"))
                pConnCom.Parameters.AddWithValue("@card_no", "" & Pcrs.Item("card_no"))
                rs1 = pConnCom.ExecuteReader
                If rs1.Read = True Then
                    memberstr = rs1.Item("memberno")
                End If
                rs1.Close()
            End If
            ' The column order here is what the void handler indexes: 0 vtime, 1 kind text, 2
            ' promo, 3 money, 4 credit, 5 bonus, 6 account, 7 member_no, 8 mach_no, 9 ban, 10
            ' kindno, 11 ticket, 12 user. The row's Tag keeps the card_no it charged.
            Grid1.Rows.Add(Pcrs.Item("vtime"), UseBan, Pcrs.Item("promoname"), Pcrs.Item("money"), Pcrs.Item("credit"), Pcrs.Item("bonus"), memberstr, Pcrs.Item("member_no"), Pcrs.Item("mach_no"), Pcrs.Item("ban"), Pcrs.Item("kindno"), Pcrs.Item("ticket"), Pcrs.Item("user"))
            Grid1.Rows(Grid1.Rows.Count - 1).Tag = Pcrs.Item("card_no")
            If Pcrs.Item("ban") = "*" Then
                Grid1.Item(0, Grid1.Rows.Count - 1).Style = DColor
                Grid1.Item(1, Grid1.Rows.Count - 1).Style = DColor
                Grid1.Item(2, Grid1.Rows.Count - 1).Style = DColor
                Grid1.Item(6, Grid1.Rows.Count - 1).Style = DColor
            End If
        Loop
        Pcrs.Close()
        Finally
        pConn.Close()
        End Try
    End Sub

End Class
