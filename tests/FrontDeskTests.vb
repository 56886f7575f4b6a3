Imports System.Reflection

' The front-desk screens' jobs that run without a member card: ticket desk, gift counter,
' members, front lists and uploads.
Public Class FrontDeskTests

    Private Shared Function Login() As Form
        Menu()
        Return AppForm("userlogin")
    End Function

    Private Shared Function Field(f As Object, name As String) As Object
        Return CallByName(f, name, CallType.Get)
    End Function

    Private Shared Function Grid(f As Form, name As String) As DataGridView
        Return CType(Ctl(f, name), DataGridView)
    End Function

    Private Shared Function Column(g As DataGridView, col As Integer) As List(Of String)
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(col).Value & "")).ToList()
    End Function

    ' Types text into a box and presses Enter there, as a scanner does.
    Private Shared Sub Enter(c As Control, text As String)
        c.Text = text
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {New KeyPressEventArgs(ChrW(13))})
        Application.DoEvents()
    End Sub

    ' Opens the desk the menu item picks for this area and POS setting, then puts the setting back.
    Private Shared Function OpenDesk(item As String, form As String, area As String, pos As Integer) As Form
        Dim lg = Login()
        Dim oldArea = Field(lg, "Area_Loca"), oldPos = Field(lg, "Pos_ready")
        CallByName(lg, "Area_Loca", CallType.Let, area)
        CallByName(lg, "Pos_ready", CallType.Let, pos)
        Try
            Return Open(item, form)
        Finally
            CallByName(lg, "Area_Loca", CallType.Let, oldArea)
            CallByName(lg, "Pos_ready", CallType.Let, oldPos)
        End Try
    End Function

    Private Shared Function Filled(g As DataGridView, col As Integer) As List(Of String)
        Return Column(g, col).Where(Function(v) v <> "").ToList()
    End Function

    Private Shared ReadOnly Today10 As String = Format(Today, "yyyy-MM-dd")

    ' fgift: Load lists this booth's gifts with stock; Button2 finds by code prefix, all stock.
    <Test> Public Sub FgiftListsBoothGiftsAndSearchesByCode()
        Dim booth = CStr(Field(Login(), "Booth_No"))
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,talking,stock) values ('FGT01','Bear','001',?,5,5),('FGT02','Cat','001',?,0,0)", booth, booth)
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

    ' seeksmall: the cards bound to a mini-program id at this branch, with their totals; a locked card adds nothing.
    <Test> Public Sub SeeksmallListsBoundCardsAndTotals()
        Exec("PCOIN", "insert into cardno (giftcard_no,card_no,memberno,lastbrano,lastdate,lasttime,newcredit,newbonus,newticket,ban) values " &
             "('SMQ1','C1','M1','001',?,'10:00:00',100,20,7,''),('SMQ1','C2','M2','001',?,'11:00:00',50,0,3,'*'),('SMQ1','C3','M3','002',?,'12:00:00',9,9,9,'')", Today10, Today10, Today10)
        Dim f = Open("Front124ToolStripMenuItem", "seeksmall")
        Ctl(f, "memberid").Text = "SMQ1"
        Click(f, "Button1")
        Dim g = Grid(f, "cardlist")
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
        Exec("PCOIN", "insert into eleticket (vdate,qty,mach_no,machno) values (?,30,'TMX1',''),(?,12,'TMX1','')", day, day)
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

    ' uploadtrade: new local cards of this store go up to the central VIPCARD and are marked sent.
    <Test> Public Sub UploadtradeSendsNewCardsToCentral()
        Login()
        Exec("PCOIN", "insert into cardno (storeno,cardno,memberno,cardkind,mark,issuedate,lastdate,newticket) values (26104,9101,'UT1','T','',?,?,44)", Today10, Today10)
        Dim f = Open("Front10ToolStripMenuItem", "uploadtrade")
        Dialogs.Start()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Scalar("VIPCARD", "select newticket from cardno where cardno=9101 and storeno='26104'"), [Is].EqualTo(44))
        Assert.That(Scalar("PCOIN", "select mark from cardno where cardno=9101"), [Is].EqualTo("*"))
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
        Dim booth = CStr(Field(Login(), "Booth_No"))
        Dim gift = "EXG" & k & "0001", other = "EXG" & k & "0002"
        Exec("WINGIFT", "insert into mgift (giftno,gift,natcode,untick,sectick,unpri,logbrano) values (?,'Robot','',30,'30',10,'001'),(?,'Yoyo','',20,'20',5,'001')", gift, other)
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,talking,stock,fstock,untick,unpri) values (?,'Robot','001',?,5,5,5,30,10),(?,'Yoyo','001',?,5,5,5,20,5)", gift, booth, other, booth)
        Dim paper = Format(Now, "yyMMdd") & "10000" & Asc(k) Mod 10 & "00040"
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind,mark) values (?,?,'T','')", paper, Today10)
        Dim tickin0 = CInt(If(Scalar("WINGIFT", "select tickin from teater where date=? and logbrano='001'", Today10), 0))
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
        Assert.That(Filled(g, 0), [Is].Empty)
        f.Hide()
    End Sub

    ' Gift counter rules: a shelf barcode finds the gift; no more than the booth holds; a used or misread voucher is refused; no
    ' confirm without vouchers; cancel gives the vouchers back.
    <Test> Public Sub ExchangeRefusesShortStockUsedVouchersAndEmptyPayment()
        Dim booth = CStr(Field(Login(), "Booth_No"))
        Exec("WINGIFT", "insert into mgift (giftno,gift,natcode,untick,sectick,unpri,logbrano) values ('EXR00001','Top','4710000000099',10,'10',1,'001')")
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,talking,stock) values ('EXR00001','Top','001',?,1,1)", booth)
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

    ' rfeditmember: a member is found by phone, ID number or name, and a double-click on the list
    ' opens the member; an unknown phone is reported.
    <Test> Public Sub RfeditmemberFindsMemberByPhoneIdAndName()
        Login()
        Exec("VIPCARD", "insert into member (memberno,fullname,tel,certificateno,date,birthday,nickname,storeno,cardno) values ('RFM000012345','Lin Test','0911222333','A123456789',?,'1990-01-02','Lin',26104,12345)", Today10)
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        Ctl(f, "ltel").Text = "0900000000"
        Click(f, "Button4")
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無此電話"))
        Ctl(f, "ltel").Text = "0911222333"
        Click(f, "Button4")
        Dim g = Grid(f, "Grid1")
        Assert.That(Column(g, 0), [Is].EqualTo({"RFM000012345"}))
        Ctl(f, "id").Text = "A123456789"
        Click(f, "Button6")
        Assert.That(Column(g, 1), [Is].EqualTo({"Lin Test"}))
        Ctl(f, "fullname").Text = "Lin Test"
        Click(f, "Button5")
        Assert.That(Column(g, 3), [Is].EqualTo({"0911222333"}))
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

    ' rfeditmember by account: the members of one account, newest first; an unknown account is reported.
    <Test> Public Sub RfeditmemberFindsMembersByAccount()
        Login()
        Exec("VIPCARD", "insert into member (memberno,fullname,tel,certificateno,date,member_no) values ('RFA000000001','Old Wu','0922','B1','2021-01-01','ACX90001'),('RFA000000002','New Wu','0933','B2','2022-02-02','ACX90001')")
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
        Exec("PCOIN", "insert into cardno (memberno,lastbrano,storeno,cardno,card_no,member_no,newticket,cardkind,class,lastdate) values ('RFU000000001','0X8',26104,888,'0001AB88','ACU1',17,'C','N','2024-01-02')")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        Ctl(f, "vstoreno").Text = "SX8"
        For Each m In {"RFU000000009", "RFU000000001"}
            Ctl(f, "memberno").Text = m
            CType(Ctl(f, "Button18"), Button).Enabled = True
            Click(f, "Button18")
        Next
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無帳戶資料").And.Some.Contains("帳戶完成上傳"), String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("VIPCARD", "select group_concat(concat(brano,'/',newticket,'/',card_no,'/',lastdate)) from cardno where memberno like 'RFU%'"), [Is].EqualTo("0X8/17/0001AB88/2024-01-02"))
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
End Class
