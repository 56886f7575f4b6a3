' A Windows Forms screen for maintaining the machine records of the logged-in branch. The records
' live in an ODBC "machine" table, and two SQL Server connections are used for name lookups and
' bulk import. Load fills Grid1 and the kind combo. Each grid selection change calls ShowData,
' which reloads the selected record into the edit fields. Button1 (add) or Button3 (edit) unlock
' GroupBox1 and lock the grid; Button6 then inserts or updates depending on NewRow, and Button7
' abandons the edit. Several handlers share the Conn field and treat its Open state as a busy
' flag, opening a fresh connection per operation and closing it afterwards.
Option Explicit On
Imports System.Data.Odbc
Imports System.Data.SqlClient
Public Class machine
    ''' <summary>
    ''' Shared ODBC connection, replaced by a new object on each operation. Several handlers and
    ''' ShowData exit at once while it is open, which stops nested database work started by events
    ''' fired during a running operation.
    ''' </summary>
    Dim Conn As New System.Data.Odbc.OdbcConnection
    Dim ConnCom As OdbcCommand
    Dim rs, rs1 As OdbcDataReader
    Dim pConn As New System.Data.Odbc.OdbcConnection
    Dim pConnCom As OdbcCommand
    ''' <summary>
    ''' Connection strings copied from userlogin in machine_Load; VNGiftStr is the one every ODBC
    ''' operation here opens.
    ''' </summary>
    Dim VipGiftStr, VipMemberStr, VNGiftStr, VNVipStr, MDBStr As String
    Dim MISConn As New SqlClient.SqlConnection
    Dim MISGiftConCom As SqlClient.SqlCommand
    Dim MISGiftRs As SqlClient.SqlDataReader
    Dim MISgiftStr As String

    Dim MIS2Conn As New SqlClient.SqlConnection
    Dim MIS2GiftConCom As SqlClient.SqlCommand
    Dim MIS2GiftRs As SqlClient.SqlDataReader
    Dim MIS2Str As String

    Dim SQL As String
    ''' <summary>
    ''' Print-header timestamp strings, built as zero-padded "HH:mm:ss" and "yyyy-MM-dd" in
    ''' machine_Load and again in Button5_Click.
    ''' </summary>
    Dim LogTime, LogDay As String
    ''' <summary>
    ''' Current print line on the page; each line is drawn at a y coordinate of 20 times this value.
    ''' </summary>
    Dim RowList As Integer
    '語言切換****
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    '******************
    Dim RowStyle As New DataGridViewCellStyle
    ''' <summary>
    ''' True after Button1 (add) and False after Button3 (edit); Button6 uses it to choose between
    ''' insert and update.
    ''' </summary>
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    ''' <summary>
    ''' Print buffer filled by Button5_Click, one row per machine record. Columns 0 to 4 hold
    ''' machno, machine, qty, kindno and kind, and the remaining columns are not written.
    ''' </summary>
    Dim PTdata(100000, 20) As String 'printing data storage
    ''' <summary>
    ''' TotalLines counts the filled rows of PTdata. Page is the zero-based page being printed,
    ''' Count is the first PTdata row of that page, and Lines is the number of rows per page.
    ''' </summary>
    Dim TotalLines As Integer = 0
    Dim Page As Integer = 0
    Dim Count As Integer = 0
    Dim Lines As Integer = 50


    Sub ShowData()
        ' An empty grid has no current row to read, so there is nothing to load.
        If Grid1.Rows.Count < 1 Then
            Exit Sub
        End If
        ' Conn is still open during a load, search or save that adds or selects grid rows. The
        ' SelectionChanged calls fired by those rows are skipped here rather than opening a second
        ' connection.
        If Conn.State = ConnectionState.Open Then
            Exit Sub
        End If
        Try
            Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "select * from machine where machno=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ' Column 0 of the current grid row holds the full stored machno, so the lookup is by that
        ' key alone.
        ConnCom.Parameters.AddWithValue("?", Convert.ToString(Grid1.CurrentRow.Cells(0).Value))
        rs = ConnCom.ExecuteReader
        If rs.Read Then
            ' The stored machno is the 1-character head letter, then the number, then the floor
            ' code. For example, "A1234B" with flno "B" gives Headstr "A" and machno Mid(from 2,
            ' length 6 - 1 - 1 = 4) = "1234".
            Headstr.Text = Mid(rs.Item("machno"), 1, 1)
            machno.Text = Mid(rs.Item("machno"), 2, Len(rs.Item("machno")) - 1 - Len(rs.Item("flno")))
            machname.Text = rs.Item("machine")
            kindno.Text = rs.Item("kindno")
            kind.Text = rs.Item("kind")
            qty.Text = rs.Item("qty")
            flno.Text = rs.Item("flno")
            ' Puts the combo into the same "kindno.kind" form used for its list items.
            ComboBox1.Text = kindno.Text & "." & kind.Text
        End If
        rs.Close()
        Conn.Close()
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Switches to add mode: the fields are cleared and the three key parts are unlocked. The
        ' grid is disabled so that a selection change cannot call ShowData and overwrite the
        ' fields being typed.
        NewRow = True
        Headstr.Text = ""
        machno.Text = ""
        machname.Text = ""
        kindno.Text = ""
        qty.Text = 0
        Headstr.Text = ""
        flno.Text = ""
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        Grid1.Enabled = False
        machno.Enabled = True
        Headstr.Enabled = True
        flno.Enabled = True
        Headstr.Focus()
    End Sub

    Private Sub machine_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Pads each part to two digits with Right("00" & n, 2); for example, 9:05:03 becomes
        ' "09:05:03".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        MIS2Str = userlogin.MIS2_Str
        VNGiftStr = userlogin.WinGift_Str
        MISgiftStr = userlogin.SQLGift_STR
        MDBStr = userlogin.MDB_Str
        Try
            Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Label7 is used as a running row counter, incremented once per record added to the grid.
        Label7.Text = 0
        SQL = "Select * from machine where logbrano='" & userlogin.Branch_NO & "' order by machno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            ' DoEvents lets the form repaint while a long result is read. Any grid events it lets
            ' through reach ShowData while Conn is open, so they return at once.
            System.Windows.Forms.Application.DoEvents()
            Grid1.Rows.Add(rs.Item("machno"), rs.Item("machine"), rs.Item("flno"), rs.Item("kindno"), rs.Item("qty"))
            Label7.Text = Val(Label7.Text) + 1
        Loop
        rs.Close()
        SQL = "select * from kind where kind<>'' order by kindno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            ' Each item is "kindno.kind", the format ComboBox1_SelectedIndexChanged splits apart
            ' again.
            ComboBox1.Items.Add(rs.Item("kindno") & "." & rs.Item("kind"))
        Loop
        rs.Close()
        Conn.Close()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        End If
        Grid1.Focus()
        If userlogin.Lang_X = "C" Then
            ' S indexes Me.Controls in step with the For Each, and the controls are then reached
            ' by that position. Labels and buttons are converted directly, while container
            ' controls are passed to exChangSimpLe.
            Dim S As Integer
            S = 0
            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, &H804)
            For Each t In Controls
                If TypeOf (Me.Controls(S)) Is Label Then Me.Controls.Item(S).Text = StrConv(Me.Controls.Item(S).Text, vbSimplifiedChinese, &H804)
                If TypeOf (Me.Controls(S)) Is Button Then Me.Controls.Item(S).Text = StrConv(Me.Controls.Item(S).Text, vbSimplifiedChinese, &H804)
                If TypeOf (Me.Controls(S)) Is GroupBox Then exChangSimpLe(Me.Controls.Item(S))
                If TypeOf (Me.Controls(S)) Is Panel Then exChangSimpLe(Me.Controls.Item(S))
                If TypeOf (Me.Controls(S)) Is MenuStrip Then exChangSimpLe(Me.Controls.Item(S))
                If TypeOf (Me.Controls(S)) Is DataGridView Then exChangSimpLe(Me.Controls.Item(S))
                S = S + 1
            Next t
            ' Column headers are not controls, so they are converted in a separate loop.
            For i As Integer = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(i).HeaderText = StrConv(Grid1.Columns(i).HeaderText, vbSimplifiedChinese, &H804)
            Next
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Conn.State = ConnectionState.Open Then Exit Sub
        ' Reloads the fields from the selected row so that the key rebuilt below matches the row
        ' the user sees.
        ShowData()
        Dim SeekStr As String
        ' The key is rebuilt in the stored layout: head letter, then number, then floor code.
        SeekStr = Trim(Headstr.Text) & Trim(machno.Text) & Trim(flno.Text)
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "delyesno") & " " & SeekStr, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgdel"))
        If Result = MsgBoxResult.No Then
            Exit Sub
        End If
        Try
            Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        ' The delete is limited to the current branch as well as the key.
        SQL = "delete from  machine where machno=? and logbrano=?"
        ConnCom = New OdbcCommand(SQL, Conn)
        ConnCom.Parameters.AddWithValue("?", SeekStr)
        ConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        ConnCom.ExecuteNonQuery()
        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            ' Removes the grid row by hand instead of reloading the list, then shows whichever row
            ' becomes current.
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
            ShowData()
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If Conn.State = ConnectionState.Open Then Exit Sub
        Dim SeekStr As String
        ' A cancelled input box returns an empty string, which takes the list-everything branch
        ' below.
        SeekStr = InputBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekmachno"), GLanguage.GLang(userlogin.Area_Loca, "msgseek"))
        Label7.Text = 0
        Try
            Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        If SeekStr = "" Then
            SQL = "Select * from machine where logbrano='" & userlogin.Branch_NO & "'order by machno"
        Else
            SQL = "Select * from machine where machno like ? and  logbrano='" & userlogin.Branch_NO & "'order by machno"
        End If
        ConnCom = New OdbcCommand(SQL, Conn)
        ' Matching is by prefix: an input of "A12" becomes the pattern "A12%".
        If SeekStr <> "" Then ConnCom.Parameters.AddWithValue("?", SeekStr & "%")
        rs = ConnCom.ExecuteReader
        ' The grid is cleared only after the query has run, so a connection failure leaves the old
        ' list in place.
        Grid1.Rows.Clear()
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            Grid1.Rows.Add(rs.Item("machno"), rs.Item("machine"), rs.Item("flno"), rs.Item("kindno"), rs.Item("qty"))
            Label7.Text = Val(Label7.Text) + 1
        Loop
        rs.Close()

        Conn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            ShowData()
        End If
        Me.Grid1.Focus()
    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Abandons add or edit mode; ShowData reloads the selected record and discards any typed
        ' changes.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        ShowData()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' No save is attempted without a machine number, and none while another operation holds
        ' Conn open.
        If Trim(machno.Text) = "" Then Exit Sub
        If Conn.State = ConnectionState.Open Then Exit Sub
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "saveyesno"), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "saveyesno"))
        If Result = MsgBoxResult.No Then
            Exit Sub
        End If
        Try
            Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        Dim SeekStr As String
        SeekStr = ""
        ' Add mode: a record with the same composite key in this branch is rejected before
        ' anything is inserted.
        If NewRow Then
            SeekStr = Trim(Headstr.Text) & Trim(machno.Text) & Trim(flno.Text)
            SQL = "select * from machine where machno=? and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("?", SeekStr)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgremachno"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                rs.Close()
                Conn.Close()
                Exit Sub
            End If
            SQL = "insert into machine (logbrano,machno,machine,kindno,qty,kind,flno) values ('" & userlogin.Branch_NO & "',?,?,?,?,?,?)"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("?", SeekStr)
            ConnCom.Parameters.AddWithValue("?", machname.Text)
            ConnCom.Parameters.AddWithValue("?", kindno.Text)
            ' Val turns the quantity text into a number before it is stored, so an empty box saves
            ' "0" and "12.5" saves "12.5".
            ConnCom.Parameters.AddWithValue("?", CStr(Val(qty.Text)))
            ConnCom.Parameters.AddWithValue("?", kind.Text)
            ConnCom.Parameters.AddWithValue("?", flno.Text)
            ConnCom.ExecuteNonQuery()
            ' The new record is put at the top of the grid and selected. Any ShowData triggered by
            ' this selection returns at once because Conn is still open; the ShowData call at the
            ' end of this method reloads the fields instead.
            Grid1.Rows.Insert(0, SeekStr, machname.Text, Trim(flno.Text), kindno.Text, qty.Text)
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            rs.Close()
        Else
            ' Edit mode: the key parts were disabled by Button3, so the rebuilt key is the one
            ' loaded by ShowData, and flno and machno are not changed by the update.
            SeekStr = Trim(Headstr.Text) & Trim(machno.Text) & Trim(flno.Text)
            SQL = "update machine set machine=?,kindno=?,qty=?,kind=? where machno=? and logbrano='" & userlogin.Branch_NO & "'"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("?", machname.Text)
            ConnCom.Parameters.AddWithValue("?", kindno.Text)
            ConnCom.Parameters.AddWithValue("?", CStr(Val(qty.Text)))
            ConnCom.Parameters.AddWithValue("?", kind.Text)
            ConnCom.Parameters.AddWithValue("?", SeekStr)
            ConnCom.ExecuteNonQuery()
        End If
        Conn.Close()
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), , GLanguage.GLang(userlogin.Area_Loca, "msgend"))
        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        Grid1.Enabled = True
        ShowData()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Loads the selected record first, so editing starts from the stored values.
        ShowData()
        NewRow = False
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        Grid1.Enabled = False
        ' The key fields are locked in edit mode because Button6 uses them to find the row to
        ' update.
        machno.Enabled = False
        Headstr.Enabled = False
        flno.Enabled = False
    End Sub

    Private Sub qty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles qty.KeyPress
        ' Only digits (48 to 57), backspace (8) and "." (46) are accepted. And binds tighter than
        ' Or, so the digit range test is evaluated as one condition. Any other key is overwritten
        ' so that it is not entered.
        If (Asc(e.KeyChar) >= 48) And (Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then

        Else
            e.KeyChar = ""
        End If
    End Sub

    Private Sub kindno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles kindno.KeyPress
        ' Lower-case a to z are converted to upper case by subtracting 32; for example, "b" (98)
        ' becomes "B" (66).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Conn.State = ConnectionState.Open Then Exit Sub
        Try
            Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
        Catch ex As Exception
            MsgBox("無法連線到資料庫:" & ex.Message)
            Me.Close()
            Exit Sub
        End Try
        SQL = "Select * from machine where logbrano='" & userlogin.Branch_NO & "' order by machno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        ' The buffer and all paging counters are reset so that an earlier print cannot leave rows
        ' or a page number behind.
        Array.Clear(PTdata, 0, PTdata.Length)
        TotalLines = 0 : Page = 0 : Count = 0 : Lines = 50 : RowList = 0
        Do While rs.Read

            PTdata(TotalLines, 0) = (rs.Item("machno"))
            PTdata(TotalLines, 1) = rs.Item("machine")
            PTdata(TotalLines, 2) = rs.Item("qty")
            PTdata(TotalLines, 3) = rs.Item("kindno")
            PTdata(TotalLines, 4) = (rs.Item("kind"))
            TotalLines = TotalLines + 1
        Loop
        rs.Close()
        Conn.Close()
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))

        ' Answering No prints directly through the print dialog; answering Yes opens the preview.
        ' Both paths raise sPrintDoc_PrintPage once per page.
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
    End Sub

    Private Sub qty_TextChanged(sender As Object, e As EventArgs) Handles qty.TextChanged

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Items have the form "kindno.kind" with a 1-character kindno, so "3.Slot" gives kindno
        ' "3" and kind Mid(from 3, 6 - 2 = 4) = "Slot". An empty combo text makes the first
        ' character empty, and the handler exits.
        If Mid(ComboBox1.Text, 1, 1) = "" Then Exit Sub
        kindno.Text = Mid(ComboBox1.Text, 1, 1)
        kind.Text = Mid(ComboBox1.Text, 3, Len(ComboBox1.Text) - 2)
    End Sub


    Private Sub sPrintDoc_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim font As New System.Drawing.Font("新細明體", 10)
        Dim FONTH As New System.Drawing.Font("新細明體", 14)
        Dim graphicsObject As Graphics = e.Graphics
        ' Each page starts at row Page times Lines of PTdata. The loop always draws Lines rows and
        ' writes the header block before the first of them.
        Count = Page * Lines
        RowList = 0
        For i As Integer = Count To Count + Lines - 1
            If RowList = 0 Then
                RowList = RowList + 1
                graphicsObject.DrawString("(" & Me.Text & ")", FONTH, System.Drawing.Brushes.Black, 310, 20 * RowList)
                RowList = RowList + 1
                graphicsObject.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & " : " & LogDay & " " & LogTime, font, System.Drawing.Brushes.Black, 0, 20 * RowList)
                graphicsObject.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " : " & Page + 1, font, System.Drawing.Brushes.Black, 700, 20 * RowList)
                RowList = RowList + 2
                graphicsObject.DrawString(GLanguage.GWord(Label1.Text, 1, 10), font, System.Drawing.Brushes.Black, 0, 20 * RowList)
                graphicsObject.DrawString(GLanguage.GWord(Label2.Text, 1, 10), font, System.Drawing.Brushes.Black, 80, 20 * RowList)
                graphicsObject.DrawString(GLanguage.GWord(Label3.Text, 1, 10), font, System.Drawing.Brushes.Black, 300, 20 * RowList)
                graphicsObject.DrawString(GLanguage.GWord(Label4.Text, 1, 10), font, System.Drawing.Brushes.Black, 380, 20 * RowList)
                graphicsObject.DrawString(GLanguage.GWord(Label5.Text, 1, 10), font, System.Drawing.Brushes.Black, 460, 20 * RowList)
                RowList = RowList + 1
                graphicsObject.DrawString("========", font, System.Drawing.Brushes.Black, 0, 20 * RowList)
                graphicsObject.DrawString("========================", font, System.Drawing.Brushes.Black, 80, 20 * RowList)
                graphicsObject.DrawString("========", font, System.Drawing.Brushes.Black, 300, 20 * RowList)
                graphicsObject.DrawString("========", font, System.Drawing.Brushes.Black, 380, 20 * RowList)
                graphicsObject.DrawString("========================", font, System.Drawing.Brushes.Black, 460, 20 * RowList)
                RowList = RowList + 1
            End If
            graphicsObject.DrawString(PTdata(i, 0), font, System.Drawing.Brushes.Black, 0, 20 * RowList)
            graphicsObject.DrawString(PTdata(i, 1), font, System.Drawing.Brushes.Black, 80, 20 * RowList)
            ' The quantity is right-aligned by shifting it 6 units for each character short of 9;
            ' for example, "12" is drawn at x = 300 + 7 * 6 = 342.
            graphicsObject.DrawString(PTdata(i, 2), font, System.Drawing.Brushes.Black, 300 + (9 - Len(Trim(PTdata(i, 2)))) * 6, 20 * RowList)
            graphicsObject.DrawString(PTdata(i, 3), font, System.Drawing.Brushes.Black, 380, 20 * RowList)
            graphicsObject.DrawString(PTdata(i, 4), font, System.Drawing.Brushes.Black, 460, 20 * RowList)
            RowList = RowList + 1
        Next
        ' With 120 rows, page 0 (rows 0 to 49) and page 1 (rows 50 to 99) request another page,
        ' and page 2 stops because 150 is not below 120. Page is then reset to 0, so a preview
        ' followed by a print starts again at the first page.
        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            Page = Page + 1
        Else
            e.HasMorePages = False
            Page = 0
        End If
        font.Dispose()
        FONTH.Dispose()
    End Sub

    Private Sub Grid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged
        ' Every selection change reloads the detail fields; ShowData itself skips the reload while
        ' an operation holds Conn open.
        ShowData()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter
    End Sub

    Private Sub flno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles flno.KeyPress
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub Headstr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Headstr.KeyPress
        ' Enter looks up the head letter in KIND by its meno column, fills the kind fields and
        ' moves focus on to the number. An unknown letter shows an error and is cleared.
        If Asc(e.KeyChar) = 13 Then
            Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
            Conn.Open()
            SQL = "select * from KIND where meno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("?", Headstr.Text)
            rs = ConnCom.ExecuteReader
            If rs.Read Then
                kindno.Text = rs.Item("kindno")
                kind.Text = rs.Item("kind")
                ComboBox1.Text = rs.Item("kindno") & "." & rs.Item("kind")
                machno.Focus()
            Else
                MsgBox("代碼有誤", , "Error")
                Headstr.Text = ""
            End If
            rs.Close()
            Conn.Close()
        Else
            ' Any key other than Enter is upper-cased, as in kindno_KeyPress.
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If
    End Sub
    Private Sub machno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles machno.KeyPress
        ' Enter looks up the head letter plus the number (without the floor code) in the SQL
        ' Server bb1 table to fill the machine name. An unknown code shows an error and clears the
        ' number.
        If Asc(e.KeyChar) = 13 Then
            If MISConn.State = ConnectionState.Open Then Exit Sub
            MISConn = New System.Data.SqlClient.SqlConnection(MISgiftStr)
            MISConn.Open()
            SQL = "select * from bb1 where bb1no=@bb1no"
            MISGiftConCom = New SqlClient.SqlCommand(SQL, MISConn)
            MISGiftConCom.Parameters.AddWithValue("@bb1no", Headstr.Text & machno.Text)
            MISGiftRs = MISGiftConCom.ExecuteReader
            If MISGiftRs.Read Then
                machname.Text = MISGiftRs.Item("bb1name")
                qty.Focus()
            Else
                MsgBox("代碼有誤", , "Error")
                machno.Text = ""
            End If
            MISGiftRs.Close()
            MISConn.Close()
        Else
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If
    End Sub

    Private Sub Headstr_TextChanged(sender As Object, e As EventArgs) Handles Headstr.TextChanged

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        If Conn.State = ConnectionState.Open Then Exit Sub
        Dim oneday As DateTime
        Dim OneYearMonth As String
        ' The target period is the previous calendar month as "yyyyMM". DateAdd rolls January back
        ' to December of the year before, so month 3 of year Y gives Y followed by "03".
        oneday = DateAdd("m", -1, Today)
        OneYearMonth = Trim(Str(Year(oneday))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(oneday))), 2)
        Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
        Conn.Open()
        SQL = "Select * from machine where logbrano='" & userlogin.Branch_NO & "'order by machno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Label7.Text = 0
        Do While rs.Read
            System.Windows.Forms.Application.DoEvents()
            ' For every machine of this branch, its kindno is copied into vmachine for the same
            ' key.
            SQL = "update vmachine set kindno=? where logbrano='" & userlogin.Branch_NO & "' and machno=?"
            ConnCom = New OdbcCommand(SQL, Conn)
            ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("kindno")))
            ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("machno")))
            ConnCom.ExecuteNonQuery()
            If 1 = 1 Then
                ' The statistic and mstock rows of the previous month receive the current kindno
                ' and machine name for the same key.
                SQL = "update statistic set kindno=?,machine=? where logbrano='" & userlogin.Branch_NO & "' and machno=? and date='" & OneYearMonth & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("kindno")))
                ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("machine")))
                ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("machno")))
                ConnCom.ExecuteNonQuery()
                SQL = "update mstock set kindno=?,machine=? where logbrano='" & userlogin.Branch_NO & "' and machno=? and date='" & OneYearMonth & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("kindno")))
                ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("machine")))
                ConnCom.Parameters.AddWithValue("?", Convert.ToString(rs.Item("machno")))
                ConnCom.ExecuteNonQuery()
            End If
            Label7.Text = Val(Label7.Text) + 1
        Loop
        rs.Close()
        Conn.Close()

        MsgBox("完成")

    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim FloorNo As String = ""
        Dim KindNo2 As String = ""
        Dim KindName As String = ""
        Dim diviStr As String = ""
        If Conn.State = ConnectionState.Open Then Exit Sub
        Label7.Text = 0
        Conn = New System.Data.Odbc.OdbcConnection(VNGiftStr)
        Conn.Open()
        MISConn = New System.Data.SqlClient.SqlConnection(MISgiftStr)
        MISConn.Open()
        MIS2Conn = New System.Data.SqlClient.SqlConnection(MIS2Str)
        MIS2Conn.Open()
        SQL = "select * from MACHINE where logbrano='" & userlogin.Branch_NO & "' order by logbrano,machno"
        ' Counts bd1 records per (bb1no, fe1no) pair for this branch and the current year, and the
        ' count becomes the qty of any machine created below.
        SQL = "select bb1no,fe1no,count(*) qty from bd1  where pl1no='" & userlogin.Branch_NO & "' and bb1yyyy='" & Year(Today) & "' group by fe1no,bb1no"
        MIS2GiftConCom = New SqlClient.SqlCommand(SQL, MIS2Conn)
        MIS2GiftRs = MIS2GiftConCom.ExecuteReader
        Do While MIS2GiftRs.Read
            System.Windows.Forms.Application.DoEvents()
            FloorNo = Trim(MIS2GiftRs.Item("fe1no"))
            ' Floor "A" adds no suffix to the key, so bb1no "A0012" gives key "A0012" on floor "A"
            ' and "A0012B" on floor "B".
            If FloorNo = "A" Then FloorNo = ""
            SQL = "select *  from bb1 where  bb1no=@bb1no order by bb1no"
            MISGiftConCom = New SqlClient.SqlCommand(SQL, MISConn)
            MISGiftConCom.Parameters.AddWithValue("@bb1no", Trim((MIS2GiftRs.Item("bb1no"))))
            MISGiftRs = MISGiftConCom.ExecuteReader
            ' Pairs whose bb1no has no bb1 record in the other database are skipped.
            If MISGiftRs.Read Then
                SQL = "select * from MACHINE where machno=? and logbrano='" & userlogin.Branch_NO & "'"
                ConnCom = New OdbcCommand(SQL, Conn)
                ConnCom.Parameters.AddWithValue("?", Trim(MIS2GiftRs.Item("bb1no")) & FloorNo)
                rs = ConnCom.ExecuteReader
                ' Existing machine records are left untouched; only keys not yet in this branch
                ' are inserted.
                If rs.Read Then
                Else
                    SQL = "select * from KIND where meno=?"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ' The kind is found from the first character of bb1no, the same head letter
                    ' that Headstr_KeyPress looks up.
                    ConnCom.Parameters.AddWithValue("?", Mid(Trim(MIS2GiftRs.Item("bb1no")), 1, 1))
                    rs1 = ConnCom.ExecuteReader
                    ' When no KIND row matches the head letter, KindNo2, KindName and diviStr stay
                    ' empty.
                    KindNo2 = "" : KindName = "" : diviStr = ""
                    If rs1.Read Then
                        KindNo2 = rs1.Item("kindno")
                        KindName = rs1.Item("kind")
                        diviStr = rs1.Item("memo")
                    End If
                    rs1.Close()
                    ' The new record's meno is the first character of the key, its memo comes from
                    ' the KIND row, and ban is always '1'.
                    SQL = "insert into MACHINE (logbrano,kindno,kind,machno,machine,qty,meno,memo,ban,flno) values ('" & userlogin.Branch_NO & "',?,?,?,?,?,?,?,'1',?)"
                    ConnCom = New OdbcCommand(SQL, Conn)
                    ConnCom.Parameters.AddWithValue("?", KindNo2)
                    ConnCom.Parameters.AddWithValue("?", KindName)
                    ConnCom.Parameters.AddWithValue("?", Trim(MIS2GiftRs.Item("bb1no")) & FloorNo)
                    ConnCom.Parameters.AddWithValue("?", Trim(MISGiftRs.Item("bb1name")))
                    ConnCom.Parameters.AddWithValue("?", Convert.ToString(MIS2GiftRs.Item("qty")))
                    ConnCom.Parameters.AddWithValue("?", Mid(MIS2GiftRs.Item("bb1no") & FloorNo, 1, 1))
                    ConnCom.Parameters.AddWithValue("?", diviStr)
                    ConnCom.Parameters.AddWithValue("?", FloorNo)
                    ConnCom.ExecuteNonQuery()
                End If
                rs.Close()
            End If
            MISGiftRs.Close()
            Label7.Text = Val(Label7.Text) + 1
        Loop
        MIS2GiftRs.Close()
        MIS2Conn.Close()
        MISConn.Close()
        Conn.Close()
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), , GLanguage.GLang(userlogin.Area_Loca, "msgend"))
    End Sub

    Private Sub machno_TextChanged(sender As Object, e As EventArgs) Handles machno.TextChanged

    End Sub

    Private Sub Grid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub
End Class
