Imports System.Reflection

' The Data, receiving, issue/adjust and Day menus' screens: each job run from its menu item on seeded rows.
Public Class DataDayTests

    ''' <summary>
    ''' Today's date as ten-character yyyy-MM-dd text, the form the seeded date columns and the
    ''' screens' date boxes use. It is set once when the class is first used, while some tests call
    ''' Format(Today, ...) again themselves.
    ''' </summary>
    Private Shared ReadOnly Today10 As String = Format(Today, "yyyy-MM-dd")

    ' Every message box of a test is answered (OK unless the test says otherwise), so none can block the run.
    <SetUp> Public Sub AnswerDialogs()
        ' Menu() comes first; elsewhere its result is the form whose "mainMenu" strip holds the
        ' items, so every test starts with that form at hand.
        Menu()
        ' Called with no result, so boxes get the default OK. Tests that need Yes or No call
        ' Dialogs.Start again with that result before the step that asks.
        Dialogs.Start()
    End Sub

    <TearDown> Public Sub StopAnswering()
        ' Runs after every test, whether it passed or failed, so answering set up by one test does
        ' not carry into the next.
        Dialogs.Stop()
    End Sub

    ' Fills the begin/end date boxes byy..edd of a date-range screen.
    Private Shared Sub Dates(f As Form, b As String, e As String)
        ' b must be yyyy-MM-dd text: Substring(0,4) is the year, (5,2) the month and (8,2) the
        ' day, skipping both dashes. A string shorter than ten characters throws
        ' ArgumentOutOfRangeException.
        Ctl(f, "byy").Text = b.Substring(0, 4) : Ctl(f, "bmm").Text = b.Substring(5, 2) : Ctl(f, "bdd").Text = b.Substring(8, 2)
        ' The end date fills eyy, emm and edd the same way. Month and day keep their leading zero
        ' because the text is copied as is, not parsed.
        Ctl(f, "eyy").Text = e.Substring(0, 4) : Ctl(f, "emm").Text = e.Substring(5, 2) : Ctl(f, "edd").Text = e.Substring(8, 2)
    End Sub

    ' Answers the print dialog (the form a CommonDialog shows) with OK, so the job prints to the default printer.
    ' Prints through the print button (no preview) and gives the text of the PDF printed.
    Private Shared Function Printed(f As Form, button As String) As String
        ' Fails unless Prints reports a PDF for the button within the 30000 limit it is given. The
        ' failure message joins every box text seen so far, so a refusal that stopped the print
        ' shows in the report.
        Assert.That(Prints(f, button, 30000), [Is].True, "no PDF printed; " & String.Join(" | ", Dialogs.Seen))
        ' Answering is started again after the print, so message boxes later in the same test are
        ' still answered with OK.
        Dialogs.Start()
        ' The newest PDF's text is returned, so callers check printed content with Does.Contain
        ' rather than page layout.
        Return LastPdfText()
    End Function

    ' spend: double-click a price cell, type, Enter: spend and tmat take the new price.
    <Test> Public Sub SpendEditsPriceOfAConsumable()
        ' The same consumable is seeded in spend and in tmat at price 10 for branch 001, so the
        ' one edit can be seen reaching both tables.
        Exec("WINGIFT", "insert into spend (giftno,gift,unit,unpri,logbrano) values ('SP01','Tape','roll',10,'001')")
        Exec("WINGIFT", "insert into tmat (giftno,gift,unit,unpri,logbrano) values ('SP01','Tape','roll',10,'001')")
        Dim f = Open("Data13ToolStripMenuItem", "spend")
        Dim g = Grid(f)
        ' The row is found by the code in column 0 rather than assumed to be first, since spend
        ' may hold other rows.
        Dim row = Column(g, 0).IndexOf("SP01")
        Assert.That(row, [Is].GreaterThanOrEqualTo(0))
        ' Cell 3 is the price column. The double-click edits whichever cell is current, so it must
        ' be set first.
        g.CurrentCell = g.Rows(row).Cells(3)
        ' Raise calls the grid's protected OnDoubleClick by reflection, so the screen's
        ' DoubleClick handler runs as it would for a user.
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        Dim box = Ctl(f, "TextBox1")
        ' The editor TextBox1 is shown only by a double-click on a real row; the empty-list spend
        ' test checks the other case.
        Assert.That(box.Visible, [Is].True)
        box.Text = "12.5"
        ' Enter commits the typed 12.5: it must be written to spend and tmat, and the editor
        ' hidden again.
        Enter(box)
        Assert.That(Scalar("WINGIFT", "select unpri from spend where giftno='SP01'"), [Is].EqualTo(12.5))
        Assert.That(Scalar("WINGIFT", "select unpri from tmat where giftno='SP01'"), [Is].EqualTo(12.5))
        Assert.That(box.Visible, [Is].False)
        f.Close()
    End Sub

    ' tmenu Data12: postcodes copied from VIPCARD into PCOIN, old rows dropped; No leaves them.
    <Test> Public Sub Data12CopiesPostcodesIntoPcoin()
        ' VIPCARD is the source: one city with one area under it.
        Exec("VIPCARD", "insert into citycode (citycode,cityname) values ('A1','North')")
        Exec("VIPCARD", "insert into areacode (citycode,areacode,cityarea) values ('A1','10001','Centre')")
        ' An old city row in the target PCOIN shows whether the copy cleared the table first.
        Exec("PCOIN", "insert into citycode (citycode,cityname) values ('ZZ','Old')")
        ' The menu item is clicked straight from the main menu strip, because this job opens no
        ' screen of its own.
        Dim item = MenuItem(CType(Ctl(Menu(), "mainMenu"), MenuStrip).Items, "Data12ToolStripMenuItem")
        ' Answering No to the confirmation copies nothing, so the old row must still be there.
        Dialogs.Start(DialogResult.No)
        item.PerformClick()
        Assert.That(Scalar("PCOIN", "select count(*) from citycode where citycode='ZZ'"), [Is].EqualTo(1))
        ' With Yes the copy runs: the old row is dropped, and the city and its area arrive with
        ' their names.
        Dialogs.Start(DialogResult.Yes)
        item.PerformClick()
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載完成"))
        Assert.That(Scalar("PCOIN", "select count(*) from citycode where citycode='ZZ'"), [Is].EqualTo(0))
        Assert.That(Scalar("PCOIN", "select cityname from citycode where citycode='A1'"), [Is].EqualTo("North"))
        Assert.That(Scalar("PCOIN", "select cityarea from areacode where areacode='10001'"), [Is].EqualTo("Centre"))
    End Sub

    ' seekmach: HQ machine master by code prefix (Button1) and by part of the name (Button2).
    <Test> Public Sub SeekmachFindsHqMachinesByCodeAndName()
        ' Two HQ machines in PCOIN's intranet.bb1 share the code prefix SKM but have unrelated
        ' names.
        Exec("PCOIN", "insert into intranet.bb1 (bb1no,bb1name,bb1eng) values ('SKM01','Claw King','CK'),('SKM02','Drum Hero','DH')")
        Dim f = Open("Data05ToolStripMenuItem", "seekmach")
        Ctl(f, "Des_Code").Text = "SKM"
        Dialogs.Start()
        ' Button1 matches codes by prefix, so SKM returns both rows, listed in code order.
        Click(f, "Button1")
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"SKM01", "SKM02"}))
        ' The same Des_Code box feeds the name search. Drum is part of one name only, so Button2
        ' lists that machine alone.
        Ctl(f, "Des_Code").Text = "Drum"
        Click(f, "Button2")
        ' Neither search raised a message box, though both returned rows.
        Assert.That(Dialogs.Seen, [Is].Empty)
        Assert.That(Column(Grid(f), 1), [Is].EqualTo({"Drum Hero"}))
        f.Close()
    End Sub

    ' exgift: booth ledger of one gift: its name from fgift and its subdaylist counts by date.
    <Test> Public Sub ExgiftShowsBoothLedgerOfAGift()
        ' Booth() gives this branch's booth code. fgift and subdaylist rows carry it, and the
        ' screen finds them by it.
        Dim b = Booth()
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth) values ('EXG01','Owl','001',?)", b)
        ' The count row has prestk 4, stock 6 and talking 2, so the grid's stock cell can be told
        ' apart from the others.
        Exec("WINGIFT", "insert into subdaylist (giftno,gift,logbrano,booth,date,time,prestk,stock,talking) values ('EXG01','Owl','001',?,?,'10:00:00','4',6,'2')", b, Today10)
        Dim f = Open("Day052ToolStripMenuItem", "exgift")
        Ctl(f, "giftno").Text = "EXG01"
        ' Button1 fills the gift name from fgift and the dated rows from subdaylist for the code
        ' typed.
        Click(f, "Button1")
        Assert.That(Ctl(f, "gift").Text, [Is].EqualTo("Owl"))
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({Today10}))
        ' Cell 7 holds the count's stock, 6.
        Assert.That(CStr(Grid(f).Rows(0).Cells(7).Value), [Is].EqualTo("6"))
        f.Close()
    End Sub

    ' paperlist: vouchers issued in a range with totals in and out (paperno: yymmdd, hhmmss, qty in chars 13-17).
    <Test> Public Sub PaperlistTotalsVouchersOfARange()
        ' The quantity sits in characters 13 to 17 of paperno: 00040, 00025 and 00099, so 40, 25
        ' and 99. Only the second voucher has an intime, and the third is a month before the
        ' range.
        Exec("WINGIFT", "insert into paperout (paperno,outdate,intime,user) values ('261201100000000401','2026-12-01','','u'),('261202110000000252','2026-12-02','2026-12-03 10:00:00','u'),('261101110000000993','2026-11-01','','u')")
        Dim f = Open("Day06ToolStripMenuItem", "paperlist")
        ' On open, before any range is chosen, total sums vouchers with no intime over all dates:
        ' 40 + 99 = 139. The 25 of the voucher with an intime is left out.
        Assert.That(Ctl(f, "total").Text, [Is].EqualTo("139"))
        Dates(f, "2026-12-01", "2026-12-02")
        Click(f, "Button1")
        ' EquivalentTo ignores order. The voucher from the month before falls outside the range.
        Assert.That(Column(Grid(f), 1), [Is].EquivalentTo({"261201100000000401", "261202110000000252"}))
        ' Within the range, QTY is the voucher with no intime (40) and QTYIN the one with an
        ' intime (25).
        Assert.That(Ctl(f, "QTY").Text, [Is].EqualTo("40"))
        Assert.That(Ctl(f, "QTYIN").Text, [Is].EqualTo("25"))
        f.Close()
    End Sub

    ' subdaylist: Button1 lists the count times of a day; picking one lists that count's gifts; Button2 prints it.
    <Test> Public Sub SubdaylistListsACountOfTheDay()
        Dim b = Booth()
        ' Two gifts at the first count time and one at the second, all on the same day, so the
        ' time list must hold two entries.
        Exec("WINGIFT", "insert into subdaylist (giftno,gift,logbrano,booth,date,time,stock) values ('SDL01','Fox','001',?,'2026-11-20','09:30:00',3),('SDL03','Emu','001',?,'2026-11-20','09:30:00',1),('SDL02','Elk','001',?,'2026-11-20','18:00:00',4)", b, b, b)
        Dim f = Open("Day051ToolStripMenuItem", "subdaylist")
        Ctl(f, "yy").Text = "2026" : Ctl(f, "mm").Text = "11" : Ctl(f, "dd").Text = "20"
        Click(f, "Button1")
        Dim vtime = CType(Ctl(f, "vtime"), ComboBox)
        ' vtime lists each distinct count time of the day once, earliest first, even though the
        ' first time has two rows.
        Assert.That(vtime.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToList(), [Is].EqualTo({"09:30:00", "18:00:00"}))
        vtime.SelectedItem = vtime.Items(0)
        ' DoEvents lets the selection's handlers fill the grid before the print is taken.
        Application.DoEvents()
        Assert.That(Printed(f, "Button2"), Does.Contain("SDL03"))
        vtime.SelectedItem = vtime.Items(1)
        Application.DoEvents()
        ' The later count lists its own single row; the two rows of the earlier count are gone
        ' from the grid.
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"SDL02"}))
        ' The earlier, longer count's rows are not printed again.
        Assert.That(Printed(f, "Button2"), Does.Contain("SDL02").And.Contain("Elk").And.Not.Contain("SDL03"))
        f.Close()
    End Sub

    ' exgdaylist: exchanges of one gift in a range, with the quantity total.
    <Test> Public Sub ExgdaylistListsExchangesOfAGift()
        ' Quantities 2 and 3 fall inside the range; the 7 belongs to the month before and must not
        ' count.
        Exec("WINGIFT", "insert into exglist (vtime,giftno,gift,untick,qty,cardno) values ('2026-10-05 10:00:00','EGD01','Yak',50,2,'C1'),('2026-10-06 11:00:00','EGD01','Yak',50,3,'C2'),('2026-09-01 11:00:00','EGD01','Yak',50,7,'C3')")
        Dim f = Open("Day055ToolStripMenuItem", "exgdaylist")
        Ctl(f, "giftno").Text = "EGD01"
        Dates(f, "2026-10-01", "2026-10-31")
        Dialogs.Start()
        Click(f, "Button1")
        Assert.That(Ctl(f, "gift").Text, [Is].EqualTo("Yak"))
        ' GRID1 can carry blank rows and the new-row placeholder, so only rows with a value in
        ' column 0 are counted: the two in range.
        Assert.That(Grid(f, "GRID1").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow AndAlso CStr(r.Cells(0).Value & "") <> ""), [Is].EqualTo(2))
        ' Label5 totals the listed quantities: 2 + 3 = 5.
        Assert.That(Ctl(f, "Label5").Text, [Is].EqualTo("5"))
        f.Close()
    End Sub

    ' disexglist: discounted exchanges (ban D) of a range, tickets qty * round(untick * exrate / 100); printed.
    <Test> Public Sub DisexglistListsDiscountedExchanges()
        ' The first exchange is discounted (ban D) at rate 80. The second has no ban and rate 100,
        ' so the list must leave it out.
        Exec("WINGIFT", "insert into exglist (vtime,giftno,gift,untick,qty,ban,exrate,cardno) values ('2026-08-05 10:00:00','DEX01','Bee',100,2,'D',80,'C1'),('2026-08-05 11:00:00','DEX02','Ant',100,1,'',100,'C2')")
        Dim f = Open("Day054ToolStripMenuItem", "disexglist")
        Dates(f, "2026-08-01", "2026-08-31")
        Dialogs.Start()
        Click(f, "Button1")
        Dim g = Grid(f, "GRID1")
        ' Blank cells of GRID1's spare rows are filtered out before the codes are compared.
        Assert.That(Column(g, 1).Where(Function(s) s <> "").ToList(), [Is].EqualTo({"DEX01"}))
        ' Cell 6 holds the tickets: qty 2 × round(100 × 80 / 100) = 2 × 80 = 160.
        Assert.That(CStr(g.Rows(0).Cells(6).Value), [Is].EqualTo("160"))
        ' Label7 totals only the discounted row, so it matches that row's 160.
        Assert.That(Ctl(f, "Label7").Text, [Is].EqualTo("160"))
        Assert.That(Printed(f, "Button2"), Does.Contain("DEX01").And.Not.Contain("DEX02"))
        f.Close()
    End Sub

    ' historylist: card changes of a range from cardmember and handcard, and for one member only.
    <Test> Public Sub HistorylistListsCardChangesOfARange()
        ' Each seeded row gives one line of the list: an opening from cardmember and a hand entry
        ' from handcard.
        Exec("WINGIFT", "insert into cardmember (vtime,fntick,extick,handname,cardno,memberno) values ('2026-07-03 10:00:00',5,10,'open','HC1','T01000000777')")
        Exec("WINGIFT", "insert into handcard (vtime,fntick,addtick,handname,machno,machine,cardno,memberno) values ('2026-07-04 10:00:00',15,20,'hand','M9','Claw','HC2','T01000000888')")
        Dim f = Open("Day07ToolStripMenuItem", "historylist")
        Dates(f, "2026-07-01", "2026-07-31")
        ' An empty Memberno means no member filter, so both members' rows appear.
        Ctl(f, "Memberno").Text = ""
        Click(f, "Button1")
        Assert.That(Column(Grid(f), 7), [Is].EquivalentTo({"HC1", "HC2"}))
        ' Column 3 adds the row's two counts: the opening's fntick 5 + extick 10 = 15, and the
        ' hand entry's fntick 15 + addtick 20 = 35.
        Assert.That(Column(Grid(f), 3), [Is].EquivalentTo({"15", "35"}))
        ' T01777 is padded with zeros after T01 to the stored T01000000777, so only the opening's
        ' member remains.
        Ctl(f, "Memberno").Text = "T01777"
        Click(f, "Button1")
        Assert.That(Column(Grid(f), 7), [Is].EqualTo({"HC1"}))
        f.Close()
    End Sub

    ' promolist: promotions awarded in a range (mempromo), listed and printed.
    <Test> Public Sub PromolistListsPromotionsOfARange()
        ' The June promotion falls inside the range and the May one before it. cardno is numeric
        ' in this table.
        Exec("PCOIN", "insert into mempromo (vtime,promono,promoname,memberno,ticketqty,cardno) values ('2026-06-10 10:00:00','7','Spring','T01000000001',30,11),('2026-05-10 10:00:00','8','Old','T01000000002',5,12)")
        Dim f = Open("Day02ToolStripMenuItem", "promolist")
        Dates(f, "2026-06-01", "2026-06-30")
        Click(f, "Button1")
        Assert.That(Column(Grid(f), 2), [Is].EqualTo({"Spring"}))
        ' Cell 4 shows the promotion's ticketqty, 30.
        Assert.That(CStr(Grid(f).Rows(0).Cells(4).Value), [Is].EqualTo("30"))
        Assert.That(Printed(f, "Button2"), Does.Contain("Spring").And.Not.Contain("Old"))
        f.Close()
    End Sub

    ' bonuslist: F6 bonus openings of a range, by machine; a machine fix needs user level 18.
    <Test> Public Sub BonuslistListsBonusOpeningsAndGatesTheFix()
        ' One F6 bonus row on BM1 and one F2 hand row on BM2, the same day.
        Exec("WINGIFT", "insert into handcard (vtime,date,handname,machno,machine,handkind,cardno,addtick,user,memberno) values ('2026-05-02 10:00:00','2026-05-02','bonus','BM1','Claw','F6','BC1',40,'u','T01000000005'),('2026-05-02 11:00:00','2026-05-02','hand','BM2','Drum','F2','BC2',9,'u','T01000000006')")
        Dim f = Open("Day03ToolStripMenuItem", "bonuslist")
        Dates(f, "2026-05-01", "2026-05-31")
        Ctl(f, "machno").Text = ""
        ' With the machine box empty, only the F6 row is listed.
        Click(f, "Button1")
        Dim g = Grid(f)
        Assert.That(Column(g, 5), [Is].EqualTo({"BC1"}))
        Ctl(f, "machno").Text = "BM2"
        ' With a machine code, the list follows that machine, so BM2's F2 row is shown, though the
        ' open search left it out.
        Click(f, "Button1")
        Assert.That(Column(g, 5), [Is].EqualTo({"BC2"}))
        ' User_level is read from the login form by name with CallByName. It is used here as an
        ' array whose element 18 the correction step checks.
        Dim levels = CType(CallByName(AppForm("userlogin"), "User_level", CallType.Get), Array)
        Dim old = levels.GetValue(18)
        ' CTypeDynamic turns 0 into whatever element type the array has, so SetValue does not
        ' throw a cast error.
        levels.SetValue(CTypeDynamic(0, levels.GetType().GetElementType()), 18)
        Try
            ' Cell 2 is where the machine correction starts, as in the handcard tests.
            g.CurrentCell = g.Rows(0).Cells(2)
            Dialogs.Start()
            Raise(g, "OnDoubleClick", EventArgs.Empty)
            ' With right 18 cleared, the double-click gives a refusal box and the editor stays
            ' hidden.
            Assert.That(Dialogs.Seen, Has.Some.Contains("未開此權限"))
            Assert.That(Ctl(f, "TextBox1").Visible, [Is].False)
        Finally
            ' Restored in Finally, so later tests keep the login's original rights even when an
            ' assertion above fails.
            levels.SetValue(old, 18)
        End Try
        f.Close()
    End Sub

    ' dayteater: a month's ticket movement per day, with the day's F2 hand entries.
    <Test> Public Sub DayteaterSumsTicketMovementOfAMonth()
        ' One day's teater row: tickout 70 and two paper counts, 1 and 2.
        Exec("WINGIFT", "insert into teater (date,logbrano,tickout,bonusout,tpaperout,bpaperout) values ('2026-04-03','001',70,5,1,2)")
        ' An F2 hand entry of 12 on the same day, which the day's row must pick up.
        Exec("WINGIFT", "insert into handcard (vtime,date,handkind,addtick,cardno) values ('2026-04-03 10:00:00','2026-04-03','F2',12,'DT1')")
        Dim f = Open("Front09ToolStripMenuItem", "dayteater")
        ' The month is typed as 4 without a leading zero, and the screen must still find the day's
        ' row.
        Ctl(f, "yy").Text = "2026" : Ctl(f, "mm").Text = "4"
        Click(f, "Button1")
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"2026-04-03"}))
        Assert.That(Ctl(f, "ticketout").Text, [Is].EqualTo("70"))
        ' paperout adds the two paper counts: tpaperout 1 + bpaperout 2 = 3.
        Assert.That(Ctl(f, "paperout").Text, [Is].EqualTo("3"))
        ' Cell 2 shows the day's F2 addtick, 12.
        Assert.That(CStr(Grid(f).Rows(0).Cells(2).Value), [Is].EqualTo("12"))
        f.Close()
    End Sub

    ' dayteater: an emptied year box reads as year 0 (no rows) instead of throwing.
    <Test> Public Sub DayteaterTakesAnEmptyYear()
        Dim f = Open("Front09ToolStripMenuItem", "dayteater")
        ' The year box is emptied while the month stays valid.
        Ctl(f, "yy").Text = "" : Ctl(f, "mm").Text = "4"
        Click(f, "Button1")
        ' An empty grid with no exception shows the empty year was read as 0.
        Assert.That(Column(Grid(f), 0), [Is].Empty)
        f.Close()
    End Sub
    ' fissue: warehouse to booth; more than the warehouse holds is refused, then the issue moves stock.
    <Test> Public Sub FissueIssuesWarehouseGiftsToTheBooth()
        Dim b = Booth()
        ' The warehouse (mgift) holds 10 of the gift.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,untick,unpri) values ('FIS01','Seal','001',10,10,50,3)")
        Dim f = Open("Adjust01ToolStripMenuItem", "fissue")
        ' Button1 opens a new entry before any box is filled.
        Click(f, "Button1")
        Ctl(f, "giftno").Text = "FIS01"
        ' Enter in giftno looks the gift up in mgift and fills its name.
        Enter(Ctl(f, "giftno"))
        Assert.That(Ctl(f, "gift").Text, [Is].EqualTo("Seal"))
        Dialogs.Start()
        ' 20 is more than the 10 in the warehouse, so the save is refused with one box.
        Ctl(f, "qty").Text = "20"
        Click(f, "Button6")
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        Ctl(f, "qty").Text = "4"
        ' The count stays at 1, so saving 4 raised no message.
        Click(f, "Button6")
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        ' The booth row in fgift and the day's daylist row both show the 4 issued.
        Assert.That(Scalar("WINGIFT", "select talking from fgift where giftno='FIS01' and booth=?", b), [Is].EqualTo(4))
        Assert.That(Scalar("WINGIFT", "select talking from daylist where giftno='FIS01' and booth=?", b), [Is].EqualTo(4))
        ' The warehouse drops by the same amount: 10 − 4 = 6.
        Assert.That(Scalar("WINGIFT", "select talking from mgift where giftno='FIS01'"), [Is].EqualTo(6))
        ' The issue is logged with kind A, the kind of warehouse-to-booth issues.
        Assert.That(Scalar("WINGIFT", "select sum(qty) from issue where giftno='FIS01' and kindno='A'"), [Is].EqualTo(4))
        Assert.That(Column(Grid(f), 1), Has.Member("FIS01"))
        f.Close()
    End Sub

    ' missue / pissue: warehouse to a machine (kinds B and F); an unknown machine is refused.
    <TestCase("Adjust02ToolStripMenuItem", "missue", "MIS", "B", "A")>
    <TestCase("Adjust03ToolStripMenuItem", "pissue", "PIS", "F", "F")>
    Public Sub IssuesWarehouseGiftsToAMachine(item As String, form As String, code As String, kind As String, machKind As String)
        ' code keeps each case's rows apart (MISM and PISM). The machine gets the kind its screen
        ' accepts: A for missue, F for pissue.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values (?,'Claw',?,'001')", code & "M", machKind)
        ' The warehouse holds 8 of the gift for each case.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,untick,unpri) values (?,'Crab','001',8,8,20,2)", code & "01")
        Dim f = Open(item, form)
        ' Button1 opens an entry; answering starts after it, so only the refusal below is counted.
        Click(f, "Button1")
        Dialogs.Start()
        Ctl(f, "machno").Text = "NOSUCH"
        Enter(Ctl(f, "machno"))
        ' An unknown machine code gives exactly one box.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        Ctl(f, "machno").Text = code & "M"
        Enter(Ctl(f, "machno"))
        ' A known code fills the machine's name from the machine table.
        Assert.That(Ctl(f, "machine").Text, [Is].EqualTo("Claw"))
        Ctl(f, "giftno").Text = code & "01"
        Enter(Ctl(f, "giftno"))
        Ctl(f, "qty").Text = "3"
        Click(f, "Button6")
        ' The machine's vmachine row now holds the 3 issued.
        Assert.That(Scalar("WINGIFT", "select talking from vmachine where machno=? and giftno=?", code & "M", code & "01"), [Is].EqualTo(3))
        ' The issue is logged under the screen's kind: B for missue, F for pissue.
        Assert.That(Scalar("WINGIFT", "select qty from issue where machno=? and kindno=?", code & "M", kind), [Is].EqualTo(3))
        ' The warehouse drops from 8 to 5.
        Assert.That(Scalar("WINGIFT", "select talking from mgift where giftno=?", code & "01"), [Is].EqualTo(5))
        f.Close()
    End Sub

    ' allissue: all warehouse stock of one supplier goes to the booth; an unknown supplier is refused.
    <Test> Public Sub AllissueIssuesASuppliersWholeStock()
        Dim b = Booth()
        Exec("WINGIFT", "insert into supp (compno,comp,ecomp) values ('AQ','Aqua','Aqua Co')")
        ' The supplier's second gift has no stock, so the whole-stock issue must skip it.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,untick,unpri) values ('AQ001','Koi','001',5,5,10,1),('AQ002','Eel','001',0,0,10,1)")
        Dim f = Open("adjust05ToolStripMenuItem", "allissue")
        ' QQ is not in supp, so Button1 is refused with one box.
        Ctl(f, "compno").Text = "QQ"
        Dialogs.Start()
        Click(f, "Button1")
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        Ctl(f, "compno").Text = "AQ"
        ' Typing the known code fills ecomp without Enter, from the text change alone.
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("Aqua Co"))
        ' Yes answers the confirmation of the whole-stock issue.
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button1")
        ' Only the gift with stock is listed; the one with 0 is skipped.
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"AQ001"}))
        ' All 5 go to the booth: fgift 5, mgift 0, and one issue row of 5.
        Assert.That(Scalar("WINGIFT", "select talking from fgift where giftno='AQ001' and booth=?", b), [Is].EqualTo(5))
        Assert.That(Scalar("WINGIFT", "select talking from mgift where giftno='AQ001'"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select qty from issue where giftno='AQ001'"), [Is].EqualTo(5))
        f.Close()
    End Sub

    ' handcard: manual card entries of a range, printed; a bonus (F6) row's machine is corrected by double-click.
    <Test> Public Sub HandcardListsEntriesAndFixesAMachine()
        ' HCM2 is the machine the entry will be moved to; HCM1 in the entry has no machine row.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values ('HCM2','Drum','A','001')")
        ' An F6 bonus entry with fntick 10 and addtick 30.
        Exec("WINGIFT", "insert into handcard (vtime,date,handname,machno,machine,handkind,cardno,fntick,addtick) values ('2026-03-03 10:00:00','2026-03-03','bonus','HCM1','Claw','F6','HK1',10,30)")
        Dim f = Open("Day01ToolStripMenuItem", "handcard")
        Dates(f, "2026-03-01", "2026-03-31")
        Click(f, "Button1")
        Dim g = Grid(f)
        Assert.That(Column(g, 5), [Is].EqualTo({"HK1"}))
        ' Cell 8 shows fntick + addtick = 10 + 30 = 40.
        Assert.That(CStr(g.Rows(0).Cells(8).Value), [Is].EqualTo("40"))
        ' The print comes before the correction, so it carries the stored machine code HCM1 and
        ' the entry time.
        Assert.That(Printed(f, "Button2"), Does.Contain("2026-03-03 10:00:00").And.Contain("HCM1"))
        g.CurrentCell = g.Rows(0).Cells(2)
        ' A double-click on the machine cell shows TextBox1 for the new code.
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        Ctl(f, "TextBox1").Text = "HCM2"
        ' Enter looks HCM2 up in the machine table and writes the name found, Drum, to the
        ' handcard row.
        Enter(Ctl(f, "TextBox1"))
        Assert.That(Scalar("WINGIFT", "select machine from handcard where cardno='HK1'"), [Is].EqualTo("Drum"))
        ' The grid's name cell (3) is refreshed in place, without running the search again.
        Assert.That(CStr(g.Rows(0).Cells(3).Value), [Is].EqualTo("Drum"))
        f.Close()
    End Sub

    ' handcredit: manual game-point entries of a range (PCOIN handcredit), listed and printed.
    <Test> Public Sub HandcreditListsEntriesOfARange()
        ' One entry inside the range and one in the month before.
        Exec("PCOIN", "insert into handcredit (vtime,date,handname,machno,machine,handkind,cardno,fntick,addtick) values ('2026-02-03 10:00:00','2026-02-03','pts','HDM1','Claw','F2','HD1',5,25),('2026-01-03 10:00:00','2026-01-03','pts','HDM1','Claw','F2','HD0',5,25)")
        Dim f = Open("Front10ToolStripMenuItem1", "handcredit")
        Dates(f, "2026-02-01", "2026-02-28")
        Click(f, "Button1")
        Assert.That(Column(Grid(f), 5), [Is].EqualTo({"HD1"}))
        ' Cell 8 shows fntick 5 + addtick 25 = 30.
        Assert.That(CStr(Grid(f).Rows(0).Cells(8).Value), [Is].EqualTo("30"))
        ' The earlier month's entry must not reach the print.
        Assert.That(Printed(f, "Button2"), Does.Contain("2026-02-03 10:00:00").And.Not.Contain("2026-01-03"))
        f.Close()
    End Sub

    ' exglist: a member's exchanges found by member no. (short form padded); an unknown one is refused.
    <Test> Public Sub ExglistListsAMembersExchanges()
        ' The card is in PCOIN cardno at store 1; its exchanges are stored in WINGIFT under the
        ' full member number.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno) values ('T01000000321','','CN321',321,1)")
        Exec("WINGIFT", "insert into exglist (vtime,giftno,gift,untick,qty,memberno,cardno) values ('2026-02-02 10:00:00','EXL01','Pig',30,2,'T01000000321','x')")
        Dim f = Open("Day053ToolStripMenuItem", "exglist")
        Dialogs.Start()
        Ctl(f, "Memberno").Text = "T01999"
        Click(f, "Button1")
        ' T01999 pads to a number with no card, so the search is refused with a box.
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無此卡號"))
        Ctl(f, "Memberno").Text = "T01321"
        Click(f, "Button1")
        ' T01321 is padded with zeros after T01 to the twelve-character T01000000321, and the
        ' padded number is written back to the box.
        Assert.That(Ctl(f, "Memberno").Text, [Is].EqualTo("T01000000321"))
        Dim g = Grid(f, "GRID1")
        Assert.That(Column(g, 1), [Is].EqualTo({"EXL01"}))
        ' Cell 5 holds untick 30 × qty 2 = 60.
        Assert.That(CStr(g.Rows(0).Cells(5).Value), [Is].EqualTo("60"))
        f.Close()
    End Sub

    ' exglist: a one- or two-character number is padded like a longer one and refused as unknown.
    <Test> Public Sub ExglistRefusesAShortUnknownNumber()
        Dim f = Open("Day053ToolStripMenuItem", "exglist")
        ' A two-character number is shorter than the T01 prefix the padding keeps, yet the screen
        ' must not throw.
        Ctl(f, "Memberno").Text = "T0"
        Click(f, "Button1")
        ' No Dialogs.Start here: SetUp's answering catches the refusal, with the same box text as
        ' for a longer unknown number.
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無此卡號"))
        f.Close()
    End Sub

    ' btradelist: a member's card at this store: issue date and balances from PCOIN cardno, and its hand entries.
    <Test> Public Sub BtradelistShowsAMembersCardAndEntries()
        ' The card has 80 tickets and an issue date. Store 1 and branch 001 make it this store's
        ' card.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,newticket,issuedate) values ('T01000000444','','CN444',444,1,'001',80,'2026-01-01')")
        ' A hand entry under the card's member number must show in the list.
        Exec("WINGIFT", "insert into handcard (vtime,handname,handkind,cardno,memberno,fntick,addtick) values ('2026-02-02 10:00:00','hand','F2','BT1','T01000000444',1,2)")
        Dim f = Open("Day04ToolStripMenuItem", "btradelist")
        Ctl(f, "Memberno").Text = "T01444"
        Dialogs.Start()
        Click(f, "Button1")
        ' Ticket comes from newticket, and card_no and issuedate come from the same PCOIN row.
        Assert.That(Ctl(f, "Ticket").Text, [Is].EqualTo("80"))
        Assert.That(Ctl(f, "card_no").Text, [Is].EqualTo("CN444"))
        Assert.That(Ctl(f, "issuedate").Text, [Is].EqualTo("2026-01-01"))
        ' Column 7 holds the entry's cardno; Has.Member allows other rows.
        Assert.That(Column(Grid(f), 7), Has.Member("BT1"))
        f.Close()
    End Sub

    ' btradelist: a one- or two-character number is padded like a longer one; an unknown card blanks the last card's balances.
    <Test> Public Sub BtradelistTakesAShortNumberAndBlanksAnUnknownCard()
        ' A second card, with 70 tickets, loaded first so its balance is on screen before the
        ' unknown one.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,newticket,issuedate) values ('T01000000445','','CN445',445,1,'001',70,'2026-01-01')")
        Dim f = Open("Day04ToolStripMenuItem", "btradelist")
        Ctl(f, "Memberno").Text = "T01445"
        Click(f, "Button1")
        Assert.That(Ctl(f, "Ticket").Text, [Is].EqualTo("70"))
        ' brano is empty for this card, though the card has a lastbrano.
        Assert.That(Ctl(f, "brano").Text, [Is].Empty)
        Ctl(f, "Memberno").Text = "T0"
        Click(f, "Button1")
        ' T0 comes back as T followed by ten zeros.
        Assert.That(Ctl(f, "Memberno").Text, [Is].EqualTo("T0000000000"))
        ' No card has that number, so Ticket reads 0 and the previous card's 70 is cleared.
        Assert.That(Ctl(f, "Ticket").Text, [Is].EqualTo("0"))
        f.Close()
    End Sub

    ' restock: a supplier's slip (number from curr), a line found in ERP pt1 (added to mgift) raises stock; the slip prints.
    <Test> Public Sub RestockReceivesGiftsOnASlip()
        Exec("WINGIFT", "insert into supp (compno,comp,ecomp) values ('RS','Rose','Rose Co')")
        ' Two ERP goods in PCOIN intranet.pt1: RS000001 of supplier RS at cost 12, and one of
        ' supplier XX with its own barcode.
        Exec("PCOIN", "insert into intranet.pt1 (giftno,pt1code,gift,model,unit,compno,cost,point,point2,flag,del) values ('RS000001','4710000000001','Lamb','m1','pc','RS',12,30,60,'Y','N'),('XX000009','4719999999999','Owl','m2','pc','XX',5,10,20,'Y','N')")
        Dim f = Open("Rest01ToolStripMenuItem", "restock")
        ' Button1 starts a new slip.
        Click(f, "Button1")
        Ctl(f, "compno").Text = "RS"
        ' Typing the supplier code fills its English name, ecomp.
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("Rose Co"))
        Dialogs.Start()
        Click(f, "Button4")
        Dim slip = Ctl(f, "floatno").Text
        ' No slip exists this month, so the number is yyMM of today followed by 0001.
        Assert.That(slip, [Is].EqualTo(Format(Today, "yyMM") & "0001"))
        Click(f, "Button6")
        ' Six digits are enough: with supplier RS chosen, 000001 is found as RS000001.
        Ctl(f, "giftno").Text = "000001"
        Enter(Ctl(f, "giftno"))
        Assert.That(Ctl(f, "gift").Text, [Is].EqualTo("Lamb"))
        Ctl(f, "qty").Text = "4"
        ' Button9 saves the line of 4 without any box.
        Click(f, "Button9")
        Assert.That(Dialogs.Seen, [Is].Empty)
        ' The gift had no mgift row; the line adds one holding the 4 received.
        Assert.That(Scalar("WINGIFT", "select talking from mgift where giftno='RS000001'"), [Is].EqualTo(4))
        Assert.That(Scalar("WINGIFT", "select qty from restock where floatno=? and ban='1'", slip), [Is].EqualTo(4))
        ' The slip's amount is cost 12 × qty 4 = 48.
        Assert.That(Scalar("WINGIFT", "select amount from rfloat where floatno=? and ban='1'", slip), [Is].EqualTo(48))
        Assert.That(Column(Grid(f, "Grid2"), 0), [Is].EqualTo({"RS000001"}))
        Click(f, "Button6")
        ' The XX supplier's barcode is refused, since its gift belongs to another supplier than
        ' the slip's.
        Enter(Ctl(f, "giftno"), "4719999999999")
        Assert.That(Dialogs.Seen, Has.Some.Contains("廠商碼不同"))
        ' Button8 drops the refused line. Button6 then opens a new one, and GroupBox4 must be
        ' enabled for it.
        Click(f, "Button8")
        Click(f, "Button6")
        Assert.That(Ctl(f, "GroupBox4").Enabled, [Is].True)
        Click(f, "Button8")
        Click(f, "Button5")
        ' After Button5 the slip prints from Button11, and the printed text holds the received
        ' gift.
        Assert.That(Printed(f, "Button11"), Does.Contain("RS000001"))
        f.Close()
    End Sub

    ' brestocktick: consumables from another branch on a slip; a line raises tmat, the slip prints, deleting the line lowers tmat back.
    <Test> Public Sub BrestocktickReceivesAndDeletesALine()
        ' Branch B77 is the slip's source, typed where a supplier code would go.
        Exec("WINGIFT", "insert into branch (brano,branch,branchser) values ('B77','Seventh',77)")
        ' The consumable starts with no talking stock in tmat.
        Exec("WINGIFT", "insert into tmat (giftno,gift,unit,unpri,logbrano) values ('BTK1','Roll','pc',2,'001')")
        Dim f = Open("Rest04ToolStripMenuItem", "brestocktick")
        Click(f, "Button1")
        Ctl(f, "compno").Text = "B77"
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("Seventh"))
        Dialogs.Start(DialogResult.Yes)
        ' Button4 confirms the slip header; its number is read back for the table checks.
        Click(f, "Button4")
        Dim slip = Ctl(f, "floatno").Text
        Click(f, "Button6")
        Ctl(f, "giftno").Text = "BTK1"
        Enter(Ctl(f, "giftno"))
        Ctl(f, "qty").Text = "5"
        Click(f, "Button9")
        ' The saved line of 5 raises tmat's talking from 0 to 5.
        Assert.That(Scalar("WINGIFT", "select talking from tmat where giftno='BTK1'"), [Is].EqualTo(5))
        ' The slip is kept as ban 7, and its amount is unpri 2 × qty 5 = 10.
        Assert.That(Scalar("WINGIFT", "select amount from rfloat where floatno=? and ban='7'", slip), [Is].EqualTo(10))
        Click(f, "Button5")
        ' The print names both the consumable and the source branch.
        Assert.That(Printed(f, "Button11"), Does.Contain("BTK1").And.Contain("B77"))
        ' Button3 puts the slip in edit mode; Button7 then deletes the line once Yes answers the
        ' question.
        Click(f, "Button3")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button7")
        ' Deleting takes the 5 back off tmat, and no ban 7 line is left on the slip.
        Assert.That(Scalar("WINGIFT", "select talking from tmat where giftno='BTK1'"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select count(*) from restock where floatno=? and ban='7'", slip), [Is].EqualTo(0))
        f.Close()
    End Sub

    ' machine: a new machine from its kind head and the HQ name (bb1); saving the same code again is refused.
    <Test> Public Sub MachineAddsAMachineFromHqData()
        ' Kind Q, found by its head letter Q.
        Exec("WINGIFT", "insert into kind (kindno,kind,meno) values ('Q','Quiz','Q')")
        ' The HQ name for Q123, in PCOIN intranet.bb1.
        Exec("PCOIN", "insert into intranet.bb1 (bb1no,bb1name,bb1eng) values ('Q123','Quiz Star','QS')")
        Dim f = Open("Data02ToolStripMenuItem", "machine")
        Click(f, "Button1")
        Ctl(f, "Headstr").Text = "Q"
        ' Enter in Headstr looks the kind up by head letter and shows its name.
        Enter(Ctl(f, "Headstr"))
        Assert.That(Ctl(f, "kind").Text, [Is].EqualTo("Quiz"))
        Ctl(f, "machno").Text = "123"
        ' The three digits typed after head Q make Q123, and its name is filled from bb1.
        Enter(Ctl(f, "machno"))
        Assert.That(Ctl(f, "machname").Text, [Is].EqualTo("Quiz Star"))
        Ctl(f, "qty").Text = "2"
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button6")
        ' Name, kind and qty are stored together for branch 001.
        Assert.That(Scalar("WINGIFT", "select concat(machine,'/',kindno,'/',qty) from machine where machno='Q123' and logbrano='001'"), [Is].EqualTo("Quiz Star/Q/2"))
        ' The count is taken after the first save, so only the boxes of the second attempt are
        ' measured.
        Dim shown = Dialogs.Seen.Count
        Click(f, "Button1")
        Ctl(f, "Headstr").Text = "Q" : Ctl(f, "machno").Text = "123" : Ctl(f, "machname").Text = "Again"
        Click(f, "Button6")
        ' Saving the same code again raises two boxes, and the table still has one Q123 row.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(shown + 2))
        Assert.That(Scalar("WINGIFT", "select count(*) from machine where machno='Q123'"), [Is].EqualTo(1))
        f.Close()
    End Sub

    ' newsupp: ERP suppliers (su1) listed after Yes, then imported in place of the old supp rows.
    <Test> Public Sub NewsuppImportsErpSuppliers()
        ' N1 has an empty local name, so the grid must show its English name.
        Exec("PCOIN", "insert into intranet.su1 (compno,comp,ecomp,jointer,num,tel1) values ('N1','','North Ltd','Ann','123','02-1'),('N2','South','South Ltd','Bob','456','02-2')")
        Exec("WINGIFT", "insert into supp (compno,comp,ecomp) values ('OLD','Old','Old Co')")
        Dim f = Open("Data09ToolStripMenuItem", "newsupp")
        Dialogs.Start(DialogResult.Yes)
        ' Button7 lists the ERP suppliers only after Yes, in code order.
        Click(f, "Button7")
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"N1", "N2"}))
        Assert.That(CStr(Grid(f).Rows(0).Cells(1).Value), [Is].EqualTo("North Ltd"))
        ' Button1 imports them in place of the old rows, so OLD is removed.
        Click(f, "Button1")
        Assert.That(Scalar("WINGIFT", "select count(*) from supp where compno='OLD'"), [Is].EqualTo(0))
        ' licno comes from su1's num and jointer is copied, so N2 becomes South/456/Bob.
        Assert.That(Scalar("WINGIFT", "select concat(comp,'/',licno,'/',jointer) from supp where compno='N2'"), [Is].EqualTo("South/456/Bob"))
        f.Close()
    End Sub

    ' newstore: this area's ERP branches (depcode) listed after Yes, then added to or updated in branch.
    <Test> Public Sub NewstoreImportsErpBranches()
        ' Only N55 is in area T (dp1lun); N66 is in another area.
        Exec("PCOIN", "insert into intranet.depcode (dp1no,dp1name,dp1date,dp1lun,dp1over,dp1yn,oy1month) values ('N55','Fifty','2026-01-05','T','Y','Y','2026-01'),('N66','Other','2026-01-05','X','','Y','')")
        Dim f = Open("Data11ToolStripMenuItem", "newstore")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button7")
        ' Column 1 holds the branch code, and only the area-T branch is listed.
        Assert.That(Column(Grid(f), 1), [Is].EqualTo({"N55"}))
        Click(f, "Button1")
        ' The new branch gets its name and the end flag and date from ERP, and icpass 1.
        Assert.That(Scalar("WINGIFT", "select concat(branch,'/',dp1over,'/',dp1date,'/',icpass) from branch where brano='N55'"), [Is].EqualTo("Fifty/Y/2026-01-05/1"))
        ' newbranch counts the branches added: 1.
        Assert.That(Ctl(f, "newbranch").Text, [Is].EqualTo("1"))
        f.Close()
    End Sub

    ' updatereport: a month of branch tables copied WINGIFT to STGIFT (statistic takes the balance's truepri);
    ' a month without a balance row is refused.
    <Test> Public Sub UpdatereportCopiesAMonthToStgift()
        ' Only the month that has a balance row may be copied; its truepri, 1.5, must reach
        ' statistic in STGIFT.
        Exec("WINGIFT", "insert into balance (logbrano,date,truepri,tick) values ('001','202609',1.5,77)")
        Exec("WINGIFT", "insert into statistic (logbrano,date,machno,machine,money,ticket) values ('001','202609','UR1','Claw',900,40)")
        Exec("WINGIFT", "insert into teater (logbrano,date,tickout) values ('001','2026-09-04',11)")
        Dim f = Open("Data07ToolStripMenuItem", "updatereport")
        Dialogs.Start(DialogResult.Yes)
        ' A month with no balance row is refused with a box before anything is copied.
        Ctl(f, "yy").Text = "2026" : Ctl(f, "mm").Text = "8"
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("無該月資料"))
        Ctl(f, "mm").Text = "9"
        Click(f, "Button1")
        ' The last box of the run is the end message, so no refusal came after it.
        Assert.That(Dialogs.Seen.Last(), Does.Contain("上傳結束"))
        Assert.That(Scalar("STGIFT", "select tick from balance where date='202609' and logbrano='001'"), [Is].EqualTo(77))
        ' money comes across from the statistic row, while truepri comes from the balance row.
        Assert.That(Scalar("STGIFT", "select concat(money,'/',truepri) from statistic where machno='UR1'"), [Is].EqualTo("900/1.5"))
        ' The teater row of a day in the month is copied too.
        Assert.That(Scalar("STGIFT", "select tickout from teater where date='2026-09-04'"), [Is].EqualTo(11))
        f.Close()
    End Sub

    ' payable: a month's game-point payables to other branches (VIPCARD creditpaybox), with totals.
    <Test> Public Sub PayableListsGamePointPayables()
        ' P02 owes 100 and 50 this month. The 001 row is the branch itself, and P03 is in another
        ' month, so both are left out.
        Exec("VIPCARD", "insert into creditpaybox (brano,logbrano,date,cost,coin) values ('P02','001','202610',100,50),('001','001','202610',7,7),('P03','001','202609',9,9)")
        ' The grid's name for P02 comes from WINGIFT branch.
        Exec("WINGIFT", "insert into branch (brano,branch,branchser) values ('P02','Pay Two',82)")
        Dim f = Open("Data06ToolStripMenuItem", "payable")
        Ctl(f, "EYY").Text = "2026" : Ctl(f, "EMM").Text = "10"
        Dialogs.Start()
        Click(f, "button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載完成"))
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"P02"}))
        Assert.That(CStr(Grid(f).Rows(0).Cells(1).Value), [Is].EqualTo("Pay Two"))
        ' money totals cost (100) and credit totals coin (50) of the listed row.
        Assert.That(Ctl(f, "money").Text, [Is].EqualTo("100"))
        Assert.That(Ctl(f, "credit").Text, [Is].EqualTo("50"))
        f.Close()
    End Sub

    ' vippromo: promotions counted by promo no.; a double-click lists the members who took one (on an empty list
    ' it does nothing).
    <Test> Public Sub VippromoCountsPromotionsAndListsMembers()
        ' All promotions are removed, so the screen opens on an empty list.
        Exec("PCOIN", "delete from mempromo")
        Dim empty = Open("Front11ToolStripMenuItem1", "vippromo")
        Raise(Grid(empty), "OnDoubleClick", EventArgs.Empty)
        ' A double-click on the empty grid opens nothing, and GroupBox1 stays hidden.
        Assert.That(Ctl(empty, "GroupBox1").Visible, [Is].False)
        empty.Close()
        ' Two members took promotion 91, with 10 and 15 tickets.
        Exec("PCOIN", "insert into mempromo (vtime,promono,promoname,memberno,ticketqty) values ('2026-04-01 10:00:00','91','Gala','T01000000901',10),('2026-04-02 10:00:00','91','Gala','T01000000902',15)")
        ' Only the first member has a VIPCARD member row.
        Exec("VIPCARD", "insert into member (memberno,fullname,sex,tel,birthday) values ('T01000000901','Amy Lin','F','0911','1990-01-02')")
        Dim f = Open("Front11ToolStripMenuItem1", "vippromo")
        Dim g = Grid(f)
        Dim row = Column(g, 0).IndexOf("91")
        Assert.That(row, [Is].GreaterThanOrEqualTo(0))
        ' Cells 2 and 3 hold the count of takers and the tickets summed: 2 and 10 + 15 = 25.
        Assert.That(CStr(g.Rows(row).Cells(2).Value) & "/" & CStr(g.Rows(row).Cells(3).Value), [Is].EqualTo("2/25"))
        g.CurrentCell = g.Rows(row).Cells(0)
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        Dim g2 = Grid(f, "Grid2")
        ' The member without a VIPCARD row is still listed, with blank name and birthday cells.
        Assert.That(Column(g2, 2), [Is].EqualTo({"T01000000901", "T01000000902"}))
        Assert.That(Column(g2, 3), [Is].EqualTo({"Amy Lin", ""}))
        Assert.That(Column(g2, 6), [Is].EqualTo({"1990-01-02", ""}))
        f.Close()
    End Sub

    ' memberlist: members (5+ visits by default) whose card holds at least the tickets asked; a negative count is refused.
    <Test> Public Sub MemberlistFiltersMembersByTickets()
        ' Card 71 holds 500 tickets and card 72 only 5.
        Exec("PCOIN", "insert into cardno (memberno,card_no,cardno,lastticket,newticket,ban) values ('T0R000000071','CN71',71,500,0,''),('T0R000000072','CN72',72,5,0,'')")
        ' Both members have 6 visits, above the default of 5.
        Exec("PCOIN", "insert into member (memberno,fullname,class,birthday,sex,cometimes) values ('T0R000000071','Big Winner','M','1990-05-05','M',6),('T0R000000072','Small','M','1990-05-05','F',6)")
        Dim f = Open("Front12ToolStripMenuItem1", "memberlist")
        Ctl(f, "Ticket").Text = "-1"
        Click(f, "Button1")
        ' A negative ticket count is refused with a box.
        Assert.That(Dialogs.Seen, Has.Some.Contains("彩票不的低於0張"))
        Ctl(f, "Ticket").Text = "100"
        Click(f, "Button1")
        ' With 100 asked, only the card holding 500 passes.
        Assert.That(Column(Grid(f), 1), [Is].EqualTo({"T0R000000071"}))
        Assert.That(CStr(Grid(f).Rows(0).Cells(7).Value), [Is].EqualTo("Big Winner"))
        ' amount counts the members listed: 1.
        Assert.That(Ctl(f, "amount").Text, [Is].EqualTo("1"))
        f.Close()
    End Sub

    ' subtradelist: all-store ticket history of a card (VIPCARD exgcard and subpaybox) by member no.
    <Test> Public Sub SubtradelistShowsAllStoreTicketHistory()
        ' PCOIN gives the member's store number, 55.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno) values ('T01000000555','','CN555',555,55)")
        ' The VIPCARD branch with serial 55 is the one that matches the card's store.
        Exec("VIPCARD", "insert into branch (brano,branchser) values ('S55','55')")
        Exec("VIPCARD", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,newticket,issuedate) values ('T01000000555','','CN555',555,55,'001',90,'2026-01-01')")
        ' A stored-ticket row, fntick 10 and addtick 5.
        Exec("VIPCARD", "insert into exgcard (vtime,memberno,cardno,fntick,addtick,handname,machno) values ('2026-03-01 10:00:00','T01000000555','SX1',10,5,'hand','M1')")
        ' A redemption row, fntick 15 and extick 3.
        Exec("VIPCARD", "insert into subpaybox (vtime,memberno,cardno,fntick,extick) values ('2026-03-02 10:00:00','T01000000555','SX2',15,3)")
        Dim f = Open("Day08ToolStripMenuItem", "subtradelist")
        Ctl(f, "Memberno").Text = "T01555"
        Click(f, "Button1")
        Assert.That(Ctl(f, "issuedate").Text, [Is].EqualTo("2026-01-01"))
        Assert.That(Dialogs.Seen, Has.Some.Contains("查詢完成"))
        Assert.That(Column(Grid(f), 7), [Is].EquivalentTo({"SX1", "SX2"}))
        ' Column 3 adds for a store (10 + 5 = 15) and subtracts for a redemption (15 − 3 = 12).
        Assert.That(Column(Grid(f), 3), [Is].EquivalentTo({"15", "12"}))
        ' A two-character card number is padded with zeros, not thrown out.
        Ctl(f, "Memberno").Text = "T0"
        Click(f, "Button1")
        ' T0 comes back as T followed by ten zeros.
        Assert.That(Ctl(f, "Memberno").Text, [Is].EqualTo("T0000000000"))
        f.Close()
    End Sub

    ' adjust: gifts moved from the booth (P) to a machine (M); a machine move without the machine is refused.
    <Test> Public Sub AdjustMovesGiftsFromBoothToMachine()
        Dim b = Booth()
        ' The booth holds 6 of the gift.
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,stock,talking,untick,unpri) values ('ADJ01','Newt','001',?,6,6,10,1)", b)
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values ('ADM1','Claw','A','001')")
        Dim f = Open("Adjust04ToolStripMenuItem", "adjust")
        Click(f, "Button1")
        ' Source P (booth) fills outbooth with this branch's booth code.
        Ctl(f, "outlocal").Text = "P" : Enter(Ctl(f, "outlocal"))
        Assert.That(Ctl(f, "outbooth").Text, [Is].EqualTo(b))
        Ctl(f, "inlocal").Text = "M" : Enter(Ctl(f, "inlocal"))
        Ctl(f, "giftno").Text = "ADJ01" : Enter(Ctl(f, "giftno"))
        ' reqty shows what the source holds: 6.
        Assert.That(Ctl(f, "reqty").Text, [Is].EqualTo("6"))
        Ctl(f, "qty").Text = "2"
        Click(f, "Button6")
        ' With target M but no machine chosen, the save is refused with a box.
        Assert.That(Dialogs.Seen, Has.Some.Contains("機台資料有誤"))
        Ctl(f, "inmachno").Text = "ADM1" : Enter(Ctl(f, "inmachno"))
        ' A known machine code fills its name in inmach.
        Assert.That(Ctl(f, "inmach").Text, [Is].EqualTo("Claw"))
        Ctl(f, "giftno").Text = "ADJ01" : Enter(Ctl(f, "giftno"))
        Ctl(f, "qty").Text = "2"
        Click(f, "Button6")
        ' The 2 moved arrive on the machine; the booth keeps 6 − 2 = 4.
        Assert.That(Scalar("WINGIFT", "select talking from vmachine where machno='ADM1' and giftno='ADJ01'"), [Is].EqualTo(2))
        Assert.That(Scalar("WINGIFT", "select talking from fgift where giftno='ADJ01' and booth=?", b), [Is].EqualTo(4))
        ' The adjust row records source P, target M, the machine and the quantity.
        Assert.That(Scalar("WINGIFT", "select concat(outlocal,inlocal,inmachno,'/',qty) from adjust where giftno='ADJ01'"), [Is].EqualTo("PMADM1/2"))
        ' vtime holds today's date and a time of day.
        Assert.That(Scalar("WINGIFT", "select vtime from adjust where giftno='ADJ01'"), Does.Match("^" & Format(Today, "yyyy-MM-dd") & " \d\d:\d\d:\d\d$"))
        f.Close()
    End Sub

    ' adjust: Enter in the gift box before a source is chosen looks nothing up, and the lookup works once one is chosen.
    <Test> Public Sub AdjustGiftLookupWaitsForASource()
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,stock,talking,untick,unpri) values ('ADJ05','Frog','001',?,4,4,10,1)", Booth())
        ' An adjust row of today, seeded alongside the booth stock.
        Exec("WINGIFT", "insert into adjust (logbrano,date,outlocal,inlocal,giftno,gift,qty) values ('001',?,'P','D','ADJ06','Toad',1)", Today10)
        Dim f = Open("Adjust04ToolStripMenuItem", "adjust")
        Click(f, "Button1")
        ' Enter in giftno before a source is chosen.
        Ctl(f, "giftno").Text = "ADJ05" : Enter(Ctl(f, "giftno"))
        Ctl(f, "outlocal").Text = "P" : Enter(Ctl(f, "outlocal"))
        Ctl(f, "giftno").Text = "ADJ05" : Enter(Ctl(f, "giftno"))
        ' Once source P is set, the same Enter finds the booth's gift and its 4.
        Assert.That(Ctl(f, "gift").Text & "/" & Ctl(f, "reqty").Text, [Is].EqualTo("Frog/4"))
        f.Close()
    End Sub

    ' machine: Button8 copies machine kinds/names into vmachine and last month's statistic; Button5 prints the list; Button2 deletes one.
    <Test> Public Sub MachineCopiesNamesIntoStockTablesAndDeletes()
        ' The previous month as yyyyMM, the key of statistic rows.
        Dim lastMonth = Format(DateAdd("m", -1, Today), "yyyyMM")
        ' The machine row holds the right kind H and the name Hoop.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano,flno) values ('H8','Hoop','H','001','')")
        ' The vmachine and statistic rows start with a blank kind and, in statistic, an old name.
        Exec("WINGIFT", "insert into vmachine (machno,machine,giftno,kindno,logbrano) values ('H8','Hoop','G8','','001')")
        Exec("WINGIFT", "insert into statistic (machno,machine,kindno,logbrano,date) values ('H8','old','','001',?)", lastMonth)
        Dim f = Open("Data02ToolStripMenuItem", "machine")
        Click(f, "Button8")
        Assert.That(Dialogs.Seen, Has.Some.Contains("完成"))
        ' Button8 copies kind H into vmachine, and kind and name into last month's statistic row.
        Assert.That(Scalar("WINGIFT", "select kindno from vmachine where machno='H8'"), [Is].EqualTo("H"))
        Assert.That(Scalar("WINGIFT", "select concat(machine,'/',kindno) from statistic where machno='H8'"), [Is].EqualTo("Hoop/H"))
        Assert.That(Printed(f, "Button5"), Does.Contain("H8").And.Contain("Hoop"))
        f.Close()
        ' The screen is opened again before the delete.
        f = Open("Data02ToolStripMenuItem", "machine")
        Dim g = Grid(f)
        ' The current row is set to the machine by its code, since Button2 deletes the current
        ' row.
        g.CurrentCell = g.Rows(Column(g, 0).IndexOf("H8")).Cells(0)
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        Assert.That(Scalar("WINGIFT", "select count(*) from machine where machno='H8'"), [Is].EqualTo(0))
        f.Close()
    End Sub

    ' machine Button2: deleting a machine leaves a machine of the same code at another branch.
    <Test> Public Sub MachineDeleteKeepsTheSameCodeOfAnotherBranch()
        ' Two machines share the code H9, one at branch 001 and one at 002.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano,flno) values ('H9','Hoop','H','001',''),('H9','Far hoop','H','002','')")
        Dim f = Open("Data02ToolStripMenuItem", "machine")
        Dim g = Grid(f)
        g.CurrentCell = g.Rows(Column(g, 0).IndexOf("H9")).Cells(0)
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        ' Only branch 001's row is deleted; branch 002's row keeps its name.
        Assert.That(Scalar("WINGIFT", "select count(*) from machine where machno='H9' and logbrano='001'"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select machine from machine where machno='H9' and logbrano='002'"), [Is].EqualTo("Far hoop"))
        f.Close()
    End Sub

    ' vippromo: Button2 exports the promotion's member list to an xlsx.
    <Test> Public Sub VippromoExportsMembersToExcel()
        ' A new folder for each run, so a file from another run cannot satisfy the wait.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "vippromo-" & Guid.NewGuid().ToString("N"))
        ' The report-folder variable points the export at that folder. It is cleared in Finally so
        ' other tests get the default location.
        Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", dir)
        Try
            Exec("PCOIN", "insert into mempromo (vtime,promono,promoname,memberno,ticketqty) values ('2026-04-05 10:00:00','92','Fair','T01000000921',1)")
            Dim f = Open("Front11ToolStripMenuItem1", "vippromo")
            Dim g = Grid(f)
            g.CurrentCell = g.Rows(Column(g, 0).IndexOf("92")).Cells(0)
            ' The double-click on promotion 92 lists its members, which Button2 exports.
            Raise(g, "OnDoubleClick", EventArgs.Empty)
            Click(f, "Button2")
            ' WaitUntil keeps checking until the workbook shows up, since it may be written after
            ' Click returns.
            Assert.That(WaitUntil(Function() IO.Directory.Exists(dir) AndAlso IO.Directory.GetFiles(dir, "vippromo-*.xlsx").Length > 0), [Is].True)
            Using book As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(dir, "*.xlsx")(0))
                ' Row 1 is the header, so row 2 is the first member. Column 3 is the member
                ' number, grid column 2 counted from 1.
                Assert.That(book.Worksheet(1).Cell(2, 3).GetString(), [Is].EqualTo("T01000000921"))
            End Using
            f.Close()
        Finally
            Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", Nothing)
        End Try
    End Sub

    ' payable Button2: gift-fee payables (VIPCARD paybox) plus ERP revenue (in2, be1, sg1, sg5) written to the month's balance.
    <Test> Public Sub PayableWritesGiftFeesAndErpRevenueToBalance()
        ' Q02 is owed 30, 4 tickets and 1 bonus by branch 001 in this month.
        Exec("VIPCARD", "insert into paybox (brano,logbrano,date,cost,ticket,bonus) values ('Q02','001','202510',30,4,1)")
        ' An empty balance row for the month, which Button2 fills.
        Exec("WINGIFT", "insert into balance (logbrano,date) values ('001','202510')")
        ' ERP revenue for the month: cash 100 and other 5.
        Exec("PCOIN", "insert into intranet2.in2 (pl1no,bk1date,bk1cah,bk1oth) values ('001','2025-10-09',100,5)")
        Exec("PCOIN", "insert into intranet2.be1 (pl1no,bh1lst,be1type,be1qty) values ('001','1410A',1,7)")
        ' The sg1 row gives 20 and the be1 row 7 for the balance's coin columns.
        Exec("PCOIN", "insert into intranet.sg1 (pl1no,sg1date,st2no,sg1qty2) values ('001','2025-10-10','M',20)")
        Exec("PCOIN", "insert into intranet.sg5 (pl1no,sg5ym,sg5pi) values ('001','202510',0.25)")
        Dim f = Open("Data06ToolStripMenuItem", "payable")
        Ctl(f, "EYY").Text = "2025" : Ctl(f, "EMM").Text = "10"
        Click(f, "Button2")
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載完成"))
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"Q02"}))
        ' truemoney = 100 + 5 = 105. paybox, tick and bonus come from the paybox row (30, 4, 1).
        ' coinout takes sg1qty2 20, coinin takes be1qty 7, and coinval takes sg5pi 0.25.
        Assert.That(Scalar("WINGIFT", "select concat(truemoney,'/',paybox,'/',tick,'/',bonus,'/',coinout,'/',coinin,'/',coinval) from balance where date='202510' and logbrano='001'"), [Is].EqualTo("105/30/4/1/20/7/0.25"))
        f.Close()
    End Sub

    ' brestocktick: find slips by number prefix and supplier (Button2, Button13).
    <Test> Public Sub BrestocktickFindsSlips()
        ' Both slips are ban 7 and share the number prefix 2503, but come from different sources.
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001','2025-03-04','7','25030009','F01','Far',12),('001','2025-03-05','7','25030010','G01','Gone',5)")
        Dim f = Open("Rest04ToolStripMenuItem", "brestocktick")
        Click(f, "Button2")
        Ctl(f, "sfloatno").Text = "2503"
        Ctl(f, "scompno").Text = "F"
        ' Button13 applies both filters: number prefix 2503 and supplier prefix F, so only F01's
        ' slip is left.
        Click(f, "Button13")
        Assert.That(Column(Grid(f), 1), [Is].EqualTo({"25030009"}))
        ' The found slip's ecomp fills the header.
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("Far"))
        f.Close()
    End Sub

    ' restock: the clearance supplier AU is taken only by supervisors in area T.
    <Test> Public Sub RestockTakesSupplierAuOnlyForSupervisors()
        Exec("WINGIFT", "insert into supp (compno,comp,ecomp) values ('AU','Clear','Clearance')")
        Dim login = AppForm("userlogin")
        ' The operator kind is saved here and set back in Finally, so later tests keep the login's
        ' kind.
        Dim kind = CStr(CallByName(login, "Opertor_Kind", CallType.Get))
        Dim f = Open("Rest01ToolStripMenuItem", "restock")
        Try
            ' As CLERK, typing AU is refused: the box is emptied at once.
            CallByName(login, "Opertor_Kind", CallType.Let, "CLERK")
            Click(f, "Button1")
            Ctl(f, "compno").Text = "AU"
            Assert.That(Ctl(f, "compno").Text, [Is].Empty)
            CallByName(login, "Opertor_Kind", CallType.Let, kind)
            Ctl(f, "compno").Text = "AU"
            ' With the original kind back, AU is accepted and its name filled.
            Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("Clearance"))
        Finally
            CallByName(login, "Opertor_Kind", CallType.Let, kind)
        End Try
        f.Close()
    End Sub

    ' btradelist Button2: the card's member no. and card no. written back to VIPCARD cardno and member.
    <Test> Public Sub BtradelistLinksTheAccountInVipcard()
        ' PCOIN holds the card's account number MN446 and card number CN446.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,issuedate) values ('T01000000446','MN446','CN446',446,1,'001','2026-01-01')")
        ' The VIPCARD cardno and member rows start with both numbers blank.
        Exec("VIPCARD", "insert into cardno (memberno,member_no,card_no) values ('T01000000446','','')")
        Exec("VIPCARD", "insert into member (memberno,member_no,card_no) values ('T01000000446','','')")
        Dim f = Open("Day04ToolStripMenuItem", "btradelist")
        Ctl(f, "Memberno").Text = "T01446"
        Click(f, "Button1")
        ' Button2 writes both numbers from the card on screen, so Button1 must load it first.
        Click(f, "Button2")
        Assert.That(Dialogs.Seen, Has.Some.Contains("done"))
        Assert.That(Scalar("VIPCARD", "select concat(member_no,'/',card_no) from cardno where memberno='T01000000446'"), [Is].EqualTo("MN446/CN446"))
        ' The member row gets the same pair as the cardno row.
        Assert.That(Scalar("VIPCARD", "select concat(member_no,'/',card_no) from member where memberno='T01000000446'"), [Is].EqualTo("MN446/CN446"))
        f.Close()
    End Sub

    ' payable Button3: receivables from other branches re-uploaded to ERP oy1, except a branch closed before the month.
    <Test> Public Sub PayableReuploadsReceivablesToErp()
        ' Branch 001 is owed 40 by R02 and 30 by R03 in this month.
        Exec("VIPCARD", "insert into paybox (brano,logbrano,date,cost,ticket,bonus) values ('001','R02','202507',40,3,2),('001','R03','202507',30,1,1)")
        ' R03 closed in a month before this one; R02 is open.
        Exec("WINGIFT", "insert into branch (brano,branch,branchser,oy1month) values ('R02','Open',92,''),('R03','Closed',93,'202501')")
        Dim f = Open("Data06ToolStripMenuItem", "payable")
        Ctl(f, "EYY").Text = "2025" : Ctl(f, "EMM").Text = "7"
        Click(f, "Button3")
        Assert.That(Dialogs.Seen, Has.Some.Contains("上傳完成"))
        ' The oy1ym key is EYY less 1911 as three digits, followed by the two-digit month. Only
        ' R02's 40 and 3 tickets are uploaded.
        Assert.That(Scalar("PCOIN", "select concat(oy1no1,'/',oy1no2,'/',cast(oy1mon as signed),'/',cast(oy1ticket as signed)) from intranet.oy1 where oy1ym='11407'"), [Is].EqualTo("001/R02/40/3"))
        ' The month's upload mark for 001 is N.
        Assert.That(Scalar("PCOIN", "select oy1yn from intranet.oy1yn where oy1ym='11407' and pl1no='001'"), [Is].EqualTo("N"))
        ' Label5 is the 40 uploaded; mlost is the 30 of the closed branch.
        Assert.That(Ctl(f, "Label5").Text, [Is].EqualTo("40"))
        Assert.That(Ctl(f, "mlost").Text, [Is].EqualTo("30"))
        f.Close()
    End Sub

    ' memberlist Button2: members by birth month (class X left out), whatever their tickets.
    <Test> Public Sub MemberlistListsMembersByBirthMonth()
        ' Two members share a birth month, one of them class X; the third was born in the next
        ' month.
        Exec("PCOIN", "insert into member (memberno,fullname,class,birthday,cometimes) values ('T0R000000081','Mar Guy','M','1985-03-01',9),('T0R000000082','Mar X','X','1985-03-02',9),('T0R000000083','Apr Guy','M','1985-04-01',9)")
        Dim f = Open("Front12ToolStripMenuItem1", "memberlist")
        ' Index 3 is the birth month of the first two members.
        CType(Ctl(f, "birth"), ComboBox).SelectedIndex = 3
        Click(f, "Button2")
        Assert.That(Dialogs.Seen, Has.Some.Contains("下载完成"))
        Assert.That(Column(Grid(f), 1), [Is].EqualTo({"T0R000000081"}))
        ' The member of class X is left out of the month.
        Assert.That(CStr(Grid(f).Rows(0).Cells(7).Value), [Is].EqualTo("Mar Guy"))
        f.Close()
    End Sub

    ' subtradelist Button6: a card's game points by day (VIPCARD exgcredit in, subcredit out), balances walked back from today's.
    <Test> Public Sub SubtradelistShowsGamePointsByDay()
        ' The card is at store 56, matched by the VIPCARD branch with serial 56.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno) values ('T01000000556','','CN556',556,56)")
        Exec("VIPCARD", "insert into branch (brano,branchser) values ('S56','56')")
        ' The card now holds 50 game points.
        Exec("VIPCARD", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,newcredit,issuedate) values ('T01000000556','','CN556',556,56,'001',50,'2026-01-01')")
        Exec("VIPCARD", "insert into exgcredit (vtime,memberno,addtick) values ('2026-03-05 10:00:00','T01000000556',20)")
        ' On the first day 20 come in and 5 go out; on the second day 8 go out.
        Exec("VIPCARD", "insert into subcredit (vtime,memberno,extick) values ('2026-03-05 11:00:00','T01000000556',5),('2026-03-06 11:00:00','T01000000556',8)")
        Dim f = Open("Day08ToolStripMenuItem", "subtradelist")
        Ctl(f, "Memberno").Text = "T01556"
        Click(f, "Button6")
        Assert.That(Ctl(f, "issuedate").Text, [Is].EqualTo("2026-01-01"))
        Assert.That(Dialogs.Seen, Has.Some.Contains("查詢完成"))
        Dim g = Grid(f, "Grid2")
        ' Days are listed newest first.
        Assert.That(Column(g, 0), [Is].EqualTo({"2026-03-06", "2026-03-05"}))
        ' Each day's balance walks back from 50: 50 + 8 = 58 before the second day, then 58 − 20 +
        ' 5 = 43 before the first.
        Assert.That(Column(g, 1), [Is].EqualTo({"58", "43"}))
        f.Close()
    End Sub

    ' memberlist Button3: members whose card has spent at least the amount asked.
    <Test> Public Sub MemberlistFiltersMembersBySpend()
        ' One card has spent 9000 and the other 100.
        Exec("PCOIN", "insert into cardno (memberno,card_no,cardno,amount,ban) values ('T0R000000091','CN91',91,9000,''),('T0R000000092','CN92',92,100,'')")
        Exec("PCOIN", "insert into member (memberno,fullname,class,birthday,cometimes) values ('T0R000000091','Spender','M','1980-02-02',6),('T0R000000092','Saver','M','1980-02-02',6)")
        Dim f = Open("Front12ToolStripMenuItem1", "memberlist")
        Ctl(f, "money").Text = "5000"
        Click(f, "Button3")
        ' With 5000 asked, only the 9000 card passes; column 7 holds the member's name.
        Assert.That(Column(Grid(f), 1), [Is].EqualTo({"T0R000000091"}))
        Assert.That(CStr(Grid(f).Rows(0).Cells(7).Value), [Is].EqualTo("Spender"))
        f.Close()
    End Sub

    ' machine Button4: the InputBox prefix finds the branch's machines; Button3 edits the one shown and saves its new name.
    <Test> Public Sub MachineSeeksByPrefixAndEditsAMachine()
        ' Two machines start with KZ9; KY93 shares only the first letter.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano,flno,qty) values ('KZ91','Kite','K','001','',1),('KZ92','Kelp','K','001','',1),('KY93','Kiwi','K','001','',1)")
        Dim f = Open("Data02ToolStripMenuItem", "machine")
        ' AnswerInput sets the text for the InputBox that Button4 shows.
        AnswerInput("KZ9")
        Click(f, "Button4")
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"KZ91", "KZ92"}))
        ' The first machine found is shown in the entry boxes.
        Assert.That(Ctl(f, "machname").Text, [Is].EqualTo("Kite"))
        Click(f, "Button3")
        Ctl(f, "machname").Text = "Kitten"
        Dialogs.Start(DialogResult.Yes)
        ' Button3 made the shown machine editable, and Yes confirms the save.
        Click(f, "Button6")
        Assert.That(Scalar("WINGIFT", "select machine from machine where machno='KZ91'"), [Is].EqualTo("Kitten"))
        ' Only the machine shown is renamed; its neighbour keeps its name.
        Assert.That(Scalar("WINGIFT", "select machine from machine where machno='KZ92'"), [Is].EqualTo("Kelp"))
        f.Close()
    End Sub

    ' fissue / missue / pissue / adjust Button4: the InputBox date prefix lists that screen's transfers of the branch.
    <TestCase("Adjust01ToolStripMenuItem", "fissue", "issue", "A", 1)>
    <TestCase("Adjust02ToolStripMenuItem", "missue", "issue", "B", 3)>
    <TestCase("Adjust03ToolStripMenuItem", "pissue", "issue", "F", 3)>
    <TestCase("Adjust04ToolStripMenuItem", "adjust", "adjust", "", 9)>
    Public Sub IssueScreensSeekTransfersByDate(item As String, form As String, table As String, kind As String, giftCol As Integer)
        Dim b = Booth()
        ' issue rows need a kind and a booth; adjust rows have neither, so both parts are empty
        ' for adjust.
        Dim kindCol = If(table = "issue", ",kindno,booth", "")
        Dim kindVal = If(table = "issue", ",'" & kind & "','" & b & "'", "")
        ' One transfer in the month searched and one in the next, with gift codes made from the
        ' form name so the cases do not mix.
        Exec("WINGIFT", "insert into " & table & " (date,giftno,gift,logbrano,qty" & kindCol & ") values ('2024-07-03','SK" & form & "','Seek','001',2" & kindVal & "),('2024-08-03','SX" & form & "','Seek','001',2" & kindVal & ")")
        Dim f = Open(item, form)
        ' Each screen asks for a date prefix by InputBox, and 2024-07 matches only the first row.
        AnswerInput("2024-07")
        Click(f, "Button4")
        ' giftCol is where each screen puts the gift code: column 1 for fissue, 3 for the machine
        ' screens, 9 for adjust.
        Assert.That(Column(Grid(f), giftCol), [Is].EqualTo({"SK" & form}))
        Assert.That(Column(Grid(f), 0), [Is].EqualTo({"2024-07-03"}))
        f.Close()
    End Sub

    ' restock: find slips (ban 1) by number prefix and supplier (Button2, Button13).
    <Test> Public Sub RestockFindsSlips()
        ' Two ban 1 slips under different suppliers, plus a ban 7 slip of the same supplier and
        ' number prefix.
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001','2024-03-04','1','24030007','RF1','Reef',12),('001','2024-03-05','1','24030008','RG1','Rig',5),('001','2024-03-06','7','24030009','RF1','Reef',5)")
        Dim f = Open("Rest01ToolStripMenuItem", "restock")
        Click(f, "Button2")
        Ctl(f, "sfloatno").Text = "2403"
        Ctl(f, "scompno").Text = "RF"
        Click(f, "Button13")
        ' The supplier filter drops RG1, and the ban 1 filter drops the ban 7 slip.
        Assert.That(Column(Grid(f), 1), [Is].EqualTo({"24030007"}))
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("Reef"))
        f.Close()
    End Sub

    ' subtradelist Button2: a card's game-point history (VIPCARD exgcredit in, subcredit out) with the remaining points.
    <Test> Public Sub SubtradelistShowsGamePointHistory()
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno) values ('T01000000557','','CN557',557,57)")
        Exec("VIPCARD", "insert into branch (brano,branchser) values ('S57','57')")
        ' The card holds 40 game points now.
        Exec("VIPCARD", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,newcredit,issuedate) values ('T01000000557','','CN557',557,57,'001',40,'2026-01-01')")
        ' 30 points put on, over fntick 10.
        Exec("VIPCARD", "insert into exgcredit (vtime,memberno,cardno,fntick,addtick,handname) values ('2026-03-01 10:00:00','T01000000557','PX1',10,30,'hand')")
        ' 6 points spent on M7, over fntick 40.
        Exec("VIPCARD", "insert into subcredit (vtime,memberno,cardno,fntick,extick,machno) values ('2026-03-02 10:00:00','T01000000557','PX2',40,6,'M7')")
        Dim f = Open("Day08ToolStripMenuItem", "subtradelist")
        Ctl(f, "Memberno").Text = "T01557"
        Click(f, "Button2")
        Assert.That(Ctl(f, "issuedate").Text, [Is].EqualTo("2026-01-01"))
        Assert.That(Dialogs.Seen, Has.Some.Contains("查詢完成"))
        Assert.That(Ctl(f, "credit").Text, [Is].EqualTo("40"))
        ' Newest first: the spend, then the top-up.
        Assert.That(Column(Grid(f), 7), [Is].EqualTo({"PX2", "PX1"}))
        ' Column 3 adds or subtracts: 40 − 6 = 34 for the spend and 10 + 30 = 40 for the top-up.
        Assert.That(Column(Grid(f), 3), [Is].EqualTo({"34", "40"}))
        f.Close()
    End Sub

    ' subtradelist Button3: tickets stored and redeemed by day (exgcard, subpaybox), walked back from the card's tickets, with totals.
    <Test> Public Sub SubtradelistShowsTicketsByDay()
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno) values ('T01000000558','','CN558',558,58)")
        Exec("VIPCARD", "insert into branch (brano,branchser) values ('S58','58')")
        ' The card holds 70 tickets.
        Exec("VIPCARD", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,lastticket,newticket,issuedate) values ('T01000000558','','CN558',558,58,'001',70,70,'2026-01-01')")
        ' Two stores of 20 and 5 on one day, then a redemption of 9 the next day.
        Exec("VIPCARD", "insert into exgcard (vtime,memberno,cardno,addtick) values ('2026-03-05 10:00:00','T01000000558','TX1',20),('2026-03-05 12:00:00','T01000000558','TX1',5)")
        Exec("VIPCARD", "insert into subpaybox (vtime,memberno,cardno,extick) values ('2026-03-06 10:00:00','T01000000558','TX1',9)")
        Dim f = Open("Day08ToolStripMenuItem", "subtradelist")
        Ctl(f, "Memberno").Text = "T01558"
        Click(f, "Button3")
        Assert.That(Ctl(f, "issuedate").Text, [Is].EqualTo("2026-01-01"))
        ' The boxes give the totals: stored 20 + 5 = 25, redeemed 9.
        Assert.That(Dialogs.Seen, Has.Some.Contains("總存票: 25"))
        Assert.That(Dialogs.Seen, Has.Some.Contains("總兌換: 9"))
        Dim g = Grid(f, "Grid2")
        Assert.That(Column(g, 0), [Is].EqualTo({"2026-03-06", "2026-03-05"}))
        ' Each day's balance walks back from 70: 70 + 9 = 79 before the redemption day, then 79 −
        ' 25 = 54 before the store day.
        Assert.That(Column(g, 1), [Is].EqualTo({"79", "54"}))
        f.Close()
    End Sub

    ' memberlist exportdata: Yes writes the list to report/member.csv, No copies it into an Excel sheet.
    <Test> Public Sub MemberlistExportsTheListToCsvAndExcel()
        ' A card that has spent 4000 passes the 3900 asked below.
        Exec("PCOIN", "insert into cardno (memberno,card_no,cardno,amount,ban) values ('T0R000000095','CN95',95,4000,'')")
        Exec("PCOIN", "insert into member (memberno,fullname,class,birthday,cometimes) values ('T0R000000095','Export Guy','M','1980-07-07',6)")
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "memberlist-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", dir)
        Try
            Dim f = Open("Front12ToolStripMenuItem1", "memberlist")
            Ctl(f, "money").Text = "3900"
            Click(f, "Button3")
            ' The row's index is kept, because the workbook rows follow the grid rows.
            Dim row = Column(Grid(f), 1).IndexOf("T0R000000095")
            Assert.That(row, [Is].GreaterThanOrEqualTo(0))
            Dim csv = IO.Path.Combine(Application.StartupPath, "report", "member.csv")
            ' An old member.csv is deleted, so the read below sees this export only.
            If IO.File.Exists(csv) Then IO.File.Delete(csv)
            Dialogs.Start(DialogResult.Yes)
            Click(f, "exportdata")
            Assert.That(Dialogs.Seen, Has.Some.Contains("member.csv"))
            ' Rows in the file end with a newline followed by Chr(3), so the text is split on that
            ' pair before the member's row is picked.
            Dim line = IO.File.ReadAllText(csv).Split({vbNewLine & Chr(3)}, StringSplitOptions.None).Single(Function(l) l.Contains("T0R000000095"))
            ' Field 7 of the row is the name, as in grid column 7.
            Assert.That(line.Split(","c)(7), [Is].EqualTo("Export Guy"))
            Dialogs.Start(DialogResult.No)
            ' No chooses the workbook export instead of the file.
            Click(f, "exportdata")
            Assert.That(WaitUntil(Function() IO.Directory.Exists(dir) AndAlso IO.Directory.GetFiles(dir, "memberlist-*.xlsx").Length > 0), [Is].True, String.Join(" | ", Dialogs.Seen))
            Using book As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(dir, "*.xlsx")(0))
                ' Row 1 holds the grid headers; column 2 is grid column 1 counted from 1.
                Assert.That(book.Worksheet(1).Cell(1, 2).GetString(), [Is].EqualTo(Grid(f).Columns(1).HeaderText))
                ' Grid row n is row n + 2 in the sheet: one for the header and one for counting
                ' from 1.
                Assert.That(book.Worksheet(1).Cell(row + 2, 2).GetString(), [Is].EqualTo("T0R000000095"))
                Assert.That(book.Worksheet(1).Cell(row + 2, 8).GetString(), [Is].EqualTo("Export Guy"))
            End Using
            f.Close()
        Finally
            Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", Nothing)
        End Try
    End Sub

    ' spend: a double-click on an empty list opens no editor.
    <Test> Public Sub SpendIgnoresADoubleClickOnAnEmptyList()
        ' All spend rows are removed, so the grid is empty.
        Exec("WINGIFT", "delete from spend")
        Dim f = Open("Data13ToolStripMenuItem", "spend")
        Raise(Grid(f), "OnDoubleClick", EventArgs.Empty)
        ' The double-click on the empty grid leaves the editor hidden.
        Assert.That(Ctl(f, "TextBox1").Visible, [Is].False)
        f.Close()
    End Sub

    ' spend: double-click a unit cell, type, Enter: spend takes the unit for every branch, tmat for this branch only.
    <Test> Public Sub SpendEditsUnitOfAConsumable()
        ' The consumable exists for branches 001 and 002 in both spend and tmat.
        Exec("WINGIFT", "insert into spend (giftno,gift,unit,unpri,logbrano) values ('SP02','Glue','tube',3,'001'),('SP02','Glue','tube',3,'002')")
        Exec("WINGIFT", "insert into tmat (giftno,gift,unit,unpri,logbrano) values ('SP02','Glue','tube',3,'001'),('SP02','Glue','tube',3,'002')")
        Dim f = Open("Data13ToolStripMenuItem", "spend")
        Dim g = Grid(f)
        ' Cell 2 is the unit column.
        g.CurrentCell = g.Rows(Column(g, 0).IndexOf("SP02")).Cells(2)
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        Dim box = Ctl(f, "TextBox1")
        ' The editor opens holding the current unit.
        Assert.That(box.Text, [Is].EqualTo("tube"))
        box.Text = "box"
        Enter(box)
        ' spend takes the new unit for both branches.
        Assert.That(Scalar("WINGIFT", "select count(*) from spend where giftno='SP02' and unit='box'"), [Is].EqualTo(2))
        ' tmat changes only for this branch, 001; branch 002 keeps tube.
        Assert.That(Scalar("WINGIFT", "select group_concat(concat(logbrano,unit) order by logbrano) from tmat where giftno='SP02'"), [Is].EqualTo("001box,002tube"))
        ' The current cell shows the new unit without a reload.
        Assert.That(CStr(g.CurrentCell.Value), [Is].EqualTo("box"))
        f.Close()
    End Sub

    ' bonuslist: an RF (F6) entry's machine is fixed in rfhandcard only; an unknown code is refused.
    <Test> Public Sub BonuslistFixesTheMachineOfAnRfEntry()
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values ('BFM2','Drum','A','001')")
        ' The F6 entry is in rfhandcard only.
        Exec("WINGIFT", "insert into rfhandcard (vtime,date,handname,machno,machine,handkind,cardno,addtick,user,memberno) values ('2026-06-02 10:00:00','2026-06-02','bonus','BFM1','Claw','F6','RF1',20,'u','T01000000007')")
        ' An F2 entry in handcard on the same machine and day; it must not change.
        Exec("WINGIFT", "insert into handcard (vtime,date,handname,machno,machine,handkind,cardno,addtick,user,memberno) values ('2026-06-02 10:00:00','2026-06-02','hand','BFM1','Claw','F2','HC1',5,'u','T01000000008')")
        Dim f = Open("Day03ToolStripMenuItem", "bonuslist")
        Dates(f, "2026-06-01", "2026-06-30")
        Ctl(f, "machno").Text = ""
        Click(f, "Button1")
        Dim g = Grid(f)
        ' Only the RF entry is listed.
        Assert.That(Column(g, 5), [Is].EqualTo({"RF1"}))
        Dim box = Ctl(f, "TextBox1")
        g.CurrentCell = g.Rows(0).Cells(2)
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        box.Text = "NOPE"
        ' NOPE is not in the machine table, so the code is refused with a box.
        Enter(box)
        Assert.That(Dialogs.Seen, Has.Some.Contains("代碼有誤"))
        ' The refused code left the stored machine BFM1 in place.
        Assert.That(Scalar("WINGIFT", "select machno from rfhandcard where cardno='RF1'"), [Is].EqualTo("BFM1"))
        ' The editor is opened again for the second try.
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        box.Text = "BFM2"
        Enter(box)
        ' Code and name (Drum) are written to the rfhandcard row.
        Assert.That(Scalar("WINGIFT", "select concat(machno,'/',machine) from rfhandcard where cardno='RF1'"), [Is].EqualTo("BFM2/Drum"))
        ' The handcard row on the old machine keeps BFM1.
        Assert.That(Scalar("WINGIFT", "select machno from handcard where cardno='HC1'"), [Is].EqualTo("BFM1"))
        ' The grid's name cell shows the new name.
        Assert.That(CStr(g.Rows(0).Cells(3).Value), [Is].EqualTo("Drum"))
        f.Close()
    End Sub
    ' machine Button9: this year's ERP machines (bd1, counted per code and floor, named from bb1) are added, floor A with no
    ' suffix; a machine already kept is left as it is, a code HQ does not name is skipped.
    <Test> Public Sub MachineDownloadsMachinesFromErp()
        ' bd1 rows are filtered by the current year.
        Dim y = CStr(Year(Today))
        ' Kind W carries a name and memo, which new W machines copy.
        Exec("WINGIFT", "insert into kind (kindno,kind,meno,memo) values ('W','Wave','W','wm')")
        ' W457 already exists with its own name and qty 9.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano,qty) values ('W457','Kept','W','001',9)")
        Exec("PCOIN", "insert into intranet.bb1 (bb1no,bb1name,bb1eng) values ('W456','Whale','WH'),('W457','Walrus','WA')")
        ' W456 has two rows on floor A and one on 2F. W457 has one, and W458 has no bb1 name.
        Exec("PCOIN", "insert into intranet2.bd1 (pl1no,bb1yyyy,bb1no,fe1no) values ('001',?,'W456','A'),('001',?,'W456','A'),('001',?,'W456','2F'),('001',?,'W457','A'),('001',?,'W458','A')", y, y, y, y, y)
        Dim f = Open("Data02ToolStripMenuItem", "machine")
        Click(f, "Button9")
        ' The download ends with one box.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        ' W456 counts its two floor-A rows (qty 2, no suffix). The 2F row becomes W4562F with qty
        ' 1. W457 keeps its name and qty, and W458 is not added.
        Assert.That(Scalar("WINGIFT", "select group_concat(concat(machno,'/',machine,'/',qty,'/',flno,'/',kind,'/',memo) order by machno separator ';') from machine where machno like 'W45%'"),
                    [Is].EqualTo("W456/Whale/2//Wave/wm;W4562F/Whale/1/2F/Wave/wm;W457/Kept/9///"))
        f.Close()
    End Sub

    ' machine: a kind picked from the list fills the kind boxes; an unknown head letter or HQ code is refused and cleared;
    ' Button7 leaves an edit unsaved and shows the stored machine again.
    <Test> Public Sub MachineRefusesUnknownCodesAndCancelsAnEdit()
        ' KC71 is the stored machine whose edit will be cancelled.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano,flno,qty) values ('KC71','Kayak','K','001','',1)")
        Exec("WINGIFT", "insert into kind (kindno,kind,meno) values ('C','Cab','C')")
        Dim f = Open("Data02ToolStripMenuItem", "machine")
        Click(f, "Button1")
        Dim kinds = CType(Ctl(f, "ComboBox1"), ComboBox)
        ' Picking C.Cab fills kindno and kind from the kind list.
        kinds.SelectedIndex = kinds.Items.IndexOf("C.Cab")
        Assert.That(Ctl(f, "kindno").Text & "/" & Ctl(f, "kind").Text, [Is].EqualTo("C/Cab"))
        ' # is no kind head, so it is refused and the box cleared.
        Ctl(f, "Headstr").Text = "#" : Enter(Ctl(f, "Headstr"))
        Assert.That(Ctl(f, "Headstr").Text, [Is].Empty)
        ' K with 000 makes K000, which HQ does not name, so machno is cleared.
        Ctl(f, "Headstr").Text = "K" : Ctl(f, "machno").Text = "000" : Enter(Ctl(f, "machno"))
        Assert.That(Ctl(f, "machno").Text, [Is].Empty)
        ' Each refusal gave one box: two in all.
        Assert.That(Dialogs.Seen.Where(Function(s) s.Contains("代碼有誤")).Count(), [Is].EqualTo(2))
        ' Button7 cancels the new entry before the search.
        Click(f, "Button7")
        AnswerInput("KC7")
        ' The search by prefix KC7 shows KC71.
        Click(f, "Button4")
        Click(f, "Button3")
        Ctl(f, "machname").Text = "Canoe"
        ' Button7 after the edit shows the stored name again, and the table keeps it.
        Click(f, "Button7")
        Assert.That(Ctl(f, "machname").Text, [Is].EqualTo("Kayak"))
        Assert.That(Scalar("WINGIFT", "select machine from machine where machno='KC71'"), [Is].EqualTo("Kayak"))
        f.Close()
    End Sub

    ' payable button1: a branch closed (oy1month) before the month is marked red and its payable counted as lost.
    <Test> Public Sub PayableCountsAClosedBranchAsLost()
        ' P05 is owed 60 and P06 20 in the month.
        Exec("VIPCARD", "insert into creditpaybox (brano,logbrano,date,cost,coin) values ('P05','001','202611',60,6),('P06','001','202611',20,2)")
        ' P05 closed in a month before the report; P06 has no closing month.
        Exec("WINGIFT", "insert into branch (brano,branch,branchser,oy1month) values ('P05','Shut',85,'202601'),('P06','Open6',86,'')")
        Dim f = Open("Data06ToolStripMenuItem", "payable")
        Ctl(f, "EYY").Text = "2026" : Ctl(f, "EMM").Text = "11"
        Click(f, "button1")
        Dim g = Grid(f)
        Assert.That(Column(g, 0), [Is].EqualTo({"P05", "P06"}))
        ' money totals both rows: 60 + 20 = 80. mlost counts the closed branch's 60.
        Assert.That(Ctl(f, "money").Text & "/" & Ctl(f, "mlost").Text, [Is].EqualTo("80/60"))
        ' The closed branch's cell 2 is marked red; the open one is not.
        Assert.That(g.Rows(0).Cells(2).Style.BackColor, [Is].EqualTo(System.Drawing.Color.Red))
        Assert.That(g.Rows(1).Cells(2).Style.BackColor, [Is].Not.EqualTo(System.Drawing.Color.Red))
        f.Close()
    End Sub

    ' newstore Button1: a branch already kept keeps its name and serial; its end flag, end date and closing month come from ERP.
    <Test> Public Sub NewstoreRefreshesAKnownBranch()
        ' The branch is already kept with its own name, serial and icpass 0.
        Exec("WINGIFT", "insert into branch (brano,branch,branchser,icpass) values ('N77','Local',77,0)")
        ' ERP gives another name, an end flag and date, and a closing month.
        Exec("PCOIN", "insert into intranet.depcode (dp1no,dp1name,dp1date,dp1lun,dp1over,dp1yn,oy1month) values ('N77','Erp Name','2026-02-01','T','Y','Y','202602')")
        Try
            Dim f = Open("Data11ToolStripMenuItem", "newstore")
            Dialogs.Start(DialogResult.Yes)
            Click(f, "Button7")
            Click(f, "Button1")
            ' Name and serial stay local, while icpass becomes 1 and the end flag, end date and
            ' closing month come from ERP.
            Assert.That(Scalar("WINGIFT", "select group_concat(concat(branch,'/',branchser,'/',icpass,'/',dp1over,'/',dp1date,'/',oy1month)) from branch where brano='N77'"), [Is].EqualTo("Local/77/1/Y/2026-02-01/202602"))
            f.Close()
        Finally
            ' Removed in Finally, since a leftover area-T depcode row would join the list that the
            ' other newstore test expects to hold N55 alone.
            Exec("PCOIN", "delete from intranet.depcode where dp1no='N77'")
        End Try
    End Sub

    ' updatereport: the month's warehouse, machine-stock, stock and ticket-rate tables are copied too; other branches'
    ' slips (restock ban 5) of the month set stock's brqty first; paygift sums other branches' IC payables.
    <Test> Public Sub UpdatereportCopiesStockTablesOfAMonth()
        ' The month's balance row has truepri 2.5, which totalrate takes.
        Exec("WINGIFT", "insert into balance (logbrano,date,truepri) values ('001','202604',2.5)")
        ' X09 owes 12. The 99 row is the branch itself and must not count.
        Exec("WINGIFT", "insert into icpaybox (logbrano,brano,date,cost) values ('001','X09','2026-04',12),('001','001','2026-04',99)")
        Exec("WINGIFT", "insert into matstock (logbrano,date,giftno,gift,stock) values ('001','202604','UMT1','Mop',3)")
        Exec("WINGIFT", "insert into mstock (logbrano,date,giftno,gift,machno,machine,stock) values ('001','202604','UMS1','Cat','UM9','Claw',4)")
        ' totalrate's date is written with a slash, unlike the other tables.
        Exec("WINGIFT", "insert into totalrate (logbrano,date,kindno,kind,money) values ('001','2026/04','U','Ufo',50)")
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,stock) values ('001','202604','UST1','Yak',6)")
        ' A ban 5 slip of the month with 4 of the stock gift gives stock its brqty.
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,qty) values ('001','5','26040003','UST1',4)")
        Dim f = Open("Data07ToolStripMenuItem", "updatereport")
        Dialogs.Start(DialogResult.Yes)
        Ctl(f, "yy").Text = "2026" : Ctl(f, "mm").Text = "4"
        Click(f, "Button1")
        Assert.That(Dialogs.Seen.Last(), Does.Contain("上傳結束"))
        ' paygift holds only X09's 12.
        Assert.That(Scalar("STGIFT", "select paygift from balance where date='202604' and logbrano='001'"), [Is].EqualTo("12"))
        Assert.That(Scalar("STGIFT", "select stock from matstock where giftno='UMT1'"), [Is].EqualTo(3))
        Assert.That(Scalar("STGIFT", "select concat(machno,'/',stock) from mstock where giftno='UMS1'"), [Is].EqualTo("UM9/4"))
        Assert.That(Scalar("STGIFT", "select concat(money,'/',truepri) from totalrate where kindno='U' and date='2026/04'"), [Is].EqualTo("50/2.5"))
        ' The stock row arrives with its 6 and a brqty of 4.
        Assert.That(Scalar("STGIFT", "select concat(stock,'/',brqty) from stock where giftno='UST1'"), [Is].EqualTo("6/4"))
        f.Close()
    End Sub

    ' restock Button7: deleting a slip line takes its quantity back off the warehouse and re-totals the slip;
    ' a line the warehouse no longer holds is refused.
    <Test> Public Sub RestockDeletesALine()
        ' A slip number of this month; its 9001 keeps it apart from numbers the screen would give.
        Dim slip = Format(Today, "yyMM") & "9001"
        ' The slip totals 17: 3 × 5 + 1 × 2.
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001',?,'1',?,'RD','Reed Co',17)", Today10, slip)
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,gift,unpri,qty,vtime,date,compno) values ('001','1',?,'RD000001','Rye',3,5,'2026-01-01 10:00:00',?,'RD'),('001','1',?,'RD000002','Oat',1,2,'2026-01-01 11:00:00',?,'RD')", slip, Today10, slip, Today10)
        ' The warehouse holds all 5 of the first gift, but only 1 of the second gift's 2.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,rqty,restcost) values ('RD000001','Rye','001',5,5,5,15),('RD000002','Oat','001',1,1,2,2)")
        Dim f = Open("Rest01ToolStripMenuItem", "restock")
        Click(f, "Button2")
        Ctl(f, "sfloatno").Text = slip
        Ctl(f, "scompno").Text = "RD"
        Click(f, "Button13")
        Dim g = Grid(f, "Grid2")
        ' The lines are listed with the second gift first.
        Assert.That(Column(g, 0), [Is].EqualTo({"RD000002", "RD000001"}))
        Click(f, "Button3")
        Dialogs.Start(DialogResult.Yes)
        ' With the first grid row current, the second gift, the warehouse holds 1 of its 2, so the
        ' delete is refused.
        Click(f, "Button7")
        ' Two boxes, the question and the refusal; both lines remain.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(2))
        Assert.That(Scalar("WINGIFT", "select count(*) from restock where floatno=?", slip), [Is].EqualTo(2))
        ' Row 1 is the first gift, whose 5 the warehouse still holds.
        g.CurrentCell = g.Rows(1).Cells(0)
        Click(f, "Button7")
        ' talking, rqty and restcost all drop to 0: 5 − 5, 5 − 5 and 15 − 3 × 5.
        Assert.That(Scalar("WINGIFT", "select concat(talking,'/',rqty,'/',restcost) from mgift where giftno='RD000001'"), [Is].EqualTo("0/0/0"))
        Assert.That(Scalar("WINGIFT", "select group_concat(giftno) from restock where floatno=?", slip), [Is].EqualTo("RD000002"))
        ' The slip is re-totalled from the line left: 1 × 2 = 2.
        Assert.That(Scalar("WINGIFT", "select amount from rfloat where floatno=?", slip), [Is].EqualTo(2))
        Assert.That(Column(g, 0), [Is].EqualTo({"RD000002"}))
        f.Close()
    End Sub

    ' restock Button7: a line refused for low stock or a gift not found leaves the lines selectable.
    <Test> Public Sub RestockRefusedDeleteLeavesTheLinesSelectable()
        Dim slip = Format(Today, "yyMM") & "9002"
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001',?,'1',?,'RE','Reed Co',17)", Today10, slip)
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,gift,unpri,qty,vtime,date,compno) values ('001','1',?,'RE000001','Rye',3,5,'2026-01-01 10:00:00',?,'RE'),('001','1',?,'RE000002','Oat',1,2,'2026-01-01 11:00:00',?,'RE')", slip, Today10, slip, Today10)
        ' The first gift has 1 of its 5 in the warehouse, and the second has no mgift row at all.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,rqty,restcost) values ('RE000001','Rye','001',1,1,5,15)")
        Dim f = Open("Rest01ToolStripMenuItem", "restock")
        Click(f, "Button2")
        ' SetText fills both search boxes in one call.
        SetText(f, "sfloatno", slip, "scompno", "RE")
        Click(f, "Button13")
        Dim g = Grid(f, "Grid2")
        Click(f, "Button3")
        Dialogs.Start(DialogResult.Yes)
        For Each i In {0, 1}
            g.CurrentCell = g.Rows(i).Cells(0)
            Click(f, "Button7")
            ' Either refusal must leave the grid enabled, so the next line can be chosen; the
            ' message names the line.
            Assert.That(g.Enabled, [Is].True, CStr(g.Rows(i).Cells(0).Value))
        Next
        ' Two boxes for each line: four in all.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(4))
        f.Close()
    End Sub

    ' restock, by keyboard (Enter in compno confirms the slip, Insert opens a line, Enter in qty saves it): a slip dated outside
    ' the work month is refused; a new slip's number follows the month's counter (curr); a 13-digit barcode finds the gift in ERP pt1 and refreshes its mgift row; another
    ' supplier's barcode and an unknown code are refused.
    <Test> Public Sub RestockFindsGiftsByBarcode()
        ' The yyMM of today, the month the curr counter row is keyed by.
        Dim smm = Format(Today, "yyMM")
        Exec("WINGIFT", "insert into supp (compno,comp,ecomp) values ('RB','Robin','Robin Co')")
        ' Any counter row for this month is replaced, so the next number is known.
        Exec("WINGIFT", "delete from curr where logbrano='001' and ban='1' and tfloat=?", smm)
        ' The counter stands at 7, so the next slip is number 8.
        Exec("WINGIFT", "insert into curr (logbrano,ban,tfloat,currno) values ('001','1',?,7)", smm)
        Exec("PCOIN", "insert into intranet.pt1 (giftno,pt1code,gift,model,unit,compno,cost,point,point2,flag,del) values ('RB000002','4710000000022','Bison','m2','pc','RB',7,25,50,'Y','N'),('RC000003','4710000000033','Crow','m3','pc','RC',5,20,40,'Y','N')")
        ' An mgift row with an old name and prices, which the barcode lookup refreshes.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,unpri,untick) values ('RB000002','Old name','001',1,1)")
        Try
            Dim f = Open("Rest01ToolStripMenuItem", "restock")
            Click(f, "Button1")
            ' A slip dated last month is outside the work month.
            Ctl(f, "rdate").Text = Format(DateAdd("m", -1, Today), "yyyy-MM-dd")
            Ctl(f, "compno").Text = "RB" : Enter(Ctl(f, "compno"))
            ' Enter in compno is refused with one box, and no slip number is given.
            Assert.That(Dialogs.Seen.Count = 1 AndAlso Ctl(f, "floatno").Text = "", [Is].True, "a slip outside the work month")
            Ctl(f, "rdate").Text = Today10
            Enter(Ctl(f, "compno"))
            Dim slip = Ctl(f, "floatno").Text
            ' With today's date, the number is this month's yyMM followed by 0008.
            Assert.That(slip, [Is].EqualTo(smm & "0008"))
            ' Insert on the form opens a line, like Button6.
            Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Insert))
            Dim giftno = Ctl(f, "giftno")
            ' The RC gift's barcode belongs to another supplier: refused, and the box cleared.
            giftno.Text = "4710000000033" : Enter(giftno)
            Assert.That(Dialogs.Seen, Has.Some.Contains("廠商碼不同"))
            Assert.That(giftno.Text, [Is].Empty)
            giftno.Text = "999999" : Enter(giftno)
            ' The unknown code gives the third box.
            Assert.That(Dialogs.Seen.Count, [Is].EqualTo(3))
            giftno.Text = "4710000000022" : Enter(giftno)
            ' The RB barcode is found, and the box shows the six-digit code without the supplier
            ' letters.
            Assert.That(giftno.Text & "/" & Ctl(f, "gift").Text, [Is].EqualTo("000002/Bison"))
            ' pt1's name, cost 7, point 25 and point2 50 overwrite the mgift row.
            Assert.That(Scalar("WINGIFT", "select concat(gift,'/',unpri,'/',untick,'/',sectick) from mgift where giftno='RB000002'"), [Is].EqualTo("Bison/7/25/50"))
            Ctl(f, "qty").Text = "2" : Enter(Ctl(f, "qty"))
            ' Enter in qty saves the line of 2.
            Assert.That(Scalar("WINGIFT", "select qty from restock where floatno=? and giftno='RB000002'", slip), [Is].EqualTo(2))
            f.Close()
        Finally
            ' The counter row is removed in Finally, so later tests start without it.
            Exec("WINGIFT", "delete from curr where logbrano='001' and ban='1' and tfloat=?", smm)
        End Try
    End Sub

    ' brestocktick, by keyboard (Enter in compno confirms the slip, Enter in qty saves the line): an unknown consumable code is
    ' refused; a line on a slip dated outside the work month is refused and changes nothing.
    <Test> Public Sub BrestocktickRefusesUnknownCodesAndOffMonthLines()
        Exec("WINGIFT", "insert into branch (brano,branch,branchser) values ('B78','Eighth',78)")
        Exec("WINGIFT", "insert into tmat (giftno,gift,unit,unpri,logbrano) values ('BTK2','Tape','pc',2,'001')")
        Dim f = Open("Rest04ToolStripMenuItem", "brestocktick")
        Click(f, "Button1")
        Ctl(f, "compno").Text = "B78"
        ' A date last month puts the slip outside the work month.
        Ctl(f, "rdate").Text = Format(DateAdd("m", -1, Today), "yyyy-MM-dd")
        Enter(Ctl(f, "compno"))
        ' Enter in compno gives a number; unlike restock, it is checked only when a line is saved.
        Dim slip = Ctl(f, "floatno").Text
        Click(f, "Button6")
        Ctl(f, "giftno").Text = "NOPE" : Enter(Ctl(f, "giftno"))
        ' NOPE is not in tmat: one box, and the box cleared.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        Assert.That(Ctl(f, "giftno").Text, [Is].Empty)
        Ctl(f, "giftno").Text = "BTK2" : Enter(Ctl(f, "giftno"))
        Assert.That(Ctl(f, "gift").Text, [Is].EqualTo("Tape"))
        Ctl(f, "qty").Text = "3" : Enter(Ctl(f, "qty"))
        ' The refusal of the line names the work month as year/month.
        Assert.That(Dialogs.Seen.Last(), Does.Contain(Year(Today) & "/" & Month(Today)))
        Assert.That(Scalar("WINGIFT", "select talking from tmat where giftno='BTK2'"), [Is].EqualTo(0))
        ' Nothing changed: tmat's talking stays 0 and the slip has no line.
        Assert.That(Scalar("WINGIFT", "select count(*) from restock where floatno=? and ban='7'", slip), [Is].EqualTo(0))
        f.Close()
    End Sub

    ' fissue, by keyboard (Insert opens an entry, Enter in qty saves it): an unknown gift and a date outside the work month are
    ' refused; an issue to a booth row the gift already has adds to it, and the day's new row starts from the booth's opening stock.
    <Test> Public Sub FissueRefusesAndAddsToABoothRow()
        Dim b = Booth()
        ' The warehouse holds 10.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,untick,unpri) values ('FIS02','Lark','001',10,10,40,2)")
        ' The booth row already holds 3, with an opening stock (fstock) of 3.
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,fstock,stock,talking) values ('FIS02','Lark','001',?,3,3,3)", b)
        Dim f = Open("Adjust01ToolStripMenuItem", "fissue")
        ' Insert opens an entry and enables GroupBox1.
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Insert))
        Assert.That(Ctl(f, "GroupBox1").Enabled, [Is].True)
        Ctl(f, "giftno").Text = "NOSUCH" : Enter(Ctl(f, "giftno"))
        ' The unknown gift gives one box.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        Ctl(f, "giftno").Text = "FIS02" : Enter(Ctl(f, "giftno"))
        ' reqty shows the warehouse's 10.
        Assert.That(Ctl(f, "reqty").Text, [Is].EqualTo("10"))
        Ctl(f, "edate").Text = Format(DateAdd("m", -1, Today), "yyyy-MM-dd")
        Ctl(f, "qty").Text = "2"
        ' A date last month is refused with a second box.
        Click(f, "Button6")
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(2))
        ' The booth row keeps its 3.
        Assert.That(Scalar("WINGIFT", "select talking from fgift where giftno='FIS02' and booth=?", b), [Is].EqualTo(3))
        Ctl(f, "edate").Text = Today10
        Ctl(f, "qty").Text = "2" : Enter(Ctl(f, "qty"))
        ' The issue adds to the existing row: 3 + 2 = 5, with adjin 2.
        Assert.That(Scalar("WINGIFT", "select concat(talking,'/',adjin) from fgift where giftno='FIS02' and booth=?", b), [Is].EqualTo("5/2"))
        ' The day's daylist row starts from the opening stock 3 and ends at 5.
        Assert.That(Scalar("WINGIFT", "select concat(prestk,'/',stock) from daylist where giftno='FIS02' and booth=?", b), [Is].EqualTo("3/5"))
        ' The warehouse drops from 10 to 8.
        Assert.That(Scalar("WINGIFT", "select talking from mgift where giftno='FIS02'"), [Is].EqualTo(8))
        f.Close()
    End Sub

    ' fissue: after a gift is looked up, an unknown gift number (Enter) leaves no gift to issue, so a save writes nothing under it.
    <Test> Public Sub FissueSavesNothingForAnUnknownGiftAfterAKnownOne()
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,untick,unpri) values ('FIS03','Wren','001',10,10,40,2)")
        Dim f = Open("Adjust01ToolStripMenuItem", "fissue")
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Insert))
        Ctl(f, "giftno").Text = "FIS03" : Enter(Ctl(f, "giftno"))
        ' The known gift fills its name.
        Assert.That(Ctl(f, "gift").Text, [Is].EqualTo("Wren"))
        ' The unknown code clears the gift that was looked up.
        Ctl(f, "giftno").Text = "FISNO3" : Enter(Ctl(f, "giftno"))
        Ctl(f, "edate").Text = Today10
        Ctl(f, "qty").Text = "2" : Enter(Ctl(f, "qty"))
        Assert.That(Scalar("WINGIFT", "select count(*) from issue where giftno='FISNO3'"), [Is].EqualTo(0))
        ' trim is used so a padded code would still be counted.
        Assert.That(Scalar("WINGIFT", "select count(*) from fgift where trim(giftno)='FISNO3'"), [Is].EqualTo(0))
        f.Close()
    End Sub

    ' missue, by keyboard (Insert opens an entry, Enter in qty saves it): a machine of kind F (promotion machines) is not offered;
    ' issuing to a machine that already holds the gift adds to its row.
    <Test> Public Sub MissueAddsToAMachinesGiftAndSkipsKindF()
        ' A kind F machine and a kind A machine.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values ('MIF1','Fan','F','001'),('MIU1','Claw','A','001')")
        ' The kind A machine already holds 4 of the gift.
        Exec("WINGIFT", "insert into vmachine (machno,machine,giftno,gift,logbrano,stock,talking) values ('MIU1','Claw','MIS02','Crab','001',4,4)")
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,untick,unpri) values ('MIS02','Crab','001',8,8,20,2)")
        Dim f = Open("Adjust02ToolStripMenuItem", "missue")
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Insert))
        Assert.That(Ctl(f, "GroupBox1").Enabled, [Is].True)
        Ctl(f, "machno").Text = "MIF1" : Enter(Ctl(f, "machno"))
        ' The kind F machine is refused with one box.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        Ctl(f, "machno").Text = "MIU1" : Enter(Ctl(f, "machno"))
        Assert.That(Ctl(f, "machine").Text, [Is].EqualTo("Claw"))
        Ctl(f, "giftno").Text = "MIS02" : Enter(Ctl(f, "giftno"))
        Ctl(f, "qty").Text = "3" : Enter(Ctl(f, "qty"))
        ' group_concat shows a single row: 4 + 3 = 7, with adjin 3.
        Assert.That(Scalar("WINGIFT", "select group_concat(concat(talking,'/',adjin)) from vmachine where machno='MIU1' and giftno='MIS02'"), [Is].EqualTo("7/3"))
        ' The warehouse drops from 8 to 5.
        Assert.That(Scalar("WINGIFT", "select talking from mgift where giftno='MIS02'"), [Is].EqualTo(5))
        f.Close()
    End Sub

    ' missue (machines) / pissue (promotion machines, kind F): after a gift is looked up, an unknown gift number (Enter)
    ' leaves no gift to issue, so a save writes nothing under it.
    <TestCase("Adjust02ToolStripMenuItem", "missue", "A", "MI")>
    <TestCase("Adjust03ToolStripMenuItem", "pissue", "F", "PI")>
    Public Sub MachineIssueSavesNothingForAnUnknownGiftAfterAKnownOne(item As String, form As String, kind As String, k As String)
        ' The machine's kind is A or F, matching the screen.
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values (?,'Crane',?,'001')", k & "U3", kind)
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking,untick,unpri) values (?,'Newt','001',8,8,20,2)", k & "S03")
        Dim f = Open(item, form)
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Insert))
        Ctl(f, "machno").Text = k & "U3" : Enter(Ctl(f, "machno"))
        Ctl(f, "giftno").Text = k & "S03" : Enter(Ctl(f, "giftno"))
        ' The known gift fills its name.
        Assert.That(Ctl(f, "gift").Text, [Is].EqualTo("Newt"))
        ' The unknown code clears the looked-up gift.
        Ctl(f, "giftno").Text = k & "SNO3" : Enter(Ctl(f, "giftno"))
        Ctl(f, "edate").Text = Today10
        Ctl(f, "qty").Text = "2" : Enter(Ctl(f, "qty"))
        Assert.That(Scalar("WINGIFT", "select count(*) from issue where giftno=?", k & "SNO3"), [Is].EqualTo(0))
        ' Neither issue nor vmachine got a row under the unknown code.
        Assert.That(Scalar("WINGIFT", "select count(*) from vmachine where trim(giftno)=?", k & "SNO3"), [Is].EqualTo(0))
        f.Close()
    End Sub

    ' adjust, by keyboard (Insert opens an entry, Enter in qty saves it): gifts taken back from a machine (M) to the warehouse (D).
    <Test> Public Sub AdjustReturnsGiftsFromAMachineToTheWarehouse()
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values ('ADM3','Crane','A','001')")
        ' The machine holds 5 of the gift.
        Exec("WINGIFT", "insert into vmachine (machno,machine,giftno,gift,logbrano,stock,talking,unpri) values ('ADM3','Crane','ADJ03','Mole','001',5,5,1)")
        ' The warehouse holds 1.
        Exec("WINGIFT", "insert into mgift (giftno,gift,logbrano,stock,talking) values ('ADJ03','Mole','001',1,1)")
        Dim f = Open("Adjust04ToolStripMenuItem", "adjust")
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Insert))
        Assert.That(Ctl(f, "GroupBox1").Enabled, [Is].True)
        Ctl(f, "outlocal").Text = "M" : Enter(Ctl(f, "outlocal"))
        ' Source M needs the machine; its name fills outmach.
        Ctl(f, "outmachno").Text = "ADM3" : Enter(Ctl(f, "outmachno"))
        Assert.That(Ctl(f, "outmach").Text, [Is].EqualTo("Crane"))
        Ctl(f, "inlocal").Text = "D" : Enter(Ctl(f, "inlocal"))
        Ctl(f, "giftno").Text = "ADJ03" : Enter(Ctl(f, "giftno"))
        ' reqty shows what the machine holds: 5.
        Assert.That(Ctl(f, "reqty").Text, [Is].EqualTo("5"))
        Ctl(f, "qty").Text = "3" : Enter(Ctl(f, "qty"))
        ' The machine keeps 5 − 3 = 2, with adjout 3.
        Assert.That(Scalar("WINGIFT", "select concat(talking,'/',adjout) from vmachine where machno='ADM3' and giftno='ADJ03'"), [Is].EqualTo("2/3"))
        ' The warehouse rises from 1 to 4, with adjin 3.
        Assert.That(Scalar("WINGIFT", "select concat(talking,'/',adjin) from mgift where giftno='ADJ03'"), [Is].EqualTo("4/3"))
        ' The adjust row records source M, target D, the machine and the 3.
        Assert.That(Scalar("WINGIFT", "select concat(outlocal,inlocal,outmachno,'/',qty) from adjust where giftno='ADJ03'"), [Is].EqualTo("MDADM3/3"))
        f.Close()
    End Sub

    ' handcard: RF entries (rfhandcard) are listed marked "*"; the machine fix needs user level 18, refuses an unknown code
    ' and writes an RF entry's fix to rfhandcard.
    <Test> Public Sub HandcardFixesTheMachineOfAnRfEntry()
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano) values ('HCM4','Kiln','A','001')")
        ' The RF entry's machine HCM3 has no machine row; HCM4 is the target.
        Exec("WINGIFT", "insert into rfhandcard (vtime,date,handname,machno,machine,handkind,cardno,fntick,addtick,member_no) values ('2025-12-05 10:00:00','2025-12-05','bonus','HCM3','Claw','F6','RH1',10,5,'MN1')")
        Dim f = Open("Day01ToolStripMenuItem", "handcard")
        Dates(f, "2025-12-01", "2025-12-31")
        Click(f, "Button1")
        Dim g = Grid(f), box = Ctl(f, "TextBox1")
        Assert.That(Column(g, 5), [Is].EqualTo({"RH1"}))
        ' The RF row's kind is shown with a trailing asterisk.
        Assert.That(Column(g, 4), [Is].EqualTo({"F6*"}))
        g.CurrentCell = g.Rows(0).Cells(2)
        Dim levels = CType(CallByName(AppForm("userlogin"), "User_level", CallType.Get), Array)
        Dim old = levels.GetValue(18)
        ' Right 18 is cleared as in the bonuslist test.
        levels.SetValue(CTypeDynamic(0, levels.GetType().GetElementType()), 18)
        Try
            Raise(g, "OnDoubleClick", EventArgs.Empty)
            Assert.That(Dialogs.Seen, Has.Some.Contains("未開此權限"))
            Assert.That(box.Visible, [Is].False)
        Finally
            ' Restored before the correction is tried with rights.
            levels.SetValue(old, 18)
        End Try
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        box.Text = "NOPE" : Enter(box)
        ' NOPE is refused with a box.
        Assert.That(Dialogs.Seen, Has.Some.Contains("代碼有誤"))
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        box.Text = "HCM4" : Enter(box)
        ' The new code and its name, Kiln, are written to rfhandcard.
        Assert.That(Scalar("WINGIFT", "select concat(machno,'/',machine) from rfhandcard where cardno='RH1'"), [Is].EqualTo("HCM4/Kiln"))
        Assert.That(CStr(g.Rows(0).Cells(3).Value), [Is].EqualTo("Kiln"))
        f.Close()
    End Sub

    ' exglist: a member's exchanges are also found by the card's store card number (branch code + card no.) and its account no.
    <Test> Public Sub ExglistFindsExchangesByCardAndAccount()
        ' Card 322 is at store 32, with account number MN322.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno) values ('T01000000322','MN322','CN322',322,32)")
        ' The branch with serial 32 has code E32.
        Exec("WINGIFT", "insert into branch (brano,branch,branchser) values ('E32','Exg',32)")
        ' One exchange carries the store card number E32 followed by the card number zero-padded
        ' to seven digits. The other carries only the account number.
        Exec("WINGIFT", "insert into exglist (vtime,giftno,gift,untick,qty,cardno,memberno,member_no) values ('2026-02-03 10:00:00','EXL02','Ram',10,1,'E320000322','',''),('2026-02-04 10:00:00','EXL03','Emu',10,1,'x','','MN322')")
        Dim f = Open("Day053ToolStripMenuItem", "exglist")
        Ctl(f, "Memberno").Text = "T01322"
        Click(f, "Button1")
        ' Both are found for the member, by store card number and by account number.
        Assert.That(Column(Grid(f, "GRID1"), 1), [Is].EqualTo({"EXL02", "EXL03"}))
        f.Close()
    End Sub

    ' historylist: redemptions (subpaybox; a negative count is a gift return) and the RF tables' openings, entries and redemptions.
    <Test> Public Sub HistorylistListsRedemptionsAndRfRows()
        ' Two redemptions: 20 given, and −5 for a gift returned.
        Exec("WINGIFT", "insert into subpaybox (vtime,fntick,extick,cardno,memberno) values ('2025-11-03 10:00:00',50,20,'HS1','m'),('2025-11-03 11:00:00',50,-5,'HS2','m')")
        Exec("WINGIFT", "insert into rfcardmember (vtime,fntick,extick,handname,cardno,member_no) values ('2025-11-04 10:00:00',1,2,'rfopen','HR1','MR1')")
        Exec("WINGIFT", "insert into rfhandcard (vtime,fntick,addtick,handname,machno,machine,cardno,member_no) values ('2025-11-05 10:00:00',3,4,'rfhand','HM1','Claw','HR2','MR1')")
        Exec("WINGIFT", "insert into rfsubpaybox (vtime,fntick,extick,cardno,member_no) values ('2025-11-06 10:00:00',10,4,'HR3','MR1')")
        Dim f = Open("Day07ToolStripMenuItem", "historylist")
        Dates(f, "2025-11-01", "2025-11-30")
        Ctl(f, "Memberno").Text = ""
        Click(f, "Button1")
        Dim g = Grid(f)
        ' All five rows are listed newest first.
        Assert.That(Column(g, 7), [Is].EqualTo({"HR3", "HR2", "HR1", "HS2", "HS1"}))
        ' Column 4 gives the row's label; a redemption with a negative count gets its own label.
        Assert.That(Column(g, 4), [Is].EqualTo({"兌換", "rfhand", "rfopen", "贈退", "兌換"}))
        ' Redemptions subtract extick from fntick: 10 − 4 = 6, 50 − 20 = 30 and 50 − (−5) = 55.
        ' The RF entry adds (3 + 4 = 7), and so does the RF opening (1 + 2 = 3).
        Assert.That(Column(g, 3), [Is].EqualTo({"6", "7", "3", "55", "30"}))
        f.Close()
    End Sub

    ' btradelist: a card with an account no. lists its openings, redemptions and RF entries by account, and its e-tickets and
    ' saved tickets (PCOIN) by card no.
    <Test> Public Sub BtradelistListsEveryKindOfEntry()
        ' The card has account number MN448 and card number CN448.
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,issuedate) values ('T01000000448','MN448','CN448',448,1,'001','2026-01-01')")
        Exec("WINGIFT", "insert into cardmember (vtime,fntick,extick,handname,cardno,member_no) values ('2026-02-01 10:00:00',0,5,'open','X1','MN448')")
        Exec("WINGIFT", "insert into subpaybox (vtime,fntick,extick,cardno,member_no) values ('2026-02-02 10:00:00',5,2,'X2','MN448')")
        Exec("WINGIFT", "insert into rfhandcard (vtime,fntick,addtick,handname,cardno,member_no) values ('2026-02-03 10:00:00',3,1,'rfhand','X3','MN448')")
        Exec("WINGIFT", "insert into rfcardmember (vtime,fntick,extick,handname,cardno,member_no) values ('2026-02-04 10:00:00',4,1,'rfopen','X4','MN448')")
        Exec("WINGIFT", "insert into rfsubpaybox (vtime,fntick,extick,cardno,member_no) values ('2026-02-05 10:00:00',5,1,'X5','MN448')")
        ' The e-ticket and saved-ticket rows of PCOIN are found by card number.
        Exec("PCOIN", "insert into eleticket (card_no,vdate,qty,machno,machine,member_no) values ('CN448','2026-02-06',7,'EM','Eater','MN448')")
        Exec("PCOIN", "insert into saveticket (card_no,vdate,qty,machno,machine,member_no) values ('CN448','2026-02-07',8,'SM','Saver','MN448')")
        Dim f = Open("Day04ToolStripMenuItem", "btradelist")
        Ctl(f, "Memberno").Text = "T01448"
        Click(f, "Button1")
        ' Newest first: saved tickets, e-tickets, then the WINGIFT rows by account number.
        Assert.That(Column(Grid(f), 4), [Is].EqualTo({"自助存票", "電子票", "兌換贈品", "rfopen", "rfhand", "兌換贈品", "open"}))
        ' Column 2 holds each row's own count (qty, extick or addtick), not a running balance.
        Assert.That(Column(Grid(f), 2), [Is].EqualTo({"8", "7", "1", "1", "1", "2", "5"}))
        f.Close()
    End Sub

    ' memberlist Button1: the gender, age-range and visit-count filters.
    <Test> Public Sub MemberlistFiltersByGenderAgeAndVisits()
        ' age gives the birthday of someone a given number of years old today.
        Dim age = Function(y As Integer) Format(DateAdd("yyyy", -y, Today), "yyyy-MM-dd")
        Exec("PCOIN", "insert into cardno (memberno,card_no,cardno,lastticket,ban) values ('T0R000000061','CN61',61,700,''),('T0R000000062','CN62',62,700,''),('T0R000000063','CN63',63,700,''),('T0R000000064','CN64',64,700,'')")
        ' Max differs by gender, the second Fay by age (50) and the third by visits (2).
        Exec("PCOIN", "insert into member (memberno,fullname,class,sex,birthday,cometimes) values ('T0R000000061','Fay','M','F',?,9),('T0R000000062','Max','M','M',?,9),('T0R000000063','Old Fay','M','F',?,9),('T0R000000064','Few Fay','M','F',?,2)", age(25), age(25), age(50), age(25))
        Dim f = Open("Front12ToolStripMenuItem1", "memberlist")
        Try
            ' sex2 is the option that leaves only female members here.
            CType(Ctl(f, "sex2"), RadioButton).Checked = True
            ' Ages 20 to 30, at least 8 visits and 600 tickets: only the first Fay passes.
            Ctl(f, "Frmyear").Text = "20" : Ctl(f, "Toyear").Text = "30" : Ctl(f, "Promo_times").Text = "8" : Ctl(f, "Ticket").Text = "600"
            Click(f, "Button1")
            Assert.That(Column(Grid(f), 1), [Is].EqualTo({"T0R000000061"}))
        Finally
            ' The form is closed in Finally, then the rich cards are removed.
            f.Close()
            ' These rich cards would pass the other memberlist tests' ticket filter.
            Exec("PCOIN", "delete from cardno where memberno between 'T0R000000061' and 'T0R000000064'")
        End Try
    End Sub

    ' subtradelist: double-clicking the by-day grid (Button6) closes it, back to the transaction grid.
    <Test> Public Sub SubtradelistClosesTheDailyGrid()
        Exec("PCOIN", "insert into cardno (memberno,member_no,card_no,cardno,storeno) values ('T01000000559','','CN559',559,59)")
        Exec("VIPCARD", "insert into branch (brano,branchser) values ('S59','59')")
        Exec("VIPCARD", "insert into cardno (memberno,member_no,card_no,cardno,storeno,lastbrano,newcredit,issuedate) values ('T01000000559','','CN559',559,59,'001',10,'2026-01-01')")
        ' One game-point spend, so the by-day grid has a row.
        Exec("VIPCARD", "insert into subcredit (vtime,memberno,extick) values ('2026-03-07 11:00:00','T01000000559',2)")
        Dim f = Open("Day08ToolStripMenuItem", "subtradelist")
        Ctl(f, "Memberno").Text = "T01559"
        Click(f, "Button6")
        Dim g = Grid(f, "Grid2")
        ' Button6 shows Grid2 with the day.
        Assert.That(g.Visible AndAlso Column(g, 0).Contains("2026-03-07"), [Is].True)
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        ' The double-click hides Grid2 again.
        Assert.That(g.Visible, [Is].False)
        f.Close()
    End Sub
    ' fissue / missue / pissue / adjust Grid1.Click: the clicked transfer is shown in the entry boxes; Insert then opens a new entry.
    <TestCase("Adjust01ToolStripMenuItem", "fissue", "issue", "A")>
    <TestCase("Adjust02ToolStripMenuItem", "missue", "issue", "B")>
    <TestCase("Adjust03ToolStripMenuItem", "pissue", "issue", "F")>
    <TestCase("Adjust04ToolStripMenuItem", "adjust", "adjust", "")>
    Public Sub IssueScreensShowTheClickedTransfer(item As String, form As String, table As String, kind As String)
        Dim b = Booth()
        Dim kindCol = If(table = "issue", ",kindno,booth", "")
        ' issue rows need a kind and a booth; adjust rows get neither.
        Dim kindVal = If(table = "issue", ",'" & kind & "','" & b & "'", "")
        ' Two transfers in the month, six days apart, with codes built from the form name.
        Exec("WINGIFT", "insert into " & table & " (date,giftno,gift,logbrano,qty" & kindCol & ") values ('2024-05-03','CA" & form & "','Shown','001',2" & kindVal & "),('2024-05-09','CB" & form & "','Shown','001',2" & kindVal & ")")
        Dim f = Open(item, form)
        AnswerInput("2024-05")
        Click(f, "Button4")
        ' After the search, the entry boxes show the later transfer, the first row.
        Assert.That(Ctl(f, "giftno").Text, [Is].EqualTo("CB" & form))
        Dim g = Grid(f)
        g.CurrentCell = g.Rows(1).Cells(0)
        ' Clicking row 1 shows the earlier transfer's code and date.
        Raise(g, "OnClick", EventArgs.Empty)
        Assert.That(Ctl(f, "giftno").Text & "/" & Ctl(f, "edate").Text, [Is].EqualTo("CA" & form & "/2024-05-03"))
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Insert))
        ' Insert clears giftno and sets edate to today in the enabled entry group.
        Assert.That(Ctl(f, "GroupBox1").Enabled AndAlso Ctl(f, "giftno").Text = "" AndAlso Ctl(f, "edate").Text = Today10, [Is].True)
        f.Close()
    End Sub

    ' restock / brestocktick Grid1.Click: the clicked slip's lines are listed.
    <TestCase("Rest01ToolStripMenuItem", "restock", "1", "GC")>
    <TestCase("Rest04ToolStripMenuItem", "brestocktick", "7", "GD")>
    Public Sub SlipScreensListTheLinesOfTheClickedSlip(item As String, form As String, ban As String, code As String)
        ' Two slips of the screen's ban, a day apart, with numbers built from code.
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001','2023-02-01',?,?,?,'Co',1),('001','2023-02-02',?,?,?,'Co',1)", ban, "2302" & code & "1", code, ban, "2302" & code & "2", code)
        ' One line on each slip.
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,gift,unpri,qty,vtime) values ('001',?,?,?,'One',1,1,'2023-02-01 10:00:00'),('001',?,?,?,'Two',1,1,'2023-02-02 10:00:00')", ban, "2302" & code & "1", code & "L1", ban, "2302" & code & "2", code & "L2")
        Dim f = Open(item, form)
        Click(f, "Button2")
        Ctl(f, "sfloatno").Text = "2302"
        Ctl(f, "scompno").Text = code
        Click(f, "Button13")
        Dim g = Grid(f)
        ' The later slip is listed first.
        Assert.That(Column(g, 1), [Is].EqualTo({"2302" & code & "2", "2302" & code & "1"}))
        g.CurrentCell = g.Rows(1).Cells(0)
        Raise(g, "OnClick", EventArgs.Empty)
        ' Clicking row 1 lists that slip's line only and fills floatno.
        Assert.That(Column(Grid(f, "Grid2"), 0), [Is].EqualTo({code & "L1"}))
        Assert.That(Ctl(f, "floatno").Text, [Is].EqualTo("2302" & code & "1"))
        f.Close()
    End Sub
    ' brestocktick Button7: an ordinary line is deleted in the work month, as it was added, though the ticket month has moved on.
    <Test> Public Sub BrestocktickDeletesAnOrdinaryLineInTheWorkMonth()
        ' A slip number of this month; 8002 keeps it apart from the next test's slip.
        Dim slip = Format(Today, "yyMM") & "8002"
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001',?,'7',?,'B79','Ninth',10)", Today10, slip)
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,gift,unpri,qty,vtime,date,compno) values ('001','7',?,'BTK4','Mop',2,5,'2026-01-01 10:00:00',?,'B79')", slip, Today10)
        ' The store holds all 5 of the line.
        Exec("WINGIFT", "insert into tmat (giftno,gift,unit,unpri,logbrano,stock,talking) values ('BTK4','Mop','pc',2,'001',5,5)")
        ' The ticket month is moved one month ahead. It is set back to this month in Finally so
        ' later tests see the usual month.
        Exec("WINGIFT", "update logstore set tickmon=? where brano='001'", Format(DateAdd("m", 1, Today), "yyyy-MM-01"))
        Try
            Dim f = Open("Rest04ToolStripMenuItem", "brestocktick")
            Click(f, "Button2")
            SetText(f, "sfloatno", slip, "scompno", "B79")
            Click(f, "Button13")
            Click(f, "Button3")
            Dialogs.Start(DialogResult.Yes)
            Click(f, "Button7")
            ' The line is still deleted, in the work month it was added in.
            Assert.That(Scalar("WINGIFT", "select count(*) from restock where floatno=? and ban='7'", slip), [Is].EqualTo(0))
            f.Close()
        Finally
            Exec("WINGIFT", "update logstore set tickmon=? where brano='001'", Format(Today, "yyyy-MM-01"))
        End Try
    End Sub

    ' brestocktick Button7: a line the store no longer holds (tmat) is not deleted.
    <Test> Public Sub BrestocktickKeepsALineTheStoreNoLongerHolds()
        Dim slip = Format(Today, "yyMM") & "8001"
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001',?,'7',?,'B79','Ninth',10)", Today10, slip)
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,gift,unpri,qty,vtime,date,compno) values ('001','7',?,'BTK3','Cup',2,5,'2026-01-01 10:00:00',?,'B79')", slip, Today10)
        ' The store holds only 2 of the line's 5.
        Exec("WINGIFT", "insert into tmat (giftno,gift,unit,unpri,logbrano,stock,talking) values ('BTK3','Cup','pc',2,'001',2,2)")
        Dim f = Open("Rest04ToolStripMenuItem", "brestocktick")
        Click(f, "Button2")
        Ctl(f, "sfloatno").Text = slip
        Ctl(f, "scompno").Text = "B79"
        Click(f, "Button13")
        Assert.That(Column(Grid(f, "Grid2"), 0), [Is].EqualTo({"BTK3"}))
        Click(f, "Button3")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button7")
        ' Two boxes, the question and the refusal.
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(2))
        Assert.That(Scalar("WINGIFT", "select count(*) from restock where floatno=? and ban='7'", slip), [Is].EqualTo(1))
        ' The line stays, and tmat keeps its 2.
        Assert.That(Scalar("WINGIFT", "select talking from tmat where giftno='BTK3'"), [Is].EqualTo(2))
        f.Close()
    End Sub
End Class
