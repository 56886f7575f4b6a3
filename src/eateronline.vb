''' <summary>
''' Downloads ticket records for one branch from a paged web API into a local eateronline table,
''' posts unposted rows into daily teater totals, and lists stored rows for a date range. Load
''' copies the connection strings and API base address from userlogin and sets both date boxes to
''' today. Button1 fetches two record streams page by page and skips any vtime and member pair
''' already stored. Button2 then adds each unposted row's tickets to bonusout or tickout for its day
''' and marks the row so it is not posted twice, and Button3 reads back what is stored. The shared
''' pConn doubles as a busy flag, because each handler exits while it is still open.
''' </summary>
Public Class eateronline
    Dim HttpClient
    Dim PostData, Txt_Str, JSONString, URL, Rec_Data, HostURL, BoothNo As String
    Dim EXCOME As Boolean
    Dim ToTalPoint As Long
    Dim FirstVip As Boolean
    Dim SubCost As Double
    Dim FunPlayStr, WinGiftStr, PCOINStr, MDBStr, FunCardStr, OpertorKind, SQL, AreaStr As String
    Dim vbQUITE As Boolean
    Dim Token_port As Integer
    Dim rs As Odbc.OdbcDataReader
    Dim rs1 As Odbc.OdbcDataReader
    Dim rs2 As Odbc.OdbcDataReader
    Dim press_stop, VIP_ST, RF_ST As Boolean
    Dim IC_Port As Integer
    Dim PressSTOP As Boolean
    Dim ReaderReady As Boolean
    Dim OldCardname As String
    Dim RF_only As Boolean

    Dim SmallURL As String

    Dim WinConn As New Odbc.OdbcConnection
    Dim WinConnCom As Odbc.OdbcCommand
    Dim Winrs As Odbc.OdbcDataReader

    Dim FunCardCon As New Odbc.OdbcConnection
    Dim FunCardConCom As Odbc.OdbcCommand
    Dim FunCardRs As Odbc.OdbcDataReader
    ''' <summary>
    ''' Recreated by each handler. Its Open state is the guard all three button handlers check, so a
    ''' download that is still running (DoEvents lets clicks through) blocks the other buttons.
    ''' </summary>
    Dim pConn As New Odbc.OdbcConnection
    Dim pConnCom As Odbc.OdbcCommand
    Dim Pcrs As Odbc.OdbcDataReader

    Dim MDBConn As New OleDb.OleDbConnection
    Dim MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader


    ''' <summary>
    ''' Range bounds built from the date boxes as year, month and day joined by hyphens. Button3
    ''' also appends start and end times so the bounds compare against full vtime strings.
    ''' </summary>
    Dim LogTime, LogDay, bYYMMDD, eYYMMDD, UseBan As String
    Dim Unpri, Unpoint, Unrate As Double

    Dim Tickprinter As String
    Dim SelReader As Integer
    Dim DColor As New DataGridViewCellStyle
    Dim ResData, SendData, AreaNO, Factory_NO, YYM As String
    Dim DataChecksum As Long
    Dim Workmon, Tickmon As String
    Dim Loseqty, UseDay As Integer
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim ViPIDSTR As String
    Dim newViPIDSTR As String
    Dim newViPIDSTR2 As String
    Dim codeB As String
    Dim bDataOut(256) As Byte
    Dim Chksum As Integer
    Dim Buf As String
    Dim Eater_NO(4) As Integer
    Dim LCD As Integer
    Dim LcdData As String
    Dim Picpath As String
    Dim ReadCardOnly As Integer
    Dim Cardname As String
    Dim Newday As String
    Dim tempStr As String
    Dim Tcost As Double
    Dim YY, MM, DD As String
    Dim rnd = New Random
    Dim Tpaperin As Integer
    Dim Bpaperin As Integer
    Dim Result As MsgBoxResult

    Private Sub eateronline_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        SmallURL = userlogin.URL_Small

        ViPIDSTR = userlogin.VipID_STR
        HostURL = userlogin.Host_URL
        URL = userlogin.Branch_Url
        ' Month and day are padded by prefixing 00 and keeping the rightmost two characters, so
        ' month 7 gives 007 and then 07. Str puts a leading space before positive numbers, which
        ' Trim removes.
        eyy.Text = Trim(Str(Year(Today)))
        emm.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        byy.Text = Trim(Str(Year(Today)))
        bmm.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        Me.bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        Me.eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A connection still open means another import or listing is in progress, so the click is
        ' ignored.
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        ' Re-normalises whatever was typed. Val drops trailing non-numeric text from the year, and
        ' the padding turns a typed 5 into 05 while leaving 12 unchanged.
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" + Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" + Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" + Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" + Trim(edd.Text), 2)
        Me.bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text
        Me.eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text

        ' Any runtime error jumps to SQLERROR, which reports it and closes the connections so the
        ' busy guard does not block later clicks.
        On Error GoTo SQLERROR
        Dim I, J, K As Long
        Dim VTime As String
        Dim MachineCode, Item As String
        Dim MemID As String
        Dim Brano As String
        Dim GetTicket As Double
        Dim Tickets As Long
        J = 0

        Grid1.Rows.Clear()
        ' Label6 holds the running total of tickets in newly stored records only. Label5 shows the
        ' summed total_count values reported by the API.
        Label6.Text = 0
        Dim tDate As String
        Tickets = 0
        press_stop = False
        Dim INDEX As Integer
        Dim GO_ON As Boolean = True
        INDEX = 0

        ' Paging loop for the first stream. INDEX starts at 1 and another page is requested only
        ' while the response's more field is True.
        Do While GO_ON = True
            INDEX += 1
            URL = SmallURL & "/api/legacy/ticket/sr?sd=" & Me.bYYMMDD & "&ed=" & Me.eYYMMDD & "&index=" & INDEX & "&pl1no=" & userlogin.Branch_NO
            ' The third argument False makes the request synchronous, so send blocks until the
            ' response arrives. readyState 4 means the request completed, and any other state
            ' aborts the whole import.
            HttpClient = CreateObject("Microsoft.XMLHTTP")
            HttpClient.open("GET", URL, False)
            HttpClient.setRequestHeader("If-Modified-Since", "0")
            HttpClient.setRequestHeader("Content-Type", "text/xml; charset=UTF-8")
            HttpClient.send("")
            If HttpClient.readyState <> 4 Then
                MsgBox("Error")
                Exit Sub
            End If
            JSONString = HttpClient.responseText
            If vgift_lib.Json("more", JSONString) = True Then
                GO_ON = True
            Else
                GO_ON = False
            End If
            I += Val(vgift_lib.Json("total_count", JSONString))
            Me.Label5.Text = I

            J = 0
            ' A fresh connection is opened for each page and closed after that page's records are
            ' processed.
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            ' Records are read by index J until the code field comes back empty or press_stop is
            ' set. DoEvents keeps the form responsive during long pages.
            Do While Len(vgift_lib.Json("data[" & J & "].code", JSONString)) > 0 And press_stop = False
                Application.DoEvents()
                ' Brano keeps only the first ten characters of the record code, and tDate the
                ' first ten of created_time.
                Brano = Microsoft.VisualBasic.Left(vgift_lib.Json("data[" & J & "].code", JSONString), 10)
                tDate = Microsoft.VisualBasic.Left(vgift_lib.Json("data[" & J & "].created_time", JSONString), 10)
                GetTicket = Val(vgift_lib.Json("data[" & J & "].num", JSONString))
                MachineCode = vgift_lib.Json("data[" & J & "].machine_code", JSONString)
                VTime = vgift_lib.Json("data[" & J & "].created_time", JSONString)
                MemID = vgift_lib.Json("data[" & J & "].member_id", JSONString)
                Item = vgift_lib.Json("data[" & J & "].name", JSONString)
                ' The first stream always stores this fixed item text in place of the record's
                ' name.
                Item = "雲自助裁票"

                ' vtime plus memberid identify a record. Rerunning over an overlapping range
                ' inserts nothing twice, and Tickets grows only for records not already stored.
                SQL = "select * from eateronline where vtime=? and memberid=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@vtime", VTime)
                pConnCom.Parameters.AddWithValue("@memberid", MemID)
                rs = pConnCom.ExecuteReader
                If rs.Read = False Then
                    Tickets += Val(GetTicket)

                    Label6.Text = Tickets
                    SQL = "insert into eateronline (vtime,memberid,ticket,machine) values (?,?,?,?)"
                    pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@vtime", VTime)
                    pConnCom.Parameters.AddWithValue("@memberid", MemID)
                    ' The ticket count is stored as the string form of the parsed number.
                    pConnCom.Parameters.AddWithValue("@ticket", CStr(GetTicket))
                    pConnCom.Parameters.AddWithValue("@machine", Item)
                    pConnCom.ExecuteNonQuery()

                    Grid1.Rows.Add(VTime, Item, GetTicket, MemID, Brano)
                End If
                rs.Close()
                J = J + 1
            Loop
            ' K counts every record scanned on the page, including duplicates that were skipped.
            K += J
            pConn.Close()
        Loop


        press_stop = False
        INDEX = 0
        GO_ON = True
        ' Second stream with mode=20, paged and deduplicated the same way. Inserted rows are
        ' tagged cardkind B, their machine text is passed through vgift_lib.tTransfer, and the
        ' grid also gets the machine code and B.
        Do While GO_ON = True
            INDEX += 1
            URL = SmallURL & "/api/legacy/ticket/mode?sd=" & Me.bYYMMDD & "&ed=" & Me.eYYMMDD & "&mode=20&index=" & INDEX & "&pl1no=" & userlogin.Branch_NO
            HttpClient = CreateObject("Microsoft.XMLHTTP")
            HttpClient.open("GET", URL, False)
            HttpClient.setRequestHeader("If-Modified-Since", "0")
            HttpClient.setRequestHeader("Content-Type", "text/xml; charset=UTF-8")
            HttpClient.send("")
            If HttpClient.readyState <> 4 Then
                MsgBox("Error")
                Exit Sub
            End If
            JSONString = HttpClient.responseText
            If vgift_lib.Json("more", JSONString) = True Then
                GO_ON = True
            Else
                GO_ON = False
            End If
            I += Val(vgift_lib.Json("total_count", JSONString))
            Me.Label5.Text = I

            J = 0
            pConn = New Odbc.OdbcConnection(PCOINStr)
            pConn.Open()
            Do While Len(vgift_lib.Json("data[" & J & "].code", JSONString)) > 0 And press_stop = False
                Application.DoEvents()
                Brano = Microsoft.VisualBasic.Left(vgift_lib.Json("data[" & J & "].code", JSONString), 10)
                tDate = Microsoft.VisualBasic.Left(vgift_lib.Json("data[" & J & "].created_time", JSONString), 10)
                GetTicket = Val(vgift_lib.Json("data[" & J & "].num", JSONString))
                MachineCode = vgift_lib.Json("data[" & J & "].machine_code", JSONString)
                VTime = vgift_lib.Json("data[" & J & "].created_time", JSONString)
                MemID = vgift_lib.Json("data[" & J & "].member_id", JSONString)
                Item = vgift_lib.Json("data[" & J & "].name", JSONString)
                SQL = "select * from eateronline where vtime=? and memberid=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@vtime", VTime)
                pConnCom.Parameters.AddWithValue("@memberid", MemID)
                rs = pConnCom.ExecuteReader
                If rs.Read = False Then
                    Tickets += Val(GetTicket)

                    Label6.Text = Tickets

                    SQL = "insert into eateronline (vtime,memberid,ticket,cardkind,machine) values (?,?,?,'B',?)"
                    pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                    pConnCom.Parameters.AddWithValue("@vtime", VTime)
                    pConnCom.Parameters.AddWithValue("@memberid", MemID)
                    pConnCom.Parameters.AddWithValue("@ticket", CStr(GetTicket))
                    pConnCom.Parameters.AddWithValue("@machine", vgift_lib.tTransfer(Item))
                    pConnCom.ExecuteNonQuery()

                    Grid1.Rows.Add(VTime, Item, GetTicket, MemID, Brano, MachineCode, "B")
                End If
                rs.Close()
                J = J + 1
            Loop
            K += J
            pConn.Close()

        Loop


        ' Reports records scanned (K) against the count the API said to expect (I).
        MsgBox("下載數:" & K & "   應下載: " & I)
        Exit Sub
SQLERROR:
        MsgBox(Err.Number & Err.Description, , "error")
        ' Closing here clears the busy state checked at the top of every handler.
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Label6.Text = 0
        Label5.Text = 0

        On Error GoTo SQLERROR
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Unposted rows have empty machno and mark. The updates below set machno, so a posted row
        ' is not selected on a later run.
        SQL = "select * from eateronline where machno='' and mark='' order by vtime"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            ' Makes sure a teater row exists for the day, taken from the first ten characters of
            ' vtime, and this branch. The following UPDATE statements only change existing rows.
            SQL = "select * from teater where date=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@date", Mid(Pcrs!vtime, 1, 10))
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = WinConnCom.ExecuteReader
            If rs.Read = False Then
                SQL = "insert into teater (date,logbrano) values (?,?);"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@date", Mid(Pcrs!vtime, 1, 10))
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
            End If
            rs.Close()
            ' Card kind picks the target column. A B row with ticket 50 adds 50 to that day's
            ' bonusout and gets machno B3, and any other row adds to tickout, gets machno T3 and
            ' has its machine text reset to the fixed item text.
            If Pcrs!cardkind = "B" Then
                SQL = "update teater set bonusout=bonusout+? where date=? and logbrano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@ticket", Pcrs!ticket)
                WinConnCom.Parameters.AddWithValue("@date", Mid(Pcrs!vtime, 1, 10))
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                SQL = "update eateronline set machno='B3' where vtime=? and memberid=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@vtime", Pcrs!vtime)
                pConnCom.Parameters.AddWithValue("@memberid", Pcrs!memberid)
                pConnCom.ExecuteNonQuery()
            Else
                SQL = "update teater set tickout=tickout+? where date=? and logbrano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@ticket", Pcrs!ticket)
                WinConnCom.Parameters.AddWithValue("@date", Mid(Pcrs!vtime, 1, 10))
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.ExecuteNonQuery()
                SQL = "update eateronline set machno='T3',machine='雲自助裁票' where vtime=? and memberid=?"
                pConnCom = New Odbc.OdbcCommand(SQL, pConn)
                pConnCom.Parameters.AddWithValue("@vtime", Pcrs!vtime)
                pConnCom.Parameters.AddWithValue("@memberid", Pcrs!memberid)
                pConnCom.ExecuteNonQuery()
            End If
            ' Label6 totals the tickets posted in this run and Label5 counts the rows posted.
            Me.Label6.Text = Val(Me.Label6.Text) + Pcrs!ticket
            Me.Label5.Text = Val(Me.Label5.Text) + 1
        Loop
        Pcrs.Close()
        pConn.Close()
        WinConn.Close()
        MsgBox("匯入完成", , "End")
        Exit Sub
SQLERROR:
        MsgBox(Err.Number & Err.Description, , "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        byy.Text = Trim(Str(Val(byy.Text)))
        bmm.Text = Microsoft.VisualBasic.Right("00" + Trim(bmm.Text), 2)
        bdd.Text = Microsoft.VisualBasic.Right("00" + Trim(bdd.Text), 2)
        eyy.Text = Trim(Str(Val(eyy.Text)))
        emm.Text = Microsoft.VisualBasic.Right("00" + Trim(emm.Text), 2)
        edd.Text = Microsoft.VisualBasic.Right("00" + Trim(edd.Text), 2)
        ' vtime is compared as text, so the start bound uses 00:00:00 and the end bound uses
        ' 24:00:00. The end bound sorts after any time such as 23:59:59 on the end day, which
        ' keeps that whole day in range.
        Me.bYYMMDD = byy.Text & "-" & bmm.Text & "-" & bdd.Text & " 00:00:00"
        Me.eYYMMDD = eyy.Text & "-" & emm.Text & "-" & edd.Text & " 24:00:00"

        Grid1.Rows.Clear()
        Label6.Text = 0
        Label5.Text = 0

        ' Opening pConn also marks the form busy for the other handlers until it is closed below.
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()

        SQL = "select * from eateronline where vtime>=? and vtime<=? order by vtime"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("@bvtime", bYYMMDD)
        pConnCom.Parameters.AddWithValue("@evtime", eYYMMDD)
        Pcrs = pConnCom.ExecuteReader
        Do While Pcrs.Read
            Application.DoEvents()
            ' The columns follow Button1's grid layout, with the branch number taken from the
            ' login and the stored machno and cardkind appended.
            Grid1.Rows.Add(Pcrs!vtime, Pcrs!machine, Pcrs!ticket, Pcrs!memberid, userlogin.Branch_NO, Pcrs!machno, Pcrs!cardkind)
            ' Running totals for the listed range: tickets in Label6 and row count in Label5.
            Label6.Text = Val(Label6.Text) + Pcrs!ticket
            Label5.Text = Val(Label5.Text) + 1
        Loop
        Pcrs.Close()
        pConn.Close()

    End Sub
End Class
