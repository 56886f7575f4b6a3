Imports System.Reflection

' The Keyin and System menus' screens, and the login's and main menu's own jobs.
Public Class KeyinSystemTests

    ''' <summary>
    ''' Looks the item up by name in the `mainMenu` strip of the form that `Menu()` returns. The
    ''' strip is fetched again on each call, so the result follows whichever main menu form is
    ''' current. Items on deeper menus are reached through `MenuItem`.
    ''' </summary>
    Private Shared Function Item(name As String) As ToolStripMenuItem
        Return MenuItem(CType(Ctl(Menu(), "mainMenu"), MenuStrip).Items, name)
    End Function

    ' A handler of a control the user can't reach (hidden), run as its click would.
    Private Shared Sub Handler(f As Form, name As String)
        ' The method is found by name among both public and non-public instance members. It is
        ' called with the form itself as sender and an empty `EventArgs`, so a handler that reads
        ' `sender` sees the form, not a control. A misspelt name makes `GetMethod` return
        ' `Nothing`, so `Invoke` throws instead of failing an assert. An exception inside the
        ' handler arrives wrapped in a `TargetInvocationException`.
        f.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, {f, EventArgs.Empty})
        ' Pumps the message queue so that work the handler posted, such as focus changes, redraws
        ' or deferred grid updates, has run before the test reads the form.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns one trimmed string per data row for the given column. The grid's new-row placeholder
    ''' is skipped, and a `Nothing` value becomes "". Because the placeholder is always the last
    ''' row, an index into this list is also a valid index into `g.Rows`.
    ''' </summary>
    Private Shared Function Cells(g As DataGridView, col As Integer) As List(Of String)
        ' Trimming lets fixed-width, space-padded codes from the database compare equal to the
        ' plain codes the tests seed.
        Return g.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(If(r.Cells(col).Value, "")).Trim()).ToList()
    End Function


    ' A key typed into a control, as its KeyPress handler sees it.
    Private Shared Sub Press(f As Form, ctlName As String, ch As Char)
        ' The handler is found by the convention `<control name>_KeyPress`. Unlike `Handler`, the
        ' control itself is passed as sender. Tests use `ChrW(13)` here to stand for the Enter key
        ' that confirms a field.
        f.GetType().GetMethod(ctlName & "_KeyPress", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, {Ctl(f, ctlName), New KeyPressEventArgs(ch)})
        Application.DoEvents()
    End Sub

    ' A statement on a database of the SQL Server stand-in (MariaDB intranet, intranet2).
    Private Shared Sub ExecDb(db As String, sql As String, ParamArray values() As Object)
        ' Opens a new ODBC connection to the named database on the local server for every call,
        ' and closes it when the call ends. No connection or transaction carries over from one
        ' call to the next.
        Using conn As New Odbc.OdbcConnection("Driver=MariaDB Unicode;Server=127.0.0.1;Port=3306;Database=" & db & ";User=alderix;Password=alderix")
            conn.Open()
            Using cmd As New Odbc.OdbcCommand(sql, conn)
                ' ODBC parameters are positional: each "?" in `sql` takes the next entry of
                ' `values` in order. The parameter name is ignored, so the count and order must
                ' match the placeholders.
                For Each v In values
                    cmd.Parameters.AddWithValue("?", v)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Gives -1 when the value is absent and the first match when it appears more than once.
    ''' Callers that use the result directly as a row index get an out-of-range exception for a
    ''' missing code, not an assertion failure.
    ''' </summary>
    Private Shared Function RowOf(g As DataGridView, col As Integer, value As String) As Integer
        Return Cells(g, col).IndexOf(value)
    End Function

    ''' <summary>
    ''' Evaluated once when the class is first used. The "yyyyMM" form, for example "201307", is the
    ''' month key the `statistic` table uses in its `date` column.
    ''' </summary>
    Private Shared ReadOnly ThisMonth As String = Format(Today, "yyyyMM")

    ' ---- main menu ----

    <Test> Public Sub System11PurgesDetailRowsOlderThan100Days()
        ' `old` is 101 days before today and `cut` is exactly 100 days before. The test expects
        ' `S11CUT` to survive and `S11OLD` to go, so the purge removes only rows strictly older
        ' than 100 days.
        Dim old = Format(Today.AddDays(-101), "yyyy-MM-dd"), cut = Format(Today.AddDays(-100), "yyyy-MM-dd")
        For Each t In {"subelecoins", "subrealcoins", "subeleticket", "subrealticket"}
            ' Each of the four detail tables gets both rows from one two-row insert. The two
            ' placeholders bind `old` and then `cut`.
            Exec("PCOIN", "insert into " & t & " (mach_no, qty, vdate) values ('S11OLD', 1, ?), ('S11CUT', 1, ?)", old, cut)
        Next
        ' First pass, with the prompt answered No. The only check afterwards is that the old row
        ' in `subrealticket` is still there.
        Dialogs.Start(DialogResult.No)
        Item("System11ToolStripMenuItem").PerformClick()
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("是否要刪除"))
        Assert.That(Scalar("PCOIN", "select count(*) from subrealticket where mach_no='S11OLD'"), [Is].EqualTo(1))

        ' Second pass, with Yes. The purge runs and then reports completion.
        Dialogs.Start(DialogResult.Yes)
        Item("System11ToolStripMenuItem").PerformClick()
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("完成"))
        ' Every table is checked on both sides of the 100-day boundary. Passing the table name as
        ' the assertion message shows which table failed.
        For Each t In {"subelecoins", "subrealcoins", "subeleticket", "subrealticket"}
            Assert.That(Scalar("PCOIN", "select count(*) from " & t & " where mach_no='S11OLD'"), [Is].EqualTo(0), t)
            Assert.That(Scalar("PCOIN", "select count(*) from " & t & " where mach_no='S11CUT'"), [Is].EqualTo(1), t)
        Next
    End Sub

    ''' <summary>
    ''' Besides checking that the Exit prompt can be declined, the test shows that the menu form
    ''' also stays open when closed through `Close()`.
    ''' </summary>
    <Test> Public Sub ExitAnsweredNoKeepsTheMenuAndOtherClosesAreRefused()
        Dim m = Menu()
        Dialogs.Start(DialogResult.No)
        Item("Exit01ToolStripMenuItem").PerformClick()
        Application.DoEvents()
        Dialogs.Stop()
        ' Exactly one dialog appears, the Exit prompt. Declining it shows nothing further.
        Assert.That(Dialogs.Seen, Has.Count.EqualTo(1))
        Assert.That(IsOpen("tmenu"), [Is].True)
        ' A plain `Close()` on the main menu is expected to be cancelled. The form is still open
        ' afterwards, with no dialog involved.
        m.Close()
        Application.DoEvents()
        Assert.That(IsOpen("tmenu"), [Is].True)
    End Sub


    ' ---- Keyin ----

    <Test> Public Sub MoneyKeysInRevenueAndDeletesIt()
        ' A machine row for branch 001 gives the code lookup something to find.
        Exec("WINGIFT", "insert into machine (logbrano, machno, machine) values ('001', 'MNY01', 'Claw')")
        Dim f = Open("Keyin01ToolStripMenuItem", "money")
        ' The entry sequence used throughout: `Button1`, then a machine code confirmed with Enter,
        ' then an amount saved with `Button6`.
        Click(f, "Button1")
        Dialogs.Start()
        ' An unknown code confirmed with Enter must produce exactly one message, and must not fill
        ' the machine fields.
        Ctl(f, "machno").Text = "NOPE9"
        Press(f, "machno", ChrW(13))
        Assert.That(Dialogs.Seen, Has.Count.EqualTo(1))
        Ctl(f, "machno").Text = "MNY01"
        Press(f, "machno", ChrW(13))
        ' The name comes from the `machine` table row seeded above.
        Assert.That(Ctl(f, "machine").Text, [Is].EqualTo("Claw"))
        Ctl(f, "qty").Text = "250"
        Click(f, "Button6")
        ' One save of 250 writes a `money` row and also adds 250 to this month's `statistic` row
        ' for the machine.
        Assert.That(Scalar("WINGIFT", "select sum(money) from money where machno='MNY01' and logbrano='001'"), [Is].EqualTo(250))
        Assert.That(Scalar("WINGIFT", "select money from statistic where machno='MNY01' and date=?", ThisMonth), [Is].EqualTo(250))
        ' The new entry is listed first. Column 1 of the grid holds the machine code.
        Assert.That(Cells(Grid(f), 1)(0), [Is].EqualTo("MNY01"))

        ' Deleting after Yes removes the `money` row. The test expects this month's `statistic`
        ' money to drop back to 0, not the row to vanish, so the delete subtracts the amount.
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select count(*) from money where machno='MNY01'"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select money from statistic where machno='MNY01' and date=?", ThisMonth), [Is].EqualTo(0))
        f.Close()
    End Sub

    ' money: the row moved to by the arrow keys after a click is the one deleted.
    <Test> Public Sub MoneyDeletesTheRowMovedToAfterAClick()
        ' Two entries on the same day with different `vtime` values, so the grid has two
        ' distinguishable rows.
        Dim day = Format(Today, "yyyy-MM-dd")
        Exec("WINGIFT", "insert into money (logbrano, machno, machine, date, money, vtime) values ('001', 'MND01', 'Aa', ?, 5, ?), ('001', 'MND02', 'Bb', ?, 6, ?)", day, day & " 10:00:00", day, day & " 11:00:00")
        Dim f = Open("Keyin01ToolStripMenuItem", "money")
        Dim g = Grid(f)
        ' Clicking `MND01` loads its fields. Moving the current cell to `MND02` without a click,
        ' as the arrow keys do, then decides which row is deleted.
        g.CurrentCell = g.Rows(RowOf(g, 1, "MND01")).Cells(0)
        Raise(g, "OnClick", EventArgs.Empty)
        g.CurrentCell = g.Rows(RowOf(g, 1, "MND02")).Cells(0)
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        Dialogs.Stop()
        ' Only `MND01` remains, so the delete used the grid's current row, not the row whose
        ' fields were loaded by the click.
        Assert.That(Scalar("WINGIFT", "select group_concat(machno) from money where machno like 'MND%'"), [Is].EqualTo("MND01"))
        Assert.That(RowOf(g, 1, "MND01"), [Is].GreaterThanOrEqualTo(0))
        f.Close()
    End Sub

    <Test> Public Sub MoneyDownloadsErpRevenueAndImportsTheMonth()
        ' Two ERP lines for machine `ERP01`, kind A: 3 × 10 + 2 × 10 = 50, the figure the download
        ' is expected to total.
        ExecDb("intranet2", "insert into be1 (pl1no, bh1lst, bb1no, fe1no, be1qty, be1price) values ('001', '060401', 'ERP01', 'A', 3, 10), ('001', '060402', 'ERP01', 'A', 2, 10)")
        ' A local machine row with kind `KindA`. The imported revenue row takes its `kind` from
        ' here.
        Exec("WINGIFT", "insert into machine (logbrano, machno, machine, kindno, kind) values ('001', 'ERP01', 'Erp', 'A', 'KindA')")
        Dim f = Open("Keyin01ToolStripMenuItem", "money")
        Click(f, "Button3")
        ' Year and month fields select April 2017 for both the download and the import.
        Ctl(f, "EYY").Text = "2017"
        Ctl(f, "EMM").Text = "04"
        Dialogs.Start()
        Click(f, "Button9")
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載完成"))
        ' The download stores the month's total in `bmoney` under the "yyyyMM" key, and lists it
        ' in `GRID2`.
        Assert.That(Scalar("WINGIFT", "select money from bmoney where machno='ERP01' and date='201704'"), [Is].EqualTo(50))
        Assert.That(Cells(Grid(f, "GRID2"), 1), Has.Member("ERP01"))
        ' The import turns the downloaded month into a `money` row dated the last day of that
        ' month, carrying the machine's kind.
        Click(f, "Button10")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("匯入完成"))
        Assert.That(Scalar("WINGIFT", "select money from money where machno='ERP01' and date='2017-04-30' and kind='KindA'"), [Is].EqualTo(50))
        Assert.That(Cells(Grid(f), 1), Has.Member("ERP01"))
        f.Close()
    End Sub

    ''' <summary>
    ''' With the year left blank, both the ERP download (`Button9`) and the electronic coin import
    ''' (`Button11`) are expected to do nothing. `GRID2` stays empty.
    ''' </summary>
    <Test> Public Sub MoneyDownloadAndCoinImportSkipABlankYear()
        Dim f = Open("Keyin01ToolStripMenuItem", "money")
        Click(f, "Button3")
        Ctl(f, "EYY").Text = ""
        Click(f, "Button9")
        Click(f, "Button11")
        Assert.That(Cells(Grid(f, "GRID2"), 1), [Is].Empty)
        f.Close()
    End Sub

    <Test> Public Sub MoneyComputesRevenueFromElectronicCoins()
        ' Two days of electronic coin counts for one machine: `qty` 5 and 4, `lastbonus` 1 and 0.
        Exec("PCOIN", "insert into elecoins (vdate, machno, machser, machine, qty, lastbonus) values ('2016-02-10', 'ELE01', '1', 'Ele', 5, 1), ('2016-02-11', 'ELE01', '1', 'Ele', 4, 0)")
        Dim f = Open("Keyin01ToolStripMenuItem", "money")
        Click(f, "Button3")
        Ctl(f, "EYY").Text = "2016"
        Ctl(f, "EMM").Text = "02"
        Click(f, "Button11")
        Dim g = Grid(f, "GRID2")
        Dim r = RowOf(g, 1, "ELE01")
        Assert.That(r, [Is].GreaterThanOrEqualTo(0))
        ' 10 is the two `qty` values (5 + 4) plus the single `lastbonus` of 1.
        Assert.That(CDbl(g.Rows(r).Cells(3).Value), [Is].EqualTo(10))
        ' The row is dated the month's last day. February 2016 is a leap-year month, so that is
        ' the 29th, not the 28th.
        Assert.That(CStr(g.Rows(r).Cells(0).Value), [Is].EqualTo("2016-02-29"))
        f.Close()
    End Sub

    <Test> Public Sub MoneySearchListsTheMonthAsked()
        ' One row in March 2011 and one in April 2011. Only the first may match the search.
        Exec("WINGIFT", "insert into money (logbrano, machno, machine, date, money) values ('001', 'SRC01', 'Src', '2011-03-04', 12), ('001', 'SRC02', 'Src', '2011-04-04', 13)")
        Dim f = Open("Keyin01ToolStripMenuItem", "money")
        ' Supplies "2011-03" as the answer to the input prompt that `Button4` raises.
        AnswerInput("2011-03")
        Click(f, "Button4")
        Assert.That(Cells(Grid(f), 1), [Is].EqualTo({"SRC01"}))
        ' After a search, the entry fields show the first listed row.
        Assert.That(Ctl(f, "machno").Text, [Is].EqualTo("SRC01"))
        f.Close()
    End Sub

    ''' <summary>
    ''' Makes sure exactly one `TICKET` row exists for branch 001 (insert only if missing), then
    ''' sets both `talking` and `stock` to `qty`. Calling it more than once gives the same state.
    ''' </summary>
    Private Shared Sub SeedTickets(qty As Integer)
        Exec("WINGIFT", "insert into tmat (giftno, logbrano) select 'TICKET', '001' from dual where not exists (select 1 from tmat where giftno='TICKET' and logbrano='001')")
        Exec("WINGIFT", "update tmat set talking=?, stock=? where giftno='TICKET' and logbrano='001'", qty, qty)
    End Sub

    <Test> Public Sub TickoutRefillsAMachineChecksStockAndMonthAndDeletes()
        Exec("WINGIFT", "insert into machine (logbrano, machno, machine) values ('001', 'TCK01', 'Pusher')")
        ' `TCK02`'s `vtime` is set far in the past so that the refill saved later lists ahead of
        ' it, at row 0.
        Exec("WINGIFT", "insert into tickout (logbrano, machno, machine, date, ticket, vtime) values ('001', 'TCK02', 'Other', ?, 7, '2000-01-01 00:00:00')", Format(Today, "yyyy-MM-dd"))
        SeedTickets(100)
        Dim f = Open("Keyin02ToolStripMenuItem", "tickout")
        Click(f, "Button1")
        Ctl(f, "machno").Text = "TCK01"
        Press(f, "machno", ChrW(13))
        ' The remaining-tickets field shows the seeded `talking` of 100.
        Assert.That(Ctl(f, "reqty").Text, [Is].EqualTo("100"))
        Dialogs.Start()
        Ctl(f, "edate").Text = Format(Today, "yyyy-MM-dd")
        ' Three refused saves follow: 101 is more than the 100 in stock, -5 is negative, and a
        ' date in last month is outside the current month. Together they show two messages and
        ' write no row.
        Ctl(f, "qty").Text = "101"
        Click(f, "Button6")
        Ctl(f, "qty").Text = "-5"
        Click(f, "Button6")
        Ctl(f, "edate").Text = Format(Today.AddMonths(-1), "yyyy-MM-dd")
        Ctl(f, "qty").Text = "40"
        Click(f, "Button6")
        Assert.That(Dialogs.Seen, Has.Count.EqualTo(2))
        Assert.That(Scalar("WINGIFT", "select count(*) from tickout where machno='TCK01'"), [Is].EqualTo(0))

        ' With today's date restored, the `qty` of 40 left from the last attempt is saved.
        Ctl(f, "edate").Text = Format(Today, "yyyy-MM-dd")
        Click(f, "Button6")
        Assert.That(Scalar("WINGIFT", "select ticket from tickout where machno='TCK01'"), [Is].EqualTo(40))
        Assert.That(Scalar("WINGIFT", "select ticket from statistic where machno='TCK01' and date=?", ThisMonth), [Is].EqualTo(40))
        ' Ticket stock on hand drops from 100 to 100 − 40 = 60.
        Assert.That(Scalar("WINGIFT", "select talking from tmat where giftno='TICKET' and logbrano='001'"), [Is].EqualTo(60))

        ' The fields show the other refill (clicked), then the arrow keys move back to the new one.
        Dim g = Grid(f)
        ' Clicking `TCK02` loads its fields. Moving to row 0, the new `TCK01` refill, without a
        ' click decides the deletion.
        g.CurrentCell = g.Rows(RowOf(g, 1, "TCK02")).Cells(0)
        Raise(g, "OnClick", EventArgs.Empty)
        g.CurrentCell = g.Rows(0).Cells(0)
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select count(*) from tickout where machno='TCK01'"), [Is].EqualTo(0))
        ' Deleting the refill returns its 40 tickets: 60 + 40 = 100.
        Assert.That(Scalar("WINGIFT", "select talking from tmat where giftno='TICKET' and logbrano='001'"), [Is].EqualTo(100))
        f.Close()
    End Sub

    <Test> Public Sub RemainderEditsTicketsSavedOnlyInTheTicketMonth()
        SeedTickets(0)
        ' `prestk` of 500 is the opening stock that `stock` is derived from below.
        Exec("WINGIFT", "update tmat set prestk=500 where giftno='TICKET' and logbrano='001'")
        ' `RMD01` falls in this month and `RMD02` in January 2014, so the two rows test editing
        ' inside and outside the ticket month.
        Exec("WINGIFT", "insert into statistic (logbrano, machno, machine, date, ticket) values ('001', 'RMD01', 'Rm', ?, 50), ('001', 'RMD02', 'Rm2', '201401', 9)", ThisMonth)
        Dim f = Open("Keyin03ToolStripMenuItem", "remainder")
        Dim g = Grid(f)
        Dim r = RowOf(g, 1, "RMD01")
        Assert.That(r, [Is].GreaterThanOrEqualTo(0))
        ' Column 6 is the ticket-save cell. A double-click there opens the inline `TextBox1`
        ' editor.
        g.CurrentCell = g.Rows(r).Cells(6)
        Handler(f, "Grid1_DoubleClick")
        Ctl(f, "TextBox1").Text = "8"
        ' Enter writes the typed value to `ticksave` and recomputes the ticket totals in `tmat`.
        Press(f, "TextBox1", ChrW(13))
        Assert.That(Scalar("WINGIFT", "select ticksave from statistic where machno='RMD01'"), [Is].EqualTo(8))
        ' `beuse` is the month's sum of `ticket − ticksave` for branch 001. With `RMD01` alone
        ' that is 50 − 8 = 42, leaving `stock` at 500 − 42 = 458.
        Dim used = CInt(Scalar("WINGIFT", "select sum(ticket-ticksave) from statistic where date=? and logbrano='001'", ThisMonth))
        Assert.That(Scalar("WINGIFT", "select beuse from tmat where giftno='TICKET' and logbrano='001'"), [Is].EqualTo(used))
        Assert.That(Scalar("WINGIFT", "select stock from tmat where giftno='TICKET' and logbrano='001'"), [Is].EqualTo(500 - used))

        ' `Button1` reloads the grid for January 2014, so `g` now lists that month.
        Ctl(f, "yy").Text = "2014"
        Ctl(f, "mm").Text = "1"
        Click(f, "Button1")
        r = RowOf(g, 1, "RMD02")
        Assert.That(r, [Is].GreaterThanOrEqualTo(0))
        g.CurrentCell = g.Rows(r).Cells(6)
        Dialogs.Start()
        ' Editing the ticket save of a past month is refused with one message, and the editor
        ' stays hidden.
        Handler(f, "Grid1_DoubleClick")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Count.EqualTo(1))
        Assert.That(Ctl(f, "TextBox1").Visible, [Is].False)
        f.Close()
    End Sub

    <Test> Public Sub BalanceBuildsTheMonthlyStatisticFromRevenueAndRefills()
        ' The machine row supplies the kind, `A`, that the monthly statistic copies.
        Exec("WINGIFT", "insert into machine (logbrano, machno, machine, kindno, kind, qty) values ('001', 'BAL01', 'Bal', 'A', 'KindA', 2)")
        ' Revenue for July 2013: 120 + 30 = 150.
        Exec("WINGIFT", "insert into money (logbrano, machno, machine, date, money) values ('001', 'BAL01', 'Bal', '2013-07-05', 120), ('001', 'BAL01', 'Bal', '2013-07-09', 30)")
        Exec("WINGIFT", "insert into tickout (logbrano, machno, machine, date, ticket) values ('001', 'BAL01', 'Bal', '2013-07-06', 30)")
        Exec("WINGIFT", "insert into kind (kindno, kind) values ('A', 'KindA')")
        ' Cards paid out here and at branch 003, saved by paybox with the month as "yyyy-MM".
        Exec("WINGIFT", "insert into icpaybox (ban, brano, date, logbrano, cost, ticket, bonus, coin) values ('*', '003', '2013-07', '001', 8, 6, 4, 0), ('*', '001', '2013-07', '001', 5, 5, 2, 0)")
        ' Run twice for the same month: each run cleans the month first, so the second gives the same figures.
        For run = 1 To 2
            Dim f = Open("Keyin04ToolStripMenuItem", "balance")
            Ctl(f, "yy").Text = "2013"
            Ctl(f, "mm").Text = "7"
            Dialogs.Start()
            ' `Button1` builds the month chosen in `yy`/`mm`. `mm` is given as "7", and the stored
            ' key is "201307".
            Click(f, "Button1")
            Dialogs.Stop()
            Assert.That(Scalar("WINGIFT", "select money from statistic where machno='BAL01' and date='201307'"), [Is].EqualTo(150))
            Assert.That(Scalar("WINGIFT", "select ticket from statistic where machno='BAL01' and date='201307'"), [Is].EqualTo(30))
            Assert.That(Scalar("WINGIFT", "select kindno from statistic where machno='BAL01' and date='201307'"), [Is].EqualTo("A"))
            Assert.That(Scalar("WINGIFT", "select count(*) from balance where date='201307' and logbrano='001'"), [Is].EqualTo(1))
            ' `tick` is 5, from the branch 001 paybox row. `btick` and `bbonus` are 6 and 4, from
            ' the branch 003 row. The `cost` values are not asserted.
            Assert.That(Scalar("WINGIFT", "select concat(tick,'/',btick,'/',bbonus) from totalrate where date='2013/07' and kindno='A' and logbrano='001'"), [Is].EqualTo("5/6/4"), "run " & run)
            f.Close()
        Next
    End Sub

    <Test> Public Sub KeyincreditAddsAMachineEditsItsPointsAndRefusesADuplicate()
        ' Two serials of one machine code, each with its own `mach_no`. Adding the machine is
        ' expected to create one count row per serial.
        Exec("PCOIN", "insert into machcurr (machno, machser, machine, mach_no) values ('KIC01', '1', 'Kc', 'KM1'), ('KIC01', '2', 'Kc', 'KM2')")
        Dim f = Open("Keyin06ToolStripMenuItem", "keyincredit")
        ' The date fields set the count date to 2015-06-10, which is stored in `vdate`.
        Ctl(f, "byy").Text = "2015" : Ctl(f, "bmm").Text = "06" : Ctl(f, "bdd").Text = "10"
        AnswerInput("KIC01")
        Click(f, "Button2")
        ' Both serials get a row, marked with `ban` '*'.
        Assert.That(Scalar("PCOIN", "select count(*) from elecoins where machno='KIC01' and vdate='2015-06-10' and ban='*'"), [Is].EqualTo(2))
        Dim g = Grid(f)
        ' Column 4 holds `mach_no` and column 5 the points that are double-clicked for editing.
        g.CurrentCell = g.Rows(RowOf(g, 4, "KM2")).Cells(5)
        Handler(f, "Grid1_DoubleClick")
        Ctl(f, "TextBox1").Text = "12"
        Press(f, "TextBox1", ChrW(13))
        Assert.That(Scalar("PCOIN", "select qty from elecoins where mach_no='KM2'"), [Is].EqualTo(12))

        Click(f, "Button1")
        ' After `Button1` the list holds only `KM2`, the row just edited.
        Assert.That(Cells(g, 4), [Is].EqualTo({"KM2"}))
        Dialogs.Start()
        AnswerInput("KIC01")
        ' Adding the same machine again is refused with the duplicate-machine message.
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("機台重複"))
        f.Close()
    End Sub

    ' A count imported from the box opening (mark '*') listed on opening can't be edited.
    <Test> Public Sub KeyincreditRefusesToEditAnImportedCountListedOnOpening()
        ' Makes sure the main menu exists before the form is opened.
        Menu()
        ' A count row dated the first of this month and marked '*' in `mark`, so the form lists it
        ' on opening.
        Exec("PCOIN", "insert into elecoins (machno, machser, machine, mach_no, qty, vdate, ban, mark) values ('KIC02', '1', 'Kc', 'KMI1', 5, ?, '*', '*')", Format(Today, "yyyy-MM") & "-01")
        Dim f = Open("Keyin06ToolStripMenuItem", "keyincredit")
        Dim g = Grid(f)
        g.CurrentCell = g.Rows(RowOf(g, 4, "KMI1")).Cells(5)
        Dialogs.Start()
        Handler(f, "Grid1_DoubleClick")
        Dialogs.Stop()
        ' The double-click is refused with a message, and the editor is not shown.
        Assert.That(Dialogs.Seen, Has.Some.Contains("已匯入開箱無法修改"))
        Assert.That(Ctl(f, "TextBox1").Visible, [Is].False)
        f.Close()
    End Sub


    ''' <summary>
    ''' Returns the first column of the first row, from its own connection to the named database.
    ''' Tests use it for the intranet databases.
    ''' </summary>
    Private Shared Function ScalarDb(db As String, sql As String) As Object
        Using conn As New Odbc.OdbcConnection("Driver=MariaDB Unicode;Server=127.0.0.1;Port=3306;Database=" & db & ";User=alderix;Password=alderix")
            conn.Open()
            Return New Odbc.OdbcCommand(sql, conn).ExecuteScalar()
        End Using
    End Function

    <Test> Public Sub UploadrateComputesPayoutRatesAndUploadsThemToErp()
        ' `truepri` of 0.5 and `truegift` of 2 for May 2012 are the prices used in the rate worked
        ' in the test.
        Exec("WINGIFT", "insert into balance (logbrano, date, truepri, truegift) values ('001', '201205', 0.5, 2)")
        Exec("WINGIFT", "insert into statistic (logbrano, machno, machine, date, money, giftcost, ticket, ticksave, bonus, coin) values ('001', 'UPR01', 'Up', '201205', 200, 20, 100, 20, 5, 5)")
        ' `be1` and `be3` rows keyed by branch, month and machine give the upload existing rows
        ' whose `rate` it fills.
        ExecDb("intranet2", "insert into be1 (pl1no, bh1ym2, bb1no, fe1no) values ('001', '201205', 'UPR01', 'A')")
        ExecDb("intranet2", "insert into be3 (pl1no, bh1ym2, bb1no, fe1no) values ('001', '201205', 'UPR01', 'A')")
        Dim f = Open("Keyin05ToolStripMenuItem", "uploadrate")
        Ctl(f, "yy").Text = "2012"
        Ctl(f, "mm").Text = "5"
        Click(f, "Button1")
        ' 100 * (giftcost 20 + (100 - 20) tickets * 0.5 + (5 + 5) bonus * 2) / money 200
        Assert.That(Scalar("WINGIFT", "select rate from statistic where machno='UPR01'"), [Is].EqualTo(40))
        Dim g = Grid(f)
        ' The grid shows the same rate in column 10.
        Assert.That(CDbl(g.Rows(RowOf(g, 1, "UPR01")).Cells(10).Value), [Is].EqualTo(40))
        Dialogs.Start()
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("完成作業"))
        ' `Button2` writes the rate into both intranet tables.
        Assert.That(ScalarDb("intranet2", "select rate from be1 where bb1no='UPR01'"), [Is].EqualTo(40))
        Assert.That(ScalarDb("intranet2", "select rate from be3 where bb1no='UPR01'"), [Is].EqualTo(40))
        f.Close()
    End Sub

    <Test> Public Sub NewmachDownloadsNewMachinesAndCountsAWeeksPoints()
        ' `bb1id2` of '7' is the serial the later electronic coin row uses. `bd1m5` is expected in
        ' column 14 of `Grid2`.
        ExecDb("intranet2", "insert into bd1 (pl1no, bb1yyyy, bb1id, bb1id2, bb1no, fe1no, be1price, bd2wflag, bd1m5) values ('001', '2019', 'X1', '7', 'NWM01', 'A', 10, 'Y', 'M5')")
        ExecDb("intranet", "insert into bb1 (bb1no, bb1name, bb1eng) values ('NWM01', 'NewMach', 'New')")
        ExecDb("intranet", "insert into bd2 (bb1no, bd2hnum, su1name1) values ('NWM01', 3, 'Supp')")
        Dim f = Open("Keyin07ToolStripMenuItem", "newmach")
        Dialogs.Start()
        Ctl(f, "yy").Text = "2019" : Ctl(f, "mm").Text = "06"
        ' Besides downloading, `Button2` is expected to move the month field back one, from 06 to
        ' 05.
        Click(f, "Button2")
        Assert.That(Ctl(f, "mm").Text, [Is].EqualTo("05"))
        Dim g2 = Grid(f, "Grid2")
        Dim r = RowOf(g2, 1, "NWM01")
        Assert.That(r, [Is].GreaterThanOrEqualTo(0))
        ' The machine name is looked up from `bb1` by machine code.
        Assert.That(CStr(g2.Rows(r).Cells(3).Value), [Is].EqualTo("NewMach"))
        Assert.That(CStr(g2.Rows(r).Cells(14).Value), [Is].EqualTo("M5"))
        Dim g1 = Grid(f)
        g1.CurrentCell = g1.Rows(0).Cells(0)
        ' Choosing a week in `Grid1` fills `begdate` with that week's start, which is used to date
        ' the seeded count.
        Handler(f, "Grid1_Click")
        Dim beg = Ctl(f, "begdate").Text
        Assert.That(beg, Does.StartWith("2019-"))
        Exec("PCOIN", "insert into elecoins (vdate, machno, machser, qty, lastbonus) values (?, 'NWM01', '7', 6, 1)", beg)
        Ctl(f, "yy").Text = "2017" : Ctl(f, "mm").Text = "03"
        ' A month outside the downloaded year is refused with the date-format message.
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("日期格式有誤"))
        Ctl(f, "yy").Text = "2019" : Ctl(f, "mm").Text = "05"
        Click(f, "Button1")
        Dialogs.Stop()
        ' 7 is the seeded `qty` of 6 plus `lastbonus` of 1, counted into column 13 for the chosen
        ' week.
        Assert.That(CDbl(g2.Rows(r).Cells(13).Value), [Is].EqualTo(7))
        f.Close()
    End Sub

    ' newmach: a count over a month with no machines leaves the week list usable.
    <Test> Public Sub NewmachCountWithNoMachinesKeepsTheWeeksUsable()
        Dim f = Open("Keyin07ToolStripMenuItem", "newmach")
        Dialogs.Start()
        ' A month with no machines. `Button2` still fills the week list, so row 0 exists.
        Ctl(f, "yy").Text = "2031" : Ctl(f, "mm").Text = "03"
        Click(f, "Button2")
        Dim g1 = Grid(f)
        g1.CurrentCell = g1.Rows(0).Cells(0)
        Handler(f, "Grid1_Click")
        ' Counting with nothing to count must not leave `Grid1` disabled.
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(g1.Enabled, [Is].True)
        f.Close()
    End Sub

    ' ---- System ----

    <Test> Public Sub CleangiftDeletesOnlyIdleGiftsAfterAYes()
        ' `CLG01` has no stock. `CLG02` gets stock 5 on the next line and must be kept.
        Exec("WINGIFT", "insert into mgift (logbrano, giftno, gift) values ('001', 'CLG01', 'Idle'), ('001', 'CLG02', 'Kept')")
        Exec("WINGIFT", "update mgift set stock=5 where giftno='CLG02'")
        Exec("WINGIFT", "insert into fgift (logbrano, giftno, booth) values ('001', 'CLG03', 'B1')")
        ' `vmachine` rows: `CLG01` with `talking` 0 must go, while `CLG04` with `talking` 3 and
        ' `CLG05` with `comeback` 2 must stay.
        Exec("WINGIFT", "insert into vmachine (logbrano, giftno, machno, talking) values ('001', 'CLG01', 'V1', 0), ('001', 'CLG04', 'V2', 3)")
        Exec("WINGIFT", "insert into vmachine (logbrano, giftno, machno, comeback) values ('001', 'CLG05', 'V5', 2)")
        Dim f = Open("System12ToolStripMenuItem1", "cleangift")
        ' Declining leaves the idle gift in place.
        Dialogs.Start(DialogResult.No)
        Click(f, "Button1")
        Assert.That(Scalar("WINGIFT", "select count(*) from mgift where giftno='CLG01'"), [Is].EqualTo(1))
        ' A new form is opened for the Yes run.
        f = Open("System12ToolStripMenuItem1", "cleangift")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("完成清除"))
        Assert.That(Scalar("WINGIFT", "select count(*) from mgift where giftno in ('CLG01')"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select count(*) from mgift where giftno='CLG02'"), [Is].EqualTo(1))
        ' The `fgift` row is removed on this run as well.
        Assert.That(Scalar("WINGIFT", "select count(*) from fgift where giftno='CLG03'"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select count(*) from vmachine where giftno='CLG01'"), [Is].EqualTo(0))
        Assert.That(Scalar("WINGIFT", "select count(*) from vmachine where giftno='CLG04'"), [Is].EqualTo(1))
        Assert.That(Scalar("WINGIFT", "select count(*) from vmachine where giftno='CLG05'"), [Is].EqualTo(1))
        f.Close()
    End Sub

    <Test> Public Sub SetatmAddsEditsAndDeletesACashier()
        Dim f = Open("System09ToolStripMenuItem", "setatm")
        Dim g = Grid(f)
        ' `Button3` starts a new entry and `Button4` saves it. The save prompt is answered Yes.
        ' The blank `stock` field must not stop the save.
        Click(f, "Button3")
        Ctl(f, "machno").Text = "ATM91" : Ctl(f, "machine").Text = "Cash" : Ctl(f, "ip").Text = "127.0.0.1" : Ctl(f, "stock").Text = ""
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button4")
        Assert.That(Scalar("WINGIFT", "select atmip from atmip where machno='ATM91'"), [Is].EqualTo("127.0.0.1"))
        ' Adding `ATM91` a second time. Across both attempts three dialogs appear, and only one
        ' `atmip` row exists.
        Click(f, "Button3")
        Ctl(f, "machno").Text = "ATM91"
        Click(f, "Button4")
        Assert.That(Dialogs.Seen, Has.Count.EqualTo(3))
        Assert.That(Scalar("WINGIFT", "select count(*) from atmip where machno='ATM91'"), [Is].EqualTo(1))
        Click(f, "Button5")

        Dim r = RowOf(g, 0, "ATM91")
        ' Column 3 holds the cashier's IP, which is edited inline through `exdata`.
        g.CurrentCell = g.Rows(r).Cells(3)
        Handler(f, "Grid1_DoubleClick")
        ' Before `Button1` the double-click does not open the editor. After it, the same
        ' double-click does.
        Assert.That(Ctl(f, "exdata").Visible, [Is].False)
        Click(f, "Button1")
        Handler(f, "Grid1_DoubleClick")
        Ctl(f, "exdata").Text = "127.0.0.2"
        ' Enter writes the edited IP back to `atmip`.
        Press(f, "exdata", ChrW(13))
        Assert.That(Scalar("WINGIFT", "select atmip from atmip where machno='ATM91'"), [Is].EqualTo("127.0.0.2"))

        g.CurrentCell = g.Rows(r).Cells(0)
        ' `Button2` deletes the current row. Dialogs are still answered Yes, and the row leaves
        ' both the table and the grid.
        Click(f, "Button2")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select count(*) from atmip where machno='ATM91'"), [Is].EqualTo(0))
        Assert.That(RowOf(g, 0, "ATM91"), [Is].EqualTo(-1))
        f.Close()
    End Sub

    <Test> Public Sub UpdateantUploadsMemberCardsToTheCentralHost()
        ' One card with both `member_no` and `memberno` filled, so the upload payload can be
        ' checked for each.
        Exec("PCOIN", "insert into cardno (card_no, member_no, memberno, cardkind, lastbrano, ban, issuedate, lastdate, storeno, cardno, amount) " &
             "values ('UPA01', 'UPMB1', 'UPM01', 'C', '001', '', '2020-01-01', '2020-01-02', 1, 5, 100)")
        Dim f = Open("System12ToolStripMenuItem", "updateant")
        Dialogs.Start()
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("上傳完成"))
        ' The upload stamps `uptime` with the current time, so the date part is today.
        Assert.That(CStr(Scalar("PCOIN", "select uptime from cardno where card_no='UPA01'")), Does.StartWith(Format(Today, "yyyy-MM-dd")))
        ' The payload is read from `data.json`, which the test checks for both member identifiers.
        Assert.That(IO.File.ReadAllText("/tmp/alderix/server/data.json"), Does.Contain("UPM01").And.Contain("UPMB1"))
    End Sub

    ' Loads a backupdata dump, a statement a line ("#" lines are notes), into a scratch database as a
    ' restore would; a statement the server refuses fails the test. Returns the tables it made.
    Private Shared Function LoadDump(file As String) As String()
        ' The scratch database is created through the pcoin connection, because `bkload` itself
        ' does not yet exist to connect to.
        ExecDb("pcoin", "create database bkload")
        Try
            ' Each remaining line is run as one statement on `bkload`. The line is the assertion
            ' message, so a failure names the statement.
            For Each line In IO.File.ReadAllLines(file).Where(Function(l) l <> "" AndAlso Not l.StartsWith("#"))
                Assert.DoesNotThrow(Sub() ExecDb("bkload", line), line)
            Next
            ' Table names come from `information_schema`, joined by `group_concat` and split on
            ' commas.
            Return CStr(Scalar("PCOIN", "select group_concat(table_name) from information_schema.tables where table_schema='bkload'")).Split(","c)
        Finally
            ' Dropped even when an assertion fails, so the next call can create `bkload` again.
            ExecDb("pcoin", "drop database bkload")
        End Try
    End Function

    <Test> Public Sub BackupdataDumpsWingiftAndSupervisorDumpsVipcard()
        Exec("WINGIFT", "insert into logstore (brano, branch) values ('BK9', 'Backup9')")
        Dim f = Open("System05ToolStripMenuItem", "backupdata")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("備份完成"))
        ' The file name is branch 001, today's date in "yyyy-MM-dd" form, then "wingift.sql", in
        ' the `backup` folder under the start-up path.
        Dim file = IO.Path.Combine(Application.StartupPath, "backup", "001" & Format(Today, "yyyy-MM-dd") & "wingift.sql")
        Assert.That(IO.File.ReadAllText(file), Does.Contain("create table logstore (").And.Contain("'BK9','Backup9'").Or.Contain("Backup9"))
        Assert.That(LoadDump(file), Has.Member("promoset").And.Member("logstore"))

        ' `Button3` is visible for this user and dumps the vipcard data to its own file.
        Assert.That(Ctl(f, "Button3").Visible, [Is].True)
        Click(f, "Button3")
        Dialogs.Stop()
        Dim vip = IO.Path.Combine(Application.StartupPath, "backup", "vipcard" & Format(Today, "yyyy-MM-dd") & "wingift.sql")
        Assert.That(IO.File.ReadAllText(vip), Does.Contain("create table branch ("))
        Assert.That(LoadDump(vip), Has.Member("cardno").And.Member("member"))
        f.Close()
    End Sub

    ' backupdata: a table with a primary key, a unique key and an auto_increment column dumps to lines a restore takes.
    <Test> Public Sub BackupdataDumpOfAKeyedTableLoadsBack()
        ' A primary key, a unique key and an `auto_increment` column in one table, to check that
        ' the dump's `create table` line for such a table loads.
        Exec("WINGIFT", "create table bkkey (id int not null auto_increment primary key, code varchar(20) not null default '', unique key code (code))")
        Try
            Exec("WINGIFT", "insert into bkkey (code) values ('K1')")
            Dim f = Open("System05ToolStripMenuItem", "backupdata")
            Dialogs.Start(DialogResult.Yes)
            Click(f, "Button1")
            Dialogs.Stop()
            Dim file = IO.Path.Combine(Application.StartupPath, "backup", "001" & Format(Today, "yyyy-MM-dd") & "wingift.sql")
            Assert.That(LoadDump(file), Has.Member("bkkey"))
            f.Close()
        Finally
            ' Dropped so that later dumps of wingift do not include this table.
            Exec("WINGIFT", "drop table bkkey")
        End Try
    End Sub

    <Test> Public Sub ResetfileRebuildsIndexesForASupervisor()
        ' A two-column index that the reset is expected to list and rebuild.
        Exec("WINGIFT", "create index t_sys_idx on logstore (brano, branch)")
        Exec("WINGIFT", "create table rskey (id int not null auto_increment primary key, code varchar(20) not null default '', unique key code (code))")
        Dim f = Open("System06ToolStripMenuItem", "resetfile")
        Dim list = CType(Ctl(f, "ListBox1"), ListBox)
        Dialogs.Start(DialogResult.Yes)
        Assert.That(Ctl(f, "Button3").Enabled, [Is].True)
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, Has.Some.Contains("RESET完成"))
        ' The listed statement has no space after the comma, as the reset writes it.
        Assert.That(list.Items.Cast(Of Object).Select(Function(o) CStr(o)), Has.Member("create index t_sys_idx on logstore (brano,branch)"))
        ' `information_schema.statistics` has one row per index column, so the rebuilt two-column
        ' index gives 2.
        Assert.That(Scalar("WINGIFT", "select count(*) from information_schema.statistics where table_schema='wingift' and index_name='t_sys_idx'"), [Is].EqualTo(2))
        ' Both keys of `rskey` survive the reset as unique indexes, `non_unique` 0, under their
        ' original names.
        Assert.That(Scalar("WINGIFT", "select group_concat(index_name,non_unique order by index_name) from information_schema.statistics where table_schema='wingift' and table_name='rskey'"), [Is].EqualTo("code0,PRIMARY0"))
        Exec("WINGIFT", "drop table rskey")
        f.Close()
    End Sub


    <Test> Public Sub SetpromoDownloadsStorePromotionsAndEditsOne()
        ' Three store slots, A to C, under `ban` 'P', all holding 'OLD' before the download.
        For Each it In {"A", "B", "C"}
            Exec("WINGIFT", "insert into promoset (ban, itemno, promono) values ('P', ?, 'OLD')", it)
        Next
        ' A promotion of `ban` 'B' with a period. It is edited in the second half of the test.
        Exec("WINGIFT", "insert into promoset (ban, itemno, promono, promoname, peridok, begdate, enddate) values ('B', 'Z9', 'BZ9', 'Before', 1, '2020-01-01', '2099-12-31')")
        ' 3001 and 5077 are for every branch (`allbranch` '0'). 5078 and 5079 are limited to the
        ' branches listed in `branopromo`.
        Exec("VIPCARD", "insert into promoset (promono, promoname, pointqty, break, peridok, begdate, enddate, allbranch) values " &
             "(3001, 'Gift3001', 100, 1, '1', '2020-01-01', '2099-12-31', '0'), (5077, 'Sp77', 20, 1, '1', '2020-01-01', '2099-12-31', '0'), " &
             "(5078, 'Sp78', 30, 1, '1', '2020-01-01', '2099-12-31', '1'), (5079, 'Sp79', 40, 1, '1', '2020-01-01', '2099-12-31', '1')")
        ' 5078 is linked to this branch, 001, and 5079 only to 002. The download therefore fills
        ' slot C with 5078 and skips 5079.
        Exec("VIPCARD", "insert into branopromo (brano, promono) values ('001', '5078'), ('002', '5079')")
        Dim f = Open("System03ToolStripMenuItem", "setpromo")
        Dialogs.Start()
        Click(f, "Button1")
        Assert.That(Dialogs.Seen, Has.Some.Contains("下載更新完成"))
        Assert.That(Scalar("WINGIFT", "select promoname from promoset where ban='P' and itemno='A'"), [Is].EqualTo("Gift3001"))
        Assert.That(Scalar("WINGIFT", "select promono from promoset where ban='P' and itemno='B'"), [Is].EqualTo("5077"))
        Assert.That(Scalar("WINGIFT", "select promono from promoset where ban='P' and itemno='C'"), [Is].EqualTo("5078"))
        Dim g = Grid(f)
        ' Column 2 of the grid holds `promono`.
        Assert.That(Cells(g, 2), Has.Member("5077"))

        g.CurrentCell = g.Rows(RowOf(g, 2, "5077")).Cells(0)
        Handler(f, "Grid1_Click")
        Click(f, "Button2")
        ' A downloaded 'P' promotion cannot be edited, so `group1` stays disabled after `Button2`.
        Assert.That(Ctl(f, "group1").Enabled, [Is].False)
        g.CurrentCell = g.Rows(RowOf(g, 1, "Z9")).Cells(0)
        Handler(f, "Grid1_Click")
        Click(f, "Button2")
        Assert.That(Ctl(f, "group1").Enabled, [Is].True)
        ' Editing the 'B' promotion shows its stored period in the date fields.
        Assert.That(Ctl(f, "bdate").Text & "/" & Ctl(f, "edate").Text, [Is].EqualTo("2020-01-01/2099-12-31"))
        Ctl(f, "promoname").Text = "Period"
        Click(f, "Button3")
        Assert.That(Scalar("WINGIFT", "select concat(promoname,'/',peridok,'/',begdate,'/',enddate) from promoset where ban='B' and itemno='Z9'"), [Is].EqualTo("Period/1/2020-01-01/2099-12-31"))
        Click(f, "Button2")
        Ctl(f, "promoname").Text = "After"
        CType(Ctl(f, "peridok"), CheckBox).Checked = True
        Ctl(f, "bdate").Text = "not a date"
        ' With the period box checked, a date that cannot be parsed is refused with the
        ' date-format message.
        Click(f, "Button3")
        Assert.That(Dialogs.Seen, Has.Some.Contains("日期格式有誤"))
        CType(Ctl(f, "peridok"), CheckBox).Checked = False
        ' With the period box unchecked, the save goes through and `begdate` is stored as today,
        ' not as the text typed.
        Click(f, "Button3")
        Dialogs.Stop()
        Assert.That(Scalar("WINGIFT", "select promoname from promoset where ban='B' and itemno='Z9'"), [Is].EqualTo("After"))
        Assert.That(Scalar("WINGIFT", "select begdate from promoset where ban='B' and itemno='Z9'"), [Is].EqualTo(Today))
        f.Close()
    End Sub

    <Test> Public Sub PromosetAddsAndEditsAStoredValuePackage()
        ' `PSC01` has `promoban` 'C' and a period that ended long ago. It is hidden from one list
        ' and cannot be edited.
        Exec("PCOIN", "insert into promoset (promono, promoname, promoban, begtime, endtime, startok, daylim, promokind) values ('PSC01', 'Locked', 'C', '2000-01-01 00:00', '2000-01-02 00:00', 1, '1', 1), ('PSB02', 'Other', 'A', '2000-01-01 00:00', '2099-01-01 00:00', 1, '1', 1)")
        Dim f = Open("System08ToolStripMenuItem1", "promoset")
        Dim g = Grid(f)
        Click(f, "Button1")
        Ctl(f, "promoname").Text = "Pack100"
        Ctl(f, "points").Text = "50"
        ' Saving a new package gives it a number of `yyMM` plus a four-digit serial, listed first
        ' in the grid.
        Click(f, "saveok")
        Dim no = CStr(g.Rows(0).Cells(0).Value)
        Assert.That(no, Does.StartWith(Format(Today, "yyMM")).And.Length.EqualTo(8))
        Assert.That(Scalar("PCOIN", "select promoname from promoset where promono=?", no), [Is].EqualTo("Pack100"))
        ' 50 points is stored with `money` 100, as asserted.
        Assert.That(Scalar("PCOIN", "select money from promoset where promono=?", no), [Is].EqualTo(100))
        ' The serial part of the new number matches `promoser` kept for this month's `yyMM` in the
        ' `promono` table.
        Assert.That(Scalar("PCOIN", "select promoser from promono where promodate=?", Format(Today, "yyMM")), [Is].EqualTo(CInt(no.Substring(4))))
        ' Edited at once, with no click on the grid: the new package changes, not the row that was current.
        Click(f, "Button3")
        Ctl(f, "promoname").Text = "Pack150"
        Click(f, "saveok")
        ' Only the new package carries the edited name.
        Assert.That(Scalar("PCOIN", "select group_concat(promono) from promoset where promoname='Pack150'"), [Is].EqualTo(no))

        ' `Button5` lists without `PSC01`, and `Button4` lists with it.
        Click(f, "Button5")
        Assert.That(Cells(g, 0), Has.Member(no).And.No.Member("PSC01"))
        g.CurrentCell = g.Rows(RowOf(g, 0, no)).Cells(0)
        Handler(f, "Grid1_Click")
        Click(f, "Button3")
        Ctl(f, "promoname").Text = "Pack200"
        Click(f, "saveok")
        Assert.That(Scalar("PCOIN", "select promoname from promoset where promono=?", no), [Is].EqualTo("Pack200"))

        Click(f, "Button4")
        g.CurrentCell = g.Rows(RowOf(g, 0, "PSC01")).Cells(0)
        Handler(f, "Grid1_Click")
        Click(f, "Button3")
        ' Editing `PSC01` leaves `promofram` disabled.
        Assert.That(Ctl(f, "promofram").Enabled, [Is].False)
        f.Close()
    End Sub

    <Test> Public Sub SetsystemSavesTheParametersItShows()
        ' The four values are read first so that the `Finally` block can restore the two that the
        ' test changes.
        Dim url = Scalar("PCOIN", "select url from system"), misip = Scalar("WINGIFT", "select misip from system")
        Dim useday = Scalar("WINGIFT", "select useday from system"), newticket = Scalar("PCOIN", "select newticket from system")
        Dim f = Open("System01ToolStripMenuItem", "setsystem")
        Try
            Assert.That(Ctl(f, "brano").Text, [Is].EqualTo("001"))
            Dim printer = CType(Ctl(f, "barcode"), ComboBox)
            ' Opening the printer list fills it with at least "PDF" and selects the first entry.
            Handler(f, "barcode_Click")
            Assert.That(printer.Items.Cast(Of Object).Select(Function(o) CStr(o)), Has.Member("PDF"))
            Assert.That(printer.Text, [Is].EqualTo(CStr(printer.Items(0))))
            Ctl(f, "useday").Text = "45"
            Ctl(f, "newticket").Text = "7"
            Dialogs.Start()
            ' `Button1` saves without any dialog and closes the form.
            Click(f, "Button1")
            Dialogs.Stop()
            Assert.That(Dialogs.Seen, [Is].Empty)
            Assert.That(IsOpen("setsystem"), [Is].False)
            Assert.That(Scalar("WINGIFT", "select useday from system"), [Is].EqualTo(45))
            Assert.That(Scalar("PCOIN", "select newticket from system"), [Is].EqualTo(7))
            ' Fields the test did not touch keep their stored values after the save.
            Assert.That(Scalar("PCOIN", "select url from system"), [Is].EqualTo(url))
            Assert.That(Scalar("WINGIFT", "select misip from system"), [Is].EqualTo(misip))
            Assert.That(Scalar("WINGIFT", "select brano from system"), [Is].EqualTo("001"))
        Finally
            Exec("WINGIFT", "update system set useday=?", useday)
            Exec("PCOIN", "update system set newticket=?", newticket)
        End Try
    End Sub

    ' ---- login ----

    <Test> Public Sub LoginBranchPickListsLogstoreAndSetsTheBranch()
        ' Makes sure the main menu exists before the shared login form is used.
        Menu()
        Exec("WINGIFT", "insert into logstore (brano, branch) values ('B91', 'Pick91')")
        Dim login = AppForm("userlogin")
        login.Show()
        Application.DoEvents()
        Try
            Click(login, "Button1")
            Dim list = CType(Ctl(login, "log_Branch"), ComboBox)
            ' Branch entries read "code  -name", with two spaces before the dash.
            Assert.That(list.Items.Cast(Of Object).Select(Function(o) CStr(o)), Has.Member("B91  -Pick91"))
            list.SelectedItem = "B91  -Pick91"
            Application.DoEvents()
            ' Choosing an entry sets the login form's branch code and name, and the `brano` box.
            Assert.That(Field(login, "Branch_NO"), [Is].EqualTo("B91"))
            Assert.That(Field(login, "Branch_Name"), [Is].EqualTo("Pick91"))
            Assert.That(Ctl(login, "brano").Text, [Is].EqualTo("B91"))
        Finally
            ' Puts the login back to branch 001 'Test', which later tests expect.
            CallByName(login, "Branch_NO", CallType.Let, "001")
            CallByName(login, "Branch_Name", CallType.Let, "Test")
            Ctl(login, "brano").Text = "001"
            Ctl(login, "branch").Text = "Test"
            login.Hide()
        End Try
    End Sub

    <Test> Public Sub LoginBranchServerSwitchRewritesConnectionsAndRereadsSystem()
        Menu()
        Exec("WINGIFT", "update system set branch='Server001',digqty=2")
        Exec("PCOIN", "update system set hosturl='http://127.0.0.1:8088/switched',urlsmall='http://127.0.0.1:8088/small2'")
        Dim login = AppForm("userlogin")
        Try
            ' `Button2` lists servers as "branch  -IP".
            Handler(login, "Button2_Click")
            Dim list = CType(Ctl(login, "c_brano"), ComboBox)
            Assert.That(list.Items.Cast(Of Object).Select(Function(o) CStr(o)), Has.Member("001  -127.0.0.1"))
            list.SelectedItem = "001  -127.0.0.1"
            Application.DoEvents()
            ' Choosing a server rewrites both connection strings with that IP as `SERVER`. The
            ' pcoin string names its database.
            Assert.That(CStr(Field(login, "WinGift_Str")), Does.Contain("Driver=MySQL ODBC 5.1 Driver").And.Contain("SERVER=127.0.0.1;"))
            Assert.That(CStr(Field(login, "PCOIN_Str")), Does.Contain("Database=pcoin").And.Contain("SERVER=127.0.0.1;"))
            ' After the switch, the `system` tables are read again. Branch name, both URLs and the
            ' digit count come from the values set at the start of this test.
            Assert.That(Field(login, "Branch_Name"), [Is].EqualTo("Server001"))
            Assert.That(Field(login, "Host_URL"), [Is].EqualTo("http://127.0.0.1:8088/switched"))
            Assert.That({Field(login, "URL_Small"), Field(login, "Dig_Qty")}, [Is].EqualTo({"http://127.0.0.1:8088/small2", 2}))
        Finally
            Exec("WINGIFT", "update system set branch='Test',digqty=0")
            Exec("PCOIN", "update system set hosturl='http://127.0.0.1:8088/central',urlsmall='http://127.0.0.1:8088/small'")
            ' Each field and `system` value is restored, and the connection strings go back to the
            ' DSN forms the other tests use.
            CallByName(login, "WinGift_Str", CallType.Let, "DSN=WINGIFT")
            CallByName(login, "PCOIN_Str", CallType.Let, "DSN=PCOIN")
            CallByName(login, "Branch_Name", CallType.Let, "Test")
            CallByName(login, "Host_URL", CallType.Let, "http://127.0.0.1:8088/central")
            CallByName(login, "URL_Small", CallType.Let, "http://127.0.0.1:8088/small")
            CallByName(login, "Dig_Qty", CallType.Let, 0)
            Ctl(login, "branch").Text = "Test"
        End Try
    End Sub

    ''' <summary>
    ''' Signs in through the shared login form with dialogs captured. A failed sign-in shows up in
    ''' the caller's asserts, not here.
    ''' </summary>
    Private Shared Sub LoginAs(id As String, code As String)
        Dim login = AppForm("userlogin")
        login.Show()
        Application.DoEvents()
        Dialogs.Start()
        Ctl(login, "userid").Text = id
        Ctl(login, "usercode").Text = code
        Click(login, "OK")
        Dialogs.Stop()
    End Sub

    <Test> Public Sub LoginRightsHideMenusByLevelAndAreaCHidesItsItems()
        Menu()
        ' For the `low` user only `lv10` and `lv11` are 0.
        Exec("WINGIFT", "insert into userid (id, code, name, opertor, lv01, lv02, lv03, lv04, lv05, lv06, lv07, lv08, lv09, lv10, lv11, lv12, lv13) " &
             "values ('low', '55', 'Low', 'USER', 1, 1, 1, 1, 1, 1, 1, 1, 1, 0, 0, 1, 1)")
        Dim login = AppForm("userlogin")
        Dim changed = {"KeyinToolStripMenuItem", "SystemToolStripMenuItem", "Front04ToolStripMenuItem", "Front052ToolStripMenuItem", "Front054ToolStripMenuItem"}
        Try
            LoginAs("low", "55")
            ' The login leads to the main menu, with the Keyin and System menus no longer
            ' available.
            Assert.That(IsOpen("tmenu"), [Is].True)
            Assert.That(Field(login, "Branch_User"), [Is].EqualTo("low"))
            Assert.That(Item("KeyinToolStripMenuItem").Available, [Is].False)
            Assert.That(Item("SystemToolStripMenuItem").Available, [Is].False)
            Assert.That(Item("DataToolStripMenuItem").Available, [Is].True)
            Assert.That(Item("Front04ToolStripMenuItem").Available, [Is].True)

            ' Setting area `C` before signing in again hides `Front04` and `Front052` even for
            ' `admin`, while `Inquire01` stays.
            CallByName(login, "Area_Loca", CallType.Let, "C")
            LoginAs("admin", "1234")
            Assert.That(Item("Front04ToolStripMenuItem").Available, [Is].False)
            Assert.That(Item("Front052ToolStripMenuItem").Available, [Is].False)
            Assert.That(Item("Inquire01ToolStripMenuItem").Available, [Is].True)
        Finally
            ' Signs `admin` back in under area 'T'. It then forces every item that this test may
            ' have hidden back to available, so later tests see the full menu.
            CallByName(login, "Area_Loca", CallType.Let, "T")
            LoginAs("admin", "1234")
            For Each n In changed
                Item(n).Available = True
            Next
        End Try
        Assert.That(Field(login, "Branch_User"), [Is].EqualTo("admin"))
    End Sub

    ' ---- jobs not covered above ----

    <Test> Public Sub BackupdataButton2DumpsPcoin()
        ' A row the dump must write as an `insert` line in the pcoin file.
        Exec("PCOIN", "insert into promono (promodate, promoser) values ('BK2P', 77)")
        Dim f = Open("System05ToolStripMenuItem", "backupdata")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        Dialogs.Stop()
        ' `Button2` asks before backing up the member database, then reports completion.
        Assert.That(Dialogs.Seen, Has.Some.Contains("是否要備份會員資料庫").And.Some.Contains("備份完成"))
        Dim file = IO.Path.Combine(Application.StartupPath, "backup", "001" & Format(Today, "yyyy-MM-dd") & "pcoin.sql")
        ' Numbers are written quoted, as in '77'. A "#" note line marks each table as done, and
        ' `LoadDump` skips it.
        Assert.That(IO.File.ReadAllText(file), Does.Contain("create table promono (").And.Contain("insert into promono values ('BK2P','77')").And.Contain("#cardno------  Done"))
        Assert.That(LoadDump(file), Has.Member("cardno").And.Member("promono"))
        f.Close()
    End Sub

    <Test> Public Sub TickoutSearchListsADatePrefixOrToday()
        Dim day = Format(Today, "yyyy-MM-dd")
        ' Three rows of March 2015: `TKS01` and `TKS03` in the month and `TKS02` in April. `TKS03`
        ' belongs to branch 002. `TKS04` is dated today.
        Exec("WINGIFT", "insert into tickout (logbrano, machno, machine, date, ticket) values ('001', 'TKS01', 'S1', '2015-03-10', 5), " &
             "('001', 'TKS02', 'S2', '2015-04-02', 6), ('002', 'TKS03', 'S3', '2015-03-11', 7), ('001', 'TKS04', 'S4', ?, 8)", day)
        Dim f = Open("Keyin02ToolStripMenuItem", "tickout")
        AnswerInput("2015-03")
        Click(f, "Button4")
        ' Only branch 001's March row matches the prefix "2015-03".
        Assert.That(Cells(Grid(f), 1), [Is].EqualTo({"TKS01"}))
        Assert.That(Cells(Grid(f), 0), [Is].EqualTo({"2015-03-10"}))
        ' An empty answer lists today's refills instead of everything.
        AnswerInput("")
        Click(f, "Button4")
        Assert.That(Cells(Grid(f), 1), Has.Member("TKS04").And.No.Member("TKS01"))
        f.Close()
    End Sub

    <Test> Public Sub RemainderSavesANoteInAnyMonth()
        ' A February 2014 row with a note. It lies outside the current ticket month, yet its note
        ' can still be edited.
        Exec("WINGIFT", "insert into statistic (logbrano, machno, machine, date, ticket, note) values ('001', 'RMN01', 'Rn', '201402', 9, 'old')")
        Dim f = Open("Keyin03ToolStripMenuItem", "remainder")
        Dim g = Grid(f)
        Ctl(f, "yy").Text = "2014"
        Ctl(f, "mm").Text = "02"
        Click(f, "Button1")
        Dim r = RowOf(g, 1, "RMN01")
        Assert.That(r, [Is].GreaterThanOrEqualTo(0))
        ' Column 8 holds the note. The editor opens with the stored text.
        g.CurrentCell = g.Rows(r).Cells(8)
        Dialogs.Start()
        Handler(f, "Grid1_DoubleClick")
        Assert.That(Ctl(f, "TextBox1").Visible, [Is].True)
        Assert.That(Ctl(f, "TextBox1").Text, [Is].EqualTo("old"))
        Ctl(f, "TextBox1").Text = "Jammed"
        ' Enter saves the note without any message, leaves `ticksave` at 0 and updates the grid
        ' cell.
        Press(f, "TextBox1", ChrW(13))
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, [Is].Empty)
        Assert.That(Scalar("WINGIFT", "select note from statistic where machno='RMN01' and date='201402'"), [Is].EqualTo("Jammed"))
        Assert.That(Scalar("WINGIFT", "select ticksave from statistic where machno='RMN01' and date='201402'"), [Is].EqualTo(0))
        Assert.That(CStr(g.Rows(r).Cells(8).Value), [Is].EqualTo("Jammed"))
        f.Close()
    End Sub

    <Test> Public Sub UpdateantCheckBox1RenewsCardInfoFirst()
        ' A card with `giftcard_no` filled, which the card-info renewal is expected to send.
        Exec("PCOIN", "insert into cardno (card_no, member_no, memberno, giftcard_no, cardkind, lastbrano, ban, issuedate, lastdate, storeno, cardno, amount) " &
             "values ('UPC01', 'UPCB1', 'UPCM1', 'UPG01', 'C', '001', '', '2020-01-01', '2020-01-02', 1, 5, 100)")
        Dim f = Open("System12ToolStripMenuItem", "updateant")
        Dim box = CType(Ctl(f, "CheckBox1"), CheckBox)
        ' Checked before the upload and unchecked again in `Finally`, so the next use of the form
        ' starts unchecked.
        box.Checked = True
        Try
            Dialogs.Start()
            Click(f, "Button3")
            Dialogs.Stop()
        Finally
            box.Checked = False
        End Try
        Assert.That(Dialogs.Seen, Has.Some.Contains("上傳完成"))
        Dim lines = IO.File.ReadAllLines("/tmp/alderix/server/data.json")
        ' The payload has a renewal call carrying the member and gift card numbers, as well as the
        ' insert.
        Assert.That(lines.Any(Function(l) l.Contains("central.renewcardinfo") AndAlso l.Contains("UPCM1") AndAlso l.Contains("UPG01")), [Is].True)
        Assert.That(lines.Any(Function(l) l.Contains("central.insert") AndAlso l.Contains("UPCM1")), [Is].True)
    End Sub

    <Test> Public Sub PromosetRefusesChangingTheKindOfAPackageInUse()
        ' Two packages of kind 2. Only `PSK01` is referenced by a `refillcoins` row.
        Exec("PCOIN", "insert into promoset (promono, promoname, promoban, begtime, endtime, startok, daylim, promokind) values " &
             "('PSK01', 'Used', 'A', '2000-01-01 00:00', '2099-01-01 00:00', 1, '1', 2), ('PSK02', 'Free', 'A', '2000-01-01 00:00', '2099-01-01 00:00', 1, '1', 2)")
        Exec("PCOIN", "insert into refillcoins (promono, card_no) values ('PSK01', 'PSKC1')")
        Dim f = Open("System08ToolStripMenuItem1", "promoset")
        Dim g = Grid(f)
        ' `Button4` lists all packages, so both can be chosen.
        Click(f, "Button4")
        For Each no In {"PSK01", "PSK02"}
            g.CurrentCell = g.Rows(RowOf(g, 0, no)).Cells(0)
            Handler(f, "Grid1_Click")
            Click(f, "Button3")
            CType(Ctl(f, "promo5"), RadioButton).Checked = True
            Dialogs.Start()
            ' Choosing kind 5 shows the in-use message for `PSK01` only.
            Handler(f, "promo5_Click")
            Dialogs.Stop()
            Assert.That(Dialogs.Seen.Where(Function(m) m.Contains("使用中的類別不可更換")).Count(), [Is].EqualTo(If(no = "PSK01", 1, 0)), no)
            Click(f, "saveok")
        Next
        ' `PSK01` keeps kind 2 after the save, while `PSK02` is stored with kind 5.
        Assert.That(Scalar("PCOIN", "select promokind from promoset where promono='PSK01'"), [Is].EqualTo(2))
        Assert.That(Scalar("PCOIN", "select promokind from promoset where promono='PSK02'"), [Is].EqualTo(5))
        f.Close()
    End Sub
End Class
