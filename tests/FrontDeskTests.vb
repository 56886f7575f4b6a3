Imports System.Reflection

' The front-desk screens' jobs that run without a member card: ticket desk, gift counter,
' members, front lists and uploads.
Public Class FrontDeskTests

    Private Shared Function Login() As Form
        Menu()
        Return AppForm("userlogin")
    End Function

    Private Shared Function Filled(g As DataGridView, col As Integer) As List(Of String)
        Return Column(g, col).Where(Function(v) v <> "").ToList()
    End Function

    Private Shared ReadOnly Today10 As String = Format(Today, "yyyy-MM-dd")

    ' fgift: Load lists this booth's gifts with stock; Button2 finds by code prefix, all stock.
    <Test> Public Sub FgiftListsBoothGiftsAndSearchesByCode()
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,talking,stock) values ('FGT01','Bear','001',?,5,5),('FGT02','Cat','001',?,0,0)", Booth(), Booth())
        Dim f = Open("Front082ToolStripMenuItem", "fgift")
        Dim g = Grid(f, "Grid1")
        Assert.That(Column(g, 0), Has.Member("FGT01").And.No.Member("FGT02"))
        CType(Ctl(f, "stockok"), CheckBox).Checked = False
        AnswerInput("FGT0")
        Click(f, "Button2")
        Assert.That(Column(g, 0), [Is].EqualTo({"FGT01", "FGT02"}))
        Assert.That(g.Rows(0).Cells(1).Value, [Is].EqualTo("Bear"))
        f.Close()
    End Sub

    ' vmachine: Load lists gifts in machines with stock; Button2 by gift, Button1 by machine.
    <Test> Public Sub VmachineListsAndSearchesByGiftAndMachine()
        Exec("WINGIFT", "insert into vmachine (machno,machine,giftno,gift,logbrano,talking) values ('VM1','Claw','VGT01','Duck','001',3),('VM2','Pusher','VGT02','Frog','001',0)")
        Dim f = Open("Fron083ToolStripMenuItem", "vmachine")
        Dim g = Grid(f, "Grid1")
        Assert.That(Column(g, 2), Has.Member("VGT01").And.No.Member("VGT02"))
        AnswerInput("VGT02")
        Click(f, "Button2")
        Assert.That(Column(g, 0), [Is].EqualTo({"VM2"}))
        AnswerInput("VM1")
        Click(f, "Button1")
        Assert.That(Column(g, 3), [Is].EqualTo({"Duck"}))
        f.Close()
    End Sub

    ' seeksmall: the cards bound to a mini-program id at this branch, with their last use and totals; a locked card adds nothing.
    <Test> Public Sub SeeksmallListsBoundCardsAndTotals()
        Exec("PCOIN", "insert into cardno (giftcard_no,card_no,memberno,lastbrano,lastdate,lasttime,newcredit,newbonus,newticket,ban) values " &
             "('SMQ1','C1','M1','001',?,'10:00:00',100,20,7,''),('SMQ1','C2','M2','001',?,'11:00:00',50,0,3,'*'),('SMQ1','C3','M3','002',?,'12:00:00',9,9,9,'')", Today10, Today10, Today10)
        Dim f = Open("Front124ToolStripMenuItem", "seeksmall")
        Ctl(f, "memberid").Text = "SMQ1"
        Click(f, "Button1")
        Dim g = Grid(f, "cardlist")
        Assert.That(Column(g, 0), [Is].EqualTo({Today10 & " 10:00:00", Today10 & " 11:00:00"}))
        Assert.That(Column(g, 2), [Is].EqualTo({"C1", "C2"}))
        Assert.That(Column(g, 5), [Is].EqualTo({"", "鎖卡"}))
        Assert.That(Ctl(f, "credit").Text, [Is].EqualTo("120"))
        Assert.That(Ctl(f, "Ticket").Text, [Is].EqualTo("7"))
        f.Close()
    End Sub

    ' transmach: posting adds unposted e-tickets to bonusout, self-save tickets of known machines to
    ' tickout, then stamps the machine numbers.
    <Test> Public Sub TransmachPostsETicketsAndSaveTickets()
        Dim day = "2020-03-04"
        ' TMX9 has no machcurr row yet, and the 9 tickets of TMX1 were stamped A00 before.
        Exec("PCOIN", "insert into eleticket (vdate,qty,mach_no,machno) values (?,30,'TMX1',''),(?,12,'TMX1',''),(?,5,'TMX9',''),(?,9,'TMX1','A00')", day, day, day, day)
        Exec("PCOIN", "insert into saveticket (vdate,qty,mach_no,machno) values (?,8,'TMX1','')", day)
        Exec("PCOIN", "insert into machcurr (mach_no,machno,machser,machine) values ('TMX1','A01','1','Claw')")
        Dim f = Open("Front074ToolStripMenuItem", "transmach")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select bonusout from teater where date=? and logbrano='001'", day), [Is].EqualTo(42))
        Assert.That(Scalar("WINGIFT", "select tickout from teater where date=? and logbrano='001'", day), [Is].EqualTo(8))
        Assert.That(Scalar("PCOIN", "select count(*) from eleticket where mach_no='TMX1' and machno='A01'"), [Is].EqualTo(2))
        If f.Visible Then f.Close()
    End Sub

    ' transmach month rebuild: zero tickout, then add the month's T-card eater rows.
    <Test> Public Sub TransmachRebuildsMonthTickout()
        Exec("WINGIFT", "insert into teater (date,logbrano,tickout) values ('2019-07-02','001',99)")
        Exec("WINGIFT", "insert into cardmember (date,cardkind,cardno,extick) values ('2019-07-02','T','TC1',15)")
        Dim f = Open("Front074ToolStripMenuItem", "transmach")
        Ctl(f, "EYY").Text = "2019"
        Ctl(f, "EMM").Text = "7"
        Dialogs.Start()
        Click(f, "Button6")
        Assert.That(Scalar("WINGIFT", "select tickout from teater where date='2019-07-02'"), [Is].EqualTo(0))
        Click(f, "Button4")
        Dialogs.Stop()
        Assert.That(Ctl(f, "eatertick").Text, [Is].EqualTo("15"))
        Assert.That(Scalar("WINGIFT", "select tickout from teater where date='2019-07-02'"), [Is].EqualTo(15))
        f.Close()
    End Sub

    ' The ticket-desk and gift-counter menu items open the screen of the area and POS setting.
    <Test> Public Sub MenuOpensTheDeskOfTheAreaAndPosSetting()
        Dim lg = Login()
        Dim area = Field(lg, "Area_Loca"), pos = Field(lg, "Pos_ready")
        Dialogs.Start()
        Try
            For Each c In {New With {.Area = "T", .Pos = 1, .Eater = "eater", .Exchange = "posexchange"},
                           New With {.Area = "C", .Pos = 0, .Eater = "csoeater", .Exchange = "csoexchange"},
                           New With {.Area = "C", .Pos = 1, .Eater = "csoposeater", .Exchange = "csoposexchange"}}
                CallByName(lg, "Area_Loca", CallType.Let, c.Area)
                CallByName(lg, "Pos_ready", CallType.Let, c.Pos)
                Dim eat = Open("Front01ToolStripMenuItem", c.Eater)
                Assert.That(IsOpen(c.Eater), [Is].True, c.Eater)
                eat.Hide()
                Dim ex = Open("Front02ToolStripMenuItem", c.Exchange)
                Assert.That(IsOpen(c.Exchange), [Is].True, c.Exchange)
                ex.Hide()
            Next
        Finally
            CallByName(lg, "Area_Loca", CallType.Let, area)
            CallByName(lg, "Pos_ready", CallType.Let, pos)
            Dialogs.Stop()
        End Try
    End Sub
    ' eateronline: the import posts unposted records to the day's tickout (bonus kind to bonusout)
    ' and marks them; the query lists the range with its total.
    <Test> Public Sub EateronlineImportsAndListsRecords()
        Login()
        Exec("PCOIN", "insert into eateronline (vtime,memberid,machno,machine,ticket,cardkind,mark) values ('2020-05-06 10:00:00','EM1','','Eat',25,'',''),('2020-05-06 11:00:00','EM2','','Eat',5,'B','')")
        Dim f = Open("Front073ToolStripMenuItem", "eateronline")
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("匯入完成"))
        Assert.That(Scalar("WINGIFT", "select concat(tickout,'/',bonusout) from teater where date='2020-05-06' and logbrano='001'"), [Is].EqualTo("25/5"))
        Assert.That(Scalar("PCOIN", "select group_concat(machno order by memberid) from eateronline where memberid in ('EM1','EM2')"), [Is].EqualTo("T3,B3"))
        For Each n In {"byy", "eyy"} : Ctl(f, n).Text = "2020" : Next
        For Each n In {"bmm", "emm"} : Ctl(f, n).Text = "5" : Next
        For Each n In {"bdd", "edd"} : Ctl(f, n).Text = "6" : Next
        Click(f, "Button3")
        Assert.That(Column(Grid(f, "Grid1"), 3), [Is].EqualTo({"EM1", "EM2"}))
        Assert.That(Ctl(f, "Label6").Text, [Is].EqualTo("30"))
        f.Close()
    End Sub

    ' bonusonline: the query lists the downloaded records of the range; delete (supervisor,
    ' confirmed) removes them and takes their tickets back out of the day's bonusout.
    <Test> Public Sub BonusonlineListsAndDeletesDownloadedRecords()
        Login()
        Exec("PCOIN", "insert into bonusonline (vtime,memberid,machno,machine,ticket,mark) values ('2020-06-07 09:00:00','BM1','BX1','Claw',12,'B')")
        Exec("WINGIFT", "insert into teater (date,logbrano,bonusout) values ('2020-06-07','001',20)")
        Dim f = Open("Front072ToolStripMenuItem", "bonusonline")
        For Each n In {"byy", "eyy"} : Ctl(f, n).Text = "2020" : Next
        For Each n In {"bmm", "emm"} : Ctl(f, n).Text = "6" : Next
        For Each n In {"bdd", "edd"} : Ctl(f, n).Text = "7" : Next
        Click(f, "Button3")
        Assert.That(Column(Grid(f, "Grid1"), 4), [Is].EqualTo({"BM1"}))
        Assert.That(Ctl(f, "Label6").Text, [Is].EqualTo("12"))
        Dialogs.Start(DialogResult.No)
        Click(f, "Button4")
        Assert.That(Scalar("PCOIN", "select count(*) from bonusonline where memberid='BM1'"), [Is].EqualTo(1))
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button4")
        Dialogs.Stop()
        Assert.That(Scalar("PCOIN", "select count(*) from bonusonline where memberid='BM1'"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select bonusout from teater where date='2020-06-07' and logbrano='001'"), [Is].EqualTo(8))
        f.Close()
    End Sub

    ' uploadtrade: new local cards of this store go up to the central VIPCARD and are marked sent; of the members,
    ' only one changed since its upload goes to the central server; 重新下載黑名單 stores a banned card's dates as dates.
    <Test> Public Sub UploadtradeSendsNewCardsToCentral()
        Login()
        Exec("PCOIN", "insert into cardno (storeno,cardno,memberno,cardkind,mark,issuedate,lastdate,newticket) values (26104,9101,'UT1','T','',?,?,44)", Today10, Today10)
        Exec("PCOIN", "insert into cardno (card_no,member_no,memberno,cardkind,lastbrano,issuedate,lastdate,lasttime,uptime) values ('UTC1','UTA1','UTM1','C','001','2024-01-02',?,'09:00',?),('UTC2','UTA2','UTM2','C','001','2024-01-02',?,'11:00',?)", Today10, Today10 & " 10:00:00", Today10, Today10 & " 10:00:00")
        Exec("VIPCARD", "insert into cardno (storeno,cardno,memberno,cardkind,ban,issuedate,lastdate) values (26104,9102,'UTB','C','*','2024-01-02','2024-03-04')")
        IO.File.WriteAllText(ServerFile, "{}")
        Dim f = Open("Front10ToolStripMenuItem", "uploadtrade")
        CType(Ctl(f, "CheckBox1"), CheckBox).Checked = True
        CType(Ctl(f, "newtrade"), CheckBox).Checked = False
        Dialogs.Start()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Scalar("VIPCARD", "select newticket from cardno where cardno=9101 and storeno='26104'"), [Is].EqualTo(44))
        Assert.That(Scalar("PCOIN", "select mark from cardno where cardno=9101"), [Is].EqualTo("*"))
        Assert.That(IO.File.ReadAllText(ServerFile), Does.Contain("UTC2"))
        Assert.That(IO.File.ReadAllText(ServerFile), Does.Not.Contain("UTC1"))
        Assert.That(Scalar("PCOIN", "select issuedate from cardno where cardno=9102"), [Is].EqualTo(#1/2/2024#))
        Assert.That(Scalar("PCOIN", "select lastdate from cardno where cardno=9102"), [Is].EqualTo(#3/4/2024#))
        Assert.That(Dialogs.Seen, Has.None.StartsWith("error"))
        Assert.That(IsOpen("uploadtrade"), [Is].False)
    End Sub

    ' printbarcode: today's arrivals on open; prefix, exact and restock-day finds; label count edit; row removal.
    <Test> Public Sub PrintbarcodeFindsGiftsEditsCountAndRemovesRows()
        Login()
        Exec("WINGIFT", "insert into mgift (date,giftno,gift,memo,unit,untick,talking,logbrano) values (?,'PBT01','Kite','m','pc',30,4,'001'),('2020-01-02','PBT02','Ball','m','pc',20,6,'001')", Today10)
        Exec("WINGIFT", "insert into restock (date,giftno,gift,qty,logbrano,ban) values ('2020-02-03','PBT02','Ball',9,'001','1')")
        Dim f = Open("Front06ToolStripMenuItem", "printbarcode")
        Dim g = Grid(f, "Grid1")
        Assert.That(Column(g, 1), Has.Member("PBT01").And.No.Member("PBT02"))
        AnswerInput("PBT")
        Click(f, "Button2")
        Assert.That(Column(g, 1), [Is].EqualTo({"PBT01", "PBT02"}))
        AnswerInput("PBT02")
        Click(f, "Button8")
        Assert.That(Column(g, 1), [Is].EqualTo({"PBT02", "PBT01", "PBT02"}))
        g.CurrentCell = g.Rows(0).Cells(7)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {EventArgs.Empty})
        Enter(Ctl(f, "TextBox1"), "3")
        Assert.That(g.Rows(0).Cells(7).Value, [Is].EqualTo("3"))
        Click(f, "Button7")
        Assert.That(Column(g, 1), [Is].EqualTo({"PBT01", "PBT02"}))
        Ctl(f, "yy").Text = "2020" : Ctl(f, "mm").Text = "2" : Ctl(f, "dd").Text = "3" : Ctl(f, "compno").Text = ""
        Click(f, "Button3")
        Assert.That(Column(g, 1), [Is].EqualTo({"PBT02"}))
        Assert.That(g.Rows(0).Cells(7).Value, [Is].EqualTo(9))
        f.Close()
    End Sub
    ' Gift counter, each variant: gifts by code and by barcode, line delete, then paying with a paper
    ' voucher and confirming writes the booth stock, the day's ticket totals and the month's paybox.
    <TestCase("T", 0, "exchange", "A")>
    <TestCase("T", 1, "posexchange", "B")>
    <TestCase("C", 0, "csoexchange", "C")>
    <TestCase("C", 1, "csoposexchange", "D")>
    Public Sub ExchangePaysGiftsWithPaperVoucher(area As String, pos As Integer, form As String, k As String)
        Dim gift = "EXG" & k & "0001", other = "EXG" & k & "0002"
        Exec("WINGIFT", "insert into mgift (giftno,gift,natcode,untick,sectick,unpri,logbrano) values (?,'Robot','',30,'30',10,'001'),(?,'Yoyo','',20,'20',5,'001')", gift, other)
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,talking,stock,fstock,untick,unpri) values (?,'Robot','001',?,5,5,5,30,10),(?,'Yoyo','001',?,5,5,5,20,5)", gift, Booth(), other, Booth())
        Dim paper = Format(Now, "yyMMdd") & "10000" & Asc(k) Mod 10 & "00040"
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind,mark) values (?,?,'T','')", paper, Today10)
        Dim tickin0 = CInt(If(Scalar("WINGIFT", "select tickin from teater where date=? and logbrano='001'", Today10), 0))
        ' The month's paybox has the desk's row (ban '') and a QR-code row (ban '*'): only the first takes the exchange.
        Dim ym = Format(Today, "yyyy-MM")
        For Each ban In {"", "*"}
            If CInt(Scalar("WINGIFT", "select count(*) from paybox where ban=? and brano='001' and date=? and logbrano='001'", ban, ym)) = 0 Then
                Exec("WINGIFT", "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values ('001',?,'001','B',0,0,?)", ym, ban)
            End If
        Next
        Dim star0 = Scalar("WINGIFT", "select ticket from paybox where ban='*' and brano='001' and date=? and logbrano='001'", ym)
        Dim f = OpenDesk("Front02ToolStripMenuItem", form, area, pos)
        Dialogs.Start()
        Click(f, "Button2")
        Enter(Ctl(f, "exbarcode"), gift)
        Enter(Ctl(f, "exbarcode"), other)
        Dim g = Grid(f, "Grid1")
        Assert.That(Filled(g, 0), [Is].EqualTo({other, gift}))
        Assert.That(Ctl(f, "exticket").Text, [Is].EqualTo("50"))
        Click(f, "Button1")
        Assert.That(Filled(g, 0), [Is].EqualTo({gift}))
        Assert.That(Ctl(f, "exticket").Text, [Is].EqualTo("30"))
        Click(f, "Button7")
        Enter(Ctl(f, "paperno"), paper)
        Assert.That(Filled(Grid(f, "Grid2"), 0), [Is].EqualTo({paper}))
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("40"))
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", paper), [Is].EqualTo("*"))
        Click(f, "Button12")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select talking from fgift where giftno=?", gift), [Is].EqualTo(4), String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("WINGIFT", "select beuse from daylist where giftno=?", gift), [Is].EqualTo(1))
        Assert.That(Scalar("WINGIFT", "select tickin from teater where date=? and logbrano='001'", Today10), [Is].EqualTo(tickin0 + 30))
        Assert.That(Scalar("WINGIFT", "select ticket from paybox where ban='*' and brano='001' and date=? and logbrano='001'", ym), [Is].EqualTo(star0))
        Assert.That(Filled(g, 0), [Is].Empty)
        f.Hide()
    End Sub

    ' Gift counter rules: a shelf barcode finds the gift; no more than the booth holds; a used or misread voucher is refused; no
    ' confirm without vouchers; cancel gives the vouchers back.
    <Test> Public Sub ExchangeRefusesShortStockUsedVouchersAndEmptyPayment()
        Exec("WINGIFT", "insert into mgift (giftno,gift,natcode,untick,sectick,unpri,logbrano) values ('EXR00001','Top','4710000000099',10,'10',1,'001')")
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,talking,stock) values ('EXR00001','Top','001',?,1,1)", Booth())
        Dim used = Format(Now, "yyMMdd") & "20000100010", fresh = Format(Now, "yyMMdd") & "20000200010"
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind,mark) values (?,?,'T','*'),(?,?,'T','')", used, Today10, fresh, Today10)
        Dim f = OpenDesk("Front02ToolStripMenuItem", "exchange", "T", 0)
        Dialogs.Start()
        Click(f, "Button2")
        Enter(Ctl(f, "exbarcode"), "4710000000099")
        Enter(Ctl(f, "exbarcode"), "EXR00001")
        Assert.That(Filled(Grid(f, "Grid1"), 0), [Is].EqualTo({"EXR00001"}))
        Assert.That(Dialogs.Seen, Has.Some.Contains("2"))
        Click(f, "Button7")
        Dialogs.Seen.Clear()
        Click(f, "Button12")
        Assert.That(Dialogs.Seen, Has.Some.Contains("兌換券未輸入"))
        Enter(Ctl(f, "paperno"), "123")
        Enter(Ctl(f, "paperno"), used)
        Assert.That(Filled(Grid(f, "Grid2"), 0), [Is].Empty)
        Enter(Ctl(f, "paperno"), fresh)
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", fresh), [Is].EqualTo("*"))
        Click(f, "Button11")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", fresh), [Is].EqualTo(""))
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("0"))
        Click(f, "Button2")
        f.Hide()
    End Sub

    ' Ticket desk, each variant: a machine code is looked up (an unknown one is refused) and Esc clears.
    <TestCase("T", 0, "eater")>
    <TestCase("C", 0, "csoeater")>
    <TestCase("C", 1, "csoposeater")>
    Public Sub EaterLooksUpMachineCodeAndClears(area As String, pos As Integer, form As String)
        Exec("WINGIFT", "insert into machine (machno,machine,logbrano) values (?,'Dragon Claw','001')", "E" & form.Length)
        Dim f = OpenDesk("Front01ToolStripMenuItem", form, area, pos)
        Dialogs.Start()
        Click(f, "escbutton")
        Dim m = CType(Ctl(f, "machno"), TextBox)
        Enter(m, "ZZ9")
        Assert.That(Dialogs.Seen, Has.Count.EqualTo(1))
        Assert.That(Ctl(f, "machine").Text, [Is].Empty)
        Enter(m, "E" & form.Length)
        Dialogs.Stop()
        Assert.That(Ctl(f, "machine").Text, [Is].EqualTo("Dragon Claw"))
        Assert.That(CType(Ctl(f, "vticket"), TextBox).ReadOnly, [Is].False)
        Click(f, "escbutton")
        Assert.That(CType(Ctl(f, "vticket"), TextBox).ReadOnly, [Is].True)
        f.Hide()
    End Sub
    ' papercard: vouchers are scanned in (a misread or used one is refused), a line is taken out
    ' and cancel gives the rest back; confirm then waits for the member card.
    <Test> Public Sub PapercardScansVouchersDeletesAndCancels()
        Login()
        Dim p1 = Format(Now, "yyMMdd") & "30000100025", p2 = Format(Now, "yyMMdd") & "30000200015", usedP = Format(Now, "yyMMdd") & "30000300005"
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind,mark) values (?,?,'T',''),(?,?,'B',''),(?,?,'T','*')", p1, Today10, p2, Today10, usedP, Today10)
        Dim f = Open("Front03ToolStripMenuItem", "papercard")
        Dialogs.Start()
        Click(f, "Button11")
        Dim box = Ctl(f, "paperno")
        Enter(box, "12345")
        Enter(box, p1)
        Enter(box, p2)
        Enter(box, usedP)
        Assert.That(Filled(Grid(f, "Grid2"), 0), [Is].EqualTo({p2, p1}))
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("40"))
        Assert.That(Dialogs.Seen, Has.Count.EqualTo(1))
        Click(f, "Button10")
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", p2), [Is].EqualTo(""))
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("25"))
        Click(f, "Button12")
        Assert.That(Ctl(f, "InsrtMSG").Visible, [Is].True)
        Click(f, "Button11")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", p1), [Is].EqualTo(""))
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("0"))
        f.Hide()
    End Sub

    ' papercard: a B voucher scanned in and taken out again (Button10) comes off the B counter as it comes off the total.
    <Test> Public Sub PapercardUndoTakesTheVoucherOffItsKindCounter()
        Login()
        Dim p = Format(Now, "yyMMdd") & "30000400035"
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind,mark) values (?,?,'B','')", p, Today10)
        Dim f = Open("Front03ToolStripMenuItem", "papercard")
        Dialogs.Start()
        Click(f, "Button11")
        Dim b0 = CInt(CardTests.Priv(f, "Bpaperin"))
        Enter(Ctl(f, "paperno"), p)
        Assert.That(CardTests.Priv(f, "Bpaperin"), [Is].EqualTo(b0 + 35), String.Join(" | ", Dialogs.Seen))
        Click(f, "Button10")
        Dialogs.Stop()
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("0"))
        Assert.That(CardTests.Priv(f, "Bpaperin"), [Is].EqualTo(b0))
        f.Hide()
    End Sub

    ' rfeditmember: a member is found by phone, ID number or name (with its issue and reissue dates), and a
    ' double-click on the list opens the member; an unknown phone is reported.
    <Test> Public Sub RfeditmemberFindsMemberByPhoneIdAndName()
        Login()
        Exec("VIPCARD", "insert into member (memberno,fullname,tel,certificateno,date,birthday,nickname,storeno,cardno,reisuetime) values ('RFM000012345','Lin Test','0911222333','A123456789',?,'1990-01-02','Lin',26104,12345,'2025-03-04')", Today10)
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        Ctl(f, "ltel").Text = "0900000000"
        Click(f, "Button4")
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無此電話"))
        Ctl(f, "ltel").Text = "0911222333"
        Click(f, "Button4")
        Dim g = Grid(f, "Grid1")
        Dim dates = Function() Column(g, 4).Concat(Column(g, 5))
        Assert.That(Column(g, 0), [Is].EqualTo({"RFM000012345"}))
        Assert.That(dates(), [Is].EqualTo({Today10, "2025-03-04"}))
        Ctl(f, "id").Text = "A123456789"
        Click(f, "Button6")
        Assert.That(Column(g, 1), [Is].EqualTo({"Lin Test"}))
        Assert.That(dates(), [Is].EqualTo({Today10, "2025-03-04"}))
        Ctl(f, "fullname").Text = "Lin Test"
        Click(f, "Button5")
        Assert.That(Column(g, 3), [Is].EqualTo({"0911222333"}))
        Assert.That(dates(), [Is].EqualTo({Today10, "2025-03-04"}))
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {EventArgs.Empty})
        Application.DoEvents()
        Dialogs.Stop()
        Assert.That(Ctl(f, "memberno").Text, [Is].EqualTo("RFM000012345"))
        Assert.That(Ctl(f, "nickname").Text, [Is].EqualTo("Lin"))
        Assert.That(Ctl(f, "id").Text, [Is].EqualTo("A123456789"))
        f.Hide()
    End Sub
    ' memberpromo / pospromo, opened from their gift counter: the active promotions become buttons
    ' (a stopped one stays blank); a button shows its terms and cancel clears them.
    <TestCase("T", 0, "exchange", "memberpromo")>
    <TestCase("T", 1, "posexchange", "pospromo")>
    Public Sub PromoScreenListsActivePromotions(area As String, pos As Integer, desk As String, form As String)
        Exec("WINGIFT", "delete from promoset")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,ticketqty,times,peridok) values ('B','A','PB1','Birthday Gift',1,50,1,0),('P','A','PP1','Old Promo',0,10,1,0)")
        Dim d = OpenDesk("Front02ToolStripMenuItem", desk, area, pos)
        Click(d, "Button13")
        Dim f = AppForm(form)
        Assert.That(f.Visible, [Is].True)
        Dim buttons = f.Controls.OfType(Of Button)().Where(Function(b) b.Name = "").ToList()
        Assert.That(buttons, Has.Count.EqualTo(45))
        Dim promo = buttons.Single(Function(b) b.Text = "Birthday Gift")
        Assert.That(promo.Enabled, [Is].True)
        Assert.That(buttons.Where(Function(b) b.Enabled).Count(), [Is].EqualTo(1))
        promo.PerformClick()
        Assert.That(Ctl(f, "promono").Text, [Is].EqualTo("PB1"))
        Assert.That(Ctl(f, "TicketQTY").Text, [Is].EqualTo("50"))
        Click(f, "Button1")
        Assert.That(Ctl(f, "promono").Text, [Is].Empty)
        f.Hide()
        d.Hide()
    End Sub

    ' memberpromo / pospromo: an in-store (C) button whose row is not keyed by its slot letter finds no promotion; a Yes to
    ' redeeming it records nothing.
    <TestCase(0, "exchange", "memberpromo")>
    <TestCase(1, "posexchange", "pospromo")>
    Public Sub PromoInStoreButtonWithoutItsRowRecordsNothing(pos As Integer, desk As String, form As String)
        Exec("WINGIFT", "delete from promoset where ban='C'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,coinqty) values ('C','Z','CZ1','Shop Gift',1,3)")
        AppForm(form).Close()
        Dim d = OpenDesk("Front02ToolStripMenuItem", desk, "T", pos)
        Click(d, "Button13")
        Dim f = AppForm(form)
        Dim before = Scalar("PCOIN", "select count(*) from mempromo where promono=''")
        Dialogs.Start(DialogResult.Yes)
        f.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Shop Gift").PerformClick()
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.None.Contains("完成兌換"))
        Assert.That(Scalar("PCOIN", "select count(*) from mempromo where promono=''"), [Is].EqualTo(before))
        f.Close()
        d.Hide()
    End Sub

    ' combocard / csocombocard, opened from their gift counter: cancel readies it, merging waits for a card, cancel
    ' stops it, and leaving the screen while it waits asks first.
    <TestCase("T", 0, "exchange", "combocard")>
    <TestCase("C", 0, "csoexchange", "csocombocard")>
    Public Sub CombocardWaitsForCardAndCancels(area As String, pos As Integer, desk As String, form As String)
        Dim d = OpenDesk("Front02ToolStripMenuItem", desk, area, pos)
        Click(d, "Button14")
        Dim f = AppForm(form)
        Dim prompt = Ctl(f, "InsrtMSG")
        Click(f, "Button2")
        Click(f, "Button8")
        Assert.That(prompt.Visible, [Is].True)
        Click(f, "Button2")
        Assert.That(prompt.Visible, [Is].False)
        Assert.That(Ctl(f, "Button8").Enabled, [Is].True)
        Click(f, "Button8")
        Dialogs.Start(DialogResult.Yes)
        GetType(Form).GetMethod("OnDeactivate", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {EventArgs.Empty})
        Application.DoEvents()
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("作業已啟動是否先取消合併歸零"))
        Assert.That(prompt.Visible, [Is].False)
        f.Hide()
        d.Hide()
    End Sub

    ' urlsmall keypad: digits build the amount, backspace takes the last one off, clear sets it to 0;
    ' a member QR is refused until an operation is chosen.
    <Test> Public Sub UrlsmallKeypadAndQrNeedsAnOperation()
        Login()
        Dim f = Open("Front123ToolStripMenuItem", "urlsmall")
        Dim money = Ctl(f, "money")
        Click(f, "Button2")
        For Each k In {"Key1", "Key5", "Key000"}
            Click(f, k)
        Next
        Assert.That(money.Text, [Is].EqualTo("15000"))
        Click(f, "Button23")
        Assert.That(money.Text, [Is].EqualTo("1500"))
        Click(f, "Button2")
        Assert.That(money.Text, [Is].EqualTo("0"))
        Enter(Ctl(f, "qrcodeno"), "12345678901234567890")
        Assert.That(Ctl(f, "qrcodeno").Text, [Is].Empty)
        f.Hide()
    End Sub

    Private Shared Sub SetRange(f As Form, y As String, m As String, d1 As String, d2 As String)
        For Each n In {"byy", "eyy"} : Ctl(f, n).Text = y : Next
        For Each n In {"bmm", "emm"} : Ctl(f, n).Text = m : Next
        Ctl(f, "bdd").Text = d1 : Ctl(f, "edd").Text = d2
    End Sub

    ' bonusonline recompute: the range's bonusout is zeroed, then rebuilt from the stored records
    ' and the F6/B handcard rows, with the total and count shown.
    <Test> Public Sub BonusonlineRecomputesBonusout()
        Login()
        Exec("PCOIN", "insert into bonusonline (vtime,memberid,machno,machine,ticket,mark) values ('2020-08-09 09:00:00','BR1','BX1','Claw',7,'B')")
        Exec("WINGIFT", "insert into handcard (date,vtime,handkind,cardkind,addtick) values ('2020-08-09','2020-08-09 10:00:00','F6','B',5),('2020-08-09','2020-08-09 10:00:00','F5','B',60)")
        Exec("WINGIFT", "insert into teater (date,logbrano,bonusout) values ('2020-08-09','001',99),('2020-08-10','001',50)")
        Dim f = Open("Front072ToolStripMenuItem", "bonusonline")
        SetRange(f, "2020", "8", "9", "10")
        Dialogs.Start()
        Click(f, "Button5")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("完成"))
        Assert.That(Scalar("WINGIFT", "select bonusout from teater where date='2020-08-09' and logbrano='001'"), [Is].EqualTo(12))
        Assert.That(Scalar("WINGIFT", "select bonusout from teater where date='2020-08-10' and logbrano='001'"), [Is].EqualTo(0))
        Assert.That(Ctl(f, "Label6").Text, [Is].EqualTo("12"))
        Assert.That(Ctl(f, "Label5").Text, [Is].EqualTo("2"))
        f.Close()
    End Sub

    ' bonusonline recompute: a record already imported into handcard (mark '*', with its F6/B
    ' handcard copy) counts once.
    <Test> Public Sub BonusonlineRecomputeCountsAnImportedRecordOnce()
        Login()
        Exec("PCOIN", "insert into bonusonline (vtime,memberid,machno,machine,ticket,mark) values ('2020-08-21 09:00:00','BI1','BX1','Claw',6,'*')")
        Exec("WINGIFT", "insert into handcard (date,vtime,handkind,handname,cardkind,cardname,cardno,addtick,user,machno,machine,ban,memberno) values ('2020-08-21','2020-08-21 09:00:00','F6','Online','B','Bonus','BI1',6,'Auto','BX1','Claw','*','BI1')")
        Exec("WINGIFT", "insert into teater (date,logbrano,bonusout) values ('2020-08-21','001',6)")
        Dim f = Open("Front072ToolStripMenuItem", "bonusonline")
        SetRange(f, "2020", "8", "21", "21")
        Dialogs.Start()
        Click(f, "Button5")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select bonusout from teater where date='2020-08-21' and logbrano='001'"), [Is].EqualTo(6))
        f.Close()
    End Sub

    ' bonusonline recompute clicked again while it runs: the second click returns and the first finishes alone.
    <Test> Public Sub BonusonlineRecomputeClickedAgainWhileRunningFinishesOnce()
        Login()
        Exec("PCOIN", "insert into bonusonline (vtime,memberid,machno,machine,ticket,mark) values ('2020-08-23 09:00:00','BA1','BX1','Claw',1,'B'),('2020-08-23 09:01:00','BA2','BX1','Claw',2,'B'),('2020-08-23 09:02:00','BA3','BX1','Claw',3,'B')")
        Exec("WINGIFT", "insert into handcard (date,vtime,handkind,cardkind,addtick) values ('2020-08-23','2020-08-23 10:00:00','F6','B',4),('2020-08-23','2020-08-23 10:01:00','F6','B',5)")
        Dim f = Open("Front072ToolStripMenuItem", "bonusonline")
        SetRange(f, "2020", "8", "23", "23")
        Dialogs.Start()
        ClickWhileRunning(f, "Button5", Sub() Click(f, "Button5"))
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select bonusout from teater where date='2020-08-23' and logbrano='001'"), [Is].EqualTo(15))
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        f.Close()
    End Sub

    ' bonusonline delete is for supervisors and administrators only: another user's click does nothing.
    <Test> Public Sub BonusonlineDeleteNeedsSupervisor()
        Dim lg = Login()
        Exec("PCOIN", "insert into bonusonline (vtime,memberid,machno,machine,ticket,mark) values ('2020-09-03 09:00:00','BG1','BX1','Claw',4,'B')")
        Dim f = Open("Front072ToolStripMenuItem", "bonusonline")
        SetRange(f, "2020", "9", "3", "3")
        Click(f, "Button3")
        Dim kind = Field(lg, "Opertor_Kind")
        CallByName(lg, "Opertor_Kind", CallType.Let, "CLERK")
        Dialogs.Start(DialogResult.Yes)
        Try
            Click(f, "Button4")
        Finally
            CallByName(lg, "Opertor_Kind", CallType.Let, kind)
            Dialogs.Stop()
        End Try
        Assert.That(Dialogs.Seen, [Is].Empty)
        Assert.That(Scalar("PCOIN", "select count(*) from bonusonline where memberid='BG1'"), [Is].EqualTo(1))
        Assert.That(Column(Grid(f, "Grid1"), 4), [Is].EqualTo({"BG1"}))
        f.Close()
    End Sub

    ' printbarcode ERP finds: Button1 lists live pt1 gifts by upper-cased prefix at count 0 (a
    ' one-letter prefix is ignored); Button9 adds one exact 8-character code at count 1.
    <Test> Public Sub PrintbarcodeFindsErpGiftsByPrefixAndCode()
        Login()
        Exec("PCOIN", "insert into intranet.pt1 (giftno,gift,model,unit,point,del,pt1date) values ('ERQ00001','Kite','K1','pc',30,'N','2021-04-05'),('ERQ00002','Drum','D1','pc',20,'Y','2021-04-05'),('ERQ00003','Harp','H1','pc',40,'N','2021-04-06')")
        Dim f = Open("Front06ToolStripMenuItem", "printbarcode")
        Dim g = Grid(f, "Grid1")
        Dialogs.Start()
        AnswerInput("erq")
        Click(f, "Button1")
        Assert.That(Column(g, 1), [Is].EqualTo({"ERQ00001", "ERQ00003"}))
        Assert.That(Column(g, 0)(0), [Is].EqualTo("2021-04-05"))
        Assert.That(Column(g, 7), [Is].EqualTo({"0", "0"}))
        AnswerInput("E")
        Click(f, "Button1")
        Assert.That(Column(g, 1), [Is].EqualTo({"ERQ00001", "ERQ00003"}))
        AnswerInput("erq00003")
        Click(f, "Button9")
        AnswerInput("ERQ0001")
        Click(f, "Button9")
        Dialogs.Stop()
        Assert.That(Column(g, 1), [Is].EqualTo({"ERQ00001", "ERQ00003", "ERQ00003"}))
        Assert.That(g.Rows(2).Cells(7).Value, [Is].EqualTo(1))
        Assert.That(Dialogs.Seen, [Is].Empty)
        f.Close()
    End Sub

    ' printbarcode slip: the gifts of one restock slip number, at the slip's quantities.
    <Test> Public Sub PrintbarcodeListsRestockSlip()
        Login()
        Exec("WINGIFT", "insert into mgift (giftno,gift,memo,unit,untick,logbrano) values ('PBS01','Sail','m','pc',15,'001'),('PBS02','Cup','m','pc',25,'001')")
        Exec("WINGIFT", "insert into restock (date,floatno,giftno,gift,qty,logbrano,ban) values ('2021-03-04','21039901','PBS01','Sail',6,'001','1'),('2021-03-04','21039901','PBS02','Cup',2,'001','1'),('2021-03-04','21039902','PBS02','Cup',8,'001','1')")
        Dim f = Open("Front06ToolStripMenuItem", "printbarcode")
        Ctl(f, "yy").Text = "2021" : Ctl(f, "mm").Text = "03"
        AnswerInput("21039901")
        Click(f, "Button15")
        Dim g = Grid(f, "Grid1")
        Assert.That(Column(g, 1), [Is].EqualTo({"PBS01", "PBS02"}))
        Assert.That(Column(g, 7), [Is].EqualTo({"6", "2"}))
        Assert.That(Column(g, 5), [Is].EqualTo({"15", "25"}))
        Assert.That(Ctl(f, "Button15").Enabled, [Is].True)
        f.Close()
    End Sub

    ' rfeditmember by account: the members of one account, newest first, with their issue and reissue dates
    ' (a reissue date left empty by a save shows blank); an unknown account is reported.
    <Test> Public Sub RfeditmemberFindsMembersByAccount()
        Login()
        Exec("VIPCARD", "insert into member (memberno,fullname,tel,certificateno,date,member_no,reisuetime) values ('RFA000000001','Old Wu','0922','B1','2021-01-01','ACX90001','2021-06-07'),('RFA000000002','New Wu','0933','B2','2022-02-02','ACX90001','')")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dim acct = CType(Ctl(f, "AccountNO"), TextBox)
        Dialogs.Start()
        Click(f, "Button1")
        acct.ReadOnly = False
        acct.Text = "ACX99999"
        Click(f, "Button20")
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無此帳號"))
        acct.ReadOnly = False
        acct.Text = "ACX90001"
        Click(f, "Button20")
        Dialogs.Stop()
        Assert.That(Column(Grid(f, "Grid1"), 0), [Is].EqualTo({"RFA000000002", "RFA000000001"}))
        Assert.That(Column(Grid(f, "Grid1"), 1), [Is].EqualTo({"New Wu", "Old Wu"}))
        Assert.That(Column(Grid(f, "Grid1"), 4).Concat(Column(Grid(f, "Grid1"), 5)), [Is].EqualTo({"2022-02-02", "2021-01-01", "", "2021-06-07"}))
        Assert.That(acct.ReadOnly, [Is].True)
        acct.ReadOnly = False
        f.Hide()
    End Sub

    Private Shared Sub FillAccount(f As Form, member As String, lastBranch As String)
        For Each kv In {({"memberno", member}), ({"lastbrano", lastBranch}), ({"storeno", "26104"}), ({"AccountNO", "AC" & member}), ({"cardno", "777"}),
                        ({"Card_no", "0001" & member.Substring(member.Length - 4)}), ({"level", "N"}), ({"ticket", "30"}), ({"creditsum", "10"}), ({"total", "0"}), ({"point", "0"})}
            Ctl(f, kv(0)).Text = kv(1)
        Next
    End Sub

    ' rfeditmember restore account: only for a card last used here; the member's rows elsewhere give
    ' way to one row of this branch with the screen's balances; a second restore is refused.
    <Test> Public Sub RfeditmemberRestoresAccountAtThisBranch()
        Login()
        Exec("PCOIN", "insert into cardno (memberno,lastbrano,newticket) values ('RFS000000001','002',5)")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        FillAccount(f, "RFS000000001", "002")
        Click(f, "Button11")
        Assert.That(Dialogs.Seen, Has.Some.Contains("卡片位置非本店無法更新"))
        Ctl(f, "lastbrano").Text = "001"
        Click(f, "Button11")
        Click(f, "Button11")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("新增完成").And.Some.Contains("重複新增"))
        Assert.That(Scalar("PCOIN", "select group_concat(concat(lastbrano,'/',newticket,'/',member_no,'/',card_no)) from cardno where memberno='RFS000000001'"), [Is].EqualTo("001/30/ACRFS000000001/00010001"))
        f.Hide()
    End Sub

    ' rfeditmember cross-store repair: the account is written into the pcoin of the branch the card was
    ' last at (found in the central branch list), tagged with that branch.
    <Test> Public Sub RfeditmemberPushesAccountToLastBranch()
        Login()
        Exec("VIPCARD", "insert into branch (brano,branchser,branchip) values ('0X7','SX7','127.0.0.1')")
        Exec("PCOIN", "insert into cardno (memberno,lastbrano,newticket) values ('RFX000000002','001',3)")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        FillAccount(f, "RFX000000002", "0X7")
        CType(Ctl(f, "Button19"), Button).Enabled = True
        Click(f, "Button19")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("新增完成"), String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("PCOIN", "select group_concat(concat(lastbrano,'/',newticket,'/',storeno)) from cardno where memberno='RFX000000002'"), [Is].EqualTo("0X7/30/26104"))
        f.Hide()
    End Sub

    ' rfeditmember re-upload: the account is fetched from the pcoin of the branch the store number names
    ' and written to the central cards with that branch; an account the branch lacks is reported.
    <Test> Public Sub RfeditmemberReuploadsAccountFromBranch()
        Login()
        Exec("VIPCARD", "insert into branch (brano,branchser,branchip) values ('0X8','SX8','127.0.0.1')")
        Exec("PCOIN", "insert into cardno (memberno,lastbrano,storeno,cardno,card_no,member_no,newticket,cardkind,class,lastdate) values ('RFU000000001','0X8',26104,888,'0001AB88','ACU1',17,'C','N','2024-01-02'),('RFU000000002','0X8',26104,889,'0001AB89','ACU2',18,'C','N','2024-01-13')")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        Ctl(f, "vstoreno").Text = "SX8"
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        For Each m In {"RFU000000009", "RFU000000001", "RFU000000002"}
            If m.EndsWith("2") Then Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US") ' a PC showing US dates
            Ctl(f, "memberno").Text = m
            CType(Ctl(f, "Button18"), Button).Enabled = True
            Click(f, "Button18")
        Next
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無帳戶資料").And.Some.Contains("帳戶完成上傳"), String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("VIPCARD", "select group_concat(concat(brano,'/',newticket,'/',card_no,'/',lastdate) order by memberno) from cardno where memberno like 'RFU%'"), [Is].EqualTo("0X8/17/0001AB88/2024-01-02,0X8/18/0001AB89/2024-01-13"))
        f.Hide()
    End Sub

    ' rfeditmember new account: a central card row from the screen's balances, only when the member has none.
    <Test> Public Sub RfeditmemberOpensCentralAccountOnce()
        Login()
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        For Each kv In {({"memberno", "RFN000000001"}), ({"vstoreno", "26104"}), ({"vcardno", "4321"}), ({"eticket", "12"}), ({"ecredit", "3"}), ({"ebonus", "0"}),
                        ({"epoint", "0"}), ({"etotal", "0"}), ({"Card_no", "00014321"}), ({"AccountNO", "ACN1"}), ({"brano", "002"})}
            Ctl(f, kv(0)).Text = kv(1)
        Next
        Click(f, "Button13")
        Ctl(f, "eticket").Text = "99"
        Click(f, "Button13")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen.Where(Function(d) d.Contains("已結束作業")).Count(), [Is].EqualTo(2))
        Assert.That(Scalar("VIPCARD", "select group_concat(concat(cardkind,'/',newticket,'/',cardno,'/',lastbrano,'/',brano)) from cardno where memberno='RFN000000001'"), [Is].EqualTo("C/12/4321/002/001"))
        f.Hide()
    End Sub

    Private Const RfReader As String = "ACS ACR1281 1S Dual Reader PICC 0"
    Private Const ServerFile As String = "/tmp/alderix/server/data.json"
    Private Shared ReadOnly CardFile As String = If(Environment.GetEnvironmentVariable("ALDERIX_CARD"), "/tmp/alderix/card.bin")

    ' Sets the RF reader of comports (alderix.mdb) through the program's own OleDb classes.
    Private Shared Sub RfPort(port As String)
        Mdb("update comports set rfport='" & port & "'")
    End Sub

    ' Puts a card on the RF reader: the card number in block 1 (sector 0, key NewViPID_STR), the other
    ' sectors keyed VipID_STR; sector 5 = kind, branch, 4 date bytes, member/staff no.; sector 6 = kind
    ' "C" with the member-no. copy at byte 32.
    Private Shared Sub PutCard(cardNo() As Byte, kind As String, no As String)
        Dim img(1023) As Byte
        Array.Copy(cardNo, 1, img, 0, 4)
        Array.Copy(cardNo, 0, img, 16, 5)
        For s = 0 To 15
            Dim k = Key(If(s = 0, "NewViPID_STR", "VipID_STR"))
            Array.Copy(k, 0, img, s * 64 + 48, 6)
            Array.Copy(New Byte() {&HFF, 7, &H80, &H69}, 0, img, s * 64 + 54, 4)
            Array.Copy(k, 0, img, s * 64 + 58, 6)
        Next
        Text.Encoding.ASCII.GetBytes(kind & "001 ").CopyTo(img, 320)
        Text.Encoding.ASCII.GetBytes(no.PadRight(12)).CopyTo(img, 329)
        img(384) = Asc("C")
        Text.Encoding.ASCII.GetBytes(no.PadRight(12)).CopyTo(img, 416)
        Place(CardFile, img)
    End Sub

    Private Shared Sub LiftCard()
        If IO.File.Exists(CardFile) Then IO.File.Delete(CardFile)
        Application.DoEvents()
    End Sub

    ' transmach month rebuild, the other sources: F2 hand entries of T cards (Button5), self-save tickets
    ' (Button2) and T paper vouchers (Button3) each show their total and add to the day's tickout; the
    ' rebuild panel is for supervisors only.
    <Test> Public Sub TransmachAddsHandSaveAndPaperTickets()
        Dim lg = Login()
        Exec("WINGIFT", "insert into teater (date,logbrano,tickout) values ('2018-05-03','001',0)")
        Exec("WINGIFT", "insert into handcard (date,cardkind,cardno,handkind,addtick) values ('2018-05-03','T','H1','F2',6),('2018-05-03','T','H2','F3',100)")
        Exec("WINGIFT", "insert into rfhandcard (date,cardkind,cardno,handkind,addtick) values ('2018-05-03','T','H3','F2',4)")
        Exec("PCOIN", "insert into saveticket (vdate,qty,mach_no) values ('2018-05-03',7,'TSX1'),('2018-05-03',3,'TSX1')")
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind) values ('18050390000100020','2018-05-03','T'),('18050390000200050','2018-05-03','B')")
        Dim f = Open("Front074ToolStripMenuItem", "transmach")
        Ctl(f, "EYY").Text = "2018"
        Ctl(f, "EMM").Text = "5"
        Dialogs.Start()
        Click(f, "Button5")
        Assert.That(Ctl(f, "handtick").Text, [Is].EqualTo("10"))
        Click(f, "Button2")
        Assert.That(Ctl(f, "rtick").Text, [Is].EqualTo("10"))
        Assert.That(Column(Grid(f, "Grid1"), 2), [Is].EqualTo({"TSX1"}))
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Ctl(f, "ptick").Text, [Is].EqualTo("20"))
        Assert.That(Dialogs.Seen.Where(Function(d) d.EndsWith("done")).Count(), [Is].EqualTo(3))
        Assert.That(Scalar("WINGIFT", "select tickout from teater where date='2018-05-03' and logbrano='001'"), [Is].EqualTo(40))
        f.Close()
        Dim kind = Field(lg, "Opertor_Kind")
        CallByName(lg, "Opertor_Kind", CallType.Let, "CLERK")
        Try
            f = Open("Front074ToolStripMenuItem", "transmach")
            Assert.That(Ctl(f, "Panel2").Visible, [Is].False)
            f.Close()
        Finally
            CallByName(lg, "Opertor_Kind", CallType.Let, kind)
        End Try
    End Sub

    ' uploadtrade stop: pressed while the new cards go up, that part ends after the card in hand and the
    ' rest wait for the next upload; the other parts still run to the end.
    <Test> Public Sub UploadtradeStopLeavesTheRestOfTheCards()
        Login()
        Exec("PCOIN", "insert into cardno (storeno,cardno,memberno,cardkind,mark,issuedate,lastdate) values (26104,9201,'US1','T','',?,?),(26104,9202,'US2','T','',?,?),(26104,9203,'US3','T','',?,?)", Today10, Today10, Today10, Today10, Today10, Today10)
        Dim waiting = Function() CInt(Scalar("PCOIN", "select count(*) from cardno where cardkind<>'S' and mark<>'*' and storeno=26104 and memberno<>''"))
        Dim before = waiting()
        Dim f = Open("Front10ToolStripMenuItem", "uploadtrade")
        Dim current = Ctl(f, "current")
        Dim stopper As EventHandler = Sub(s, e)
                                          If current.Text = "1" Then Click(f, "Button2")
                                      End Sub
        AddHandler current.TextChanged, stopper
        Dialogs.Start()
        Try
            Click(f, "Button3")
        Finally
            RemoveHandler current.TextChanged, stopper
            Dialogs.Stop()
        End Try
        Assert.That(waiting(), [Is].EqualTo(before - 1))
        Assert.That(Dialogs.Seen, Has.Some.Contains("上傳完成"))
        Assert.That(IsOpen("uploadtrade"), [Is].False)
    End Sub

    Private Shared Function Labels(dir As String) As Integer
        Return If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir, "*.png").Length, 0)
    End Function

    Private Shared Function Jobs(dir As String) As String
        Return String.Join(vbLf, IO.Directory.GetFiles(dir, "*.txt").Select(Function(p) IO.File.ReadAllText(p)))
    End Function

    ' printbarcode labels: Enter on a count opens its editor; Button5 prints every row at its count; Button11
    ' zeroes the counts so nothing prints; the stop button ends a run.
    <Test> Public Sub PrintbarcodePrintsEveryRowZeroesAndStops()
        Login()
        Exec("WINGIFT", "insert into mgift (date,giftno,gift,memo,unit,untick,talking,logbrano) values ('2020-01-05','PBL01','Kite','m','pc',30,2,'001'),('2020-01-05','PBL02','Ball','m','pc',20,1,'001'),('2020-01-05','PBX01','Drum','m','pc',20,80,'001')")
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "alderix-pbl-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("ALDERIX_LABELS", dir)
        Dim f = Open("Front06ToolStripMenuItem", "printbarcode")
        Dim g = Grid(f, "Grid1")
        Try
            Dialogs.Start()
            AnswerInput("PBL")
            Click(f, "Button2")
            g.CurrentCell = g.Rows(1).Cells(7)
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New KeyEventArgs(Keys.Enter)})
            Assert.That(Ctl(f, "TextBox1").Visible, [Is].True)
            Enter(Ctl(f, "TextBox1"), "3")
            Click(f, "Button5")
            Assert.That(Labels(dir), [Is].EqualTo(5))
            Assert.That(Jobs(dir).Split({"BA,45,15,1,4,60,0,0,PBL02"}, StringSplitOptions.None).Length - 1, [Is].EqualTo(3))
            Click(f, "Button11")
            Assert.That(Column(g, 7), [Is].EqualTo({"0", "0"}))
            Click(f, "Button5")
            Assert.That(Labels(dir), [Is].EqualTo(5))
            AnswerInput("PBX")
            Click(f, "Button2")
            ClickWhileRunning(f, "Button5", Sub() Click(f, "button4"))
            Assert.That(Labels(dir), [Is].LessThan(5 + 80))
            Assert.That(Dialogs.Seen.Count, [Is].EqualTo(3))
        Finally
            Dialogs.Stop()
            Environment.SetEnvironmentVariable("ALDERIX_LABELS", Nothing)
            f.Close()
        End Try
    End Sub

    ' printbarcode free-form label: Button12 opens the panel at one copy, Button14 prints the copies of the typed
    ' code, note and count, Button13 closes it; Button17 lays the gift names three to a row in an Excel sheet.
    <Test> Public Sub PrintbarcodePrintsFreeLabelAndNameSheet()
        Login()
        Exec("WINGIFT", "insert into mgift (date,giftno,gift,memo,unit,untick,talking,logbrano) values ('2020-01-06','PBN01','Ant','m','pc',1,1,'001'),('2020-01-06','PBN02','Bee','m','pc',1,1,'001'),('2020-01-06','PBN03','Cow','m','pc',1,1,'001'),('2020-01-06','PBN04','Dog','m','pc',1,1,'001')")
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "alderix-pbf-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("ALDERIX_LABELS", dir)
        Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", dir)
        Dim f = Open("Front06ToolStripMenuItem", "printbarcode")
        Try
            Dialogs.Start()
            Click(f, "Button12")
            Assert.That(Ctl(f, "Panel1").Visible, [Is].True)
            Assert.That(Ctl(f, "pqty").Text, [Is].EqualTo("1"))
            For Each kv In {({"pgiftno", "FREE01"}), ({"note1", "Sale"}), ({"note2", "5"}), ({"pqty", "2"})}
                Ctl(f, kv(0)).Text = kv(1)
            Next
            Click(f, "Button14")
            Assert.That(Labels(dir), [Is].EqualTo(2))
            Assert.That(Jobs(dir), Does.Contain("BA,45,15,1,4,60,0,0,FREE01").And.Contain(",Sale,").And.Contain(",5 張,"))
            Click(f, "Button13")
            Assert.That(Ctl(f, "Panel1").Visible, [Is].False)
            AnswerInput("PBN")
            Click(f, "Button2")
            Click(f, "Button17")
            Assert.That(WaitUntil(Function() IO.Directory.GetFiles(dir, "printbarcode-*.xlsx").Length > 0, 10000), [Is].True)
            WaitUntil(Function() False, 1500)
            Using book As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(dir, "printbarcode-*.xlsx")(0))
                Dim sheet = book.Worksheet(1)
                Assert.That({sheet.Cell(1, 1).GetString(), sheet.Cell(1, 2).GetString(), sheet.Cell(1, 3).GetString(), sheet.Cell(2, 1).GetString(), sheet.Cell(2, 2).GetString()},
                            [Is].EqualTo({"Ant", "Bee", "Cow", "Dog", ""}))
            End Using
        Finally
            Dialogs.Stop()
            Environment.SetEnvironmentVariable("ALDERIX_LABELS", Nothing)
            Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", Nothing)
            f.Close()
        End Try
    End Sub

    ' papercard: text typed by hand is cleared with a warning; manual entry (Button1) asks for a staff ID
    ' card, refuses a member card, and a known staff card lets typed text stand.
    <Test> Public Sub PapercardManualEntryNeedsAStaffIdCard()
        Login()
        Exec("WINGIFT", "insert into userid (id,name) values ('PCID01','Clerk Pat')")
        RfPort(RfReader)
        LiftCard()
        AppForm("papercard").Close()
        Dim f = Open("Front03ToolStripMenuItem", "papercard")
        Dim box = Ctl(f, "paperno")
        Try
            Dialogs.Start()
            Click(f, "Button11")
            box.Text = "123"
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("請使用掃描槍")), 6000), [Is].True)
            Assert.That(box.Text, [Is].Empty)
            Click(f, "Button1")
            Assert.That(Ctl(f, "InsrtMSG").Text, [Is].EqualTo("請放上ID"))
            PutCard({0, 1, 2, 3, 4}, "M", "PCM000000001")
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("非ID卡")), 8000), [Is].True, String.Join(" | ", Dialogs.Seen))
            LiftCard()
            Click(f, "Button1")
            PutCard({0, 1, 2, 3, 5}, "D", "PCID01")
            Assert.That(WaitUntil(Function() Ctl(f, "Msg").Text = "請掃描贈品條碼", 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Dialogs.Seen.Clear()
            box.Text = "456"
            WaitUntil(Function() False, 3500)
            Assert.That(Dialogs.Seen, [Is].Empty)
            Assert.That(box.Text, [Is].EqualTo("456"))
        Finally
            Dialogs.Stop()
            LiftCard()
            f.Close()
            RfPort("NULL")
        End Try
    End Sub

    ' Opens urlsmall with the RF reader, answers its dialogs, runs the job, then puts things back.
    Private Shared Sub WithUrlsmall(job As Action(Of Form))
        RfPort(RfReader)
        LiftCard()
        AppForm("urlsmall").Close()
        Dim f = Open("Front123ToolStripMenuItem", "urlsmall")
        Dialogs.Start()
        Try
            job(f)
        Finally
            Dialogs.Stop()
            LiftCard()
            f.Close()
            RfPort("NULL")
        End Try
    End Sub

    ' urlsmall normal return (Button1): the mini-program card put on the reader shows its balance; checkout
    ' gives its coins and tickets back to the member, empties and unbinds the card, logs the return and
    ' takes the card back into stock.
    <Test> Public Sub UrlsmallNormalReturnOfACard()
        Login()
        Dim member = "WXC" & Format(Now, "HHmmss"), memberno = "10R000000071", card = "00017C1171"
        IO.File.WriteAllText(ServerFile, "{""members"":[{""member_id"":""" & member & """,""code"":""QRC" & member & "0123456789"",""coin_num"":5,""ticket_num"":1}],""cards"":[{""card_no"":""" & card & """,""memberno"":""" & memberno & """}]}")
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,giftcard_no,cardkind,lastbrano,ban,newcredit,newbonus,newticket,lastdate) values (?,?,'ACC71',?,'C','001','',30,0,12,?)", card, memberno, member, Today10)
        Exec("WINGIFT", "delete from tmat where giftno='VIPCARD' and logbrano='001'")
        Exec("WINGIFT", "insert into tmat (giftno,gift,logbrano,stock,talking,beuse) values ('VIPCARD','Card','001',10,10,5)")
        WithUrlsmall(Sub(f)
                         Click(f, "Button1")
                         PutCard({0, 1, &H7C, &H11, &H71}, "M", memberno)
                         Assert.That(WaitUntil(Function() Ctl(f, "Coins").Text = "30", 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
                         Assert.That({Ctl(f, "member_id").Text, Ctl(f, "Ticket").Text}, [Is].EqualTo({member, "12"}))
                         Click(f, "Button10")
                         Dim m = Newtonsoft.Json.Linq.JObject.Parse(IO.File.ReadAllText(ServerFile))("members")(0)
                         Assert.That({CInt(m("coin_num")), CInt(m("ticket_num"))}, [Is].EqualTo({35, 13}), String.Join(" | ", Dialogs.Seen))
                         Assert.That(Scalar("PCOIN", "select concat(newcredit,'/',newticket,'/',giftcard_no,'/',ban) from cardno where card_no=?", card), [Is].EqualTo("0/0//"))
                         Assert.That(Scalar("PCOIN", "select concat(kindno,promono,money,'/',ticket,user) from refillcoins where card_no=?", card), [Is].EqualTo("HC0230/12" & member))
                         Assert.That(Scalar("WINGIFT", "select concat(stock,'/',beuse) from tmat where giftno='VIPCARD' and logbrano='001'"), [Is].EqualTo("11/4"))
                     End Sub)
    End Sub

    ' urlsmall issue by vouchers (Button8): the member's QR, a new card on the reader, then the member's
    ' vouchers (a repeat or another member's is refused); checkout binds the card, adds the vouchers' bonus,
    ' logs it and takes a card out of stock.
    <Test> Public Sub UrlsmallIssuesACardForVouchers()
        Login()
        Dim u = Format(Now, "HHmmss"), member = "WXF" & u, memberno = "10R000000072", card = "00017C1172"
        Dim c1 = "CPA" & u & "000000001", c2 = "CPB" & u & "000000002", cx = "CPX" & u & "000000003"
        IO.File.WriteAllText(ServerFile, "{""members"":[{""member_id"":""" & member & """,""code"":""QRF" & u & "0123456789"",""coin_num"":0,""ticket_num"":0}]," &
            """coupons"":[{""code"":""" & c1 & """,""member_id"":""" & member & """,""num"":20},{""code"":""" & c2 & """,""member_id"":""" & member & """,""num"":15},{""code"":""" & cx & """,""member_id"":""WXO" & u & """,""num"":9}]," &
            """cards"":[{""card_no"":""" & card & """,""memberno"":""" & memberno & """}]}")
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,giftcard_no,cardkind,lastbrano,ban,lastdate) values (?,?,'ACF72','','C','001','',?)", card, memberno, Today10)
        Exec("WINGIFT", "delete from tmat where giftno='VIPCARD' and logbrano='001'")
        Exec("WINGIFT", "insert into tmat (giftno,gift,logbrano,stock,talking,beuse) values ('VIPCARD','Card','001',10,10,5)")
        WithUrlsmall(Sub(f)
                         Dim qr = Ctl(f, "qrcodeno")
                         Click(f, "Button8")
                         Enter(qr, "QRF" & u & "0123456789")
                         Assert.That(Ctl(f, "member_id").Text, [Is].EqualTo(member))
                         PutCard({0, 1, &H7C, &H11, &H72}, "M", memberno)
                         Assert.That(WaitUntil(Function() Ctl(f, "Msg").Text = "請掃兌換券二維碼...", 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
                         Enter(qr, c1)
                         Enter(qr, c1)
                         Assert.That(Ctl(f, "Msg").Text, [Is].EqualTo("不可重覆使用..."))
                         Enter(qr, cx)
                         Assert.That(Ctl(f, "Msg").Text, [Is].EqualTo("兌換券掃碼會員ID有誤"))
                         Enter(qr, c2)
                         Assert.That(Column(Grid(f, "Grid1"), 1), [Is].EqualTo({c1, c2}))
                         Assert.That(Ctl(f, "money").Text, [Is].EqualTo("35"))
                         Click(f, "Button10")
                         Assert.That(Scalar("PCOIN", "select concat(newbonus,'/',giftcard_no) from cardno where card_no=?", card), [Is].EqualTo("35/" & member), String.Join(" | ", Dialogs.Seen))
                         Assert.That(Scalar("PCOIN", "select concat(kindno,promono,bonus,user) from refillcoins where card_no=?", card), [Is].EqualTo("GC1135" & member))
                         Assert.That(Scalar("WINGIFT", "select concat(stock,'/',beuse) from tmat where giftno='VIPCARD' and logbrano='001'"), [Is].EqualTo("9/6"))
                     End Sub)
    End Sub

    ' Opens rfeditmember on a member found by member no. (Button1, Button7).
    Private Shared Function OpenMember(memberno As String) As Form
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Click(f, "Button1")
        Ctl(f, "memberno").Text = memberno
        Click(f, "Button7")
        Return f
    End Function

    Private Shared Sub SeedMember(memberno As String, storeno As Integer, cardno As Integer, lastticket As Integer)
        Exec("VIPCARD", "insert into member (memberno,class,certificateno,checkforeign,birthday,date,brano,storeno,cardno,fullname,tel) values (?,'M',?,1,'1991-03-05','2020-01-01','001',?,?,'Old Name','0911')", memberno, "Z" & memberno.Substring(3), storeno, cardno)
        Exec("VIPCARD", "insert into cardno (memberno,storeno,cardno,cardkind,class,lastticket,lastdate,issuedate,lastbrano) values (?,?,?,'C','N',?,'2024-01-01','2024-01-01','001')", memberno, storeno, cardno, lastticket)
        Exec("PCOIN", "insert into member (memberno,class,fullname,certificateno) values (?,'M','Old Name',?)", memberno, "Z" & memberno.Substring(3))
        Exec("PCOIN", "insert into cardno (memberno,storeno,cardno,lastbrano) values (?,?,?,'001')", memberno, storeno, cardno)
    End Sub

    ' rfeditmember save (Button2): the edits go to both member tables (a 2-digit year is a Minguo year), with
    ' the area picked from the city's list (PCOIN citycode, areacode); a clerk may not change the ID number.
    <Test> Public Sub RfeditmemberSavesEditsToBothDatabases()
        Dim lg = Login()
        SeedMember("RFE000000001", 8, 8001, 9)
        Exec("PCOIN", "insert into citycode (citycode,cityname) values ('01','基隆市'),('02','台北市')")
        Exec("PCOIN", "insert into areacode (citycode,areacode,cityarea) values ('01','200','仁愛區'),('02','100','中正區'),('02','103','大同區')")
        AppForm("rfeditmember").Close()
        Dialogs.Start()
        Dim f = OpenMember("RFE000000001")
        Assert.That(Ctl(f, "ch_date").Text, [Is].EqualTo("2024-01-01"))
        Dim city = CType(Ctl(f, "ComboBox1"), ComboBox), area = CType(Ctl(f, "ComboBox2"), ComboBox)
        city.SelectedIndex = city.Items.IndexOf("02台北市")
        Assert.That(area.Items.Cast(Of String)(), [Is].EqualTo({"100中正區", "103大同區"}))
        area.SelectedIndex = 0
        Dim kind = Field(lg, "Opertor_Kind")
        CallByName(lg, "Opertor_Kind", CallType.Let, "CLERK")
        Try
            Ctl(f, "id").Text = "Z000000009"
            Click(f, "Button2")
            Assert.That(Dialogs.Seen, Has.Some.Contains("身份證無法修改"))
            Ctl(f, "id").Text = "Z000000001"
            Ctl(f, "fullname").Text = "New Name"
            Ctl(f, "ltel").Text = "0922"
            Ctl(f, "yy").Text = "81"
            Click(f, "Button2")
        Finally
            CallByName(lg, "Opertor_Kind", CallType.Let, kind)
            Dialogs.Stop()
        End Try
        Assert.That(Dialogs.Seen, Has.Some.Contains("已更新完成"))
        For Each dsn In {"VIPCARD", "PCOIN"}
            Assert.That(Scalar(dsn, "select concat(fullname,'/',tel,'/',birthday,'/',certificateno,'/',certificate,'/',cityarea) from member where memberno='RFE000000001'"), [Is].EqualTo("New Name/0922/1992-03-05/Z000000001/100/台北市中正區"), dsn)
        Next
        Assert.That(Ctl(f, "memberno").Text, [Is].Empty)
        f.Hide()
    End Sub

    ' rfeditmember block (Button9) and unblock (Button10, level 14 only) in both databases, each logged; the
    ' promotion log (Button16) lists both; cancel (Button3) clears the screen.
    <Test> Public Sub RfeditmemberBlocksAndUnblocksACard()
        Dim lg = CType(Login(), ALDERIX.userlogin)
        SeedMember("RFK000000001", 7, 7001, 9)
        Dialogs.Start(DialogResult.Yes)
        Dim f = OpenMember("RFK000000001")
        Click(f, "Button9")
        Assert.That(Dialogs.Seen, Has.Some.Contains("此會員卡已被鎖卡"))
        Assert.That(Scalar("VIPCARD", "select concat(m.class,c.ban) from member m, cardno c where m.memberno=c.memberno and m.memberno='RFK000000001'"), [Is].EqualTo("X*"))
        Assert.That(Scalar("PCOIN", "select concat(m.class,c.ban) from member m, cardno c where m.memberno=c.memberno and m.memberno='RFK000000001'"), [Is].EqualTo("X*"))
        Dim level = lg.User_level(13)
        lg.User_level(13) = 0
        Try
            Click(f, "Button10")
        Finally
            lg.User_level(13) = level
        End Try
        Assert.That(Dialogs.Seen, Has.Some.Contains("未開此權限"))
        Assert.That(Scalar("VIPCARD", "select ban from cardno where memberno='RFK000000001'"), [Is].EqualTo("*"))
        Click(f, "Button10")
        Assert.That(Dialogs.Seen, Has.Some.Contains("本會員解卡完成"))
        Assert.That(Scalar("VIPCARD", "select concat(m.class,c.ban) from member m, cardno c where m.memberno=c.memberno and m.memberno='RFK000000001'"), [Is].EqualTo("MU"))
        Assert.That(Scalar("PCOIN", "select concat(m.class,'/',c.ban) from member m, cardno c where m.memberno=c.memberno and m.memberno='RFK000000001'"), [Is].EqualTo("M/"))
        Click(f, "Button16")
        Dialogs.Stop()
        Assert.That(Ctl(f, "GroupBox8").Visible, [Is].True)
        Assert.That(Column(Grid(f, "Grid2"), 1).OrderBy(Function(x) x), [Is].EqualTo({"2000", "2001"}))
        Assert.That(Scalar("PCOIN", "select group_concat(promono order by promono) from mempromo where memberno='RFK000000001'"), [Is].EqualTo("2000,2001"))
        Click(f, "Button17")
        Assert.That(Ctl(f, "GroupBox8").Visible, [Is].False)
        Click(f, "Button3")
        Assert.That(Ctl(f, "memberno").Text, [Is].Empty)
        Assert.That(Ctl(f, "GroupBox3").Enabled, [Is].False)
        f.Hide()
    End Sub

    ' rfeditmember re-sum of IC tickets: opening a member whose IC card shows no tickets adds up its exchange
    ' and redemption rows (Button21, newest balance shown); closing the list (Button22) writes that balance.
    <Test> Public Sub RfeditmemberResumsIcTickets()
        Login()
        Exec("VIPCARD", "insert into branch (brano,branchser) values ('0Y1','91')")
        SeedMember("RFI000000001", 91, 345, 0)
        Exec("VIPCARD", "insert into exgcard (memberno,cardno,vtime,fntick,addtick,handname) values ('RFI000000001','','2021-01-01 10:00:00',10,5,'Eat')")
        Exec("VIPCARD", "insert into subpaybox (memberno,cardno,vtime,fntick,extick) values ('','0Y10000345','2021-02-01 10:00:00',15,4)")
        Dialogs.Start()
        Dim f = OpenMember("RFI000000001")
        Assert.That(Dialogs.Seen, Has.Some.Contains("查詢完成"))
        Assert.That(Ctl(f, "GroupBox9").Visible, [Is].True)
        Assert.That(Column(Grid(f, "Grid3"), 3), [Is].EqualTo({"11", "15"}))
        Assert.That({Ctl(f, "Bcardno").Text, Ctl(f, "Bticket").Text, Ctl(f, "ticket").Text}, [Is].EqualTo({"0Y10000345", "11", "11"}))
        Click(f, "Button22")
        Dialogs.Stop()
        Assert.That(Ctl(f, "GroupBox9").Visible, [Is].False)
        Assert.That(Scalar("VIPCARD", "select lastticket from cardno where memberno='RFI000000001'"), [Is].EqualTo(11))
        f.Hide()
    End Sub

    ' The mini-program server knows the member (QR code "QR" & member & "0123456789") with its coins, the
    ' given vouchers (code:num) and the card; PCOIN holds the card row; the branch has 10 cards in stock.
    Private Shared Sub SmallSeed(member As String, coins As Integer, card As String, memberno As String, giftcard As String, ban As String, credit As Integer, ParamArray vouchers() As String)
        IO.File.WriteAllText(ServerFile, "{""members"":[{""member_id"":""" & member & """,""code"":""QR" & member & "0123456789"",""coin_num"":" & coins & ",""ticket_num"":0}]," &
            """coupons"":[" & String.Join(",", vouchers.Select(Function(v) "{""code"":""" & v.Split(":"c)(0) & """,""member_id"":""" & member & """,""num"":" & v.Split(":"c)(1) & "}")) & "]," &
            """cards"":[{""card_no"":""" & card & """,""memberno"":""" & memberno & """}]}")
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,giftcard_no,cardkind,lastbrano,ban,newcredit,newticket,lastdate) values (?,?,'ACS',?,'C','001',?,?,3,?)", card, memberno, giftcard, ban, credit, Today10)
        Exec("WINGIFT", "delete from tmat where giftno='VIPCARD' and logbrano='001'")
        Exec("WINGIFT", "insert into tmat (giftno,gift,logbrano,stock,talking,beuse) values ('VIPCARD','Card','001',10,10,5)")
    End Sub

    Private Shared Function CardBytes(card As String) As Byte()
        Return Enumerable.Range(0, 5).Select(Function(i) Convert.ToByte(card.Substring(2 * i, 2), 16)).ToArray()
    End Function

    Private Shared Function SmallMember() As Newtonsoft.Json.Linq.JToken
        Return Newtonsoft.Json.Linq.JObject.Parse(IO.File.ReadAllText(ServerFile))("members")(0)
    End Function

    ' urlsmall card issue for coins (Button7): the member's QR, a new card, an amount on the keypad; no
    ' amount or more than the member's coins is refused; checkout moves the coins onto the card, binds it,
    ' logs it and takes a card out of stock.
    <Test> Public Sub UrlsmallIssuesACardForCoins()
        Login()
        Dim member = "WXA" & Format(Now, "HHmmss"), memberno = "10R000000073", card = "00017C1173"
        SmallSeed(member, 50, card, memberno, "", "", 0)
        WithUrlsmall(Sub(f)
                         Click(f, "Button7")
                         Enter(Ctl(f, "qrcodeno"), "QR" & member & "0123456789")
                         PutCard(CardBytes(card), "M", memberno)
                         Assert.That(WaitUntil(Function() Ctl(f, "Msg").Text = "請取會員卡", 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
                         Click(f, "Button10")
                         For Each k In {"Key6", "Key0"} : Click(f, k) : Next
                         Click(f, "Button10")
                         Assert.That(Dialogs.Seen, [Is].EqualTo({"Error: 枚數不得為0", "Error: 小程序枚數不足,無法充值"}))
                         Click(f, "Button2")
                         For Each k In {"Key4", "Key0"} : Click(f, k) : Next
                         Click(f, "Button10")
                         Assert.That(CInt(SmallMember()("coin_num")), [Is].EqualTo(10), String.Join(" | ", Dialogs.Seen))
                         Assert.That(Scalar("PCOIN", "select concat(newcredit,'/',giftcard_no) from cardno where card_no=?", card), [Is].EqualTo("40/" & member))
                         Assert.That(Scalar("PCOIN", "select concat(kindno,promono,credit,user) from refillcoins where card_no=?", card), [Is].EqualTo("GC0140" & member))
                         Assert.That(Scalar("WINGIFT", "select concat(stock,'/',beuse) from tmat where giftno='VIPCARD' and logbrano='001'"), [Is].EqualTo("9/6"))
                     End Sub)
    End Sub

    ' urlsmall recharge (Button5): a card bound to the member scanned gets the keyed coins from the member's
    ' balance, logged; the card stock is untouched.
    <Test> Public Sub UrlsmallRechargesABoundCard()
        Login()
        Dim member = "WXB" & Format(Now, "HHmmss"), memberno = "10R000000074", card = "00017C1174"
        SmallSeed(member, 50, card, memberno, member, "", 7)
        WithUrlsmall(Sub(f)
                         Click(f, "Button5")
                         Enter(Ctl(f, "qrcodeno"), "QR" & member & "0123456789")
                         PutCard(CardBytes(card), "M", memberno)
                         Assert.That(WaitUntil(Function() Ctl(f, "Msg").Text = "請取會員卡", 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
                         For Each k In {"Key2", "Key5"} : Click(f, k) : Next
                         Click(f, "Button10")
                         Assert.That(CInt(SmallMember()("coin_num")), [Is].EqualTo(25), String.Join(" | ", Dialogs.Seen))
                         Assert.That(Scalar("PCOIN", "select newcredit from cardno where card_no=?", card), [Is].EqualTo(32))
                         Assert.That(Scalar("PCOIN", "select concat(kindno,promono,credit,user) from refillcoins where card_no=?", card), [Is].EqualTo("GC0425" & member))
                         Assert.That(Scalar("WINGIFT", "select concat(stock,'/',beuse) from tmat where giftno='VIPCARD' and logbrano='001'"), [Is].EqualTo("10/5"))
                     End Sub)
    End Sub

    ' urlsmall lost card found (Button4): only a card returned without the card before (banned, still
    ' bound) is taken; checkout (mode 3) clears its balance, ban and binding without a log row.
    <Test> Public Sub UrlsmallReleasesALostCard()
        Login()
        Dim member = "WXE" & Format(Now, "HHmmss"), memberno = "10R000000075", card = "00017C1175"
        SmallSeed(member, 50, card, memberno, member, "*", 20)
        WithUrlsmall(Sub(f)
                         Click(f, "Button4")
                         PutCard(CardBytes(card), "M", memberno)
                         Assert.That(WaitUntil(Function() Ctl(f, "Msg").Text = "請取會員卡", 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
                         Assert.That(Ctl(f, "member_id").Text, [Is].EqualTo(member))
                         Click(f, "Button10")
                         Assert.That(Scalar("PCOIN", "select concat(newcredit,'/',newticket,'/',ban,'/',giftcard_no) from cardno where card_no=?", card), [Is].EqualTo("0/0//"), String.Join(" | ", Dialogs.Seen))
                         Assert.That(Scalar("PCOIN", "select count(*) from refillcoins where card_no=?", card), [Is].EqualTo(0))
                         Assert.That(CInt(SmallMember()("coin_num")), [Is].EqualTo(50))
                     End Sub)
    End Sub

    ' urlsmall top-up by vouchers (Button9): the bound card names the member, whose vouchers then add up;
    ' checkout adds their bonus to the card and logs it.
    <Test> Public Sub UrlsmallTopsUpACardWithVouchers()
        Login()
        Dim u = Format(Now, "HHmmss"), member = "WXG" & u, memberno = "10R000000076", card = "00017C1176"
        Dim c1 = "CPG" & u & "000000001", c2 = "CPH" & u & "000000002"
        SmallSeed(member, 0, card, memberno, member, "", 0, c1 & ":12", c2 & ":8")
        WithUrlsmall(Sub(f)
                         Click(f, "Button9")
                         PutCard(CardBytes(card), "M", memberno)
                         Assert.That(WaitUntil(Function() Ctl(f, "Msg").Text = "請掃兌換券二維碼...", 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
                         Enter(Ctl(f, "qrcodeno"), c1)
                         Enter(Ctl(f, "qrcodeno"), c2)
                         Assert.That(Ctl(f, "money").Text, [Is].EqualTo("20"))
                         Click(f, "Button10")
                         Assert.That(Scalar("PCOIN", "select concat(newbonus,'/',giftcard_no) from cardno where card_no=?", card), [Is].EqualTo("20/" & member), String.Join(" | ", Dialogs.Seen))
                         Assert.That(Scalar("PCOIN", "select concat(kindno,promono,bonus,user) from refillcoins where card_no=?", card), [Is].EqualTo("GC1420" & member))
                     End Sub)
    End Sub

    ' urlsmall return without the card (Button3): a card still holding bonus coins is refused and the
    ' screen is reset.
    <Test> Public Sub UrlsmallRefusesToReturnACardWithBonus()
        Login()
        Dim member = "WXD" & Format(Now, "HHmmss"), card = "00017C1177"
        SmallSeed(member, 0, card, "10R000000077", member, "", 9)
        Exec("PCOIN", "update cardno set newbonus=4 where card_no=?", card)
        WithUrlsmall(Sub(f)
                         Click(f, "Button3")
                         Enter(Ctl(f, "qrcodeno"), "QR" & member & "0123456789")
                         Dim list = CType(Ctl(f, "cardlist"), ComboBox)
                         list.SelectedIndex = list.Items.IndexOf(card & "-10R000000077")
                         Assert.That(Dialogs.Seen, Has.Some.Contains("贈幣部份尚有餘額"))
                         Assert.That({Ctl(f, "kindname").Text, Ctl(f, "Coins").Text}, [Is].EqualTo({"請選作業選項", "0"}))
                         Assert.That(Scalar("PCOIN", "select concat(newcredit,'/',newbonus,'/',ban) from cardno where card_no=?", card), [Is].EqualTo("9/4/"))
                     End Sub)
    End Sub

    ' urlsmall card checks: a card that is not a mini-program card is refused (once: by the screen open now,
    ' not by one closed while it waited for a card), and so is a card already returned without the card (banned).
    <Test> Public Sub UrlsmallRefusesOtherAndBannedCards()
        Login()
        Dim member = "WXR" & Format(Now, "HHmmss"), card = "00017C1178"
        SmallSeed(member, 0, card, "10R000000078", member, "*", 5)
        WithUrlsmall(Sub(f) Click(f, "Button1"))
        WithUrlsmall(Sub(f)
                         Click(f, "Button1")
                         PutCard(CardBytes("00017C1179"), "M", "1NR000000079")
                         Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("限使用小程序專用卡")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen))
                         LiftCard()
                         Click(f, "Button11")
                         PutCard(CardBytes(card), "M", "10R000000078")
                         Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("已鎖卡,或已無卡還卡")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen))
                         Assert.That({Ctl(f, "Card_no").Text, Ctl(f, "Coins").Text}, [Is].EqualTo({"", "0"}))
                         Assert.That(Dialogs.Seen, Has.Count.EqualTo(2), String.Join(" | ", Dialogs.Seen))
                     End Sub)
    End Sub
End Class
