Imports System.ComponentModel
Imports System.Reflection

' The views: the main menu and the forms it opens, the exchange and stock screens, the login's
' captions, and the messages GLang gives in each area.
Public Class ViewTests

    ' Items the walk leaves alone: Exit ends the program; Front053 (reserved) has an empty handler.
    Private Shared ReadOnly Skipped As String() = {"Exit01ToolStripMenuItem", "Front053ToolStripMenuItem"}

    Private Shared Function HasClick(item As ToolStripItem) As Boolean
        Dim events = CType(GetType(Component).GetProperty("Events", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(item), EventHandlerList)
        For Each f In GetType(ToolStripItem).GetFields(BindingFlags.Static Or BindingFlags.NonPublic)
            If (f.Name = "ClickEvent" OrElse f.Name = "EventClick") AndAlso events(f.GetValue(Nothing)) IsNot Nothing Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Walks the menu depth first and collects only leaf items, the ones with no drop-down, since a
    ''' parent with children only opens its submenu. Parents are descended into but never added, and
    ''' entries that are not menu items, such as separators, are passed over by OfType.
    ''' </summary>
    Private Shared Sub Leaves(items As ToolStripItemCollection, into As List(Of ToolStripMenuItem))
        For Each i In items.OfType(Of ToolStripMenuItem)()
            If i.DropDownItems.Count > 0 Then Leaves(i.DropDownItems, into) Else into.Add(i)
        Next
    End Sub

    <Test> Public Sub EveryMenuItemHasTextAndOpensItsForm()
        Dim menu = Session.Menu()
        Dim items As New List(Of ToolStripMenuItem)
        Leaves(CType(Ctl(menu, "mainMenu"), MenuStrip).Items, items)
        Dim faults As New List(Of String)
        Dim current = ""
        ' The lambda captures the variable current, not its value at this point, so an exception
        ' raised on the UI thread is tagged with whichever item was being clicked when it arose.
        Dim onThread As Threading.ThreadExceptionEventHandler = Sub(s, e) faults.Add(current & ": " & e.Exception.ToString())
        AddHandler Application.ThreadException, onThread
        For Each item In items
            If item.Text.Trim() = "" Then faults.Add(item.Name & ": no text")
            ' The blank-text check above runs for every leaf, so items that are skipped here,
            ' because they have no Click handler or are listed in Skipped, still fail when their
            ' text is blank.
            If Not HasClick(item) OrElse Skipped.Contains(item.Name) Then Continue For
            ' Takes a snapshot of the forms already visible, so that afterwards only forms made
            ' visible by this click count as opened.
            Dim before = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).ToList()
            ' Hidden items are made available for the click and then put back to this saved state
            ' after it.
            Dim shown = item.Available
            current = item.Name
            Dialogs.Start(DialogResult.No)
            Try
                item.Available = True
                item.PerformClick()
                ' The condition never holds, so this always waits out the whole 200 allowance,
                ' giving the click's work time to run.
                WaitUntil(Function() False, 200)
            Catch ex As Exception
                faults.Add(item.Name & ": " & ex.GetType().Name & " " & ex.Message)
            End Try
            Dialogs.Stop()
            item.Available = shown
            ' Message boxes are left out of the opened forms. A message the click produced is
            ' counted through Dialogs.Seen instead.
            Dim opened = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso Not before.Contains(f) AndAlso f.GetType().Name <> "MessageBoxForm").ToList()
            ' An item passes when it opened at least one new form or produced at least one
            ' message, and fails only when it did neither.
            If opened.Count = 0 AndAlso Dialogs.Seen.Count = 0 Then faults.Add(item.Name & ": opened nothing")
            For Each m In Dialogs.Seen
                TestContext.WriteLine(item.Name & " says " & m)
            Next
            For Each f In opened
                If f.Text.Trim() = "" Then faults.Add(item.Name & ": " & f.Name & " has no title")
                f.Close()
                ' If the form is still visible after Close, it is hidden instead, so it is not
                ' counted as already open when the next item is clicked.
                If f.Visible Then f.Hide()
            Next
        Next
        RemoveHandler Application.ThreadException, onThread
        Assert.That(faults, [Is].Empty)
    End Sub

    ' The controls named are shown on the form, starting inside their parent, with a caption where they carry one.
    Private Shared Function Unplaced(f As Form, captioned As String(), plain As String()) As List(Of String)
        Dim faults As New List(Of String)
        For Each n In captioned.Concat(plain)
            Dim c = Ctl(f, n)
            ' Bounds are in the parent's client coordinates, so they are turned into screen
            ' coordinates through the parent and compared with the form's client area on screen. A
            ' control at (10,10) inside a group box is therefore checked where it really appears.
            Dim onForm = f.RectangleToScreen(f.ClientRectangle).Contains(c.Parent.RectangleToScreen(c.Bounds))
            ' Only the top-left corner has to lie inside the parent. A control that runs past its
            ' parent's edge is flagged only when it also leaves the form.
            If Not c.Visible OrElse c.Width = 0 OrElse c.Height = 0 OrElse Not onForm OrElse Not c.Parent.ClientRectangle.Contains(c.Location) Then faults.Add(n & " unplaced " & c.Bounds.ToString())
            If captioned.Contains(n) AndAlso c.Text.Trim() = "" Then faults.Add(n & " uncaptioned")
        Next
        Return faults
    End Function

    <Test> Public Sub ExchangePosexchangeAndStockOpenWithTheirControls()
        Dim login = CType(AppForm("userlogin"), ALDERIX.userlogin)
        Session.Menu()
        Dim captioned = {"exlable", "exticket", "Button5", "Button6", "Button4", "Button3", "Button16", "Button8", "Button1", "Button2", "GroupBox5", "GroupBox4", "Label3", "Label5", "Label12", "Label19", "Msg", "Button7", "Button13"}
        Dim plain = {"Grid1", "exbarcode", "cardno", "ticket", "newtick", "addtick"}
        Dialogs.Start(DialogResult.No)
        ' Pos_ready picks which form the same menu item opens: 0 opens exchange and 1 opens
        ' posexchange. Both forms are held to the same controls, title and first grid header.
        For Each pos In {0, 1}
            login.Pos_ready = pos
            Dim f = Session.Open("Front02ToolStripMenuItem", If(pos = 0, "exchange", "posexchange"))
            Assert.That(f.Visible AndAlso f.Text = "贈品兌換及會員活動", f.Name)
            Assert.That(Unplaced(f, captioned, plain), [Is].Empty, f.Name)
            Assert.That(CType(Ctl(f, "Grid1"), DataGridView).Columns(0).HeaderText, [Is].EqualTo("贈品條碼"), f.Name)
            f.Close()
        Next
        ' Pos_ready is put back to 0 so that the login's state after this test is the one it had
        ' for the pos = 0 pass.
        login.Pos_ready = 0
        Dim s = Session.Open("Report032ToolStripMenuItem", "stock")
        Assert.That(Unplaced(s, {"Button1", "Button3", "Button4", "Label1", "Label2", "Label3", "label11", "Label5", "Label6", "Label7", "Label20"}, {"yy", "mm", "Grid1", "GRID2", "tprecost", "ttalking"}), [Is].Empty)
        Assert.That(s.Text, [Is].EqualTo("庫存成本月報表"))
        ' The yy box starts at the current year.
        Assert.That(Ctl(s, "yy").Text, [Is].EqualTo(CStr(Year(Today))))
        s.Close()
        Dialogs.Stop()
        ' Dialogs.Seen must be empty, since the exchange, posexchange and stock forms are all
        ' expected to open without any message.
        Assert.That(Dialogs.Seen, [Is].Empty)
    End Sub

    <Test> Public Sub UserloginShowsItsCaptions()
        Dim login = AppForm("userlogin")
        Dim wasVisible = login.Visible
        login.Show()
        ' Lets the pending show and layout messages run before captions and positions are read.
        Application.DoEvents()
        Dim captions As New Dictionary(Of String, String) From {
            {"UsernameLabel", "使用者代號"}, {"PasswordLabel", "密碼"}, {"OK", "確定"}, {"Cancel", "取消"}, {"Button1", "分店"},
            {"GroupBox1", "系統資訊"}, {"Label1", "電腦名稱"}, {"Label7", "IP"}, {"Label5", "版本"}, {"Label2", "程式日期"},
            {"Label6", "分店代號"}, {"Label3", "分店名稱"}, {"Label4", "區域"}, {"Label9", "櫃台"}}
        Assert.That(login.Text, [Is].EqualTo("使用者登入"))
        For Each kv In captions
            Assert.That(Ctl(login, kv.Key).Text, [Is].EqualTo(kv.Value), kv.Key)
        Next
        ' The caption keys double as the captioned list, so each of them must also be placed and
        ' visible.
        Assert.That(Unplaced(login, captions.Keys.ToArray(), {"userid", "usercode", "brano", "branch", "area_code", "booth"}), [Is].Empty)
        ' The fields the start fills from the seeded system row and alderix.mdb.
        Assert.That({Ctl(login, "brano").Text, Ctl(login, "branch").Text, Ctl(login, "area_code").Text, Ctl(login, "booth").Text}, [Is].EqualTo({"001", "Test", "T", "01"}))
        ' The login is hidden only if it was hidden before, leaving it as the other tests found
        ' it.
        If Not wasVisible Then login.Hide()
    End Sub

    ' Exit asks through GLang in the login's area; answered No, so the program stays.
    <Test> Public Sub GLangGivesTheExitQuestionInEachArea()
        Dim login = CType(AppForm("userlogin"), ALDERIX.userlogin)
        Dim menu = Session.Menu()
        ' The area is saved here and restored in the Finally block, even if an assertion fails, so
        ' later tests see the original area.
        Dim area = login.Area_Loca
        Dim expected As New Dictionary(Of String, String) From {
            {"T", "結束: 是否結束系統?"}, {"C", "结束: 是否结束系统?"}, {"V", "Kết thúc: Có thoát hệ thống không?"}, {"E", "End: Exit the system?"}}
        Try
            For Each kv In expected
                login.Area_Loca = kv.Key
                Dialogs.Start(DialogResult.No)
                Session.MenuItem(CType(Ctl(menu, "mainMenu"), MenuStrip).Items, "Exit01ToolStripMenuItem").PerformClick()
                Dialogs.Stop()
                ' Each area must give exactly one message, equal to that area's expected text.
                Assert.That(Dialogs.Seen, [Is].EqualTo({kv.Value}), kv.Key)
            Next
        Finally
            login.Area_Loca = area
        End Try
        ' Every answer was No, so the main menu must still be shown after all four Exit clicks.
        Assert.That(menu.Visible, [Is].True)
    End Sub
End Class
