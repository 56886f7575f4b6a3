' Looks up one member card's transaction history for a date range across two ODBC databases and
' lists it in GRID1. The form load copies connection strings and settings from userlogin, sets
' both date boxes to today and fills the grid with 22 blank rows. Button1_Click normalizes the
' typed card number and finds the card, then shows its balances. It then runs one query per table,
' each adding rows, and finally pads the grid to 22 rows and sorts it newest first. pConn and
' WinConn are form fields shared by the re-entry check at the top of the click handler and by its
' Finally block, which closes both.
Imports System.IO.Ports
Imports System.IO.IsolatedStorage
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.MemoryStream
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Threading.Thread
Imports System.Text.Encoding
Imports System.Math
Imports QRCoder

Public Class tradelist
    Dim VoiceLang As String
    Dim HttpClient As Object, PostData As String, Txt_Str As String, JSONString As String
    Dim URL As String, Rec_Data As String, Coinout_loss As Integer
    Dim ReaderReady As Boolean = False, PressSTOP As Integer = 0
    Public xKindno As String, bDataOut(10) As Byte, ATMData(5) As Byte, Token_port As Integer, Stop_Paper, End_t As Boolean, Paper_port As Integer
    Dim Note As String, B_Note(8) As String, Data_Note As String = "", Data_Dig As Integer = 0
    Dim rnd = New Random, Booth As String, Start_cardIn As Boolean
    Dim FunPlayStr, WinGiftStr, PCOINStr, MDBStr, FunCardStr, OpertorKind As String
    Dim SQL, AreaStr As String, vbQUITE As Boolean
    Dim RM As Resources.ResourceManager, CI As Globalization.CultureInfo, Result As MsgBoxResult
    Dim FunConn As New OdbcConnection, FunConnCom As OdbcCommand
    Dim rs, rs1, rs2 As OdbcDataReader, WinConn As New OdbcConnection, WinConnCom As OdbcCommand, Winrs As OdbcDataReader
    Dim FunCardCon As New OdbcConnection, FunCardConCom As OdbcCommand, FunCardRs As OdbcDataReader
    Dim pConn As New OdbcConnection, pConnCom As OdbcCommand
    Dim MDBConn As New OleDb.OleDbConnection, MDBCom As OleDbCommand, Mrs As OleDbDataReader
    ''' <summary>
    ''' LogDay holds year-month-day text that seeds the date boxes and replaces an invalid date, but
    ''' Button1_Click overwrites it with the begin date, so later resets use the last queried begin
    ''' date.
    ''' </summary>
    Dim LogTime, LogDay As String, hubqty As Integer, Checksum As Long
    Dim myerror As Exception, Unpri, Unpoint, Unrate As Double
    ''' <summary>
    ''' NowLIST counts the rows added by the current query so the grid can be padded up to 22 rows
    ''' afterwards.
    ''' </summary>
    Dim Coin1_Num, Coin2_Num, Paper_Num, NowLIST As Integer
    Dim RF_ST As Boolean, ViPIDSTR As String, DataChecksum As Double, SelKind As Integer, ResData As String, newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim sReaderList As String  '雲端讀卡機清冊
    Dim ReaderCount As Integer  '讀卡機數量
    Dim sReaderGroup As String  '群組列表
    Dim RFcbReader As String  '當前選取的讀卡機
    Dim codeB As String
    Private Sub GRID1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GRID1.CellContentClick

    End Sub
    Private Sub tradelist_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Runs on every activation, not just the first, so returning to the form always puts the
        ' cursor back in the card number box.
        Memberno.Focus()
    End Sub
    Private Sub tradelist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        URL = userlogin.Branch_Url
        Start_cardIn = True
        vbQUITE = False
        ' Each part is zero-padded by prepending "00" and keeping the last two characters, so
        ' month 3 becomes "03"; the result matches the first ten characters of vtime that the
        ' refillcoins query compares as text.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        begdate.Text = LogDay
        enddate.Text = LogDay
        xKindno = "A" '下傳會員卡片資料
        Booth = userlogin.Booth_No
        AreaStr = userlogin.Area_Loca
        Unpri = userlogin.UN_Price
        Unpoint = userlogin.UN_Point
        Unrate = userlogin.UN_Rate
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        GRID1.EnableHeadersVisualStyles = False '設定 標題列不開啟視覺效果 才能改顏色
        For i = 0 To GRID1.Columns.Count - 1
            GRID1.Columns(i).HeaderCell.Style.ForeColor = Color.Brown
        Next
        Msg.Text = "請輸入會員卡號"
        ' Balances start at zero until a card is queried; Memberno_Click resets them the same way.
        Ticket.Text = 0
        credit.Text = 0
        Memberno.Text = ""
        Start_cardIn = True
        GRID1.Rows.Clear()
        ' Pre-filling 22 empty rows gives the grid the same minimum height that Button1_Click
        ' restores after each query.
        For i = 1 To 22
            GRID1.Rows.Add("")
        Next i
        Memberno.Focus()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' pConn and WinConn stay open while the queries run, and Application.DoEvents in the read
        ' loops can deliver another click during that time. This check drops that click instead of
        ' starting a second query.
        If pConn.State = ConnectionState.Open OrElse WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Dim pMEMBERNO, pBRATICKET, pBRANO, pPCOINNO, pCARDNO, PBRANO2 As String
        If Trim(Memberno.Text) = "" Then Exit Sub
        If Not IsDate(begdate.Text) Then MsgBox("日期有誤", , "Error") : begdate.Text = LogDay : Exit Sub
        If Not IsDate(enddate.Text) Then MsgBox("日期有誤", , "Error") : enddate.Text = LogDay : Exit Sub
        GRID1.Rows.Clear()
        ' Keeps the first three characters as the prefix and right-aligns the rest to nine
        ' characters, so "TNR105" becomes "TNR000000105". Shorter input is kept as the prefix
        ' and followed by nine zeros.
        pPCOINNO = Mid(Memberno.Text, 1, 3) : Memberno.Text = pPCOINNO & Microsoft.VisualBasic.Right(Pcoin_Data.FillChar(9, "0") & Mid(Memberno.Text, 4), 9)
        ' From here LogDay is the begin date for every query below, not today's date.
        LogDay = begdate.Text : Dim vbDATE = enddate.Text
        Try
        ' Both connections are opened up front, which also arms the re-entry check above until the
        ' Finally block closes them.
        WinConn = New OdbcConnection(WinGiftStr) : WinConn.Open()
        pConn = New OdbcConnection(PCOINStr) : pConn.Open()
        ' Sorting by card_no descending makes the single row read below the member's
        ' highest-numbered card; any other cards for the member are ignored.
        SQL = "Select * from cardno where memberno=? order by card_no desc"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        rs = pConnCom.ExecuteReader()
        If rs.Read = False Then
            WinConn.Close() : rs.Close() : pConn.Close()
            MsgBox("查無此卡號", , "Error")
            Memberno.Text = ""
            Memberno.Focus()
            Exit Sub
        Else
            ' Balances are shown only when the card was last used at this branch; otherwise both
            ' boxes are blanked rather than left showing another card's values.
            If rs.Item("lastbrano") = userlogin.Branch_NO Then
                Ticket.Text = rs.Item("newticket")
                ' The displayed credit is the sum of the two columns, e.g. newcredit 100 and
                ' newbonus 20 show as 120.
                credit.Text = rs.Item("newcredit") + rs.Item("newbonus")
            Else
                Ticket.Text = "" : credit.Text = ""
            End If
            Msg.Text = "查詢中...."
            pMEMBERNO = rs.Item("member_no") : pCARDNO = rs.Item("card_no")
            ' A found row whose member or card number is blank is treated the same as no row at
            ' all.
            If pMEMBERNO = "" Or pCARDNO = "" Then
                WinConn.Close() : rs.Close() : pConn.Close()
                MsgBox("查無此卡號", , "Error")
                Memberno.Text = ""
                Memberno.Focus()
                Exit Sub
            Else
                pBRATICKET = "" : PBRANO2 = ""
                SQL = "Select * from branch where branchser=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                ' The branch key is the value Pcoin_Data.HexDec returns for the first four
                ' characters of the card number, passed as text.
                WinConnCom.Parameters.AddWithValue("@branchser", CStr(Pcoin_Data.HexDec(Mid(pCARDNO, 1, 4))))
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read = True Then
                    pBRANO = Winrs("brano") & Winrs("branch")
                    ' The card number is right-aligned in the width left after the branch code, so
                    ' a two-character brano with cardno 123 gives the brano followed by
                    ' "00000123".
                    PBRANO2 = Winrs("brano") & Microsoft.VisualBasic.Right("0000000000" & Trim(Str(rs("cardno"))), 10 - Len(Winrs("brano")))
                End If
                Winrs.Close()
                rs.Close()

                NowLIST = 0
                Dim Str10 As String = "", Cno As Integer = 0

                GRID1.Rows.Clear()
                'Refillcoins
                SQL = "select * from refillcoins where card_no=? and (kindno<>'S' and kindno<>'T') and " &
                    "(left(vtime,10)>=?" &
                    " and left(vtime,10)<=?) order by vtime desc " & pBRATICKET
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", pCARDNO)
                pConnCom.Parameters.AddWithValue("@begdate", LogDay)
                pConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                rs = pConnCom.ExecuteReader
                Do While rs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = ""
                    Select Case rs.Item("kindno")
                        Case "R"
                            '儲值
                            Str10 = "儲值"
                            If rs.Item("ban") = "*" Then Str10 = "儲值(已作廢)"
                            Cno = rs("credit") + rs("bonus")
                        Case "O"
                            '提幣
                            Str10 = "提幣" : Cno = -1 * rs("money")
                        Case "P"
                            'ATM提幣
                            Str10 = "ATM提幣" : Cno = -1 * rs("money")
                        Case "B"
                            '自助式儲值
                            Str10 = "ATM儲值"
                            If rs.Item("ban") = "*" Then Str10 = "ATM儲值(已作廢)"
                            Cno = rs("credit") + rs("bonus")
                        Case "I"
                            '回收代幣
                            Str10 = "回收代幣" : Cno = rs("money")
                        Case "S"
                            '發附屬卡
                            Str10 = "發附屬卡"
                        Case "T"
                            '回收附卡
                            Str10 = "回收附卡"
                        Case "U"
                            '公關招待
                            Str10 = "公關招待"
                            If rs.Item("ban") = "*" Then Str10 = "招待(已作廢)"
                            Cno = rs("bonus")
                    End Select

                    ' The ticket column comes straight from the row, while the two columns after
                    ' it are fixed at zero for this table.
                    GRID1.Rows.Add(rs.Item("vtime"), rs.Item("mach_no"), Cno, rs.Item("ticket"), 0, 0, Str10, "")
                Loop
                rs.Close()

                'subsaveticket
                SQL = "select * from subsaveticket where  card_no=?" &
                      " and (vdate>=? and vdate<=?) order by vtime desc " & pBRATICKET
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", pCARDNO)
                pConnCom.Parameters.AddWithValue("@begdate", LogDay)
                pConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                rs = pConnCom.ExecuteReader
                Do While rs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = "自助存票"
                    Cno = 0
                    ' Saved tickets go in the fifth column, with no credit or ticket change.
                    GRID1.Rows.Add(rs.Item("vdate") & " " & rs.Item("vtime"), rs.Item("mach_no"), Cno, 0, rs.Item("qty"), 0, Str10, rs.Item("subcard_no"))
                Loop
                rs.Close()
                'subsavecoins
                SQL = "select * from subsavecoins where  card_no=?" &
                      " and (vdate>=? and vdate<=?) order by vtime desc " & pBRATICKET
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", pCARDNO)
                pConnCom.Parameters.AddWithValue("@begdate", LogDay)
                pConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                rs = pConnCom.ExecuteReader
                Do While rs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = "自助存幣"
                    Cno = rs("qty")
                    ' Saved coins count as a positive credit amount in the third column.
                    GRID1.Rows.Add(rs.Item("vdate") & " " & rs.Item("vtime"), rs.Item("mach_no"), Cno, 0, 0, 0, Str10, rs.Item("subcard_no"))
                Loop
                rs.Close()
                'subelecoins
                SQL = "select * from subelecoins where  card_no=?" &
                      " and (vdate>=? and vdate<=?) order by vtime desc " & pBRATICKET
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", pCARDNO)
                pConnCom.Parameters.AddWithValue("@begdate", LogDay)
                pConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                rs = pConnCom.ExecuteReader
                Do While rs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = "玩機台"
                    Dim mach_no As String = rs.Item("mach_no")
                    ' Play deducts both quantities, e.g. qty 30 with lastbonus 5 shows -35.
                    Cno = -1 * (rs("qty") + rs("lastbonus"))
                    SQL = "select * from machcurr where mach_no=?"
                    ' This lookup runs on pConn while rs is still open on the same connection, so
                    ' the driver must allow a second active reader. When machcurr has no row, the
                    ' raw mach_no is shown.
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@mach_no", mach_no)
                    rs1 = pConnCom.ExecuteReader
                    If rs1.Read Then
                        mach_no = rs1.Item("machine")
                    End If
                    rs1.Close()
                    GRID1.Rows.Add(rs.Item("vdate") & " " & rs.Item("vtime"), mach_no, Cno, 0, 0, 0, Str10, rs.Item("subcard_no"))
                Loop
                rs.Close()
                'subeleticket
                SQL = "select * from subeleticket where  card_no=?" &
                       " and (vdate>=? and vdate<=?) order by vtime desc " & pBRATICKET
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@card_no", pCARDNO)
                pConnCom.Parameters.AddWithValue("@begdate", LogDay)
                pConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                rs = pConnCom.ExecuteReader
                Do While rs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Dim mach_no As String = rs.Item("mach_no")
                    Str10 = "出電子票"
                    Cno = rs("qty")
                    SQL = "select * from machcurr where mach_no=?"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@mach_no", mach_no)
                    rs1 = pConnCom.ExecuteReader
                    If rs1.Read Then
                        mach_no = rs1.Item("machine")
                    End If
                    rs1.Close()
                    ' Electronic tickets issued go in the ticket column, not the credit column.
                    GRID1.Rows.Add(rs.Item("vdate") & " " & rs.Item("vtime"), mach_no, 0, Cno, 0, 0, Str10, rs.Item("subcard_no"))
                Loop
                rs.Close()

                'handcredit
                SQL = "select * from handcredit where  member_no=?" &
                      " and (date>=? and date<=?) order by vtime desc " & pBRATICKET
                pConnCom = New OdbcCommand(SQL, pConn)
                ' handcredit is matched by member number rather than card number, so entries from
                ' any card of the member are listed.
                pConnCom.Parameters.AddWithValue("@member_no", pMEMBERNO)
                pConnCom.Parameters.AddWithValue("@begdate", LogDay)
                pConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                rs = pConnCom.ExecuteReader
                Do While rs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = ""
                    ' Only CO and DE get a label; any other handkind leaves both the description
                    ' and the second cell blank.
                    Select Case rs.Item("handkind")
                        Case "CO"
                            Str10 = "移轉合併"
                        Case "DE"
                            Str10 = "移轉扣點"
                    End Select
                    GRID1.Rows.Add(rs.Item("vtime"), Str10, rs.Item("addtick"), 0, 0, 0, Str10, "")
                Loop
                rs.Close()
                ' pConn is no longer needed, and the remaining three tables are read through
                ' WinConn.
                pConn.Close()

                'rfsubpaybox
                SQL = "select * from rfsubpaybox where  member_no=?" &
                      " and (date>=? and date<=?) order by vtime desc " & pBRATICKET
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@member_no", pMEMBERNO)
                WinConnCom.Parameters.AddWithValue("@begdate", LogDay)
                WinConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                Winrs = WinConnCom.ExecuteReader
                Do While Winrs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = "兌換贈品"
                    ' A negative extick marks a returned gift. The sixth column is negated, so an
                    ' exchange of 40 tickets shows -40 and a return shows a positive number.
                    If Winrs("extick") < 0 Then Str10 = "贈出退回"
                    GRID1.Rows.Add(Winrs.Item("vtime"), "", 0, 0, 0, -1 * Winrs.Item("extick"), Str10, "")
                Loop
                Winrs.Close()

                'rfhandcard
                SQL = "select * from rfhandcard where member_no=?" &
                     " and (date>=? and date<=?) order by vtime desc " & pBRATICKET
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@member_no", pMEMBERNO)
                WinConnCom.Parameters.AddWithValue("@begdate", LogDay)
                WinConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                Winrs = WinConnCom.ExecuteReader
                Do While Winrs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = Winrs("handname")
                    Dim mach_no As String = ""
                    ' The machine column is read only when machno is non-empty, so rows without a
                    ' machine get a blank cell.
                    If Winrs.Item("machno") <> "" Then
                        mach_no = Winrs.Item("machine")
                    End If
                    GRID1.Rows.Add(Winrs.Item("vtime"), mach_no, 0, Winrs.Item("addtick"), 0, 0, Str10, "")
                Loop
                Winrs.Close()

                'rfcardmember
                SQL = "select * from rfcardmember where  member_no=?" &
                     " and (date>=? and date<=?) order by vtime desc " & pBRATICKET
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@member_no", pMEMBERNO)
                WinConnCom.Parameters.AddWithValue("@begdate", LogDay)
                WinConnCom.Parameters.AddWithValue("@enddate", vbDATE)
                Winrs = WinConnCom.ExecuteReader
                Do While Winrs.Read()
                    Application.DoEvents()
                    NowLIST = NowLIST + 1
                    Str10 = "裁票"
                    Dim mach_no As String = ""
                    ' Ticket cutting puts extick in the fifth column, the same column used for
                    ' self-service ticket saves.
                    GRID1.Rows.Add(Winrs.Item("vtime"), mach_no, 0, 0, Winrs.Item("extick"), 0, Str10, "")
                Loop
                Winrs.Close()
                WinConn.Close()


                ' Pads the grid to 22 rows, e.g. 5 result rows get 17 blank rows. With 22 or more
                ' rows the loop does not run and nothing is added.
                If NowLIST <> 22 Then
                    For i = NowLIST + 1 To 22
                        GRID1.Rows.Add("")
                    Next
                End If
                If GRID1.Rows.Count <> 0 Then
                    ' Sorting on the first column descending interleaves the rows from all tables
                    ' by their time text instead of keeping them grouped by table.
                    GRID1.Sort(GRID1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
                End If
                Msg.Text = "查詢完成,請輸入會員卡號"
            End If

        End If

        Finally
            ' Also runs after the early Exit Sub paths and on exceptions, so the connections are
            ' closed and the re-entry check lets the next click through. Closing an already-closed
            ' connection does not throw.
            pConn.Close() : WinConn.Close()
        End Try

    End Sub

    Private Sub Memberno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Memberno.Click
        ' Clicking the box starts a new lookup by clearing the number and zeroing both balances.
        Memberno.Text = "" : credit.Text = 0 : Ticket.Text = 0
        Memberno.Focus()
    End Sub

    Private Sub Memberno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Memberno.KeyPress
        ' Codes 97 to 122 are the lowercase ASCII letters; subtracting 32 gives the uppercase
        ' letter, so 'a' (97) becomes 'A' (65). Other characters pass through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub Memberno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Memberno.TextChanged

    End Sub

    Private Sub begdate_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles begdate.MaskInputRejected

    End Sub

    Private Sub Msg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msg.Click

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub credit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles credit.Click

    End Sub

    Private Sub Ticket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ticket.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
