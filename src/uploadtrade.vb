Imports System.Data.SqlClient
Imports System.Data.Odbc
''' <summary>
''' Copies pending card, member, promotion and ticket records into the database reached through
''' FunCardStr. Most of them come from the PCOINStr database, and the ticket logs come from the
''' WinGiftStr database. Changed stored-value accounts are also posted as JSON to HostURL. The Load
''' handler copies connection strings, URLs and the area code from userlogin into fields.
''' Button3_Click then opens the three ODBC connections and runs a fixed series of passes: each
''' reads unmarked source rows, writes them to the target unless they are already there, then sets
''' mark='*' on the source so later runs skip them. Button2_Click raises PressSTOP, which the
''' running pass sees once Application.DoEvents lets the click through. Any runtime error jumps to
''' one handler that reports it and closes the open connections.
''' </summary>
Public Class uploadtrade
    ''' <summary>
    ''' Late-bound COM object, recreated for every request with
    ''' CreateObject("MSXML2.ServerXMLHTTP"), so its methods are resolved at run time.
    ''' </summary>
    Dim HttpClient As Object
    ''' <summary>
    ''' URL is the branch URL, used only by the remote.setip request. HostURL receives the
    ''' central.insert account posts. Txt_Str, PostData, Rec_Data and JSONString hold one
    ''' request/response pair at a time.
    ''' </summary>
    Dim PostData, Txt_Str, JSONString, URL, Rec_Data, HostURL, UserName As String
    Dim ReaderReady As Boolean
    ''' <summary>
    ''' Stop flag: 0 while a pass runs, and Button2_Click sets it to 1. Each pass resets it to 0
    ''' first, so a stop ends only the pass in progress.
    ''' </summary>
    Dim PressSTOP As Integer
    Dim promoX As Integer
    Public xKindno, PicPath As String, bDataOut() As Byte
    Public frmLocalX As Integer, VDPath As String, RunVD As String
    Public FrmLocalY As Integer
    Dim Note As String, B_Note() As String, Data_Note As String, Data_Dig As Integer, tmpStr As String, rnd
    Dim RunNote As String, DayDirectory As String, ADVok As Integer, Tickprinter As String, ICcomport As Integer
    Dim yesHoliday As Boolean, Booth As String, FunPlayStr As String, WinGiftStr As String, PCOINStr As String, MDBStr As String
    Dim FunCardStr As String, OpertorKind As String, SQL As String, AreaStr As String
    Dim vbQUITE As Boolean, Token_port As Integer
    Dim RM As Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim Result As MsgBoxResult
    Dim FunConn As OdbcConnection, FunConnCom As OdbcCommand
    ''' <summary>
    ''' In VB.NET the trailing As applies to all three names, so rs, rs1 and rs2 are all
    ''' OdbcDataReader. rs is the outer reader in the account pass and an inner lookup reader
    ''' elsewhere; rs1 is the outer reader of the blacklist and WinConn passes.
    ''' </summary>
    Dim rs, rs1, rs2 As OdbcDataReader
    Dim UseRFCard As Boolean
    Dim VIPConn As OdbcConnection, VIPConnCom As OdbcCommand
    Dim VIPrs As OdbcDataReader
    Dim WinConn As OdbcConnection, WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As OdbcConnection, FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    Dim pConn As OdbcConnection, pConnCom As OdbcCommand
    Dim Prs As OdbcDataReader
    Dim MDBConn As OleDb.OleDbConnection, MDBCom As OleDb.OleDbCommand
    Dim Mrs As OleDb.OleDbDataReader
    ''' <summary>
    ''' LogDay is a "yyyy-MM-dd" string and LogTime an "HH:mm:ss" string. Together they are written
    ''' as uptime and used to filter out today's ticket rows.
    ''' </summary>
    Dim LogTime, LogDay As String
    Dim hubqty As Integer
    Dim Checksum As Int64
    Dim myerror As Exception
    Dim Unpri, Unpoint, Unrate As Double
    Dim btuArray() As Button
    Dim vbFP As Font, vbHead As Font
    Dim Promo_No As String
    Dim FunQTY() As String
    Dim s1 As Size, lastset As Integer
    Dim WeekPass, i As Integer
    Dim RF_ST As Boolean, ViPIDSTR As String, DataChecksum As Double, SelKind As Integer, ResData As String, newViPIDSTR As String, newViPIDSTR2 As String
    ''' <summary>
    ''' Copies per-user settings from userlogin into fields so the upload handler can read them
    ''' without going back to userlogin.
    ''' </summary>
    Private Sub uploadtrade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Text = ""
        URL = userlogin.Branch_Url
        HostURL = userlogin.Host_URL
        UserName = userlogin.User_Name
        vbQUITE = False
        ' Each date part goes through Str, Trim, then "00" prefixed and the right two characters
        ' kept. For example, month 7 gives " 7", then "7", then "007", then "07". The year keeps
        ' all four digits.
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        ' Same zero padding applied to the 24-hour clock, giving "HH:mm:ss".
        LogTime = Strings.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        ' AreaStr is written into the area column of every transaction row copied to the central
        ' tables.
        AreaStr = userlogin.Area_Loca
        Unpri = userlogin.UN_Price
        Unpoint = userlogin.UN_Point
        Unrate = userlogin.UN_Rate
        ' The three ODBC connection strings opened by Button3_Click: PCOINStr for pConn,
        ' WinGiftStr for WinConn and FunCardStr for VIPConn.
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
    End Sub

    ''' <summary>
    ''' Runs every upload pass in sequence on the UI thread, pumping messages with DoEvents so the
    ''' form stays responsive and Button2 can stop a pass. A full run ends by closing the form; an
    ''' error ends it in Errhand with the form left open.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The stamps are refreshed at click time, so uptime values and the "not today" ticket
        ' filters reflect this run rather than the moment the form loaded.
        LogDay = Trim(Str(DateAndTime.Year(Today))) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        LogTime = Strings.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        ' DoEvents inside the loops lets Button3 be clicked again mid-run. An open pConn means an
        ' upload is already in progress, so the second click returns at once. Errhand closes
        ' pConn, which re-enables the button.
        If pConn IsNot Nothing AndAlso pConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        PressSTOP = 0
        ListBox1.Items.Clear()
        Msg.Text = "UpLoading...."
        ' From here any runtime error jumps to Errhand without resuming, abandoning the remaining
        ' passes. Rows already marked stay marked, so the next run continues with the rest.
        On Error GoTo Errhand
        ' pConn is the PCOINStr database: source of cards, members, promotions and saved tickets,
        ' and target of the blacklist download. WinConn supplies the ticket transaction tables and
        ' the branch table. VIPConn is the central target.
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        VIPConn = New OdbcConnection(FunCardStr)
        VIPConn.Open()

        ' Selects this store's cards not yet uploaded, excluding card kind 'S' and cards without a
        ' memberno, oldest issue date first. The store number comes from Pcoin_Data.Store_Num
        ' applied to the trimmed branch number.
        SQL = "select * from cardno where cardkind<>'S' and mark<>'*' and storeno='" & Pcoin_Data.Store_Num(Trim(userlogin.Branch_NO)) & "' and memberno<>'' order by issuedate"

        pConnCom = New OdbcCommand(SQL, pConn)
        Prs = pConnCom.ExecuteReader
        ' Continues while rows remain and no stop was requested. DoEvents lets the form repaint
        ' and lets Button2_Click run between rows.
        Do While Prs.Read And PressSTOP = 0
            Msg.Text = "Upload..."
            Application.DoEvents()
            ' current shows the running row count for the pass. It is reset to 0 after each pass's
            ' total is added to ListBox1.
            current.Text = Val(current.Text) + 1
            ' A card is identified by cardno plus storeno. If the central table already has it,
            ' the local row is only marked; otherwise it is inserted first, then marked.
            SQL = "select * from cardno where cardno='" & Prs("cardno") & "' and storeno='" & Prs("storeno") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPrs = VIPConnCom.ExecuteReader
            If VIPrs.Read Then
                SQL = "update cardno set mark='*' where storeno='" & Prs("storeno") & "' and cardno='" & Prs("cardno") & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            Else
                ' Copies the local row column for column, except brano, which is replaced by the
                ' current branch number.
                SQL = "insert into CARDNO (issuedate,lastdate,memberno,lasttime,cardkind,class,storeno,cardno,amount,lastcredit,lastticket,ban,brano,newcredit,newbonus,newticket,lastpoint,card_no,member_no,bday,lastbrano) values ('" & Prs("issuedate") & "','" & Prs("lastdate") & "','" & Prs("memberno") & "','" & Prs("lasttime") & "','" & Prs("cardkind") & "','" & Prs("class") & "','" & Prs("storeno") & "','" & Prs("cardno") & "','" & Prs("amount") & "','" & Prs("lastcredit") & "','" & Prs("lastticket") & "','" & Prs("ban") & "','" & userlogin.Branch_NO & "','" & Prs("newcredit") & "','" & Prs("newbonus") & "','" & Prs("newticket") & "','" & Prs("lastpoint") & "','" & Prs("card_no") & "','" & Prs("member_no") & "','" & Prs("bday") & "','" & Prs("lastbrano") & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
                SQL = "update cardno set mark='*' where storeno='" & Prs("storeno") & "' and cardno='" & Prs("cardno") & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            End If
            ' The lookup reader is closed every iteration before VIPConn runs the next command.
            VIPrs.Close()
        Loop
        ListBox1.Items.Add("New Cardno---->" & current.Text)
        Prs.Close()
        current.Text = 0
        PressSTOP = 0
        ' Member pass, with the same check-insert-mark pattern as cards. Here presence is tested
        ' by memberno alone, without storeno.
        SQL = "select * from member where mark<>'*' and storeno='" & Pcoin_Data.Store_Num(Trim(userlogin.Branch_NO)) & "' and memberno<>'' order by date"
        pConnCom = New OdbcCommand(SQL, pConn)
        Prs = pConnCom.ExecuteReader
        Do While Prs.Read And PressSTOP = 0
            Msg.Text = "Upload..."
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "select * from member where memberno='" & Prs("memberno") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPrs = VIPConnCom.ExecuteReader
            If VIPrs.Read Then
                SQL = "update member set mark='*' where memberno='" & Prs("memberno") & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            Else
                ' Free-text columns go through tTransfer before being placed in the statement;
                ' codes, dates and numbers are inserted as read.
                SQL = "insert into MEMBER (date,class,memberno,nickname,birthday,tel,address,certificate,certificateno,fullname,sex,age,note,storeno,cardno,email,checkforeign,brano,card_no,member_no,checkgift,msg) values ('" & Prs("date") & "','" & Prs("class") & "','" & Prs("memberno") & "','" & tTransfer(Prs("nickname")) & "','" & Prs("birthday") & "','" & tTransfer(Prs("tel")) & "','" & tTransfer(Prs("address")) & "','" & tTransfer(Prs("certificate")) & "','" & tTransfer(Prs("certificateno")) & "','" & tTransfer(Prs("fullname")) & "','" & Prs("sex") & "','" & Prs("age") & "','" & tTransfer(Prs("note")) & "','" & Prs("storeno") & "','" & Prs("cardno") & "','" & tTransfer(Prs("email")) & "','" & Prs("checkforeign") & "','" & userlogin.Branch_NO & "','" & Prs("card_no") & "','" & Prs("member_no") & "','" & Prs("checkgift") & "','" & tTransfer(Prs("msg")) & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
                SQL = "update member set mark='*' where memberno='" & Prs("memberno") & "'"
                pConnCom = New OdbcCommand(SQL, pConn)
                pConnCom.ExecuteNonQuery()
            End If
            VIPrs.Close()
        Loop
        ListBox1.Items.Add("New Member--->" & current.Text)
        Prs.Close()
        current.Text = 0
        PressSTOP = 0
        ' Promotion pass, which reads across all stores. No presence check is made, so every
        ' unmarked row is inserted into the central MEMPROMO.
        SQL = "select * from MEMPROMO where mark<>'*' order by date"
        pConnCom = New OdbcCommand(SQL, pConn)
        Prs = pConnCom.ExecuteReader
        Do While Prs.Read And PressSTOP = 0
            Msg.Text = "Upload..."
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "insert into MEMPROMO (date,time,memberno,storeno,cardno,promono,promoname,localbranch,total,vtime,user,brano) values  ('" & Prs("date") & "','" & Prs("time") & "','" & Prs("memberno") & "','" & Prs("storeno") & "','" & Prs("cardno") & "'," & "'" & Prs("promono") & "','" & tTransfer(Prs("promoname")) & "','" & Prs("localbranch") & "','" & Prs("total") & "','" & Prs("vtime") & "','" & tTransfer(Prs("user")) & "','" & userlogin.Branch_NO & "')"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.ExecuteNonQuery()
            ' The mark is keyed by memberno and vtime, so every local row sharing both values is
            ' marked by one update.
            SQL = "update MEMPROMO set mark='*' where memberno='" & Prs("memberno") & "' and vtime='" & Prs("vtime") & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.ExecuteNonQuery()
        Loop
        ListBox1.Items.Add("New Promo--->" & current.Text)
        Prs.Close()
        current.Text = 0
        PressSTOP = 0
        ' Default account query: stored-value cards (kind 'C') last used at this branch, not
        ' banned, having card_no, member_no and memberno. It also requires that the date part of
        ' uptime, its first 10 characters, is not after lastdate. Both values are compared as
        ' strings.
        SQL = "select * from cardno where ban<>'*' and lastbrano='" & userlogin.Branch_NO & "' and  card_no<>'' and  member_no<>'' and cardkind='C' and mid(uptime,1,10)<=lastdate and memberno<>'' order by memberno"
        ' With newtrade checked, only cards whose lastdate equals today are selected. Every
        ' selected card is then posted, without the time check below.
        If newtrade.Checked Then
            SQL = "select * from cardno where ban<>'*' and lastbrano='" & userlogin.Branch_NO & "' and  card_no<>'' and  member_no<>'' and cardkind='C' and lastdate='" & LogDay & "' order by memberno"
        End If
        pConnCom = New OdbcCommand(SQL, pConn)
        rs = pConnCom.ExecuteReader
        Do While rs.Read And PressSTOP = 0
            Application.DoEvents()
            If newtrade.Checked Then
                current.Text = Val(current.Text) + 1
                ' Builds the central.insert body. The two dates get "T00:00:00" appended. Text
                ' fields pass through updateant.JStr and are quoted. storeno, cardno, amount,
                ' newcredit, newbonus, newticket, avlcredit and lastpoint are inserted unquoted,
                ' so their text must read as JSON numbers. mark is sent empty, and brano and
                ' lastbrano are both set to this branch.
                Txt_Str = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "central.insert" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" _
                & Chr(34) & "issuedate" & Chr(34) & ":" & Chr(34) & rs("issuedate") & "T00:00:00" & Chr(34) & "," _
                & Chr(34) & "lastdate" & Chr(34) & ":" & Chr(34) & rs("lastdate") & "T00:00:00" & Chr(34) & "," _
                & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("memberno")) & Chr(34) & "," _
                & Chr(34) & "ban" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("ban")) & Chr(34) & "," _
                & Chr(34) & "lasttime" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("lasttime")) & Chr(34) & "," _
                & Chr(34) & "cardkind" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("cardkind")) & Chr(34) & "," _
                & Chr(34) & "class" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("class")) & Chr(34) & "," _
                & Chr(34) & "storeno" & Chr(34) & ":" & rs("storeno") & "," _
                & Chr(34) & "cardno" & Chr(34) & ":" & rs("cardno") & "," _
                & Chr(34) & "amount" & Chr(34) & ":" & rs("amount") & "," _
                & Chr(34) & "newcredit" & Chr(34) & ":" & rs("newcredit") & "," _
                & Chr(34) & "newbonus" & Chr(34) & ":" & rs("newbonus") & "," _
                & Chr(34) & "newticket" & Chr(34) & ":" & rs("newticket") & "," _
                & Chr(34) & "bday" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("bday")) & Chr(34) & "," _
                & Chr(34) & "avlcredit" & Chr(34) & ":" & rs("avlcredit") & "," _
                & Chr(34) & "mark" & Chr(34) & ":" & Chr(34) & "" & Chr(34) & "," _
                & Chr(34) & "lastpoint" & Chr(34) & ":" & rs("lastpoint") & "," _
                & Chr(34) & "card_no" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("card_no")) & Chr(34) & "," _
                & Chr(34) & "member_no" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("member_no")) & Chr(34) & "," _
                & Chr(34) & "giftcard_no" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("giftcard_no")) & Chr(34) & "," _
                & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," _
                & Chr(34) & "lastbrano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "}" _
                & "}"
                ' A new COM object is created per card. The four 10000 ms timeouts cover name
                ' resolution, connect, send and receive.
                HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                ' The third argument False makes the request synchronous. The readyState loop
                ' still waits for state 4 (complete) while pumping messages.
                HttpClient.Open("POST", HostURL, False)
                HttpClient.setRequestHeader("Content-Type", "application/json")
                PostData = Txt_Str
                HttpClient.send(PostData)
                Do While HttpClient.readyState <> 4
                    Application.DoEvents()
                Loop
                Rec_Data = HttpClient.responseText
                JSONString = Rec_Data
                response_data.Text = JSONString
                ' Any exstatus other than "0" counts as failure: the response is shown and uptime
                ' is left unchanged, so the card qualifies again on the next run. On success
                ' uptime is stamped.
                If Json("exstatus", JSONString) <> "0" Then
                    Msg.Text = JSONString
                Else
                    Msg.Text = rs("memberno")
                    ' uptime becomes "yyyy-MM-dd HH:mm:ss"; its first 10 characters feed the date
                    ' filter at 156 and its full value the time check at 211. All rows sharing
                    ' this card_no get the stamp.
                    SQL = "update cardno set uptime='" & LogDay & " " & LogTime & "' where card_no='" & rs("card_no") & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()
                End If
            Else
                ' Posts only cards used since their last upload, comparing strings. With lasttime
                ' "14:05", the left side ends in "14:05:59". On the same date, an uptime ending
                ' "14:03:10" or "14:05:30" sorts lower, so the card is posted; an uptime ending
                ' "14:06:00" sorts higher, so it is skipped. The ":59" counts any upload within
                ' the same minute as older.
                If Format(rs("lastdate"), "yyyy-MM-dd") & " " & rs("lasttime") & ":59" > rs("uptime") Then
                    current.Text = Val(current.Text) + 1
                    Txt_Str = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "central.insert" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" _
                    & Chr(34) & "issuedate" & Chr(34) & ":" & Chr(34) & rs("issuedate") & "T00:00:00" & Chr(34) & "," _
                    & Chr(34) & "lastdate" & Chr(34) & ":" & Chr(34) & rs("lastdate") & "T00:00:00" & Chr(34) & "," _
                    & Chr(34) & "memberno" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("memberno")) & Chr(34) & "," _
                    & Chr(34) & "ban" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("ban")) & Chr(34) & "," _
                    & Chr(34) & "lasttime" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("lasttime")) & Chr(34) & "," _
                    & Chr(34) & "cardkind" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("cardkind")) & Chr(34) & "," _
                    & Chr(34) & "class" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("class")) & Chr(34) & "," _
                    & Chr(34) & "storeno" & Chr(34) & ":" & rs("storeno") & "," _
                    & Chr(34) & "cardno" & Chr(34) & ":" & rs("cardno") & "," _
                    & Chr(34) & "amount" & Chr(34) & ":" & rs("amount") & "," _
                    & Chr(34) & "newcredit" & Chr(34) & ":" & rs("newcredit") & "," _
                    & Chr(34) & "newbonus" & Chr(34) & ":" & rs("newbonus") & "," _
                    & Chr(34) & "newticket" & Chr(34) & ":" & rs("newticket") & "," _
                    & Chr(34) & "bday" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("bday")) & Chr(34) & "," _
                    & Chr(34) & "avlcredit" & Chr(34) & ":" & rs("avlcredit") & "," _
                    & Chr(34) & "mark" & Chr(34) & ":" & Chr(34) & "" & Chr(34) & "," _
                    & Chr(34) & "lastpoint" & Chr(34) & ":" & rs("lastpoint") & "," _
                    & Chr(34) & "card_no" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("card_no")) & Chr(34) & "," _
                    & Chr(34) & "member_no" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("member_no")) & Chr(34) & "," _
                    & Chr(34) & "giftcard_no" & Chr(34) & ":" & Chr(34) & updateant.JStr(rs("giftcard_no")) & Chr(34) & "," _
                    & Chr(34) & "brano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "," _
                    & Chr(34) & "lastbrano" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "}" _
                    & "}"
                    HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
                    HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
                    HttpClient.Open("POST", HostURL, False)
                    HttpClient.setRequestHeader("Content-Type", "application/json")
                    PostData = Txt_Str
                    HttpClient.send(PostData)
                    Do While HttpClient.readyState <> 4
                        Application.DoEvents()
                    Loop
                    Rec_Data = HttpClient.responseText
                    JSONString = Rec_Data
                    response_data.Text = JSONString
                    If Json("exstatus", JSONString) <> "0" Then
                        Msg.Text = JSONString
                    Else
                        Msg.Text = rs("memberno")
                        SQL = "update cardno set uptime='" & LogDay & " " & LogTime & "' where card_no='" & rs("card_no") & "'"
                        pConnCom = New OdbcCommand(SQL, pConn)
                        pConnCom.ExecuteNonQuery()
                    End If
                End If
            End If
        Loop
        rs.Close()
        ListBox1.Items.Add("Update Account---->" & current.Text)
        current.Text = 0
        PressSTOP = 0
        ' Blacklist download runs only when CheckBox1 is ticked. Central cards with ban '*' are
        ' banned locally, and those with ban 'U' have the local ban cleared. The central rows are
        ' not changed, so a 'U' card is cleared again on every run.
        If CheckBox1.Checked Then
            Msg.Text = " 下載黑名單"
            SQL = "select * from CARDNO where ban='*' or ban='U'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs1 = VIPConnCom.ExecuteReader
            Do While rs1.Read And PressSTOP = 0
                Application.DoEvents()
                current.Text = Val(current.Text) + 1
                If rs1("ban") = "*" Then
                    SQL = "select * from CARDNO where cardno='" & rs1("cardno") & "' and storeno='" & rs1("storeno") & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    rs = pConnCom.ExecuteReader
                    ' rs is free again here because the account reader was closed at 260.
                    If rs.Read Then
                        SQL = "update CARDNO set ban='*' where cardno='" & rs1("cardno") & "' and storeno='" & rs1("storeno") & "'"
                    Else
                        ' A banned card missing locally is inserted with mark='*', so the card
                        ' pass at 81 does not send it back to the central table.
                        SQL = "insert into CARDNO (issuedate,lastdate,memberno,lasttime,cardkind,class,storeno,cardno,amount,newcredit,newticket,ban,mark,lastbrano,card_no,member_no,newbonus,lastpoint) values ('" & rs1("issuedate") & "','" & rs1("lastdate") & "','" & rs1("memberno") & "','" & rs1("lasttime") & "','" & rs1("cardkind") & "','" & rs1("class") & "','" & rs1("storeno") & "','" & rs1("cardno") & "','" & rs1("amount") & "','" & rs1("newcredit") & "','" & rs1("newticket") & "','" & rs1("ban") & "','*','" & rs1("lastbrano") & "','" & rs1("card_no") & "','" & rs1("member_no") & "','" & rs1("newbonus") & "','" & rs1("lastpoint") & "')"
                    End If
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()
                    rs.Close()
                Else
                    SQL = "update CARDNO set ban='' where cardno='" & rs1("cardno") & "' and storeno='" & rs1("storeno") & "'"
                    pConnCom = New OdbcCommand(SQL, pConn)
                    pConnCom.ExecuteNonQuery()
                End If
            Loop
            rs1.Close()
        End If
        ' This line is added even when CheckBox1 is unchecked, then reporting 0.
        ListBox1.Items.Add("Update Black List---->" & current.Text)
        current.Text = 0
        PressSTOP = 0
        ' Pass over WinConn SUBPAYBOX rows with ban '*' not yet marked. The transaction is copied
        ' centrally if cardno+vtime is absent, and the central CARDNO balance is then updated.
        SQL = "select * from SUBPAYBOX where ban='*' and mark<>'*' order by cardno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs1 = WinConnCom.ExecuteReader
        Do While rs1.Read And PressSTOP = 0
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "select * from SUBPAYBOX where cardno='" & rs1("cardno") & "' and vtime='" & rs1("vtime") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs2 = VIPConnCom.ExecuteReader
            If Not rs2.Read Then
                ' logbrano, area and uptime come from this run, not from the source row.
                SQL = "insert into SUBPAYBOX (logbrano,date,vtime,cardkind,cardno,fntick,extick,excost,brano,area,uptime,memberno) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardkind") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("extick") & "','" & rs1("excost") & "','" & rs1("brano") & "','" & AreaStr & "','" & LogDay & " " & LogTime & "','" & rs1("memberno") & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs2.Close()
            ' Splits a 10-character card number into branch prefix and number. If the 4th
            ' character is "0", the prefix is 3 long, otherwise 4. For example, "K120012345" gives
            ' prefix "K12" and Val("0012345") = 12345, while "K123012345" gives "K123" and
            ' Val("012345") = 12345.
            Dim cardkindX As Integer = 4, fncardno As String, fnCardStoreno As Int64, fnCardCardxno As Int64, needtick As Int64
            If Mid(rs1("cardno"), 4, 1) = "0" Then cardkindX = 3
            fncardno = Strings.Left(rs1("cardno"), cardkindX)
            fnCardCardxno = Val(Strings.Right(rs1("cardno"), 10 - cardkindX))
            fnCardStoreno = Pcoin_Data.Store_Num(Strings.Left(rs1("cardno"), cardkindX))
            ' needtick, fntick minus extick, is the value stored as lastticket. Declaring these
            ' variables inside the loop body gives each row fresh values.
            needtick = rs1("fntick") - rs1("extick")
            SQL = "select * from CARDNO where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs = VIPConnCom.ExecuteReader
            If rs.Read Then
                ' Updates only when the stored vtime is not later than this row's vtime (string
                ' comparison) and the result is not negative. An older transaction reached later
                ' therefore cannot overwrite a newer balance. Skipped rows are still marked.
                If rs("vtime") <= rs1("vtime") And needtick >= 0 Then
                    ' For a vtime shaped "yyyy-MM-dd HH:mm:ss", Mid from position 12 for 5
                    ' characters yields "HH:mm", matching the lasttime format.
                    SQL = "update CARDNO set lastticket='" & needtick & "',vtime='" & rs1("vtime") & "',lastdate='" & rs1("date") & "',lasttime='" & Mid(rs1("vtime"), 12, 5) & "' where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
                    VIPConnCom = New OdbcCommand(SQL, VIPConn)
                    VIPConnCom.ExecuteNonQuery()
                End If
            Else
                ' An unknown card is created as kind 'C', class 'N', issued and last used today,
                ' with brano set to the card's prefix.
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,memberno,issuedate,lastticket,brano) values ('" & LogDay & "','" & Mid(LogTime, 1, 5) & "','" & "C" & "','" & "N" & "','" & fnCardStoreno & "','" & fnCardCardxno & "','" & rs1("memberno") & "','" & LogDay & "','" & needtick & "','" & fncardno & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs.Close()
            ' The mark is keyed by cardno, vtime and fntick together.
            SQL = "update SUBPAYBOX set mark='*' where cardno='" & rs1("cardno") & "'  and vtime='" & rs1("vtime") & "' and fntick='" & rs1("fntick") & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        Loop
        rs1.Close()
        ListBox1.Items.Add("New Subpaybox---->" & current.Text)
        current.Text = 0
        PressSTOP = 0
        ' CARDMEMBER pass. It is logged centrally in EXGCARD with the source extick stored as
        ' addtick and handkind "T1". The balance is fntick plus extick, written to lastcredit for
        ' kind 'C' cards and lastticket otherwise.
        SQL = "select * from CARDMEMBER where ban='*' and mark<>'*' order by cardno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs1 = WinConnCom.ExecuteReader
        Do While rs1.Read And PressSTOP = 0
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "select * from EXGCARD where cardno='" & rs1("cardno") & "' and vtime='" & rs1("vtime") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs2 = VIPConnCom.ExecuteReader
            If Not rs2.Read Then
                SQL = "insert into EXGCARD (logbrano,date,vtime,cardno,fntick,addtick,handkind,handname,uptime,cardkind,area,memberno) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("extick") & "','" & "T1" & "','" & tTransfer(rs1("handname")) & "','" & LogDay & " " & LogTime & "','" & tTransfer(rs1("cardkind")) & "','" & AreaStr & "','" & tTransfer(rs1("memberno")) & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs2.Close()
            Dim cardkindX As Integer = 4, fncardno As String, fnCardStoreno As Int64, fnCardCardxno As Int64, gettick As Int64
            If Mid(rs1("cardno"), 4, 1) = "0" Then cardkindX = 3
            fncardno = Strings.Left(rs1("cardno"), cardkindX)
            fnCardCardxno = Val(Strings.Right(rs1("cardno"), 10 - cardkindX))
            fnCardStoreno = Pcoin_Data.Store_Num(Strings.Left(rs1("cardno"), cardkindX))
            gettick = rs1("fntick") + rs1("extick")
            SQL = "select * from CARDNO where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs = VIPConnCom.ExecuteReader
            If rs.Read Then
                If rs("vtime") <= rs1("vtime") And gettick >= 0 Then
                    If rs1("cardkind") <> "C" Then
                        SQL = "update CARDNO set lastticket='" & gettick & "',vtime='" & rs1("vtime") & "',lastdate='" & rs1("date") & "',lasttime='" & Mid(rs1("vtime"), 12, 5) & "' where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
                    Else
                        SQL = "update CARDNO set lastcredit='" & gettick & "',vtime='" & rs1("vtime") & "',lastdate='" & rs1("date") & "',lasttime='" & Mid(rs1("vtime"), 12, 5) & "' where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
                    End If
                    VIPConnCom = New OdbcCommand(SQL, VIPConn)
                    VIPConnCom.ExecuteNonQuery()
                End If
            Else
                ' A new card row stores the value in lastticket whatever the source cardkind.
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,memberno,issuedate,lastticket,brano) values ('" & LogDay & "','" & Mid(LogTime, 1, 5) & "','" & "C" & "','" & "N" & "','" & fnCardStoreno & "','" & fnCardCardxno & "','" & rs1("memberno") & "','" & LogDay & "','" & gettick & "','" & fncardno & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs.Close()
            SQL = "update CARDMEMBER set mark='*' where cardno='" & rs1("cardno") & "'  and vtime='" & rs1("vtime") & "' and fntick='" & rs1("fntick") & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        Loop
        rs1.Close()
        ListBox1.Items.Add("New Ticket Eater---->" & current.Text)
        current.Text = 0
        PressSTOP = 0
        ' handcard pass, whose balance is fntick plus addtick. Kind 'C' rows are logged in
        ' EXGCREDIT, which has no memberno column; other kinds go to EXGCARD with memberno.
        SQL = "select * from handcard where ban='*' and mark<>'*' order by cardno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs1 = WinConnCom.ExecuteReader
        Do While rs1.Read And PressSTOP = 0
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "select * from EXGCARD where cardno='" & rs1("cardno") & "' and vtime='" & rs1("vtime") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs2 = VIPConnCom.ExecuteReader
            If Not rs2.Read Then
                If rs1("cardkind") <> "C" Then
                    SQL = "insert into EXGCARD (logbrano,date,vtime,cardno,fntick,addtick,machno,machine,handkind,handname,user,uptime,cardkind,area,memberno) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("addtick") & "','" & rs1("machno") & "','" & tTransfer(rs1("machine")) & "','" & tTransfer(rs1("handkind")) & "','" & tTransfer(rs1("handname")) & "','" & tTransfer(rs1("user")) & "','" & LogDay & " " & LogTime & "','" & rs1("cardkind") & "','" & AreaStr & "','" & rs1("memberno") & "')"
                Else
                    SQL = "insert into EXGCREDIT (logbrano,date,vtime,cardno,fntick,addtick,machno,machine,handkind,handname,user,uptime,cardkind,area) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("addtick") & "','" & rs1("machno") & "','" & tTransfer(rs1("machine")) & "','" & tTransfer(rs1("handkind")) & "','" & tTransfer(rs1("handname")) & "','" & tTransfer(rs1("user")) & "','" & LogDay & " " & LogTime & "','" & rs1("cardkind") & "','" & AreaStr & "')"
                End If
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs2.Close()
            Dim cardkindX As Integer = 4, fncardno As String, fnCardStoreno As Int64, fnCardCardxno As Int64, gettick As Int64
            If Mid(rs1("cardno"), 4, 1) = "0" Then cardkindX = 3
            fncardno = Strings.Left(rs1("cardno"), cardkindX)
            fnCardCardxno = Val(Strings.Right(rs1("cardno"), 10 - cardkindX))
            fnCardStoreno = Pcoin_Data.Store_Num(Strings.Left(rs1("cardno"), cardkindX))
            gettick = rs1("fntick") + rs1("addtick")
            SQL = "select * from CARDNO where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs = VIPConnCom.ExecuteReader
            If rs.Read Then
                If rs("vtime") <= rs1("vtime") And gettick >= 0 Then
                    If rs1("cardkind") <> "C" Then
                        SQL = "update CARDNO set lastticket='" & gettick & "',vtime='" & rs1("vtime") & "',lastdate='" & rs1("date") & "',lasttime='" & Mid(rs1("vtime"), 12, 5) & "' where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
                    Else
                        SQL = "update CARDNO set lastcredit='" & gettick & "',vtime='" & rs1("vtime") & "',lastdate='" & rs1("date") & "',lasttime='" & Mid(rs1("vtime"), 12, 5) & "' where storeno='" & fnCardStoreno & "' and cardno='" & fnCardCardxno & "'"
                    End If
                    VIPConnCom = New OdbcCommand(SQL, VIPConn)
                    VIPConnCom.ExecuteNonQuery()
                End If
            Else
                SQL = "insert into cardno (lastdate,lasttime,cardkind,class,storeno,cardno,memberno,issuedate,lastticket,brano) values ('" & LogDay & "','" & Mid(LogTime, 1, 5) & "','" & "C" & "','" & "N" & "','" & fnCardStoreno & "','" & fnCardCardxno & "','" & rs1("memberno") & "','" & LogDay & "','" & gettick & "','" & fncardno & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs.Close()
            SQL = "update handcard set mark='*' where cardno='" & rs1("cardno") & "'  and vtime='" & rs1("vtime") & "' and fntick='" & rs1("fntick") & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        Loop
        rs1.Close()
        ListBox1.Items.Add("New Handcard---->" & current.Text)
        current.Text = 0
        PressSTOP = 0
        ' rfsubpaybox pass. Rows are only logged into the central subpaybox with rfban '*' and
        ' member_no; no CARDNO balance is touched.
        SQL = "select * from rfsubpaybox where ban='*' and mark<>'*' order by cardno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs1 = WinConnCom.ExecuteReader
        Do While rs1.Read And PressSTOP = 0
            Msg.Text = rs1("member_no")
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "select * from subpaybox where cardno='" & rs1("cardno") & "' and vtime='" & rs1("vtime") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs2 = VIPConnCom.ExecuteReader
            If Not rs2.Read Then
                SQL = "insert into subpaybox (logbrano,date,vtime,cardkind,cardno,fntick,extick,excost,brano,area,uptime,memberno,rfban,member_no) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardkind") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("extick") & "','" & rs1("excost") & "','" & rs1("brano") & "','" & AreaStr & "','" & LogDay & " " & LogTime & "','" & rs1("memberno") & "','*','" & rs1("member_no") & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs2.Close()
            SQL = "update rfsubpaybox set mark='*' where cardno='" & rs1("cardno") & "'  and vtime='" & rs1("vtime") & "' and fntick='" & rs1("fntick") & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        Loop
        rs1.Close()
        ListBox1.Items.Add("New rfsubpaybox---->" & current.Text)
        current.Text = 0
        PressSTOP = 0
        ' rfcardmember pass. Rows are logged into exgcard as handkind "T1" with rfban '*'; no
        ' balance is updated.
        SQL = "select * from rfcardmember where ban='*' and mark<>'*' order by cardno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs1 = WinConnCom.ExecuteReader
        Do While rs1.Read And PressSTOP = 0
            Msg.Text = rs1("member_no")
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "select * from exgcard where cardno='" & rs1("cardno") & "' and vtime='" & rs1("vtime") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs2 = VIPConnCom.ExecuteReader
            If Not rs2.Read Then
                SQL = "insert into exgcard (logbrano,date,vtime,cardno,fntick,addtick,handkind,handname,uptime,cardkind,area,memberno,rfban,member_no) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("extick") & "','" & "T1" & "','" & tTransfer(rs1("handname")) & "','" & LogDay & " " & LogTime & "','" & tTransfer(rs1("cardkind")) & "','" & AreaStr & "','" & tTransfer(rs1("memberno")) & "','*','" & rs1("member_no") & "')"
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs2.Close()
            SQL = "update rfcardmember set mark='*' where cardno='" & rs1("cardno") & "'  and vtime='" & rs1("vtime") & "' and fntick='" & rs1("fntick") & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        Loop
        rs1.Close()
        ListBox1.Items.Add("New rfcardmember---->" & current.Text)
        current.Text = 0
        PressSTOP = 0
        ' rfhandcard pass, logging kind 'C' to EXGCREDIT and others to exgcard. As with the other
        ' rf tables, no balance is updated.
        SQL = "select * from rfhandcard where ban='*' and mark<>'*' order by cardno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs1 = WinConnCom.ExecuteReader
        Do While rs1.Read And PressSTOP = 0
            Msg.Text = rs1("member_no")
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            SQL = "select * from EXGCARD where cardno='" & rs1("cardno") & "' and vtime='" & rs1("vtime") & "'"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            rs2 = VIPConnCom.ExecuteReader
            If Not rs2.Read Then
                If rs1("cardkind") <> "C" Then
                    SQL = "insert into exgcard (logbrano,date,vtime,cardno,fntick,addtick,machno,machine,handkind,handname,user,uptime,cardkind,area,memberno,rfban,member_no) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("addtick") & "','" & rs1("machno") & "','" & tTransfer(rs1("machine")) & "','" & tTransfer(rs1("handkind")) & "','" & tTransfer(rs1("handname")) & "','" & tTransfer(rs1("user")) & "','" & LogDay & " " & LogTime & "','" & rs1("cardkind") & "','" & AreaStr & "','" & rs1("memberno") & "','*','" & rs1("member_no") & "')"
                Else
                    SQL = "insert into EXGCREDIT (logbrano,date,vtime,cardno,fntick,addtick,machno,machine,handkind,handname,user,uptime,cardkind,area) values ('" & userlogin.Branch_NO & "','" & rs1("date") & "','" & rs1("vtime") & "','" & rs1("cardno") & "','" & rs1("fntick") & "','" & rs1("addtick") & "','" & rs1("machno") & "','" & tTransfer(rs1("machine")) & "','" & tTransfer(rs1("handkind")) & "','" & tTransfer(rs1("handname")) & "','" & tTransfer(rs1("user")) & "','" & LogDay & " " & LogTime & "','" & rs1("cardkind") & "','" & AreaStr & "')"
                End If
                VIPConnCom = New OdbcCommand(SQL, VIPConn)
                VIPConnCom.ExecuteNonQuery()
            End If
            rs2.Close()
            SQL = "update rfhandcard set mark='*' where cardno='" & rs1("cardno") & "'  and vtime='" & rs1("vtime") & "' and fntick='" & rs1("fntick") & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.ExecuteNonQuery()
        Loop
        rs1.Close()
        ListBox1.Items.Add("New rfhandcard---->" & current.Text)
        ' Tells the operator that electronic-coin records after a shift change upload only the
        ' next day, matching the vdate<>LogDay filters below.
        ListBox1.Items.Add("電子幣交班後需次日才上傳")
        ' cpmemberno is assigned only when the card is found, so a row without a local card match
        ' is written with the value left from an earlier row (empty for the first). cpcardno falls
        ' back to the raw card_no.
        Dim cpcardno As String = "", cpmemberno As String = ""
        current.Text = 0
        PressSTOP = 0
        ' Saved-ticket rows from earlier days whose qty exceeds eqty hold amounts not yet
        ' uploaded. Only the difference is sent, and eqty is then raised to qty. For example, qty
        ' 30 and eqty 12 upload 18 and set eqty to 30.
        SQL = "select * from saveticket where qty>eqty and vdate<>'" & LogDay & "' and machno<>'' order by vdate,member_no"
        pConnCom = New OdbcCommand(SQL, pConn)
        Prs = pConnCom.ExecuteReader
        Do While Prs.Read And PressSTOP = 0
            Msg.Text = Prs("member_no")
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            cpcardno = Prs("card_no")
            SQL = "select * from cardno where card_no='" & Prs("card_no") & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                cpmemberno = rs("memberno")
                cpcardno = ""
                SQL = "select * from branch where branchser='" & rs("storeno") & "'"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read Then
                    ' Rebuilds the 10-character card number as trimmed brano plus cardno
                    ' zero-padded to the remaining width. For example, brano "K12" and cardno
                    ' 12345 give Right("000000012345", 7) = "0012345", so "K120012345", which the
                    ' split at 310 reverses. With no branch match, cpcardno stays empty.
                    cpcardno = Trim(Winrs("brano")) & Strings.Right("0000000" & Trim(Str(rs("cardno"))), 10 - Len(Trim(Winrs("brano"))))
                End If
                Winrs.Close()
            End If
            rs.Close()
            ' vtime is vdate plus " 24:00:00", so it sorts after every real time of that day.
            ' fntick is 0, addtick is the outstanding quantity, handkind is "T2" with the
            ' self-service ticket deposit label, and cardkind is 'B'.
            SQL = "insert into exgcard (logbrano,date,vtime,cardno,fntick,addtick,handkind,handname,uptime,cardkind,area,memberno,rfban,member_no,machno,machine) values ('" & userlogin.Branch_NO & "','" & Prs("vdate") & "','" & Prs("vdate") & " 24:00:00" & "','" & cpcardno & "','" & 0 & "','" & Prs("qty") - Prs("eqty") & "','" & "T2" & "','" & tTransfer("自助存票") & "','" & LogDay & " " & LogTime & "','" & "B" & "','" & AreaStr & "','" & cpmemberno & "','*','" & Prs("member_no") & "','" & Prs("machno") & "','" & tTransfer(Prs("machine")) & "')"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.ExecuteNonQuery()
            ' The write-back is keyed by vdate, card_no and mach_no.
            SQL = "update saveticket set eqty=qty where  vdate='" & Prs("vdate") & "' and card_no='" & Prs("card_no") & "' and mach_no='" & Prs("mach_no") & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.ExecuteNonQuery()
        Loop
        Prs.Close()
        ListBox1.Items.Add("New saveticket---->" & current.Text)

        current.Text = 0
        PressSTOP = 0
        ' Electronic-ticket pass, the same as the saved-ticket pass but with handkind "E6" and the
        ' electronic ticket label.
        SQL = "select * from eleticket where qty>eqty and vdate<>'" & LogDay & "' and machno<>'' order by vdate,member_no"
        pConnCom = New OdbcCommand(SQL, pConn)
        Prs = pConnCom.ExecuteReader
        Do While Prs.Read And PressSTOP = 0
            Msg.Text = Prs("member_no")
            Application.DoEvents()
            current.Text = Val(current.Text) + 1
            cpcardno = Prs("card_no")
            SQL = "select * from cardno where card_no='" & Prs("card_no") & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            rs = pConnCom.ExecuteReader
            If rs.Read Then
                cpmemberno = rs("memberno")
                cpcardno = ""
                SQL = "select * from branch where branchser='" & rs("storeno") & "'"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read Then
                    cpcardno = Trim(Winrs("brano")) & Strings.Right("0000000" & Trim(Str(rs("cardno"))), 10 - Len(Trim(Winrs("brano"))))
                End If
                Winrs.Close()
            End If
            rs.Close()
            SQL = "insert into exgcard (logbrano,date,vtime,cardno,fntick,addtick,handkind,handname,uptime,cardkind,area,memberno,rfban,member_no,machno,machine) values ('" & userlogin.Branch_NO & "','" & Prs("vdate") & "','" & Prs("vdate") & " 24:00:00" & "','" & cpcardno & "','" & 0 & "','" & Prs("qty") - Prs("eqty") & "','" & "E6" & "','" & tTransfer("電子票") & "','" & LogDay & " " & LogTime & "','" & "B" & "','" & AreaStr & "','" & cpmemberno & "','*','" & Prs("member_no") & "','" & Prs("machno") & "','" & tTransfer(Prs("machine")) & "')"
            VIPConnCom = New OdbcCommand(SQL, VIPConn)
            VIPConnCom.ExecuteNonQuery()
            SQL = "update eleticket set eqty=qty where  vdate='" & Prs("vdate") & "' and card_no='" & Prs("card_no") & "' and mach_no='" & Prs("mach_no") & "'"
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.ExecuteNonQuery()
        Loop
        Prs.Close()
        ListBox1.Items.Add("New eleticket---->" & current.Text)
        ' With eIP checked, posts remote.setip for this branch to the branch URL. system.cloudy is
        ' set to '1' when the response's brano equals this branch, else '0'.
        If eIP.Checked Then
            Txt_Str = "{" & Chr(34) & "method" & Chr(34) & ":" & Chr(34) & "remote.setip" & Chr(34) & "," & Chr(34) & "data" & Chr(34) & ":{" _
            & Chr(34) & "branch_no" & Chr(34) & ":" & Chr(34) & userlogin.Branch_NO & Chr(34) & "}" _
            & "}"
            HttpClient = CreateObject("MSXML2.ServerXMLHTTP")
            HttpClient.SetTimeOuts(10000, 10000, 10000, 10000)
            HttpClient.Open("POST", URL, False)
            HttpClient.setRequestHeader("Content-Type", "application/json")
            PostData = Txt_Str
            HttpClient.send(PostData)
            Do While HttpClient.readyState <> 4
                Application.DoEvents()
            Loop
            Rec_Data = HttpClient.responseText
            JSONString = Rec_Data
            response_data.Text = JSONString
            ' pConn is closed and reopened before the cloudy update and closed again after it. The
            ' later pConn.Close at 615 is then a repeat close, which OdbcConnection allows.
            pConn.Close()
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            If Json("brano", JSONString) = userlogin.Branch_NO Then
                SQL = "update system set cloudy='1'"
            Else
                SQL = "update system set cloudy='0'"
            End If
            pConnCom = New OdbcCommand(SQL, pConn)
            pConnCom.ExecuteNonQuery()
            pConn.Close()
            ListBox1.Items.Add(JSONString)
        End If
        VIPConn.Close()
        WinConn.Close()
        pConn.Close()
        Msg.Text = "上傳完成...."

        ' The form closes after the confirmation, and Exit Sub keeps control out of Errhand.
        MsgBox("上傳完成", MsgBoxStyle.OkOnly, "end")
        Me.Close()
        Exit Sub
Errhand:
        ' SQL holds the most recent statement text, so the message shows which statement was
        ' running. For an HTTP failure it still holds the previous database statement.
        MsgBox(CStr(Err.Number) & Err.Description & vbCrLf & SQL, MsgBoxStyle.OkOnly, "error")
        If pConn IsNot Nothing AndAlso pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn IsNot Nothing AndAlso WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
        If VIPConn IsNot Nothing AndAlso VIPConn.State = ConnectionState.Open Then
            VIPConn.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        PressSTOP = 1
    End Sub
End Class
