Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.Odbc
Imports SrCardReader
Imports System.Data.OleDb
Imports System.Drawing.Image
Imports System.Security.Cryptography
Imports System.Drawing.Printing
''' <summary>
''' Holds the ODBC and OLE DB connection objects and the connection strings copied from userlogin at
''' load time. Only Conn, which is opened with WinGiftStr, and PConn, which is opened with PCOINStr,
''' are opened by the month-end run in Button1_Click; the other connections are declared but never
''' opened here.
''' </summary>
Public Class balance
    Dim WinGiftStr As String
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader

    ''' <summary>
    ''' Conn starts out closed, so its State doubles as a busy flag: Button1_Click leaves it open
    ''' for the whole run and closes it only at the end.
    ''' </summary>
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs As OdbcDataReader, rs1 As OdbcDataReader, SQL As String
    Dim rs2 As OdbcDataReader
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

    Dim vbQUITE As Boolean
    Dim Result As MsgBoxResult
    Dim UserID As String, LogTime As String, LogDay As String
    Dim Mach_no As String, Mach_ser As String, YYMM As String

    ''' <summary>
    ''' Captures the load time and day as zero-padded text and copies the connection strings from
    ''' userlogin. It also fills yy with the current year and mm with a two-digit month.
    ''' </summary>
    Private Sub balance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each part is padded by prefixing "00" and keeping the right two characters, so an hour
        ' of 9 becomes "09" and the result reads like "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        ListBox1.Items.Clear()
        yy.Text = Trim(Str(Microsoft.VisualBasic.Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Month(Today))), 2)
        ' This hyphenated value is only a starting value: Button1_Click rebuilds YYMM without a
        ' separator before any query uses it.
        YYMM = yy.Text + "-" + mm.Text

    End Sub

    ''' <summary>
    ''' Rebuilds one branch's figures for the chosen month. It first zeroes the accumulator columns,
    ''' then recomputes stock average prices and costs, then adds up the per-machine statistic rows
    ''' from several source tables. It then rolls those rows up into totalrate by kindno and finally
    ''' splits the lottery cost across the kinds. The steps depend on their order: later steps read
    ''' columns that earlier steps write.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim unpri As Double, unpri1 As Double
        Dim alltotcost As Double, alltcost As Double
        Dim t1alltick As Long, t1allcost As Double
        Dim totkindtick As Long
        Dim openqty As Long, lostqty As Long

        ' Application.DoEvents inside the loops lets the button be clicked again during a run. An
        ' open Conn means a run is in progress, so a second click does nothing.
        If Conn.State = ConnectionState.Open Then

            Exit Sub
        End If
        ListBox1.Items.Clear()
        Dim tmp4 As Double, tmp5 As Long, tmp6 As Long, tmp7 As Long
        Dim ttickcost As Double, ttick1 As Long, twtotbonus As Long
        Dim m_money1 As Double = 0
        Dim m_tticket As Long
        datalist.Text = 0

        ' Normalises the inputs: Val turns "0123" into 123, and taking the right two characters of
        ' "00" & mm turns "3" into "03" and "123" into "23". Note that YYMM is plain concatenation
        ' with no separator.
        yy.Text = Trim(Str(Val(yy.Text)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        YYMM = yy.Text + mm.Text
        ' The form's three date keys differ. STOCK, balance, statistic and mstock use YYMM.
        ' totalrate uses yy/mm. The LIKE filters and ICPAYBOX use yy-mm. An invalid year or month
        ' ends the run silently before any connection opens.
        If IsDate(yy.Text + "-" + mm.Text + "-01") = False Then
            Exit Sub
        End If

        PConn = New Odbc.OdbcConnection(PCOINStr)
        PConn.Open()
        Conn = New OdbcConnection(WinGiftStr)
        Conn.Open()
        ListBox1.Items.Add("clean statistic")
        ' Statistic and totalrate are rebuilt below with col=col+value updates. Zeroing them first
        ' lets the routine be run again for the same month without counting the same data twice.
        SQL = "update statistic set bonus='0',money='0',ticket='0',giftcost='0',coin='0' where date='" & YYMM & "' and  logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        ListBox1.Items.Add("clean totalrate")
        SQL = "update totalrate set bonus='0',money='0',ticket='0',lottcost='0',coin='0',prizecost='0',promo='0',tick='0',btick='0',bbonus='0',bcoin='0' where date='" & yy.Text & "/" & mm.Text & "' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        ListBox1.Items.Add("update AVprice")
        '更新YYMM庫存平均單價
        SQL = "select * from STOCK where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' order by  logbrano,date,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        ' For each STOCK row, the average price is the net cost over the net quantity. For
        ' example, precost 100 + restcost 50 - rtncost 10 = 140 and prestk 10 + rqty 5 - returnqty
        ' 1 = 14 give 10. The row's own unpri is used when the net quantity is not positive or the
        ' net cost is negative.
        Do While rs.Read() = True
            datalist.Text = Val(datalist.Text) + 1
            Application.DoEvents()
            unpri1 = rs.Item("unpri")
            If rs.Item("prestk") + rs.Item("rqty") - rs.Item("returnqty") > 0 Then
                unpri1 = (rs.Item("precost") + rs.Item("restcost") - rs.Item("rtncost")) / (rs.Item("prestk") + rs.Item("rqty") - rs.Item("returnqty"))
            End If
            If rs.Item("precost") + rs.Item("restcost") - rs.Item("rtncost") < 0 Then unpri1 = rs.Item("unpri")
            ' The value is rounded to 8 decimals before it is written, so later sums over avepri
            ' use the stored rounded value.
            unpri1 = Math.Round(unpri1, 8)

            ' The gift number goes in through the ? placeholder, while the computed price, branch
            ' and month are spliced into the text.
            SQL = "update STOCK set avepri='" & unpri1 & "' where logbrano='" & userlogin.Branch_NO & "' and giftno=? and date='" & YYMM & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("giftno"))
            ConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        '結算
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0
        ListBox1.Items.Add("update stock")
        ' SUM over no matching rows returns NULL. The IsDBNull test below therefore skips every
        ' update in this block when the month has no STOCK rows, and alltotcost stays 0.
        SQL = " select sum(precost) 'tprecost',sum(restcost) 'trestcost',sum(rtncost) 'trtncost',sum(salecost) 'tsalecost'," & _
                "sum(comeback*avepri) 'tcomecost',sum(avepri*(fbeuse+mbeuse+vbeuse)) 'tbeusecost',sum(avepri*stock) 'tstockcost'," & _
                "sum(avepri*talking) 'ttalkcost',sum(avepri*fbeuse) 'tfbeuse',sum(avepri*vbeuse) 'tvbeuse' " & _
                "from STOCK where logbrano='" & userlogin.Branch_NO & "' and date='" & YYMM & "' order by logbrano,date"
        alltotcost = 0
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("tfbeuse"))) Then
                ' alltotcost is the base lottery cost that is shared out among the kinds at the
                ' end of the routine.
                alltotcost = rs.Item("tfbeuse") - rs.Item("tcomecost")
                SQL = "update BALANCE set precost='" & rs.Item("tprecost") & "',restcost='" & rs.Item("trestcost") & "',rtncost='" & rs.Item("trtncost") & "'," & _
                        "salecost='" & rs.Item("tsalecost") & "'," & _
                        "comecost='" & rs.Item("tcomecost") & "',beusecost='" & rs.Item("tbeusecost") & "',stockcost='" & rs.Item("tstockcost") & "',talkcost='" & rs.Item("ttalkcost") & "' where logbrano='" & userlogin.Branch_NO & "' and date='" & YYMM & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
                ' In VB the minus operator binds tighter than &, so tfbeuse - tcomecost is
                ' computed as a number before being joined into the string.
                SQL = "update TOTALRATE set lottcost='" & rs.Item("tfbeuse") - rs.Item("tcomecost") & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='A'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
                SQL = "update TOTALRATE set prizecost='" & rs.Item("tvbeuse") & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='D'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
            End If
        End If
        rs.Close()
        ListBox1.Items.Add("Done ......")
        datalist.Text = 0

        ListBox1.Items.Add("setting Kind")
        ' Makes sure each named kind has a totalrate row for the month: it inserts a row when none
        ' exists and otherwise refreshes the name. The later totalrate updates match on kindno and
        ' change nothing for a kind that lacks a row.
        SQL = "select * from kind where kind<>'' order by kindno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read() = True
            datalist.Text = Val(datalist.Text) + 1
            Application.DoEvents()
            SQL = "Select * from totalrate where date='" & yy.Text & "/" & mm.Text & "' and kindno=? and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("kindno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = False Then
                SQL = "insert into totalrate (logbrano,date,kindno,kind) values ('" & userlogin.Branch_NO & "','" & yy.Text & "/" & mm.Text & "','" & tTransfer(rs.Item("kindno")) & "','" & tTransfer(rs.Item("kind")) & "')"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
            Else
                SQL = "update totalrate set kind='" & tTransfer(rs.Item("kind")) & "' where date='" & yy.Text & "/" & mm.Text & "' and kindno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = BuildCommand(SQL, Conn, rs.Item("kindno"))
                ConnCom.ExecuteNonQuery()
            End If
            rs1.Close()
        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0
        '設定 票遊藝抓取 成本單價 (未過大) 2011-02-24
        SQL = "select * from tmat where giftno='TICKET' and logbrano='" & userlogin.Branch_NO & "'"

        ConnCom = New OdbcCommand(SQL, Conn)
        rs1 = ConnCom.ExecuteReader
        If rs1.Read = True Then
            unpri = rs1.Item("unpri")
        End If
        rs1.Close()

        SQL = "select * from matstock where logbrano='" & userlogin.Branch_NO & "' and date='" & YYMM & "' and giftno='TICKET' " & _
                " order by logbrano,date"

        ConnCom = New OdbcCommand(SQL, Conn)
        rs1 = ConnCom.ExecuteReader
        If rs1.Read = True Then
            unpri = rs1.Item("avepri")
        End If
        rs1.Close()

        ' Upserts the month's balance row with truepri. This guarantees that the row exists before
        ' it is read and updated just below.
        SQL = "select * from balance where date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs1 = ConnCom.ExecuteReader
        If rs1.Read = True Then
            SQL = "update balance set truepri='" & unpri & "' where date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
        Else
            SQL = "insert into balance (logbrano,date,truepri) values ('" & userlogin.Branch_NO & "','" & YYMM & "','" & unpri & "')"
        End If
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        rs1.Close()

        tmp4 = 0
        tmp5 = 0
        tmp6 = 0
        tmp7 = 0
        ttick1 = 0
        ' tmp4 receives paybox, tmp5 receives tick+bonus+coin and tmp6 receives tick from the
        ' balance row. All three stay 0 if the row is missing.
        SQL = "select * from balance where date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs1 = ConnCom.ExecuteReader
        If rs1.Read = True Then
            tmp4 = rs1.Item("paybox")
            tmp5 = rs1.Item("tick") + rs1.Item("bonus") + rs1.Item("coin")
            tmp6 = rs1.Item("tick")
        End If
        rs1.Close()
        tmp7 = 0
        ttick1 = 0
        ' Sums the TEATER entries whose date starts with yy-mm: ptick1 covers every intake column,
        ' and tickin1 covers only the ticket-type columns.
        SQL = "select sum(tickin+bonusin+cometick+tpaperin+bpaperin) ptick1,sum(tickin+tpaperin+cometick) tickin1  from TEATER where  date like '" & yy.Text & "-" & mm.Text & "%' and logbrano='" & userlogin.Branch_NO & "' order by logbrano,date"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs1 = ConnCom.ExecuteReader
        If rs1.Read = True Then
            If Not (IsDBNull(rs1.Item("ptick1"))) Then
                tmp7 = rs1.Item("ptick1")
                ttick1 = rs1.Item("tickin1")
            End If
        End If
        rs1.Close()
        ttickcost = 0
        twtotbonus = 0
        openqty = 0
        lostqty = 0
        m_tticket = 0
        ' Splits ICPAYBOX rows by brano. Rows from this branch add to coin on kind C and to tick
        ' and bonus on kind A. Other rows add to the b-prefixed columns and also feed the totals
        ' used in the price formula below.
        SQL = "select * from ICPAYBOX where date='" & yy.Text & "-" & mm.Text & "' and logbrano='" & userlogin.Branch_NO & "' order by logbrano,date"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs2 = ConnCom.ExecuteReader
        Do While rs2.Read() = True
            Application.DoEvents()
            If rs2.Item("brano") = userlogin.Branch_NO Then
                SQL = "update TOTALRATE set coin=coin+'" & rs2.Item("coin") & "' where date='" & yy.Text & "/" & mm.Text & "' and kindno='C' and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
                SQL = "update TOTALRATE set tick=tick+'" & rs2.Item("ticket") & "',bonus=bonus+'" & rs2.Item("bonus") & "' where date='" & yy.Text & "/" & mm.Text & "' and kindno='A' and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
            Else
                SQL = "update TOTALRATE set bcoin=bcoin+'" & rs2.Item("coin") & "' where date='" & yy.Text & "/" & mm.Text & "' and kindno='C' and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
                SQL = "update TOTALRATE set btick=btick+'" & rs2.Item("ticket") & "',bbonus=bbonus+'" & rs2.Item("bonus") & "' where date='" & yy.Text & "/" & mm.Text & "' and kindno='A' and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.ExecuteNonQuery()
                twtotbonus = twtotbonus + rs2.Item("coin") + rs2.Item("ticket") + rs2.Item("bonus")
                m_tticket = m_tticket + rs2.Item("ticket")
                ' Each row's cost is rounded to userlogin.Dig_Qty decimals before it is added, so
                ' ttickcost is a sum of rounded values.
                ttickcost = ttickcost + Math.Round(rs2.Item("cost"), userlogin.Dig_Qty)
            End If
        Loop
        rs2.Close()
        ' With D = tmp7 - twtotbonus + tmp5, truegift = (alltotcost - ttickcost + tmp4)/D and
        ' truepri = (ttick1 + tmp6 - m_tticket)*unpri/D + truegift. For example, D=1000, a cost
        ' part of 5000-500+500, a ticket part of 300+50-50 and unpri 2 give truegift 5 and truepri
        ' 5.6. When D is 0, truepri falls back to unpri.
        If tmp7 - twtotbonus + tmp5 <> 0 Then
            SQL = "update balance set truepri='" & Math.Round((ttick1 + tmp6 - m_tticket) * unpri / (tmp7 - twtotbonus + tmp5) + (alltotcost - ttickcost + tmp4) / (tmp7 - twtotbonus + tmp5), 5) & _
                    "',truegift='" & Math.Round((alltotcost - ttickcost + tmp4) / (tmp7 - twtotbonus + tmp5), 5) & "' where logbrano='" & userlogin.Branch_NO & "' and date='" & YYMM & "'"
        Else
            SQL = "update balance set truepri='" & unpri & "',truegift='0' where logbrano='" & userlogin.Branch_NO & "' and date='" & YYMM & "'"
        End If
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()

        ListBox1.Items.Add("setting prize")
        ' Copies kindno and kind from machine, and avepri from stock, into this month's mstock
        ' rows. The second mstock pass below multiplies by this avepri.
        SQL = "Select * from mstock where date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "' order by machno,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader

        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "select * from machine where machno =? and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                ' Placeholders are filled in order, so the kindno value must come before machno.
                ' The update covers every mstock row of that machine for the month.
                SQL = "update mstock set kindno=?,kind='" & tTransfer(rs1.Item("kind")) & "' where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = BuildCommand(SQL, Conn, rs1.Item("kindno"), rs.Item("machno"))
                ConnCom.ExecuteNonQuery()
            End If
            rs1.Close()
            SQL = "select * from stock where giftno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("giftno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                ' This update is keyed by gift only, so it sets avepri on every machine's row
                ' holding that gift in the month.
                SQL = "update mstock set avepri='" & rs1.Item("avepri") & "' where giftno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = BuildCommand(SQL, Conn, rs.Item("giftno"))
                ConnCom.ExecuteNonQuery()
            End If
            rs1.Close()


        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        ListBox1.Items.Add("setting handcard")
        ' This loop and the next five share one pattern. For each source row, an existing
        ' statistic row for the machine gets the value added to one column; otherwise a new row is
        ' inserted with that value.
        SQL = "Select * from handcard where date like '" & yy.Text & "-" & mm.Text & "%' and cardkind='B' and machno<>'' order by vtime"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "select * from statistic where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set bonus=bonus+'" & rs.Item("addtick") & "'  where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            Else
                ' Both the update and the insert contain exactly one ? (the machno), so the
                ' single-parameter BuildCommand call that follows fits either text.
                SQL = "insert into statistic (logbrano,machno,machine,date,bonus) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(rs.Item("machine")) & "','" & YYMM & "','" & rs.Item("addtick") & "')"
            End If
            ' The existence-check reader is closed before the write runs on the same connection.
            rs1.Close()
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            ConnCom.ExecuteNonQuery()

        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        ListBox1.Items.Add("setting bonusonline")
        ' bonusonline and eleticket are read through PConn, while the statistic rows they feed are
        ' written through Conn.
        SQL = "Select * from bonusonline where vtime like '" & yy.Text & "-" & mm.Text & "%' and mark='B' and machno<>'' order by vtime"
        pConnCom = New OdbcCommand(SQL, PConn)
        rs = pConnCom.ExecuteReader
        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            SQL = "select * from statistic where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set bonus=bonus+'" & rs.Item("ticket") & "'  where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            Else
                SQL = "insert into statistic (logbrano,machno,machine,date,bonus) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(rs.Item("machine")) & "','" & YYMM & "','" & rs.Item("ticket") & "')"
            End If
            rs1.Close()
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            ConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        ListBox1.Items.Add("setting rfhandcard")
        SQL = "Select * from rfhandcard where date like '" & yy.Text & "-" & mm.Text & "%' and cardkind='B' and machno<>'' order by vtime"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "select * from statistic where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set bonus=bonus+'" & rs.Item("addtick") & "'  where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            Else
                SQL = "insert into statistic (logbrano,machno,machine,date,bonus) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(rs.Item("machine")) & "','" & YYMM & "','" & rs.Item("addtick") & "')"
            End If
            rs1.Close()
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            ConnCom.ExecuteNonQuery()

        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0


        ListBox1.Items.Add("setting eleticket")
        ' Grouping by machno yields one row per machine, with total holding the summed qty for the
        ' month.
        SQL = "Select *,sum(qty) total from eleticket where vdate like '" & yy.Text & "-" & mm.Text & "%' and machno<>'' group by machno"
        pConnCom = New OdbcCommand(SQL, PConn)
        rs = pConnCom.ExecuteReader
        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            SQL = "select * from statistic where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set bonus=bonus+'" & rs.Item("total") & "'  where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            Else
                SQL = "insert into statistic (logbrano,machno,machine,date,bonus) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(rs.Item("machine")) & "','" & YYMM & "','" & rs.Item("total") & "')"
            End If
            rs1.Close()
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            ConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        ListBox1.Items.Add("setting money")
        SQL = "Select * from money where date like '" & yy.Text & "-" & mm.Text & "%' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader

        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            SQL = "select * from statistic where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set money=money+'" & rs.Item("money") & "'  where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            Else
                SQL = "insert into statistic (logbrano,machno,machine,date,money) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(rs.Item("machine")) & "','" & YYMM & "','" & rs.Item("money") & "')"
            End If
            rs1.Close()

            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            ConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        ListBox1.Items.Add("setting fillticket")
        SQL = "Select * from tickout where date like '" & yy.Text & "-" & mm.Text & "%' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            SQL = "select * from statistic where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set ticket=ticket+'" & rs.Item("ticket") & "'  where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            Else
                SQL = "insert into statistic (logbrano,machno,machine,date,ticket) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(rs.Item("machine")) & "','" & YYMM & "','" & rs.Item("ticket") & "')"
            End If
            rs1.Close()

            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            ConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        ListBox1.Items.Add("setting prize")
        ' The gift cost added per machine is beuse times the avepri that the first mstock pass
        ' copied in.
        SQL = "Select * from mstock where date like '" & YYMM & "%' and logbrano='" & userlogin.Branch_NO & "' order by machno,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader

        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            SQL = "select * from statistic where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set giftcost=giftcost+'" & rs.Item("beuse") * rs.Item("avepri") & "'  where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
            Else
                SQL = "insert into statistic (logbrano,machno,machine,date,giftcost) values ('" & userlogin.Branch_NO & "',?,'" & tTransfer(rs.Item("machine")) & "','" & YYMM & "','" & rs.Item("beuse") * rs.Item("avepri") & "')"
            End If
            rs1.Close()

            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            ConnCom.ExecuteNonQuery()

        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        ListBox1.Items.Add("setting statistic")
        ' Stamps every statistic row with kindno, kind and qty from machine. It runs after all the
        ' upserts so that newly inserted rows also get a kindno before the totalrate roll-up
        ' groups on it.
        SQL = "Select * from statistic where date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read() = True
            Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            SQL = "select * from machine where machno =? and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("machno"))
            rs1 = ConnCom.ExecuteReader
            If rs1.Read() = True Then
                SQL = "update statistic set kindno=?,kind='" & tTransfer(rs1.Item("kind")) & "',qty='" & rs1.Item("qty") & "' where machno =? and date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"

                ConnCom = BuildCommand(SQL, Conn, rs1.Item("kindno"), rs.Item("machno"))
                ConnCom.ExecuteNonQuery()
            End If
            rs1.Close()
        Loop

        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        '結算每項,不同才能結算
        ListBox1.Items.Add("setting totalrate")
        ' Adds each statistic row into the totalrate row of its kind. Ticket is entered net of
        ' ticksave. Rows whose kindno matches no totalrate row change nothing.
        SQL = "Select * from statistic where date='" & YYMM & "' and logbrano='" & userlogin.Branch_NO & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read() = True
            Application.DoEvents()
            ' In this pass the progress counter shows the running bonus total rather than a row
            ' count.
            datalist.Text = Val(datalist.Text) + rs.Item("bonus")
            SQL = "update totalrate set promo=promo+'" & rs.Item("bonus") & "',money=money+'" & rs.Item("money") & "',ticket=ticket+'" & rs.Item("ticket") - rs.Item("ticksave") & "',prizecost=prizecost+'" & rs.Item("giftcost") & "'" & _
                " where date='" & yy.Text & "/" & mm.Text & "' and kindno=? and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = BuildCommand(SQL, Conn, rs.Item("kindno"))
            ConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        ListBox1.Items.Add("Done ......" & datalist.Text)
        datalist.Text = 0

        '設定 卡片領用
        SQL = "select * from MATSTOCK where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and giftno='CARD' order by  logbrano,date,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            ' Copies the month's beuse for this material into kind A's totalrate row. If there is
            ' no MATSTOCK row, the column is left as it was.
            SQL = "update TOTALRATE set card='" & rs.Item("beuse") & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='A'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()
        End If
        rs.Close()
        SQL = "select * from MATSTOCK where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and giftno='FUNCARD' order by  logbrano,date,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            SQL = "update TOTALRATE set funcard='" & rs.Item("beuse") & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='A'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()
        End If
        rs.Close()
        SQL = "select * from MATSTOCK where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and giftno='VIPCARD' order by  logbrano,date,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            SQL = "update TOTALRATE set vipcard='" & rs.Item("beuse") & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='A'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()
        End If
        rs.Close()
        SQL = "select * from MATSTOCK where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and giftno='PAPER' order by  logbrano,date,giftno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            SQL = "update TOTALRATE set paper='" & rs.Item("beuse") & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='A'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.ExecuteNonQuery()
        End If
        rs.Close()

        '設定 成本獎卷集合+ 遊藝券售出
        totkindtick = 0
        ' totkindtick is the month's total of ticket-ticksave+bonus+coin over all kinds, and it is
        ' the denominator of every share below.
        SQL = "select sum(ticket-ticksave+bonus+coin) totticket from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("totticket"))) Then
                totkindtick = rs.Item("totticket")
            End If
        End If
        rs.Close()

        t1alltick = 0 : t1allcost = 0 : alltcost = 0

        alltcost = alltotcost

        t1alltick = 0
        t1allcost = 0
        SQL = "select sum(ticket-ticksave) ticket1,sum(bonus+coin) bonus1 from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and kindno='B'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("ticket1"))) Then
                If totkindtick <> 0 Then
                    ' Each listed kind's share is alltotcost*(ticket1+bonus1)/totkindtick, rounded
                    ' to 2 decimals. For example, 1000*(60+40)/400 gives 250. When there are no
                    ' rows or totkindtick is 0, the share and promo stay 0.
                    t1allcost = Math.Round((alltotcost * (rs.Item("ticket1") + rs.Item("bonus1"))) / totkindtick, 2)
                    t1alltick = rs.Item("bonus1")
                End If
            End If
        End If
        rs.Close()

        ' alltcost starts at alltotcost and is reduced by each kind's share, so whatever remains
        ' goes to kind A.
        alltcost -= t1allcost

        ' This promo value replaces the promo accumulated in the totalrate roll-up for this kind.
        SQL = "update TOTALRATE set lottcost='" & t1allcost & "',promo='" & t1alltick & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='B'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()

        t1alltick = 0
        t1allcost = 0
        SQL = "select sum(ticket-ticksave) ticket1,sum(bonus+coin) bonus1 from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and kindno='c'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("ticket1"))) Then
                If totkindtick <> 0 Then
                    t1allcost = Math.Round((alltotcost * (rs.Item("ticket1") + rs.Item("bonus1"))) / totkindtick, 2)
                    t1alltick = rs.Item("bonus1")
                End If
            End If
        End If
        rs.Close()
        alltcost -= t1allcost

        SQL = "update TOTALRATE set lottcost='" & t1allcost & "',promo='" & t1alltick & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='c'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        t1alltick = 0
        t1allcost = 0
        SQL = "select sum(ticket-ticksave) ticket1,sum(bonus+coin) bonus1 from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and kindno='D'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("ticket1"))) Then
                If totkindtick <> 0 Then
                    t1allcost = Math.Round((alltotcost * (rs.Item("ticket1") + rs.Item("bonus1"))) / totkindtick, 2)
                    t1alltick = rs.Item("bonus1")
                End If
            End If
        End If
        rs.Close()
        alltcost -= t1allcost

        SQL = "update TOTALRATE set lottcost='" & t1allcost & "',promo='" & t1alltick & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='D'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        t1alltick = 0
        t1allcost = 0
        SQL = "select sum(ticket-ticksave) ticket1,sum(bonus+coin) bonus1 from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and kindno='E'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("ticket1"))) Then
                If totkindtick <> 0 Then
                    t1allcost = Math.Round((alltotcost * (rs.Item("ticket1") + rs.Item("bonus1"))) / totkindtick, 2)
                    t1alltick = rs.Item("bonus1")
                End If
            End If
        End If
        rs.Close()
        alltcost -= t1allcost

        SQL = "update TOTALRATE set lottcost='" & t1allcost & "',promo='" & t1alltick & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='E'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        t1alltick = 0
        t1allcost = 0
        SQL = "select sum(ticket-ticksave) ticket1,sum(bonus+coin) bonus1 from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and kindno='F'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("ticket1"))) Then
                If totkindtick <> 0 Then
                    t1allcost = Math.Round((alltotcost * (rs.Item("ticket1") + rs.Item("bonus1"))) / totkindtick, 2)
                    t1alltick = rs.Item("bonus1")
                End If
            End If
        End If
        rs.Close()
        alltcost -= t1allcost

        SQL = "update TOTALRATE set lottcost='" & t1allcost & "',promo='" & t1alltick & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='F'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        t1alltick = 0
        t1allcost = 0
        SQL = "select sum(ticket-ticksave) ticket1,sum(bonus+coin) bonus1 from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and kindno='G'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("ticket1"))) Then
                If totkindtick <> 0 Then
                    t1allcost = Math.Round((alltotcost * (rs.Item("ticket1") + rs.Item("bonus1"))) / totkindtick, 2)
                    t1alltick = rs.Item("bonus1")
                End If
            End If
        End If
        rs.Close()
        alltcost -= t1allcost

        SQL = "update TOTALRATE set lottcost='" & t1allcost & "',promo='" & t1alltick & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='G'"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()
        t1alltick = 0
        t1allcost = 0
        SQL = "select sum(ticket-ticksave) ticket1,sum(bonus+coin) bonus1 from STATISTIC " & _
                " where logbrano='" & userlogin.Branch_NO & "' and  date='" & YYMM & "' and kindno='A'"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        If rs.Read() = True Then
            If Not (IsDBNull(rs.Item("ticket1"))) Then
                If totkindtick <> 0 Then
                    t1allcost = Math.Round((alltotcost * (rs.Item("ticket1") + rs.Item("bonus1"))) / totkindtick, 2)
                    t1alltick = rs.Item("bonus1")
                End If
            End If
        End If
        rs.Close()
        ' Kind A receives the remainder rather than its own computed share. The kinds' lottcost
        ' values therefore add up to alltotcost, with A absorbing the rounding.
        SQL = "update TOTALRATE set lottcost='" & Math.Round(alltcost, 2) & "',promo='" & t1alltick & "' where logbrano='" & userlogin.Branch_NO & "' and  date='" & yy.Text & "/" & mm.Text & "' and kindno='A'"

        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.ExecuteNonQuery()

        ' The connections are closed only here, which ends the busy state checked at the start of
        ' the routine.
        Conn.Close()
        PConn.Close()
        MsgBox(GLang(userlogin.Area_Loca, "msgdone"), 0, GLang(userlogin.Area_Loca, "msgend"))
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds an ODBC command whose ? placeholders are filled in the order the values are passed.
    ''' ODBC binds parameters by position, so the "?" name plays no part. Every value is converted
    ''' to a string first.
    ''' </summary>
    Private Function BuildCommand(ByVal sqlText As String, ByVal cn As OdbcConnection, ByVal ParamArray values() As Object) As OdbcCommand
        Dim cmd As New OdbcCommand(sqlText, cn)
        For Each value As Object In values
            cmd.Parameters.AddWithValue("?", Convert.ToString(value))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Allows only the digits 0-9, backspace (8) and period (46). Any other key is replaced with
    ''' character 0, which suppresses it.
    ''' </summary>
    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then

        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as yy. The month is still padded and checked with IsDate when the
    ''' button is clicked.
    ''' </summary>
    Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then

        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

End Class
