Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json.Linq

' The jobs that reach outside programs: Excel, the stand-in HTTP server (branch, central and
' mini-program API), the Godex label printer, the PDF printer, the ticket eaters and StrConv.
Public Class OutsideTests
    ''' <summary>
    ''' Seeded JSON state for the HTTP server: tests overwrite it before a call, then read it back
    ''' for the "requests" it logged and the "cards" or "members" it changed.
    ''' </summary>
    Const ServerFile As String = "/tmp/alderix/server/data.json"
    ''' <summary>
    ''' Written into comports.rfport only for the urlsmall balance test and set back afterwards.
    ''' </summary>
    Const Reader As String = "ACS ACR1281 1S Dual Reader PICC 0"

    Private Shared Function Uid() As String
        ' Ticks divided by 10000 gives milliseconds, and Mod keeps the last six digits, so
        ' 987654321 ms gives "654321". Keys made this way differ between runs that are at least a
        ' millisecond apart, and they repeat every 1000 seconds.
        Return (DateTime.Now.Ticks \ 10000 Mod 1000000).ToString("000000")
    End Function

    ''' <summary>
    ''' Gives a ten-character date that is used both as an SQL parameter and as the prefix in the
    ''' uptime StartsWith check.
    ''' </summary>
    Private Shared Function Today10() As String
        Return Date.Today.ToString("yyyy-MM-dd")
    End Function

    Private Shared Function ServerData() As JObject
        Return JObject.Parse(File.ReadAllText(ServerFile))
    End Function

    Private Shared Function NewDir(name As String) As String
        ' A fresh directory for each run means the file counts and the index (0) lookups below
        ' only see output from this run.
        Dim d = Path.Combine(Path.GetTempPath(), name & "-" & Uid())
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' Sets a form's PressSTOP after ms, so an eater scan that finds no tickets ends instead of hanging.
    Private Shared Function StopAfter(f As Form, ms As Integer) As Timer
        Dim t As New Timer With {.Interval = ms}
        AddHandler t.Tick, Sub()
                               ' The timer is stopped first so that the flag is set only once,
                               ' even if the form keeps pumping messages.
                               t.Stop()
                               ' PressSTOP is a non-public instance field, so it can only be set
                               ' through reflection.
                               f.GetType().GetField("PressSTOP", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Sub PressEnter(box As Control)
        ' OnKeyPress is protected on Control, so reflection calls it with character 13. This
        ' raises the box's KeyPress handlers as if Enter had been typed, and DoEvents then lets
        ' any follow-up messages run.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(ChrW(13))})
        Application.DoEvents()
    End Sub

    Private Shared Function SeedGift(giftno As String, name As String, untick As Integer, labels As Integer) As Integer
        ' Seeds a gift dated today at branch 001, with untick and talking taken from the
        ' arguments. The label test relies on talking as the number of copies, so 2 labels must
        ' produce two PNG files.
        Return Exec("WINGIFT", "insert into mgift (date,logbrano,giftno,gift,memo,unit,untick,talking) values (?,'001',?,?,'m','個',?,?)", Today10(), giftno, name, untick, labels)
    End Function

    Private Shared Function GridRow(grid As DataGridView, col As Integer, value As String) As Integer
        ' A linear scan that compares each cell in column col as a string and returns the first
        ' matching row index, or -1. Callers either use the index directly or shift it to an Excel
        ' row.
        For i = 0 To grid.Rows.Count - 1
            If CStr(grid.Rows(i).Cells(col).Value) = value Then Return i
        Next
        Return -1
    End Function

    <Test> Public Sub ExcelExportWritesTheGridCellsToAnXlsxFile()
        Dim giftno = "XE" & Uid(), dir = NewDir("xlsx")
        SeedGift(giftno, "泰迪熊", 150, 1)
        ' The export code reads this variable for its output folder, and the Finally block clears
        ' it so later tests write to the default place.
        Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", dir)
        Dim f = Open("Front06ToolStripMenuItem", "printbarcode")
        Dim grid = CType(Ctl(f, "Grid1"), DataGridView)
        Try
            Dialogs.Start()
            Click(f, "Button10")
            Assert.That(Dialogs.Seen, Has.Some.Contains("匯出完成"))
            ' The export may still be running when the dialog shows, so the test polls for up to
            ' 10 s until the xlsx file appears.
            Assert.That(WaitUntil(Function() Directory.GetFiles(dir, "printbarcode-*.xlsx").Length > 0, 10000), [Is].True)
            ' WaitUntil with a condition that is never true is simply a 1.5 s pause, so the file
            ' is finished before ClosedXML opens it.
            WaitUntil(Function() False, 1500)
            Using book As New ClosedXML.Excel.XLWorkbook(Directory.GetFiles(dir, "*.xlsx")(0))
                Dim sheet = book.Worksheet(1)
                ' Sheet column 2 holds grid column index 1, so sheet columns are the grid index
                ' plus one, with headers in row 1.
                Assert.That(sheet.Cell(1, 2).GetString(), [Is].EqualTo(grid.Columns(1).HeaderText))
                ' Grid rows start at 0 and the sheet starts data at row 2, so grid row 3 becomes
                ' sheet row 5.
                Dim r = GridRow(grid, 1, giftno) + 2
                Assert.That({sheet.Cell(r, 2).GetString(), sheet.Cell(r, 3).GetString(), sheet.Cell(r, 6).GetString()}, [Is].EqualTo({giftno, "泰迪熊", "150"}))
            End Using
        Finally
            Dialogs.Stop()
            Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", Nothing)
            f.Close()
        End Try
    End Sub

    <Test> Public Sub LabelPrintWritesOneLabelPerCopyWithTheGiftCode()
        Dim giftno = "XL" & Uid(), dir = NewDir("labels")
        SeedGift(giftno, "小熊", 120, 2)
        Environment.SetEnvironmentVariable("ALDERIX_LABELS", dir)
        Dim f = Open("Front06ToolStripMenuItem", "printbarcode")
        Dim grid = CType(Ctl(f, "Grid1"), DataGridView)
        Try
            ' The print button works on the current row, so the seeded gift's row is selected
            ' first.
            grid.CurrentCell = grid.Rows(GridRow(grid, 1, giftno)).Cells(1)
            Dialogs.Start()
            Click(f, "Button6")
            ' The gift was seeded with 2 copies, so exactly two PNG images are expected.
            Assert.That(Directory.GetFiles(dir, "PDF-*.png").Length, [Is].EqualTo(2))
            Dim job = File.ReadAllText(Directory.GetFiles(dir, "PDF-*.txt")(0))
            ' The job text must contain this exact command line carrying the gift code and ending
            ' in CRLF.
            Assert.That(job, Does.Contain("BA,45,15,1,4,60,0,0," & giftno & vbCrLf))
            Assert.That(job, Does.Contain(",小熊,").And.Contain(",120 張,"))
        Finally
            Dialogs.Stop()
            Environment.SetEnvironmentVariable("ALDERIX_LABELS", Nothing)
            f.Close()
        End Try
    End Sub

    <Test> Public Sub UpdateantRenewsTheCardAtTheCentralServerAndStampsTheUpload()
        Dim u = Uid(), card = "C1" & u & "AB", memberno = "T0C" & u & "000"
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,giftcard_no,cardkind,lastbrano,ban,issuedate,lastdate,storeno,cardno,newticket) values (?,?,?,'',?,'001','',?,?,1,?,9)",
             card, memberno, "A" & u, "C", Today10(), Today10(), CInt(u))
        ' Resetting the server to an empty object means the requests log holds only this run's
        ' calls and the server knows no cards beforehand.
        File.WriteAllText(ServerFile, "{}")
        Dim f = Open("System12ToolStripMenuItem", "updateant")
        CType(Ctl(f, "CheckBox1"), CheckBox).Checked = True
        Dialogs.Start()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("上傳完成"))
        Dim data = ServerData()
        ' Each logged request body is parsed again as JSON and filtered by data.card_no, then only
        ' its method names are kept.
        Dim sent = data("requests").Select(Function(r) JObject.Parse(CStr(r("body")))).Where(Function(b) CStr(b("data")("card_no")) = card).Select(Function(b) CStr(b("method")))
        ' Both the method names and their order are checked: renewcardinfo must come first, then
        ' insert.
        Assert.That(sent, [Is].EqualTo({"central.renewcardinfo", "central.insert"}))
        Dim kept = data("cards").Children().First(Function(c) CStr(c("card_no")) = card)
        ' The server keeps the fields as strings, so newticket 9 from the database comes back as
        ' "9".
        Assert.That({CStr(kept("memberno")), CStr(kept("lastbrano")), CStr(kept("newticket"))}, [Is].EqualTo({memberno, "001", "9"}))
        ' The upload must also stamp cardno.uptime locally with today's date.
        Assert.That(CStr(Scalar("PCOIN", "select uptime from cardno where card_no=?", card)), Does.StartWith(Today10()))
    End Sub

    <Test> Public Sub CardSearchAsksTheBranchServerOnceWhenItKnowsTheCard()
        Dim u = Uid(), memberno = "T01" & u & "000", card = "0001B" & u.Substring(1)
        Exec("VIPCARD", "insert into member (memberno,member_no,card_no,class,checkforeign,certificateno,birthday,date,sex,brano,storeno,cardno) values (?,?,?,'M',1,'P123',?,?,'M','001',1,?)", memberno, "A" & u, card, "1990-05-06", "2020-01-01", CInt(u))
        For Each dsn In {"VIPCARD", "PCOIN"}
            ' The same card row is seeded in both databases with newticket 8, which the form later
            ' shows in eticket.
            Exec(dsn, "insert into cardno (memberno,member_no,card_no,cardkind,class,lastbrano,storeno,cardno,issuedate,lastdate,newticket) values (?,?,?,'C','N','001',1,?,?,?,8)", memberno, "A" & u, card, CInt(u), "2020-01-01", Today10())
        Next
        ' The server is seeded with just this card, so the card index (0) below refers to it.
        File.WriteAllText(ServerFile, "{""cards"":[{""card_no"":""" & card & """,""memberno"":""" & memberno & """}]}")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Try
            Dialogs.Start()
            Click(f, "Button1")
            Ctl(f, "memberno").Text = memberno
            Click(f, "Button7")
            Click(f, "Button8")
            Assert.That({Ctl(f, "emember_no").Text, Ctl(f, "eticket").Text}, [Is].EqualTo({"A" & u, "8"}))
            Dim data = ServerData()
            ' Exactly one reader.incard request is expected for a card the server already knows.
            Assert.That(data("requests").Count(Function(r) CStr(r("body")).Contains("reader.incard")), [Is].EqualTo(1))
            ' The lookup must leave a mach_no of Booth01 on the server's card record.
            Assert.That(CStr(data("cards")(0)("mach_no")), [Is].EqualTo("Booth01"))
        Finally
            Dialogs.Stop()
            f.Close()
        End Try
    End Sub

    <Test> Public Sub UrlsmallReturnWithoutCardGivesTheBalanceBackToTheMiniProgram()
        Dim u = Uid(), card = "0001" & u, member = "WX" & u, code = "QR" & u & "0123456789"
        ' The mini-program member starts with 5 coins and 0 tickets, and the QR code is what finds
        ' them.
        File.WriteAllText(ServerFile, "{""members"":[{""member_id"":""" & member & """,""code"":""" & code & """,""coin_num"":5,""ticket_num"":0}]}")
        ' giftcard_no links the local card to the member id, and the card starts with 30 credits
        ' and 12 tickets.
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,giftcard_no,cardkind,lastbrano,ban,newcredit,newbonus,newticket) values (?,?,?,?,'C','001','',30,0,12)", card, "10R" & u & "000", "A" & u, member)
        Mdb("update comports set rfport='" & Reader & "'")
        Dim f = Open("Front123ToolStripMenuItem", "urlsmall")
        Try
            Click(f, "Button3")
            Ctl(f, "qrcodeno").Text = code
            ' Enter in the QR box triggers the server lookup that fills member_id and coin_num.
            PressEnter(Ctl(f, "qrcodeno"))
            Assert.That(Ctl(f, "member_id").Text, [Is].EqualTo(member))
            Assert.That(Ctl(f, "coin_num").Text, [Is].EqualTo("5"))
            Dim list = CType(Ctl(f, "cardlist"), ComboBox)
            ' Entries in the card list read card & "-" & memberno, so the seeded card is found by
            ' that exact text.
            list.SelectedIndex = list.Items.IndexOf(card & "-10R" & u & "000")
            Assert.That(Ctl(f, "Coins").Text, [Is].EqualTo("30"))
            Dialogs.Start()
            Click(f, "Button10")
            Assert.That(Dialogs.Seen, Has.Exactly(1).Items.And.Some.Contains("""status"":""OK"""))
            Dim m = ServerData()("members")(0)
            ' The card's balance is added on the server: 5 + 30 = 35 coins and 0 + 12 = 12
            ' tickets.
            Assert.That({CInt(m("coin_num")), CInt(m("ticket_num"))}, [Is].EqualTo({35, 12}))
            ' Locally the card ends with ban "*", 0 credits and 0 tickets, which concatenates to
            ' "*0/0".
            Assert.That(Scalar("PCOIN", "select concat(ban,newcredit,'/',newticket) from cardno where card_no=?", card), [Is].EqualTo("*0/0"))
            ' The refill log row must concatenate to this exact string, with ticket 12 and the
            ' member id as user after the slash.
            Assert.That(Scalar("PCOIN", "select concat(kindno,promono,money,'/',ticket,user) from refillcoins where card_no=?", card), [Is].EqualTo("HC0330/12" & member))
        Finally
            Dialogs.Stop()
            f.Close()
            ' The string 'NULL' is what gets restored, not an SQL null.
            Mdb("update comports set rfport='NULL'")
        End Try
    End Sub

    <Test> Public Sub UrlsmallRefusesWithoutAKindAndShowsTheServersErrorForAnUnknownMember()
        File.WriteAllText(ServerFile, "{""members"":[]}")
        Dim f = Open("Front123ToolStripMenuItem", "urlsmall")
        Try
            Dialogs.Start()
            Click(f, "Button10")
            ' With no kind chosen, the form shows exactly one dialog and makes no lookup.
            Assert.That(Dialogs.Seen, [Is].EqualTo({"Error: 未選擇作業"}))
            Click(f, "Button3")
            Ctl(f, "qrcodeno").Text = "QRNOBODY0123456789"
            PressEnter(Ctl(f, "qrcodeno"))
            ' An unknown code leaves member_id empty and shows the server's message in Msg.
            Assert.That({Ctl(f, "Msg").Text, Ctl(f, "member_id").Text}, [Is].EqualTo({"查無此會員", ""}))
        Finally
            Dialogs.Stop()
            f.Close()
        End Try
    End Sub

    <Test> Public Sub BonusonlineDownloadsYesterdaysBonusTicketsOfThisBranch()
        Dim u = Uid(), day = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
        ' Two records from yesterday, one with code 001 and one with code 002. Only code 001
        ' matches branch 001, so one download is expected.
        File.WriteAllText(ServerFile, "{""records"":[" &
            "{""mode"":""26"",""code"":""001"",""created_time"":""" & day & " 10:11:12"",""num"":7,""machine_code"":""M" & u & """,""member_id"":""B" & u & """,""name"":""推幣機""}," &
            "{""mode"":""26"",""code"":""002"",""created_time"":""" & day & " 10:11:13"",""num"":5,""machine_code"":""N" & u & """,""member_id"":""B" & u & """,""name"":""other""}]}")
        Dim f = Open("Front072ToolStripMenuItem", "bonusonline")
        Try
            Dialogs.Start()
            ' This uses the form's default date range, which the test expects to cover yesterday.
            Click(f, "Button1")
            Assert.That(Dialogs.Seen, Has.Some.Contains("應下載: 1"))
            ' The stored row keeps the record's time, its num as the ticket count, the machine
            ' code and name, and the mark B.
            Assert.That(Scalar("PCOIN", "select concat(vtime,'/',ticket,'/',machno,'/',machine,'/',mark) from bonusonline where memberid=?", "B" & u), [Is].EqualTo(day & " 10:11:12/7/M" & u & "/推幣機/B"))
            Assert.That(CType(Ctl(f, "Grid1"), DataGridView).Rows.Count, [Is].EqualTo(1))
        Finally
            Dialogs.Stop()
            f.Close()
        End Try
    End Sub

    <Test> Public Sub BonusonlineRefusesDaysBeforeDecember2025AndToday()
        File.WriteAllText(ServerFile, "{}")
        Dim f = Open("Front072ToolStripMenuItem", "bonusonline")
        Try
            Dialogs.Start()
            ' The begin date is set to 2025-11-30, one day before the earliest date allowed.
            Ctl(f, "byy").Text = "2025" : Ctl(f, "bmm").Text = "11" : Ctl(f, "bdd").Text = "30"
            Click(f, "Button1")
            Assert.That(Dialogs.Seen, [Is].EqualTo({"error: 限2025-12-01之後日期"}))
            ' Begin and end are both set to today; the month and day are not zero-padded, so March
            ' stays "3".
            For Each box In {"byy", "eyy"} : Ctl(f, box).Text = Date.Today.Year.ToString() : Next
            For Each box In {"bmm", "emm"} : Ctl(f, box).Text = Date.Today.Month.ToString() : Next
            For Each box In {"bdd", "edd"} : Ctl(f, box).Text = Date.Today.Day.ToString() : Next
            Click(f, "Button1")
            Assert.That(Dialogs.Seen, Has.Some.EqualTo("error: 當日無法下載"))
            ' The server file was "{}" and gains a requests key only when it is called, so null
            ' shows neither refusal reached the server.
            Assert.That(ServerData()("requests"), [Is].Null)
        Finally
            Dialogs.Stop()
            f.Close()
        End Try
    End Sub

    <Test> Public Sub EateronlineDownloadsTodaysSelfServiceAndMode20Records()
        ' A time is built from the last digit of Uid, so u "456789" gives today's date plus "
        ' 09:09:00".
        Dim u = Uid(), now = Today10() & " 09:0" & u.Substring(5) & ":00"
        File.WriteAllText(ServerFile, "{""records"":[" &
            "{""mode"":""sr"",""code"":""001"",""created_time"":""" & now & """,""num"":40,""machine_code"":""S" & u & """,""member_id"":""E" & u & """,""name"":""x""}," &
            "{""mode"":""20"",""code"":""001"",""created_time"":""" & now & """,""num"":15,""machine_code"":""T" & u & """,""member_id"":""F" & u & """,""name"":""彩票機""}]}")
        Dim f = Open("Front073ToolStripMenuItem", "eateronline")
        Try
            Dialogs.Start()
            Click(f, "Button1")
            Assert.That(Dialogs.Seen, Has.Some.Contains("應下載: 2"))
            Assert.That(Dialogs.Seen, Has.Some.Contains("下載數:2 "))
            ' The sr record is stored under the form's own machine name instead of the record's
            ' name "x", with an empty cardkind.
            Assert.That(Scalar("PCOIN", "select concat(ticket,'/',machine,'/',cardkind) from eateronline where memberid=?", "E" & u), [Is].EqualTo("40/雲自助裁票/"))
            ' The mode 20 record keeps its name and is stored with cardkind B.
            Assert.That(Scalar("PCOIN", "select concat(ticket,'/',machine,'/',cardkind) from eateronline where memberid=?", "F" & u), [Is].EqualTo("15/彩票機/B"))
        Finally
            Dialogs.Stop()
            f.Close()
        End Try
    End Sub

    <Test> Public Sub EaterF1ReadsTheTicketCountAndF8PrintsTheVoucher()
        ' The PDF count and today's tickout sum are taken before the run; & "" with Val turns a
        ' null sum into 0.
        Dim pdfs = Directory.GetFiles("/tmp/alderix/pdf", "*.pdf").Length
        Dim before = CInt(Val(Scalar("WINGIFT", "select sum(tickout) from teater where date=? and logbrano='001'", Today10()) & ""))
        Mdb("update comports set ticka=4")
        ' The eater reads its ticket count from this file, and reading it must reset the file to
        ' 0.
        File.WriteAllText("/tmp/alderix/eater1.count", "37" & vbLf)
        Dim f = Open("Front01ToolStripMenuItem", "eater")
        ' Without this guard, a scan that finds no tickets would keep the test waiting
        ' indefinitely.
        Dim guard = StopAfter(f, 20000)
        Try
            Click(f, "f1button")
            Assert.That({Ctl(f, "vticket").Text, Ctl(f, "eaterno").Text}, [Is].EqualTo({"37", "1"}))
            Assert.That(CInt(Val(File.ReadAllText("/tmp/alderix/eater1.count"))), [Is].EqualTo(0))
            ' A new count of 5 is written so that f8 can be checked both to book the earlier 37
            ' and to re-read the count.
            File.WriteAllText("/tmp/alderix/eater1.count", "5" & vbLf)
            Dialogs.Start()
            Click(f, "f8button")
            Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
            Assert.That(Ctl(f, "vticket").Text, [Is].EqualTo("5"))
            ' f8 books the 37 tickets read by f1 into teater, so today's sum grows by exactly 37.
            Assert.That(CInt(Scalar("WINGIFT", "select sum(tickout) from teater where date=? and logbrano='001'", Today10())), [Is].EqualTo(before + 37))
            ' The voucher row's paperno ends in the zero-padded count 00037.
            Assert.That(CInt(Scalar("WINGIFT", "select count(*) from paperout where paperno like ? and outdate=?", "%00037", Today10())), [Is].EqualTo(1))
            ' The PDF printer may create the file before writing to it, so only non-empty PDFs
            ' beyond the starting count are counted.
            Assert.That(WaitUntil(Function() Directory.GetFiles("/tmp/alderix/pdf", "*.pdf").Count(Function(p) New FileInfo(p).Length > 0) > pdfs, 30000), [Is].True)
        Finally
            guard.Stop()
            Dialogs.Stop()
            ' The eater is left through its escape button before closing, and ticka is set back to
            ' 0.
            Click(f, "escbutton")
            f.Close()
            Mdb("update comports set ticka=0")
        End Try
    End Sub

    <Test> Public Sub AreaCLoginConvertsItsCaptionsToSimplifiedChinese()
        Session.Menu()
        ' The area is switched to C before a new userlogin is built, so its load code sees it.
        Exec("WINGIFT", "update system set area='C'")
        Dim login As New ALDERIX.userlogin
        Try
            login.Show()
            Application.DoEvents()
            Assert.That(Ctl(login, "area_code").Text, [Is].EqualTo("C"))
            ' Each caption must equal the exact expected converted text.
            Assert.That({Ctl(login, "OK").Text, Ctl(login, "PasswordLabel").Text, Ctl(login, "UsernameLabel").Text, Ctl(login, "GroupBox1").Text},
                        [Is].EqualTo({"确定", "密码", "使用者代号", "系统资讯"}))
        Finally
            login.Hide()
            ' Area T is restored even if an assertion fails, so later login tests see the default
            ' captions.
            Exec("WINGIFT", "update system set area='T'")
        End Try
    End Sub
End Class
