' Runs the main menu window. On load it sets the thread's UI culture, builds the window title from
' the login form's branch fields and copies the login's connection strings into form-level
' variables. When Lang_X is "C", it also turns the menu captions into Simplified Chinese. Almost
' every menu click only shows another form modelessly through its VB default instance, and a few
' choose between forms by userlogin.Area_Loca and userlogin.Pos_ready. The vbQUITE flag ties the
' exit item to the FormClosing handler, which refuses to close the window until the exit
' confirmation sets the flag. One item deletes rows older than 100 days from four tables through
' PCOINStr, so Load must have run before that purge.
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports System.Data.Odbc
Imports Microsoft.Win32
Partial Public Class tmenu
    Inherits System.Windows.Forms.Form

    Private Sub tmenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        Dim ItemX As ToolStripMenuItem
        ' RM looks up the resource set named ALDERIX.tmenu in this assembly, and CI is the
        ' Traditional Chinese (Taiwan) culture applied to the thread below.
        RM = New ResourceManager("ALDERIX.tmenu", System.Reflection.Assembly.GetExecutingAssembly())
        CI = New CultureInfo("zh-TW")
        ' Starting False means tmenu_FormClosing cancels every close request until
        ' Exit01ToolStripMenuItem_Click sets this True.
        vbQUITE = False
        ' Title example: Branch_Name "Main", Branch_NO "01" and Branch_User "U1" give
        ' "Main(01-U1)".
        Text = userlogin.Branch_Name + "(" + userlogin.Branch_NO + "-" + userlogin.Branch_User + ")"
        ' These strings are copied once, at load time, and later handlers use the copies (the
        ' purge uses PCOINStr). If userlogin is given new strings afterwards, this form does not
        ' see them.
        VIPCARDStr = userlogin.VIPCard_Str
        WinGiftStr = userlogin.WinGift_Str
        PCOINStr = userlogin.PCOIN_Str
        MDBStr = userlogin.MDB_Str

        ' Setting the UI culture here affects only resource lookups made later on this thread,
        ' such as forms created after this point. Controls this form already built keep their
        ' text. The culture is set whatever the value of Lang_X.
        Thread.CurrentThread.CurrentUICulture = CI
        ' Captions are converted only for "C". For every other value the menu keeps the text it
        ' was designed with.
        If userlogin.Lang_X = "C" Then
            I = 0
            GetMenus(mainMenu)
        End If
    End Sub
    Sub GetMenus(ByVal objControl As Control)
        Dim scMenuStrip As MenuStrip
        Dim toolStripItem As ToolStripItem
        Dim toolStripMenuItem As ToolStripMenuItem
        Dim I As Integer, Y As Integer
        ' DirectCast throws InvalidCastException unless objControl really is a MenuStrip. The only
        ' caller passes mainMenu.
        scMenuStrip = DirectCast(objControl, MenuStrip)
        For Each toolStripItem In scMenuStrip.Items
            ' StrConv with VbStrConv.SimplifiedChinese maps Traditional characters to Simplified
            ' ones, and &H804 is passed as the locale ID argument. The top-level captions are
            ' converted here, once each.
            toolStripItem.Text = StrConv(toolStripItem.Text, VbStrConv.SimplifiedChinese, &H804)
            ' This inner loop walks every top-level item again for each outer item. With 3
            ' top-level menus, every drop-down caption is converted 3 times. Each item is typed as
            ' ToolStripMenuItem, so a top-level item of any other ToolStripItem type raises
            ' InvalidCastException.
            For Each toolStripMenuItem In scMenuStrip.Items
                ' Only the direct drop-down children are converted; captions in deeper submenus
                ' are left as they are. An empty drop-down gives Count 0, so the loop body never
                ' runs.
                For Y = 0 To toolStripMenuItem.DropDownItems.Count - 1
                    toolStripMenuItem.DropDownItems.Item(Y).Text = StrConv(toolStripMenuItem.DropDownItems.Item(Y).Text, VbStrConv.SimplifiedChinese, &H804)
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' The handler ignores CloseReason, so the title-bar button, Alt+F4 and a Close call from other
    ''' code are all cancelled while vbQUITE is False.
    ''' </summary>
    Private Sub tmenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If vbQUITE = True Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub
    Private Sub Exit01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exit01ToolStripMenuItem.Click
        ' DefaultButton2 makes No the default, so pressing Enter does not quit. The prompt and
        ' caption texts come from GLang, keyed by Area_Loca.
        Result = MsgBox(GLang(userlogin.Area_Loca, "exityesno"), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgend"))
        If Result = MsgBoxResult.Yes Then
            ' The flag must be set before Close. Otherwise tmenu_FormClosing cancels the close and
            ' the window stays open.
            vbQUITE = True
            ' After the window closes, End stops the whole process at once, so every other form
            ' shown from this menu goes down with it.
            Me.Close()
            End
        Else

        End If
    End Sub
    Private Sub Data06ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Data06ToolStripMenuItem.Click
        ' Every Show call in this file opens the form's default instance modelessly and returns at
        ' once. Clicking the item again while the form is open reuses that instance, and a form
        ' that was closed is created anew on next use.
        payable.Show()
    End Sub


    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click

    End Sub

    Private Sub System01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System01ToolStripMenuItem.Click
        setsystem.Show()
    End Sub

    Private Sub From042ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles From042ToolStripMenuItem.Click
        shiyuissue.Show()
    End Sub

    Private Sub Front052ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front052ToolStripMenuItem.Click
        rfmember.Show()
    End Sub

    Private Sub Front053ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front053ToolStripMenuItem.Click

    End Sub

    Private Sub System04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System04ToolStripMenuItem.Click
        codeid.Show()
    End Sub

    Private Sub System09ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System09ToolStripMenuItem.Click
        setatm.Show()
    End Sub

    ''' <summary>
    ''' The Handles clause, not the method name, decides which menu item raises this handler, so
    ''' renaming the method leaves the binding unchanged.
    ''' </summary>
    Private Sub System08ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System08ToolStripMenuItem1.Click
        promoset.Show()
    End Sub

    Private Sub System10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System10ToolStripMenuItem.Click
        machcurr.Show()
    End Sub

    Private Sub Front09ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front09ToolStripMenuItem.Click
        dayteater.Show()
    End Sub

    Private Sub Day04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day04ToolStripMenuItem.Click
        btradelist.Show()
    End Sub

    ''' <summary>
    ''' Deletes, after a Yes/No confirmation, every row dated before the day 100 days ago from four
    ''' tables in the PCOINStr database.
    ''' </summary>
    Private Sub System11ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System11ToolStripMenuItem.Click
        Dim Today100 As Date
        ' DateAdd with "d" counts back 100 calendar days from Today, which has no time part, so
        ' the cutoff is a whole date.
        Today100 = DateAdd("d", -100, Today)
        ' The prompt shows the cutoff date and asks whether to delete the data before it. No is
        ' the default button. Only No returns early; Yes goes on to the deletes.
        Result = MsgBox("是否要刪除" + CStr(Today100) + "之前資料?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "刪除")
        If Result = MsgBoxResult.No Then
            Exit Sub
        Else
            ' Builds yyyy-MM-dd text. Str gives a positive number a leading space, Trim removes
            ' it, and prefixing "00" then keeping the right 2 characters pads month and day. Month
            ' 3 gives "003", then "03"; month 12 gives "0012", then "12". The year stays as it is,
            ' four digits.
            LogDay = Trim(Str(Year(Today100))) + "-" + Strings.Right("00" + Trim(Str(Month(Today100))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today100))), 2)
            ' The connection is opened outside the Try. If Open throws, the exception goes
            ' straight to the caller, nothing is deleted and no close is attempted. PConn,
            ' pConnCom, SQL and LogDay are form-level state shared with other code.
            PConn = New OdbcConnection(PCOINStr)
            PConn.Open()
            Try
                ' The comparison is strict, so rows dated on the cutoff day itself are kept. Zero
                ' padding makes the text order of same-format dates match their date order.
                SQL = "delete from subelecoins where vdate<?"
                pConnCom = New OdbcCommand(SQL, PConn)
                ' ODBC binds parameters by position to each ? placeholder; the name "@vdate" is
                ' not used for matching. Each command therefore carries exactly one value for its
                ' single ?.
                pConnCom.Parameters.AddWithValue("@vdate", LogDay)
                ' The four deletes run one after another without a transaction. If the third one
                ' throws, rows already removed by the first two stay removed, the fourth never
                ' runs, and the exception leaves this method after the Finally block.
                pConnCom.ExecuteNonQuery()
                ' Each command is disposed before pConnCom is pointed at the next one, so only the
                ' last or the failing command is still live when Finally runs.
                pConnCom.Dispose()
                SQL = "delete from subrealcoins where vdate<?"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@vdate", LogDay)
                pConnCom.ExecuteNonQuery()
                pConnCom.Dispose()
                SQL = "delete from subeleticket where vdate<?"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@vdate", LogDay)
                pConnCom.ExecuteNonQuery()
                pConnCom.Dispose()
                SQL = "delete from subrealticket where vdate<?"
                pConnCom = New OdbcCommand(SQL, PConn)
                pConnCom.Parameters.AddWithValue("@vdate", LogDay)
                pConnCom.ExecuteNonQuery()
            Finally
                ' The Finally block runs on both success and failure. It disposes the current
                ' command and closes the connection; disposing an already disposed command has no
                ' further effect.
                If pConnCom IsNot Nothing Then pConnCom.Dispose()
                PConn.Close()
            End Try
            ' This is reached only when all four deletes succeed. The message box title is the
            ' cutoff date converted to text.
            MsgBox("完成", MsgBoxStyle.OkOnly, Today100)
        End If
    End Sub

    Private Sub Inquire01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire01ToolStripMenuItem.Click
        machseek.Show()
    End Sub

    Private Sub Inquire02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire02ToolStripMenuItem.Click
        avppoint.Show()
    End Sub

    Private Sub Inquire03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire03ToolStripMenuItem.Click
        refillreport.Show()
    End Sub

    Private Sub Inquire04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire04ToolStripMenuItem.Click
        subcardlist.Show()
    End Sub

    Private Sub Inquire05ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire05ToolStripMenuItem.Click
        turnovertime.Show()
    End Sub

    Private Sub Front074ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front074ToolStripMenuItem.Click
        transmach.Show()
    End Sub

    Private Sub Inquire06ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire06ToolStripMenuItem.Click
        totalmoney.Show()
    End Sub

    Private Sub Inquire07ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire07ToolStripMenuItem.Click
        totalticket.Show()
    End Sub

    Private Sub Front073ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front073ToolStripMenuItem.Click
        eateronline.Show()
    End Sub

    Private Sub Front02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front02ToolStripMenuItem.Click
        ' There are four possible targets. Area "T" picks exchange or posexchange, and any other
        ' area picks csoexchange or csoposexchange. In both cases Pos_ready 0 selects the form
        ' without "pos" in its name, and any other value selects the pos variant.
        If userlogin.Area_Loca = "T" Then
            If userlogin.Pos_ready = 0 Then
                exchange.Show()
            Else
                posexchange.Show()
            End If
        Else
            If userlogin.Pos_ready = 0 Then
                csoexchange.Show()
            Else
                csoposexchange.Show()
            End If
        End If
    End Sub

    Private Sub Front01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front01ToolStripMenuItem.Click
        ' For area "T", eater is shown whatever Pos_ready holds. Only the other areas look at
        ' Pos_ready, with 0 giving csoeater and any other value csoposeater.
        If userlogin.Area_Loca = "T" Then
            eater.Show()
        Else
            If userlogin.Pos_ready = 0 Then
                csoeater.Show()
            Else
                csoposeater.Show()
            End If
        End If
    End Sub

    Private Sub Inquire08ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire08ToolStripMenuItem.Click
        machticket.Show()
    End Sub

    Private Sub Inquire09ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire09ToolStripMenuItem.Click
        dayreport.Show()
    End Sub

    Private Sub Front06ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front06ToolStripMenuItem.Click
        printbarcode.Show()
    End Sub

    Private Sub System07ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System07ToolStripMenuItem.Click
        erasecard.Show()
    End Sub

    Private Sub Inquire10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire10ToolStripMenuItem.Click
        totalmach.Show()
    End Sub

    Private Sub Inquire11ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire11ToolStripMenuItem.Click
        headreport.Show()
    End Sub

    ''' <summary>
    ''' Despite the Inquire11 in its name, this method handles Inquire12ToolStripMenuItem, as its
    ''' Handles clause states. Inquire11ToolStripMenuItem is handled separately and shows
    ''' headreport.
    ''' </summary>
    Private Sub Inquire11ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire12ToolStripMenuItem.Click
        tradelist.Show()
    End Sub

    Private Sub Adjust01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Adjust01ToolStripMenuItem.Click
        fissue.Show()
    End Sub

    Private Sub Adjust04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Adjust04ToolStripMenuItem.Click
        adjust.Show()
    End Sub

    Private Sub Rest01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rest01ToolStripMenuItem.Click
        restock.Show()
    End Sub

    Private Sub Rest02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rest02ToolStripMenuItem.Click
        restocktick.Show()
    End Sub

    Private Sub Rest03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rest03ToolStripMenuItem.Click
        brestock.Show()
    End Sub

    Private Sub Rest04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rest04ToolStripMenuItem.Click
        brestocktick.Show()
    End Sub

    Private Sub Come01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Come01ToolStripMenuItem.Click
        comeback.Show()
    End Sub

    Private Sub Come02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Come02ToolStripMenuItem.Click
        cometick.Show()
    End Sub

    Private Sub Come03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Come03ToolStripMenuItem.Click
        bcomeback.Show()
    End Sub

    Private Sub Come04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Come04ToolStripMenuItem.Click
        bcometick.Show()
    End Sub

    Private Sub Sale01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sale01ToolStripMenuItem.Click
        sale.Show()
    End Sub

    Private Sub Sale02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sale02ToolStripMenuItem.Click
        tsale.Show()
    End Sub

    Private Sub Adjust02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Adjust02ToolStripMenuItem.Click
        missue.Show()
    End Sub

    ''' <summary>
    ''' VB identifiers are case-insensitive, so the lowercase start of adjust05ToolStripMenuItem
    ''' still binds to the declared menu item field.
    ''' </summary>
    Private Sub adjust05ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles adjust05ToolStripMenuItem.Click
        allissue.Show()
    End Sub

    Private Sub Adjust03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Adjust03ToolStripMenuItem.Click
        pissue.Show()
    End Sub

    Private Sub Front082ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front082ToolStripMenuItem.Click
        ' fgift, mgift and vmachine are shown by three sibling Front08x items, each from its own
        ' handler.
        fgift.Show()
    End Sub

    Private Sub Front081ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front081ToolStripMenuItem.Click
        mgift.Show()
    End Sub

    Private Sub Fron083ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fron083ToolStripMenuItem.Click
        vmachine.Show()
    End Sub

    Private Sub Take02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Take02ToolStripMenuItem.Click
        talkmach.Show()
    End Sub

    Private Sub Take01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Take01ToolStripMenuItem.Click
        talkfgift.Show()
    End Sub

    Private Sub TalkmgiftToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TalkmgiftToolStripMenuItem.Click
        talkmgift.Show()
    End Sub

    Private Sub Take03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Take03ToolStripMenuItem.Click
        talkpromo.Show()
    End Sub

    Private Sub Take04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Take04ToolStripMenuItem.Click
        tmat.Show()
    End Sub

    Private Sub Inquire13ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire13ToolStripMenuItem.Click
        playcredit.Show()
    End Sub

    Private Sub Data09ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Data09ToolStripMenuItem.Click
        newsupp.Show()
    End Sub

    Private Sub System12ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System12ToolStripMenuItem.Click
        updateant.Show()
    End Sub


    Private Sub Front051ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front051ToolStripMenuItem.Click
        ' The two Front05x items open two different forms, rfeditmember here and rfmember from
        ' Front052.
        rfeditmember.Show()
    End Sub

    Private Sub Inquire14ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire14ToolStripMenuItem.Click
        transatm.Show()
    End Sub

    Private Sub Inquire15ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire15ToolStripMenuItem.Click
        realcounter.Show()
    End Sub

    Private Sub Day01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day01ToolStripMenuItem.Click
        handcard.Show()
    End Sub

    Private Sub Front071ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front071ToolStripMenuItem.Click
        daylist.Show()
    End Sub

    Private Sub Day051ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day051ToolStripMenuItem.Click
        subdaylist.Show()
    End Sub

    Private Sub Day052ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day052ToolStripMenuItem.Click
        exgift.Show()
    End Sub

    Private Sub Front03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front03ToolStripMenuItem.Click
        papercard.Show()
    End Sub

    Private Sub Day02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day02ToolStripMenuItem.Click
        promolist.Show()
    End Sub

    Private Sub Keyin06ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Keyin06ToolStripMenuItem.Click
        keyincredit.Show()
    End Sub

    Private Sub Day07ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day07ToolStripMenuItem.Click
        historylist.Show()
    End Sub

    Private Sub data08ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles data08ToolStripMenuItem.Click
        downloadpic.Show()
    End Sub

    Private Sub KeyinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyinToolStripMenuItem.Click

    End Sub

    Private Sub Report04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Report04ToolStripMenuItem.Click
        teater.Show()
    End Sub

    Private Sub System06ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System06ToolStripMenuItem.Click
        resetfile.Show()
    End Sub

    Private Sub Day08ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day08ToolStripMenuItem.Click
        ' This test is on "C", not "T". Area "C" gets csotradelist, and every other value,
        ' including "T", gets subtradelist. This differs from Front01 and Front02, where any area
        ' other than "T" goes to the cso forms.
        If userlogin.Area_Loca = "C" Then
            csotradelist.Show()
        Else
            subtradelist.Show()
        End If
    End Sub

    Private Sub Keyin04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Keyin04ToolStripMenuItem.Click
        balance.Show()
    End Sub

    Private Sub Keyin03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Keyin03ToolStripMenuItem.Click
        remainder.Show()
    End Sub

    Private Sub Keyin02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Keyin02ToolStripMenuItem.Click
        tickout.Show()
    End Sub

    Private Sub Day053ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day053ToolStripMenuItem.Click
        exglist.Show()
    End Sub

    Private Sub Data04ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Data04ToolStripMenuItem.Click
        gift.Show()
    End Sub

    Private Sub Data02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Data02ToolStripMenuItem.Click
        machine.Show()
    End Sub

    Private Sub Data10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Data10ToolStripMenuItem.Click
        giftdata.Show()
    End Sub

    Private Sub Data01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Data01ToolStripMenuItem.Click
        branch.Show()
    End Sub

    Private Sub Data03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Data03ToolStripMenuItem.Click
        supp.Show()
    End Sub

    Private Sub Take05ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Take05ToolStripMenuItem.Click
        totalcost.Show()
    End Sub
    Private Sub Day03ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day03ToolStripMenuItem.Click
        bonuslist.Show()
    End Sub
    Private Sub Keyin01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Keyin01ToolStripMenuItem.Click
        money.Show()
    End Sub

    ''' <summary>
    ''' Front09ToolStripMenuItem1 is a separate menu item from Front09ToolStripMenuItem, which shows
    ''' dayteater. Each item has its own handler.
    ''' </summary>
    Private Sub Front09ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front09ToolStripMenuItem1.Click
        autoreader.Show()
    End Sub

    Private Sub Rest05ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rest05ToolStripMenuItem.Click
        autorest.Show()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

    End Sub

    Private Sub Front10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front10ToolStripMenuItem.Click
        ' Front10ToolStripMenuItem opens uploadtrade, while Front10ToolStripMenuItem1 further down
        ' is a different item that opens handcredit.
        uploadtrade.Show()
    End Sub

    Private Sub System02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System02ToolStripMenuItem.Click
        logstore.Show()
    End Sub

    Private Sub Transfer01ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transfer01ToolStripMenuItem.Click
        transgift.Show()
    End Sub

    Private Sub System05ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles System05ToolStripMenuItem.Click
        backupdata.Show()
    End Sub

    Private Sub Transfer02ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transfer02ToolStripMenuItem.Click
        transtick.Show()
    End Sub

    Private Sub From043ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles From043ToolStripMenuItem.Click
        blueissue.Show()
    End Sub

    Private Sub Front10ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front10ToolStripMenuItem1.Click
        handcredit.Show()
    End Sub

    Private Sub Keyin05ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Keyin05ToolStripMenuItem.Click
        uploadrate.Show()
    End Sub

    Private Sub Front11ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front11ToolStripMenuItem.Click
        ' Front11ToolStripMenuItem opens fixfuncard, while the similarly named
        ' Front11ToolStripMenuItem1 below opens vippromo.
        fixfuncard.Show()
    End Sub

    Private Sub Inquire16ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inquire16ToolStripMenuItem.Click
        vipturnover.Show()
    End Sub

    Private Sub Day06ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Day06ToolStripMenuItem.Click
        paperlist.Show()
    End Sub

    Private Sub Front11ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Front11ToolStripMenuItem1.Click
        ' As with every other Show in this file, nothing is passed to vippromo. Any state it needs
        ' must come from shared variables such as those copied in tmenu_Load.
        vippromo.Show()
    End Sub

End Class
