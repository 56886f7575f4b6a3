' Posts ticket and bonus totals from several source tables into the per-day, per-branch teater
' table, and fills machine details into coin and ticket records. It does this through one form's
' button handlers, using ODBC connections opened from strings that the Load handler copies from
' userlogin. button1 runs the full posting: it adds untagged eleticket and saveticket sums to
' teater, then copies machno, machser and machine from machcurr into every untagged row of seven
' tables, and then closes the form. The other buttons work on one month, YYYY-MM taken from EYY
' and EMM. Button6 zeroes that month's tickout, and Button2, Button3, Button4 and Button5 each add
' one source's amounts onto tickout. Because those handlers add with tickout+?, running one twice
' for the same month counts its amounts twice unless Button6 runs first.
Imports System.Data.Odbc

Partial Public Class transmach
    Inherits System.Windows.Forms.Form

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
    Dim UserID As String
    Dim LogTime As String
    Dim LogDay As String
    Dim Mach_no As String
    Dim Mach_ser As String
    Dim Coin_NO As String
    ''' <summary>
    ''' All of the command, reader and connection fields below are form-level, so every handler
    ''' reassigns them. A handler that opens a reader reuses the same variable that another handler
    ''' uses.
    ''' </summary>
    Dim OpertorKind As String
    Dim SQL As String
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader
    Dim WinGiftStr As String
    ''' <summary>
    ''' WinConn reaches the database named by WinGiftStr, which holds teater and the member,
    ''' hand-card and paper tables. Every handler replaces it with a new connection before opening
    ''' it.
    ''' </summary>
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader
    Dim PCOINStr As String
    ''' <summary>
    ''' PConn reaches the database named by PCOINStr, which holds machcurr and the coin and ticket
    ''' tables that button1 tags with machine details.
    ''' </summary>
    Dim PConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    ''' <summary>
    ''' Pcrs holds the outer reader of every loop, whether that reader comes from PConn or from
    ''' WinConn.
    ''' </summary>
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
    Dim CI As System.Globalization.CultureInfo
    Dim IsueLogDay As String
    Dim Foreign As Integer
    Dim Cgift As Integer
    Dim Cmsg As Integer
    Dim bYYMMDD As String
    Dim eYYMMDD As String
    Dim All_Mach As String, Mach_N As String, Mach_X As String
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim TTotal As Double = 0
        ' Normalises the year through Val, so " 2024x" becomes "2024" and non-numeric text becomes
        ' "0". The month is padded to two digits, so "3" becomes "03" and "123" keeps only "23".
        ' The LIKE pattern is then "2024-03%".
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" + Trim(EMM.Text), 2)
        Grid1.Rows.Clear()
        ' Disabling Panel2 keeps its controls from taking the clicks that Application.DoEvents
        ' would otherwise process in the middle of the loop.
        Panel2.Enabled = False
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' eatertick accumulates the month's extick total through Val on its own text. It is reset
        ' here so a second click starts again from zero.
        eatertick.Text = 0
        ' Only card rows of kind 'T' with a non-empty card number count. Ordering by date makes
        ' the grid list the rows by day.
        SQL = "select * from cardmember where  date  like ? and cardkind='T' and cardno<>''  order  by date "
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text + "-" + EMM.Text + "%")
        Pcrs = WinConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            TTotal = Pcrs("extick")
            eatertick.Text = Val(eatertick.Text) + TTotal
            Grid1.Rows.Add(Pcrs("date"), TTotal, Pcrs("cardno"))
            ' Adds this row's extick to tickout for the same date and the logged-in branch. It
            ' updates only an existing teater row, so a date with no teater row for the branch
            ' changes nothing.
            SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@tick", CStr(TTotal))
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("date"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
        End While
        Pcrs.Close()

        ' rfcardmember is read with the same filter and posting as cardmember, and its amounts add
        ' to the same eatertick total and grid.
        SQL = "select * from rfcardmember where  date  like ? and cardkind='T' and cardno<>''  order  by date "
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text + "-" + EMM.Text + "%")
        Pcrs = WinConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            TTotal = Pcrs("extick")
            eatertick.Text = Val(eatertick.Text) + TTotal
            Grid1.Rows.Add(Pcrs("date"), TTotal, Pcrs("cardno"))
            SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@tick", CStr(TTotal))
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("date"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
        End While
        Pcrs.Close()

        WinConn.Close()
        Panel2.Enabled = True
        MsgBox("done")
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" + Trim(EMM.Text), 2)
        EMM.Text = Microsoft.VisualBasic.Right("00" + Trim(EMM.Text), 2)
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Clears the whole month's tickout for this branch. The add-on handlers (Button2, Button3,
        ' Button4, Button5) only increase tickout, so the month is rebuilt correctly only when
        ' this runs first.
        SQL = "update teater set tickout=0 where date like ? and logbrano=?"
        pConnCom = New OdbcCommand(SQL, WinConn)
        pConnCom.Parameters.AddWithValue("@date", EYY.Text + "-" + EMM.Text + "%")
        pConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        pConnCom.ExecuteNonQuery()
        WinConn.Close()
        MsgBox("done")
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim TTotal As Double = 0
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" + Trim(EMM.Text), 2)
        Grid1.Rows.Clear()
        Panel2.Enabled = False
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        ' handtick sums the month's addtick values from handcard and rfhandcard rows of card kind
        ' 'T' and hand kind 'F2'.
        handtick.Text = 0
        SQL = "select * from handcard where  date  like ? and cardkind='T' and cardno<>''  and handkind='F2'  order  by date "
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text + "-" + EMM.Text + "%")
        Pcrs = WinConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            TTotal = Pcrs("addtick")
            handtick.Text = Val(handtick.Text) + TTotal
            Grid1.Rows.Add(Pcrs("date"), TTotal, Pcrs("cardno"))
            ' Each addtick is added to tickout on that row's date for this branch. Dates with no
            ' teater row are skipped without error.
            SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@tick", CStr(TTotal))
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("date"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
        End While
        Pcrs.Close()

        SQL = "select * from rfhandcard where  date  like ? and cardkind='T' and cardno<>''  and handkind='F2'  order  by date "
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text + "-" + EMM.Text + "%")
        Pcrs = WinConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            TTotal = Pcrs("addtick")
            handtick.Text = Val(handtick.Text) + TTotal
            Grid1.Rows.Add(Pcrs("date"), TTotal, Pcrs("cardno"))
            SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@tick", CStr(TTotal))
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("date"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
        End While
        Pcrs.Close()

        WinConn.Close()
        Panel2.Enabled = True
        MsgBox("done")
    End Sub

    Private Sub transmach_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Builds zero-padded timestamps, so 9:05:07 on the 4th of March becomes "09:05:07" and
        ' "YYYY-03-04". The date uses the same dash format as the LIKE patterns.
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Defaults the month fields to the current year and month, so the month buttons act on
        ' this month unless the user edits them.
        EYY.Text = Trim(Str(Year(Today)))
        EMM.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        ' Panel2 is shown only for the SUPERVISOR operator kind.
        If userlogin.Opertor_Kind = "SUPERVISOR" Then
            Panel2.Visible = True
        End If
        RM = New Resources.ResourceManager("stgs.setsystem", System.Reflection.Assembly.GetExecutingAssembly)
        ' Maps the area code to a UI culture and falls back to zh-TW for any code not listed. It
        ' sets only CurrentUICulture, so resource lookups change while number and date formatting
        ' stay as they are.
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
        Threading.Thread.CurrentThread.CurrentUICulture = CI
        Mach_no = ""
        Mach_ser = ""
        Coin_NO = ""
        ' Copies the connection strings from userlogin. Every handler depends on this, because
        ' they all build their connections from these fields.
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str
    End Sub

    Private Sub button1_Click(sender As Object, e As EventArgs) Handles button1.Click
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Clears the on-screen counters. Each one ends up counting dates or machine numbers
        ' handled in this run, not amounts.
        idelmach.Text = 0
        realoutcoin.Text = 0
        elecoin.Text = 0
        eleticket.Text = 0
        realcoin.Text = 0
        realticket.Text = 0
        saveticket.Text = 0
        savecoin.Text = 0

        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        eleticket.Text = 0
        ' Sums qty per vdate over eleticket rows that have no machno yet, counting only rows whose
        ' mach_no exists in machcurr. This must run before the tagging below fills machno, or
        ' these rows would drop out of the machno='' filter and never be posted.
        SQL = "select vdate,sum(qty) total from eleticket where machno='' and mach_no<>'' and mach_no in (select mach_no from machcurr)  group by vdate"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from teater where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("vdate"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            rs = WinConnCom.ExecuteReader
            ' Creates the teater row for this date and branch when none exists, so the following
            ' increment has a row to update.
            If Not rs.Read Then
                SQL = "insert into teater (date,logbrano) values (?,?);"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", Pcrs("vdate"))
                WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If
            rs.Close()
            ' Adds the date's eleticket total to bonusout, while saveticket totals go to tickout.
            ' eleticket.Text counts posted dates here and is reset before the tagging pass.
            SQL = "update teater set bonusout=bonusout+? where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@total", Pcrs("total"))
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("vdate"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
            eleticket.Text = Val(eleticket.Text) + 1
        End While
        Pcrs.Close()

        If True Then
            saveticket.Text = 0
            ' Groups untagged saveticket rows by date and machine. Only groups whose machine is
            ' found in machcurr are posted to tickout, so a machine unknown to machcurr adds
            ' nothing. Its rows stay untagged and show up again in idelmach.
            SQL = "select vdate,sum(qty) total,mach_no from saveticket where  machno='' and mach_no<>'' group by vdate,mach_no"
            pConnCom = New OdbcCommand(SQL, PConn)
            Pcrs = pConnCom.ExecuteReader
            While Pcrs.Read
                Application.DoEvents()
                SQL = "select * from machcurr where mach_no=?"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                ' rs1 is a second reader opened on PConn while Pcrs is still open on the same
                ' connection.
                rs1 = pConnCom.ExecuteReader
                If rs1.Read Then
                    SQL = "select * from teater where date=? and logbrano=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@date", Pcrs("vdate"))
                    WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
                    rs = WinConnCom.ExecuteReader
                    If Not rs.Read Then
                        SQL = "insert into teater (date,logbrano) values (?,?);"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@date", Pcrs("vdate"))
                        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()
                    End If
                    rs.Close()
                    SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@total", Pcrs("total"))
                    WinConnCom.Parameters.AddWithValue("@date", Pcrs("vdate"))
                    WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
                    WinConnCom.ExecuteNonQuery()
                    saveticket.Text = Val(saveticket.Text) + 1
                End If
                rs1.Close()
            End While
            Pcrs.Close()
        End If

        ' WinConn is closed here because every step from here on touches only the PCOIN database.
        WinConn.Close()

        elecoin.Text = 0
        ' From here on, each table gets the same pass: every distinct mach_no with blank machno is
        ' looked up in machcurr, and its untagged rows are tagged. Once rows are tagged, they no
        ' longer match machno='' in later runs. This is what keeps the posting steps above from
        ' counting them twice.
        SQL = "select mach_no from elecoins where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            ' A mach_no not present in machcurr leaves its rows untagged, and the counter does not
            ' move.
            If rs.Read Then
                ' This matches only rows with this mach_no that have no machno yet, so rows that
                ' already hold a machno keep their values.
                SQL = "update elecoins set machno=?,machser=?,machine=? where mach_no=? and machno=''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@machno", rs("machno"))
                pConnCom.Parameters.AddWithValue("@machser", rs("machser"))
                ' The machine value from machcurr passes through vgift_lib.tTransfer before it is
                ' stored, while machno and machser are copied as read.
                pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(rs("machine")))
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                pConnCom.ExecuteNonQuery()
                ' elecoin counts distinct machine numbers tagged, not rows. A machine with 40
                ' untagged rows adds 1.
                elecoin.Text = Val(elecoin.Text) + 1
            End If
            rs.Close()
        End While
        Pcrs.Close()

        ' The counter is reset here, so the value left on screen is the number of eleticket
        ' machines tagged, not the dates posted above.
        eleticket.Text = 0
        SQL = "select mach_no from eleticket where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                SQL = "update eleticket set machno=?,machser=?,machine=? where mach_no=? and machno=''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@machno", rs("machno"))
                pConnCom.Parameters.AddWithValue("@machser", rs("machser"))
                pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(rs("machine")))
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                pConnCom.ExecuteNonQuery()
                eleticket.Text = Val(eleticket.Text) + 1
            End If
            rs.Close()
        End While
        Pcrs.Close()

        realcoin.Text = 0
        SQL = "select mach_no from realcoins where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                SQL = "update realcoins set machno=?,machser=?,machine=? where mach_no=? and machno=''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@machno", rs("machno"))
                pConnCom.Parameters.AddWithValue("@machser", rs("machser"))
                pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(rs("machine")))
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                pConnCom.ExecuteNonQuery()
                realcoin.Text = Val(realcoin.Text) + 1
            End If
            rs.Close()
        End While
        Pcrs.Close()

        realticket.Text = 0
        SQL = "select mach_no from realticket where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                SQL = "update realticket set machno=?,machser=?,machine=? where mach_no=? and machno=''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@machno", rs("machno"))
                pConnCom.Parameters.AddWithValue("@machser", rs("machser"))
                pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(rs("machine")))
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                pConnCom.ExecuteNonQuery()
                realticket.Text = Val(realticket.Text) + 1
            End If
            rs.Close()
        End While
        Pcrs.Close()

        savecoin.Text = 0
        SQL = "select mach_no from savecoins where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                SQL = "update savecoins set machno=?,machser=?,machine=? where mach_no=? and machno=''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@machno", rs("machno"))
                pConnCom.Parameters.AddWithValue("@machser", rs("machser"))
                pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(rs("machine")))
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                pConnCom.ExecuteNonQuery()
                savecoin.Text = Val(savecoin.Text) + 1
            End If
            rs.Close()
        End While
        Pcrs.Close()

        ' saveticket is reset again so the counter now shows machines tagged rather than the
        ' date-and-machine groups posted earlier.
        saveticket.Text = 0
        SQL = "select mach_no from saveticket where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                SQL = "update saveticket set machno=?,machser=?,machine=? where mach_no=? and machno=''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@machno", rs("machno"))
                pConnCom.Parameters.AddWithValue("@machser", rs("machser"))
                pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(rs("machine")))
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                pConnCom.ExecuteNonQuery()
                saveticket.Text = Val(saveticket.Text) + 1
            End If
            rs.Close()
        End While
        Pcrs.Close()

        ' Runs after saveticket tagging, so only machine numbers missing from machcurr are still
        ' untagged. If three such mach_no values remain, idelmach shows 3.
        SQL = "select mach_no,count(*)  total from saveticket where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            idelmach.Text = Val(idelmach.Text) + 1
        End While
        Pcrs.Close()

        realoutcoin.Text = 0
        ' realoutcoin is tagged the same way as the other tables but is not posted to teater.
        SQL = "select mach_no from realoutcoin where machno='' and mach_no<>'' group by mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from machcurr where mach_no=?"
            pConnCom = New OdbcCommand(SQL, PConn)
            pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                SQL = "update realoutcoin set machno=?,machser=?,machine=? where mach_no=? and machno=''"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@machno", rs("machno"))
                pConnCom.Parameters.AddWithValue("@machser", rs("machser"))
                pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(rs("machine")))
                pConnCom.Parameters.AddWithValue("@mach", Pcrs("mach_no"))
                pConnCom.ExecuteNonQuery()
                realoutcoin.Text = Val(realoutcoin.Text) + 1
            End If
            rs.Close()
        End While
        Pcrs.Close()
        PConn.Close()

        MsgBox("過帳整合完成", MsgBoxStyle.OkOnly, "過帳整合")
        ' The form closes after the completion message, so the counters can be read only until OK
        ' is pressed.
        Me.Close()
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" + Trim(EMM.Text), 2)
        Grid1.Rows.Clear()
        Panel2.Enabled = False
        PConn = New OdbcConnection(PCOINStr)
        PConn.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        rtick.Text = 0
        ' Unlike button1, this takes every saveticket row whose vdate falls in the month, whether
        ' tagged or not and whether or not its machine is in machcurr. It is meant to rebuild
        ' tickout after Button6 has zeroed the month.
        SQL = "select vdate,sum(qty) total,mach_no from saveticket where  vdate like ? group by vdate,mach_no"
        pConnCom = New OdbcCommand(SQL, PConn)
        pConnCom.Parameters.AddWithValue("@date", EYY.Text + "-" + EMM.Text + "%")
        Pcrs = pConnCom.ExecuteReader
        While Pcrs.Read
            ' rtick sums the month's qty totals from all machines. The grid shows date, total and
            ' mach_no for each group.
            rtick.Text = Val(rtick.Text) + Pcrs("total")
            Grid1.Rows.Add(Pcrs("vdate"), Pcrs("total"), Pcrs("mach_no"))
            SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            ' The sum is passed as read from the reader, while the other month handlers send their
            ' amount through CStr.
            WinConnCom.Parameters.AddWithValue("@total", Pcrs("total"))
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("vdate"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
            Application.DoEvents()
        End While
        Pcrs.Close()
        PConn.Close()
        WinConn.Close()
        Panel2.Enabled = True
        MsgBox("done")
    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles eatertick.Click

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim TTotal As Double = 0
        EYY.Text = Trim(Str(Val(EYY.Text)))
        EMM.Text = Microsoft.VisualBasic.Right("00" + Trim(EMM.Text), 2)
        Grid1.Rows.Clear()
        Panel2.Enabled = False
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ptick.Text = 0
        ' Reads paper-out records of card kind 'T' whose outdate falls in the chosen month.
        SQL = "select *from paperout where  outdate  like ? and cardkind='T'  order  by outdate"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@date", EYY.Text + "-" + EMM.Text + "%")
        Pcrs = WinConnCom.ExecuteReader
        While Pcrs.Read
            Application.DoEvents()
            ' The amount is the last five characters of paperno converted to a number. For a
            ' paperno ending in "00120", TTotal becomes 120.
            TTotal = Microsoft.VisualBasic.Right(Pcrs("paperno"), 5)
            ptick.Text = Val(ptick.Text) + TTotal
            ' The grid shows outdate, the derived amount and the card kind, because these rows
            ' carry no card number.
            Grid1.Rows.Add(Pcrs("outdate"), TTotal, Pcrs("cardkind"))
            ' Adds the derived amount to tickout on the outdate for this branch. It updates only
            ' an existing teater row.
            SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@tick", CStr(TTotal))
            WinConnCom.Parameters.AddWithValue("@date", Pcrs("outdate"))
            WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
            WinConnCom.ExecuteNonQuery()
        End While
        Pcrs.Close()
        WinConn.Close()
        Panel2.Enabled = True
        MsgBox("done")
    End Sub
End Class
