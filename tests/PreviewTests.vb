Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection

' The print buttons' preview branch (Yes to the preview question): the screen's PrintPreviewDialog
' opens over its document of the seeded rows the screen lists, and lays out at least one inked page, with no error box.
Public Class PreviewTests

    ''' <summary>
    ''' Lets the reflection below reach private as well as public members, on instances only. The
    ''' preview control's page list and a form's preview-dialog property are both read through it.
    ''' </summary>
    Private Shared ReadOnly Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    ''' <summary>
    ''' Shared by every screen a test runs. Screen adds one line for each failing screen instead of
    ''' stopping, so a single test reports all its failing screens together. AnswerDialogs empties
    ''' the list before each test.
    ''' </summary>
    Private Shared ReadOnly Failures As New List(Of String)

    ''' <summary>
    ''' Runs before each test: dialogs are answered from the start, and failures left by the
    ''' previous test are dropped.
    ''' </summary>
    <SetUp> Public Sub AnswerDialogs()
        Menu()
        Dialogs.Start()
        Failures.Clear()
    End Sub

    ''' <summary>
    ''' Stops the answering and the ticker after each test, so the ticker cannot close a preview
    ''' dialog that a later test opens for its own checks.
    ''' </summary>
    <TearDown> Public Sub StopAnswering()
        Dialogs.Stop()
        PreviewTicker.Stop()
    End Sub

    ' The pages a preview control laid out (Nothing until it has drawn its document).
    Private Shared Function Pages(d As PrintPreviewDialog) As PreviewPageInfo()
        ' The field is looked up by name on PrintPreviewControl. If it is absent, GetField gives
        ' Nothing and GetValue throws, which Screen then records as that screen's failure.
        Return CType(GetType(PrintPreviewControl).GetField("page_infos", Flags).GetValue(d.PrintPreviewControl), PreviewPageInfo())
    End Function

    ' Closes the preview once it has laid out its pages (or after 15 s), keeping which one was shown, its page
    ' count and the first page's ink (closing the dialog drops its pages).
    Private Shared WithEvents PreviewTicker As New Timer With {.Interval = 100}
    ''' <summary>
    ''' The ticker writes these and Preview reads them after the click returns. Shown is the last
    ''' visible preview dialog, ShownAt is when it was first seen, and PageCount and FirstInk are
    ''' the figures taken from it before it closed.
    ''' </summary>
    Private Shared Shown As PrintPreviewDialog, ShownAt As DateTime, PageCount, FirstInk As Integer

    Private Shared Sub PreviewTicker_Tick(sender As Object, e As EventArgs) Handles PreviewTicker.Tick
        ' ToList snapshots the open forms first. Closing a dialog inside the loop removes it from
        ' Application.OpenForms, which would otherwise change the collection while it is being
        ' enumerated.
        For Each d In Application.OpenForms.OfType(Of PrintPreviewDialog)().Where(Function(x) x.Visible).ToList()
            ' The clock restarts only when a different dialog appears, so the 15-second limit
            ' counts per dialog, not per tick.
            If d IsNot Shown Then Shown = d : ShownAt = Now
            Dim p = Pages(d)
            If p IsNot Nothing Then
                PageCount = p.Length
                ' An empty page array leaves FirstInk at the 0 that Preview reset it to, which
                ' then fails the ink check.
                If p.Length > 0 Then FirstInk = Ink(p(0).Image)
            End If
            ' Closing the dialog ends the preview, so the button's click can return. The 15-second
            ' limit keeps a preview that never lays out from blocking the test; in that case
            ' PageCount stays 0.
            If p IsNot Nothing OrElse (Now - ShownAt).TotalSeconds > 15 Then d.Close()
        Next
    End Sub

    ''' <summary>
    ''' The cast needs the page image to be a Bitmap, otherwise it throws. Only every second column
    ''' of every second row is read, a quarter of the pixels: an 800×1000 page is sampled at 400×500
    ''' = 200,000 points. A point counts as ink when it is not fully transparent and its red is
    ''' under 128, so white and any pixel with red of 128 or more is left out.
    ''' </summary>
    Private Shared Function Ink(img As Image) As Integer
        Dim bmp = CType(img, Bitmap), n = 0
        For x = 0 To bmp.Width - 1 Step 2
            For y = 0 To bmp.Height - 1 Step 2
                Dim p = bmp.GetPixel(x, y)
                If p.A > 0 AndAlso p.R < 128 Then n += 1
            Next
        Next
        Return n
    End Function

    ' Presses the print button, answers Yes (preview), and checks the form's preview dialog was shown with
    ' pages drawn: the one question asked (no error box), and ink on the first page.
    Private Shared Sub Preview(f As Form, button As String, Optional dialog As String = "sPrintPre")
        ' The dialog instance is read from the form before the click, by property name (sPrintPre
        ' unless the caller names another). This lets the check below demand that this very
        ' instance was shown. A missing property makes GetProperty return Nothing, and GetValue
        ' then throws.
        Dim pre = CType(f.GetType().GetProperty(dialog, Flags).GetValue(f), PrintPreviewDialog)
        ' Reset so that figures left by an earlier preview in the same test cannot satisfy these
        ' checks.
        Shown = Nothing : PageCount = 0 : FirstInk = 0
        ' Yes answers the preview question, and the text of each dialog asked is collected in
        ' Dialogs.Seen.
        Dialogs.Start(DialogResult.Yes)
        ' The ticker runs only while the click lasts. Finally stops it even when the click throws,
        ' so it cannot close dialogs belonging to whatever runs next.
        PreviewTicker.Start()
        Try
            Click(f, button)
        Finally
            PreviewTicker.Stop()
        End Try
        ' The joined texts and the count are both taken before answering restarts on the next
        ' line. From there on, dialogs get the default answer for the rest of the screen's job.
        Dim seen = String.Join(" | ", Dialogs.Seen), asked = Dialogs.Seen.Count
        Dialogs.Start()
        Check(Shown Is pre, "preview not shown; " & seen)
        ' Exactly one dialog means the preview question alone. An error box raised while printing
        ' would make it 2, and its text appears in the message.
        Check(asked = 1, "dialogs: " & seen)
        Check(PageCount > 0, "no page laid out; " & seen)
        ' More than 100 dark sample points on page one, counted by Ink over a quarter of the
        ' pixels.
        Check(FirstInk > 100, "first page blank (" & FirstInk & ")")
    End Sub

    ''' <summary>
    ''' Throws rather than asserting, so Screen's Catch turns the failure into one line of Failures
    ''' and the test goes on to its next screen.
    ''' </summary>
    Private Shared Sub Check(ok As Boolean, failure As String)
        If Not ok Then Throw New Exception(failure)
    End Sub

    ' Opens a screen from its menu item, runs the job, and keeps any failure under the screen's name.
    Private Shared Sub Screen(item As String, form As String, job As Action(Of Form))
        ' The outer Try also covers Open, so a screen that fails to open is recorded the same way
        ' as one whose job fails.
        Try
            Dim f = Open(item, form)
            Try
                job(f)
            Finally
                ' Answering restarts before Close so that a question the form asks on closing is
                ' answered too. Finally closes the form even when the job throws, so the next
                ' screen starts with this one gone.
                Dialogs.Start()
                f.Close()
            End Try
        Catch ex As Exception
            ' Each entry is the form name, a colon and the exception message, for example
            ' "restock: seeded row not listed".
            Failures.Add(form & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All rows of the grid go into one string: cells joined by "|", rows by ";", with the grid's
    ''' empty new-row line left out. Value &amp; "" turns an empty cell (Nothing) into "". Callers
    ''' test with Contains, so a code found in any cell of any row passes.
    ''' </summary>
    Private Shared Function Rows(f As Form, Optional grid As String = "Grid1") As String
        Return String.Join(";", CType(Ctl(f, grid), DataGridView).Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value & ""))))
    End Function

    ''' <summary>
    ''' Clicks the search button, then checks that the seeded code shows in the grid. The failure
    ''' text carries the grid as it was.
    ''' </summary>
    Private Shared Sub Listed(f As Form, button As String, code As String, Optional grid As String = "Grid1")
        Click(f, button)
        Check(Rows(f, grid).Contains(code), "seeded row not listed: " & Rows(f, grid))
    End Sub

    ' The Data and Day menus' lists.
    <Test> Public Sub DataDayScreensPreviewTheirPrint()
        ' The first day of the current month in yyyy-MM-dd form, passed to both placeholders of
        ' the next insert.
        Dim monthStart = Format(Today, "yyyy-MM-") & "01"
        ' Two vouchers for branch 001, one with ban 1 and one with ban 7, each with its own float
        ' number. The next insert adds one restock row for each float number with the same ban,
        ' and each of the two screens below looks for its own gift code.
        Exec("WINGIFT", "insert into rfloat (logbrano,date,ban,floatno,compno,ecomp,amount) values ('001',?,'1','99990001','PV','Pvsup',8),('001',?,'7','99990002','PB','Pvbr',6)", monthStart, monthStart)
        Exec("WINGIFT", "insert into restock (logbrano,ban,floatno,giftno,gift,unpri,qty,vtime) values ('001','1','99990001','PVR01','Rook',2,4,now()),('001','7','99990002','PVB01','Bolt',2,3,now())")
        ' restock and brestocktick list into Grid2, so the check names that grid instead of the
        ' default Grid1.
        Screen("Rest01ToolStripMenuItem", "restock", Sub(f)
                                                          Check(Rows(f, "Grid2").Contains("PVR01"), "seeded row not listed")
                                                          Preview(f, "Button11")
                                                      End Sub)
        Screen("Rest04ToolStripMenuItem", "brestocktick", Sub(f)
                                                               Check(Rows(f, "Grid2").Contains("PVB01"), "seeded row not listed")
                                                               Preview(f, "Button11")
                                                           End Sub)
        Exec("WINGIFT", "insert into exglist (vtime,giftno,gift,untick,qty,ban,exrate,cardno) values ('2017-08-05 10:00:00','PVD01','Dove',100,2,'D',80,'C1')")
        Screen("Day054ToolStripMenuItem", "disexglist", Sub(f)
                                                             ' SetText takes control names and values in pairs.
                                                             ' The range 2017-08-01 to 2017-08-31 covers the row
                                                             ' seeded on 2017-08-05.
                                                             SetText(f, "byy", "2017", "bmm", "08", "bdd", "01", "eyy", "2017", "emm", "08", "edd", "31")
                                                             Listed(f, "Button1", "PVD01", "GRID1")
                                                             Preview(f, "Button2")
                                                         End Sub)
        Exec("WINGIFT", "insert into handcard (vtime,date,handname,machno,machine,handkind,cardno,fntick,addtick) values ('2017-03-03 10:00:00','2017-03-03','bonus','PVM1','Claw','F6','PVH1',10,30)")
        Screen("Day01ToolStripMenuItem", "handcard", Sub(f)
                                                         SetText(f, "byy", "2017", "bmm", "03", "bdd", "01", "eyy", "2017", "emm", "03", "edd", "31")
                                                         Listed(f, "Button1", "PVH1")
                                                         Preview(f, "Button2")
                                                     End Sub)
        ' This row goes into the PCOIN database, unlike the WINGIFT rows around it.
        Exec("PCOIN", "insert into handcredit (vtime,date,handname,machno,machine,handkind,cardno,fntick,addtick) values ('2017-02-03 10:00:00','2017-02-03','pts','PVM2','Claw','F2','PVC1',5,25)")
        Screen("Front10ToolStripMenuItem1", "handcredit", Sub(f)
                                                              SetText(f, "byy", "2017", "bmm", "02", "bdd", "01", "eyy", "2017", "emm", "02", "edd", "28")
                                                              Listed(f, "Button1", "PVC1")
                                                              Preview(f, "Button2")
                                                          End Sub)
        Exec("WINGIFT", "insert into machine (machno,machine,kindno,logbrano,flno) values ('PVQ1','Quokka','Q','001','')")
        Screen("Data02ToolStripMenuItem", "machine", Sub(f)
                                                         Check(Rows(f).Contains("PVQ1"), "seeded row not listed")
                                                         Preview(f, "Button5")
                                                     End Sub)
        Exec("PCOIN", "insert into mempromo (vtime,promono,promoname,memberno,ticketqty,cardno) values ('2017-06-10 10:00:00','7','Pvspring','T01000000001',30,11)")
        Screen("Day02ToolStripMenuItem", "promolist", Sub(f)
                                                          SetText(f, "byy", "2017", "bmm", "06", "bdd", "01", "eyy", "2017", "emm", "06", "edd", "30")
                                                          Listed(f, "Button1", "Pvspring")
                                                          Preview(f, "Button2")
                                                      End Sub)
        Exec("WINGIFT", "insert into subdaylist (giftno,gift,logbrano,booth,date,time,stock) values ('PVS01','Seal','001',?,'2017-11-20','09:30:00',3)", Booth())
        Screen("Day051ToolStripMenuItem", "subdaylist", Sub(f)
                                                            SetText(f, "yy", "2017", "mm", "11", "dd", "20")
                                                            ' The search fills the vtime picker, which must then
                                                            ' hold at least one item, since Items(0) throws
                                                            ' otherwise.
                                                            Click(f, "Button1")
                                                            Dim vtime = CType(Ctl(f, "vtime"), ComboBox)
                                                            vtime.SelectedItem = vtime.Items(0)
                                                            ' Lets the messages queued by the selection run
                                                            ' before the grid is read.
                                                            Application.DoEvents()
                                                            Check(Rows(f).Contains("PVS01"), "seeded row not listed")
                                                            Preview(f, "Button2")
                                                        End Sub)
        ' Reached only after every screen has had its turn. The assertion message lists all
        ' recorded failures at once.
        Assert.That(Failures, [Is].Empty)
    End Sub

    ' The front desk's booth stock list and the barcode screen's two sheets.
    <Test> Public Sub FrontDeskScreensPreviewTheirPrint()
        ' The login form holds Area_Loca, which is switched below.
        Dim lg = AppForm("userlogin")
        Exec("WINGIFT", "insert into fgift (giftno,gift,logbrano,booth,talking,stock) values ('PVF01','Finch','001',?,5,5)", Booth())
        Screen("Front082ToolStripMenuItem", "fgift", Sub(f)
                                                         Check(Rows(f).Contains("PVF01"), "seeded row not listed")
                                                         Preview(f, "Button1")
                                                     End Sub)
        Exec("WINGIFT", "insert into mgift (date,giftno,gift,memo,unit,untick,talking,logbrano) values (?,'PVG01','Gecko','m','pc',30,4,'001')", Format(Today, "yyyy-MM-dd"))
        Screen("Front06ToolStripMenuItem", "printbarcode", Sub(f)
                                                               Check(Rows(f).Contains("PVG01"), "seeded row not listed")
                                                               Preview(f, "Button16")
                                                           End Sub)
        ' The four-across sheet (Button18, PrintPreviewDialog1) is shown outside area T only.
        Dim area = CallByName(lg, "Area_Loca", CallType.Get)
        CallByName(lg, "Area_Loca", CallType.Let, "C")
        Try
            Screen("Front06ToolStripMenuItem", "printbarcode", Sub(f)
                                                                   Check(Rows(f).Contains("PVG01"), "seeded row not listed")
                                                                   ' This sheet's preview is a different dialog
                                                                   ' property, PrintPreviewDialog1, which Preview reads
                                                                   ' instead of sPrintPre.
                                                                   Preview(f, "Button18", "PrintPreviewDialog1")
                                                               End Sub)
        Finally
            CallByName(lg, "Area_Loca", CallType.Let, area)
        End Try
        Assert.That(Failures, [Is].Empty)
    End Sub

    ' The Report menu's monthly reports.
    <Test> Public Sub ReportScreensPreviewTheirPrint()
        Exec("WINGIFT", "insert into rfloat (logbrano,date,compno,ecomp,ban,amount) values ('001','2016-03-02','PV1','Pvbill',1,100)")
        Screen("Report021ToolStripMenuItem", "bill", Sub(f)
                                                         ' The month is typed without a leading zero.
                                                         SetText(f, "yy", "2016", "mm", "3")
                                                         Listed(f, "Button1", "Pvbill")
                                                         Preview(f, "Button4")
                                                     End Sub)
        ' The balance and statistic rows share the month key "201612". The coinval screen is
        ' checked for the statistic row's kind name.
        Exec("WINGIFT", "insert into balance (date,logbrano,truepri,truegift,truemoney) values ('201612','001',0.5,2,4321)")
        Exec("WINGIFT", "insert into statistic (date,logbrano,kindno,kind,money,ticket,ticksave,bonus,giftcost) values ('201612','001','PV1','Pvkind',250,40,10,3,9)")
        Screen("Report051ToolStripMenuItem", "coinval", Sub(f)
                                                            SetText(f, "yy", "2016", "mm", "12")
                                                            Listed(f, "Button1", "Pvkind")
                                                            Preview(f, "Button4")
                                                        End Sub)
        ' The statistic and stock rows share branch 001 and month 201610. lottery's list is
        ' checked for the stock row's gift code, and lottery searches with Button3, not Button1.
        Exec("WINGIFT", "insert into statistic (logbrano,date,machno,kindno,money,ticket,ticksave,bonus) values ('001','201610','PVL','A',300,80,20,4)")
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,untick,avepri,fbeuse,comeback) values ('001','201610','PVL01','Lynx',50,2.5,10,2)")
        Screen("Report033ToolStripMenuItem", "lottery", Sub(f)
                                                            SetText(f, "yy", "2016", "mm", "10")
                                                            Listed(f, "Button3", "PVL01")
                                                            Preview(f, "Button2")
                                                        End Sub)
        ' The receivable sits in VIPCARD under logbrano PV2, and the WINGIFT branch row names PV2
        ' "Pvnorth", which is what the list is checked for.
        Exec("VIPCARD", "insert into creditpaybox (brano,logbrano,date,cost,coin) values ('001','PV2','201605',123.4,50)")
        Exec("WINGIFT", "insert into branch (brano,branch,oy1month) values ('PV2','Pvnorth','')")
        Screen("Report01ToolStripMenuItem", "paybox", Sub(f)
                                                          ' paybox's year and month boxes are named EYY and
                                                          ' EMM, and its search button is the lowercase
                                                          ' button1.
                                                          SetText(f, "EYY", "2016", "EMM", "5")
                                                          Listed(f, "button1", "Pvnorth")
                                                          Preview(f, "Button4")
                                                      End Sub)
        ' The stock row and the receiving share gift PVP01 and supplier code PV in July 2016. The
        ' supplier range begno–endno is narrowed to PV alone.
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,ecomp,unpri,prestk,rqty,restcost,talking,yesno) values ('001','201607','PVP01','Puma','Pvpay',2,'1',5,10,4,'N')")
        Exec("WINGIFT", "insert into restock (logbrano,date,compno,giftno,unpri,qty,ban) values ('001','2016-07-05','PV','PVP01',2,5,'1')")
        Screen("Report023ToolStripMenuItem", "payment", Sub(f)
                                                            SetText(f, "yy", "2016", "mm", "7", "begno", "PV", "endno", "PV")
                                                            Listed(f, "Button1", "PVP01")
                                                            Preview(f, "Button3")
                                                        End Sub)
        ' One insert serves two screens under supplier code PV: PVR01 is an April receiving with
        ' ban 1 for restlist, and PVS01 is a June row with ban S for salelist.
        Exec("WINGIFT", "insert into restock (logbrano,date,compno,giftno,gift,unpri,qty,ban) values ('001','2016-04-03','PV','PVR01','Rhea',2.5,4,'1'),('001','2016-06-03','PV','PVS01','Stoat',3,2,'S')")
        Screen("Report022ToolStripMenuItem", "restlist", Sub(f)
                                                             SetText(f, "compno", "PV", "byy", "2016", "bmm", "4", "bdd", "1", "eyy", "2016", "emm", "4", "edd", "30")
                                                             Listed(f, "Button1", "PVR01")
                                                             Preview(f, "Button4")
                                                         End Sub)
        Screen("Report024ToolStripMenuItem", "salelist", Sub(f)
                                                             SetText(f, "compno", "PV", "byy", "2016", "bmm", "6", "bdd", "1", "eyy", "2016", "emm", "6", "edd", "30")
                                                             Listed(f, "Button1", "PVS01")
                                                             Preview(f, "Button4")
                                                         End Sub)
        ' The November 2016 stock row for PVK01 serves both the stock screen and the substock
        ' screen after it.
        Exec("WINGIFT", "insert into stock (logbrano,date,giftno,gift,yesno,avepri,precost,stock,talking) values ('001','201611','PVK01','Kudu','Y',2,40,5,4)")
        Screen("Report032ToolStripMenuItem", "stock", Sub(f)
                                                          SetText(f, "yy", "2016", "mm", "11")
                                                          Listed(f, "Button1", "PVK01")
                                                          Preview(f, "Button4")
                                                      End Sub)
        Screen("Report031ToolStripMenuItem", "substock", Sub(f)
                                                             SetText(f, "yy", "2016", "mm", "11")
                                                             ' With CheckBox1 cleared, substock's search is
                                                             ' expected to list PVK01.
                                                             CType(Ctl(f, "CheckBox1"), CheckBox).Checked = False
                                                             Listed(f, "Button1", "PVK01")
                                                             Preview(f, "Button5")
                                                         End Sub)
        ' teater rows carry no code, so the list is checked for the row's date.
        Exec("WINGIFT", "insert into teater (logbrano,date,tickout,tpaperout,bonusout,tickin,tpaperin,bpaperin,newticket) values ('001','2016-11-02',100,10,3,50,5,5,7)")
        Screen("Report04ToolStripMenuItem", "teater", Sub(f)
                                                          SetText(f, "yy", "2016", "mm", "11")
                                                          Listed(f, "Button1", "2016-11-02")
                                                          Preview(f, "Button4")
                                                      End Sub)
        Assert.That(Failures, [Is].Empty)
    End Sub
End Class
