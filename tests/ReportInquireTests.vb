Imports System.Reflection

' Screens of the Take, Transfer, Report and Inquire menus: each job run from the menu on seeded rows.
Public Class ReportInquireTests

    ' Every cell of a grid, one "a|b|c" line a row.
    Private Shared Function Rows(f As Form, grid As String) As List(Of String)
        ' A cell whose Value is Nothing becomes an empty string between the bars, so blank cells
        ' keep their column position. Skipping the new-row placeholder makes Count the number of
        ' data rows.
        Dim g = CType(Ctl(f, grid), DataGridView), list As New List(Of String)
        For Each r As DataGridViewRow In g.Rows
            If r.IsNewRow Then Continue For
            list.Add(String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) If(c.Value Is Nothing, "", c.Value.ToString()))))
        Next
        Return list
    End Function

    Private Shared Sub DoubleClickRow(f As Form, grid As String, row As Integer)
        Dim g = CType(Ctl(f, grid), DataGridView)
        ' The row's first cell is made current before the double-click is raised, as a user's
        ' double-click would select it first.
        g.CurrentCell = g.Rows(row).Cells(0)
        ' OnDoubleClick is protected, so it is reached through reflection. Invoking it raises the
        ' grid's DoubleClick event, which runs the screen's handler. DoEvents then lets whatever
        ' the handler queued finish before the test reads the result.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ' Points the Excel stand-in at a fresh folder; Xlsx then waits for the workbook it saves there
    ' and gives its rows as "a|b|c" lines.
    Private Shared ReportDir As String
    Private Shared Sub NewReportDir()
        ' A new GUID in format N (32 hex digits, no dashes) names the folder, so no workbook left
        ' by an earlier export can be in it.
        ReportDir = IO.Path.Combine(IO.Path.GetTempPath(), "ri-" & Guid.NewGuid().ToString("N"))
        ' Set in this process's environment; Xlsx clears it again after reading.
        Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", ReportDir)
    End Sub
    Private Shared Function Xlsx() As List(Of String)
        Try
            ' Waits up to 10 seconds for the folder to exist and hold at least one .xlsx file, and
            ' fails with "no workbook saved" otherwise.
            Assert.That(WaitUntil(Function() IO.Directory.Exists(ReportDir) AndAlso IO.Directory.GetFiles(ReportDir, "*.xlsx").Length > 0, 10000), [Is].True, "no workbook saved")
            ' A condition that never holds makes WaitUntil spend its whole second, which gives the
            ' workbook time to be finished on disk before it is opened.
            WaitUntil(Function() False, 1000)
            Using book As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(ReportDir, "*.xlsx")(0))
                ' Cells run from column 1 to the row's last used cell, so leading blank cells
                ' still give empty fields. For example, a row whose first cell is empty reads
                ' "|DR1|1|Crane|8|DR01", as the dayreport test expects.
                Return book.Worksheet(1).RowsUsed().Select(Function(r) String.Join("|", r.Cells(1, r.LastCellUsed().Address.ColumnNumber).Select(Function(c) c.GetString()))).ToList()
            End Using
        Finally
            ' Cleared in Finally, so even after a failed wait the variable no longer names this
            ' folder.
            Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", Nothing)
        End Try
    End Function

    ' --- Take and transfer ---

    <Test> Public Sub TotalcostSumsStockValueByPlaceOnOpening()
        ' Earlier tests may leave rows for branch 001 in these four tables. Clearing them first
        ' makes the totals come from the seeded rows alone and lets the rows be checked by
        ' position.
        For Each t In {"mgift", "fgift", "vmachine", "tmat"}
            Exec("WINGIFT", "delete from " & t & " where logbrano='001'")
        Next
        ' The figures checked below match the seeds as unit price × count: mgift 10×7 = 70; fgift
        ' 10×3 = 30 and 10×2 = 20; machine M1 10×4 = 40 and 10×1 = 10; M2 10×5 = 50 and 0; tmat
        ' restcost 30, rtncost 0, 2×1 = 2, 2×6 = 12.
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,restcost,rtncost,unpri,talking) values ('001','TC1',500,20,10,7)")
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,unpri,talking,beuse) values ('001','TC1',10,3,2)")
        Exec("WINGIFT", "insert into vmachine (logbrano,giftno,machno,kindno,unpri,talking,beuse) values ('001','TC1','M1','A',10,4,1),('001','TC1','M2','F',10,5,0)")
        Exec("WINGIFT", "insert into tmat (logbrano,giftno,restcost,rtncost,unpri,talking,beuse) values ('001','TM1',30,0,2,6,1)")
        ' totalcost fills Grid1 as it opens, with no button clicked.
        Dim f = Open("Take05ToolStripMenuItem", "totalcost")
        Dim r = Rows(f, "Grid1")
        Assert.That(r(0), Does.EndWith("|500|20|0|70"))
        Assert.That(r(1), Does.EndWith("|20|30"))
        Assert.That(r(2), Does.EndWith("|10|40"))
        Assert.That(r(3), Does.EndWith("|0|50"))
        Assert.That(r(4), Does.EndWith("|30|0|2|12"))
        ' The last row totals the others: 500+30 = 530, 20+0 = 20, 0+20+10+0+2 = 32,
        ' 70+30+40+50+12 = 202.
        Assert.That(r(5), Does.EndWith("|530|20|32|202"))
        f.Close()
    End Sub

    <Test> Public Sub GifttotalAddsStockOfABarcodeAndExports()
        ' GT88B gives the prefix typed below a row to leave out.
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,unpri,talking) values ('001','GT77A','Bear',5,4,2),('001','GT88B','Cat',1,1,9)")
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,talking) values ('001','GT77A',3)")
        Exec("WINGIFT", "insert into vmachine (logbrano,giftno,machno,talking) values ('001','GT77A','M1',5)")
        Dim f = Open("Take06ToolStripMenuItem", "gifttotal")
        ' Queued before the click, so the input box that Button2 raises gets "GT77", which only
        ' GT77A matches.
        AnswerInput("GT77")
        Click(f, "Button2")
        ' From the seeds: untick 5, unit price 4, mgift count 2, fgift 3, machine 5, total 2+3+5 =
        ' 10, and value 10×4 = 40, which Label2 repeats.
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"GT77A|Bear|5|4|2|3|5|10|40"}))
        Assert.That(Ctl(f, "Label2").Text, [Is].EqualTo("40"))
        ' The new folder is set before the export click, so Xlsx waits for this export's workbook
        ' only.
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("GT77A|Bear|5|4|2|3|5|10|40"))
        f.Close()
    End Sub

    ' --- Report ---

    <Test> Public Sub PayboxDownloadsGamePointReceivablesAndPrints()
        ' The receivable is read from VIPCARD for branch 001 from logbrano 002, and the WINGIFT
        ' branch row names 002 "North".
        Exec("VIPCARD", "insert into creditpaybox (brano,logbrano,date,cost,coin) values ('001','002','201905',123.4,50)")
        Exec("WINGIFT", "insert into branch (brano,branch,oy1month) values ('002','North','')")
        Dim f = Open("Report01ToolStripMenuItem", "paybox")
        SetText(f, "EYY", "2019", "EMM", "5")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載完成"))
        Assert.That(Rows(f, "Grid1")(0), Does.StartWith("002|North|123"))
        ' The download also writes a WINGIFT tokenpaybox row for month 2019-05 and branch 001. It
        ' reads back as North/123/50 from the seeded cost 123.4 and coin 50.
        Assert.That(Scalar("WINGIFT", "select concat(branch,'/',cost,'/',coin) from tokenpaybox where date='2019-05' and logbrano='001'"), [Is].EqualTo("North/123/50"))
        ' The message lists every dialog text seen, so a failed print shows what was asked.
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        f.Close()
    End Sub

    <Test> Public Sub BillTotalsAMonthsVouchersPerSupplierAndPrints()
        ' Four March vouchers: S1 with ban 1 (100) and ban 2 (30), S2 with ban 3 (7) and ban S
        ' (4).
        Exec("WINGIFT", "insert into rfloat (logbrano,date,compno,ecomp,ban,amount) values ('001','2019-03-02','S1','Sup1',1,100),('001','2019-03-09','S1','Sup1',2,30),('001','2019-03-05','S2','Sup2',3,7),('001','2019-03-07','S2','Sup2','S',4)")
        Dim f = Open("Report021ToolStripMenuItem", "bill")
        SetText(f, "yy", "2019", "mm", "3")
        Click(f, "Button1")
        Dim r = Rows(f, "Grid1")
        ' Each ban gets its own column: S1 shows 100 and 30 in the first two, and S2 shows 7 in
        ' the third and 4 further along.
        Assert.That(r, Has.Some.StartsWith("S1|Sup1|100|30|0|0"))
        Assert.That(r, Has.Some.StartsWith("S2|Sup2|0|0|7|0|4|0"))
        ' giftrest 100 is S1's ban-1 amount, and giftsale 4 is S2's ban-S amount.
        Assert.That(Ctl(f, "giftrest").Text & "/" & Ctl(f, "giftsale").Text, [Is].EqualTo("100/4"))
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        f.Close()
    End Sub

    <Test> Public Sub BillQueryWithTheYearEmptiedListsNothing()
        Dim f = Open("Report021ToolStripMenuItem", "bill")
        ' With the year box emptied, the search still completes, and its last row is the totals
        ' line with zeros.
        SetText(f, "yy", "", "mm", "3")
        Click(f, "Button1")
        Assert.That(Rows(f, "Grid1").Last(), Does.StartWith("|合   計|0|0"))
        f.Close()
    End Sub

    <Test> Public Sub RestlistListsReceivingsInTheDateRangeAndPrints()
        ' Five rows for supplier RL. R1 (April 3, ban 1) and R2 (April 20, ban 2) fall in the
        ' April range. R3 and R5 are in May and R4 has ban S, so none of those three is listed for
        ' April.
        Exec("WINGIFT", "insert into restock (logbrano,date,compno,giftno,gift,unpri,qty,ban) values ('001','2019-04-03','RL','R1','Ball',2.5,4,'1'),('001','2019-04-20','RL','R2','Cup',1,3,'2'),('001','2019-05-01','RL','R3','Out',1,1,'1'),('001','2019-04-04','RL','R4','Sold',1,1,'S'),('001','2019-05-06','RL','R5','Bike',1234,1,'1')")
        Dim f = Open("Report022ToolStripMenuItem", "restlist")
        SetText(f, "compno", "RL", "byy", "2019", "bmm", "4", "bdd", "1", "eyy", "2019", "emm", "4", "edd", "30")
        Click(f, "Button1")
        Dim r = Rows(f, "Grid1")
        Assert.That(r.Count, [Is].EqualTo(2))
        ' 2.5 × 4 = 10 in the value column; the unit price shows with five decimals.
        Assert.That(r(0), Does.StartWith("2019-04-03|R1|Ball|2.50000|4|10"))
        ' resttotal 10 is R1's value, and cometotal 3 is R2's quantity.
        Assert.That(Ctl(f, "resttotal").Text, [Is].EqualTo("10"))
        Assert.That(Ctl(f, "cometotal").Text, [Is].EqualTo("3"))
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        ' Moving both months to May lists R3 and R5, so the second print includes R5's unit price
        ' of 1234.
        SetText(f, "bmm", "5", "emm", "5")
        Click(f, "Button1")
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        Assert.That(LastPdfText(), Does.Contain("1234"), "the unit price printed whole")
        f.Close()
    End Sub

    <Test> Public Sub SalelistListsSalesInTheDateRangeAndPrints()
        ' S1 is a June sale with ban S, S2 is a ban-1 row that salelist leaves out, and S3 is a
        ' July sale with unit price 1234.
        Exec("WINGIFT", "insert into restock (logbrano,date,compno,giftno,gift,unpri,qty,ban) values ('001','2019-06-03','SL','S1','Pen',3,2,'S'),('001','2019-06-04','SL','S2','In',1,1,'1'),('001','2019-07-05','SL','S3','Bike',1234,1,'S')")
        Dim f = Open("Report024ToolStripMenuItem", "salelist")
        SetText(f, "compno", "SL", "byy", "2019", "bmm", "6", "bdd", "1", "eyy", "2019", "emm", "6", "edd", "30")
        Click(f, "Button1")
        Dim r = Rows(f, "Grid1")
        Assert.That(r.Count, [Is].EqualTo(1))
        ' The value is 3 × 2 = 6.
        Assert.That(r(0), Does.StartWith("2019-06-03|S1|Pen|3.00000|2|6"))
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        SetText(f, "bmm", "7", "emm", "7")
        Click(f, "Button1")
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        Assert.That(LastPdfText(), Does.Contain("1234"), "the unit price printed whole")
        f.Close()
    End Sub

    <Test> Public Sub PaymentShowsASuppliersMonthStatementAndPrints()
        ' The July stock row and the July receiving share gift PY001 and supplier code PY, and
        ' begno–endno is set to PY alone.
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,ecomp,unpri,prestk,rqty,restcost,talking,yesno) values ('001','201907','PY001','Kite','PaySup',2,'1',5,10,4,'N')")
        Exec("WINGIFT", "insert into restock (logbrano,date,compno,giftno,unpri,qty,ban) values ('001','2019-07-05','PY','PY001',2,5,'1')")
        Dim f = Open("Report023ToolStripMenuItem", "payment")
        SetText(f, "yy", "2019", "mm", "7", "begno", "PY", "endno", "PY")
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        ' The row starts with the stock row's yesno flag N, then the code, gift name and ecomp.
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith("N|PY001|Kite|PaySup|"))
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載完成"))
        Assert.That(Prints(f, "Button3"), [Is].True, String.Join("; ", Dialogs.Seen))
        f.Close()
    End Sub

    <Test> Public Sub RfloatListsTheMonthsVouchersWithDetail()
        ' The August 11 voucher (ban 2, 45) is listed; the September one falls outside the August
        ' search.
        Exec("WINGIFT", "insert into rfloat (logbrano,date,floatno,compno,ecomp,ban,amount) values ('001','2019-08-11','F0811','C8','Comp8',2,45),('001','2019-09-01','F0901','C9','Comp9',1,5)")
        Dim f = Open("ToolStripMenuItem15", "rfloat")
        SetText(f, "yy", "2019", "mm", "8")
        Click(f, "Button1")
        Dim r = Rows(f, "Grid1")
        Assert.That(r.Count, [Is].EqualTo(1))
        Assert.That(r(0), Does.StartWith("2019-08-11|F0811|C8|Comp8|45"))
        ' The detail row is inserted after the list, linked by floatno F0811 and ban 2, so it is
        ' only read when the row is double-clicked.
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,gift,unpri,qty,vtime) values ('001','2','F0811','RG1','Mug',3,15,'2019-08-11 10:00:00')")
        DoubleClickRow(f, "Grid1", 0)
        Assert.That(Ctl(f, "GroupBox2").Visible, [Is].True)
        ' Unit price 3 shows as 3.00, quantity 15, and value 3 × 15 = 45.
        Assert.That(Rows(f, "Grid2"), [Is].EqualTo({"RG1|Mug|3.00|15|45|2019-08-11 10:00:00"}))
        f.Close()
    End Sub

    <Test> Public Sub LotteryListsGiftsPaidOutAndTicketTotalsAndPrints()
        Exec("WINGIFT", "insert into statistic (logbrano,date,machno,kindno,money,ticket,ticksave,bonus) values ('001','201910','L1','A',300,80,20,4)")
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,untick,avepri,fbeuse,comeback) values ('001','201910','LG1','Doll',50,2.5,10,2)")
        Dim f = Open("Report033ToolStripMenuItem", "lottery")
        SetText(f, "yy", "2019", "mm", "10")
        Click(f, "Button3")
        ' From the stock row: untick 50, code, gift, average price 2.5, used 10 − 2 returned = 8,
        ' and cost 8 × 2.5 = 20.
        Assert.That(Rows(f, "Grid1")(0), Does.StartWith("50|LG1|Doll|2.5|8|20"))
        Assert.That(Ctl(f, "money").Text, [Is].EqualTo("300"))
        ' trueticket 60 is ticket 80 less ticksave 20, and Lotcost 20 is the gift cost above.
        Assert.That(Ctl(f, "trueticket").Text, [Is].EqualTo("60"))
        Assert.That(Ctl(f, "Lotcost").Text, [Is].EqualTo("20"))
        Assert.That(Prints(f, "Button2"), [Is].True, String.Join("; ", Dialogs.Seen))
        f.Close()
    End Sub

    ' lottery: an emptied year box reads as year 0 (nothing listed) instead of throwing.
    <Test> Public Sub LotteryTakesAnEmptyYear()
        Dim f = Open("Report033ToolStripMenuItem", "lottery")
        SetText(f, "yy", "", "mm", "10")
        Click(f, "Button3")
        Assert.That(Rows(f, "Grid1"), [Is].Empty)
        f.Close()
    End Sub

    <Test> Public Sub TeaterShowsTheMonthsTicketStatisticsAndPrints()
        ' One day with tickout 100, tpaperout 10, bonusout 3 and newticket 7.
        Exec("WINGIFT", "insert into teater (logbrano,date,tickout,tpaperout,bonusout,tickin,tpaperin,bpaperin,newticket) values ('001','2019-11-02',100,10,3,50,5,5,7)")
        Dim f = Open("Report04ToolStripMenuItem", "teater")
        SetText(f, "yy", "2019", "mm", "11")
        Click(f, "Button1")
        Dim r = Rows(f, "Grid1")
        ' The 90 in the first count is tickout 100 less tpaperout 10, followed by bonusout 3 and
        ' tpaperout 10.
        Assert.That(r(0), Does.StartWith("2019-11-02|90|3|10|"))
        ' The last row is the totals line. With a single day it repeats that day's figures and
        ' ends with newticket 7.
        Assert.That(r.Last(), Does.StartWith("總 合|90|3|10|"))
        Assert.That(r.Last(), Does.EndWith("|7"))
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        f.Close()
    End Sub

    <Test> Public Sub TmatreportListsAConsumablesMonthsOfAYear()
        ' The 2019 row gives the search for 2018 a row to leave out.
        Exec("WINGIFT", "insert into matstock (logbrano,date,giftno,gift,avepri,prestk,talking,stock,sale,salecost,returnqty,rtncost) values ('001','201801','MAT9','Tape',1.5,'4',6,8,5,50,2,20),('001','201901','MAT9','Tape',1,'1',1,1,0,0,0,0)")
        Dim f = Open("report07ToolStripMenuItem", "tmatreport")
        SetText(f, "yy", "2018", "giftno", "MAT9")
        Click(f, "Button1")
        Dim r = Rows(f, "Grid1")
        Assert.That(r.Count, [Is].EqualTo(1))
        Assert.That(r(0), Does.StartWith("201801|MAT9|Tape|1.5|4|0|0|0|5|50|2|20|"))
        Assert.That(r(0), Does.EndWith("|8|2|6|9"))
        f.Close()
    End Sub

    ' A second click on search while the rows are still being read leaves the first search to finish alone.
    <Test> Public Sub TmatreportSearchClickedAgainWhileReadingListsTheYearOnce()
        Exec("WINGIFT", "insert into matstock (logbrano,date,giftno,gift,rqty,beuse) values ('001','201601','MAT8','Glue',1,1),('001','201602','MAT8','Glue',2,1),('001','201603','MAT8','Glue',3,1)")
        Dim f = Open("report07ToolStripMenuItem", "tmatreport")
        SetText(f, "yy", "2016", "giftno", "MAT8")
        ' ClickWhileRunning presses Button1 and runs the second click while that search is still
        ' under way. Three rows and tqty 1+2+3 = 6 show the year was listed once, not twice.
        ClickWhileRunning(f, "Button1", Sub() Click(f, "Button1"))
        Assert.That(Rows(f, "Grid1").Count, [Is].EqualTo(3))
        Assert.That(Ctl(f, "tqty").Text, [Is].EqualTo("6"))
        f.Close()
    End Sub
    ' --- Inquire ---

    Private Shared Sub Range(f As Form, b As String, e As String)
        ' Dates are given as "yyyy-MM-dd" and cut by position (0–3, 5–6, 8–9), so months and days
        ' need two digits: "2019-1-5" would be sliced wrongly.
        SetText(f, "byy", b.Substring(0, 4), "bmm", b.Substring(5, 2), "bdd", b.Substring(8, 2), "eyy", e.Substring(0, 4), "emm", e.Substring(5, 2), "edd", e.Substring(8, 2))
    End Sub

    Private Shared Function Level() As Integer()
        ' The field is read on the open userlogin form and cast to an Integer array. The array
        ' itself comes back, so a test that writes Level()(17) changes the form's rights in place.
        Return CType(GetType(ALDERIX.userlogin).GetField("User_level").GetValue(AppForm("userlogin")), Integer())
    End Function

    <Test> Public Sub MachseekListsAMachinesPlaysInTheRangeAndExports()
        ' Machine MS1 serial 1 maps to mach_no MSK01. Its January play (3) is in the range; the
        ' February play (9) is not.
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('MS1','Crane','1','MSK01','1')")
        Exec("PCOIN", "insert into subelecoins (mach_no,card_no,subcard_no,qty,vdate,vtime) values ('MSK01','CMS','SUBMS',3,'2019-01-05','10:00:00'),('MSK01','CMS','SUBMS',9,'2019-02-05','10:00:00')")
        Exec("PCOIN", "insert into subrealticket (mach_no,qty,vdate,vtime) values ('MSK01',7,'2019-01-06','11:00:00')")
        Exec("PCOIN", "insert into cardno (card_no,memberno) values ('CMS','MEMMS')")
        Dim f = Open("Inquire01ToolStripMenuItem", "machseek")
        ' The item must equal a picker entry exactly, in machno-machine form.
        CType(Ctl(f, "machdata"), ComboBox).SelectedItem = "MS1-Crane"
        Range(f, "2019-01-01", "2019-01-31")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Dim r = Rows(f, "Grid1")
        ' The play row carries quantity 3 and zeros, then the member number looked up from card
        ' CMS, then the sub-card.
        Assert.That(r, Has.Some.Contains("|3|0|0|0|MEMMS|SUBMS"))
        ' The paid-out ticket row (7) has no card, so its last two fields are empty.
        Assert.That(r, Has.Some.EndsWith("|0|0|0|7||"))
        Assert.That(r.Count, [Is].EqualTo(2))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("2019-01-"))
        ' With a member number that no card carries, the search stops with its not-found message.
        SetText(f, "member_no", "nobody")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無此卡號"))
        f.Close()
    End Sub

    <Test> Public Sub AvppointAveragesGamePointsPerDay()
        ' The March row falls outside the February range.
        Exec("PCOIN", "insert into transreport (vtime,money,credit,bonus) values ('2019-02-03 10:00:00',100,40,10),('2019-02-04 10:00:00',30,30,0),('2019-03-01 10:00:00',999,1,0)")
        Dim f = Open("Inquire02ToolStripMenuItem", "avppoint")
        Range(f, "2019-02-01", "2019-02-28")
        Click(f, "Button1")
        ' For each day: money, credit, bonus, credit + bonus, and money over those points: 100 /
        ' 50 = 2 and 30 / 30 = 1.
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"2019-02-03|100|40|10|50|2", "2019-02-04|30|30|0|30|1"}))
        Assert.That(Ctl(f, "MONEY").Text, [Is].EqualTo("130"))
        ' 130 / (50 + 30) = 1.625, shown as 1.62.
        Assert.That(Ctl(f, "AVEPRICE").Text, [Is].EqualTo("1.62"))
        f.Close()
    End Sub

    <Test> Public Sub RefillreportSplitsTopUpsByMemberKindBothWays()
        Exec("PCOIN", "insert into cardno (card_no,memberno) values ('RF1','X0R001'),('RF2','XNR002'),('RF3','Y0R003')")
        Exec("PCOIN", "insert into refillcoins (card_no,kindno,money,vtime) values ('RF1','R',100,'2018-02-10 09:00:00'),('RF2','B',50,'2018-02-10 10:00:00'),('RF2','R',7,'2018-03-10 10:00:00'),('RF3','R',40,'2018-02-10 11:00:00')")
        Dim f = Open("Inquire03ToolStripMenuItem", "refillreport")
        CType(Ctl(f, "RB3"), RadioButton).Checked = True
        Range(f, "2018-02-01", "2018-02-28")
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        ' memberMON 140 is RF1's 100 plus RF3's 40, and funMON 50 is RF2's February top-up. RF2's
        ' March 7 falls outside the range.
        Assert.That(Ctl(f, "memberMON").Text, [Is].EqualTo("140"))
        Assert.That(Ctl(f, "funMON").Text, [Is].EqualTo("50"))
        Assert.That(Ctl(f, "MONEY").Text, [Is].EqualTo("190"))
        ' Day row: member 140 from 2 top-ups, other 50 from 1, total 190 from 3, and 140 / 190 =
        ' 73.68 %.
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith("2018-02-10|140|2|50|1|190|3|73.68"))
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        ' After Button2 the grid holds only that day's row.
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"2018-02-10|140|2|50|1|190|3|73.68"}))
        Assert.That(Ctl(f, "rate").Text, [Is].EqualTo("73.68"))
        f.Close()
    End Sub

    <Test> Public Sub SubcardlistListsSubCardsAndVoidsOneOnlyWithLevel17()
        ' Sub-card SUBC9 (member SUBM9) hangs off master card MASC9 (member MAIN9), so the row
        ' shows both members and both cards.
        Exec("PCOIN", "insert into cardno (card_no,memberno,master_no,cardkind,issuedate,lasttime) values ('SUBC9','SUBM9','MASC9','S','2019-05-05','10:00'),('MASC9','MAIN9','','C','2019-01-01','')")
        Dim f = Open("Inquire04ToolStripMenuItem", "subcardlist")
        Dim g = CType(Ctl(f, "Grid1"), DataGridView)
        ' The row's position is found by its content rather than assumed.
        Dim i = Rows(f, "Grid1").FindIndex(Function(x) x.Contains("|SUBM9|SUBC9|"))
        Assert.That(Rows(f, "Grid1")(i), Does.StartWith("2019-05-05|10:00|SUBM9|SUBC9|MAIN9|MASC9|"))
        g.CurrentCell = g.Rows(i).Cells(0)
        ' With right 17 off, the void is refused and the card's ban stays empty.
        Level()(17) = 0
        ' The confirmation is answered Yes for both attempts; answering stops only after the
        ' second.
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("未開此權限"))
        Assert.That(Scalar("PCOIN", "select ban from cardno where card_no='SUBC9'"), [Is].EqualTo(""))
        Level()(17) = 1
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("已作廢"))
        ' A void marks the card with ban "*".
        Assert.That(Scalar("PCOIN", "select ban from cardno where card_no='SUBC9'"), [Is].EqualTo("*"))
        f.Close()
    End Sub

    <Test> Public Sub TurnovertimeSpreadsPlaysOverHourSlotsAndExports()
        ' One electronic play of 5 with a bonus of 1 at 14:20, and 4 real coins at 09:05.
        Exec("PCOIN", "insert into subelecoins (mach_no,qty,lastbonus,vdate,vtime) values ('TT1',5,1,'2017-03-03','14:20:00')")
        Exec("PCOIN", "insert into subrealcoins (mach_no,qty,vdate,vtime) values ('TT1',4,'2017-03-03','09:05:00')")
        Dim f = Open("Inquire05ToolStripMenuItem", "turnovertime")
        Range(f, "2017-03-01", "2017-03-31")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Dim r = Rows(f, "Grid1")
        ' Rows are indexed by hour from 00:00, so row 14 is 14:00–14:59, holding electronic 5 +
        ' bonus 1 = 6.
        Assert.That(r(14), Does.StartWith("14:00 ~ 14:59|6|0"))
        Assert.That(r(9), Does.StartWith("09:00 ~ 09:59|0|4"))
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("5"))
        Assert.That(Ctl(f, "realcoin").Text, [Is].EqualTo("4"))
        ' Each hour's subtotal prices points at UNPoint (1) and coins at UNPrice (10), so the hours add up to AMOUNT.
        Assert.That(r(9), [Is].EqualTo("09:00 ~ 09:59|0|4|0|0|40"))
        ' The subtotals add up to 6 × 1 + 4 × 10 = 46, which equals AMOUNT.
        Assert.That(r.Sum(Function(x) Val(x.Split("|"c)(5))), [Is].EqualTo(Val(Ctl(f, "AMOUNT").Text)).And.EqualTo(46))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("14:00 ~ 14:59|6|0"))
        f.Close()
    End Sub

    <Test> Public Sub IssuelistCountsMiniProgramCardsIssuedAndReturned()
        ' Kind G is an issue (credit 20 + bonus 5 = 25), and kind H is a return (credit 8).
        Exec("PCOIN", "insert into refillcoins (kindno,promono,promoname,credit,bonus,vtime) values ('G','C01','Issue',20,5,'2016-04-04 10:00:00'),('H','C02','Back',8,0,'2016-04-04 11:00:00')")
        Dim f = Open("Inquire18ToolStripMenuItem", "issuelist")
        Range(f, "2016-04-01", "2016-04-30")
        Click(f, "Button1")
        Dim r = Rows(f, "Grid1")
        ' The issued 25 and the returned 8 land in separate columns, and promono and promoname are
        ' joined in one field.
        Assert.That(r, Has.Some.EqualTo("2016-04-04|25|0|1|C01Issue|G"))
        Assert.That(r, Has.Some.EqualTo("2016-04-04|0|8|1|C02Back|H"))
        Assert.That(Ctl(f, "cardout").Text, [Is].EqualTo("25"))
        f.Close()
    End Sub

    <Test> Public Sub MachticketListsTicketsOutOfAMachine()
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('MT1','Pusher','1','MTK01','1')")
        Exec("PCOIN", "insert into subeleticket (mach_no,card_no,subcard_no,qty,vdate,vtime) values ('MTK01','CMT','SUBMT',12,'2015-05-05','12:00:00')")
        Exec("PCOIN", "insert into subrealticket (mach_no,qty,vdate,vtime) values ('MTK01',4,'2015-05-06','13:00:00')")
        Dim f = Open("Inquire08ToolStripMenuItem", "machticket")
        CType(Ctl(f, "machdata"), ComboBox).SelectedItem = "MT1-Pusher"
        Range(f, "2015-05-01", "2015-05-31")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Dim r = Rows(f, "Grid1")
        ' The electronic ticket row shows 0 real and 12 electronic; the real row shows 4 and 0.
        Assert.That(r, Has.Some.StartsWith("2015-05-05|12:00:00|").And.Contains("|0|12|"))
        Assert.That(r, Has.Some.StartsWith("2015-05-06|13:00:00|").And.Contains("|4|0|"))
        f.Close()
    End Sub

    <Test> Public Sub PlaycreditListsCardsOfADayWithPlayDetail()
        ' Card PC1 was last used on 2014-06-06, with credit 10, bonus 2, ticket 3, lastpoint 4 and
        ' amount 5.
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,cardkind,ban,lastbrano,issuedate,lastdate,newcredit,newbonus,newticket,lastpoint,amount) values ('PC1','PCM1','PCN1','C','','001','2014-01-01','2014-06-06',10,2,3,4,5)")
        Dim f = Open("Inquire13ToolStripMenuItem", "playcredit")
        ' A day whose card has no issue date fails its query; the next query still runs.
        Exec("PCOIN", "insert into cardno (card_no,memberno,cardkind,ban,lastbrano,issuedate,lastdate) values ('PC2','PCM2','C','','001',NULL,'2014-06-07')")
        SetText(f, "begdate", "2014-06-07")
        ' Assert.Catch demands that this search throws; the search on 06-06 that follows must
        ' still work.
        Assert.Catch(Sub() Click(f, "Button1"))
        SetText(f, "begdate", "2014-06-06")
        Click(f, "Button1")
        ' 12 is newcredit 10 + newbonus 2.
        Assert.That(Rows(f, "GRID1"), [Is].EqualTo({"2014-01-01|2014-06-06|12|3|4|5|PCM1|PCN1|PC1"}))
        Assert.That(Ctl(f, "pqty").Text, [Is].EqualTo("1"))
        ' Two plays for member PCN1 that day, added after the list so the detail reads them on the
        ' double-click.
        Exec("PCOIN", "insert into elecoins (member_no,machno,machine,mach_no,qty,lastbonus,vdate) values ('PCN1','PM1','Crane','PM01',4,1,'2014-06-06'),('PCN1','PM1','Crane','PM01',2,0,'2014-06-06')")
        DoubleClickRow(f, "GRID1", 0)
        ' One line for the day and machine: 2 plays, and 4 + 1 + 2 + 0 = 7 points.
        Assert.That(Rows(f, "Grid2"), [Is].EqualTo({"2014-06-06|Crane|2|7"}))
        f.Close()
    End Sub
    <Test> Public Sub TotalmoneySumsEachMachinesRevenueAndExports()
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,lastbonus,vdate) values ('TMY1','1','Crane','TMY01',5,1,'2013-02-02')")
        Exec("PCOIN", "insert into realcoins (machno,machser,machine,mach_no,qty,vdate) values ('TMY1','1','Crane','TMY01',3,'2013-02-03')")
        Dim f = Open("Inquire06ToolStripMenuItem", "totalmoney")
        Range(f, "2013-02-01", "2013-02-28")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        ' 6 is electronic 5 + bonus 1 and 3 is the real coins; 36 = 6 + 3 × 10, the same pricing
        ' as the hour subtotals in the turnovertime test.
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"TMY1||Crane|6|3|36|TMY1-"}))
        Assert.That(Ctl(f, "amount").Text, [Is].EqualTo("36"))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("TMY1||Crane|6|3|36"))
        f.Close()
    End Sub

    <Test> Public Sub TotalticketSumsEachMachinesTicketsAndExports()
        Exec("PCOIN", "insert into eleticket (machno,machser,machine,mach_no,qty,vdate) values ('TKT1','1','Pusher','TKT01',8,'2013-03-02')")
        Exec("PCOIN", "insert into realticket (machno,machser,machine,mach_no,qty,vdate) values ('TKT1','1','Pusher','TKT01',2,'2013-03-03')")
        Dim f = Open("Inquire07ToolStripMenuItem", "totalticket")
        Range(f, "2013-03-01", "2013-03-31")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        ' 8 electronic plus 2 real tickets gives 10.
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"TKT1||Pusher|8|2|10|TKT1-"}))
        Assert.That(Ctl(f, "eleticket").Text, [Is].EqualTo("8"))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("TKT1||Pusher|8|2|10"))
        f.Close()
    End Sub

    <Test> Public Sub TotalmachShowsRevenuePerMachineDetailByCardAndExports()
        ' April and May plays for one slot; only April's falls in the first range.
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,lastbonus,vdate) values ('TMH1','1','Crane','TMH01',5,1,'2013-04-02'),('TMH1','1','Crane','TMH01',7,0,'2013-05-02')")
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('TMH1','Crane','1','TMH01','1')")
        Exec("PCOIN", "insert into realcoins (machno,machser,machine,mach_no,qty,vdate) values ('TMH1','1','Crane','TMH01',3,'2013-04-03')")
        Exec("PCOIN", "insert into eleticket (machno,machser,machine,mach_no,qty,vdate) values ('TMH1','1','Crane','TMH01',9,'2013-04-03')")
        Dim f = Open("Inquire10ToolStripMenuItem", "totalmach")
        ' Double-clicking the grid before any search must leave the detail box hidden.
        Raise(Grid(f), "OnDoubleClick", EventArgs.Empty)   ' nothing listed yet
        Assert.That(Ctl(f, "listdata").Visible, [Is].False)
        Range(f, "2013-04-01", "2013-04-30")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        ' The grid shows 5 + 1 = 6, while the elecoin label carries 5, the quantity without the
        ' bonus.
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith("TMH1|Crane|6|3|"))
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("5"))
        Assert.That(Ctl(f, "realcoin").Text, [Is].EqualTo("3"))
        Assert.That(Ctl(f, "eleticket").Text, [Is].EqualTo("9"))
        Exec("PCOIN", "insert into cardno (card_no,memberno) values ('TMHC','TMHM')")
        ' The card is set on the plays after the search, so only the per-card detail sees it.
        Exec("PCOIN", "update elecoins set card_no='TMHC' where mach_no='TMH01'")
        DoubleClickRow(f, "Grid1", Rows(f, "Grid1").FindIndex(Function(x) x.StartsWith("TMH1|")))
        ' Detail: machine, serial, card, member and 6 points.
        Assert.That(Rows(f, "Grid2"), [Is].EqualTo({"TMH1|1|TMHC|TMHM|6"}))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("TMH1|Crane|6|3|"))
        ' With machine TMH1 picked, the May range counts only the 7-point play.
        Pick(f, "machdata", "TMH1-")
        Range(f, "2013-05-01", "2013-05-31")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("7"))
        f.Close()
    End Sub

    ' 明細帳 with a serial typed: a machine with no machcurr row keeps one row for its coins and its tickets.
    <Test> Public Sub TotalmachKeepsOneRowForASerialMissingFromMachcurr()
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,lastbonus,vdate) values ('TMN1','1','Owl','TMN01',5,0,'2015-02-02')")
        Exec("PCOIN", "insert into realcoins (machno,machser,machine,mach_no,qty,vdate) values ('TMN1','1','Owl','TMN01',3,'2015-02-03')")
        Exec("PCOIN", "insert into eleticket (machno,machser,machine,mach_no,qty,vdate) values ('TMN1','1','Owl','TMN01',9,'2015-02-03')")
        Dim f = Open("Inquire10ToolStripMenuItem", "totalmach")
        Range(f, "2015-02-01", "2015-02-28")
        CType(Ctl(f, "listok"), CheckBox).Checked = True
        Ctl(f, "machser").Text = "1"
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Dim mine = Rows(f, "Grid1").Where(Function(r) r.StartsWith("TMN1")).ToList()
        Assert.That(mine.Count, [Is].EqualTo(1), String.Join("; ", mine))
        ' One row keyed machine-serial: 5 electronic, 3 real coins and 9 tickets.
        Assert.That(mine(0), Does.StartWith("TMN1-1|Owl|5|3|9|"))
        f.Close()
    End Sub

    <Test> Public Sub HeadreportSumsRevenuePerCardHead()
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('HR1','Crane','1','HRD01','1')")
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,lastbonus,vdate) values ('HR1','1','Crane','HRD01',7,2,'2013-05-02')")
        Exec("PCOIN", "insert into realticket (machno,machser,machine,mach_no,qty,vdate) values ('HR1','1','Crane','HRD01',4,'2013-05-03')")
        Dim f = Open("Inquire11ToolStripMenuItem", "headreport")
        Range(f, "2013-05-01", "2013-05-31")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Rows(f, "Grid1"), Has.Some.Contains("HRD01"))
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("7"))
        ' total 9 is the 7 played plus the 2 bonus.
        Assert.That(Ctl(f, "total").Text, [Is].EqualTo("9"))
        Assert.That(Ctl(f, "realticket").Text, [Is].EqualTo("4"))
        f.Close()
    End Sub

    ' A query that fails once (its table briefly gone) doesn't stop the next search.
    <Test> Public Sub HeadreportSearchesAgainAfterAQueryFails()
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,lastbonus,vdate) values ('HR2','1','Crane','HRD02',3,0,'2012-10-02')")
        Exec("PCOIN", "insert into realticket (machno,machser,machine,mach_no,qty,vdate) values ('HR2','1','Crane','HRD02',6,'2012-10-03')")
        Dim f = Open("Inquire11ToolStripMenuItem", "headreport")
        Range(f, "2012-10-01", "2012-10-31")
        Dialogs.Start()
        ' Renaming the table makes this one search fail. Finally renames it back even if the
        ' assertion fails, so later searches and tests find the table.
        Exec("PCOIN", "rename table realticket to realticket_gone")
        Try
            Assert.That(Sub() Click(f, "button1"), Throws.Exception)
        Finally
            Exec("PCOIN", "rename table realticket_gone to realticket")
        End Try
        ' The same form searches again and must show the 6 tickets.
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Ctl(f, "realticket").Text, [Is].EqualTo("6"))
        Assert.That(Rows(f, "Grid1"), Has.Some.Contains("HRD02"))
        f.Close()
    End Sub

    ' hubcoinrate / vipturnover: a query that fails once (its table briefly gone) doesn't stop the next search.
    <Test> Public Sub HubcoinrateAndVipturnoverSearchAgainAfterAQueryFails()
        Exec("PCOIN", "insert into cardno (card_no,memberno) values ('VF1','X0R779')")
        Exec("PCOIN", "insert into elecoins (card_no,machno,machser,machine,mach_no,qty,lastbonus,vdate) values ('VF1','VF1','1','Crane','VFM01',5,0,'2012-12-12')")
        ' Each entry holds the menu item, form, search button and total label, split on spaces.
        For Each s In {"Inquire17ToolStripMenuItem hubcoinrate button1 elecoin", "Inquire16ToolStripMenuItem vipturnover Button1 memberMON"}
            Dim w = s.Split(" "c), f = Open(w(0), w(1))
            Range(f, "2012-12-01", "2012-12-31")
            Dialogs.Start()
            ' With transreport renamed, the first search on each screen throws.
            Exec("PCOIN", "rename table transreport to transreport_gone")
            Try
                Assert.That(Sub() Click(f, w(2)), Throws.Exception, w(1))
            Finally
                Exec("PCOIN", "rename table transreport_gone to transreport")
            End Try
            Click(f, w(2))
            Dialogs.Stop()
            ' 5 is the play seeded for card VF1.
            Assert.That(Ctl(f, w(3)).Text, [Is].EqualTo("5"), w(1))
            f.Close()
        Next
    End Sub

    <Test> Public Sub VipturnoverSplitsMachinePlayByMemberKind()
        ' VT1 and VT2 differ only in their member numbers. The figures below show VT1 counted in
        ' the member column and VT2 in the other.
        Exec("PCOIN", "insert into cardno (card_no,memberno) values ('VT1','X0R777'),('VT2','XNR778')")
        Exec("PCOIN", "insert into elecoins (card_no,mach_no,machno,qty,lastbonus,vdate) values ('VT1','VTM','V1',10,2,'2013-07-07'),('VT2','VTM','V1',3,0,'2013-07-07')")
        Dim f = Open("Inquire16ToolStripMenuItem", "vipturnover")
        Range(f, "2013-07-01", "2013-07-31")
        Click(f, "Button1")
        Assert.That(Ctl(f, "memberMON").Text, [Is].EqualTo("12"))
        Assert.That(Ctl(f, "funMON").Text, [Is].EqualTo("3"))
        ' Member 10 + 2 = 12 from 1 play, other 3 from 1, total 15 from 2, and 12 / 15 = 80.00 %.
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith("2013-07-07|12|1|3|1|15|2|80.00"))
        f.Close()
    End Sub

    <Test> Public Sub TradelistShowsACardsRecordAndRefusesAWrongDate()
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,lastbrano,newticket,newcredit,newbonus) values ('ABCD0001','TRL000000123','TRN1','001',5,7,1)")
        Exec("PCOIN", "insert into refillcoins (card_no,kindno,credit,bonus,mach_no,vtime) values ('ABCD0001','R',20,5,'ATM1','2012-03-03 10:00:00'),('ABCD0001','R',1,1,'ATM1','2012-04-03 10:00:00')")
        Dim f = Open("Inquire12ToolStripMenuItem", "tradelist")
        ' Month 13, day 45 is an impossible start date, refused with the date message.
        SetText(f, "Memberno", "TRL123", "begdate", "2012-13-45", "enddate", "2012-03-31")
        Dialogs.Start()
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("日期有誤"))
        ' "TR" matches no card, so the not-found message follows.
        SetText(f, "begdate", "2012-03-01", "Memberno", "TR")
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("查無此卡號"))
        ' "TRL123" finds the card seeded with member number TRL000000123.
        SetText(f, "Memberno", "TRL123")
        Click(f, "Button1")
        Dialogs.Stop()
        ' The March top-up shows credit 20 + bonus 5 = 25; the April one falls after the end date.
        Assert.That(Rows(f, "GRID1"), Has.Some.StartsWith("2012-03-03 10:00:00|ATM1|25|0|0|0|儲值"))
        Assert.That(Rows(f, "GRID1"), Has.None.Contains("2012-04-03"))
        Assert.That(Ctl(f, "Ticket").Text, [Is].EqualTo("5"))
        ' Ticket 5 is newticket, and credit 8 is newcredit 7 + newbonus 1.
        Assert.That(Ctl(f, "credit").Text, [Is].EqualTo("8"))
        f.Close()
    End Sub

    <Test> Public Sub RealcounterShowsLiveTakingsPrintsAndClosesTheShift()
        ' Desk RC1 is listed in WINGIFT's atmip, while its top-ups sit in PCOIN.
        Exec("WINGIFT", "insert into atmip (machno,machine,kindno) values ('RC1','Desk','A')")
        Exec("PCOIN", "insert into refillcoins (mach_no,kindno,money,credit,bonus,member_no,card_no,vtime,overtime,ban) values ('RC1','R',100,10,2,'MEMRC00000001','CRC','2020-01-01 10:00:00','',''),('RC1','I',30,3,0,'','','2020-01-01 11:00:00','','')")
        Exec("PCOIN", "insert into cardno (card_no,member_no,memberno) values ('CRC','MEMRC00000001','RCM1')")
        Dim pdfs = PdfCount()
        Dim f = Open("Inquire15ToolStripMenuItem", "realcounter")
        CType(Ctl(f, "atm"), ComboBox).SelectedItem = "RC1-Desk"
        ' Row 1 holds the 10:00 top-up; picking the desk fills the grid with no search click.
        Assert.That(Rows(f, "Grid1")(1), Does.StartWith("2020-01-01 10:00:00|儲值||100|10|2|RCM1|MEMRC00000001|RC1||R"))
        Click(f, "Button2")
        Assert.That(Ctl(f, "money").Text, [Is].EqualTo("100"))
        Assert.That(Ctl(f, "outcredit").Text, [Is].EqualTo("30"))
        ' A top-up logged after the summary stays open for the next shift.
        Exec("PCOIN", "insert into refillcoins (mach_no,kindno,money,vtime,overtime,ban) values ('RC1','R',7,?,'','')", Now.AddMinutes(1).ToString("yyyy-MM-dd HH:mm:ss"))
        Click(f, "Button1")
        ' Button1 prints, and up to 20 seconds are allowed for a new PDF to appear.
        Assert.That(WaitUntil(Function() PdfCount() > pdfs, 20000), [Is].True)
        ' Yes confirms closing the shift.
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button4")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("完成交易"))
        ' Only the later 7 keeps an empty overtime.
        Assert.That(Scalar("PCOIN", "select group_concat(money) from refillcoins where mach_no='RC1' and overtime=''"), [Is].EqualTo("7"))
        ' The shift's transreport row holds money 100, credit 10 and savecredit 30.
        Assert.That(Scalar("PCOIN", "select concat(money,'/',credit,'/',savecredit) from transreport where mach_no='RC1'"), [Is].EqualTo("100/10/30"))
        f.Close()
    End Sub

    <Test> Public Sub RealcounterVoidsATopUpOnlyWithLevel17()
        Exec("WINGIFT", "insert into atmip (machno,machine,kindno) values ('RC2','Desk2','A')")
        Exec("PCOIN", "insert into refillcoins (mach_no,kindno,money,credit,bonus,member_no,card_no,vtime,overtime,ban) values ('RC2','R',50,5,1,'MEMRC00000002','CRC2','2020-02-02 10:00:00','','')")
        Exec("PCOIN", "insert into cardno (card_no,member_no,memberno,newcredit,newbonus,amount) values ('CRC2','MEMRC00000002','RCM2',40,4,400),('CRC2S','MEMRC00000002','RCM2S',40,4,400)")
        Dim f = Open("Inquire15ToolStripMenuItem", "realcounter")
        CType(Ctl(f, "atm"), ComboBox).SelectedItem = "RC2-Desk2"
        ' With right 17 off, the void is refused and the top-up's ban stays empty.
        Level()(17) = 0
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button6")
        Assert.That(Dialogs.Seen, Has.Some.Contains("未開此權限"))
        Assert.That(Scalar("PCOIN", "select ban from refillcoins where mach_no='RC2'"), [Is].EqualTo(""))
        Level()(17) = 1
        Click(f, "Button6")
        Dialogs.Stop()
        Assert.That(Scalar("PCOIN", "select ban from refillcoins where mach_no='RC2'"), [Is].EqualTo("*"))
        ' Only the card the top-up charged gives it back, not the member's sub-card.
        Assert.That(Scalar("PCOIN", "select group_concat(card_no,':',newcredit,'/',newbonus,'/',amount order by card_no) from cardno where member_no='MEMRC00000002'"), [Is].EqualTo("CRC2:35/3/350,CRC2S:40/4/400"))
        f.Close()
    End Sub

    <Test> Public Sub TransatmShowsAtmTakingsPrintsAndClosesTheShift()
        ' TA0 is a second ATM, whose summary is opened first.
        Exec("WINGIFT", "insert into atmip (machno,machine,kindno) values ('TA1','Atm','B'),('TA0','Atm0','B')")
        Exec("PCOIN", "insert into refillcoins (mach_no,kindno,money,credit,bonus,member_no,vtime,overtime,ban) values ('TA1','B',200,20,4,'MEMTA00000001','2020-03-03 10:00:00','','')")
        Exec("PCOIN", "insert into tradecoins (mach_no,kindno,credit,vtime,overtime) values ('TA1','F',15,'2020-03-03 12:00:00','')")
        Dim pdfs = PdfCount()
        Dim f = Open("Inquire14ToolStripMenuItem", "transatm")
        CType(Ctl(f, "atm"), ComboBox).SelectedItem = "TA0-Atm0"
        Click(f, "Button2")
        ' Another ATM's summary and its close button go when TA1 is picked.
        CType(Ctl(f, "atm"), ComboBox).SelectedItem = "TA1-Atm"
        Assert.That(Ctl(f, "Button4").Visible, [Is].False)
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith("2020-03-03 10:00:00|ATM儲值||200|20|4|"))
        Click(f, "Button2")
        Assert.That(Ctl(f, "money").Text, [Is].EqualTo("200"))
        ' coinfill 15 is the kind F fill from tradecoins.
        Assert.That(Ctl(f, "coinfill").Text, [Is].EqualTo("15"))
        ' A coin fill logged after the summary stays open for the next shift.
        Exec("PCOIN", "insert into tradecoins (mach_no,kindno,credit,vtime,overtime) values ('TA1','F',9,?,'')", Now.AddMinutes(1).ToString("yyyy-MM-dd HH:mm:ss"))
        Click(f, "Button1")
        Assert.That(WaitUntil(Function() PdfCount() > pdfs, 20000), [Is].True)
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button4")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("完成交易"))
        ' Only the later fill of 9 is left open.
        Assert.That(Scalar("PCOIN", "select group_concat(credit) from tradecoins where mach_no='TA1' and overtime=''"), [Is].EqualTo("9"))
        ' The transreport row holds money 200 and coinfill 15.
        Assert.That(Scalar("PCOIN", "select concat(money,'/',coinfill) from transreport where mach_no='TA1'"), [Is].EqualTo("200/15"))
        f.Close()
    End Sub
    <Test> Public Sub HubcoinrateComparesCoinsInWithPaidOutAndExports()
        ' 10 in August and 3 in September for one slot, plus 4 paid out in August.
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,lastbonus,vdate) values ('HB1','1','Drop','HBC01',10,0,'2013-08-02'),('HB1','1','Drop','HBC01',3,0,'2013-09-05')")
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('HB1','Drop','1','HBC01','1')")
        Exec("PCOIN", "insert into realoutcoin (machno,machser,machine,mach_no,qty,vdate) values ('HB1','1','Drop','HBC01',4,'2013-08-03')")
        Dim f = Open("Inquire17ToolStripMenuItem", "hubcoinrate")
        Range(f, "2013-08-01", "2013-08-31")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith("HB1|Drop|10|"))
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("10"))
        ' The paid-out coins show in the realticket box.
        Assert.That(Ctl(f, "realticket").Text, [Is].EqualTo("4"))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("HB1|Drop|10|"))
        ' With HB1 picked and the September range, only the 3 counts.
        Pick(f, "machdata", "HB1-")
        Range(f, "2013-09-01", "2013-09-30")
        Dialogs.Start()
        Click(f, "button1")
        Dialogs.Stop()
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("3"))
        f.Close()
    End Sub

    ' hubcoinrate / totalmach with a serial chosen and no electronic coins: the coins-out and tickets-out of one slot
    ' share one row keyed by that slot.
    <TestCase("Inquire17ToolStripMenuItem", "hubcoinrate")>
    <TestCase("Inquire10ToolStripMenuItem", "totalmach")>
    Public Sub SerialsRowsAreKeyedBySlotWithoutElectronicCoins(item As String, form As String)
        ' Both test cases seed the same slot, HZC01, so rows left by the other case are deleted
        ' first; otherwise the sums would double.
        For Each table In {"machcurr", "realcoins", "eleticket"}
            Exec("PCOIN", "delete from " & table & " where mach_no='HZC01'")
        Next
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('HZ1','Drop','1','HZC01','2')")
        Exec("PCOIN", "insert into realcoins (machno,machser,machine,mach_no,qty,vdate) values ('HZ1','1','Drop','HZC01',5,'2013-11-02')")
        Exec("PCOIN", "insert into eleticket (machno,machser,machine,mach_no,qty,vdate) values ('HZ1','1','Drop','HZC01',3,'2013-11-03')")
        Dim f = Open(item, form)
        Range(f, "2013-11-01", "2013-11-30")
        Dialogs.Start()
        ' The first search fills the machine pickers; the second runs with machine HZ1 and serial
        ' 1 picked.
        Click(f, "button1")
        Pick(f, "machdata", "HZ1-")
        Pick(f, "machser", "1-HZ1")
        Click(f, "button1")
        Dialogs.Stop()
        ' Only the first five columns are compared: key machine-serial-slot HZ1-1-2, name, 0
        ' electronic, 5 coins and 3 tickets.
        Assert.That(Rows(f, "Grid1").Select(Function(r) String.Join("|", r.Split("|"c).Take(5))), [Is].EqualTo({"HZ1-1-2|Drop|0|5|3"}))
        f.Close()
    End Sub

    <Test> Public Sub DayreportListsADayAndARangeAndExports()
        Exec("PCOIN", "insert into realticket (machno,machser,machine,mach_no,qty,vdate) values ('DR1','1','Crane','DR01',6,'2011-01-01'),('DR1','1','Crane','DR01',2,'2011-01-02')")
        Exec("PCOIN", "insert into realcoins (machno,machser,machine,mach_no,qty,vdate) values ('DR1','1','Crane','DR01',9,'2011-01-01')")
        Dim f = Open("Inquire09ToolStripMenuItem", "dayreport")
        ' A single-day range lists rows with their date.
        Range(f, "2011-01-01", "2011-01-01")
        Dialogs.Start()
        Click(f, "Button1")
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"2011-01-01|DR1|1|Crane|6|DR01|"}))
        Assert.That(Ctl(f, "rticket").Text, [Is].EqualTo("6"))
        Assert.That(Ctl(f, "rcoins").Text, [Is].EqualTo("9"))
        ' A month range lists one row per machine with the date left blank and 6 + 2 = 8 tickets.
        ' The blank date is why the workbook row below starts with "|".
        Range(f, "2011-01-01", "2011-01-31")
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"|DR1|1|Crane|8|DR01|"}))
        CType(Ctl(f, "TabControl1"), TabControl).SelectedIndex = 1
        CType(Ctl(f, "TabControl1"), TabControl).SelectedIndex = 0
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("|DR1|1|Crane|8|DR01"))
        f.Close()
    End Sub
    <Test> Public Sub SubstockListsFindsDifferencesExportsAndPrints()
        ' SB01's stock equals its count (5 = 5), while SB02 (4 against 3) and XB03 (2 against 1)
        ' differ.
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,yesno,avepri,stock,talking) values ('001','201212','SB01','Ball','Y',2,5,5),('001','201212','SB02','Cup','Y',1,4,3),('001','201212','XB03','Pen','Y',1,2,1)")
        Dim f = Open("Report031ToolStripMenuItem", "substock")
        SetText(f, "yy", "2012", "mm", "12")
        ' With CheckBox1 cleared, all three rows are listed.
        CType(Ctl(f, "CheckBox1"), CheckBox).Checked = False
        Click(f, "Button1")
        Assert.That(Rows(f, "Grid1").Select(Function(r) r.Split("|"c)(1)), [Is].EqualTo({"SB01", "SB02", "XB03"}))
        CType(Ctl(f, "CheckBox1"), CheckBox).Checked = True
        ' "SB" is queued for the input box that Button2 raises. Of SB01 and SB02 only SB02
        ' differs, and XB03 lacks the prefix, so one row remains.
        AnswerInput("SB")
        Click(f, "Button2")
        Assert.That(Rows(f, "Grid1").Select(Function(r) r.Split("|"c)(1)), [Is].EqualTo({"SB02"}))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("轉換完成"))
        Assert.That(Xlsx(), Has.Some.StartsWith("Y|SB02|Cup|"))
        Click(f, "Button4")
        ' Choosing PDF in the printer list must copy it into useprinter before printing.
        CType(Ctl(f, "reportprinter"), ComboBox).SelectedItem = "PDF"
        Assert.That(Ctl(f, "useprinter").Text, [Is].EqualTo("PDF"))
        Assert.That(Prints(f, "Button5"), [Is].True, String.Join("; ", Dialogs.Seen))
        Assert.That(LastPdfText(), Does.Contain("SB02"))
        f.Close()
    End Sub

    <Test> Public Sub StockExportsTheMonthsCostSummaryToExcel()
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,avepri,stock,talking) values ('001','201211','SK01','Kite',2,5,4)")
        Dim f = Open("Report032ToolStripMenuItem", "stock")
        SetText(f, "yy", "2012", "mm", "11")
        Dialogs.Start()
        Click(f, "Button1")
        ' The folder is set after the listing and before the export click.
        NewReportDir()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.StartsWith("SK01|Kite|"))
        f.Close()
    End Sub

    <Test> Public Sub TranstickCarriesTicketsIntoNextMonthAfterMonthAndPasswordChecks()
        ' The ticket month is read from logstore and restored at the end of the test.
        Dim mon = CDate(Scalar("WINGIFT", "select tickmon from logstore where brano='001'"))
        Dim yymm = mon.ToString("yyyyMM"), nxt = mon.AddMonths(1)
        ' Ticket stock with prestk 100, talking 80 and stock 100; the month's statistic row gives
        ' TS1 ticksave 7.
        Exec("WINGIFT", "insert into tmat (logbrano,giftno,gift,unpri,prestk,talking,stock,precost) values ('001','TICKET','Ticket',1,100,80,100,100)")
        Exec("WINGIFT", "insert into statistic (logbrano,date,machno,machine,qty,ticksave) values ('001',?,'TS1','Pusher',1,7)", yymm)
        Dim f = Open("Transfer02ToolStripMenuItem", "transtick")
        ' Every question is answered Yes, and AnswerInput queues what the next input box gets.
        Dialogs.Start(DialogResult.Yes)
        ' A month other than the ticket month stops the run after a single dialog.
        AnswerInput("190001")
        Click(f, "Button1")
        Assert.That(Dialogs.Seen.Count, [Is].EqualTo(1))
        ' With a wrong code, the password-mismatch message appears and no matstock row is written.
        SetText(f, "code", "bad")
        AnswerInput(yymm)
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("密碼不符"))
        Assert.That(Scalar("WINGIFT", "select count(*) from matstock where giftno='TICKET' and date=?", yymm), [Is].EqualTo(0))
        SetText(f, "code", "1234")
        AnswerInput(yymm)
        Click(f, "Button1")
        Dialogs.Stop()
        ' The close copies the ticket row into matstock for the month, with count 80.
        Assert.That(Scalar("WINGIFT", "select concat(date,'/',talking) from matstock where giftno='TICKET' and date=?", yymm), [Is].EqualTo(yymm & "/80"))
        ' tmat now opens the next month at 80 and counts 80 − 7 saved = 73.
        Assert.That(Scalar("WINGIFT", "select concat(prestk,'/',talking) from tmat where giftno='TICKET'"), [Is].EqualTo("80/73"))
        ' The 7 saved tickets are carried into the next month's statistic row and into a tickout
        ' row dated that month's first day.
        Assert.That(Scalar("WINGIFT", "select ticket from statistic where machno='TS1' and date=?", nxt.ToString("yyyyMM")), [Is].EqualTo(7))
        Assert.That(Scalar("WINGIFT", "select ticket from tickout where machno='TS1' and date=?", nxt.ToString("yyyy-MM-01")), [Is].EqualTo(7))
        ' tickmon moves on to the next month.
        Assert.That(CDate(Scalar("WINGIFT", "select tickmon from logstore where brano='001'")), [Is].EqualTo(nxt))
        ' Set back so that other tests reading tickmon see the month they started from.
        Exec("WINGIFT", "update logstore set tickmon=? where brano='001'", mon.ToString("yyyy-MM-dd"))
    End Sub
    <Test> Public Sub PayboxDownloadsGiftFeeReceivablesIntoIcpaybox()
        ' A VIPCARD gift-fee row (cost 80, ticket 30, bonus 5) for logbrano 003.
        Exec("VIPCARD", "insert into paybox (brano,logbrano,date,cost,ticket,bonus) values ('001','003','201906',80,30,5)")
        Dim f = Open("Report01ToolStripMenuItem", "paybox")
        SetText(f, "EYY", "2019", "EMM", "6")
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載完成"))
        ' 35 is ticket 30 + bonus 5.
        Assert.That(Rows(f, "Grid1")(0), Does.StartWith("003|").And.Contains("|80.00|30|5|35|"))
        Assert.That(Scalar("WINGIFT", "select concat(cost,'/',ticket,'/',bonus) from icpaybox where date='2019-06' and logbrano='001' and brano='003'"), [Is].EqualTo("80/30/5"))
        f.Close()
    End Sub

    <Test> Public Sub PaymentFillsTheSupplierRangeFromTheSupplierList()
        Exec("WINGIFT", "insert into supp (compno,comp) values ('!!','First'),('~~','Last')")
        Dim f = Open("Report023ToolStripMenuItem", "payment")
        ' Button2 must fill begno with the first supplier code and endno with the last, which the
        ' assertions expect to be "!!" and "~~".
        Click(f, "Button2")
        Assert.That(Ctl(f, "begno").Text, [Is].EqualTo("!!"))
        Assert.That(Ctl(f, "endno").Text, [Is].EqualTo("~~"))
        f.Close()
    End Sub

    <Test> Public Sub TeaterDownloadsBonusExchangeIntoTheMonthsRows()
        Exec("WINGIFT", "insert into teater (logbrano,date,tickin,bonusin) values ('001','2018-12-05',50,10)")
        ' A VIPCARD payment row for the same branch and day; after the update, that day's teater
        ' row reads tickin 52 and bonusin 8.
        Exec("VIPCARD", "insert into payment (brano,cardkind,date,ticket) values ('001','B','2018-12-05',8)")
        Dim f = Open("Report04ToolStripMenuItem", "teater")
        SetText(f, "yy", "2018", "mm", "12")
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("更新完成"))
        Assert.That(Scalar("WINGIFT", "select concat(tickin,'/',bonusin) from teater where date='2018-12-05'"), [Is].EqualTo("52/8"))
        Assert.That(Rows(f, "Grid1")(0), Does.StartWith("2018-12-05|"))
        f.Close()
    End Sub

    ' Button3 "離開" leaves the shift preview (its close button goes with it), Button5 "離開" the screen.
    <Test> Public Sub RealcounterAndTransatmLeaveTheShiftPreviewThenTheScreen()
        Exec("WINGIFT", "insert into atmip (machno,machine,kindno) values ('RC3','Desk3','A'),('TA3','Atm3','B')")
        ' Each entry holds the menu item, the form name and the picker item.
        For Each s In {({"Inquire15ToolStripMenuItem", "realcounter", "RC3-Desk3"}), ({"Inquire14ToolStripMenuItem", "transatm", "TA3-Atm3"})}
            Dim f = Open(s(0), s(1))
            CType(Ctl(f, "atm"), ComboBox).SelectedItem = s(2)
            ' Button2 opens the shift summary in GroupBox2.
            Click(f, "Button2")
            Assert.That(Ctl(f, "GroupBox2").Visible, [Is].True, s(1))
            Click(f, "Button3")
            Assert.That(Ctl(f, "GroupBox2").Visible, [Is].False, s(1))
            Assert.That(Ctl(f, "Button4").Visible, [Is].False, s(1))
            Assert.That(IsOpen(s(1)), [Is].True, s(1))
            Click(f, "Button5")
            Assert.That(IsOpen(s(1)), [Is].False, s(1))
        Next
    End Sub

    <Test> Public Sub CoinvalPrintsTheMonthsEvaluation()
        Exec("WINGIFT", "insert into balance (date,logbrano,truepri,truegift,truemoney,tick,bonus,paybox) values ('201512','001',0.5,2,4321,11,12,13)")
        Exec("WINGIFT", "insert into statistic (date,logbrano,kindno,kind,money,ticket,ticksave,bonus,giftcost) values ('201512','001','CV1','CvKind',250,40,10,3,9)")
        ' The kind's card columns, what others paid out on our cards, the month's gifts and the materials' prices.
        Exec("WINGIFT", "insert into totalrate (date,logbrano,kindno,tick,bonus,btick,bbonus,card,funcard,vipcard,paper) values ('2015/12','001','CV1',5,6,7,8,'2','3','4','9')")
        Exec("WINGIFT", "insert into icpaybox (date,logbrano,brano,cost) values ('2015-12','001','Q09',12),('2015-12','001','001',100)")
        Exec("WINGIFT", "insert into stock (date,logbrano,giftno,avepri,fbeuse,mbeuse,vbeuse) values ('201512','001','CVG',10,2,1,0)")
        Exec("WINGIFT", "insert into matstock (date,logbrano,giftno,avepri) values ('201512','001','TICKET',0.1),('201512','001','CARD',5),('201512','001','FUNCARD',10),('201512','001','VIPCARD',20),('201512','001','PAPER',0.5)")
        Dim f = Open("Report051ToolStripMenuItem", "coinval")
        SetText(f, "yy", "2015", "mm", "12")
        Click(f, "Button1")
        ' From the seeds: money 250, giftcost 9, ticket 40, bonus 3, then totalrate's 5 6 7 8 and
        ' its card columns 2 3 4 9.
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"CV1|CvKind|250|21|9|40|3|5|6|7|8|2|3|4|9"}))
        ' tick 11, bonus 12 and paybox 13 come from the balance row. payment 12 is the icpaybox
        ' row from Q09, without the one from branch 001.
        Assert.That(Ctl(f, "t_card").Text & "/" & Ctl(f, "b_card").Text & "/" & Ctl(f, "paybox").Text & "/" & Ctl(f, "payment").Text, [Is].EqualTo("11/12/13/12"))
        ' The cost line is count × average price: gifts 2+1+0 = 3 × 10 = 30, tickets 40 × 0.1 = 4,
        ' cards 2 × 5 = 10, 3 × 10 = 30, 4 × 20 = 80, paper 9 × 0.5 = 4.5, for a total of 158.5.
        Assert.That(Rows(f, "GRID2"), [Is].EqualTo({"數量|3|40|2|3|4|9|", "成本|30|4|10|30|80|4.5|158.5"}))
        NewReportDir()
        Dialogs.Start()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Xlsx(), Has.Some.EqualTo("CV1|CvKind|250|21|9|40|3|5|6|7|8|2|3|4|9"))
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        Dim text = LastPdfText()
        Assert.That(text, Does.Contain("報表月份: 2015/12").And.Contain("4321").And.Match("成本\s+30\s+4\s+10\s+30\s+80\s+4.5"))
        Assert.That(text, Does.Match("CV1\s+CvKind\s+250\s"))   ' pdftotext puts the short card figures before 21 9 40
        f.Close()
    End Sub
    ' --- the jobs no test above takes ---

    Private Shared Sub ClickOn(c As Control)
        ' OnClick is protected, so reflection raises Click on a control that is not pressed like a
        ' button, such as a text box or picker.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ' Picks the first item of a picker that starts with prefix, as the user does.
    Private Shared Sub Pick(f As Form, combo As String, prefix As String)
        Dim c = CType(Ctl(f, combo), ComboBox)
        ' First throws when no item starts with the prefix. An empty prefix matches every item, so
        ' it takes the first one.
        c.SelectedItem = c.Items.Cast(Of Object).First(Function(x) CStr(x).StartsWith(prefix))
        ' Lets the selection's handlers finish before the test goes on.
        Application.DoEvents()
    End Sub

    <Test> Public Sub RfloatListsThisMonthOnOpeningAndClosesTheDetail()
        Dim d = Format(Today, "yyyy-MM-dd")
        ' Two vouchers dated today: FNOW1 with ban 6 and FNOW2 with ban S.
        Exec("WINGIFT", "insert into rfloat (logbrano,date,floatno,compno,ecomp,ban,amount) values ('001',?,'FNOW1','CN','CompNow',6,12),('001',?,'FNOW2','CS','CompSale','S',3)", d, d)
        Dim f = Open("ToolStripMenuItem15", "rfloat")
        ' The row is found by content, since the grid lists the whole month.
        Dim i = Rows(f, "Grid1").FindIndex(Function(x) x.Contains("|FNOW1|"))
        Assert.That(Rows(f, "Grid1")(i), Does.StartWith(d & "|FNOW1|CN|CompNow|12|"))
        ' FNOW2's row ends in its ban S, after a non-empty sixth field.
        Assert.That(Rows(f, "Grid1"), Has.Some.Match("^" & d & "\|FNOW2\|CS\|CompSale\|3\|[^|]+\|S$"))
        DoubleClickRow(f, "Grid1", i)
        Assert.That(Ctl(f, "GroupBox2").Visible, [Is].True)
        Click(f, "Button2")
        Assert.That(Ctl(f, "GroupBox2").Visible, [Is].False)
        f.Close()
    End Sub

    <Test> Public Sub TeaterListsThisMonthOnOpening()
        Dim ym = Format(Today, "yyyyMM"), d = Format(Today, "yyyy-MM-") & "03"
        Exec("WINGIFT", "insert into teater (logbrano,date,tickout,tpaperout,bonusout,tickin,tpaperin,bpaperin,newticket,detick) values ('001',?,60,6,2,30,3,3,4,5)", d)
        Exec("WINGIFT", "insert into icpaybox (logbrano,brano,date,ticket,bonus) values ('001','TE9',?,4,2)", Format(Today, "yyyy-MM"))
        Exec("WINGIFT", "insert into statistic (logbrano,date,machno,ticket,ticksave) values ('001',?,'TE1',20,0)", ym)
        ' The expected figures are computed from the database at run time, since other rows of
        ' this month may exist.
        Dim tickout = CStr(Scalar("WINGIFT", "select sum(ticket-ticksave) from statistic where logbrano='001' and date=?", ym))
        Dim f = Open("Report04ToolStripMenuItem", "teater")
        ' tickout 60 less tpaperout 6 = 54, then bonusout 2 and tpaperout 6.
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith(d & "|54|2|6|"))
        ' lticket 4 is this month's icpaybox ticket.
        Assert.That(Ctl(f, "lticket").Text, [Is].EqualTo("4"))
        Assert.That(Ctl(f, "Fticketout").Text, [Is].EqualTo(tickout))
        Assert.That(Ctl(f, "detick").Text, [Is].EqualTo(CStr(Scalar("WINGIFT", "select sum(detick) from teater where logbrano='001' and date like ?", Format(Today, "yyyy-MM") & "%"))))
        f.Close()
    End Sub

    <Test> Public Sub TranstickOpensOnTheTicketMonthWithEachMachinesTicketsOut()
        Dim mon = CDate(Scalar("WINGIFT", "select tickmon from logstore where brano='001'"))
        ' Two tickout days in the ticket month for TK9, with 6 and 5 tickets.
        Exec("WINGIFT", "insert into tickout (logbrano,date,machno,machine,ticket) values ('001',?,'TK9','Kiln',6),('001',?,'TK9','Kiln',5)", mon.ToString("yyyy-MM-02"), mon.ToString("yyyy-MM-03"))
        Exec("WINGIFT", "insert into machine (logbrano,machno,machine,kindno,kind,qty) values ('001','TK9','Kiln','K9','Kilns',3)")
        Dim f = Open("Transfer02ToolStripMenuItem", "transtick")
        Assert.That(Ctl(f, "yy").Text & Ctl(f, "mm").Text, [Is].EqualTo(mon.ToString("yyyyMM")))
        ' Opening sums them into the month's statistic row (6 + 5 = 11), with kind code, kind name
        ' and qty taken from the machine row.
        Assert.That(Scalar("WINGIFT", "select concat(ticket,'/',kindno,'/',kind,'/',qty) from statistic where machno='TK9' and date=?", mon.ToString("yyyyMM")), [Is].EqualTo("11/K9/Kilns/3"))
        Assert.That(Ctl(f, "remainder").Text, [Is].EqualTo(CStr(Scalar("WINGIFT", "select sum(ticksave) from statistic where logbrano='001' and date=?", mon.ToString("yyyyMM")))))
        f.Close()
    End Sub

    <Test> Public Sub RestlistAndSalelistNameTheSupplierOrBranchOfTheCodeTyped()
        ' Q7 exists only as a supplier and Q77 only as a branch.
        Exec("WINGIFT", "insert into supp (compno,ecomp) values ('Q7','QSupplier')")
        Exec("WINGIFT", "insert into branch (brano,branch,oy1month) values ('Q77','QBranch','')")
        Dim f = Open("Report022ToolStripMenuItem", "restlist")
        ' Typing the code fills ecomp with no search clicked.
        SetText(f, "compno", "Q7")
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("QSupplier"))
        SetText(f, "compno", "Q77")
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("QBranch"))
        f.Close()
        f = Open("Report024ToolStripMenuItem", "salelist")
        SetText(f, "compno", "Q77")
        Assert.That(Ctl(f, "ecomp").Text, [Is].EqualTo("QBranch"))
        f.Close()
    End Sub

    <Test> Public Sub TmatreportOpensOnTheCardStockAndTakesAnItemFromItsList()
        ' Last month's rows, including FUNCARD, which the screen lists as it opens.
        Dim ym = Today.AddMonths(-1).ToString("yyyyMM")
        Exec("WINGIFT", "insert into matstock (logbrano,date,giftno,gift,avepri,prestk,rqty,beuse,stock,talking) values ('001',?,'FUNCARD','Card',1,'5',7,2,10,9),('001',?,'TMP1','Pad',1,'1',3,1,4,4)", ym, ym)
        Dim f = Open("report07ToolStripMenuItem", "tmatreport")
        Assert.That(Rows(f, "Grid1"), Has.Some.StartsWith(ym & "|FUNCARD|Card|1|5|"))
        ' used is the year's total beuse for FUNCARD, computed from the database since other rows
        ' may exist.
        Assert.That(Ctl(f, "used").Text, [Is].EqualTo(CStr(Scalar("WINGIFT", "select sum(beuse) from matstock where logbrano='001' and left(date,4)=? and giftno='FUNCARD'", ym.Substring(0, 4)))))
        ' Picker items start with the code and a space, and picking one fills giftno.
        Pick(f, "gift", "TMP1 ")
        Assert.That(Ctl(f, "giftno").Text.Trim(), [Is].EqualTo("TMP1"))
        Click(f, "Button1")
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({ym & "|TMP1|Pad|1|1|0|3|0|0|0|0|0|1|4|0|4|4"}))
        ' Clicking the gift picker clears giftno.
        ClickOn(Ctl(f, "gift"))
        Assert.That(Ctl(f, "giftno").Text, [Is].Empty)
        f.Close()
    End Sub

    <Test> Public Sub DayreportListsCoinPayoutsAndTopUpsWithTheirDetail()
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('DO1','Hopper','2','DOC01','1')")
        Exec("PCOIN", "insert into realoutcoin (mach_no,qty,vdate) values ('DOC01',9,'2011-02-02')")
        Exec("PCOIN", "insert into subrealoutcoin (mach_no,qty,vdate,vtime) values ('DOC01',4,'2011-02-02','09:00:00'),('DOC01',5,'2011-02-02','10:00:00')")
        Exec("PCOIN", "insert into refillcoins (card_no,member_no,kindno,money,credit,bonus,mach_no,vtime) values ('DOCARD','DOMEM','R',50,5,1,'ATMD','2011-02-02 11:00:00')")
        Dim f = Open("Inquire09ToolStripMenuItem", "dayreport")
        Dim tabs = CType(Ctl(f, "TabControl1"), TabControl)
        Range(f, "2011-02-02", "2011-02-02")
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        ' Tab 8 holds Grid9, the coin payouts.
        tabs.SelectedIndex = 8
        Assert.That(Rows(f, "Grid9"), [Is].EqualTo({"2011-02-02|DO1|2|Hopper|9|DOC01|"}))
        Assert.That(Ctl(f, "realoutcoin").Text, [Is].EqualTo("9"))
        ' The double-click opens List_1 with the slot's sub-rows, newest first.
        DoubleClickRow(f, "Grid9", 0)
        Assert.That(Ctl(f, "List_1").Visible, [Is].True)
        Assert.That(Rows(f, "GList_1"), [Is].EqualTo({"2011-02-02|10:00:00|DOC01|5||", "2011-02-02|09:00:00|DOC01|4||"}))
        Click(f, "Button2")
        Assert.That(Ctl(f, "List_1").Visible, [Is].False)
        ' Tab 6 holds Grid7, the top-ups.
        tabs.SelectedIndex = 6
        Dim i = Rows(f, "Grid7").FindIndex(Function(x) x.Contains("|DOCARD|"))
        Assert.That(Rows(f, "Grid7")(i), Does.StartWith("2011-02-02 11:00:00|儲值||DOCARD|DOMEM|50|5|1"))
        DoubleClickRow(f, "Grid7", i)
        ' The top-up detail shows its time, ATM, money and card.
        Assert.That(Rows(f, "GList_1"), [Is].EqualTo({"2011-02-02|11:00:00|ATMD|50|DOCARD|"}))
        Click(f, "Button2")
        f.Close()
    End Sub

    <Test> Public Sub PlaycreditTotalsTheBranchsCardsOnOpeningAndClosesTheDetail()
        Exec("PCOIN", "insert into cardno (card_no,memberno,member_no,cardkind,ban,lastbrano,issuedate,lastdate,newcredit,newbonus,newticket) values ('PCT1','PCTM','PCTN','C','','001','2014-01-01','2014-07-07',30,6,9)")
        ' The expected opening totals are computed from the database: count, tickets, and credit +
        ' bonus over branch 001's C cards with an empty ban.
        Dim expect = CStr(Scalar("PCOIN", "select concat(count(*),'/',sum(newticket),'/',sum(newcredit+newbonus)) from cardno where card_no<>'' and lastbrano='001' and ban='' and cardkind='C'"))
        Dim f = Open("Inquire13ToolStripMenuItem", "playcredit")
        Assert.That(Ctl(f, "QTY").Text & "/" & Ctl(f, "Ticket").Text & "/" & Ctl(f, "credit").Text, [Is].EqualTo(expect))
        SetText(f, "begdate", "2014-07-07")
        Click(f, "Button1")
        DoubleClickRow(f, "GRID1", 0)
        Assert.That(Ctl(f, "listdata").Visible, [Is].True)
        Click(f, "Button2")
        Assert.That(Ctl(f, "listdata").Visible, [Is].False)
        f.Close()
    End Sub

    ' Date boxes drop every key but digits (and backspace); code boxes type letters as capitals;
    ' a click on a card box clears it.
    <Test> Public Sub DateBoxesTakeOnlyDigitsAndCodeBoxesTypeCapitals()
        Dialogs.Start()
        For Each s In {"Report021ToolStripMenuItem bill yy mm", "Report023ToolStripMenuItem payment yy mm", "Report033ToolStripMenuItem lottery yy mm",
                       "Report04ToolStripMenuItem teater yy mm", "Report051ToolStripMenuItem coinval yy mm", "Report032ToolStripMenuItem stock yy mm",
                       "Inquire10ToolStripMenuItem totalmach byy bmm bdd eyy emm edd", "Inquire17ToolStripMenuItem hubcoinrate byy bmm bdd eyy emm edd",
                       "Inquire01ToolStripMenuItem machseek bdd eyy emm edd"}
            Dim w = s.Split(" "c), f = Open(w(0), w(1))
            For Each box In w.Skip(2)
                ' KeyIn gives back the key character after the box has handled it; Chr(0) means
                ' the key was dropped.
                Assert.That(KeyIn(Ctl(f, box), "x"c), [Is].EqualTo(Chr(0)), w(1) & "." & box)
                Assert.That(KeyIn(Ctl(f, box), "7"c), [Is].EqualTo("7"c), w(1) & "." & box)
                ' Chr(8) is backspace, which is kept.
                Assert.That(KeyIn(Ctl(f, box), Chr(8)), [Is].EqualTo(Chr(8)), w(1) & "." & box)
            Next
            f.Close()
        Next
        For Each s In {"Report022ToolStripMenuItem restlist compno", "Report024ToolStripMenuItem salelist compno", "Report023ToolStripMenuItem payment begno endno",
                       "Inquire01ToolStripMenuItem machseek member_no", "Inquire12ToolStripMenuItem tradelist Memberno"}
            Dim w = s.Split(" "c), f = Open(w(0), w(1))
            For Each box In w.Skip(2)
                ' A lowercase q comes back as Q.
                Assert.That(KeyIn(Ctl(f, box), "q"c), [Is].EqualTo("Q"c), w(1) & "." & box)
                Assert.That(KeyIn(Ctl(f, box), "5"c), [Is].EqualTo("5"c), w(1) & "." & box)
                ' The clear-on-click check runs for the machseek and tradelist boxes only.
                If w(1) = "machseek" OrElse w(1) = "tradelist" Then
                    Ctl(f, box).Text = "ABC"
                    ClickOn(Ctl(f, box))
                    Assert.That(Ctl(f, box).Text, [Is].Empty, w(1) & "." & box)
                End If
            Next
            f.Close()
        Next
        Dialogs.Stop()
    End Sub

    <Test> Public Sub MachseekNarrowsToASerialACoinSlotAndAMembersCard()
        ' Machine MZ1: serial 1 has slot 1 (MZ01), and serial 2 has slots 1 (MZ02) and 2 (MZ03).
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('MZ1','Zebra','1','MZ01','1'),('MZ1','Zebra','2','MZ02','1'),('MZ1','Zebra','2','MZ03','2')")
        Exec("PCOIN", "insert into subelecoins (mach_no,card_no,subcard_no,qty,vdate,vtime) values ('MZ01','CMZ','',1,'2019-03-03','10:00:00'),('MZ02','CMZ','',2,'2019-03-03','10:00:00'),('MZ03','CMZ','',4,'2019-03-03','11:00:00'),('MZ03','CMY','',8,'2019-03-03','12:00:00')")
        Exec("PCOIN", "insert into subrealcoins (mach_no,qty,vdate,vtime) values ('MZ03',5,'2019-03-03','13:00:00')")
        Exec("PCOIN", "insert into cardno (card_no,memberno) values ('CMZ','MZMEM'),('CMY','MYMEM')")
        Dim f = Open("Inquire01ToolStripMenuItem", "machseek")
        Range(f, "2019-03-01", "2019-03-31")
        Dialogs.Start()
        Pick(f, "machdata", "MZ1-")
        Pick(f, "machser", "2-MZ1")
        Click(f, "button1")
        ' Serial 2 totals MZ02's 2 plus MZ03's 4 + 8 = 14.
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("14"))
        Pick(f, "coinno", "2-2-MZ03")
        Click(f, "button1")
        ' Slot 2 of serial 2 alone gives 4 + 8 = 12, with its 5 real coins, in three rows.
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("12"))
        Assert.That(Ctl(f, "realcoin").Text, [Is].EqualTo("5"))
        Assert.That(Rows(f, "Grid1").Count, [Is].EqualTo(3))
        SetText(f, "member_no", "MZMEM")
        Click(f, "button1")
        ' Member MZMEM's card CMZ keeps only the 11:00 play of 4. The real coins carry no card, so
        ' they drop to 0.
        Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"2019-03-03 11:00:00|2-2|4|0|0|0|MZMEM|"}))
        Assert.That(Ctl(f, "realcoin").Text, [Is].EqualTo("0"))
        ' The blank coin slot item goes back to every coin slot of the picked serial.
        Pick(f, "coinno", "")
        Click(f, "button1")
        Dialogs.Stop()
        ' MZMEM over all of serial 2's slots: 2 + 4 = 6.
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("6"))
        f.Close()
    End Sub

    <Test> Public Sub TurnovertimeAndMachticketNarrowToAPickedMachineSerialAndCoinSlot()
        Menu()
        ' Machine TZ1 has three slots over two serials; TZ2 is another machine, whose 8 must not
        ' count.
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('TZ1','Yak','1','TZ01','1'),('TZ1','Yak','2','TZ02','1'),('TZ1','Yak','2','TZ03','2'),('TZ2','Gnu','1','TZ04','1')")
        Exec("PCOIN", "insert into subelecoins (mach_no,qty,vdate,vtime) values ('TZ01',1,'2017-04-04','10:00:00'),('TZ02',2,'2017-04-04','10:10:00'),('TZ03',4,'2017-04-04','10:20:00'),('TZ04',8,'2017-04-04','10:30:00')")
        Exec("PCOIN", "insert into subeleticket (mach_no,qty,vdate,vtime) values ('TZ01',1,'2017-04-04','10:00:00'),('TZ02',2,'2017-04-04','10:10:00'),('TZ03',4,'2017-04-04','10:20:00'),('TZ04',8,'2017-04-04','10:30:00')")
        Dialogs.Start()
        For Each s In {"Inquire05ToolStripMenuItem turnovertime elecoin", "Inquire08ToolStripMenuItem machticket eleticket"}
            Dim w = s.Split(" "c), f = Open(w(0), w(1))
            Range(f, "2017-04-04", "2017-04-04")
            Pick(f, "machdata", "TZ1-")
            Click(f, "button1")
            ' TZ1 gives 1 + 2 + 4 = 7, serial 2 gives 2 + 4 = 6, and slot TZ03 gives 4.
            Assert.That(Ctl(f, w(2)).Text, [Is].EqualTo("7"), w(1))
            Pick(f, "machser", "2-TZ1")
            Click(f, "button1")
            Assert.That(Ctl(f, w(2)).Text, [Is].EqualTo("6"), w(1))
            Pick(f, "coinno", "2-2-TZ03")
            Click(f, "button1")
            Assert.That(Ctl(f, w(2)).Text, [Is].EqualTo("4"), w(1))
            f.Close()
        Next
        Dialogs.Stop()
    End Sub

    ' A machine picked while a query is still reading waits for that query; the query counts every machine as it began.
    <Test> Public Sub TurnovertimeMachinePickedWhileAQueryReadsLeavesTheQueryWhole()
        Menu()
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('TY1','Emu','1','TY01','1')")
        ' TY02 has no machcurr row, so it belongs to no machine in the picker.
        Exec("PCOIN", "insert into subelecoins (mach_no,qty,vdate,vtime) values ('TY01',3,'2016-09-19','10:00:00'),('TY02',5,'2016-09-19','11:00:00')")
        Dim f = Open("Inquire05ToolStripMenuItem", "turnovertime")
        Range(f, "2016-09-19", "2016-09-19")
        Dialogs.Start()
        ' The machine is picked while the search is reading. 8 = 3 + 5 shows the search counted
        ' both slots as it began, not TY1's 3 alone.
        ClickWhileRunning(f, "button1", Sub() Pick(f, "machdata", "TY1-"))
        Dialogs.Stop()
        Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("8"))
        f.Close()
    End Sub

    ' The pickers take the dates of the last query; hand-keyed points (ban '*') count only with 手動點數.
    <Test> Public Sub TotalmachAndHubcoinrateNarrowToAPickedSerialAndCoinSlot()
        Menu()
        Exec("PCOIN", "insert into machcurr (machno,machine,machser,mach_no,coinno) values ('TQ1','Ibis','1','TQ01','1'),('TQ1','Ibis','2','TQ02','1'),('TQ1','Ibis','2','TQ03','2'),('TQ2','Kea','1','TQ04','1')")
        ' Every play is on 2013-06-06, and TQ2's 16 is hand-keyed (ban "*").
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,vdate,ban) values ('TQ1','1','Ibis','TQ01',1,'2013-06-06',''),('TQ1','2','Ibis','TQ02',2,'2013-06-06',''),('TQ1','2','Ibis','TQ03',4,'2013-06-06',''),('TQ2','1','Kea','TQ04',8,'2013-06-06',''),('TQ2','1','Kea','TQ04',16,'2013-06-06','*')")
        Dialogs.Start()
        For Each s In {"Inquire10ToolStripMenuItem totalmach", "Inquire17ToolStripMenuItem hubcoinrate"}
            Dim w = s.Split(" "c), f = Open(w(0), w(1))
            Range(f, "2013-06-01", "2013-06-30")
            Click(f, "button1")
            ' 1 + 2 + 4 + 8 + 16 = 31, with the hand-keyed 16 included.
            Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("31"), w(1))
            Pick(f, "machdata", "TQ1-")
            Click(f, "button1")
            ' TQ1 gives 1 + 2 + 4 = 7, listed as one row per serial.
            Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("7"), w(1))
            Assert.That(Rows(f, "Grid1").Select(Function(r) r.Split("|"c)(0)), [Is].EqualTo({"TQ1-1", "TQ1-2"}), w(1))
            Pick(f, "machser", "2-TQ1")
            Click(f, "button1")
            Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("6"), w(1))
            Pick(f, "coinno", "2-2-TQ03")
            Click(f, "button1")
            Assert.That(Ctl(f, "elecoin").Text, [Is].EqualTo("4"), w(1))
            f.Close()
        Next
        Dim t = Open("Inquire10ToolStripMenuItem", "totalmach")
        Range(t, "2013-06-01", "2013-06-30")
        ' With the handcredit box cleared, the hand-keyed 16 drops out: 31 − 16 = 15.
        CType(Ctl(t, "handcredit"), CheckBox).Checked = False
        Click(t, "button1")
        Dialogs.Stop()
        Assert.That(Ctl(t, "elecoin").Text, [Is].EqualTo("15"))
        DoubleClickRow(t, "Grid1", Rows(t, "Grid1").FindIndex(Function(x) x.StartsWith("TQ2|")))
        Assert.That(Ctl(t, "listdata").Visible, [Is].True)
        ' On this screen Button3 closes the detail.
        Click(t, "Button3")
        Assert.That(Ctl(t, "listdata").Visible, [Is].False)
        t.Close()
    End Sub

    ' 明細帳 (listok) lists each serial of a machine on its own row.
    <Test> Public Sub TotalmoneyAndTotalticketListEachSerialWithTheDetailBox()
        Exec("PCOIN", "insert into elecoins (machno,machser,machine,mach_no,qty,vdate) values ('TL1','1','Lark','TL01',2,'2013-10-10'),('TL1','2','Lark','TL02',3,'2013-10-10')")
        Exec("PCOIN", "insert into eleticket (machno,machser,machine,mach_no,qty,vdate) values ('TL1','1','Lark','TL01',4,'2013-10-10'),('TL1','2','Lark','TL02',5,'2013-10-10')")
        Dialogs.Start()
        ' Each entry holds the menu item, the form, and the quantities expected for serials 1 and
        ' 2.
        For Each s In {"Inquire06ToolStripMenuItem totalmoney 2 3", "Inquire07ToolStripMenuItem totalticket 4 5"}
            Dim w = s.Split(" "c), f = Open(w(0), w(1))
            Range(f, "2013-10-01", "2013-10-31")
            CType(Ctl(f, "listok"), CheckBox).Checked = True
            Click(f, "button1")
            ' Each serial's row shows its quantity, 0 real, a total equal to that quantity, and a
            ' machine-serial key.
            Assert.That(Rows(f, "Grid1"), [Is].EqualTo({"TL1|1|Lark|" & w(2) & "|0|" & w(2) & "|TL1-1", "TL1|2|Lark|" & w(3) & "|0|" & w(3) & "|TL1-2"}), w(1))
            f.Close()
        Next
        Dialogs.Stop()
    End Sub

    <Test> Public Sub StockPrintsTheMonthToThePdfQueue()
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,avepri,stock,talking) values ('001','201210','SKP01','Kiwi',2,5,4)")
        Dim f = Open("Report032ToolStripMenuItem", "stock")
        SetText(f, "yy", "2012", "mm", "10")
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(Prints(f, "Button4"), [Is].True, String.Join("; ", Dialogs.Seen))
        ' The printed text must carry both the code and the gift name.
        Assert.That(LastPdfText(), Does.Contain("SKP01").And.Contain("Kiwi"))
        f.Close()
    End Sub
End Class
