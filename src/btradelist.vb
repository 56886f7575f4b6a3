' Windows form that looks up a member card by the number typed into Memberno and lists its ticket
' history in Grid1. Button1 reads the card's balances from the cardno table over the PCOIN
' connection and builds a card serial from the branch code and card number. It then gathers rows
' from handcard, cardmember, subpaybox, their rf counterparts, eleticket and saveticket into one
' grid sorted newest first. Load copies the connection strings from userlogin, and the member_no
' and card_no boxes filled by a lookup are what Button2 later writes back to the VIP card
' database.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO.Ports
Public Class btradelist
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


    Dim UserID, LogTime, LogDay As String
    Dim Mach_no, Mach_ser As String
    Dim Coin_NO As String
    Dim OpertorKind As String
    Dim SQL As String
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim WinGiftStr As String
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    Dim PCOINStr As String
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

    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo

    Dim IsueLogDay As String
    Dim Foreign As Integer
    Dim Cgift, Cmsg As Integer
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim All_Mach, Mach_N, Mach_X As String
    ''' <summary>
    ''' Shared cell styles: DColor (white on red) marks redemption rows, and OColor (white on blue)
    ''' marks rows whose cardno differs from the looked-up card serial. Every marked cell is given
    ''' the same instance.
    ''' </summary>
    Dim DColor As New DataGridViewCellStyle
    Dim OColor As New DataGridViewCellStyle
    Private Sub btradelist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Memberno.Focus()
    End Sub

    Private Sub btradelist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The write-back button is only revealed when the operator kind is SUPERVISOR in any
        ' letter case, so Button2_Click is unreachable for other operators.
        If UCase(userlogin.Opertor_Kind) = "SUPERVISOR" Then
            Button2.Visible = True
        End If
        VIPCARDStr = userlogin.VIPCard_Str

        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
        DColor.ForeColor = Color.White
        DColor.BackColor = Color.Red
        OColor.ForeColor = Color.White
        OColor.BackColor = Color.Blue

        ' Builds zero-padded "HH:mm:ss" and "yyyy-MM-dd" strings by hand: for 9:05:03, Str(9)
        ' gives " 9", Trim gives "9", "009" and Right 2 give "09".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        brano.Text = ""


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim cardserno As String
        Dim storeno As String


        ' PConn is replaced on every lookup and closed in the Finally block, so an open state
        ' means a lookup is still running and a second one is refused. Before the first click it
        ' is a new, closed connection.
        If PConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        If Trim(Memberno.Text) = "" Then Exit Sub
        storeno = Mid(Memberno.Text, 1, 3)
        ' Outside area "C", the input is normalized to its first three characters plus the last 9
        ' characters of the Pcoin_Data.FillChar(9, "0") result joined with everything after
        ' position 3. Button2 later expects this 12-character form.
        If Not userlogin.Area_Loca = "C" Then
            Memberno.Text = storeno & Strings.Right(Pcoin_Data.FillChar(9, "0") & Mid(Memberno.Text, 4), 9)
        End If

        Grid1.Rows.Clear()

        credit.ForeColor = Color.Blue
        Ticket.ForeColor = Color.Blue
        credit.Text = 0
        Ticket.Text = 0
        cardserno = ""
        brano.Text = ""
        issuedate.Text = ""
        card_no.Text = ""
        member_no.Text = ""
        oldticket.Text = 0
        point.Text = 0
        Try
        ' Both connections are opened inside the Try so the Finally block closes them even when a
        ' query throws. With no Catch, the exception still propagates, and the sort and completion
        ' message are skipped.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()

        SQL = "select * from cardno where memberno=? order by card_no desc"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
        VIPrs = pConnCom.ExecuteReader()
        ' Only the first row is used, which is the highest card_no because of the descending
        ' order.
        If VIPrs.Read Then
            ' A banned card ("*") only raises a message, and the lookup carries on filling
            ' balances and history.
            If VIPrs("ban") = "*" Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            End If
            ' When the card was last used at another branch, the balances turn yellow and brano
            ' shows the label followed by that branch number.
            If VIPrs("lastbrano") <> userlogin.Branch_NO Then
                credit.ForeColor = Color.Yellow
                Ticket.ForeColor = Color.Yellow
                brano.Text = "已跨店至" & VIPrs("lastbrano")
            End If

            ' The credit shown is newcredit plus newbonus. Ticket shows newticket and oldticket
            ' shows lastticket.
            credit.Text = VIPrs("newcredit") + VIPrs("newbonus")
            Ticket.Text = VIPrs("newticket")
            oldticket.Text = VIPrs("lastticket")

            issuedate.Text = Format(VIPrs("issuedate"), "yyyy-MM-dd")
            card_no.Text = VIPrs("card_no")
            member_no.Text = VIPrs("member_no")
            point.Text = VIPrs("lastpoint")


            cardserno = ""

            ' Maps the card's storeno to the branch table's brano, which becomes the prefix of the
            ' card serial.
            SQL = "select * from branch where branchser=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@branchser", VIPrs("storeno").ToString())
            rs = WinConnCom.ExecuteReader
            If rs.Read Then
                cardserno = rs("brano")
            End If
            rs.Close()

            ' The serial is the trimmed brano padded to 10 characters with the zero-filled card
            ' number. For brano "AB" and cardno 123, "0000000123" is cut to its right 8
            ' characters, giving "AB00000123".
            cardserno = Trim(cardserno) & Strings.Right("0000000" & Trim(Str(VIPrs("cardno"))), 10 - Len(Trim(cardserno)))
            If VIPrs("ban") = "*" Then
                MsgBox("此卡已鎖卡", , "無效卡")
            End If
        Else
            ' With no cardno row, the serial "ERROR" is used as the cardno parameter and member_no
            ' stays empty. The history queries below then match on the memberno column with the
            ' typed value.
            cardserno = "ERROR"
        End If

        VIPrs.Close()

        'handcard

        SQL = "select * from handcard where  member_no=? or cardno=? and ban='*' and cardkind<>'C' order by vtime"
        ' An empty member_no switches the query to the memberno column, and the parameter below
        ' switches to the typed Memberno text to match.
        If member_no.Text = "" Then SQL = "select * from handcard where memberno=? or cardno=? and ban='*' and cardkind<>'C' order by vtime"

        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@member_no", If(member_no.Text = "", Memberno.Text, member_no.Text))
        WinConnCom.Parameters.AddWithValue("@cardno", cardserno)
        VIPrs = WinConnCom.ExecuteReader
        Do While VIPrs.Read
            ' Column layout: time, start tickets, change, resulting total, handler, machine no,
            ' machine, cardno, memberno, member_no, rf marker, spare. Rows from another card get
            ' OColor on the change and cardno cells.
            Grid1.Rows.Add(VIPrs("vtime"), VIPrs("fntick"), VIPrs("addtick"), VIPrs("fntick") + VIPrs("addtick"), VIPrs("handname"), VIPrs("machno"), VIPrs("machine"), VIPrs("cardno"), VIPrs("memberno"), VIPrs("member_no"), "", "")
            If cardserno <> VIPrs("cardno") Then
                Grid1(2, Grid1.Rows.Count - 1).Style = OColor
                Grid1(7, Grid1.Rows.Count - 1).Style = OColor
            End If
        Loop
        VIPrs.Close()

        'cardmember


        SQL = "select * from cardmember where member_no=? or cardno=? and ban='*' order by vtime"
        If member_no.Text = "" Then SQL = "select * from cardmember where memberno=? or cardno=? and ban='*' order by vtime"

        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@member_no", If(member_no.Text = "", Memberno.Text, member_no.Text))
        WinConnCom.Parameters.AddWithValue("@cardno", cardserno)
        VIPrs = WinConnCom.ExecuteReader
        Do While VIPrs.Read
            Grid1.Rows.Add(VIPrs("vtime"), VIPrs("fntick"), VIPrs("extick"), VIPrs("fntick") + VIPrs("extick"), VIPrs("handname"), "", "", VIPrs("cardno"), VIPrs("memberno"), VIPrs("member_no"), "", "")
            If cardserno <> VIPrs("cardno") Then
                Grid1(2, Grid1.Rows.Count - 1).Style = OColor
                Grid1(7, Grid1.Rows.Count - 1).Style = OColor

            End If
        Loop
        VIPrs.Close()

        'subpaybox

        SQL = "select * from subpaybox where member_no=? or cardno=? and ban='*' order by vtime"
        If member_no.Text = "" Then SQL = "select * from subpaybox where memberno=? or cardno=? and ban='*' order by vtime"

        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@member_no", If(member_no.Text = "", Memberno.Text, member_no.Text))
        WinConnCom.Parameters.AddWithValue("@cardno", cardserno)
        VIPrs = WinConnCom.ExecuteReader
        Do While VIPrs.Read
            ' For redemptions the total is fntick minus extick, and the change cell is always red
            ' whether or not the card matches.
            Grid1.Rows.Add(VIPrs("vtime"), VIPrs("fntick"), VIPrs("extick"), VIPrs("fntick") - VIPrs("extick"), "兌換贈品", "", "", VIPrs("cardno"), VIPrs("memberno"), VIPrs("member_no"), "", "")
            Grid1(2, Grid1.Rows.Count - 1).Style = DColor
            If cardserno <> VIPrs("cardno") Then
                Grid1(7, Grid1.Rows.Count - 1).Style = OColor

            End If
        Loop
        VIPrs.Close()

        'rfhandcard


        SQL = "select * from rfhandcard where member_no=? or cardno=? and cardkind<>'C' order by vtime"
        ' This form of the query has only the cardno placeholder. ODBC binds "?" parameters by
        ' position, so member_no is added only when the other form, with two placeholders, is
        ' used.
        If member_no.Text = "" Then SQL = "select * from rfhandcard where cardno=? and cardkind<>'C' order by vtime"

        WinConnCom = New OdbcCommand(SQL, WinConn)
        If member_no.Text <> "" Then WinConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
        WinConnCom.Parameters.AddWithValue("@cardno", cardserno)
        VIPrs = WinConnCom.ExecuteReader
        Do While VIPrs.Read
            ' A "*" in column 10 marks rows that come from the rf tables and from the eleticket
            ' and saveticket tables.
            Grid1.Rows.Add(VIPrs("vtime"), VIPrs("fntick"), VIPrs("addtick"), VIPrs("fntick") + VIPrs("addtick"), VIPrs("handname"), VIPrs("machno"), VIPrs("machine"), VIPrs("cardno"), VIPrs("memberno"), VIPrs("member_no"), "*", "")
            If cardserno <> VIPrs("cardno") Then
                Grid1(2, Grid1.Rows.Count - 1).Style = OColor
                Grid1(7, Grid1.Rows.Count - 1).Style = OColor

            End If
        Loop
        VIPrs.Close()



        'rfcardmember
        SQL = "select * from rfcardmember where member_no=? or cardno=? order by vtime"
        If member_no.Text = "" Then SQL = "select * from rfcardmember where memberno=? or cardno=? order by vtime"

        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@member_no", If(member_no.Text = "", Memberno.Text, member_no.Text))
        WinConnCom.Parameters.AddWithValue("@cardno", cardserno)
        VIPrs = WinConnCom.ExecuteReader
        Do While VIPrs.Read
            Grid1.Rows.Add(VIPrs("vtime"), VIPrs("fntick"), VIPrs("extick"), VIPrs("fntick") + VIPrs("extick"), VIPrs("handname"), "", "", VIPrs("cardno"), VIPrs("memberno"), VIPrs("member_no"), "*", "")
            If cardserno <> VIPrs("cardno") Then
                Grid1(2, Grid1.Rows.Count - 1).Style = OColor
                Grid1(7, Grid1.Rows.Count - 1).Style = OColor

            End If
        Loop
        VIPrs.Close()

        'rfsubpaybox

        SQL = "select * from rfsubpaybox where member_no=? or cardno=? order by vtime"
        If member_no.Text = "" Then SQL = "select * from rfsubpaybox where memberno=? or cardno=? order by vtime"

        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@member_no", If(member_no.Text = "", Memberno.Text, member_no.Text))
        WinConnCom.Parameters.AddWithValue("@cardno", cardserno)
        VIPrs = WinConnCom.ExecuteReader
        Do While VIPrs.Read
            Grid1.Rows.Add(VIPrs("vtime"), VIPrs("fntick"), VIPrs("extick"), VIPrs("fntick") - VIPrs("extick"), "兌換贈品", "", "", VIPrs("cardno"), VIPrs("memberno"), VIPrs("member_no"), "*", "")
            Grid1(2, Grid1.Rows.Count - 1).Style = DColor

            If cardserno <> VIPrs("cardno") Then Grid1(7, Grid1.Rows.Count - 1).Style = OColor

        Loop
        VIPrs.Close()


        'eleticket

        SQL = "select * from eleticket where card_no=? order by vdate,member_no"
        ' Electronic and self-deposit tickets are keyed by card_no from the cardno lookup. If no
        ' card was found, card_no.Text is empty and that empty string is the parameter.
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
        VIPrs = pConnCom.ExecuteReader
        Do While VIPrs.Read
            ' These tables carry only a date, so " 24:00:00" is appended to give each row a time
            ' past any real time of that day. Start tickets are 0 and both change and total are
            ' qty.
            Grid1.Rows.Add(VIPrs("vdate") & " 24:00:00", 0, VIPrs("qty"), VIPrs("qty"), "電子票", VIPrs("machno"), VIPrs("machine"), VIPrs("card_no"), "", VIPrs("member_no"), "*", "")
        Loop
        VIPrs.Close()

        'saveticket

        SQL = "select * from saveticket where card_no=? order by vdate,member_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
        VIPrs = pConnCom.ExecuteReader
        Do While VIPrs.Read
            Grid1.Rows.Add(VIPrs("vdate") & " 24:00:00", 0, VIPrs("qty"), VIPrs("qty"), "自助存票", VIPrs("machno"), VIPrs("machine"), VIPrs("card_no"), "", VIPrs("member_no"), "*", "")
        Loop
        VIPrs.Close()

        Finally
            WinConn.Close()
            PConn.Close()
        End Try

        ' Sorting descending on column 0 puts the newest entries first.
        If Grid1.Rows.Count <> 0 Then
            Grid1.Sort(Grid1.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        End If

        MsgBox("查詢完成", , "END")


    End Sub

    ''' <summary>
    ''' Clicking the input clears it along with the balances and identifiers, so the next lookup
    ''' starts from an empty box.
    ''' </summary>
    Private Sub Memberno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Memberno.Click
        card_no.Text = ""
        Memberno.Text = ""
        Ticket.Text = 0
        credit.Text = 0
        issuedate.Text = ""
        member_no.Text = ""
        point.Text = 0

        Memberno.Focus()
    End Sub

    Private Sub Memberno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Memberno.KeyPress
        ' Lowercase ASCII letters are uppercased by subtracting 32, for example "a" (97) becomes
        ' "A" (65). Other characters pass through unchanged.
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    Private Sub Memberno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Memberno.TextChanged

    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub fullname_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fullname.Paint

    End Sub

    ''' <summary>
    ''' The update runs only after a lookup has filled card_no and member_no, and only for a
    ''' 12-character input such as the normalized form. The VIP card connection used here differs
    ''' from the PCOIN connection the lookup reads.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If (card_no.Text <> "") And (member_no.Text <> "") And (Len(Memberno.Text) = 12) Then
            VIPConn = New OdbcConnection(VIPCARDStr)
            VIPConn.Open()


            ' The memberno<>'' condition keeps blank-memberno rows from being updated. The cardno
            ' and member tables both receive the same member_no and card_no pair.
            SQL = "update cardno set member_no=?,card_no=? where memberno<>'' and memberno=?"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
            VIPConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
            VIPConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
            VIPConnCom.ExecuteNonQuery()

            SQL = "update member set member_no=?,card_no=? where memberno<>'' and memberno=?"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.Parameters.AddWithValue("@member_no", member_no.Text)
            VIPConnCom.Parameters.AddWithValue("@card_no", card_no.Text)
            VIPConnCom.Parameters.AddWithValue("@memberno", Memberno.Text)
            VIPConnCom.ExecuteNonQuery()
            VIPConn.Close()

            MsgBox("done")
        End If
    End Sub
End Class
