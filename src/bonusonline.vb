''' <summary>
''' Downloads one branch's online bonus-ticket records from a web API one day at a time and stores
''' them in the bonusonline table. It also keeps the per-day bonusout totals in the teater table in
''' step with those records. Button1 downloads new records with mark 'B'; Button2 copies records
''' with an empty mark into handcard as F6/Online/B rows and marks them '*'; Button3 lists a date
''' range in Grid1; Button4 reverses and deletes what Button3 listed; Button5 rebuilds the totals.
''' All handlers share pConn, WinConn and the date text boxes, and they open and close the
''' connections themselves. Button3 enables Button4, and Button4 disables itself after deleting.
''' </summary>
Public Class bonusonline
    Dim HttpClient
    Dim PostData As String
    Dim Txt_Str As String
    Dim JSONString As String
    Dim URL As String
    Dim Rec_Data As String
    Dim HostURL As String
    Dim BoothNo As String
    Dim EXCOME As Boolean
    Dim ToTalPoint As Long, FirstVip As Boolean, SubCost As Double, FunPlayStr As String, WinGiftStr As String, PCOINStr As String, MDBStr As String, FunCardStr As String, OpertorKind As String, SQL As String, AreaStr As String
    Dim vbQUITE As Boolean, Token_port As Integer
    Dim rs As Odbc.OdbcDataReader, rs1 As Odbc.OdbcDataReader, rs2 As Odbc.OdbcDataReader
    ''' <summary>
    ''' When True, it ends the item loop for the current page early; Button1 resets it to False at
    ''' the start and before each day.
    ''' </summary>
    Dim press_stop As Boolean
    Dim VIP_ST As Boolean, RF_ST As Boolean
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean, ReaderReady As Boolean
    Dim OldCardname As String, RF_only As Boolean
    Dim SmallURL As String
    ''' <summary>
    ''' Connection to the WinGiftStr database, which holds the teater day totals and the handcard
    ''' rows; each handler replaces it with a new connection before opening it.
    ''' </summary>
    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand, Winrs As Odbc.OdbcDataReader
    Dim FunCardCon As New Odbc.OdbcConnection
    Dim FunCardConCom As Odbc.OdbcCommand, FunCardRs As Odbc.OdbcDataReader
    ''' <summary>
    ''' Connection to the PCOINStr database, which holds the bonusonline table.
    ''' </summary>
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader
    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    ''' <summary>
    ''' bYYMMDD and eYYMMDD hold the inclusive range as yyyy-MM-dd text, and LogDay holds today in
    ''' the same form; every range test compares them as strings, which matches date order only
    ''' while all parts stay zero-padded.
    ''' </summary>
    Dim LogTime As String, LogDay As String, bYYMMDD As String, eYYMMDD As String, UseBan As String
    Dim Unpri As Double, Unpoint As Double, Unrate As Double
    Dim Tickprinter As String, SelReader As Integer
    Dim DColor As New DataGridViewCellStyle
    Dim ResData As String
    Dim SendData As String, AreaNO As String, Factory_NO As String
    Dim YYM As String
    Dim DataChecksum As Long
    Dim Workmon As String, Tickmon As String
    Dim Loseqty, UseDay As Integer
    Dim RM As Resources.ResourceManager
    Dim CI As Globalization.CultureInfo
    Dim ViPIDSTR As String, newViPIDSTR As String, newViPIDSTR2 As String
    Dim codeB As String
    Dim bDataOut(256) As Byte, Chksum As Integer, Buf As String
    Dim Eater_NO(4) As Integer
    Dim LCD As Integer, LcdData As String
    Dim Picpath As String
    Dim ReadCardOnly As Integer
    Dim Cardname As String
    Dim Newday As String, tempStr As String
    Dim Tcost As Double
    Dim YY, MM, DD As String
    Dim rnd = New Random()
    Dim Tpaperin As Integer, Bpaperin As Integer
    Dim Result As MsgBoxResult
    Private Sub bonusonline_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str    ' 資料庫連接字串
        WinGiftStr = userlogin.WinGift_Str    ' 資料庫連接字串
        FunCardStr = userlogin.VIPCard_Str    ' 資料庫連接字串
        MDBStr = userlogin.MDB_Str    ' 資料庫連接字串
        SmallURL = userlogin.URL_Small
        ViPIDSTR = userlogin.VipID_STR
        HostURL = userlogin.Host_URL
        URL = userlogin.Branch_Url
        ' Both ends of the range default to yesterday, because Button1 refuses to download today
        ' or any later day.
        Dim jjj As DateTime = DateAdd("d", -1, Today)
        eyy.Text = Trim(Str(Year(jjj)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(jjj))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(jjj))), 2)
        byy.Text = Trim(Str(Year(jjj)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(jjj))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(jjj))), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        ' Today's date, used by Button1 as the exclusive upper limit of the download loop.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        Label9.Text = LogDay
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        Dim tDate, brano As String
        Dim Tickqty As Double
        Dim kkk As Long

        ' An open pConn doubles as a busy flag. DoEvents inside the loops lets the user click
        ' again, and this check stops a second download, import, query, delete or recompute from
        ' starting while one runs.
        If pConn.State = ConnectionState.Open Then Exit Sub


        ' Normalizes the typed range. Val turns a non-numeric year into "0", and Right keeps the
        ' last two characters after padding, so "3" becomes "03" and "123" becomes "23".
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"

        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Any runtime error from here jumps to Err_Han, which closes both connections; if pConn
        ' stayed open, the busy check would make every button do nothing.
        On Error GoTo Err_Han

        ' Only this date-only form is used by the comparisons below.
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
        ' A string comparison against a fixed earliest date; only the start of the range is
        ' checked.
        If bYYMMDD < "2025-12-01" Then
            MsgBox("限2025-12-01之後日期", , "error")
            Exit Sub
        End If

        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        Grid1.Rows.Clear()
        Me.Label6.Text = 0

        Dim CC As Long = 0
        Dim DD As Long = 0
        press_stop = False
        Dim y As String
        Dim machno, machname As String
        Dim memberid, stime As String
        Dim doLoop As Boolean = True
        Dim pageNum As Integer = 0
        WinConn = New Odbc.OdbcConnection(WinGiftStr)   ' 資料庫連接字串
        WinConn.Open()

        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        y = bYYMMDD
        ' Walks the range one day at a time, both ends included; if the start is after the end,
        ' the body never runs, and a three-day range makes three passes.
        Do While y >= bYYMMDD And y <= eYYMMDD
            Application.DoEvents()
            ' Stops the whole download as soon as the walk reaches today, after keeping whatever
            ' earlier days already stored.
            If y >= LogDay Then
                MsgBox("當日無法下載", , "error")
                Exit Do
            End If
            Label9.Text = y
            press_stop = False
            doLoop = True
            pageNum = 0
            ' 以下 json 目前無法得到總筆數,需要一邊執行一邊加總


            Do While doLoop
                Application.DoEvents()
                pageNum = pageNum + 1
                ' Each request asks for one page of one day's records for this branch; pageNum
                ' starts at 1 for every day.
                URL = SmallURL & "/api/legacy/ticket/group?dt=" & y & "&mode=26&index=" & pageNum & "&pl1no=" & userlogin.Branch_NO
                ' The third argument of open is False, so send blocks until the response arrives
                ' and responseText can be read right after it.
                HttpClient = CreateObject("Microsoft.XMLHTTP")
                HttpClient.open("GET", URL, False)
                ' Sends an If-Modified-Since of 0 so that a cached earlier response for the same
                ' URL is not returned.
                HttpClient.setRequestHeader("If-Modified-Since", "0")
                HttpClient.setRequestHeader("Content-Type", "text/xml; charset=UTF-8")
                HttpClient.send("")
                If HttpClient.readyState <> 4 Then
                    MsgBox("Error")
                End If
                JSONString = HttpClient.responseText
                ' The "more" field decides whether another page of the same day is fetched; once
                ' it is not True, the day ends after this page.
                If Json("more", JSONString) = True Then
                    doLoop = True
                Else
                    doLoop = False
                End If

                ' total_count is summed over every page of every day in the range, so CC is the
                ' expected record count shown in Label5 and in the final message.
                CC = CC + Val(Json("total_count", JSONString))
                Label5.Text = CC

                kkk = 0
                ' An empty code at data[kkk] marks the end of the page's array, so kkk walks the
                ' items from 0 until the first index that returns nothing.
                Do While Len(Json("data[" & kkk & "].code", JSONString)) > 0 And press_stop = False
                    Application.DoEvents()
                    ' The first ten characters of the item's code are its branch number; items for
                    ' other branches are skipped but still counted by kkk.
                    brano = Microsoft.VisualBasic.Left(Json("data[" & kkk & "].code", JSONString), 10)
                    tDate = Microsoft.VisualBasic.Left(Json("data[" & kkk & "].created_time", JSONString), 10)
                    Tickqty = Val(Json("data[" & kkk & "].num", JSONString))
                    machno = Json("data[" & kkk & "].machine_code", JSONString)
                    stime = Json("data[" & kkk & "].created_time", JSONString)
                    memberid = Json("data[" & kkk & "].member_id", JSONString)
                    machname = Json("data[" & kkk & "].name", JSONString)
                    If brano = userlogin.Branch_NO Then
                        ' vtime, memberid and machno together form the duplicate key; a record
                        ' already stored is skipped, so downloading the same day again adds
                        ' nothing twice.
                        SQL = "select * from bonusonline where vtime=? and memberid=? and machno=?"
                        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                        pConnCom.Parameters.AddWithValue("vtime", stime & "")
                        pConnCom.Parameters.AddWithValue("memberid", memberid & "")
                        pConnCom.Parameters.AddWithValue("machno", machno & "")
                        rs = pConnCom.ExecuteReader

                        ' Only new records add to DD, the ticket total shown in Label6.
                        If rs.Read() = False Then
                            DD = DD + Val(Tickqty)
                            Me.Label6.Text = DD

                            SQL = "select * from teater where date=? and logbrano=?"
                            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("date", y)
                            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                            rs1 = WinConnCom.ExecuteReader

                            ' Makes sure a teater row exists for the day, because the following
                            ' UPDATE would change no row and add nothing if it were missing.
                            If rs1.Read() = False Then
                                SQL = "insert into teater (date,logbrano) values (?,?);"
                                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                                WinConnCom.Parameters.AddWithValue("date", y)
                                WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                                WinConnCom.ExecuteNonQuery()
                            End If
                            rs1.Close()
                            ' The day total is keyed by the download day y, not by the date inside
                            ' the record.
                            SQL = "update teater set bonusout=bonusout+? where date=? and logbrano=?"
                            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("bonusout", CStr(Tickqty))
                            WinConnCom.Parameters.AddWithValue("date", y)
                            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                            WinConnCom.ExecuteNonQuery()

                            ' Mark 'B' sets downloaded rows apart: Button2 takes only rows with an
                            ' empty mark, and Button5 counts every row not marked '*'.
                            SQL = "insert into bonusonline (vtime,memberid,ticket,machno,machine,mark)" & " values (?,?,?,?,?,'B')"
                            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                            pConnCom.Parameters.AddWithValue("vtime", stime & "")
                            pConnCom.Parameters.AddWithValue("memberid", memberid & "")
                            pConnCom.Parameters.AddWithValue("ticket", CStr(Tickqty))
                            pConnCom.Parameters.AddWithValue("machno", machno & "")
                            pConnCom.Parameters.AddWithValue("machine", tTransfer(machname) & "")
                            pConnCom.ExecuteNonQuery()
                            ' Grid columns are time, machine number, machine name, tickets,
                            ' member, branch, mark; Button4 reads cells 0, 3 and 6 by this
                            ' position.
                            Grid1.Rows.Add(stime, machno, machname, Tickqty, memberid, brano, "B")
                        End If
                        rs.Close()
                    End If
                    kkk = kkk + 1
                Loop
            Loop
            ' Format keeps the next day zero-padded as yyyy-MM-dd, so the string comparisons of
            ' the loop stay valid.
            y = Format(DateAdd("d", 1, CDate(y)), "yyyy-MM-dd")
        Loop
        WinConn.Close()
        pConn.Close()
        MsgBox("下載數:" & kkk & "   應下載: " & CC, , "26")

        Exit Sub
Err_Han:
        ' Reports the error, then closes whichever connections are open so that the busy check on
        ' pConn lets the next click through.
        MsgBox(Err.Number & Err.Description, , "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
    End Sub


    ''' <summary>
    ''' Same busy check as Button1: an open pConn means another handler is still running.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If pConn.State = ConnectionState.Open Then Exit Sub


        pConn = New Odbc.OdbcConnection(PCOINStr)   ' 資料庫連接字串
        pConn.Open()
        WinConn = New Odbc.OdbcConnection(WinGiftStr)   ' 資料庫連接字串
        WinConn.Open()
        ' Takes only rows with an empty mark, oldest first; each one gets mark '*' at the end of
        ' its pass, so running the import again skips it.
        SQL = "select * from bonusonline where mark='' order by vtime"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            SQL = "select * from teater where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            ' The day is the first ten characters of vtime, which assumes vtime starts with a
            ' yyyy-MM-dd date.
            WinConnCom.Parameters.AddWithValue("date", Mid(Pcrs("vtime"), 1, 10))
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            rs = WinConnCom.ExecuteReader

            ' Creates the day row if missing so the bonusout increment below has a row to update.
            If rs.Read() = False Then
                SQL = "insert into teater (date,logbrano) values (?,?);"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", Mid(Pcrs("vtime"), 1, 10))
                WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                WinConnCom.ExecuteNonQuery()
            End If
            rs.Close()

            SQL = "update teater set bonusout=bonusout+? where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("bonusout", Pcrs("ticket") & "")
            WinConnCom.Parameters.AddWithValue("date", Mid(Pcrs("vtime"), 1, 10))
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            WinConnCom.ExecuteNonQuery()

            ' Records the ticket as a handcard entry with fixed kind values F6, Online, B and
            ' Bonus, user Auto, fntick 0 and the member id as both cardno and memberno; Button4
            ' and Button5 find these rows by those kind values.
            SQL = "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,fntick,addtick,user,machno,machine,ban,memberno) " & "values (?,?,'F6','Online','B','Bonus',?,'0',?,'Auto',?,?,'*',?)"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("date", Mid(Pcrs("vtime"), 1, 10))
            WinConnCom.Parameters.AddWithValue("vtime", Pcrs("vtime") & "")
            WinConnCom.Parameters.AddWithValue("cardno", Pcrs("memberid") & "")
            WinConnCom.Parameters.AddWithValue("addtick", Pcrs("ticket") & "")
            WinConnCom.Parameters.AddWithValue("machno", Pcrs("machno") & "")
            WinConnCom.Parameters.AddWithValue("machine", tTransfer(Pcrs("machine")) & "")
            WinConnCom.Parameters.AddWithValue("memberno", Pcrs("memberid") & "")
            WinConnCom.ExecuteNonQuery()

            ' Marking the row '*' makes Button5 count it through its handcard copy only, so its
            ' tickets are not added twice.
            SQL = "update bonusonline set mark='*' where vtime=? and memberid=? and machno=?"
            pConnCom = New Odbc.OdbcCommand(SQL, pConn)
            pConnCom.Parameters.AddWithValue("vtime", Pcrs("vtime") & "")
            pConnCom.Parameters.AddWithValue("memberid", Pcrs("memberid") & "")
            pConnCom.Parameters.AddWithValue("machno", Pcrs("machno") & "")
            pConnCom.ExecuteNonQuery()
        Loop
        Pcrs.Close()
        pConn.Close()
        WinConn.Close()
        MsgBox("匯入完成", , "End")

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If pConn.State = ConnectionState.Open Then Exit Sub


        ' The same normalization as Button1, without the earliest-date check.
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"


        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text


        Grid1.Rows.Clear()
        Me.Label6.Text = 0
        Label5.Text = 0
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        ' The range is inclusive at both ends and compares the date part of vtime as text; rows of
        ' every mark are listed.
        SQL = "select * from bonusonline where left(vtime,10)>=? and left(vtime,10)<=? order by vtime"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            Application.DoEvents()
            ' Uses the same column order as Button1, with the branch taken from the login, because
            ' Button4 reads cells 0, 3 and 6.
            Grid1.Rows.Add(Pcrs("vtime"), Pcrs("machno"), Pcrs("machine"), Pcrs("ticket"), Pcrs("memberid"), userlogin.Branch_NO, Pcrs("mark"))
            ' Label6 sums tickets and Label5 counts rows over the listed records.
            Label6.Text = Val(Label6.Text) + Pcrs("ticket")
            Label5.Text = Val(Label5.Text) + 1
        Loop
        Pcrs.Close()
        pConn.Close()
        ' Deleting works from the rows just listed, so Button4 is enabled only after a query.
        Button4.Enabled = True
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim i As Integer
        ' Only SUPERVISOR or ADMINISTRATOR operators, compared without regard to case, may delete.
        If UCase(userlogin.Opertor_Kind) <> "SUPERVISOR" And UCase(userlogin.Opertor_Kind) <> "ADMINISTRATOR" Then Exit Sub
        If pConn.State = ConnectionState.Open Then Exit Sub
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
        Result = MsgBox("是否刪除", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgdel"))
        If Result = MsgBoxResult.No Then Exit Sub

        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        WinConn = New Odbc.OdbcConnection(WinGiftStr)   ' 資料庫連接字串
        WinConn.Open()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        ' Undoes each listed row's contribution to its day total before the rows are removed; rows
        ' with an empty mark cell are skipped. The grid comes from the last query, while the
        ' deletes below use the date fields as they are now, so both must cover the same range.
        For i = 0 To Grid1.Rows.Count - 1
            If Grid1.Rows.Item(i).Cells(6).Value <> "" Then
                SQL = "update teater set bonusout=bonusout-? where date=? and logbrano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("bonusout", CStr(Val(Grid1.Rows.Item(i).Cells(3).Value)))
                WinConnCom.Parameters.AddWithValue("date", Mid(Grid1.Rows.Item(i).Cells(0).Value & "", 1, 10))
                WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                WinConnCom.ExecuteNonQuery()
            End If
        Next
        ' Removes the F6/Online/B handcard rows that Button2 created for the range.
        SQL = "delete from handcard where left(vtime,10)>=? and left(vtime,10)<=? and handkind='F6' and handname='Online' and cardkind='B'"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        WinConnCom.ExecuteNonQuery()

        ' Removes every stored record in the range, whatever its mark.
        SQL = "delete from bonusonline where left(vtime,10)>=? and left(vtime,10)<=?"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        pConnCom.ExecuteNonQuery()
        WinConn.Close()
        pConn.Close()
        ' Disables deleting again until a new query fills the grid.
        Button4.Enabled = False
        Grid1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Recomputes bonusout for the range from the stored records and the F6/B handcard rows. A
    ''' record imported by Button2 (mark '*') is counted only through its handcard copy.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Same busy check as the other handlers.
        If pConn.State = ConnectionState.Open Then Exit Sub

        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" & Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" & Trim(bdd.Text), 2)

        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" & Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" & Trim(edd.Text), 2)
        bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text


        Label6.Text = 0
        Label5.Text = 0

        WinConn = New Odbc.OdbcConnection(WinGiftStr)   ' 資料庫連接字串
        WinConn.Open()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()

        ' Sets this branch's day totals in the range to zero first, so the two loops below rebuild
        ' them from the stored rows alone.
        SQL = "update teater set bonusout='0' where date>=? and date<=? and logbrano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
        WinConnCom.ExecuteNonQuery()

        ' Counts stored records whose mark is not '*', so 'B' and empty marks are included; under
        ' SQL rules a NULL mark matches neither condition and is left out.
        SQL = "select * from bonusonline where left(vtime,10)>=? and left(vtime,10)<=? and mark<>'*' order by vtime"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        pConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            Application.DoEvents()
            SQL = "select * from teater where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("date", Mid(Pcrs("vtime"), 1, 10))
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            rs1 = WinConnCom.ExecuteReader
            If rs1.Read() = False Then
                SQL = "insert into teater (date,logbrano) values (?,?);"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", Mid(Pcrs("vtime"), 1, 10))
                WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                WinConnCom.ExecuteNonQuery()
            End If
            rs1.Close()
            SQL = "update teater set bonusout=bonusout+? where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("bonusout", Pcrs("ticket") & "")
            WinConnCom.Parameters.AddWithValue("date", Mid(Pcrs("vtime"), 1, 10))
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            WinConnCom.ExecuteNonQuery()

            ' Label6 sums tickets and Label5 counts records across both loops.
            Label6.Text = Val(Label6.Text) + Pcrs("ticket")
            Label5.Text = Val(Label5.Text) + 1
        Loop
        Pcrs.Close()

        ' Adds the tickets kept in handcard; the filter checks handkind and cardkind but not
        ' handname, so it also counts F6/B rows that are not 'Online'. For example, a day with one
        ' 'B' record of 5 tickets and one '*' record of 3 whose handcard copy adds 3 ends at 0 + 5
        ' + 3 = 8.
        SQL = "select * from handcard where date>=? and date<=? and handkind='F6' and cardkind='B'"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("bdate", bYYMMDD)
        WinConnCom.Parameters.AddWithValue("edate", eYYMMDD)
        rs1 = WinConnCom.ExecuteReader
        Do While rs1.Read
            Application.DoEvents()
            SQL = "select * from teater where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("date", rs1("date") & "")
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            ' Pcrs is reused here as a reader on WinConn, because the bonusonline reader was
            ' already closed above.
            Pcrs = WinConnCom.ExecuteReader

            If Pcrs.Read() = False Then
                SQL = "insert into teater (date,logbrano) values (?,?);"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("date", rs1("date") & "")
                WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
                WinConnCom.ExecuteNonQuery()
            End If
            Pcrs.Close()

            SQL = "update teater set bonusout=bonusout+? where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("bonusout", rs1("addtick") & "")
            WinConnCom.Parameters.AddWithValue("date", rs1("date") & "")
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO & "")
            WinConnCom.ExecuteNonQuery()
            Label6.Text = Val(Label6.Text) + rs1("addtick")
            Label5.Text = Val(Label5.Text) + 1

        Loop
        rs1.Close()
        WinConn.Close()
        pConn.Close()

        MsgBox("完成", , "End")
    End Sub
End Class
