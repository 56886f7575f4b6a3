Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection

' The screens' Load, click, key and print handlers, each run through its screen.
Public Class EventTests

    ''' <summary>
    ''' Reads a property by name, falling back to a field, public or not; if neither exists,
    ''' GetField returns Nothing and the call throws a NullReferenceException.
    ''' </summary>
    Private Shared Function Member(o As Object, name As String) As Object
        Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p = o.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, flags).GetValue(o)
    End Function

    ' Prints the screen's document into bitmaps and gives the dark pixels drawn on each page.
    Private Shared Function InkPerPage(f As Form) As List(Of Integer)
        ' The screen keeps its PrintDocument in sPrintDoc; the test prints that same object.
        Dim doc = CType(Member(f, "sPrintDoc"), PrintDocument)
        ' A PreviewPrintController renders each page to an image instead of sending it to a
        ' printer, so no printer is needed.
        Dim preview As New PreviewPrintController
        doc.PrintController = preview
        ' Print runs the document's page handlers, and the controller keeps one entry per page
        ' printed.
        doc.Print()
        Dim ink As New List(Of Integer)
        For Each page In preview.GetPreviewPageInfo()
            Dim bmp = CType(page.Image, Bitmap), n = 0
            ' Only every third pixel on each axis is sampled, so a count is about a ninth of the
            ' real ink; thresholds in the tests are in sampled pixels.
            For x = 0 To bmp.Width - 1 Step 3
                For y = 0 To bmp.Height - 1 Step 3
                    Dim p = bmp.GetPixel(x, y)
                    ' A pixel counts as ink when it is not fully transparent and its red channel
                    ' is under 128; only red is checked, so pure blue (0,0,255) counts too.
                    If p.A > 0 AndAlso p.R < 128 Then n += 1
                Next
            Next
            ink.Add(n)
        Next
        Return ink
    End Function

    <Test> Public Sub CoinvalListsTheMonthByKindAndPrintsIt()
        ' The period '203107' stands for July 2031, a future month, so only the rows inserted here
        ' match the query.
        Exec("WINGIFT", "insert into balance (date, logbrano, truepri, truegift, truemoney) values ('203107', '001', 0.5, 1, 900)")
        Exec("WINGIFT", "insert into statistic (date, logbrano, kindno, kind, money, ticket, ticksave, bonus, giftcost) values ('203107', '001', 'E1', 'EvtKind', 100, 10, 0, 2, 3)")
        Dim f = Open("Report051ToolStripMenuItem", "coinval")
        ' The year box starts at the current year.
        Assert.That(Ctl(f, "yy").Text, [Is].EqualTo(CStr(Today.Year)))
        Ctl(f, "yy").Text = "2031" : Ctl(f, "mm").Text = "7"
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(Dialogs.Seen, [Is].Empty)
        Dim g = Grid(f, "Grid1")
        Assert.That(g.Rows.Count, [Is].EqualTo(1))
        Assert.That(g.Rows(0).Cells(1).Value, [Is].EqualTo("EvtKind"))
        Assert.That(CDbl(g.Rows(0).Cells(3).Value), [Is].EqualTo(7.0))   ' 10 tickets x 0.5 + 2 bonus x 1
        ' tremoney shows the balance row's truemoney.
        Assert.That(Ctl(f, "tremoney").Text, [Is].EqualTo("900"))
        Dim ink = InkPerPage(f)
        ' One page, with more than 100 sampled dark pixels, shows the report was actually drawn.
        Assert.That(ink.Count, [Is].EqualTo(1))
        Assert.That(ink(0), [Is].GreaterThan(100))
        f.Hide()
    End Sub

    <Test> Public Sub StockListsTheMonthAndPrintsIt()
        Exec("WINGIFT", "insert into stock (date, logbrano, giftno, gift, avepri, precost, stock, talking) values ('203108', '001', 'EVS01', 'EvtGift', 2, 40, 10, 8)")
        Dim f = Open("Report032ToolStripMenuItem", "stock")
        ' The month box starts at the current month in two digits, e.g. "07".
        Assert.That(Ctl(f, "mm").Text, [Is].EqualTo(Today.Month.ToString("00")))
        Ctl(f, "yy").Text = "2031" : Ctl(f, "mm").Text = "8"
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        Dim g = Grid(f, "Grid1")
        Assert.That(g.Rows.Count, [Is].EqualTo(1))
        Assert.That(g.Rows(0).Cells(0).Value, [Is].EqualTo("EVS01"))
        Assert.That(Ctl(f, "tlost").Text, [Is].EqualTo("4"))   ' (10 - 8) x 2
        Assert.That(Grid(f, "GRID2").Rows.Count, [Is].EqualTo(7))
        Assert.That(InkPerPage(f)(0), [Is].GreaterThan(100))
        f.Hide()
    End Sub

    <Test> Public Sub SubstockTakesOnlyDigitsInItsMonthAndListsIt()
        Exec("WINGIFT", "insert into stock (date, logbrano, giftno, gift, yesno, avepri, stock, talking) values ('203109', '001', 'EVB01', 'EvtSub', 'N', 1, 5, 5)")
        Dim f = Open("Report031ToolStripMenuItem", "substock")
        Dim yy = Ctl(f, "yy"), mm = Ctl(f, "mm")
        Assert.That(yy.Text, [Is].EqualTo(CStr(Today.Year)))
        Assert.That(mm.Text, [Is].EqualTo(Today.Month.ToString("00")))
        ' Focus goes to mm first so the next step can show OnActivated moving it back to yy.
        mm.Focus()
        Assert.That(f.ActiveControl, [Is].SameAs(mm))
        Raise(f, "OnActivated", EventArgs.Empty)
        Assert.That(f.ActiveControl, [Is].SameAs(yy))
        ' KeyIn returns the KeyChar left after the key handler: letters become Chr(0) and are
        ' dropped, while digits and backspace (Chr(8)) go through unchanged.
        Assert.That(KeyIn(yy, "a"c), [Is].EqualTo(Chr(0)))
        Assert.That(KeyIn(mm, "x"c), [Is].EqualTo(Chr(0)))
        Assert.That(KeyIn(mm, "7"c), [Is].EqualTo("7"c))
        Assert.That(KeyIn(yy, Chr(8)), [Is].EqualTo(Chr(8)))
        yy.Text = "2031" : mm.Text = "9"
        Dialogs.Start()
        Click(f, "Button1")
        Dialogs.Stop()
        Assert.That(Grid(f, "Grid1").Rows.Count, [Is].EqualTo(1))
        Assert.That(Grid(f, "Grid1").Rows(0).Cells(1).Value, [Is].EqualTo("EVB01"))
        f.Hide()
    End Sub

    <Test> Public Sub DayreportGridOpensTheMachineDetailOnDoubleClick()
        Dim d = Today.ToString("yyyy-MM-dd")
        ' dayreport lists today's rows, so vdate is today in yyyy-MM-dd form.
        Exec("PCOIN", "insert into realticket (vdate, mach_no, qty, mark) values (?, 'EVM01', 3, '')", d)
        Exec("PCOIN", "insert into subrealticket (vdate, vtime, mach_no, qty) values (?, '10:00:00', 'EVM01', 1), (?, '11:00:00', 'EVM01', 2)", d, d)
        Dim f = Open("Inquire09ToolStripMenuItem", "dayreport")
        Dim g = Grid(f, "Grid1")
        ' First throws if no row has EVM01 in column 5, which fails the test before the double
        ' click.
        Dim row = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(5).Value) = "EVM01")
        g.CurrentCell = row.Cells(0)
        ' Double-clicking with a row current opens List_1 with that machine's time-by-time detail.
        Raise(g, "OnDoubleClick", EventArgs.Empty)
        Assert.That(Ctl(f, "List_1").Visible, [Is].True)
        Dim detail = Grid(f, "GList_1")
        Assert.That(detail.Rows.Count, [Is].EqualTo(2))
        ' The 11:00 row, with qty 2, comes first, so the detail is listed latest time first.
        Assert.That(detail.Rows(0).Cells(1).Value, [Is].EqualTo("11:00:00"))
        Assert.That(detail.Rows(0).Cells(3).Value, [Is].EqualTo(2))
        ' Button2 closes the detail list.
        Click(f, "Button2")
        Assert.That(Ctl(f, "List_1").Visible, [Is].False)
        f.Hide()
    End Sub

    <Test> Public Sub UrlsmallKeypadAppendsEveryDigitKey()
        Dim f = Open("Front123ToolStripMenuItem", "urlsmall")
        Dim money = Ctl(f, "money")
        money.Text = "0"
        ' Starting from "0", Key1 replaces the zero to give "1", then Key0, Key00 and Key000
        ' append to make "1000000", and 2, 3, 4 and 5 give "10000002345".
        For Each k In {"Key1", "Key0", "Key00", "Key000", "Key2", "Key3", "Key4", "Key5"}
            Click(f, k)
        Next
        Assert.That(money.Text, [Is].EqualTo("10000002345"))
        ' urlsmall must carry the same PCOINStr value as the login screen's PCOIN_Str.
        Assert.That(Member(f, "PCOINStr"), [Is].EqualTo(Member(AppForm("userlogin"), "PCOIN_Str")))
        ' money is reset before hiding so the reused screen starts at "0".
        money.Text = "0"
        f.Hide()
    End Sub

    <Test> Public Sub RfeditmemberFindsAMemberByPhone()
        Exec("VIPCARD", "insert into member (memberno, fullname, tel, date) values ('EVT000000001', 'Evt Member', '0911000601', '2026-01-02')")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Click(f, "Button1")
        Ctl(f, "ltel").Text = "0911000601"
        Dialogs.Start()
        Click(f, "Button4")
        Dialogs.Stop()
        ' No message box during the search means a member was found.
        Assert.That(Dialogs.Seen, [Is].Empty)
        Dim g = Grid(f, "Grid1")
        Assert.That(g.Rows.Count, [Is].EqualTo(1))
        Assert.That(g.Rows(0).Cells(0).Value, [Is].EqualTo("EVT000000001"))
        Assert.That(g.Rows(0).Cells(1).Value, [Is].EqualTo("Evt Member"))
        f.Hide()
    End Sub

    <Test> Public Sub HeadreportExportsItsGridToAnXlsx()
        ' A unique temporary directory per run; the "N" format gives 32 hex digits with no dashes.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "alderix-evt-" & Guid.NewGuid().ToString("N"))
        ' ALDERIX_REPORT_DIR points the export at that directory; it is cleared in Finally so
        ' later tests use the default.
        Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", dir)
        Try
            Dim f = Open("Inquire11ToolStripMenuItem", "headreport")
            Dialogs.Start()
            Click(f, "Button2")
            ' The file is polled for with WaitUntil instead of checked once, so an export that
            ' finishes after the click still passes.
            Assert.That(WaitUntil(Function() IO.Directory.Exists(dir) AndAlso IO.Directory.GetFiles(dir, "headreport-*.xlsx").Length > 0), [Is].True)
            Using book As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(dir, "*.xlsx")(0))
                Dim g = Grid(f, "Grid1")
                ' ClosedXML worksheets and cells are 1-based; row 1 must hold the grid's first and
                ' last column headers.
                Assert.That(book.Worksheet(1).Cell(1, 1).GetString(), [Is].EqualTo(g.Columns(0).HeaderText))
                Assert.That(book.Worksheet(1).Cell(1, g.ColumnCount).GetString(), [Is].EqualTo(g.Columns(g.ColumnCount - 1).HeaderText))
            End Using
            f.Hide()
        Finally
            ' Stop sits in Finally because Start was called before the click, and an assertion may
            ' fail in between.
            Dialogs.Stop()
            Environment.SetEnvironmentVariable("ALDERIX_REPORT_DIR", Nothing)
        End Try
    End Sub

    <Test> Public Sub EaterFunctionKeysRunTheirRoutines()
        Dialogs.Start()
        ' Loading eater can raise message boxes, so Open is bracketed by Dialogs.Start and Stop.
        Dim f = Open("Front01ToolStripMenuItem", "eater")
        Dialogs.Stop()
        Dim prompt = Ctl(f, "InsrtMSG")
        Click(f, "f2button")
        Assert.That(prompt.Visible, [Is].True)
        Assert.That(prompt.Text, [Is].EqualTo("請放上ID卡"))
        ' F2 asks for an ID card and sets CKID to 1.
        Assert.That(Member(f, "CKID"), [Is].EqualTo(1))
        Click(f, "escbutton")
        Assert.That(prompt.Visible, [Is].False)
        ' Esc hides the prompt, shows escbutton's caption in funhead and enables fungroup again.
        Assert.That(Ctl(f, "funhead").Text, [Is].EqualTo(Ctl(f, "escbutton").Text))
        Assert.That(Ctl(f, "fungroup").Enabled, [Is].True)
        f.Hide()
    End Sub

    <Test> Public Sub ExchangeButtonsRunTheirRoutines()
        Dialogs.Start()
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Stop()
        Dim prompt = Ctl(f, "InsrtMSG")
        ' Button7 opens GroupBox6, and Button17 then shows the ID prompt inside it.
        Click(f, "Button7")
        Assert.That(Ctl(f, "GroupBox6").Visible, [Is].True)
        Click(f, "Button17")
        Assert.That(prompt.Visible, [Is].True)
        Assert.That(prompt.Text, [Is].EqualTo("請放上ID"))
        Ctl(f, "paperno").Text = "P123"
        ' Button15 clears paperno.
        Click(f, "Button15")
        Assert.That(Ctl(f, "paperno").Text, [Is].Empty)
        Dialogs.Start()
        Click(f, "Button12")
        Dialogs.Stop()
        ' Button12, with no gift entered, must raise a message containing that text.
        Assert.That(Dialogs.Seen, Has.Some.Contains("贈品未輸入"))
        Click(f, "Button11")
        ' Button11 hides both the prompt and GroupBox6.
        Assert.That(prompt.Visible, [Is].False)
        Assert.That(Ctl(f, "GroupBox6").Visible, [Is].False)
        f.Hide()
    End Sub

    ' The promotion screens lay out 45 buttons in their Load; a PROMOSET row names its button.
    Private Shared Sub AssertPromoButton(f As Form, name As String, size As Size)
        ' Exactly one button on the form shows the promotion's name.
        Dim named = f.Controls.OfType(Of Button).Where(Function(b) b.Text = name).ToList()
        Assert.That(named.Count, [Is].EqualTo(1))
        Assert.That(named(0).Size, [Is].EqualTo(size))
        Assert.That(named(0).Enabled, [Is].True)
        ' All 45 buttons share one size; only the form's direct child buttons are counted.
        Assert.That(f.Controls.OfType(Of Button).Count(Function(b) b.Size = size), [Is].EqualTo(45))
    End Sub

    <Test> Public Sub MemberpromoLaysOutThePromotionButtons()
        ' ban 'C' rows feed memberpromo and ban 'P' rows feed pospromo.
        Exec("WINGIFT", "insert into promoset (ban, itemno, break, promoname) values ('C', '01', 1, 'EvtPromoM')")
        Dialogs.Start()
        Dim ex = Open("Front02ToolStripMenuItem", "exchange")
        ' Button13 on exchange opens memberpromo, which is then looked up by name.
        Click(ex, "Button13")
        Dialogs.Stop()
        Dim f = AppForm("memberpromo")
        Assert.That(f.Visible, [Is].True)
        AssertPromoButton(f, "EvtPromoM", New Size(130, 78))
        f.Hide()
        ex.Hide()
    End Sub

    <Test> Public Sub PospromoLaysOutThePromotionButtons()
        Exec("WINGIFT", "insert into promoset (ban, itemno, break, promoname) values ('P', '01', 1, 'EvtPromoP')")
        Dim login = AppForm("userlogin")
        Session.Menu()
        ' With Pos_ready set to 1 on the login, the Front02 menu item is opened expecting
        ' posexchange instead of exchange.
        CallByName(login, "Pos_ready", CallType.Let, 1)
        Try
            Dialogs.Start()
            Dim ex = Open("Front02ToolStripMenuItem", "posexchange")
            Click(ex, "Button13")
            Dialogs.Stop()
            Dim f = AppForm("pospromo")
            Assert.That(f.Visible, [Is].True)
            AssertPromoButton(f, "EvtPromoP", New Size(105, 78))
            f.Hide()
            ex.Hide()
        Finally
            ' Pos_ready goes back to 0 in Finally, so later tests opening Front02 get exchange
            ' even if this one fails.
            CallByName(login, "Pos_ready", CallType.Let, 0)
        End Try
    End Sub
End Class
