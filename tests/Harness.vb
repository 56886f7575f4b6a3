Imports System.Data.Odbc
Imports System.Reflection

' What the tests share: the program's own default form instances, the dialogs a job shows,
' and the rows the tests seed and read back.
Public Module Harness

    ' The default instance My.Forms.<name> of the program, the one its code reaches by the form's name.
    Public Function AppForm(name As String) As Form
        Dim myProject = GetType(ALDERIX.userlogin).Assembly.GetType("ALDERIX.My.MyProject")
        Dim forms = myProject.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Return CType(forms.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.IgnoreCase).GetValue(forms), Form)
    End Function

    ' A control of a form by its name, as the user finds it on the screen.
    Public Function Ctl(f As Form, name As String) As Control
        Dim found = f.Controls.Find(name, True)
        If found.Length = 0 Then Throw New ArgumentException(f.Name & " has no control " & name)
        Return found(0)
    End Function

    Public Sub Click(f As Form, button As String)
        CType(Ctl(f, button), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ' Clicks a button and, from a 1 ms timer, does what a user does next while its job still runs
    ' (the timer fires once the handler lets events run); the timer stops when the click returns.
    Public Sub ClickWhileRunning(f As Form, button As String, during As Action)
        Dim t As New Timer With {.Interval = 1}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               during()
                           End Sub
        t.Start()
        Click(f, button)
        t.Stop()
    End Sub

    Public Function IsOpen(name As String) As Boolean
        For Each f As Form In Application.OpenForms
            If String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso f.Visible Then Return True
        Next
        Return False
    End Function

    ' A grid of a form.
    Public Function Grid(f As Form, Optional name As String = "Grid1") As DataGridView
        Return CType(Ctl(f, name), DataGridView)
    End Function

    ' The texts of one column of a grid, new row left out.
    Public Function Column(g As DataGridView, col As Integer) As List(Of String)
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(col).Value & "")).ToList()
    End Function

    ' A field or property of a form (Friend or Public in the program).
    Public Function Field(f As Object, name As String) As Object
        Return CallByName(f, name, CallType.Get)
    End Function

    ' The booth number the login gave this PC.
    Public Function Booth() As String
        Session.Menu()
        Return CStr(Field(AppForm("userlogin"), "Booth_No"))
    End Function

    ' A card key of the login (the 6 bytes of its hex text).
    Public Function Key(name As String) As Byte()
        Session.Menu()
        Dim s = Replace(CStr(Field(AppForm("userlogin"), name)), " ", "")
        Return Enumerable.Range(0, 6).Select(Function(i) Convert.ToByte(s.Substring(2 * i, 2), 16)).ToArray()
    End Function

    ' Sets the texts of controls by name: name, text, name, text ...
    Public Sub SetText(f As Form, ParamArray pairs() As String)
        For i = 0 To pairs.Length - 1 Step 2
            Ctl(f, pairs(i)).Text = pairs(i + 1)
        Next
    End Sub

    ' Raises an event of a control through its protected On... method, as the user's action does.
    Public Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
        Application.DoEvents()
    End Sub

    ' Presses a key in a box; gives the key as the box's KeyPress handlers left it.
    Public Function KeyIn(c As Control, ch As Char) As Char
        Dim e As New KeyPressEventArgs(ch)
        Raise(c, "OnKeyPress", e)
        Return e.KeyChar
    End Function

    ' Types text into a box (when given) and presses Enter in it.
    Public Sub Enter(c As Control, Optional text As String = Nothing)
        If text IsNot Nothing Then c.Text = text
        KeyIn(c, ChrW(13))
    End Sub

    ' Runs one statement on the alderix.mdb beside the test exe, through the program's own OleDb stand-in.
    Public Sub Mdb(sql As String)
        Dim asm = GetType(ALDERIX.userlogin).Assembly
        Dim conn As Object = Activator.CreateInstance(asm.GetType("System.Data.OleDb.OleDbConnection"), New Object() {"Data Source=" & IO.Path.Combine(Application.StartupPath, "alderix.mdb")})
        conn.Open()
        Dim cmd As Object = Activator.CreateInstance(asm.GetType("System.Data.OleDb.OleDbCommand"), New Object() {sql, conn})
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ' Puts a card image on the stand-in reader of this file (whole, as the reader sees it), or takes it off.
    Public Sub Place(file As String, img() As Byte)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllBytes(file & ".tmp", img)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        IO.File.Move(file & ".tmp", file)
    End Sub

    ' The PDFs the PDF queue has written so far.
    Public Function PdfCount() As Integer
        Return If(IO.Directory.Exists("/tmp/alderix/pdf"), IO.Directory.GetFiles("/tmp/alderix/pdf", "*.pdf").Length, 0)
    End Function

    ' Presses a print button, answers No to the preview question and OK in the print dialog, and gives whether
    ' a new PDF reached the PDF queue's folder within ms; message boxes after it are answered OK.
    Public Function Prints(f As Form, button As String, Optional ms As Integer = 20000) As Boolean
        Dim before = PdfCount()
        Dialogs.Start(DialogResult.No)
        PrintAnswer.Start()
        Try
            Click(f, button)
        Finally
            PrintAnswer.Stop()
            Dialogs.Answer = DialogResult.OK
        End Try
        Return WaitUntil(Function() PdfCount() > before, ms)
    End Function

    Private WithEvents PrintAnswer As New Timer With {.Interval = 100}
    Private Sub PrintAnswer_Tick(sender As Object, e As EventArgs) Handles PrintAnswer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "DialogForm" AndAlso f.Visible Then f.DialogResult = DialogResult.OK
        Next
    End Sub

    ' Runs one statement on an ODBC DSN of the program, with ? parameters.
    Public Function Exec(dsn As String, sql As String, ParamArray values() As Object) As Integer
        Using conn As New OdbcConnection("DSN=" & dsn)
            conn.Open()
            Using cmd As New OdbcCommand(sql, conn)
                For Each v In values
                    cmd.Parameters.AddWithValue("?", v)
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Public Function Scalar(dsn As String, sql As String, ParamArray values() As Object) As Object
        Using conn As New OdbcConnection("DSN=" & dsn)
            conn.Open()
            Using cmd As New OdbcCommand(sql, conn)
                For Each v In values
                    cmd.Parameters.AddWithValue("?", v)
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module

' Closes each message box the program shows while a test runs, keeping "caption: text",
' and answers it with Answer.
Public Class Dialogs
    Public Shared ReadOnly Seen As New List(Of String)
    Public Shared Answer As DialogResult = DialogResult.OK
    Private Shared WithEvents Ticker As New Timer With {.Interval = 100}

    Public Shared Sub Start(Optional reply As DialogResult = DialogResult.OK)
        Seen.Clear()
        Answer = reply
        Ticker.Start()
    End Sub

    Public Shared Sub [Stop]()
        Ticker.Stop()
    End Sub

    Private Shared Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim textField = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Seen.Add(f.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(f))))
                f.DialogResult = Answer
            End If
        Next
    End Sub
End Class

' The session every screen reads: userlogin logged in as the seeded admin, and the main menu.
Public Module Session
    Private loggedIn As Boolean

    Public Function Menu() As Form
        If Not loggedIn Then
            Dim login = AppForm("userlogin")
            login.Show()
            Application.DoEvents()
            Dialogs.Start()
            Ctl(login, "userid").Text = "admin"
            Ctl(login, "usercode").Text = "1234"
            Click(login, "OK")
            Dialogs.Stop()
            loggedIn = True
        End If
        Return AppForm("tmenu")
    End Function

    ' Opens a screen as the user does, by its item of the main menu, and gives the form the item opened.
    Public Function Open(item As String, form As String) As Form
        Dim strip = CType(Ctl(Menu(), "mainMenu"), MenuStrip)
        MenuItem(strip.Items, item).PerformClick()
        Application.DoEvents()
        Return AppForm(form)
    End Function

    ' Opens the screen the menu item picks for this area and POS setting, then puts the setting back.
    Public Function OpenDesk(item As String, form As String, area As String, pos As Integer) As Form
        Menu()
        Dim lg = AppForm("userlogin")
        Dim oldArea = CallByName(lg, "Area_Loca", CallType.Get), oldPos = CallByName(lg, "Pos_ready", CallType.Get)
        CallByName(lg, "Area_Loca", CallType.Let, area)
        CallByName(lg, "Pos_ready", CallType.Let, pos)
        Try
            Return Open(item, form)
        Finally
            CallByName(lg, "Area_Loca", CallType.Let, oldArea)
            CallByName(lg, "Pos_ready", CallType.Let, oldPos)
        End Try
    End Function

    Public Function MenuItem(items As ToolStripItemCollection, name As String) As ToolStripMenuItem
        For Each i As ToolStripItem In items
            If String.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase) Then Return CType(i, ToolStripMenuItem)
            Dim subMenu = TryCast(i, ToolStripMenuItem)
            If subMenu IsNot Nothing Then
                Dim found = MenuItem(subMenu.DropDownItems, name)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    ' Answers the next InputBoxes (a plain Form holding a TextBox) with these texts, then OK.
    Private WithEvents InputTicker As New Timer With {.Interval = 100}
    Private ReadOnly InputReplies As New Queue(Of String)

    Public Sub AnswerInput(ParamArray texts() As String)
        For Each t In texts
            InputReplies.Enqueue(t)
        Next
        InputTicker.Start()
    End Sub

    Private Sub InputTicker_Tick(sender As Object, e As EventArgs) Handles InputTicker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType() Is GetType(Form) AndAlso f.Visible Then
                Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                If box IsNot Nothing AndAlso InputReplies.Count > 0 Then
                    box.Text = InputReplies.Dequeue()
                    f.DialogResult = DialogResult.OK
                End If
            End If
        Next
        If InputReplies.Count = 0 Then InputTicker.Stop()
    End Sub

    ' The text of the newest PDF in the PDF queue's folder.
    Public Function LastPdfText() As String
        Dim pdf = New IO.DirectoryInfo("/tmp/alderix/pdf").GetFiles("*.pdf").OrderBy(Function(x) x.LastWriteTimeUtc).Last().FullName
        WaitUntil(Function() New IO.FileInfo(pdf).Length > 0, 10000)
        Threading.Thread.Sleep(500)
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function

    ' Lets the program's timers and posted events run until cond holds (or the time is up).
    Public Function WaitUntil(cond As Func(Of Boolean), Optional ms As Integer = 5000) As Boolean
        Dim t = Stopwatch.StartNew()
        While Not cond()
            If t.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function
End Module
