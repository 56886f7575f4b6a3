' Copies one month of report data for the logged-in branch from the database reached through
' WinGiftStr into the database reached through STStr, both over ODBC. The Load handler fills in
' the default year and month, sets the UI culture and copies the connection strings from
' userlogin. Button1's handler opens both connections and works through BALANCE, MATSTOCK, MSTOCK,
' STATISTIC, TOTALRATE, TEATER and STOCK in turn, deleting the target's rows for that month and
' branch and then inserting the rows read from the source. NewCommand builds every command. While
' STConn is open, both buttons do nothing, which stops a second click during an upload.
Imports System.Data.Odbc
Imports System.Data.OleDb
Public Class updatereport
    Dim RF_ST As Boolean, ViPIDSTR As String, DataChecksum As Double, SelKind As Integer, ResData As String
    Dim newViPIDSTR As String, newViPIDSTR2 As String, sReaderList As String, ReaderCount As Integer, sReaderGroup As String, RFcbReader As String
    Dim codeB As String, vbQUITE As Boolean, Result As MsgBoxResult, UserID As String, LogTime As String, LogDay As String
    Dim Mach_no As String, Mach_ser As String, Coin_NO As String, OpertorKind As String, SQL As String
    Dim rs As Odbc.OdbcDataReader, rs1 As Odbc.OdbcDataReader, rs2 As OdbcDataReader
    ''' <summary>
    ''' WinConn is the source connection and STConn, declared below, is the target. Button1_Click
    ''' reopens both with fresh objects on each run.
    ''' </summary>
    Dim WinGiftStr As String, WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand, Winrs As Odbc.OdbcDataReader
    Dim PCOINStr As String, PConn As New OdbcConnection, pConnCom As OdbcCommand, Pcrs As Odbc.OdbcDataReader

    Dim VIPCARDStr As String, VIPConn As New OdbcConnection, VIPConnCom As OdbcCommand, VIPrs As OdbcDataReader

    Dim STStr As String, STConn As New OdbcConnection, STConnCom As OdbcCommand, STrs As Odbc.OdbcDataReader


    Dim MDBStr As String, MDBConn As New OleDbConnection, MDBCom As OleDbCommand, Mrs As OleDbDataReader

    Dim MISConn As New OdbcConnection, MISConnCom As OdbcCommand
    Dim MIsStr As String
    Dim RM As Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim YYMM As String, IsueLogDay As String, Foreign As Integer, Cgift As Integer, Cmsg As Integer, bYYMMDD As String, eYYMMDD As String
    Dim All_Mach As String, Mach_N As String, Mach_X As String

    Private Sub updatereport_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Str puts a leading space before positive numbers, so Trim removes it before padding.
        ' Right("00" & "9", 2) gives "09", so the result is HH:mm:ss.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        ' YYMM is the four-digit year plus the two-digit month, for example a month of 3 becomes
        ' "03".
        YYMM = yy.Text & mm.Text


        RM = New Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly())
        ' Any Area_Loca value other than T, C, V or E falls back to zh-TW.
        Select Case userlogin.Area_Loca
            Case "T"
                CI = New System.Globalization.CultureInfo("zh-TW")
            Case "C"
                CI = New System.Globalization.CultureInfo("zh-CN")
            Case "V"
                CI = New System.Globalization.CultureInfo("vi")
            Case "E"
                CI = New System.Globalization.CultureInfo("en-US")
            Case Else
                CI = New System.Globalization.CultureInfo("zh-TW")
        End Select

        ' This sets the UI culture only, so resource lookups are affected while number and date
        ' formatting are not.
        System.Threading.Thread.CurrentThread.CurrentUICulture = CI

        Mach_no = "" : Mach_ser = "" : Coin_NO = ""
        ' The connection strings come from the login form. STStr is the upload target and
        ' WinGiftStr is the source.
        STStr = userlogin.STGift_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str


    End Sub

    ''' <summary>
    ''' Runs the upload for the year and month typed in yy and mm. Each table is cleared in the
    ''' target for the month and branch and then refilled from the source, so running it again for
    ''' the same month replaces the rows instead of duplicating them. datalist counts the rows
    ''' written by the current step.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim BranchID As String, DYYMMDD As String, Tcoin As Double = 0, DateSTR As String, U_YYMM As String
        ' This is recomputed on each click so that the vtime stored in BALANCE shows when the
        ' upload ran, not when the form opened.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        BranchID = userlogin.Branch_NO
        ' An open STConn means an upload is still running. DoEvents in the loops below can let
        ' this handler be entered again.
        If STConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        datalist.Text = 0
        yy.Text = Trim(yy.Text)
        ' A month typed as "3" becomes "03". The IsDate check below rejects months that are still
        ' invalid after padding, and it exits without any message.
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(mm.Text), 2)
        If Not IsDate(yy.Text & "-" & mm.Text & "-01") Then
            Exit Sub
        End If
        ' U_YYMM (yyyyMM) is the key for BALANCE, MATSTOCK, MSTOCK, STATISTIC and STOCK. ICPAYBOX
        ' uses yyyy-MM, TOTALRATE uses yyyy/MM, and TEATER is matched by day.
        U_YYMM = yy.Text & mm.Text
        If MsgBox("確定要上傳嗎? ", MsgBoxStyle.YesNo, "上傳") = vbNo Then Exit Sub

        ' From here any runtime error jumps to error1. No transaction wraps the steps, so deletes
        ' and inserts done before the error stay in the target.
        On Error GoTo error1
        STConn = New Odbc.OdbcConnection(STStr)
        STConn.Open()
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from BALANCE where date=? and logbrano=? order by logbrano,date"
        WinConnCom = NewCommand(SQL, WinConn, U_YYMM, BranchID)
        Winrs = WinConnCom.ExecuteReader
        ' Only the first BALANCE row is read. Its truepri becomes Tcoin, which is later written as
        ' truepri on every STATISTIC and TOTALRATE row. With no row for the month, the upload
        ' stops before anything is deleted.
        If Winrs.Read Then
            Tcoin = Winrs!truepri
        Else
            Winrs.Close()
            WinConn.Close()
            STConn.Close()
            MsgBox("無該月資料", 0, "Error")
            Exit Sub
        End If
        Winrs.Close()
        ' DateSTR is "yyyy-MM-dd HH:mm:ss" and is stored in balance.vtime.
        DateSTR = LogDay & " " & LogTime
        Dim Todegiftcost As Double = 0
        SQL = "select * from ICPAYBOX where date=? and logbrano=? order by logbrano,date"
        WinConnCom = NewCommand(SQL, WinConn, yy.Text & "-" & mm.Text, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        ' Each cost is rounded to Dig_Qty decimals before being added, and only rows whose brano
        ' differs from the user's branch are counted. With Dig_Qty 0, costs of 10.5 and 3.2 add up
        ' to 11 + 3 = 14. The total goes into balance.paygift.
        Do While rs.Read
            If rs!brano <> userlogin.Branch_NO Then
                Todegiftcost += Math.Round(rs!cost, userlogin.Dig_Qty, MidpointRounding.AwayFromZero)
            End If
        Loop
        rs.Close()

        datalist.Text = 0
        SQL = "delete from balance  where date=? and logbrano=?"
        STConnCom = NewCommand(SQL, STConn, U_YYMM, BranchID)
        STConnCom.ExecuteNonQuery()


        SQL = "select * from balance  where date=? and logbrano=?"
        WinConnCom = NewCommand(SQL, WinConn, U_YYMM, BranchID)
        rs = WinConnCom.ExecuteReader
        ' At most one source BALANCE row is copied. Its vtime and paygift come from this run, not
        ' from the source row.
        If rs.Read Then
            SQL = "insert into balance (logbrano,date,truemoney,truepri,truegift,precost,restcost,rtncost,salecost,comecost,beusecost,stockcost,talkcost,tick,bonus,coin,paybox,vtime,paygift) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,? )"
            STConnCom = NewCommand(SQL, STConn, BranchID, U_YYMM, rs!truemoney, rs!truepri, rs!truegift, rs!precost, rs!restcost, rs!rtncost, rs!salecost, rs!comecost, rs!beusecost, rs!stockcost, rs!talkcost, rs!tick, rs!bonus, rs!coin, rs!paybox, DateSTR, Todegiftcost)
            STConnCom.ExecuteNonQuery()
        End If
        rs.Close()


        datalist.Text = 0
        SQL = "delete from MATSTOCK where date=? and logbrano=?"
        STConnCom = NewCommand(SQL, STConn, U_YYMM, BranchID)
        STConnCom.ExecuteNonQuery()
        SQL = "select * from MATSTOCK where date=? and logbrano=? order by logbrano,date"
        WinConnCom = NewCommand(SQL, WinConn, U_YYMM, BranchID)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            ' DoEvents lets the form repaint the datalist counter while the loop runs.
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1

            SQL = "insert into MATSTOCK(logbrano,date,giftno,gift,unpri,prestk,rqty,returnqty,sale,precost,restcost,rtncost,salecost,stock,talking,beuse,avepri) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"

            STConnCom = NewCommand(SQL, STConn, BranchID, U_YYMM, rs!giftno, tTransfer(rs!gift), rs!unpri, rs!prestk, rs!rqty, rs!returnqty, rs!sale, rs!precost, rs!restcost, rs!rtncost, rs!salecost, rs!stock, rs!talking, rs!beuse, rs!avepri)
            STConnCom.ExecuteNonQuery()
        Loop

        rs.Close()
        ' This sums restock qty per giftno for ban '5' rows whose floatno starts with the last
        ' four characters of U_YYMM, that is the two-digit year plus the month.
        SQL = "select giftno,sum(qty) tqty from restock where left(floatno,4)=? and logbrano=? and ban='5' group by giftno"
        WinConnCom = NewCommand(SQL, WinConn, Microsoft.VisualBasic.Right(U_YYMM, 4), BranchID)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            ' This update runs on the source connection and sets STOCK.brqty there. It must come
            ' before the STOCK copy at the end, which reads brqty from the source.
            SQL = "update STOCK set brqty=? where date=? and logbrano=? and giftno=?"
            WinConnCom = NewCommand(SQL, WinConn, rs!tqty, U_YYMM, BranchID, rs!giftno)
            WinConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        datalist.Text = 0
        SQL = "delete from MSTOCK where date=? and logbrano=?"
        STConnCom = NewCommand(SQL, STConn, U_YYMM, BranchID)
        STConnCom.ExecuteNonQuery()

        SQL = "select * from MSTOCK where date=? and logbrano=? order by logbrano,date,machno,giftno"
        WinConnCom = NewCommand(SQL, WinConn, U_YYMM, BranchID)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "insert into MSTOCK (logbrano,date,giftno,gift,avepri,prestk,comeback,adjin,adjout,beuse,stock,talking,machno,machine,kindno,kind) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            STConnCom = NewCommand(SQL, STConn, BranchID, U_YYMM, rs!giftno, tTransfer(rs!gift), rs!avepri, rs!prestk, rs!comeback, rs!adjin, rs!adjout, rs!beuse, rs!stock, rs!talking, rs!machno, tTransfer(rs!machine), rs!kindno, rs!kind)
            STConnCom.ExecuteNonQuery()
        Loop
        rs.Close()

        datalist.Text = 0
        SQL = "delete from STATISTIC where date=? and logbrano=?"
        STConnCom = NewCommand(SQL, STConn, U_YYMM, BranchID)
        STConnCom.ExecuteNonQuery()
        SQL = "select * from STATISTIC where date=? and logbrano=? order by logbrano,date"
        WinConnCom = NewCommand(SQL, WinConn, U_YYMM, BranchID)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "insert into STATISTIC (logbrano,date,machno,machine,kindno,kind,money,ticket,bonus,truepri,ticksave,coin,giftcost,qty,rate,note) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"

            ' The row's own truepri is not copied. Tcoin from BALANCE is written instead, and
            ' machine, kind and note pass through tTransfer.
            STConnCom = NewCommand(SQL, STConn, BranchID, U_YYMM, rs!machno, tTransfer(rs!machine), rs!kindno, tTransfer(rs!kind), rs!money, rs!ticket, rs!bonus, Tcoin, rs!ticksave, rs!coin, rs!giftcost, rs!qty, rs!rate, tTransfer(rs!note))
            STConnCom.ExecuteNonQuery()
        Loop
        rs.Close()

        datalist.Text = 0
        SQL = "delete from TOTALRATE where date=? and logbrano=?"
        ' TOTALRATE keys its date as yyyy/MM, not U_YYMM, so both the delete and the select below
        ' use that form.
        STConnCom = NewCommand(SQL, STConn, yy.Text & "/" & mm.Text, BranchID)
        STConnCom.ExecuteNonQuery()

        SQL = "select * from TOTALRATE where date=? and logbrano=? order by logbrano,date"
        WinConnCom = NewCommand(SQL, WinConn, yy.Text & "/" & mm.Text, BranchID)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "insert into TOTALRATE (logbrano,date,kindno,kind,truepri,prizecost,money,lottcost,ticket,promo,card,funcard,vipcard,tick,bonus,coin,btick,bbonus,bcoin,paper) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            STConnCom = NewCommand(SQL, STConn, BranchID, yy.Text & "/" & mm.Text, rs!kindno, rs!kind, Tcoin, rs!prizecost, rs!money, rs!lottcost, rs!ticket, rs!promo, rs!card, rs!funcard, rs!vipcard, rs!tick, rs!bonus, rs!coin, rs!btick, rs!bbonus, rs!bcoin, rs!paper)
            STConnCom.ExecuteNonQuery()
        Loop
        rs.Close()

        datalist.Text = 0
        SQL = "delete from TEATER where date>=? and  date<=?   and logbrano=?"

        ' The target delete uses a string range from day -01 to -31 for the month, while the
        ' source select uses the pattern yyyy-MM%.
        STConnCom = NewCommand(SQL, STConn, yy.Text & "-" & mm.Text & "-01", yy.Text & "-" & mm.Text & "-31", BranchID)
        STConnCom.ExecuteNonQuery()

        SQL = "select * from TEATER where date like ? and logbrano=? order by logbrano,date"
        WinConnCom = NewCommand(SQL, WinConn, yy.Text & "-" & mm.Text & "%", BranchID)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "insert into TEATER (date,logbrano,tickout,bonusout,coinout,tickin,bonusin,coinin,reissue,detick,shorttick,cometick,tpaperout,tpaperin,bpaperout,bpaperin,newticket) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            ' Unlike the other tables, TEATER keeps each source row's own date. Only logbrano is
            ' replaced with the user's branch.
            STConnCom = NewCommand(SQL, STConn, rs!date, BranchID, rs!tickout, rs!bonusout, rs!coinout, rs!tickin, rs!bonusin, rs!coinin, rs!reissue, rs!detick, rs!shorttick, rs!cometick, rs!tpaperout, rs!tpaperin, rs!bpaperout, rs!bpaperin, rs!newticket)
            STConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        datalist.Text = 0
        SQL = "delete from STOCK where date=? and logbrano=?"

        STConnCom = NewCommand(SQL, STConn, U_YYMM, BranchID)
        STConnCom.ExecuteNonQuery()

        SQL = "select * from STOCK where date=? and logbrano=? order by logbrano,date,giftno"
        WinConnCom = NewCommand(SQL, WinConn, U_YYMM, BranchID)
        rs = WinConnCom.ExecuteReader
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            datalist.Text = Val(datalist.Text) + 1
            SQL = "insert into STOCK(logbrano,date,giftno,gift,compno,ecomp,yesno,unpri,untick,prestk,rqty,brqty,returnqty,brtn,sale,comeback,precost,restcost,rtncost,salecost,stock,talking,fbeuse,vbeuse,mbeuse,avepri) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            STConnCom = NewCommand(SQL, STConn, BranchID, U_YYMM, rs!giftno, tTransfer(rs!gift), rs!compno, tTransfer(rs!ecomp), rs!yesno, rs!unpri, rs!untick, rs!prestk, rs!rqty, rs!brqty, rs!returnqty, rs!brtn, rs!sale, rs!comeback, rs!precost, rs!restcost, rs!rtncost, rs!salecost, rs!stock, rs!talking, rs!fbeuse, rs!vbeuse, rs!mbeuse, rs!avepri)
            STConnCom.ExecuteNonQuery()
        Loop
        rs.Close()
        ' Both connections are closed here. Closing STConn clears the busy guard checked by both
        ' buttons.
        WinConn.Close()
        STConn.Close()
        MsgBox("上傳結束", 0, "End")
        Exit Sub


' The message joins the error number and description with no separator. Whichever connection is
' still open is then closed, which re-enables both buttons.
error1:
        MsgBox(Err.Number & Err.Description, 0, "error")
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If STConn.State = ConnectionState.Open Then
            STConn.Close()
        End If
    End Sub

    ''' <summary>
    ''' The form can only be closed when no upload holds STConn open.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If STConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Me.Close()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds an ODBC command whose ? placeholders are bound by position, so values must be passed
    ''' in the same order as the placeholders. The names p0, p1 and so on only keep the parameters
    ''' distinct. Each value is turned into a string by "" &amp; value and bound as VarChar, so
    ''' numbers reach the database as text.
    ''' </summary>
    Private Function NewCommand(ByVal text As String, ByVal conn As OdbcConnection, ByVal ParamArray values() As Object) As OdbcCommand
        Dim cmd As New OdbcCommand(text, conn)
        For Each value As Object In values
            cmd.Parameters.Add("p" & cmd.Parameters.Count, OdbcType.VarChar).Value = "" & value
        Next
        Return cmd
    End Function
End Class
