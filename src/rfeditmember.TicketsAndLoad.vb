' Backs the member form's ticket panel and its startup. Button21 opens the panel, finds the
' member's card and builds its card number, loads ticket additions and gift exchanges into Grid3,
' and takes the newest balance. Button22 hides the panel and writes that balance back to the card
' record. Load copies connection strings from userlogin, starts the RF reader if a port is
' configured, and fills the city list. VIPConn, SQL, VIPConnCom and VIPrs are shared fields, and
' both buttons stop early while VIPConn is already open.
Imports System.Data.Odbc
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click

        ' Users whose area is "C" get no panel at all.
        If userlogin.Area_Loca = "C" Then
            Exit Sub
        End If

        GroupBox9.Visible = True
        Bcardno.Text = ""
        Bticket.Text = 0
        Bmemberno.Text = ""
        Grid3.Rows.Clear()
        ' The panel is already shown and cleared here, so an open connection leaves it empty.
        If VIPConn.State = ConnectionState.Open Then Exit Sub
        Button18.Enabled = False

        ' Any failure jumps to eerro, which closes whichever of the three connections is open and
        ' shows the error number and text.
        On Error GoTo eerro
        VIPConn = New OdbcConnection(VIPCARDStr)

        VIPConn.Open()
        SQL = "select cardno.ban eban,cardno.lastpoint elastpoint,cardno.card_no ecard_no,cardno.cardno ecardno,cardno.member_no emember_no,cardno.issuedate eissuedate,cardno.newcredit enewcredit,cardno.newbonus enewbonus,cardno.lastticket elastticket,cardno.newticket enewticket,cardno.newcredit enewcredit,branch.brano ebrano,cardno.lastbrano elastbrano from cardno,branch  where cardno.storeno=branch. branchser and cardno.memberno=?"

        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        VIPrs = VIPConnCom.ExecuteReader

        Dim BranchCode As String

        If VIPrs.Read() Then

            BranchCode = VIPrs.Item("ebrano")

            ' The branch code and the zero-padded card number together fill ten characters, for
            ' example branch "AB" and card 123 give "AB00000123".
            Bcardno.Text = BranchCode & Microsoft.VisualBasic.Right("0000000" & Microsoft.VisualBasic.Trim(Str(VIPrs.Item("ecardno"))), 10 - Microsoft.VisualBasic.Len(Microsoft.VisualBasic.Trim(BranchCode)))

            Bmemberno.Text = memberno.Text
        End If
        VIPrs.Close()


        ' Rows match on either the member number or the built card number, so this query relies on
        ' Bcardno being filled above.
        SQL = "select * from exgcard where memberno=? or cardno=? order by vtime "
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        VIPConnCom.Parameters.AddWithValue("cardno", Bcardno.Text)
        VIPrs = VIPConnCom.ExecuteReader

        Dim r As DataGridViewRowCollection
        While VIPrs.Read()

            r = Grid3.Rows
            ' The grid columns are time, starting tickets, change, resulting balance and handler;
            ' for example 50 plus 20 added gives 70.
            r.Add(VIPrs.Item("vtime"), VIPrs.Item("fntick"), VIPrs.Item("addtick"), VIPrs.Item("fntick") + VIPrs.Item("addtick"), VIPrs.Item("handname"))
        End While
        VIPrs.Close()

        SQL = "select * from subpaybox where memberno=? or cardno=? order by vtime "
        VIPConnCom = New OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("memberno", memberno.Text)
        VIPConnCom.Parameters.AddWithValue("cardno", Bcardno.Text)
        VIPrs = VIPConnCom.ExecuteReader

        Dim r2 As DataGridViewRowCollection
        While VIPrs.Read()
            r2 = Grid3.Rows
            ' Exchanges subtract from the starting count, so 50 less 30 gives 20, and the handler
            ' column holds a fixed label.
            r2.Add(VIPrs.Item("vtime"), VIPrs.Item("fntick"), VIPrs.Item("extick"), VIPrs.Item("fntick") - VIPrs.Item("extick"), "兌換贈品")
        End While
        VIPrs.Close()
        VIPConn.Close()
        If Grid3.Rows.Count <> 0 Then
            ' Sorting by time with the newest first puts the latest row at index 0, and its
            ' balance column becomes the current ticket count.
            Grid3.Sort(Grid3.Columns(0), System.ComponentModel.ListSortDirection.Descending)
            Bticket.Text = Grid3.Rows(0).Cells(3).Value

            ticket.Text = Grid3.Rows(0).Cells(3).Value

        End If
        MsgBox("查詢完成" & vbCrLf & vbCrLf & vbCrLf & "(2018年以前完整資料請找資訊室調閱)", , "END")
        Exit Sub
eerro:
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(Err.Number & Err.Description, , "error")
        Exit Sub
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        GroupBox9.Visible = False
        Msg.Text = "請先按查詢"
        If VIPConn.State = ConnectionState.Open Then Exit Sub
        Bmemberno.Text = Trim(Bmemberno.Text)
        On Error GoTo eerro
        ' The balance is written only when a member number was found and Card_no is empty.
        If Bmemberno.Text <> "" And Card_no.Text = "" Then
            VIPConn = New OdbcConnection(VIPCARDStr)
            VIPConn.Open()
            SQL = "update cardno set lastticket=?  where memberno=?"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            ' Val reads a leading number and gives 0 for text that isn't numeric, so "70" is
            ' stored as "70" and "abc" as "0".
            VIPConnCom.Parameters.AddWithValue("lastticket", CStr(Val(Bticket.Text)))
            VIPConnCom.Parameters.AddWithValue("memberno", Bmemberno.Text)
            VIPConnCom.ExecuteNonQuery()
            VIPConn.Close()

        End If
        Exit Sub
eerro:
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(Err.Number & Err.Description, , "error")
        Exit Sub
    End Sub


    Private Sub GroupBox9_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox9.Enter

    End Sub

    Private Sub GroupBox5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox5.Enter

    End Sub

    Private Sub rfeditmember_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        VIPCARDStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        HostURL = userlogin.Host_URL
        URL = userlogin.Branch_Url
        ' RF_ST stays False unless the first comports row names a port other than "NULL", in any
        ' letter case.
        RF_ST = False
        MDBConn = New OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            RFcbReader = Trim(Mrs("rfport"))
            If UCase(RFcbReader) <> "NULL" Then
                RF_ST = True
                ' The reader is started only when a port is configured, using the trimmed port
                ' name.
                InitReader(RFcbReader)
            End If
        End If
        Mrs.Close()
        MDBConn.Close()
        ' City items are the two-character city code followed by the name, as ComboBox1_SelectedIndexChanged reads them.
        SQL = "select * from citycode order by citycode"
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        pConnCom = New OdbcCommand(SQL, PConn)
        rs = pConnCom.ExecuteReader
        Do While rs.Read() = True
            ComboBox1.Items.Add(rs("citycode") & rs("cityname"))
        Loop
        rs.Close()
        PConn.Close()
    End Sub
End Class
