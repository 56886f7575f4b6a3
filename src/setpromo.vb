' Maintains the promotion slots in the PROMOSET table of the WinGift database through a grid and
' an edit panel. Datalist loads every slot into Grid1, colours it, then calls ShowData to fill the
' edit controls for the current row, and clicking the grid repeats ShowData. Button1 copies active
' promotions from the PROMOSET table of the VIP-card database into the 'P' slots, while Button2,
' Button4 and Button3 open, cancel and save edits of the other slots. The connection fields double
' as busy flags: each routine exits if its connection is already open, so a routine must close it
' before handing on to the next. Most SQL with variable values runs with positional parameters
' added by AddParams; the download's date filter is built into the SQL text.
Imports System.Data.Odbc
Public Class setpromo
    Dim Conn As New OdbcConnection
    Dim ConnCom As OdbcCommand
    dim rs,rs1 As OdbcDataReader
    Dim Begdate As String = "", Enddate As String = ""
    Dim LogTime, LogDay As String
    Dim WinConn As New OdbcConnection
    Dim WinConnCom As OdbcCommand
    Dim Winrs As OdbcDataReader
    Dim FunCardCon As New OdbcConnection
    Dim FunCardConCom As OdbcCommand
    Dim FunCardRs As OdbcDataReader
    dim FunCardStr,WinGiftStr,PCOINStr,MDBStr as String
    ''' <summary>
    ''' Cell styles for ban B, P and C rows and for the highlighted end-date cell; their colours are
    ''' set once on load.
    ''' </summary>
    Dim bColor As New DataGridViewCellStyle
    Dim pColor As New DataGridViewCellStyle
    Dim cColor As New DataGridViewCellStyle
    Dim RColor As New DataGridViewCellStyle
    Dim SQL As String
    Dim RowList As Integer
    Dim GrideEditOK As Boolean
    Dim RM As System.Resources.ResourceManager
    Dim CI As System.Globalization.CultureInfo
    Dim RowStyle As New DataGridViewCellStyle
    Dim NewRow As Boolean
    Dim Result As MsgBoxResult
    Dim PTdata(100000, 20) As String
    Dim TotalLines As Integer = 0, Page As Integer = 0, Count As Integer = 0, Lines As Integer = 50

    Private Sub setpromo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bColor.ForeColor = Color.Black
        bColor.BackColor = Color.LightBlue

        cColor.ForeColor = Color.Black
        cColor.BackColor = Color.Yellow

        pColor.ForeColor = Color.Black
        pColor.BackColor = Color.LightPink

        RColor.ForeColor = Color.White
        RColor.BackColor = Color.Blue

        ' LogTime and LogDay are fixed when the form loads. Each part is zero-padded with
        ' Right("00" & n, 2), so hour 7 gives "007" and then "07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' LogDay uses the same year-month-day layout as the grid dates, so comparing the two
        ' strings orders them by date.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        Datalist()
    End Sub
    ''' <summary>
    ''' Refills Grid1 from the WinGift PROMOSET table ordered by ban and itemno, then shows the
    ''' details of the current row.
    ''' </summary>
    Sub Datalist()
        Grid1.Rows.Clear()
        ' Conn open means a load is already running, so a second call returns at once; the grid
        ' has already been cleared at this point.
        If Conn.State = ConnectionState.Open Then Exit Sub
        Conn = New OdbcConnection(WinGiftStr)
        Conn.Open()
        SQL = "select * from PROMOSET order by ban,itemno"
        ConnCom = New OdbcCommand(SQL, Conn)
        rs = ConnCom.ExecuteReader
        Do While rs.Read
            Begdate = ""
            Enddate = ""
            If IsDate(rs!begdate) Then Begdate = Format(rs!begdate, "yyyy-MM-dd")
            If IsDate(rs!enddate) Then Enddate = Format(rs!enddate, "yyyy-MM-dd")
            ' Without a period flag no dates are shown, so Enddate stays "" and the date test
            ' below is skipped for that row.
            If rs!peridok = 0 Then
                Begdate = ""
                Enddate = ""
            End If
            Grid1.Rows.Add(rs!ban, rs!itemno, rs!promono, rs!promoname, Begdate, Enddate, rs!pointqty, rs!ticketqty, rs!coinqty, rs!giftqty)
            If rs!peridok <> 0 Then
                ' A period promotion is highlighted only while its end date is today or later and
                ' break is set; a row without a period needs only break.
                If Enddate >= LogDay And rs!break <> 0 Then
                    Grid1.Item(5, Grid1.Rows.Count - 1).Style = RColor
                End If
            Else
                If rs!break <> 0 Then
                    Grid1.Item(5, Grid1.Rows.Count - 1).Style = RColor
                End If
            End If
            ' Column 0 (ban) and column 3 (name) get the colour of the row's ban letter; any other
            ' letter keeps the default style.
            If rs!ban = "B" Then
                Grid1.Item(0, Grid1.Rows.Count - 1).Style = bColor
                Grid1.Item(3, Grid1.Rows.Count - 1).Style = bColor
            End If
            If rs!ban = "C" Then
                Grid1.Item(0, Grid1.Rows.Count - 1).Style = cColor
                Grid1.Item(3, Grid1.Rows.Count - 1).Style = cColor
            End If
            If rs!ban = "P" Then
                Grid1.Item(0, Grid1.Rows.Count - 1).Style = pColor
                Grid1.Item(3, Grid1.Rows.Count - 1).Style = pColor
            End If
        Loop
        rs.Close()
        Conn.Close()
        ' Called after Conn is closed, so the reloaded grid's current row is shown in the edit
        ' panel.
        ShowData()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer
        ' i starts at the code of "A", so the first promotion in the loop below, after i = i + 1,
        ' goes to itemno "B", the next to "C", and so on.
        i = Asc("A") : If FunCardCon.State = ConnectionState.Open Then Exit Sub
        ' On any error the handler closes both connections and shows the message; updates already
        ' run stay in place, since no transaction wraps them.
        On Error GoTo debugit
        '先還原本店的優惠
        FunCardCon = New OdbcConnection(FunCardStr)
        FunCardCon.Open()
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Empties every 'P' slot first, so slots left over from an earlier download do not survive
        ' when fewer promotions are active now.
        SQL = "update PROMOSET set promono='',promoname='',money='0',credit='0',bonus='0',ticketqty='0',coinqty='0',giftqty='0',break='0',peridok='0' where ban='P'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()
        '第一個為來店禮的活動
        SQL = "select *  from PROMOSET where  promono='3001'  order by promono"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        rs1 = FunCardConCom.ExecuteReader
        If rs1.Read Then
            SQL = "update PROMOSET set promono=?,promoname=?,pointqty=?,coinqty=?,nvip=?,vvip=?,svip=?," & _
                  "ticketqty=?,giftqty=?,break=?,peridok=?,begdate=?,enddate=?,times=? where ban='P' and itemno='A'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddParams(WinConnCom, rs1!promono, rs1!promoname, rs1!pointqty, rs1!coinqty, rs1!nvip, rs1!vvip, rs1!svip, _
                      rs1!ticketqty, rs1!giftqty, rs1!break, rs1!peridok, rs1!begdate, rs1!enddate, rs1!times)
            WinConnCom.ExecuteNonQuery()
        End If
        rs1.Close()
        '全店優惠
        SQL = "select *  from PROMOSET where break='1' and enddate>='" & logday & "' and promono<>'3001'  order by promono"
        FunCardConCom = New OdbcCommand(SQL, FunCardCon)
        rs1 = FunCardConCom.ExecuteReader
        Do While rs1.Read
            ' A promotion with allbranch 0 takes the next slot directly; otherwise it is copied
            ' once for each BRANOPROMO row that matches this branch, so a promotion with no such
            ' row uses no slot.
            If rs1!allbranch = 0 Then
                i = i + 1
                SQL = "update PROMOSET set promono=?,promoname=?,pointqty=?,coinqty=?,nvip=?,vvip=?,svip=?," & _
                      "ticketqty=?,giftqty=?,break=?,peridok=?,dayonly=?,begdate=?,enddate=?,times=?,noallyear=? where ban='P' and itemno=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddParams(WinConnCom, rs1!promono, rs1!promoname, rs1!pointqty, rs1!coinqty, rs1!nvip, rs1!vvip, rs1!svip, _
                          rs1!ticketqty, rs1!giftqty, rs1!break, rs1!peridok, rs1!dayonly, rs1!begdate, rs1!enddate, rs1!times, rs1!noallyear, Chr(i))
                WinConnCom.ExecuteNonQuery()
            Else
                SQL = "select *  from BRANOPROMO where promono=? and  brano=? order by brano,promono"
                FunCardConCom = New OdbcCommand(SQL, FunCardCon)
                AddParams(FunCardConCom, rs1!promono, userlogin.Branch_NO)
                rs = FunCardConCom.ExecuteReader
                Do While rs.Read
                    i = i + 1
                    SQL = "update PROMOSET set promono=?,promoname=?,pointqty=?,coinqty=?,nvip=?,vvip=?,svip=?," & _
                          "ticketqty=?,giftqty=?,break=?,peridok=?,dayonly=?,begdate=?,enddate=?,times=?,noallyear=? where ban='P' and itemno=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddParams(WinConnCom, rs1!promono, rs1!promoname, rs1!pointqty, rs1!coinqty, rs1!nvip, rs1!vvip, rs1!svip, _
                              rs1!ticketqty, rs1!giftqty, rs1!break, rs1!peridok, rs1!dayonly, rs1!begdate, rs1!enddate, rs1!times, rs1!noallyear, Chr(i))
                    WinConnCom.ExecuteNonQuery()
                Loop
                rs.Close()
            End If
        Loop
        rs1.Close()
        FunCardCon.Close()
        ' WinConn must be closed before Datalist, because ShowData returns early while it is open.
        WinConn.Close()
        Datalist()
        MsgBox("下載更新完成", MsgBoxStyle.OkOnly, "End")
        Exit Sub
debugit:
        If FunCardCon.State = ConnectionState.Open Then FunCardCon.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "錯誤 " & Err.Number)
    End Sub
    ''' <summary>
    ''' Loads the row selected in Grid1 into the edit controls, looking it up again in the table by
    ''' its ban and itemno.
    ''' </summary>
    Private Sub ShowData()
        Dim ban, itemno As String
        If WinConn.State = ConnectionState.Open Then Exit Sub
        ' With an empty grid there is no current cell to read, so nothing is shown.
        If Grid1.Rows.Count = 0 Then Exit Sub
        ban = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value
        itemno = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value
        Me.ban.Text = ban
        Me.itemno.Text = itemno

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from PROMOSET where ban=? and itemno=? order by ban,itemno"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddParams(WinConnCom, ban, itemno)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            tTime.Text = rs!times
            point.Text = rs!pointqty
            ticket.Text = rs!ticketqty
            coin.Text = rs!coinqty
            giftqty.Text = rs!giftqty
            vip1.Checked = rs!nvip
            vip2.Checked = rs!vvip
            vip3.Checked = rs!svip
            promono.Text = rs!promono
            promoname.Text = rs!promoname
            bdate.Text = Format(rs!begdate, "yyyy-MM-dd")
            edate.Text = Format(rs!enddate, "yyyy-MM-dd")
            peridok.Checked = rs!peridok
            noallyear.Checked = rs!noallyear
            dayonly.Checked = rs!dayonly
            [break].Checked = rs!break
            noallyear.Checked = rs!noallyear
        End If
        rs.Close()
        WinConn.Close()
    End Sub
    Private Sub Grid1_Click(sender As Object, e As EventArgs) Handles Grid1.Click
        ShowData()
    End Sub

    ''' <summary>
    ''' 'P' slots are filled only by the download, so editing is refused for them; otherwise the
    ''' grid and buttons are locked and the edit group unlocked.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value = "P" Then Exit Sub
        GroupBox2.Enabled = False
        group1.Enabled = True
        Grid1.Enabled = False
    End Sub

    ''' <summary>
    ''' Cancels an edit: restores the grid and buttons and reloads the row, discarding whatever was
    ''' typed.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        group1.Enabled = False
        Grid1.Enabled = True
        GroupBox2.Enabled = True
        ShowData()
    End Sub

    ''' <summary>
    ''' Saves the edit panel to the selected slot and returns to browse mode.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim peridokF, noallyearF, dayonlyF, breakF, vip1F, vip2F, vip3F As Integer
        peridokF = 0 : noallyearF = 0 : dayonlyF = 0 : breakF =0: vip1F=0 : vip2F=0 : vip3F=0
        If WinConn.State = ConnectionState.Open Then Exit Sub
        If peridok.Checked Then
            ' With the period flag on, both dates must parse; a bad one is cleared and the save
            ' stops before the database is touched.
            If IsDate(bdate.Text) = False Then
                bdate.Text = ""
                MsgBox("日期格式有誤", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            If IsDate(edate.Text) = False Then
                edate.Text = ""
                MsgBox("日期格式有誤", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            peridokF = 1
        Else
            ' Without a period both dates become today, so the CDate conversion below always has a
            ' valid value.
            bdate.Text = LogDay
            edate.Text = LogDay
        End If
        ' Rewrites the dates as yyyy-MM-dd, the same layout LogDay uses in the end-date check in
        ' Datalist.
        bdate.Text = format(cDate(bdate.Text),"yyyy-MM-dd")
        edate.Text = format(cDate(edate.Text),"yyyy-MM-dd")
        If noallyear.Checked = True Then noallyearF = 1
        If dayonly.Checked = True Then dayonlyF = 1
        If [break].Checked = True Then breakF = 1
        If vip1.Checked = True Then vip1F = 1
        If vip2.Checked = True Then vip2F = 1
        If  vip3.Checked = True Then vip3F = 1
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        Try
        SQL = "update  PROMOSET set promono=?,promoname=?,begdate=?,enddate=?," & _
              "times=?,pointqty=?,ticketqty=?,coinqty=?,giftqty=?," & _
              "peridok=?,noallyear=?,dayonly=?,break=?,nvip=?,vvip=?,svip=? where ban=? and itemno=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' Val turns empty or non-numeric text into 0. The arguments must follow the order of the ?
        ' marks, ending with ban and itemno for the WHERE clause.
        AddParams(WinConnCom, promono.Text, promoname.Text, bdate.Text, edate.Text, _
                  Val(tTime.Text), Val(point.Text), Val(ticket.Text), Val(coin.Text), Val(giftqty.Text), _
                  peridokF, noallyearF, dayonlyF, breakF, vip1F, vip2F, vip3F, ban.Text, itemno.Text)
        WinConnCom.ExecuteNonQuery()
        Finally
            WinConn.Close()
        End Try
        group1.Enabled = False
        Grid1.Enabled = True
        GroupBox2.Enabled = True
        Datalist()
    End Sub

    Private Sub promono_KeyPress(sender As Object, e As KeyPressEventArgs) Handles promono.KeyPress
        ' Turns lower-case a to z into upper case by subtracting 32, so "a" (97) becomes "A" (65).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub

    Private Sub tTime_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tTime.KeyPress
        ' Lets through digits 0 to 9, backspace (8) and the period (46); any other key is
        ' overwritten so it is not entered as typed. The four handlers below follow the same rule.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then Exit Sub
        e.KeyChar = ""
    End Sub

    Private Sub point_KeyPress(sender As Object, e As KeyPressEventArgs) Handles point.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then Exit Sub
        e.KeyChar = ""
    End Sub

    Private Sub ticket_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ticket.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then Exit Sub
        e.KeyChar = ""
    End Sub

    Private Sub giftqty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles giftqty.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then Exit Sub
        e.KeyChar = ""
    End Sub

    Private Sub coin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles coin.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 46 Then Exit Sub
        e.KeyChar = ""
    End Sub

    ''' <summary>
    ''' ODBC matches ? marks by position, so the values must be passed in the order their marks
    ''' appear in the SQL; each value is turned into a string by appending "".
    ''' </summary>
    Private Sub AddParams(ByVal cmd As OdbcCommand, ByVal ParamArray values() As Object)
        For Each value As Object In values
            cmd.Parameters.AddWithValue("?", value & "")
        Next
    End Sub

End Class
