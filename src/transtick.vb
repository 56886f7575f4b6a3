' Closes one branch's ticket month over ODBC. On load, the form reads the branch's current ticket
' month from logstore. It then rebuilds that month's statistic rows: it recounts tickets from
' tickout and copies machine attributes from machine. Button1 checks the entered month and the
' password, then snapshots the TICKET material row into matstock. It carries each machine's
' ticksave into the next month's statistic and tickout rows and moves logstore.tickmon forward one
' month. Both handlers reuse the shared Conn, ConnCom, rs and rs1 fields, and they open and close
' Conn themselves.
Imports System.Data.Odbc
Imports System.Math
Public Class transtick
    ''' <summary>
    ''' Conn is shared by both handlers. Load leaves it closed, and Button1_Click runs only while it
    ''' is closed.
    ''' </summary>
    Dim Conn As New OdbcConnection,ConnCom As OdbcCommand,rs As OdbcDataReader,rs1 As OdbcDataReader,rs2 As OdbcDataReader
    Dim pConn As New OdbcConnection,pConnCom As OdbcCommand
    Dim VipGiftStr As String,VipMemberStr As String,VNGiftStr As String,VNVipStr As String,MDBStr As String
    Dim Cn As New OdbcConnection
    Dim da As New OdbcDataAdapter, ds As New DataSet,Workmon As String,Tickmon As String,SQL As String,LogTime As String,LogDay As String,eYesNO As String
    Dim RM As Resources.ResourceManager,CI As Globalization.CultureInfo ' Resource Manager and Culture Info
    ''' <summary>
    ''' YYMM is the working month as six digits, such as "YYYY07". Oldday is the first day of that
    ''' month and Newday the first day of the next.
    ''' </summary>
    Dim RowStyle As New DataGridViewCellStyle,NewRow As Boolean,Result As MsgBoxResult,RowList As Integer,YYMM As String,Newday As Date,Oldday As Date
    ''' <summary>
    ''' Works out the ticket month and refreshes its statistic rows, then sets the progress bar and
    ''' remainder from them. If the connection fails, the form closes. If logstore has no row for
    ''' the branch, the handler stops before touching statistic.
    ''' </summary>
    Private Sub transtick_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
            LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
            code.Text = ""
            ID.Text = userlogin.Branch_User
            VNGiftStr = userlogin.WinGift_Str
            Try
                Conn = New OdbcConnection(VNGiftStr)
                Conn.Open()
            Catch ex As Exception
                MsgBox("無法連線到資料庫:" + ex.Message)
                Me.Close()
                Exit Sub
            End Try
            SQL = "Select * from logstore where brano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            AddParams(ConnCom, userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                ' Right("00" & n, 2) zero-pads the month: 7 becomes "07" and 12 stays "12".
                Workmon = Trim(Str(Year(rs("workmon")))) + "/" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
                Tickmon = Trim(Str(Year(rs("tickmon")))) + "/" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
            yy.Text = Trim(Str(Year(rs("tickmon"))))
            mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
            Oldday = CDate(yy.Text + "-" + mm.Text + "-01")
            ' Adding one month rolls the year over, so a ticket month of 12 gives a Newday in
            ' January of the next year.
            Newday = DateAdd("m", 1, Oldday)

            Else
                rs.Close()
            Conn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msginputerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))

                Exit Sub
            End If
            rs.Close()
        YYMM = yy.Text + mm.Text
        ' Clears ticket before it is summed again below, so loading twice does not double-count.
        ' Rows with an empty machno keep their value.
        SQL = "update statistic set ticket='0' where date=? and  machno<>'' and logbrano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            AddParams(ConnCom, YYMM, userlogin.Branch_NO)
            ConnCom.ExecuteNonQuery()
        SQL = "Select * from tickout where date like ? and logbrano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ' tickout dates are text such as "YYYY-07-01", so the "yy-mm%" prefix matches every
            ' tickout row in the month. Statistic rows use the undashed YYMM instead.
            AddParams(ConnCom, yy.Text + "-" + mm.Text + "%", userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            Do While rs.Read
                ' Adds each tickout row to the machine's statistic row for YYMM. A missing row is
                ' inserted with that row's ticket as its first value.
                SQL = "select * from statistic where machno =? and date=? and logbrano=?"
                ConnCom = New OdbcCommand(SQL, Conn)
                AddParams(ConnCom, rs("machno"), YYMM, userlogin.Branch_NO)
                rs1 = ConnCom.ExecuteReader
                Dim vals() As Object
                If rs1.Read Then

                    SQL = "update statistic set ticket=ticket+?  where machno =? and date=? and logbrano=?"
                    vals = New Object() {rs("ticket"), rs("machno"), YYMM, userlogin.Branch_NO}
                Else
                    SQL = "insert into statistic (logbrano,machno,machine,date,ticket) values (?,?,?,?,?)"
                    vals = New Object() {userlogin.Branch_NO, rs("machno"), tTransfer(rs("machine")), YYMM, rs("ticket")}
                End If
                rs1.Close()
                ConnCom = New OdbcCommand(SQL, Conn)
                ' vals is an Object() array, so it is passed straight through as the ParamArray.
                ' Its order must match the ? markers in SQL.
                AddParams(ConnCom, vals)
                ConnCom.ExecuteNonQuery()
            Loop
            rs.Close()
        SQL = "Select * from statistic where date=? and logbrano=?"
                ConnCom = New OdbcCommand(SQL, Conn)
                AddParams(ConnCom, YYMM, userlogin.Branch_NO)
                rs = ConnCom.ExecuteReader
                Do While rs.Read
                ' Copies kindno, kind and qty from the machine table. Statistic rows whose machno
                ' has no machine row keep their old values.
                SQL = "select * from machine where machno =? and logbrano=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    AddParams(ConnCom, rs("machno"), userlogin.Branch_NO)
                    rs1 = ConnCom.ExecuteReader
                    If rs1.Read = True Then
                    SQL = "update statistic set kindno=?,kind=?,qty=? where machno =? and date=? and logbrano=?"
                        ConnCom = New OdbcCommand(SQL, Conn)
                        AddParams(ConnCom, rs1("kindno"), tTransfer(rs1("kind")), rs1("qty"), rs("machno"), YYMM, userlogin.Branch_NO)
                        ConnCom.ExecuteNonQuery()
                    End If
                    rs1.Close()
                Loop
                rs.Close()
        Bar1.Maximum = 0
        remainder.Text = 0
        ' tcount sets the bar maximum and tsave the remainder. When no rows exist, both stay at 0.
        SQL = "Select count(*) tcount,sum(ticksave) tsave from statistic where date=? and logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        AddParams(ConnCom, YYMM, userlogin.Branch_NO)
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            If rs("tcount") <> 0 Then
                Bar1.Maximum = rs("tcount")
                remainder.Text = rs("tsave")
            End If
        End If
        rs.Close()
        Conn.Close()
        Bar1.Value = 0
    End Sub

    ''' <summary>
    ''' Closes the month, and runs only if Conn is closed. The typed month must equal YYMM exactly,
    ''' the confirmation defaults to No, and code.Text must match the stored code for the ID.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Conn.State = ConnectionState.Open Then
        Else
            Dim n As String
            n = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgkeymon") + " (YYYYMM)", GLanguage.GLang(userlogin.Area_Loca, "msgkeymon"))
            If n <> YYMM Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                Exit Sub
            End If
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "transyesno"), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GLanguage.GLang(userlogin.Area_Loca, "transyesno"))
        If Result = MsgBoxResult.No Then
            Exit Sub
        End If

            Conn = New OdbcConnection(VNGiftStr)
            Conn.Open()
            Dim a As Double,p As Double,b As String
        SQL = "select * from  userid where id=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("@id", ID.Text)
            rs1 = ConnCom.ExecuteReader
            If rs1.Read Then
                ' The password check ignores case through UCase on both sides.
                If UCase(rs1("code")) <> UCase(code.Text) Then
                    rs1.Close()
                    Conn.Close()
                    MsgBox("密碼不符", MsgBoxStyle.OkOnly, "Error")
                    code.Text = ""
                    Exit Sub
                End If
            Else
                rs1.Close()
                Conn.Close()
                MsgBox("無此ID", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If

            rs1.Close()
        SQL = "select * from  matstock where date=? and giftno='" + "TICKET" + "' and logbrano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            AddParams(ConnCom, YYMM, userlogin.Branch_NO)
            rs1 = ConnCom.ExecuteReader
            ' An existing matstock snapshot for YYMM means this month was snapshotted before. In
            ' that case tmat's movement columns are reset from prestk, and precost and prestk are
            ' left unchanged.
            If rs1.Read Then
                SQL = "update tmat set rqty=0,returnqty=0,sale=0,talking=prestk,stock=prestk,beuse=0,restcost=0,rtncost=0,salecost=0 where logbrano=? and giftno='" + "TICKET" + "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                AddParams(ConnCom, userlogin.Branch_NO)
                ConnCom.ExecuteNonQuery()
            Else
            SQL = "select * from  tmat where giftno='" + "TICKET" + "' and logbrano=?"
                ConnCom = New OdbcCommand(SQL, Conn)
                AddParams(ConnCom, userlogin.Branch_NO)
                rs = ConnCom.ExecuteReader
                If rs.Read Then
                    a = rs("unpri")
                    ' Average cost is (precost + restcost - rtncost) / (prestk + rqty -
                    ' returnqty), falling back to unpri when that quantity is not positive. For
                    ' example, 100 + 50 - 0 over 10 + 5 - 0 gives 10.
                    If rs("prestk") + rs("rqty") - rs("returnqty") > 0 Then a = (rs("precost") + rs("restcost") - rs("rtncost")) / (rs("prestk") + rs("rqty") - rs("returnqty"))
                    a = Round(a, 5)
                    ' p values the closing quantity at the average cost, so talking 8 at cost 10
                    ' gives 80. It becomes the next period's precost.
                    p = Round(a * rs("talking"), 5)
                    SQL = "insert into matstock(logbrano,date,giftno,gift,unpri,prestk,rqty,returnqty,sale,precost,restcost,rtncost,salecost,stock,talking,beuse,avepri) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    AddParams(ConnCom, userlogin.Branch_NO, YYMM, rs("giftno"), tTransfer(rs("gift")), rs("unpri"), rs("prestk"), rs("rqty"), rs("returnqty"), rs("sale"), rs("precost"), rs("restcost"), rs("rtncost"), rs("salecost"), rs("stock"), rs("talking"), rs("beuse"), a)
                    ConnCom.ExecuteNonQuery()
                    ' Rolls tmat forward: the closing quantity talking becomes prestk and stock,
                    ' and the movement and cost columns go back to zero.
                    SQL = "update tmat set precost=?,prestk=talking,rqty=0,returnqty=0,sale=0,stock=talking,beuse=0,restcost=0,rtncost=0,salecost=0 where logbrano=? and giftno=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    AddParams(ConnCom, p, userlogin.Branch_NO, rs("giftno"))
                    ConnCom.ExecuteNonQuery()
                End If
                rs.Close()
            End If
            rs1.Close()
        ' Tickmon now holds the next month as "YYYY-MM-01", replacing the "YYYY/MM" text set on
        ' load. It goes to the tickout inserts and to logstore.
        Tickmon = Trim(Str(Year(Newday))) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Newday))), 2) + "-" + "01"

        b = Trim(Str(Year(Newday))) + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Newday))), 2)
        ' Rows with an empty machno are skipped here but counted in tcount, so Bar1.Value can
        ' finish below Bar1.Maximum.
        SQL = "select * from  statistic where date=? and  machno<>'' and logbrano=? order by machno"
            ConnCom = New OdbcCommand(SQL, Conn)
            AddParams(ConnCom, YYMM, userlogin.Branch_NO)
            rs = ConnCom.ExecuteReader
            Do While rs.Read
                ' Only a nonzero ticksave is carried over. Every row still advances the progress
                ' bar.
                If rs("ticksave") <> 0 Then
                SQL = "select * from statistic where logbrano=? and machno=? and date=? order by logbrano,date,machno"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    AddParams(ConnCom, userlogin.Branch_NO, rs("machno"), b)
                    rs1 = ConnCom.ExecuteReader
                    Dim vals() As Object
                    ' Creates or adds to the next month's statistic row, keyed by b. An existing
                    ' row has its qty overwritten and ticksave added to ticket.
                    If Not rs1.Read Then
                        SQL = "insert into statistic (logbrano,date,machno,machine,qty,kindno,kind,ticket) values (?,?,?,?,?,?,?,?)"
                        vals = New Object() {userlogin.Branch_NO, b, rs("machno"), tTransfer(rs("machine")), rs("qty"), rs("kindno"), rs("kind"), rs("ticksave")}
                    Else
                        SQL = "update statistic set qty=?,ticket=ticket+? where logbrano=? and machno=? and date=?"
                        vals = New Object() {rs("qty"), rs("ticksave"), userlogin.Branch_NO, rs("machno"), b}


                    End If
                    ConnCom = New OdbcCommand(SQL, Conn)
                    AddParams(ConnCom, vals)
                    ConnCom.ExecuteNonQuery()
                rs1.Close()
                ' This tickout row is dated the first day of the next month. When that month is
                ' loaded, its "yy-mm%" match sums this ticksave into statistic.ticket again after
                ' the reset.
                SQL = "insert into tickout (logbrano,date,machno,machine,ticket) values (?,?,?,?,?);"
                ConnCom = New OdbcCommand(SQL, Conn)
                AddParams(ConnCom, userlogin.Branch_NO, Tickmon, rs("machno"), tTransfer(rs("machine")), rs("ticksave"))
                    ConnCom.ExecuteNonQuery()
                ' ticksave is taken out of the TICKET stock and talking and added to beuse, so
                ' stock and talking fall by the same amount.
                SQL = "update tmat set stock=stock-?,talking=talking-?,beuse=beuse+? where logbrano=? and giftno='" & "TICKET" & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                AddParams(ConnCom, rs("ticksave"), rs("ticksave"), rs("ticksave"), userlogin.Branch_NO)
                    ConnCom.ExecuteNonQuery()
                End If
                Bar1.Value = Bar1.Value + 1
            Loop
            rs.Close()
        ' Moving tickmon forward makes the next load work on the following month.
        SQL = "update logstore set tickmon=? where brano=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            AddParams(ConnCom, Tickmon, userlogin.Branch_NO)
            ConnCom.ExecuteNonQuery()
            Conn.Close()
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgend"))
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds each value as a positional parameter in argument order; ODBC ignores the "?" name.
    ''' Concatenating with "" sends every value as text, and Nothing becomes "".
    ''' </summary>
    Private Sub AddParams(ByVal cmd As OdbcCommand, ByVal ParamArray values() As Object)
        For Each v As Object In values
            cmd.Parameters.AddWithValue("?", v & "")
        Next
    End Sub

End Class
