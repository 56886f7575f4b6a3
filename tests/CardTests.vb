Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json.Linq

' Member-card jobs through the screens, with the stand-in PC/SC reader (card image $ALDERIX_CARD)
' and the stand-in IC reader on COM3 (card image $ALDERIX_ICCARD).
Public Class CardTests
    Const RfReader As String = "ACS ACR1281 1S Dual Reader PICC 0"

    Shared ReadOnly Property CardFile As String
        Get
            Return If(Environment.GetEnvironmentVariable("ALDERIX_CARD"), "/tmp/alderix/card.bin")
        End Get
    End Property

    Shared ReadOnly Property IcCardFile As String
        Get
            Return If(Environment.GetEnvironmentVariable("ALDERIX_ICCARD"), "/tmp/alderix/iccard.bin")
        End Get
    End Property

    ' comports of the alderix.mdb beside the test exe.
    Shared Sub SetPorts(rfport As String, icreader As Integer, Optional more As String = "")
        Mdb("update comports set rfport='" & rfport & "', icreader=" & icreader & more)
    End Sub

    Shared Sub Put(img() As Byte, offset As Integer, value As Long, n As Integer)
        For i = 0 To n - 1
            img(offset + i) = CByte((value >> (8 * i)) And 255)
        Next
    End Sub

    Shared Sub PutText(img() As Byte, offset As Integer, s As String)
        Dim b = Text2Bytes(s)
        Array.Copy(b, 0, img, offset, b.Length)
    End Sub

    Shared Function Text2Bytes(s As String) As Byte()
        Return Text.Encoding.ASCII.GetBytes(s)
    End Function

    ' A 1K card: every trailer keyed with key (VipID_STR unless given), sector 5
    ' the member header, sector 6 the purse with its checksum; copy = the member-no copy at 6/32.
    Shared Function Card(kind As String, memberNo As String, storeNo As Integer, cardNo As Integer, tickets As Integer,
                         Optional copy As String = "", Optional keyName As String = "VipID_STR") As Byte()
        Dim img(1023) As Byte
        Dim k = Key(keyName)
        Put(img, 0, &HA1B2C3D4L Xor cardNo, 4)
        For s = 0 To 15
            Dim t = s * 64 + 48
            Array.Copy(k, 0, img, t, 6)
            Array.Copy(New Byte() {&HFF, 7, &H80, &H69}, 0, img, t + 6, 4)
            Array.Copy(k, 0, img, t + 10, 6)
        Next
        If kind <> "" Then
            PutText(img, 320, kind & "001 ")
            Put(img, 325, 20240105, 4)
            PutText(img, 329, memberNo.PadRight(12) & "   ")
            Array.Copy(img, 0, img, 352, 16)
            PutText(img, 384, "C")
            Put(img, 385, storeNo, 2)
            Put(img, 387, cardNo, 3)
            Put(img, 390, 0, 3)
            Put(img, 393, tickets, 3)
            PutText(img, 396, "N")
            PutText(img, 400, "1")
            Put(img, 401, 20240105, 4)
            Put(img, 405, 1000, 3)
            Dim sum = 2
            For i = 384 To 407
                sum += img(i)
            Next
            img(408) = CByte(sum Mod 256)
            If copy <> "" Then PutText(img, 416, copy.PadRight(12))
        End If
        Return img
    End Function

    Shared Sub Lift()
        If IO.File.Exists(CardFile) Then IO.File.Delete(CardFile)
        If IO.File.Exists(IcCardFile) Then IO.File.Delete(IcCardFile)
        Application.DoEvents()
    End Sub

    Shared Function Tickets(file As String) As Integer
        Dim img = IO.File.ReadAllBytes(file)
        Return img(393) Or (CInt(img(394)) << 8) Or (CInt(img(395)) << 16)
    End Function

    Shared Function Uniq() As Integer
        Static n As Integer = CInt(DateTime.Now.Ticks Mod 90000)
        n += 1
        Return 10000 + n
    End Function

    ' The month's gift cost (totalrate kind A, date yyyy/MM) the counters book.
    Shared Function MonthCost() As Double
        Return CDbl(Scalar("WINGIFT", "select coalesce(sum(lottcost),0) from totalrate where kindno='A' and date=?", Today.ToString("yyyy'/'MM")))
    End Function

    <OneTimeSetUp> Public Sub Ports()
        SetPorts(RfReader, 0)
    End Sub

    <SetUp> Public Sub NoCard()
        Lift()
        ' The card poller posts its events to the context current at its start; with no message loop running, the
        ' end of a modal box can leave the test thread without one (the events would then run on the poll thread).
        If Threading.SynchronizationContext.Current Is Nothing Then Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    <TearDown> Public Sub Done()
        WaitUntil(Function() Not Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().Name = "MessageBoxForm"), 3000)
        Dialogs.Stop()
        Lift()
    End Sub

    ' exchange: a gift scanned, Button4, the card's tickets pay for it on the card and in pcoin/wingift.
    <Test> Public Sub ExchangeAGiftWithTheCardsTickets()
        Dim n = Uniq(), gift = "GT" & n.ToString("000000"), member = "TM" & n
        Menu()
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Card gift',50,'50',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Card gift',?,5,5,50,10)", gift, Booth())
        Exec("PCOIN", "insert into cardno (cardno,storeno,cardkind,memberno,lastticket) values (?,7,'C',?,500)", n, member)
        Dim f = Open("Front02ToolStripMenuItem", "exchange"), cost0 = MonthCost()
        Dialogs.Start()
        Click(f, "Button2")
        Enter(Ctl(f, "exbarcode"), gift)
        Assert.That(Ctl(f, "exticket").Text, [Is].EqualTo("50"), String.Join(" | ", Dialogs.Seen) & Ctl(f, "InsrtMSG").Visible & Ctl(f, "exbarcode").Text)
        Click(f, "Button4")
        Place(CardFile, Card("M", member, 7, n, 500))
        Assert.That(WaitUntil(Function() Tickets(CardFile) = 450, 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text & " / " & String.Join(",", IO.File.ReadAllBytes(CardFile).Skip(384).Take(48)) & " / " & Ctl(f, "newtick").Text)
        WaitUntil(Function() CInt(Scalar("WINGIFT", "select count(*) from subpaybox where memberno=?", member)) > 0)
        Assert.That(Scalar("WINGIFT", "select extick from subpaybox where memberno=?", member), [Is].EqualTo(50))
        Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=7", n), [Is].EqualTo(450))
        Assert.That(WaitUntil(Function() MonthCost() = cost0 + 10), [Is].True, "cost " & (MonthCost() - cost0))
        Click(f, "Button2")
    End Sub

    ' exchange Button8: the card's purse shown on the screen (CardDES).
    <Test> Public Sub ReadACardsBalance()
        Dim n = Uniq(), member = "TB" & n
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Click(f, "Button2")
        Click(f, "Button8")
        Place(CardFile, Card("M", member, 3, n, 777))
        Assert.That(WaitUntil(Function() Ctl(f, "ticket").Text = "777"), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(Trim(Ctl(f, "memberno").Text), [Is].EqualTo(member))
        Assert.That(Val(Ctl(f, "cardno").Text), [Is].EqualTo(n))
        Click(f, "Button2")
    End Sub

    ' CardDES refuses a blank card, a card with another key, a bad checksum; with no card nothing is read.
    <Test> Public Sub BalanceReadRefusesBadCards()
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dim lang = GetType(ALDERIX.userlogin).Assembly.GetType("ALDERIX.GLanguage").GetMethod("GLang")
        Dim notvip = CStr(lang.Invoke(Nothing, {"T", "msgnotvip"})), wrerror = CStr(lang.Invoke(Nothing, {"T", "msgwrerror"}))
        Dialogs.Start()
        Click(f, "Button2")
        Click(f, "Button8")
        Assert.That(WaitUntil(Function() False, 600), [Is].False)
        Assert.That(Ctl(f, "ticket").Text, [Is].Empty)
        Assert.That(Dialogs.Seen, [Is].Empty)
        Click(f, "Button2")

        Dim bad As New List(Of Tuple(Of Byte(), String)) From {
            Tuple.Create(Card("", "", 0, Uniq(), 0), notvip),
            Tuple.Create(Card("M", "TK" & Uniq(), 3, Uniq(), 10, keyName:="NewViPID_STR"), wrerror)}
        Dim sumBad = Card("M", "TC" & Uniq(), 3, Uniq(), 10)
        sumBad(408) = CByte((sumBad(408) + 1) Mod 255)
        bad.Add(Tuple.Create(sumBad, "Checksum error"))
        For Each c In bad
            Ctl(f, "Msg").Text = ""
            WaitUntil(Function() False, 300)
            Click(f, "Button8")
            Assert.That(Ctl(f, "Msg").Text, [Is].Not.Empty)
            Place(CardFile, c.Item1)
            Dim seen = Dialogs.Seen.Count
            Assert.That(WaitUntil(Function() Ctl(f, "Msg").Text = c.Item2 AndAlso Dialogs.Seen.Count > seen), [Is].True, c.Item2 & " <> " & Ctl(f, "Msg").Text & String.Join(" | ", Dialogs.Seen) & CType(Ctl(f, "Button8"), Button).CanSelect)
            Assert.That(Ctl(f, "ticket").Text, [Is].Empty)
            Lift()
        Next
        Click(f, "Button2")
    End Sub

    ' exchange Button9: an old card (member no ?0R…) is activated: sectors 0-4 written and re-keyed,
    ' sector 6 gets the member-no copy and a zero purse, pcoin.cardno takes the card's tickets.
    <Test> Public Sub ActivateAnOldCard()
        Dim n = Uniq(), member = "T0R" & n.ToString("000000000")
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Click(f, "Button2")
        Click(f, "Button9")
        Place(CardFile, Card("M", member, 5, n, 240))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("激活完成")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen))
        Dim img = IO.File.ReadAllBytes(CardFile), k1 = Key("NewViPID_STR"), k2 = Key("NewViPID_STR2"), k0 = Key("VipID_STR")
        For s = 0 To 6
            Dim want = If(s < 4, k1, If(s = 4, k2, k0))
            Assert.That(img.Skip(s * 64 + 48).Take(6).ToArray(), [Is].EqualTo(want), "key A of sector " & s)
            Assert.That(img.Skip(s * 64 + 58).Take(6).ToArray(), [Is].EqualTo(want), "key B of sector " & s)
        Next
        Assert.That(Text.Encoding.ASCII.GetString(img, 416, 12), [Is].EqualTo(member))
        Assert.That(Tickets(CardFile), [Is].EqualTo(0))
        Assert.That(img.Skip(16).Take(5).ToArray(), [Is].EqualTo(New Byte() {0, 5, CByte((n >> 16) And 255), CByte((n >> 8) And 255), CByte(n And 255)}))
        Assert.That(Scalar("PCOIN", "select newticket from cardno where memberno=? and storeno=5", member), [Is].EqualTo(240))
    End Sub

    ' exchange / posexchange Button9: two old cards activated one after the other, the second is written and booked too.
    <TestCase(1, "posexchange")>
    <TestCase(0, "exchange")>
    Public Sub ActivateTwoOldCards(pos As Integer, form As String)
        Dim f = Desk("Front02ToolStripMenuItem", form, "T", pos)
        Click(f, "Button2")
        For Each n In {Uniq(), Uniq()}
            Dim member = "T0R" & n.ToString("000000000")
            Dialogs.Start()
            Click(f, "Button9")
            Place(CardFile, Card("M", member, 5, n, 240))
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("激活完成")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Scalar("PCOIN", "select newticket from cardno where memberno=? and storeno=5", member), [Is].EqualTo(240))
            Lift()
        Next
        f.Hide()
    End Sub

    ' papercard: a voucher scanned, Button12, its tickets are added to the card and logged in HANDCARD.
    <Test> Public Sub BackEnterAVoucherOntoTheCard()
        Dim n = Uniq(), member = "TP" & n
        Dim paper = Now.ToString("yyMMdd") & n.ToString("000000") & "00080"
        Exec("WINGIFT", "insert into paperout (paperno,mark,cardkind,outdate,ban) values (?,'','T',?,'F1')", paper, Now.ToString("yyyy-MM-dd"))
        Dim f = Open("Front03ToolStripMenuItem", "papercard")
        Dialogs.Start()
        Enter(Ctl(f, "paperno"), paper)
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("80"), String.Join(" | ", Dialogs.Seen))
        Click(f, "Button12")
        Place(CardFile, Card("M", member, 6, n, 100))
        Assert.That(WaitUntil(Function() Tickets(CardFile) = 180, 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select count(*) from handcard where memberno=? and addtick=80", member)) = 1), [Is].True)
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", paper), [Is].EqualTo("*"))

        ' An activated card still new in pcoin (newcard '*', all zero), its fee of 10 accepted: the account,
        ' RFHANDCARD and the day's reissue take the 80 less the fee.
        Lift()
        Dim n2 = Uniq(), member2 = "T0R" & n2.ToString("000000000"), cardNo = "0001" & n2.ToString("X6"), re0 = Teater("reissue")
        paper = Now.ToString("yyMMdd") & n2.ToString("000000") & "00080"
        Exec("WINGIFT", "insert into paperout (paperno,mark,cardkind,outdate,ban) values (?,'','T',?,'F1')", paper, Now.ToString("yyyy-MM-dd"))
        Exec("PCOIN", "insert into cardno (memberno,card_no,lastbrano,storeno,cardno,cardkind,class,newcard,lastdate) values (?,?,'001',1,?,'C','N','*','2024-01-01')", member2, cardNo, n2)
        ServerCard(cardNo, member2, "001")
        Dim fee = Priv(f, "newticket")
        f.GetType().GetField("newticket", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, 10)
        Try
            Dialogs.Start(DialogResult.Yes)
            Enter(Ctl(f, "paperno"), paper)
            Click(f, "Button12")
            Dim img = ActivatedCard(member2, n2, 1)
            img(320) = AscW("O")
            Place(CardFile, img)
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains(Lang("msgdone"))), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(Scalar("PCOIN", "select newticket from cardno where card_no=?", cardNo), [Is].EqualTo(70))
            Assert.That(Scalar("WINGIFT", "select addtick from rfhandcard where memberno=?", member2), [Is].EqualTo(70))
            Assert.That(Teater("reissue"), [Is].EqualTo(re0 + 70))
        Finally
            f.GetType().GetField("newticket", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, fee)
        End Try
        f.Hide()
    End Sub

    ' combocard (exchange Button14) Button5: a Funcard's tickets are cleared on the card (RF_Zero).
    <Test> Public Sub ZeroACardInCombocard()
        Dim n = Uniq(), member = "TNR" & n.ToString("000000000")
        Dim ex = Open("Front02ToolStripMenuItem", "exchange")
        Click(ex, "Button2")
        Click(ex, "Button14")
        Dim f = AppForm("combocard")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button5")
        Place(CardFile, Card("M", member, 8, n, 60))
        Assert.That(WaitUntil(Function() Tickets(CardFile) = 0, 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Ctl(f, "ticket").Text, [Is].EqualTo("60"))
        f.Hide()
    End Sub

    ' setsystem: clicking the RF reader box lists the PC/SC readers.
    <Test> Public Sub SetsystemListsTheReaders()
        Dim f = Open("System01ToolStripMenuItem", "setsystem")
        Dim box = CType(Ctl(f, "readera"), ComboBox)
        Dialogs.Start()
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
        Assert.That(box.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToList(), [Is].EqualTo({"Null", RfReader, "Null"}))
        Assert.That(Dialogs.Seen, [Is].Empty)
        f.Hide()
    End Sub

    ' exchange with the IC reader on COM3: Button8 reads a card inserted in the IC reader (IC_Read).
    <Test> Public Sub IcReaderReadsTheBalance()
        Dim n = Uniq(), member = "TI" & n
        AppForm("exchange").Close()
        SetPorts("NULL", 3)
        Try
            Dim f = Open("Front02ToolStripMenuItem", "exchange")
            Dialogs.Start()
            Place(IcCardFile, Card("M", member, 4, n, 321))
            Click(f, "Button8")
            Assert.That(WaitUntil(Function() Ctl(f, "ticket").Text = "321", 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(Trim(Ctl(f, "memberno").Text), [Is].EqualTo(member))
            Click(f, "Button2")
            WaitUntil(Function() False, 800)
            f.Close()
        Finally
            SetPorts(RfReader, 0)
        End Try
    End Sub

    ' rfeditmember Button8 (換發新卡): a blank card put on the reader becomes the member's new card (RF_Start):
    ' sectors 5/6 written, sector 0 re-keyed, the old card banned and the member moved to the new card.
    <Test> Public Sub ReissueACardInRfeditmember()
        Dim n = Uniq(), member = "TRM" & n.ToString("000000000"), newNo = "T0R" & (n + 1).ToString("000000000")
        Exec("VIPCARD", "insert into member (memberno,class,certificateno,checkforeign,birthday,date,brano,storeno,cardno,fullname) values (?,'M','X1',1,'1990-01-02','2020-01-01','001',1,?,'Reissue')", member, n)
        Exec("VIPCARD", "insert into cardno (memberno,storeno,cardno,cardkind,class,lastticket,lastdate,issuedate,lastbrano) values (?,1,?,'C','N',70,'2024-01-01','2024-01-01','001')", member, n)
        Dim issued = CInt(Scalar("WINGIFT", "select icissue from branch where brano='001'")) + 1, cardNo = "0001" & issued.ToString("X6")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        Ctl(f, "memberno").Text = member
        Click(f, "Button7")
        Click(f, "Button8")
        Assert.That(Ctl(f, "newData").Visible, [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "kindclass").Text)
        Dim img = Card("", "", 0, n + 1, 0)
        PutText(img, 16, newNo)
        Place(CardFile, img)
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("已更新完成")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        img = IO.File.ReadAllBytes(CardFile)
        Assert.That(Text.Encoding.ASCII.GetString(img, 320, 1) & Text.Encoding.ASCII.GetString(img, 329, 12) & Text.Encoding.ASCII.GetString(img, 416, 12), [Is].EqualTo("M" & newNo & newNo))
        Assert.That(img.Skip(384).Take(6).ToArray(), [Is].EqualTo(New Byte() {67, 1, 0, CByte(issued And 255), CByte((issued >> 8) And 255), CByte(issued >> 16)}))
        Assert.That(img.Skip(48).Take(6).ToArray(), [Is].EqualTo(Key("NewViPID_STR")))
        Assert.That(Scalar("PCOIN", "select concat(card_no,'/',newticket) from cardno where memberno=?", newNo), [Is].EqualTo(cardNo & "/70"))
        Assert.That(Scalar("VIPCARD", "select concat(class,'/',card_no) from member where memberno=?", newNo), [Is].EqualTo("M/" & cardNo))
        Assert.That(Scalar("VIPCARD", "select ban from cardno where memberno=?", member), [Is].EqualTo("*"))
        f.Hide()
    End Sub

    ' An activated card of member (5 tickets, the member-no copy set, sector 1 under the new key) with store
    ' and card no. n in block 4.
    Shared Function ActivatedCard(member As String, n As Integer, store As Byte) As Byte()
        Dim img = Card("M", member, 2, n, 5, copy:=member), k = Key("NewViPID_STR")
        Array.Copy(k, 0, img, 48, 6)
        Array.Copy(k, 0, img, 58, 6)
        Array.Copy(New Byte() {0, store, CByte(n >> 16), CByte((n >> 8) And 255), CByte(n And 255)}, 0, img, 16, 5)
        Return img
    End Function

    ' eater desks' F1: waits for eater 1's count, a guard stopping that wait after 20 s; then the guard stops, after
    ' 6 s, the wait for the next count the job starts again at its end (the test stops the guard when done).
    Shared Guard As Timer
    Shared Sub PressF1(f As Form)
        Guard = New Timer With {.Interval = 20000}
        AddHandler Guard.Tick, Sub()
                                   Guard.Stop()
                                   f.GetType().GetField("PressSTOP", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
                               End Sub
        Guard.Start()
        Click(f, "f1button")
        Guard.Stop()
        Guard.Interval = 6000
        Guard.Start()
    End Sub

    ' eater (area T) F1: the tickets counted by eater 1 are credited to a member card put on the reader
    ' (RF_Start writes the purse, EditPoint the rows).
    <Test> Public Sub CreditEaterTicketsToACard()
        Dim n = Uniq(), member = "TE" & n
        SetPorts(RfReader, 0, ", ticka=4")
        IO.File.WriteAllText("/tmp/alderix/eater1.count", "30" & vbLf)
        Dim f = Open("Front01ToolStripMenuItem", "eater")
        Try
            Dialogs.Start()
            PressF1(f)
            Assert.That(Ctl(f, "vticket").Text, [Is].EqualTo("30"))
            Place(CardFile, Card("M", member, 9, n, 100))
            Assert.That(WaitUntil(Function() Tickets(CardFile) = 130, 15000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select count(*) from cardmember where memberno=? and fntick=100 and extick=30", member)) = 1), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=9", n), [Is].EqualTo(130))
        Finally
            Guard.Stop()
            Click(f, "escbutton")
            f.Close()
            SetPorts(RfReader, 0, ", ticka=0")
        End Try
    End Sub

    ' eater F1 with eater 1 stopped (silent) right after it reports 30 tickets: the acknowledge is resent only
    ' until ESC, so F1 returns while the machine is still silent, with no count taken (it stays on the machine).
    <Test> Public Sub EscEndsF1WhenTheEaterFallsSilent()
        Dim pid = File.ReadAllText("/tmp/alderix/devices/eater1.pid").Trim(), silent = True
        Dim reads = Function() File.ReadAllText("/proc/" & pid & "/io")
        SetPorts(RfReader, 0, ", ticka=4")
        File.WriteAllText("/tmp/alderix/eater1.count", "30" & vbLf)
        Dim f = Open("Front01ToolStripMenuItem", "eater"), r0 = reads(), esc As New Timer With {.Interval = 1500}
        Dim machine As New Threading.Thread(Sub()
                                                Dim t = Stopwatch.StartNew()
                                                While reads() = r0 AndAlso t.ElapsedMilliseconds < 5000 : Threading.Thread.Sleep(5) : End While
                                                Threading.Thread.Sleep(100)
                                                Process.Start("kill", "-STOP " & pid).WaitForExit()
                                                Threading.Thread.Sleep(5000)
                                                silent = False
                                                Process.Start("kill", "-CONT " & pid).WaitForExit()
                                            End Sub)
        AddHandler esc.Tick, Sub()
                                 esc.Stop()
                                 Click(f, "escbutton")
                             End Sub
        Try
            machine.Start()
            esc.Start()
            Click(f, "f1button")
            Assert.That(silent & "/" & Ctl(f, "vticket").Text, [Is].EqualTo("True/0"))
        Finally
            esc.Stop()
            machine.Join()
            Click(f, "escbutton")
            f.Close()
            SetPorts(RfReader, 0, ", ticka=0")
        End Try
    End Sub

    ' combocard, from the exchange counter (Button2, Button14): a Funcard of 60 tickets zeroed (Button5), then Button8
    ' waits for the card to merge it into.
    Private Function ZeroAFuncardToMerge(src As String, n As Integer) As Form
        Dim ex = Open("Front02ToolStripMenuItem", "exchange")
        Click(ex, "Button2")
        Click(ex, "Button14")
        Dim f = AppForm("combocard")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button5")
        Place(CardFile, Card("M", src, 8, n, 60))
        Assert.That(WaitUntil(Function() Ctl(f, "eticket").Text = "60", 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Lift()
        Click(f, "Button8")
        Return f
    End Function

    ' combocard: a Funcard zeroed (Button5), then Button8 merges its tickets into an activated member card
    ' whose account the branch server knows (RF_ComBo): the server sees the card, pcoin and rfhandcard take the tickets.
    <Test> Public Sub MergeAnAccountInCombocard()
        Dim n = Uniq(), src = "TNR" & n.ToString("000000000"), member = "T0R" & n.ToString("000000000"), cardNo = "0002" & n.ToString("X6")
        Exec("PCOIN", "insert into cardno (memberno,card_no,lastbrano,storeno,cardno,cardkind,class,newticket,lastdate) values (?,?,'001',2,?,'C','N',100,'2024-01-01')", member, cardNo, n)
        ServerCard(cardNo, member, "001")
        Dim f = ZeroAFuncardToMerge(src, n)
        Place(CardFile, ActivatedCard(member, n, 2))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("完成合併")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Scalar("PCOIN", "select newticket from cardno where card_no=?", cardNo), [Is].EqualTo(160))
        Assert.That(Scalar("WINGIFT", "select concat(fntick,'/',addtick) from rfhandcard where memberno=?", member), [Is].EqualTo("100/60"))
        Assert.That(ServerSeen(cardNo), [Is].EqualTo("Booth" & Booth()))
        Assert.That(Tickets(CardFile), [Is].EqualTo(5))
        f.Hide()
    End Sub

    ' combocard: a Funcard zeroed (Button5), then Button8 merges it into a member card of its own purse that pcoin has
    ' no row for (RF_ComBo): the new cardno row holds the summed tickets and, in amount, the summed spending.
    <Test> Public Sub MergeIntoANewCardInCombocard()
        Dim n = Uniq(), src = "TNR" & n.ToString("000000000"), member = "T0R" & n.ToString("000000000")
        Dim f = ZeroAFuncardToMerge(src, n)
        Place(CardFile, Card("M", member, 9, n, 30))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("完成合併")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Tickets(CardFile), [Is].EqualTo(90))
        Assert.That(Scalar("PCOIN", "select concat(lastticket,'/',amount) from cardno where cardno=? and storeno=9", n), [Is].EqualTo("90/2000"))
        f.Hide()
    End Sub

    ' The counter's Button2 and Button13 open its promotion screen, where the promotion's button is picked.
    Private Shared Function PickPromo(ex As Form, form As String, promo As String) As Form
        Click(ex, "Button2")
        Click(ex, "Button13")
        Dim f = AppForm(form)
        CType(f.Controls.Cast(Of Control).First(Function(c) TypeOf c Is Button AndAlso c.Text = promo), Button).PerformClick()
        Return f
    End Function

    ' memberpromo / pospromo (the counter's Button13): a bonus promotion whose period includes today picked by its button, Button2, the member's
    ' card gets the promotion's tickets (RF_Start writes the purse), pcoin.cardno, HANDCARD and MEMPROMO record it;
    ' RF_Start copies the member's birthday into pcoin.cardno.bday as text MySQL reads as a date.
    <TestCase("exchange", 0, "memberpromo")>
    <TestCase("posexchange", 1, "pospromo")>
    Public Sub AwardAPromotion(counter As String, pos As Integer, form As String)
        Dim n = Uniq(), member = "TQ" & n, promo = "Promo" & n
        Exec("WINGIFT", "delete from promoset where ban='B' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,ticketqty,nvip,peridok,begdate,enddate) values ('B','A',?,?,1,25,1,1,curdate()-interval 1 day,curdate()+interval 1 day)", "P" & n, promo)
        Exec("VIPCARD", "insert into member (memberno,class,fullname,birthday) values (?,'M','Promo member','1990-01-02')", member)
        Exec("PCOIN", "insert into cardno (memberno,storeno,cardno,cardkind,class,lastticket) values (?,4,?,'C','N',100)", member, n)
        AppForm(form).Close()
        Dim ex = Desk("Front02ToolStripMenuItem", counter, "T", pos)
        Dialogs.Start()
        Dim f = PickPromo(ex, form, promo)
        Assert.That(Ctl(f, "promono").Text, [Is].EqualTo("P" & n), String.Join(" | ", Dialogs.Seen))
        Click(f, "Button2")
        Place(CardFile, Card("M", member, 4, n, 100))
        Assert.That(WaitUntil(Function() Tickets(CardFile) = 125, 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("完成作業"))), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=4", n), [Is].EqualTo(125))
        Assert.That(Scalar("PCOIN", "select date(bday) from cardno where cardno=? and storeno=4", n), [Is].EqualTo(New Date(1990, 1, 2)))
        Assert.That(Scalar("WINGIFT", "select concat(fntick,'/',addtick,'/',handkind) from handcard where memberno=?", member), [Is].EqualTo("100/25/P" & n))
        Assert.That(Scalar("PCOIN", "select concat(promono,'/',ticketqty) from mempromo where memberno=?", member), [Is].EqualTo("P" & n & "/25"))
        f.Close()
        ex.Hide()
    End Sub

    ' memberpromo / pospromo: a promotion limited to 3 uses and taken once before is taken again by card; the
    ' closing message counts this use too and shows 1 use left.
    <TestCase("exchange", 0, "memberpromo")>
    <TestCase("posexchange", 1, "pospromo")>
    Public Sub AwardALimitedPromotionShowsTheUsesLeft(counter As String, pos As Integer, form As String)
        Dim n = Uniq(), member = "TL" & n, promo = "Limit" & n
        Exec("WINGIFT", "delete from promoset where ban='B' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,ticketqty,nvip,times) values ('B','A',?,?,1,25,1,3)", "L" & n, promo)
        Exec("VIPCARD", "insert into member (memberno,class,fullname,birthday) values (?,'M','Limit member','1990-01-02')", member)
        Exec("PCOIN", "insert into cardno (memberno,storeno,cardno,cardkind,class,lastticket) values (?,4,?,'C','N',100)", member, n)
        Exec("PCOIN", "insert into mempromo (date,memberno,promono) values ('2020-01-01',?,?)", member, "L" & n)
        AppForm(form).Close()
        Dim ex = Desk("Front02ToolStripMenuItem", counter, "T", pos)
        Dialogs.Start()
        Dim f = PickPromo(ex, form, promo)
        Click(f, "Button2")
        Place(CardFile, Card("M", member, 4, n, 100))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("完成作業")), 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Dialogs.Seen, Has.Some.Contains("剩餘次數1"), String.Join(" | ", Dialogs.Seen))
        f.Close()
        ex.Hide()
    End Sub

    ' memberpromo / pospromo: a promotion taking 50 points from an RF card holding 10 is refused (點數不足); the card keeps its points.
    <TestCase("exchange", 0, "memberpromo")>
    <TestCase("posexchange", 1, "pospromo")>
    Public Sub PromotionTakingMorePointsThanTheCardHolds(counter As String, pos As Integer, form As String)
        Dim n = Uniq(), member = "TQP" & n, promo = "Pts" & n
        Exec("WINGIFT", "delete from promoset where ban='B' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,pointqty,nvip) values ('B','A',?,?,1,-50,1)", "Q" & n, promo)
        Exec("VIPCARD", "insert into member (memberno,class,fullname,birthday) values (?,'M','Points member','1990-01-02')", member)
        AppForm(form).Close()
        Dim ex = Desk("Front02ToolStripMenuItem", counter, "T", pos)
        Dialogs.Start()
        Dim f = PickPromo(ex, form, promo)
        Click(f, "Button2")
        Place(CardFile, WithPoints(Card("M", member, 4, n, 100), 10))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("點數不足")), 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        WaitUntil(Function() False, 800)
        Assert.That(Points(CardFile), [Is].EqualTo(10))
        f.Close()
        ex.Hide()
    End Sub

    ' A private field of a form.
    Shared Function Priv(o As Object, name As String) As Object
        Return o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Shared Function Lang(key As String) As String
        Return CStr(GetType(ALDERIX.userlogin).Assembly.GetType("ALDERIX.GLanguage").GetMethod("GLang").Invoke(Nothing, {"T", key}))
    End Function

    ' Today's total of one teater column at branch 001 (0 with no row yet).
    Shared Function Teater(col As String) As Integer
        Return CInt(If(Scalar("WINGIFT", "select " & col & " from teater where date=? and logbrano='001'", Today.ToString("yyyy-MM-dd")), 0))
    End Function

    ' eater (area T): a function key pressed and the staff ID card of a new user (sector 5 kind D,
    ' branch 001, user id) put on the reader and taken off again; answers go to an InputBox it shows.
    Shared Function EaterStaff(key As String, user As String, limit As Integer, ParamArray answers() As String) As Form
        Exec("WINGIFT", "insert into userid (id,name,bonus) values (?,?,?)", user, "Staff" & user, limit)
        Return StaffCard(Open("Front01ToolStripMenuItem", "eater"), key, user, answers)
    End Function

    ' The same on a ticket desk already open (f).
    Shared Function StaffCard(f As Form, key As String, user As String, answers() As String) As Form
        Dialogs.Start()
        Click(f, "escbutton")
        Click(f, key)
        If answers.Length > 0 Then AnswerInput(answers)
        Place(CardFile, Card("D", user, 0, 0, 0))
        Assert.That(WaitUntil(Function() CInt(Priv(f, "IDoK")) = 1, 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Lift()
        Return f
    End Function

    ' The amount keyed in, then a member card with 100 tickets: it ends with want tickets and the desk says done.
    Shared Sub EaterMemberCard(f As Form, amount As String, member As String, n As Integer, want As Integer, Optional cardPoints As Integer = 0)
        Enter(Ctl(f, "vticket"), amount)
        Assert.That(Ctl(f, "InsrtMSG").Text, [Is].EqualTo("請放上會員卡"), String.Join(" | ", Dialogs.Seen))
        Place(CardFile, WithPoints(Card("M", member, 9, n, 100), cardPoints))
        Assert.That(WaitUntil(Function() Tickets(CardFile) = want, 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Points(CardFile), [Is].EqualTo(cardPoints))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains(Lang("msgdone")))), [Is].True, String.Join(" | ", Dialogs.Seen))
    End Sub

    ' eater F2 手動開票: after the staff ID card, the tickets keyed in go onto the member card, logged
    ' in HANDCARD under the staff name and added to the day's tickout.
    <Test> Public Sub IssueTicketsByHandInEater()
        Dim n = Uniq(), member = "TH" & n, out0 = Teater("tickout")
        Dim f = EaterStaff("f2button", "S" & n, 500)
        EaterMemberCard(f, "40", member, n, 140, 70)
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardkind,'/',cardname,'/',fntick,'/',addtick,'/',user) from handcard where memberno=?", member), [Is].EqualTo("F2/T/Ticket/100/40/StaffS" & n))
        Assert.That(Teater("tickout"), [Is].EqualTo(out0 + 40))
        Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=9", n), [Is].EqualTo(140))
        f.Close()
    End Sub

    ' A card's purse with points (3 bytes at 397), its checksum made again.
    Shared Function WithPoints(img() As Byte, points As Integer) As Byte()
        Put(img, 397, points, 3)
        Dim sum = 2
        For i = 384 To 407
            sum += img(i)
        Next
        img(408) = CByte(sum Mod 256)
        Return img
    End Function

    Shared Function Points(file As String) As Integer
        Dim img = IO.File.ReadAllBytes(file)
        Return img(397) Or (CInt(img(398)) << 8) Or (CInt(img(399)) << 16)
    End Function

    ' A card the branch card server knows (data.json, read back by the test).
    Const ServerData As String = "/tmp/alderix/server/data.json"
    Shared Sub ServerCard(cardNo As String, member As String, lastBranch As String)
        ServerAdd("cards", New JObject From {{"card_no", cardNo}, {"memberno", member}, {"lastbrano", lastBranch}})
    End Sub

    ' Adds a row to a list ("cards", "members") of the server's data.
    Shared Sub ServerAdd(list As String, row As JObject)
        Dim data = If(IO.File.Exists(ServerData), JObject.Parse(IO.File.ReadAllText(ServerData)), New JObject)
        If data(list) Is Nothing Then data(list) = New JArray
        CType(data(list), JArray).Add(row)
        IO.File.WriteAllText(ServerData, data.ToString())
    End Sub

    ' The row of a list of the server's data whose field has this value, as the server has it now.
    Shared Function ServerRow(list As String, field As String, value As String) As JToken
        Return Enumerable.First(CType(JObject.Parse(IO.File.ReadAllText(ServerData))(list), JArray), Function(x As JToken) CStr(x(field)) = value)
    End Function

    Shared Function ServerSeen(cardNo As String) As String
        Return CStr(ServerRow("cards", "card_no", cardNo)("mach_no"))
    End Function

    ' eater F2 on an activated card (member-no copy set, the balance kept in pcoin): the branch server is told
    ' of the card, the account's newticket goes up and RFHANDCARD logs it; the card's purse is left alone.
    <Test> Public Sub IssueTicketsToAnActivatedCardInEater()
        Dim n = Uniq(), member = "T0R" & n.ToString("000000000"), cardNo = "0002" & n.ToString("X6")
        Exec("PCOIN", "insert into cardno (memberno,card_no,member_no,lastbrano,storeno,cardno,cardkind,class,newticket,lastdate) values (?,?,?,'001',2,?,'C','N',100,'2024-01-01')", member, cardNo, "AE" & n, n)
        ServerCard(cardNo, member, "001")
        Dim f = EaterStaff("f2button", "S" & n, 500)
        Enter(Ctl(f, "vticket"), "45")
        Place(CardFile, ActivatedCard(member, n, 2))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains(Lang("msgdone"))), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Scalar("PCOIN", "select newticket from cardno where card_no=?", cardNo), [Is].EqualTo(145))
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',fntick,'/',addtick,'/',member_no) from rfhandcard where memberno=?", member), [Is].EqualTo("F2/100/45/AE" & n))
        Assert.That(ServerSeen(cardNo), [Is].EqualTo("Booth" & Booth()))
        Assert.That(Tickets(CardFile), [Is].EqualTo(5))
        f.Close()
    End Sub

    ' eater F3 故障補發: the re-issued tickets go onto the card and count as the day's reissue.
    <Test> Public Sub ReissueFaultTicketsInEater()
        Dim n = Uniq(), member = "TF" & n, re0 = Teater("reissue"), out0 = Teater("tickout")
        Dim f = EaterStaff("f3button", "S" & n, 500)
        EaterMemberCard(f, "25", member, n, 125)
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',fntick,'/',addtick) from handcard where memberno=?", member), [Is].EqualTo("F3/100/25"))
        Assert.That(Teater("reissue"), [Is].EqualTo(re0 + 25))
        Assert.That(Teater("tickout"), [Is].EqualTo(out0))
        f.Close()
    End Sub

    ' eater F5 扣除: the staff picks 1 (T card) in the InputBox; the amount is taken off the card and
    ' logged negative in HANDCARD and the day's detick.
    <Test> Public Sub DeductTicketsInEater()
        Dim n = Uniq(), member = "TD" & n, de0 = Teater("detick")
        Dim f = EaterStaff("f5button", "S" & n, 500, "1")
        EaterMemberCard(f, "30", member, n, 70)
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardkind,'/',fntick,'/',addtick) from handcard where memberno=?", member), [Is].EqualTo("F5/T/100/-30"))
        Assert.That(Teater("detick"), [Is].EqualTo(de0 - 30))
        Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=9", n), [Is].EqualTo(70))
        f.Close()
    End Sub

    ' eater F5 with 2 (B card) picked: the machine is keyed in, the amount is taken off the card, logged
    ' as a B-card HANDCARD row with the machine, and the day's bonusout goes down.
    <Test> Public Sub DeductFromABonusCardInEater()
        Dim n = Uniq(), member = "TDB" & n, mach = "BD" & n, bonus0 = Teater("bonusout")
        Exec("WINGIFT", "insert into machine (machno,machine,logbrano) values (?,'Deduct Claw','001')", mach)
        Dim f = EaterStaff("f5button", "S" & n, 500, "2")
        Enter(Ctl(f, "machno"), mach)
        EaterMemberCard(f, "20", member, n, 80)
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardkind,'/',cardname,'/',addtick,'/',machno) from handcard where memberno=?", member), [Is].EqualTo("F5/B/PBonus/-20/" & mach))
        Assert.That(Teater("bonusout"), [Is].EqualTo(bonus0 - 20))
        f.Close()
    End Sub

    ' eater F6 加贈: after the staff card the machine code is keyed in, then the bonus goes onto the card,
    ' logged as a B-card HANDCARD row with the machine and added to the day's bonusout; the desk stays on F6.
    <Test> Public Sub GiveBonusTicketsInEater()
        Dim n = Uniq(), member = "TG" & n, mach = "BX" & n, bonus0 = Teater("bonusout")
        Exec("WINGIFT", "insert into machine (machno,machine,logbrano) values (?,'Bonus Claw','001')", mach)
        Dim f = EaterStaff("f6button", "S" & n, 500)
        Assert.That(CType(Ctl(f, "machno"), TextBox).ReadOnly, [Is].False)
        Enter(Ctl(f, "machno"), mach)
        Assert.That(Ctl(f, "machine").Text, [Is].EqualTo("Bonus Claw"))
        EaterMemberCard(f, "15", member, n, 115)
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardkind,'/',cardname,'/',addtick,'/',machno,'/',machine) from handcard where memberno=?", member), [Is].EqualTo("F6/B/PBonus/15/" & mach & "/Bonus Claw"))
        Assert.That(Teater("bonusout"), [Is].EqualTo(bonus0 + 15))
        Assert.That(CType(Ctl(f, "machno"), TextBox).ReadOnly, [Is].False)
        Click(f, "escbutton")
        f.Close()
    End Sub

    ' eater staff card rules: a member card or an unknown staff id is refused (the key is cancelled); a bonus
    ' needs a machine code; an amount above the staff's bonus limit is refused and nothing waits for a card.
    <Test> Public Sub EaterStaffCardRules()
        Dim n = Uniq()
        Dim f = Open("Front01ToolStripMenuItem", "eater")
        Dialogs.Start()
        For Each c In {Tuple.Create(Card("M", "TW" & n, 9, n, 10), Lang("msgnotid")), Tuple.Create(Card("D", "NOBODY" & n, 0, 0, 0), "ID" & Lang("msgseekerror"))}
            Click(f, "escbutton")
            Click(f, "f2button")
            Dialogs.Seen.Clear()
            Place(CardFile, c.Item1)
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.EndsWith(": " & c.Item2)), 8000), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Ctl(f, "fungroup").Enabled, [Is].True)
            Assert.That(Priv(f, "IDoK"), [Is].EqualTo(0))
            Lift()
        Next
        Exec("WINGIFT", "insert into machine (machno,machine,logbrano) values (?,'Rule Claw','001')", "BR" & n)
        f = EaterStaff("f6button", "S" & n, 20)
        Enter(Ctl(f, "vticket"), "5")
        Assert.That(Dialogs.Seen, Has.Some.EqualTo("Error: 無輸入機台代碼"))
        Enter(Ctl(f, "machno"), "BR" & n)
        Enter(Ctl(f, "vticket"), "21")
        Assert.That(Dialogs.Seen, Has.Some.Contains(Lang("msgticketlimit") & ">20"))
        Assert.That(Ctl(f, "vticket").Text, [Is].Empty)
        Assert.That(Ctl(f, "InsrtMSG").Visible, [Is].False)
        Click(f, "escbutton")
        f.Close()
    End Sub
    ' rfeditmember Button12 跨店轉移: a member's card last used elsewhere is refused (repair offered); with an
    ' account at this branch the branch server is told the card is at this booth and the account takes the birthday.
    <Test> Public Sub CrossStoreTransferInRfeditmember()
        Dim n = Uniq(), member = "TXM" & n.ToString("000000000"), cardNo = "0003" & n.ToString("X6"), acct = "AX" & n
        Exec("VIPCARD", "insert into member (memberno,class,certificateno,checkforeign,birthday,date,brano,storeno,cardno,fullname,card_no,member_no) values (?,'M','X1',1,'1991-03-04','2020-01-01','001',1,?,'Transfer',?,?)", member, n, cardNo, acct)
        Exec("VIPCARD", "insert into cardno (memberno,storeno,cardno,cardkind,class,newticket,lastdate,issuedate,lastbrano,card_no,member_no) values (?,1,?,'C','N',70,'2024-01-01','2024-01-01','002',?,?)", member, n, cardNo, acct)
        ServerCard(cardNo, member, "002")
        Dim f = Open("Front051ToolStripMenuItem", "rfeditmember")
        Dialogs.Start()
        Click(f, "Button1")
        Ctl(f, "memberno").Text = member
        Click(f, "Button7")
        Click(f, "Button12")
        Assert.That(Dialogs.Seen, Has.Some.EqualTo("Error: 查無此卡號"), String.Join(" | ", Dialogs.Seen))
        Assert.That(Ctl(f, "Button19").Enabled, [Is].True)
        Exec("PCOIN", "insert into cardno (memberno,card_no,member_no,lastbrano,storeno,cardno,cardkind,class,newticket,newcredit,newbonus,lastdate) values (?,?,?,'001',1,?,'C','N',55,3,2,'2024-02-03')", member, cardNo, acct, n)
        Click(f, "Button12")
        Assert.That(Dialogs.Seen, Has.Some.Contains("已結束作業").And.Some.Contains(cardNo), String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("PCOIN", "select bday from cardno where memberno=? and lastbrano='001'", member), [Is].EqualTo("1991-03-04"))
        Assert.That(ServerSeen(cardNo), [Is].EqualTo("Booth" & Booth()))
        Assert.That(Ctl(f, "memberno").Text, [Is].Empty)
        f.Hide()
    End Sub
    ' eater F6 then F8 兌換券: the bonus is printed as a voucher instead: a PDF on the ticket printer, a B-card
    ' paperout row, a PAPER HANDCARD row with the machine, bonusout and bpaperout up, one PAPER form used.
    <Test> Public Sub PrintABonusVoucherInEater()
        Dim n = Uniq(), mach = "BV" & n, staff = "StaffS" & n, bonus0 = Teater("bonusout"), paper0 = Teater("bpaperout")
        Dim pdfs = If(Directory.Exists("/tmp/alderix/pdf"), Directory.GetFiles("/tmp/alderix/pdf", "*.pdf").Length, 0)
        Exec("WINGIFT", "insert into machine (machno,machine,logbrano) values (?,'Voucher Claw','001')", mach)
        Exec("WINGIFT", "delete from tmat where giftno='PAPER' and logbrano='001'")
        Exec("WINGIFT", "insert into tmat (giftno,gift,logbrano,stock,talking,beuse) values ('PAPER','Voucher','001',50,50,0)")
        Dim f = EaterStaff("f6button", "S" & n, 500)
        Enter(Ctl(f, "machno"), mach)
        Enter(Ctl(f, "vticket"), "12")
        Click(f, "f8button")
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains(Lang("msgremovepaper")))), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("WINGIFT", "select concat(ban,'/',cardkind,'/',right(paperno,5)) from paperout where user=?", staff), [Is].EqualTo("F6/B/00012"))
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardkind,'/',cardname,'/',addtick,'/',machno,'/',machine) from handcard where user=?", staff), [Is].EqualTo("F6/B/PAPER/12/" & mach & "/Voucher Claw"))
        Assert.That(Teater("bonusout") & "/" & Teater("bpaperout"), [Is].EqualTo((bonus0 + 12) & "/" & (paper0 + 12)))
        Assert.That(Scalar("WINGIFT", "select concat(stock,'/',talking,'/',beuse) from tmat where giftno='PAPER' and logbrano='001'"), [Is].EqualTo("49/49/1"))
        Assert.That(WaitUntil(Function() Directory.GetFiles("/tmp/alderix/pdf", "*.pdf").Length > pdfs, 30000), [Is].True)
        Assert.That(Ctl(f, "fungroup").Enabled, [Is].True)
        f.Close()
    End Sub
    ' eater F6 then F8 with the system's useday at 3: the printed voucher shows its last day (the day of issue is the first of the 3).
    <Test> Public Sub EaterVoucherShowsItsLastDay()
        Dim n = Uniq(), mach = "BD" & n, useday = Scalar("WINGIFT", "select useday from system")
        Exec("WINGIFT", "insert into machine (machno,machine,logbrano) values (?,'Dated Claw','001')", mach)
        Exec("WINGIFT", "update system set useday=3")
        Try
            AppForm("eater").Close()
            Dim f = EaterStaff("f6button", "S" & n, 500), pdfs = PdfCount()
            Enter(Ctl(f, "machno"), mach)
            Enter(Ctl(f, "vticket"), "12")
            Click(f, "f8button")
            Assert.That(WaitUntil(Function() PdfCount() > pdfs, 30000), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(LastPdfText(), Does.Contain(Today.AddDays(2).ToString("yyyy-MM-dd")))
            f.Close()
        Finally
            Exec("WINGIFT", "update system set useday=?", useday)
        End Try
    End Sub
    ' eater F3 with the IC reader on COM3 (no RF reader): the staff ID card, then the member card, inserted in the
    ' IC reader (ICcheckID, IC_Start): the purse on the card is rewritten and the re-issue logged.
    <Test> Public Sub ReissueWithTheIcReaderInEater()
        Dim n = Uniq(), member = "TJ" & n, user = "S" & n, re0 = Teater("reissue")
        Exec("WINGIFT", "insert into userid (id,name,bonus) values (?,?,500)", user, "Staff" & user)
        AppForm("eater").Close()
        SetPorts("NULL", 3)
        Try
            Dim f = Open("Front01ToolStripMenuItem", "eater")
            Dialogs.Start()
            Click(f, "f3button")
            Place(IcCardFile, Card("D", user, 0, 0, 0))
            Assert.That(WaitUntil(Function() CInt(Priv(f, "IDoK")) = 1 OrElse Dialogs.Seen.Count > 0, 8000), [Is].True)
            Assert.That(Dialogs.Seen, [Is].Empty)
            Lift()
            Enter(Ctl(f, "vticket"), "35")
            Place(IcCardFile, WithPoints(Card("M", member, 9, n, 100), 70))
            Assert.That(WaitUntil(Function() Tickets(IcCardFile) = 135, 15000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(Points(IcCardFile), [Is].EqualTo(70))
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains(Lang("msgdone")))), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',fntick,'/',addtick,'/',user) from handcard where memberno=?", member), [Is].EqualTo("F3/100/35/Staff" & user))
            Assert.That(Teater("reissue"), [Is].EqualTo(re0 + 35))
            WaitUntil(Function() False, 800)
            f.Close()
        Finally
            SetPorts(RfReader, 0)
        End Try
    End Sub

    ' Opens the desk the menu item picks for this area and POS setting, with message boxes answered.
    Shared Function Desk(item As String, form As String, area As String, pos As Integer) As Form
        Dialogs.Start(Dialogs.Answer)
        Return OpenDesk(item, form, area, pos)
    End Function

    Shared Sub Press(f As Form, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {New KeyEventArgs(k)})
        Application.DoEvents()
    End Sub

    ' The pole display (LCD stand-in on COM8) on or off, as the login sets it when comports.showlcd is 8 or 0;
    ' PoleSent reads what it was sent after its first bytes as Big5 (its ASCII reads the same).
    Private Const PoleFile As String = "/tmp/alderix/lcd.out"

    Private Sub PoleDisplayOn()
        CallByName(AppForm("userlogin"), "LCD_COM", CallType.Set, New IO.Ports.SerialPort("COM8", 9600))
        CallByName(AppForm("userlogin"), "LCD_Port", CallType.Let, 8)
    End Sub

    Private Sub PoleDisplayOff()
        CallByName(AppForm("userlogin"), "LCD_Port", CallType.Let, 0)
        CType(Field(AppForm("userlogin"), "LCD_COM"), IO.Ports.SerialPort).Close()
    End Sub

    Private Function PoleSent(from As Long) As String
        Return Text.Encoding.GetEncoding(950).GetString(IO.File.ReadAllBytes(PoleFile).Skip(CInt(from)).ToArray())
    End Function

    ' The other gift counters (POS, area C, area C with POS): a gift scanned, Button4, the member card's tickets
    ' pay its member price (sectick 40 under untick 50; an AU gift in area T) on the card, in pcoin.cardno, EXGLIST
    ' and the booth's stock.
    <TestCase("T", 1, "posexchange")>
    <TestCase("C", 0, "csoexchange")>
    <TestCase("C", 1, "csoposexchange")>
    Public Sub ExchangeAGiftWithTheCardsTicketsAtEachCounter(area As String, pos As Integer, form As String)
        Dim n = Uniq(), gift = "AU" & n.ToString("000000"), member = "TK" & n
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Card gift',50,'40',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Card gift',?,5,5,50,10)", gift, Booth())
        Exec("PCOIN", "insert into cardno (cardno,storeno,cardkind,memberno,lastticket) values (?,7,'C',?,500)", n, member)
        Dialogs.Start()
        Dim lcd0 = 0L
        If form = "csoexchange" Then
            PoleDisplayOn()
            AppForm(form).Close()
        End If
        Try
            Dim f = Desk("Front02ToolStripMenuItem", form, area, pos), cost0 = MonthCost()
            Click(f, "Button2")
            Enter(Ctl(f, "exbarcode"), gift)
            Assert.That(Ctl(f, "exticket").Text, [Is].EqualTo("50"), String.Join(" | ", Dialogs.Seen))
            lcd0 = New IO.FileInfo(PoleFile).Length
            Click(f, "Button4")
            Place(CardFile, Card("M", member, 7, n, 500))
            Assert.That(WaitUntil(Function() Tickets(CardFile) = 460, 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select talking from fgift where giftno=?", gift)) = 4), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=7", n), [Is].EqualTo(460))
            Assert.That(Scalar("WINGIFT", "select untick from exglist where giftno=?", gift), [Is].EqualTo(40))
            Assert.That(WaitUntil(Function() MonthCost() = cost0 + 10), [Is].True, "cost " & (MonthCost() - cost0))
            If form = "csoexchange" Then
                ' The display shows the balance after the exchange under its caption, in Big5.
                Assert.That(WaitUntil(Function() PoleSent(lcd0).Contains(Chr(27) & "qF剩餘票數:" & Space(17) & "460" & vbCr)), [Is].True, PoleSent(lcd0))
            End If
            Click(f, "Button2")
            f.Hide()
        Finally
            If form = "csoexchange" Then
                PoleDisplayOff()
                AppForm(form).Close()
            End If
        End Try
    End Sub

    ' exchange / posexchange: a gift whose name holds an apostrophe, exchanged with the card's tickets, keeps its name
    ' as it is in EXGLIST and the day list.
    <TestCase(0, "exchange")>
    <TestCase(1, "posexchange")>
    Public Sub ExchangeAGiftNamedWithAnApostrophe(pos As Integer, form As String)
        Dim n = Uniq(), gift = "GA" & n.ToString("000000"), member = "TA" & n
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Kid''s gift',50,'50',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Kid''s gift',?,5,5,50,10)", gift, Booth())
        Exec("PCOIN", "insert into cardno (cardno,storeno,cardkind,memberno,lastticket) values (?,7,'C',?,500)", n, member)
        Dim f = Desk("Front02ToolStripMenuItem", form, "T", pos)
        Click(f, "Button2")
        Enter(Ctl(f, "exbarcode"), gift)
        Click(f, "Button4")
        Place(CardFile, Card("M", member, 7, n, 500))
        Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select talking from fgift where giftno=?", gift)) = 4, 8000), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("WINGIFT", "select gift from exglist where giftno=?", gift), [Is].EqualTo("Kid's gift"))
        Assert.That(Scalar("WINGIFT", "select gift from daylist where giftno=?", gift), [Is].EqualTo("Kid's gift"))
        Click(f, "Button2")
        f.Hide()
    End Sub

    ' csoeater / csoposeater F2: after the staff ID card, the tickets keyed in go onto the member card,
    ' logged in HANDCARD and added to the day's tickout.
    <TestCase("C", 0, "csoeater")>
    <TestCase("C", 1, "csoposeater")>
    Public Sub IssueTicketsByHandInTheCsoDesks(area As String, pos As Integer, form As String)
        Dim n = Uniq(), member = "TY" & n, user = "S" & n, out0 = Teater("tickout")
        Exec("WINGIFT", "insert into userid (id,name,bonus) values (?,?,500)", user, "Staff" & user)
        Dialogs.Start()
        Dim f = StaffCard(Desk("Front01ToolStripMenuItem", form, area, pos), "f2button", user, {})
        EaterMemberCard(f, "40", member, n, 140)
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardkind,'/',fntick,'/',addtick,'/',user) from handcard where memberno=?", member), [Is].EqualTo("F2/T/100/40/Staff" & user))
        Assert.That(Teater("tickout"), [Is].EqualTo(out0 + 40))
        Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=9", n), [Is].EqualTo(140))
        f.Close()
    End Sub

    ' csoeater / csoposeater F5: Cancel in the card-kind InputBox cancels like 0: the staff card is let go and the
    ' desk is back at ESC, with no error and no second prompt (one would be answered 0).
    <TestCase("C", 0, "csoeater")>
    <TestCase("C", 1, "csoposeater")>
    Public Sub CancelTheCardKindInTheCsoDesks(area As String, pos As Integer, form As String)
        Dim n = Uniq(), user = "S" & n, faults As New List(Of String)
        Exec("WINGIFT", "insert into userid (id,name,bonus) values (?,?,500)", user, "Staff" & user)
        Dim onThread As Threading.ThreadExceptionEventHandler = Sub(o, e) faults.Add(e.Exception.Message)
        Dim boxes As New List(Of Form), cancel As New Timer With {.Interval = 100}
        AddHandler cancel.Tick, Sub()
                                    For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType() Is GetType(Form) AndAlso x.Visible AndAlso Not boxes.Contains(x)).ToList()
                                        boxes.Add(d)
                                        If boxes.Count > 1 Then faults.Add("asked again") : d.Controls.OfType(Of TextBox)().First().Text = "0"
                                        d.DialogResult = If(boxes.Count > 1, DialogResult.OK, DialogResult.Cancel)
                                    Next
                                End Sub
        AddHandler Application.ThreadException, onThread
        Try
            Dim f = Desk("Front01ToolStripMenuItem", form, area, pos)
            Click(f, "escbutton")
            Click(f, "f5button")
            cancel.Start()
            Place(CardFile, Card("D", user, 0, 0, 0))
            Assert.That(WaitUntil(Function() CStr(Priv(f, "Fun_Key")) = "ESC" Or faults.Count > 0, 8000), [Is].True, String.Join(" | ", Dialogs.Seen))
            Lift()
            Assert.That(faults, [Is].Empty)
            Assert.That(CInt(Priv(f, "IDoK")), [Is].EqualTo(0))
            f.Close()
        Finally
            cancel.Stop()
            RemoveHandler Application.ThreadException, onThread
        End Try
    End Sub

    ' csoeater / csoposeater F9 掃碼 (f8button): the tickets keyed in go to the member's mini-program account
    ' named by the QR code (id, time, md5 of id+time+token): the server's balance goes up, HANDCARD and tickout record it;
    ' an F5 deduction the same way takes its tickets off the balance.
    <TestCase("C", 0, "csoeater")>
    <TestCase("C", 1, "csoposeater")>
    Public Sub PostTicketsByQrCodeInTheCsoDesks(area As String, pos As Integer, form As String)
        Dim n = Uniq(), id = "MQ" & n, code = "QR" & n, user = "S" & n, out0 = Teater("tickout")
        ServerAdd("members", New JObject From {{"member_id", id}, {"code", code}, {"coin_num", 0}, {"ticket_num", 10}})
        Exec("WINGIFT", "insert into userid (id,name,bonus) values (?,?,500)", user, "Staff" & user)
        Dialogs.Start()
        Dim f = StaffCard(Desk("Front01ToolStripMenuItem", form, area, pos), "f2button", user, {})
        Enter(Ctl(f, "vticket"), "35")
        Click(f, "f8button")
        Assert.That(Ctl(f, "Panel3").Visible, [Is].True)
        Dim t = "20260101120000"
        Dim sum = String.Concat(Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.ASCII.GetBytes(code & t & "YOUR_API_TOKEN")).Select(Function(b) b.ToString("x2")))
        Enter(Ctl(f, "QrCode"), code & "," & t & "," & sum)
        Assert.That(WaitUntil(Function() Dialogs.Seen.Contains(id & ": 存票完成"), 10000), [Is].True, String.Join(" | ", Dialogs.Seen))
        Dim m = ServerRow("members", "member_id", id)
        Assert.That(CInt(m("ticket_num")), [Is].EqualTo(45))
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardno,'/',fntick,'/',addtick) from handcard where memberno=?", id), [Is].EqualTo("F2/" & id & "/10/35"))
        Assert.That(Teater("tickout"), [Is].EqualTo(out0 + 35))
        StaffCard(f, "f5button", user, {"1"})
        Enter(Ctl(f, "vticket"), "20")
        Click(f, "f8button")
        Enter(Ctl(f, "QrCode"), code & "," & t & "," & sum)
        Assert.That(WaitUntil(Function() Dialogs.Seen.Contains(id & ": 存票完成"), 10000), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(CInt(ServerRow("members", "member_id", id)("ticket_num")), [Is].EqualTo(25))
        Assert.That(Ctl(f, "newtick").Text, [Is].EqualTo("25"))
        Click(f, "escbutton")
        f.Close()
    End Sub

    ' csocombocard (csoexchange Button14): Button5 zeroes a Funcard, then Button8 merges its tickets into an
    ' activated member card whose account the branch server knows: pcoin and rfhandcard take the tickets.
    <Test> Public Sub MergeAnAccountInCsocombocard()
        Dim n = Uniq(), src = "TNR" & n.ToString("000000000"), member = "T0R" & n.ToString("000000000"), cardNo = "0004" & n.ToString("X6")
        Exec("PCOIN", "insert into cardno (memberno,card_no,lastbrano,storeno,cardno,cardkind,class,newticket,lastdate) values (?,?,'001',2,?,'C','N',100,'2024-01-01')", member, cardNo, n)
        ServerCard(cardNo, member, "001")
        Dialogs.Start(DialogResult.Yes)
        Dim ex = Desk("Front02ToolStripMenuItem", "csoexchange", "C", 0)
        Click(ex, "Button2")
        Click(ex, "Button14")
        Dim f = AppForm("csocombocard")
        Click(f, "Button5")
        Place(CardFile, Card("M", src, 8, n, 60))
        Assert.That(WaitUntil(Function() Tickets(CardFile) = 0 AndAlso Ctl(f, "eticket").Text = "60", 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Lift()
        Click(f, "Button8")
        Place(CardFile, ActivatedCard(member, n, 4))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("完成合併")), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Scalar("PCOIN", "select newticket from cardno where card_no=?", cardNo), [Is].EqualTo(160))
        Assert.That(Scalar("WINGIFT", "select concat(fntick,'/',addtick) from rfhandcard where memberno=?", member), [Is].EqualTo("100/60"))
        Assert.That(Tickets(CardFile), [Is].EqualTo(5))
        f.Hide()
        ex.Hide()
    End Sub

    ' exchange / posexchange, freshly opened: Button3 贈出退回 (Yes), a gift scanned, Button4 then Button16: the returned gift goes back to the
    ' booth's stock, a voucher for its tickets is printed (a CB paperout row, one PAPER form used) and its cost booked on the month's totalrate row.
    <TestCase(0, "exchange")>
    <TestCase(1, "posexchange")>
    Public Sub ReturnAGiftForAVoucherInExchange(pos As Integer, form As String)
        Dim n = Uniq(), gift = "GR" & n.ToString("000000")
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Back gift',37,'37',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Back gift',?,5,5,37,10)", gift, Booth())
        Exec("WINGIFT", "delete from tmat where giftno='PAPER' and logbrano='001'")
        Exec("WINGIFT", "insert into tmat (giftno,gift,logbrano,stock,talking,beuse) values ('PAPER','Voucher','001',50,50,0)")
        Dim cb0 = CInt(Scalar("WINGIFT", "select count(*) from paperout where ban='CB' and right(paperno,5)='00037'"))
        WaitUntil(Function() False, 1000) ' the voucher number is stamped to the second: none shared with the case before
        AppForm(form).Close()
        Dim f = OpenDesk("Front02ToolStripMenuItem", form, "T", pos), cost0 = MonthCost()
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        Click(f, "Button3")
        Assert.That(Ctl(f, "exlable").Text, [Is].EqualTo(Ctl(f, "Button3").Text))
        Enter(Ctl(f, "exbarcode"), gift)
        Assert.That(Ctl(f, "exticket").Text, [Is].EqualTo("37"), String.Join(" | ", Dialogs.Seen))
        Click(f, "Button4")
        Click(f, "Button16")
        Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select talking from fgift where giftno=?", gift)) = 6), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("WINGIFT", "select count(*) from paperout where ban='CB' and right(paperno,5)='00037'"), [Is].EqualTo(cb0 + 1))
        Assert.That(Scalar("WINGIFT", "select stock from tmat where giftno='PAPER' and logbrano='001'"), [Is].EqualTo(49))
        Assert.That(MonthCost(), [Is].EqualTo(cost0 + 10), Scalar("WINGIFT", "select group_concat(date) from totalrate where kindno='A'"))
        Click(f, "Button2")
        f.Hide()
    End Sub

    ' exchange / posexchange Button16 with the system's useday at 3: the voucher printed for the returned gift shows its
    ' last day (exchange counts the day of issue as the first of the 3, posexchange adds the 3 days to it).
    <TestCase(0, "exchange", 2)>
    <TestCase(1, "posexchange", 3)>
    Public Sub ReturnVoucherShowsItsLastDay(pos As Integer, form As String, days As Integer)
        Dim n = Uniq(), gift = "GV" & n.ToString("000000"), useday = Scalar("WINGIFT", "select useday from system")
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Dated gift',29,'29',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Dated gift',?,5,5,29,10)", gift, Booth())
        Exec("WINGIFT", "update system set useday=3")
        Try
            WaitUntil(Function() False, 1000) ' the voucher number is stamped to the second: none shared with the case before
            AppForm(form).Close()
            Dim f = OpenDesk("Front02ToolStripMenuItem", form, "T", pos), pdfs = PdfCount()
            Dialogs.Start(DialogResult.Yes)
            Click(f, "Button2")
            Click(f, "Button3")
            Enter(Ctl(f, "exbarcode"), gift)
            Click(f, "Button4")
            Click(f, "Button16")
            Assert.That(WaitUntil(Function() PdfCount() > pdfs, 20000), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(LastPdfText(), Does.Contain(Today.AddDays(days).ToString("yyyy-MM-dd")))
            Click(f, "Button2")
            f.Hide()
        Finally
            Exec("WINGIFT", "update system set useday=?", useday)
        End Try
    End Sub

    ' exchange: selecting a line shows its name; Button6 (F2) changes a line's quantity (KeyData, Enter), as does a double-click on it: the line and the total follow; Button10 takes
    ' a scanned voucher out again (paperout mark cleared); the keys F8 / F5 open the voucher box and confirm.
    <Test> Public Sub ChangeQuantityAndRemoveAVoucherInExchange()
        Dim n = Uniq(), gift = "GQ" & n.ToString("000000"), paper = Format(Now, "yyMMdd") & "4" & (n Mod 100000).ToString("00000") & "00015"
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Qty gift',20,'20',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Qty gift',?,5,5,20,10)", gift, Booth())
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind,mark) values (?,?,'T','')", paper, Today.ToString("yyyy-MM-dd"))
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Click(f, "Button2")
        Enter(Ctl(f, "exbarcode"), gift)
        Dim g = CType(Ctl(f, "Grid1"), DataGridView)
        g.CurrentCell = g.Rows(1).Cells(0)
        g.CurrentCell = g.Rows(0).Cells(0)
        Assert.That(Ctl(f, "GroupBox4").Text, [Is].EqualTo("Qty gift"))
        Click(f, "Button6")
        Assert.That(Ctl(f, "KeyData").Visible, [Is].True)
        Enter(Ctl(f, "KeyData"), "3")
        Assert.That(CStr(g.Rows(0).Cells(3).Value) & "/" & Ctl(f, "exticket").Text, [Is].EqualTo("3/60"))
        g.CurrentCell = g.Rows(0).Cells(3)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {EventArgs.Empty})
        Enter(Ctl(f, "KeyData"), "2")
        Assert.That(Ctl(f, "exticket").Text, [Is].EqualTo("40"))
        Press(f, Keys.F8)
        Assert.That(Ctl(f, "GroupBox6").Visible, [Is].True)
        Enter(Ctl(f, "paperno"), paper)
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", paper), [Is].EqualTo("*"))
        Click(f, "Button10")
        Assert.That(Scalar("WINGIFT", "select mark from paperout where paperno=?", paper), [Is].EqualTo(""))
        Assert.That(Ctl(f, "Paper_total").Text, [Is].EqualTo("0"))
        Press(f, Keys.F5)
        Assert.That(Dialogs.Seen, Has.Some.Contains("兌換券未輸入"))
        Click(f, "Button11")
        Click(f, "Button2")
        f.Hide()
    End Sub

    ' exchange: a B voucher scanned and taken out again (Button10), then a T voucher pays (Button12): the day's
    ' bpaperin is unchanged and tpaperin takes the T voucher.
    <Test> Public Sub RemovedVoucherLeavesTheDaysKindTotalsInExchange()
        Dim n = Uniq(), gift = "GK" & n.ToString("000000"), stamp = Format(Now, "yyMMdd") & "5" & (n Mod 100000).ToString("00000")
        Dim bPaper = stamp & "00030", tPaper = stamp & "00025"
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Kind gift',20,'20',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Kind gift',?,5,5,20,10)", gift, Booth())
        Exec("WINGIFT", "insert into paperout (paperno,outdate,cardkind,mark) values (?,?,'B',''),(?,?,'T','')", bPaper, Today.ToString("yyyy-MM-dd"), tPaper, Today.ToString("yyyy-MM-dd"))
        Dim b0 = Teater("bpaperin"), t0 = Teater("tpaperin")
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Click(f, "Button2")
        Enter(Ctl(f, "exbarcode"), gift)
        Click(f, "Button7")
        Enter(Ctl(f, "paperno"), bPaper)
        Click(f, "Button10")
        Enter(Ctl(f, "paperno"), tPaper)
        Click(f, "Button12")
        Assert.That(Teater("bpaperin") & "/" & Teater("tpaperin"), [Is].EqualTo(b0 & "/" & (t0 + 25)), String.Join(" | ", Dialogs.Seen))
        Click(f, "Button2")
        f.Hide()
    End Sub

    ' eater F2 then F8 兌換券: the hand-issued tickets are printed as a T voucher: a T paperout row, a PAPER
    ' HANDCARD row, the day's tickout and tpaperout up.
    <Test> Public Sub PrintATicketVoucherInEater()
        Dim n = Uniq(), staff = "StaffS" & n, out0 = Teater("tickout"), paper0 = Teater("tpaperout")
        Exec("WINGIFT", "delete from tmat where giftno='PAPER' and logbrano='001'")
        Exec("WINGIFT", "insert into tmat (giftno,gift,logbrano,stock,talking,beuse) values ('PAPER','Voucher','001',50,50,0)")
        Dim f = EaterStaff("f2button", "S" & n, 500)
        Enter(Ctl(f, "vticket"), "13")
        Click(f, "f8button")
        Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains(Lang("msgremovepaper")))), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("WINGIFT", "select concat(ban,'/',cardkind,'/',right(paperno,5)) from paperout where user=?", staff), [Is].EqualTo("F2/T/00013"))
        Assert.That(Scalar("WINGIFT", "select concat(handkind,'/',cardkind,'/',cardname,'/',fntick,'/',addtick) from handcard where user=?", staff), [Is].EqualTo("F2/T/PAPER/0/13"))
        Assert.That(Teater("tickout") & "/" & Teater("tpaperout"), [Is].EqualTo((out0 + 13) & "/" & (paper0 + 13)))
        Assert.That(Ctl(f, "fungroup").Enabled, [Is].True)
        f.Close()
    End Sub

    ' eater keys: F3 works as f3button; while a job waits for the member card (fungroup off) F6 is ignored;
    ' Esc clears the job, after which F6 works again.
    <Test> Public Sub EaterFunctionKeys()
        Dim n = Uniq()
        Exec("WINGIFT", "insert into userid (id,name,bonus) values (?,?,500)", "S" & n, "StaffS" & n)
        Dim f = Open("Front01ToolStripMenuItem", "eater")
        Dialogs.Start()
        Press(f, Keys.Escape)
        Press(f, Keys.F3)
        Assert.That(Ctl(f, "funhead").Text & "/" & Ctl(f, "InsrtMSG").Text, [Is].EqualTo(Ctl(f, "f3button").Text & "/請放上ID卡"))
        Place(CardFile, Card("D", "S" & n, 0, 0, 0))
        Assert.That(WaitUntil(Function() CInt(Priv(f, "IDoK")) = 1, 8000), [Is].True, String.Join(" | ", Dialogs.Seen))
        Lift()
        Enter(Ctl(f, "vticket"), "5")
        Assert.That(Ctl(f, "fungroup").Enabled, [Is].False)
        Press(f, Keys.F6)
        Assert.That(Ctl(f, "funhead").Text, [Is].EqualTo(Ctl(f, "f3button").Text))
        Press(f, Keys.Escape)
        Assert.That(Ctl(f, "InsrtMSG").Visible Or Not Ctl(f, "fungroup").Enabled, [Is].False)
        Press(f, Keys.F6)
        Assert.That(Ctl(f, "funhead").Text, [Is].EqualTo(Ctl(f, "f6button").Text))
        Click(f, "escbutton")
        f.Close()
    End Sub

    ' csoexchange / csoposexchange: Button17 (the system's exrate, here 80%) discounts the line; Button4 then
    ' Button16 (F9 掃碼) pays with the member's mini-program QR code: the server's balance, the booth's stock
    ' and subpaybox take the discounted tickets.
    <TestCase("C", 0, "csoexchange")>
    <TestCase("C", 1, "csoposexchange")>
    Public Sub PayADiscountedGiftByQrCodeAtTheCsoCounters(area As String, pos As Integer, form As String)
        Dim n = Uniq(), gift = "GZ" & n.ToString("000000"), id = "MZ" & n, code = "QZ" & n
        ServerAdd("members", New JObject From {{"member_id", id}, {"code", code}, {"coin_num", 0}, {"ticket_num", 100}})
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Qr gift',30,'30',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Qr gift',?,5,5,30,10)", gift, Booth())
        Exec("WINGIFT", "update system set exrate=80")
        Dialogs.Start()
        Dim lcd0 = New IO.FileInfo(PoleFile).Length
        PoleDisplayOn()
        Try
            AppForm(form).Close()
            Dim f = Desk("Front02ToolStripMenuItem", form, area, pos)
            Click(f, "Button2")
            Enter(Ctl(f, "exbarcode"), gift)
            Dim g = CType(Ctl(f, "Grid1"), DataGridView)
            g.CurrentCell = g.Rows(0).Cells(0)
            Click(f, "Button17")
            Assert.That(Ctl(f, "exticket").Text, [Is].EqualTo("24"), String.Join(" | ", Dialogs.Seen))
            ' The quantity keyed again (F2): the display shows unit x quantity = the line's total.
            Click(f, "Button6")
            Enter(Ctl(f, "KeyData"), "1")
            Assert.That(WaitUntil(Function() PoleSent(lcd0).Contains("@24x1=24" & vbCr)), [Is].True, String.Join(" | ", Dialogs.Seen))
            Click(f, "Button4")
            Click(f, "Button16")
            Dim t = "20260101120000"
            Dim sum = String.Concat(Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.ASCII.GetBytes(code & t & "YOUR_API_TOKEN")).Select(Function(b) b.ToString("x2")))
            Enter(Ctl(f, "QrCode"), code & "," & t & "," & sum)
            Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select count(*) from subpaybox where memberno=?", id)) > 0, 10000), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Scalar("WINGIFT", "select extick from subpaybox where memberno=?", id), [Is].EqualTo(24))
            Dim m = ServerRow("members", "member_id", id)
            Assert.That(CInt(m("ticket_num")), [Is].EqualTo(76))
            Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select talking from fgift where giftno=?", gift)) = 4), [Is].True)
            Click(f, "Button2")
            f.Close()
        Finally
            Exec("WINGIFT", "update system set exrate=100")
            PoleDisplayOff()
        End Try
    End Sub

    ' memberpromo Button4 掃碼: the member no. scanned instead of a card: the branch server is asked for the card,
    ' the member's account at this branch takes the promotion's tickets and MEMPROMO records it.
    <Test> Public Sub AwardAPromotionByQrCodeInMemberpromo()
        Dim n = Uniq(), member = "TQR" & n.ToString("000000000"), cardNo = "0005" & n.ToString("X6"), promo = "QrPromo" & n
        Exec("WINGIFT", "delete from promoset where ban='B' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,ticketqty,nvip) values ('B','A',?,?,1,25,1)", "Q" & n, promo)
        Exec("VIPCARD", "insert into member (memberno,class,certificateno,checkforeign,birthday,date,brano,storeno,cardno,fullname,card_no,member_no) values (?,'M','X1',1,'1990-01-02','2020-01-01','001',1,?,'Qr member',?,?)", member, n, cardNo, "AQ" & n)
        Exec("PCOIN", "insert into cardno (memberno,card_no,member_no,lastbrano,storeno,cardno,cardkind,class,newticket,lastdate) values (?,?,?,'001',1,?,'C','N',100,'2024-01-01')", member, cardNo, "AQ" & n, n)
        ServerCard(cardNo, member, "001")
        AppForm("memberpromo").Close()
        Dim ex = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Dim f = PickPromo(ex, "memberpromo", promo)
        Click(f, "Button4")
        Assert.That(Ctl(f, "QRCODE").Visible, [Is].True)
        Enter(Ctl(f, "QRCODE"), LCase(member))
        Assert.That(WaitUntil(Function() Dialogs.Seen.Contains("結束: 完成兌換"), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Scalar("PCOIN", "select newticket from cardno where card_no=?", cardNo), [Is].EqualTo(125))
        Assert.That(Scalar("PCOIN", "select concat(promono,'/',ticketqty) from mempromo where memberno=?", member), [Is].EqualTo("Q" & n & "/25"))
        Click(f, "Button1")
        f.Close()
    End Sub

    ' memberpromo Button4 掃碼 for a member whose card is not activated (no card_no): a promotion of points only
    ' adds the points to the member's cardno row and keeps the tickets stored there.
    <Test> Public Sub QrCodePromotionKeepsTheTicketsOfAMemberWithoutAnActivatedCard()
        Dim n = Uniq(), member = "TQN" & n.ToString("000000000"), promo = "QrPts" & n
        Exec("WINGIFT", "delete from promoset where ban='B' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,ticketqty,pointqty,nvip) values ('B','A',?,?,1,0,5,1)", "N" & n, promo)
        Exec("VIPCARD", "insert into member (memberno,class,certificateno,checkforeign,birthday,date,brano,storeno,cardno,fullname,card_no,member_no) values (?,'M','X1',1,'1990-01-02','2020-01-01','001',1,?,'Qr member','','')", member, n)
        Exec("PCOIN", "insert into cardno (memberno,storeno,cardno,cardkind,class,lastticket,lastpoint) values (?,0,?,'C','N',40,0)", member, n)
        AppForm("memberpromo").Close()
        Dim ex = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Dim f = PickPromo(ex, "memberpromo", promo)
        Click(f, "Button4")
        Enter(Ctl(f, "QRCODE"), member)
        Assert.That(WaitUntil(Function() Dialogs.Seen.Contains("結束: 完成兌換"), 10000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Scalar("PCOIN", "select concat(lastticket,'/',lastpoint) from cardno where cardno=? and storeno=0", n), [Is].EqualTo("40/5"))
        Click(f, "Button1")
        f.Close()
    End Sub

    ' exchange voucher box: a number typed by hand (not the 17 characters of a scan) is refused by the scanner
    ' guard (Timer1) and cleared; after Button17 and a staff ID card, hand entry is let through.
    <Test> Public Sub HandTypedVoucherNeedsAStaffCardInExchange()
        Dim n = Uniq(), user = "S" & n
        Exec("WINGIFT", "insert into userid (id,name,bonus) values (?,?,0)", user, "Staff" & user)
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Click(f, "Button2")
        Click(f, "Button7")
        Ctl(f, "paperno").Text = "12345"
        Assert.That(WaitUntil(Function() Dialogs.Seen.Contains("Error: 請使用掃描槍"), 8000), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(WaitUntil(Function() Ctl(f, "paperno").Text = ""), [Is].True)
        Click(f, "Button17")
        Place(CardFile, Card("D", user, 0, 0, 0))
        Assert.That(WaitUntil(Function() CBool(Priv(f, "KeyOk")), 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(Priv(f, "LocalUser"), [Is].EqualTo("Staff" & user))
        Lift()
        Dialogs.Seen.Clear()
        Ctl(f, "paperno").Text = "12345"
        WaitUntil(Function() False, 4000)
        Assert.That(Dialogs.Seen, [Is].Empty)
        Assert.That(Ctl(f, "paperno").Text, [Is].EqualTo("12345"))
        Click(f, "Button7")
        Assert.That(Priv(f, "KeyOk"), [Is].False)
        Click(f, "Button11")
        Click(f, "Button2")
        f.Hide()
    End Sub

    ' exchange Button3 贈出退回 (after Button5 back and forth), a gift scanned, Button4 and the member card: the
    ' returned gift's tickets go back onto the card and into pcoin, the gift back into the booth's stock.
    <Test> Public Sub ReturnAGiftOntoTheCardInExchange()
        Dim n = Uniq(), gift = "GB" & n.ToString("000000"), member = "TR" & n
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Back gift',37,'37',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Back gift',?,5,5,37,10)", gift, Booth())
        Exec("PCOIN", "insert into cardno (cardno,storeno,cardkind,memberno,lastticket) values (?,7,'C',?,200)", n, member)
        Dim f = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button2")
        Click(f, "Button3")
        Click(f, "Button5")
        Assert.That(Ctl(f, "exlable").Text, [Is].EqualTo("兌換贈品"))
        Click(f, "Button3")
        Assert.That(Ctl(f, "exlable").Text, [Is].EqualTo(Ctl(f, "Button3").Text))
        Enter(Ctl(f, "exbarcode"), gift)
        Click(f, "Button4")
        Place(CardFile, Card("M", member, 7, n, 200))
        Assert.That(WaitUntil(Function() Tickets(CardFile) = 237, 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
        Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select talking from fgift where giftno=?", gift)) = 6), [Is].True, String.Join(" | ", Dialogs.Seen))
        Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=7", n), [Is].EqualTo(237))
        Click(f, "Button2")
        f.Hide()
    End Sub

    ' memberpromo birthday gift (promotion PA): a member whose birthday is not this month is refused, one who took
    ' this year's gift (3001 in MEMPROMO) is refused too; the card keeps its tickets.
    <Test> Public Sub BirthdayPromotionRulesInMemberpromo()
        Dim n = Uniq(), m = Uniq(), away = "TBA" & n, taken = "TBB" & m, promo = "Birthday" & n
        Exec("WINGIFT", "delete from promoset where ban='P' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,ticketqty,nvip) values ('P','A','3001',?,1,25,1)", promo)
        Exec("VIPCARD", "insert into member (memberno,class,fullname,birthday) values (?,'M','Away',?),(?,'M','Taken',?)", away, Today.AddMonths(6).ToString("1990-MM-15"), taken, Today.ToString("1990-MM-15"))
        Exec("VIPCARD", "insert into mempromo (date,vtime,promono,memberno) values (?,?,3001,?)", Today.ToString("yyyy-MM-dd"), Today.ToString("yyyy-MM-dd") & " 09:00:00", taken)
        Exec("PCOIN", "insert into cardno (memberno,storeno,cardno,cardkind,class,lastticket) values (?,4,?,'C','N',100),(?,4,?,'C','N',100)", away, n, taken, m)
        AppForm("memberpromo").Close()
        Dim ex = Open("Front02ToolStripMenuItem", "exchange")
        Dialogs.Start()
        Click(ex, "Button2")
        Click(ex, "Button13")
        Dim f = AppForm("memberpromo")
        For Each c In {Tuple.Create(away, n, "Error: 本月非壽星"), Tuple.Create(taken, m, "本年度生日禮已領取過")}
            CType(f.Controls.Cast(Of Control).First(Function(x) TypeOf x Is Button AndAlso x.Text = promo), Button).PerformClick()
            Click(f, "Button2")
            Place(CardFile, Card("M", c.Item1, 4, c.Item2, 100))
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains(c.Item3)), 8000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(Tickets(CardFile), [Is].EqualTo(100))
            Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=4", c.Item2), [Is].EqualTo(100))
            Lift()
            Click(f, "Button1")
        Next
        f.Close()
    End Sub

    ' combocard: leaving the screen while it waits for a card asks to cancel; Yes stops the wait, so a card put on
    ' the reader afterwards is left alone, and Button5 is offered again.
    <Test> Public Sub LeavingCombocardWhileWaitingCancels()
        Dim n = Uniq(), member = "TNR" & n.ToString("000000000")
        Dim ex = Open("Front02ToolStripMenuItem", "exchange")
        Click(ex, "Button2")
        Click(ex, "Button14")
        Dim f = AppForm("combocard")
        Dialogs.Start(DialogResult.Yes)
        Click(f, "Button5")
        Assert.That(Ctl(f, "InsrtMSG").Visible, [Is].True)
        GetType(Form).GetMethod("OnDeactivate", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {EventArgs.Empty})
        Assert.That(Dialogs.Seen, Has.Some.StartsWith("取消作業: "))
        Assert.That(Ctl(f, "InsrtMSG").Visible, [Is].False)
        Assert.That(Ctl(f, "Button5").Enabled, [Is].True)
        Place(CardFile, Card("M", member, 8, n, 60))
        WaitUntil(Function() False, 2000)
        Assert.That(Tickets(CardFile), [Is].EqualTo(60))
        f.Hide()
    End Sub

    ' eater F1 then F8 兌換券: the tickets counted by eater 1 are printed as a voucher instead of going onto a card:
    ' a T paperout row (ban F1), the day's tickout and tpaperout up; then the desk waits for the next count.
    <Test> Public Sub PrintEaterTicketsAsAVoucher()
        Dim out0 = Teater("tickout"), paper0 = Teater("tpaperout")
        Dim f1 = CInt(Scalar("WINGIFT", "select count(*) from paperout where ban='F1' and cardkind='T' and right(paperno,5)='00027'"))
        Exec("WINGIFT", "delete from tmat where giftno='PAPER' and logbrano='001'")
        Exec("WINGIFT", "insert into tmat (giftno,gift,logbrano,stock,talking,beuse) values ('PAPER','Voucher','001',50,50,0)")
        SetPorts(RfReader, 0, ", ticka=4")
        IO.File.WriteAllText("/tmp/alderix/eater1.count", "27" & vbLf)
        Dim f = Open("Front01ToolStripMenuItem", "eater")
        Try
            Dialogs.Start()
            PressF1(f)
            Assert.That(Ctl(f, "vticket").Text, [Is].EqualTo("27"))
            Click(f, "f8button")
            Assert.That(Dialogs.Seen, Has.Some.Contains(Lang("msgremovepaper")))
            Assert.That(Teater("tickout") & "/" & Teater("tpaperout"), [Is].EqualTo((out0 + 27) & "/" & (paper0 + 27)))
            Assert.That(Scalar("WINGIFT", "select count(*) from paperout where ban='F1' and cardkind='T' and right(paperno,5)='00027'"), [Is].EqualTo(f1 + 1))
            Assert.That(Scalar("WINGIFT", "select stock from tmat where giftno='PAPER' and logbrano='001'"), [Is].EqualTo(49))
        Finally
            Guard.Stop()
            Click(f, "escbutton")
            f.Close()
            SetPorts(RfReader, 0, ", ticka=0")
        End Try
    End Sub

    ' exchange with the IC reader on COM3 (no RF reader): a gift scanned, Button4, the member card inserted in the IC
    ' reader pays for it (Pollreader, IC_Start): the card's purse, pcoin.cardno and the booth's stock.
    <Test> Public Sub ExchangeAGiftWithTheIcReader()
        Dim n = Uniq(), gift = "GI" & n.ToString("000000"), member = "TJ" & n
        Exec("WINGIFT", "insert into mgift (logbrano,giftno,gift,untick,sectick,unpri,stock) values ('001',?,'Ic gift',50,'50',10,5)", gift)
        Exec("WINGIFT", "insert into fgift (logbrano,giftno,gift,booth,talking,stock,untick,unpri) values ('001',?,'Ic gift',?,5,5,50,10)", gift, Booth())
        Exec("PCOIN", "insert into cardno (cardno,storeno,cardkind,memberno,lastticket) values (?,7,'C',?,500)", n, member)
        AppForm("exchange").Close()
        SetPorts("NULL", 3)
        Try
            Dim f = Open("Front02ToolStripMenuItem", "exchange")
            Dialogs.Start()
            Click(f, "Button2")
            Enter(Ctl(f, "exbarcode"), gift)
            Click(f, "Button4")
            Place(IcCardFile, Card("M", member, 7, n, 500))
            Assert.That(WaitUntil(Function() Tickets(IcCardFile) = 450, 15000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(WaitUntil(Function() CInt(Scalar("WINGIFT", "select talking from fgift where giftno=?", gift)) = 4), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=7", n), [Is].EqualTo(450))
            Click(f, "Button2")
            WaitUntil(Function() False, 800)
            f.Close()
        Finally
            SetPorts(RfReader, 0)
        End Try
    End Sub

    ' memberpromo with the IC reader on COM3 (no RF reader): a promotion awarded to a card inserted in the IC reader
    ' (Pollreader, IC_Start): the card's purse and MEMPROMO.
    <Test> Public Sub AwardAPromotionWithTheIcReader()
        Dim n = Uniq(), member = "TQI" & n, promo = "IcPromo" & n
        Exec("WINGIFT", "delete from promoset where ban='B' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,ticketqty,nvip) values ('B','A',?,?,1,25,1)", "I" & n, promo)
        Exec("VIPCARD", "insert into member (memberno,class,fullname,birthday) values (?,'M','Ic member','1990-01-02')", member)
        Exec("PCOIN", "insert into cardno (memberno,storeno,cardno,cardkind,class,lastticket) values (?,4,?,'C','N',100)", member, n)
        AppForm("exchange").Close()
        AppForm("memberpromo").Close()
        SetPorts("NULL", 3)
        Try
            Dim ex = Open("Front02ToolStripMenuItem", "exchange")
            Dialogs.Start()
            Dim f = PickPromo(ex, "memberpromo", promo)
            Click(f, "Button2")
            Place(IcCardFile, Card("M", member, 4, n, 100))
            Assert.That(WaitUntil(Function() Tickets(IcCardFile) = 125, 15000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(WaitUntil(Function() CInt(If(Scalar("PCOIN", "select ticketqty from mempromo where memberno=?", member), 0)) = 25), [Is].True, String.Join(" | ", Dialogs.Seen))
            WaitUntil(Function() False, 800)
            f.Close()
            ex.Close()
        Finally
            SetPorts(RfReader, 0)
        End Try
    End Sub

    ' memberpromo with the IC reader: a promotion taking 50 points from a card holding 10 is refused (點數不足);
    ' the card keeps its points and no MEMPROMO row is written.
    <Test> Public Sub PromotionTakingMorePointsThanTheCardHoldsWithTheIcReader()
        Dim n = Uniq(), member = "TQJ" & n, promo = "IcPts" & n
        Exec("WINGIFT", "delete from promoset where ban='B' and itemno='A'")
        Exec("WINGIFT", "insert into promoset (ban,itemno,promono,promoname,break,pointqty,nvip) values ('B','A',?,?,1,-50,1)", "J" & n, promo)
        Exec("VIPCARD", "insert into member (memberno,class,fullname,birthday) values (?,'M','Ic member','1990-01-02')", member)
        AppForm("exchange").Close()
        AppForm("memberpromo").Close()
        SetPorts("NULL", 3)
        Try
            Dim ex = Open("Front02ToolStripMenuItem", "exchange")
            Dialogs.Start()
            Dim f = PickPromo(ex, "memberpromo", promo)
            Click(f, "Button2")
            Place(IcCardFile, WithPoints(Card("M", member, 4, n, 100), 10))
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("點數不足")), 15000), [Is].True, String.Join(" | ", Dialogs.Seen))
            WaitUntil(Function() False, 800)
            Assert.That(Points(IcCardFile), [Is].EqualTo(10))
            Assert.That(Scalar("PCOIN", "select count(*) from mempromo where memberno=?", member), [Is].EqualTo(0))
            f.Close()
            ex.Close()
        Finally
            SetPorts(RfReader, 0)
        End Try
    End Sub

    ' combocard with the IC reader on COM3 (no RF reader): Button5 zeroes a Funcard inserted in the IC reader (IC_Zero).
    <Test> Public Sub ZeroACardWithTheIcReader()
        Dim n = Uniq(), fun = "TNR" & n.ToString("000000000")
        AppForm("exchange").Close()
        AppForm("combocard").Close()
        SetPorts("NULL", 3)
        Try
            Dim ex = Open("Front02ToolStripMenuItem", "exchange")
            Click(ex, "Button2")
            Click(ex, "Button14")
            Dim f = AppForm("combocard")
            Dialogs.Start(DialogResult.Yes)
            Click(f, "Button5")
            Place(IcCardFile, Card("M", fun, 8, n, 60))
            Assert.That(WaitUntil(Function() Tickets(IcCardFile) = 0, 15000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(Ctl(f, "ticket").Text, [Is].EqualTo("60"))
            WaitUntil(Function() False, 800)
            f.Close()
            ex.Close()
        Finally
            SetPorts(RfReader, 0)
        End Try
    End Sub

    ' combocard with the IC reader on COM3: when the card write of IC_Zero fails and the reader's recovery commands
    ' answer normally, the reset stops there: no HANDCARD row is written for tickets still on the card.
    <Test> Public Sub ZeroACardWithTheIcReaderStopsWhenTheWriteFails()
        Dim n = Uniq(), fun = "TNR" & n.ToString("000000000")
        AppForm("exchange").Close()
        AppForm("combocard").Close()
        SetPorts("NULL", 3)
        Dim breakWrite As New Timer With {.Interval = 10}
        Try
            Dim ex = Open("Front02ToolStripMenuItem", "exchange")
            Click(ex, "Button2")
            Click(ex, "Button14")
            Dim f = AppForm("combocard")
            ' Once the purse has been read (ticket shown), the card image turns into a directory: the reader still sees
            ' a card, but its write fails.
            AddHandler breakWrite.Tick, Sub()
                                            If Ctl(f, "ticket").Text = "60" AndAlso IO.File.Exists(IcCardFile) Then
                                                breakWrite.Stop()
                                                IO.File.Delete(IcCardFile)
                                                IO.Directory.CreateDirectory(IcCardFile)
                                            End If
                                        End Sub
            Dialogs.Start(DialogResult.Yes)
            Click(f, "Button5")
            breakWrite.Start()
            Place(IcCardFile, Card("M", fun, 8, n, 60))
            Assert.That(WaitUntil(Function() Dialogs.Seen.Any(Function(d) d.Contains("卡片讀寫錯誤請先清潔讀卡機")), 15000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            WaitUntil(Function() Ctl(f, "Msg").Text = "歸零完成請取回卡片", 4000)
            Assert.That(Scalar("WINGIFT", "select count(*) from handcard where memberno=?", fun), [Is].EqualTo(0))
            f.Close()
            ex.Close()
        Finally
            breakWrite.Dispose()
            If IO.Directory.Exists(IcCardFile) Then IO.Directory.Delete(IcCardFile)
            SetPorts(RfReader, 0)
        End Try
    End Sub

    ' csoeater / csoposeater F1: the tickets counted by eater 1 are credited to a member card put on the reader
    ' (the purse and pcoin.cardno), and the day's tickout goes up.
    <TestCase("C", 0, "csoeater")>
    <TestCase("C", 1, "csoposeater")>
    Public Sub CreditEaterTicketsToACardInTheCsoDesks(area As String, pos As Integer, form As String)
        Dim n = Uniq(), member = "TW" & n, out0 = Teater("tickout")
        SetPorts(RfReader, 0, ", ticka=4")
        IO.File.WriteAllText("/tmp/alderix/eater1.count", "33" & vbLf)
        AppForm(form).Close()
        Dim f = Desk("Front01ToolStripMenuItem", form, area, pos)
        Try
            PressF1(f)
            Assert.That(Ctl(f, "vticket").Text, [Is].EqualTo("33"))
            Place(CardFile, Card("M", member, 9, n, 100))
            Assert.That(WaitUntil(Function() Tickets(CardFile) = 133, 15000), [Is].True, String.Join(" | ", Dialogs.Seen) & " / " & Ctl(f, "Msg").Text)
            Assert.That(WaitUntil(Function() CInt(Scalar("PCOIN", "select lastticket from cardno where cardno=? and storeno=9", n)) = 133), [Is].True, String.Join(" | ", Dialogs.Seen))
            Assert.That(Teater("tickout"), [Is].EqualTo(out0 + 33))
        Finally
            Guard.Stop()
            Click(f, "escbutton")
            f.Close()
            SetPorts(RfReader, 0, ", ticka=0")
        End Try
    End Sub
End Class
