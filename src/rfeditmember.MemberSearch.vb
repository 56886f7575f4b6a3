' Handles the search and reset side of a member-editing form: it clears fields to defaults, looks
' up member rows by phone, ID number or full name over ODBC, and loads a chosen result. The three
' lookups run the same way: each refuses to start while the shared VIPConn is open, opens it, runs
' a one-parameter query with the newest date first, fills Grid1 and closes the connection. On
' error, each closes whichever of WinConn, PConn and VIPConn is open. Double-clicking a grid row
' copies its member number into memberno and raises Button7's click. The methods share class-level
' state such as LogDay, catchdata, SQL and the connection objects, so a reset and a search both
' overwrite LogDay.
Partial Public Class rfeditmember
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers can bind to it with Handles; Button3_Click disables it.
    ''' </summary>
    Public WithEvents Button21 As System.Windows.Forms.Button


    '*******************
    '清空表單資料
    '*******************
    Public Sub Cleardata()

        ' Each part is zero-padded by prefixing "00" and keeping the right two characters, so hour
        ' 9 gives "009" and then "09", and LogTime reads like "09:05".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
        ' LogDay is the dash-separated year-month-day string that isudate and redate are set to
        ' below; the search handlers later overwrite it with each row's date.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        GroupBox3.Enabled = True
        Button1.Enabled = False

        ' IsueLogDay uses the same padding as LogDay but without separators, e.g. month 3 becomes
        ' "03" joined directly to the year and day.
        IsueLogDay = Trim(Str(Year(Today))) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        Button24.Enabled = False
        Button6.Enabled = True
        Button4.Enabled = True
        catchdata = False


        AccountNO.Text = ""
        lastbrano.Text = ""
        vcardno.Text = ""
        vstoreno.Text = ""
        Card_no.Text = ""
        kindclass.Text = "M" '固定
        ' This default does not last: brano, storeno, cardno and sbranch are blanked again at the
        ' end of this method, so all four end empty.
        brano.Text = userlogin.Branch_NO '由登入者輸入
        isudate.Text = LogDay
        memberno.Text = ""
        sbranch.Text = userlogin.Branch_Name
        kindno.Text = "C" '由開卡時的卡別決定
        storeno.Text = userlogin.Branch_SerNO '登入者輸入
        cardno.Text = ""
        credit.Text = 0 '預設為0
        ticket.Text = 0
        level.Text = "N"
        bonus.Text = 0 '預設為0
        creditsum.Text = 0 '預設為0
        point.Text = 0 '預設為0
        redate.Text = LogDay
        total.Text = 0
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        fullname.Text = ""
        nickname.Text = ""
        sex.Text = "" '由所選的radio設定M, F
        none.Checked = True
        id.Text = ""
        out.Checked = False
        yy.Text = ""
        mm.Text = ""
        dd.Text = ""
        ltel.Text = ""
        citycode.Text = "" '依所選的cityname設定
        cityname.Text = "" '由comobo選單取出
        road.Text = ""
        mail.Text = ""
        note.Text = ""
        ComboBox2.Text = ""
        ComboBox1.Text = ""
        storeno.Text = ""
        cardno.Text = ""
        brano.Text = ""
        sbranch.Text = ""

        ' The status prompt asks the user to run a search first.
        Msg.Text = "請先按查詢"

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Cleardata enables GroupBox3, so it must run before the lines below that lock GroupBox3
        ' and Panel1 again.
        Cleardata()

        catchdata = False
        Button24.Enabled = False
        Button6.Enabled = True
        Button4.Enabled = True
        Panel1.Enabled = False
        Button21.Enabled = False

        GroupBox3.Enabled = False

        ' After a reset, only the account number is editable, and Button1 is the way to re-enable
        ' GroupBox3.
        AccountNO.ReadOnly = False
        Button1.Enabled = True

        newData.Visible = False

        ' Polling is stopped only when a polling object exists, so a reset before any card read
        ' does not fail.
        If _cardPolling Is Nothing Then Exit Sub
        _cardPolling.StopPolling()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        GroupBox3.Enabled = True
        catchdata = False
        Button24.Enabled = False
        Button6.Enabled = True
        Button4.Enabled = True
        ' Unlocks the data group and puts the cursor on the member number, ready to be typed or
        ' filled from a search.
        memberno.Focus()

    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' A blank phone box does nothing, and an open VIPConn is treated as a search already in
        ' progress, so a second click is ignored.
        If Trim(ltel.Text) = "" Then Exit Sub
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        On Error GoTo err1
        VIPConn = New Odbc.OdbcConnection(VIPCARDStr) '連結VIPCARD ODBC
        VIPConn.Open()
        ' ODBC binds "?" by position, so the name given to AddWithValue below only labels the
        ' single value.
        SQL = "select * from member where tel=? order by date desc"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("tel", ltel.Text)
        VIPrs = VIPConnCom.ExecuteReader
        GroupBox5.Visible = True
        Grid1.Rows.Clear()
        While VIPrs.Read
            ' The reissue column is formatted only when it holds a date; otherwise the grid shows
            ' an empty cell.
            If IsDate(VIPrs("reisuetime")) Then
                ReIssueDate = Format(VIPrs("reisuetime"), "yyyy-MM-dd")
            Else
                ReIssueDate = ""
            End If
            ' LogDay is reused as a scratch value here, so after the loop it holds the last row's
            ' date, which is the oldest because of the ordering.
            LogDay = Format(VIPrs("date"), "yyyy-MM-dd")
            Grid1.Rows.Add(VIPrs("memberno"), VIPrs("fullname"), VIPrs("certificateno"), VIPrs("tel"), LogDay, ReIssueDate)
        End While
        VIPrs.Close()
        VIPConn.Close()
        ' An empty result hides the result group again and tells the user that no member has this
        ' phone number.
        If Grid1.Rows.Count = 0 Then GroupBox5.Visible = False
        If Grid1.Rows.Count = 0 Then MsgBox("查無此電話", MsgBoxStyle.OkOnly, "查無此資料")

        Exit Sub
        '如果資料庫有問題時的處理
err1:
        ' One error label covers failures from opening, querying or reading, so it closes any of
        ' the three shared connections that is still open before showing the error number and
        ' text.
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(CStr(Err.Number) & Err.Description, MsgBoxStyle.OkOnly, "error")

    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' Same flow as the phone search, but matched on certificateno and triggered by the ID box.
        If Trim(id.Text) = "" Then Exit Sub
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        On Error GoTo err1
        VIPConn = New Odbc.OdbcConnection(VIPCARDStr) '連結VIPCARD ODBC
        VIPConn.Open()
        SQL = "select * from member where certificateno=? order by date desc"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("certificateno", id.Text)
        VIPrs = VIPConnCom.ExecuteReader
        GroupBox5.Visible = True
        Grid1.Rows.Clear()
        While VIPrs.Read
            If IsDate(VIPrs("reisuetime")) Then
                ReIssueDate = Format(VIPrs("reisuetime"), "yyyy-MM-dd")
            Else
                ReIssueDate = ""
            End If
            LogDay = Format(VIPrs("date"), "yyyy-MM-dd")
            Grid1.Rows.Add(VIPrs("memberno"), VIPrs("fullname"), VIPrs("certificateno"), VIPrs("tel"), LogDay, ReIssueDate)
        End While
        VIPrs.Close()
        VIPConn.Close()
        If Grid1.Rows.Count = 0 Then GroupBox5.Visible = False
        If Grid1.Rows.Count = 0 Then MsgBox("查無此身分證", MsgBoxStyle.OkOnly, "查無此資料")

        Exit Sub
        '如果資料庫有問題時的處理
err1:
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(CStr(Err.Number) & Err.Description, MsgBoxStyle.OkOnly, "error")

    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Same flow again, matched on exact full name, with its own not-found message.
        If Trim(fullname.Text) = "" Then Exit Sub
        If VIPConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        On Error GoTo err1
        VIPConn = New Odbc.OdbcConnection(VIPCARDStr) '連結VIPCARD ODBC
        VIPConn.Open()
        SQL = "select * from member where fullname=? order by date desc"
        VIPConnCom = New Odbc.OdbcCommand(SQL, VIPConn)
        VIPConnCom.Parameters.AddWithValue("fullname", fullname.Text)
        VIPrs = VIPConnCom.ExecuteReader
        GroupBox5.Visible = True
        Grid1.Rows.Clear()
        While VIPrs.Read
            If IsDate(VIPrs("reisuetime")) Then
                ReIssueDate = Format(VIPrs("reisuetime"), "yyyy-MM-dd")
            Else
                ReIssueDate = ""
            End If
            LogDay = Format(VIPrs("date"), "yyyy-MM-dd")
            Grid1.Rows.Add(VIPrs("memberno"), VIPrs("fullname"), VIPrs("certificateno"), VIPrs("tel"), LogDay, ReIssueDate)
        End While
        VIPrs.Close()
        VIPConn.Close()
        If Grid1.Rows.Count = 0 Then GroupBox5.Visible = False
        If Grid1.Rows.Count = 0 Then MsgBox("查無此姓名", MsgBoxStyle.OkOnly, "查無此資料")

        Exit Sub
        '如果資料庫有問題時的處理
err1:
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        If PConn.State = ConnectionState.Open Then PConn.Close()
        If VIPConn.State = ConnectionState.Open Then VIPConn.Close()
        MsgBox(CStr(Err.Number) & Err.Description, MsgBoxStyle.OkOnly, "error")

    End Sub

    Private Sub yy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress

        ' Only the digits 0–9 (codes 48–57) and backspace (code 8) pass unchanged into the year
        ' box; any other key has its KeyChar replaced.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = ""
        End If

    End Sub

    Private Sub mm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress

        ' Same digit-and-backspace filter for the month box.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = ""
        End If

    End Sub

    Private Sub dd_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dd.KeyPress

        ' Same digit-and-backspace filter for the day box.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = ""
        End If

    End Sub

    Private Sub id_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles id.KeyPress

        ' Lower-case letters a–z (97–122) are shifted down by 32, so "a" (97) becomes "A" (65);
        ' other characters pass through unchanged.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    Private Sub memberno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles memberno.Click
        ' Clicking the member number box resets the whole form, including the status prompt and
        ' the default dates.
        Cleardata()

    End Sub

    Private Sub memberno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles memberno.KeyPress

        ' Member numbers are forced to upper case the same way as the ID box.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.Rows.Count = 0 Then Exit Sub
        ' Column 0 holds memberno, as added by the search handlers, and it is copied into the form
        ' before Button7's click is raised to act on it.
        memberno.Text = Grid1.CurrentRow.Cells(0).Value
        GroupBox5.Visible = False
        Button7.PerformClick()
    End Sub
End Class
