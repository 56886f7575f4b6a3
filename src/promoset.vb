''' <summary>
''' Lists promotion records from the `promoset` table over ODBC, shows the selected one in the
''' editor controls, and saves new or edited records back. Load and `Button5` list only promotions
''' active at the current minute, and `Button4` lists all of them; any list refresh or grid click
''' loads the current row through `ShowData`. `Button1` fills the editor with defaults for a new
''' record and sets `NewData`, `Button3` opens the loaded record for editing, and `saveok` inserts
''' or updates according to `NewData`. Every method reuses the single `FunConn` field, and
''' `ShowData` returns early while it is open, so each caller closes the connection before calling
''' it. `NewData` and `PromoX` carry the edit mode and the loaded promotion kind between handlers.
''' </summary>
Public Class promoset
    Public FLoatNo As String, PromoX As Integer, PromonameX As String
    Dim FunPlayStr As String, WinGiftStr As String, PCOINStr As String, MDBStr As String, FunCardStr As String, OpertorKind As String
    Dim SQL As String, NewData As Boolean, LogDay As String, LogTime As String
    Dim FunConn As New Odbc.OdbcConnection
    Dim FunConnCom As Odbc.OdbcCommand
    Dim rs As Odbc.OdbcDataReader
    Private Sub promoset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LogTime becomes zero-padded "HH:mm" and LogDay "yyyy-MM-dd": for hour 9, Right("00" &
        ' "9", 2) gives "09". The query below compares these as text against begtime and endtime.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        FunCardStr = userlogin.VIPCard_Str '刷卡通道
        WinGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str

        PCOINStr = userlogin.PCOIN_Str
        ' FunPlayStr, taken from PCOINStr, is the connection string that every method in this form
        ' opens.
        FunPlayStr = PCOINStr


        ' If the connection fails, a message is shown and the form closes. Exit Sub keeps the
        ' query below from running on a connection that never opened.
        Try
            FunConn = New Odbc.OdbcConnection(FunPlayStr)
            FunConn.Open()
        Catch MyError As Exception
            MsgBox("無法連線到資料庫:" & MyError.Message)
            Me.Close()
            Exit Sub
        End Try
        ' Active means begtime <= now <= endtime, compared as "yyyy-MM-dd HH:mm" strings, and
        ' startok = '1'. Sorting by promono descending puts the newest numbers first, because
        ' numbers start with a two-digit year and a two-digit month.
        SQL = "Select * from promoset where begtime<='" & LogDay & " " & LogTime & "' and endtime>='" & LogDay & " " & LogTime & "' and startok='1' order by promono desc"
        FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
        rs = FunConnCom.ExecuteReader()

        Grid1.Rows.Clear()
        While rs.Read()
            Grid1.Rows.Add(rs("promono"), rs("promoname"))
        End While
        rs.Close()
        ' The connection must be closed before ShowData, which does nothing while FunConn is open.
        FunConn.Close()
        ' With no rows, ShowData is skipped and the editor keeps whatever it last held.
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            Call ShowData()
        End If

        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Acts as cancel: reloading the current row overwrites unsaved edits, then the form returns to
    ''' browse mode. On an empty grid ShowData exits at once, so the edited values stay in the
    ''' controls.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Call ShowData()
        Grid1.Enabled = True
        promofram.Enabled = False
        FunFrm.Enabled = True
    End Sub


    Private Sub saveok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveok.Click
        ' Each checkbox becomes a 0/1 flag stored as text. PromoX is reset to 0, so 0 is saved if
        ' no promo radio is checked. nolimOK starts at 0 on every call because it is a local
        ' Integer.
        Dim startFlag As Integer, nolimOK As Integer, sunFlag As Integer, monFlag As Integer, tueFlag As Integer, wedFlag As Integer, thuFlag As Integer, friFlag As Integer, satFlag As Integer, memonlyOK As Integer, nohodayOK As Integer
        PromoX = 0
        If memonly.Checked = True Then memonlyOK = 1 Else memonlyOK = 0
        If sunok.Checked = True Then sunFlag = 1 Else sunFlag = 0
        If monok.Checked = True Then monFlag = 1 Else monFlag = 0
        If tueok.Checked = True Then tueFlag = 1 Else tueFlag = 0
        If wedok.Checked = True Then wedFlag = 1 Else wedFlag = 0
        If thuok.Checked = True Then thuFlag = 1 Else thuFlag = 0
        If friok.Checked = True Then friFlag = 1 Else friFlag = 0
        If satok.Checked = True Then satFlag = 1 Else satFlag = 0
        If nohoday.Checked = True Then nohodayOK = 1 Else nohodayOK = 0
        ' If more than one of these were checked, the last matching If would win. The kind codes
        ' 1–8 are the same ones ShowData and EditPromo map back to promo1–promo8.
        If promo1.Checked = True Then PromoX = 1
        If promo2.Checked = True Then PromoX = 2
        If promo3.Checked = True Then PromoX = 3
        If promo4.Checked = True Then PromoX = 4
        If promo5.Checked = True Then PromoX = 5
        If promo6.Checked = True Then PromoX = 6
        If promo7.Checked = True Then PromoX = 7
        If promo8.Checked = True Then PromoX = 8

        ' Limit period codes: 1 none, 2 day, 3 week, 4 month, 5 year, matching the Select Case on
        ' daylim in ShowData.
        If nolim.Checked = True Then nolimOK = 1
        If daylim.Checked = True Then nolimOK = 2
        If weeklim.Checked = True Then nolimOK = 3
        If monlim.Checked = True Then nolimOK = 4
        If yearlim.Checked = True Then nolimOK = 5

        If startok.Checked = True Then startFlag = 1 Else startFlag = 0

        If NewData = True Then
            ' The month key is a two-digit year followed by a two-digit month. A promotion number
            ' is this key plus a four-digit serial taken from the promono counter table.
            FLoatNo = Microsoft.VisualBasic.Right(Trim(Str(Year(Today))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
            FunConn = New Odbc.OdbcConnection(FunPlayStr)
            FunConn.Open()
            Try
            ' The promono table holds one counter row per month key. If the row exists, promoser
            ' is incremented and the number uses the value read plus 1 (read 6, number ends
            ' "0007"). Otherwise a row with 1 is inserted and the number ends "0001".
            SQL = "select * from promono where promodate='" & FLoatNo & "'"
            FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
            rs = FunConnCom.ExecuteReader()
            If rs.Read Then
                SQL = "update promono set promoser=promoser+1 where promodate='" & FLoatNo & "'"
                FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
                FunConnCom.ExecuteNonQuery()
                promono.Text = FLoatNo & Microsoft.VisualBasic.Right("0000" & (rs("promoser") + 1), 4)
            Else
                SQL = "insert into promono (promodate,promoser) values ('" & FLoatNo & "','1')"
                FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
                FunConnCom.ExecuteNonQuery()
                promono.Text = FLoatNo & "0001"
            End If
            rs.Close()

            ' Values must stay in the same order as the column list. Numeric boxes go through Val,
            ' so non-numeric text saves as 0 and "12abc" saves as 12. Every value, numbers
            ' included, is written as a quoted string literal.
            SQL = "insert into promoset (promono,promoname,note,begtime,endtime,promokind,daylim,qty,money,startok,sunok,monok,tueok,wedok,thuok,friok,satok,limqty,honly,memberonly,ticket,points,bonus,credit,promoban) values ('" & promono.Text & "','" & vgift_lib.tTransfer(promoname.Text) & "','" & vgift_lib.tTransfer(note.Text) & "','" & vgift_lib.tTransfer(begtime.Text) & "','" & vgift_lib.tTransfer(endtime.Text) & "','" & PromoX & "','" & nolimOK & "','" & Val(qty.Text) & "','" & Val(money.Text) & "'," & "'" & startFlag & "','" & sunFlag & "','" & monFlag & "','" & tueFlag & "','" & wedFlag & "','" & thuFlag & "','" & friFlag & "','" & satFlag & "','" & Val(limqty.Text) & "','" & nohodayOK & "','" & memonlyOK & "','" & Val(ticket.Text) & "','" & Val(points.Text) & "','" & Val(bonus.Text) & "','" & Val(credit.Text) & "','" & promoban.Text & "')"
            FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
            FunConnCom.ExecuteNonQuery()
            Finally
                FunConn.Close()
            End Try
            ' The new row goes to the top to match the descending promono order, and it becomes
            ' current so a later ShowData or update targets it.
            Grid1.Rows.Insert(0, promono.Text, promoname.Text)
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
        Else '更新資料

            FunConn = New Odbc.OdbcConnection(FunPlayStr)
            FunConn.Open()
            Try
            ' The record is found by the grid's current row through the single ODBC "?" marker,
            ' not by promono.Text. ODBC binds "?" markers by position, so the parameter name does
            ' not matter.
            SQL = "update promoset set promoname='" & vgift_lib.tTransfer(promoname.Text) & "',note='" & vgift_lib.tTransfer(note.Text) & "',begtime='" & vgift_lib.tTransfer(begtime.Text) & "',endtime='" & vgift_lib.tTransfer(endtime.Text) & "',limqty='" & Val(limqty.Text) & "',honly='" & nohodayOK & "',memberonly='" & memonlyOK & "',ticket='" & Val(ticket.Text) & "',points='" & Val(points.Text) & "'" & ",promokind='" & PromoX & "',daylim='" & nolimOK & "',qty='" & Val(qty.Text) & "',money='" & Val(money.Text) & "',startok='" & startFlag & "',sunok='" & sunFlag & "',monok='" & monFlag & "',tueok='" & tueFlag & "',wedok='" & wedFlag & "',thuok='" & thuFlag & "',friok='" & friFlag & "',satok='" & satFlag & "',bonus='" & Val(bonus.Text) & "',credit='" & Val(credit.Text) & "',promoban='" & promoban.Text & "'" & " where promono=?"
            FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
            FunConnCom.Parameters.AddWithValue("promono", Convert.ToString(Grid1.CurrentRow.Cells(0).Value))
            FunConnCom.ExecuteNonQuery()
            Finally
                FunConn.Close()
            End Try

            ' Only the name cell is refreshed, since the grid shows just number and name.
            Grid1.CurrentRow.Cells(1).Value = promoname.Text

        End If
        ' Both branches return to browse mode: grid and FunFrm enabled, editor frame locked.
        Grid1.Enabled = True
        promofram.Enabled = False
        FunFrm.Enabled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' A new record defaults to all of today, ending at the text "24:00" rather than "23:59".
        begtime.Text = LogDay & " 00:00"
        endtime.Text = LogDay & " 24:00"

        Grid1.Enabled = False
        ' Setting coin1 may also fire its CheckedChanged handler, which writes promoban and the
        ' labels again.
        promoban.Text = "A"
        coin1.Checked = True
        ' NewData = True sends saveok to the insert branch and makes EditPromo skip its in-use
        ' check.
        NewData = True
        promono.Text = ""
        note.Text = ""
        promoname.Text = ""

        startok.Checked = True
        sunok.Checked = True
        monok.Checked = True
        tueok.Checked = True
        wedok.Checked = True
        thuok.Checked = True
        friok.Checked = True
        satok.Checked = True
        nolim.Checked = True
        promo1.Checked = True
        memonly.Checked = False

        ' Integers assigned to Text are converted to strings. The default money is 100 and every
        ' other amount is 0.
        limqty.Text = 0
        qty.Text = 0
        money.Text = 100
        bonus.Text = 0
        points.Text = 0
        ticket.Text = 0
        credit.Text = 0
        FunFrm.Enabled = False
        promofram.Enabled = True
        promoname.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Editing opens only when promoban holds "A" or "B". On a form whose promoban is blank or
        ' holds other text, the button does nothing.
        If Not promoban.Text = "A" And Not promoban.Text = "B" Then
            Exit Sub
        End If
        Grid1.Enabled = False
        ' NewData = False sends the next saveok to the update branch, keyed by the grid's current
        ' row.
        NewData = False
        promofram.Enabled = True
        FunFrm.Enabled = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Grid1.Enabled = False
        FunFrm.Enabled = False
    End Sub

    ''' <summary>
    ''' Unlike Load and Button5, this lists every promotion, whatever its time window or startok
    ''' flag.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            FunConn = New Odbc.OdbcConnection(FunPlayStr)
            FunConn.Open()
        Catch MyError As Exception
            MsgBox("無法連線到資料庫:" & MyError.Message)
            Me.Close()
            Exit Sub
        End Try

        Grid1.Rows.Clear()

        SQL = "Select * from promoset order by promono desc"

        FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
        rs = FunConnCom.ExecuteReader()

        While rs.Read()

            Grid1.Rows.Add(rs("promono"), rs("promoname"))

        End While
        rs.Close()
        FunConn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            Call ShowData()
        End If
        Grid1.Focus()
    End Sub

    ''' <summary>
    ''' Loads the grid's current row into every editor control. Callers must have closed FunConn
    ''' first.
    ''' </summary>
    Public Sub ShowData()
        If Grid1.Rows.Count = 0 Then
            Exit Sub
        End If

        ' While FunConn is still open, the method returns without loading anything, so the
        ' controls keep their previous values.
        If FunConn.State = ConnectionState.Open Then
            Exit Sub
        End If

        Try
            FunConn = New Odbc.OdbcConnection(FunPlayStr)
            FunConn.Open()
        Catch MyError As Exception
            MsgBox("無法連線到資料庫:" & MyError.Message)
            Me.Close()
            Exit Sub
        End Try

        SQL = "select * from promoset where promono=?"
        FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
        FunConnCom.Parameters.AddWithValue("promono", Convert.ToString(Grid1.CurrentRow.Cells(0).Value))
        rs = FunConnCom.ExecuteReader()
        ' If no record matches, the controls keep their previous values, although the reader and
        ' connection are still closed below.
        If rs.Read Then
            Grid1.CurrentRow.Cells(1).Value = rs("promoname")
            promono.Text = rs("promono")
            promoname.Text = rs("promoname")
            note.Text = rs("note")
            begtime.Text = rs("begtime")
            endtime.Text = rs("endtime")
            qty.Text = rs("qty")
            limqty.Text = rs("limqty")
            money.Text = rs("money")
            promoban.Text = rs("promoban")
            ' A promoban of "A" selects coin1 with black labels. Any other value selects coin2
            ' with red labels. Setting Checked can also run the coin handlers, which rewrite
            ' promoban.
            If promoban.Text = "A" Then
                coin1.Checked = True
                Label12.Text = "購買點數"
                Label11.Text = "贈送點數"
                Label12.ForeColor = Color.Black
                Label11.ForeColor = Color.Black
            Else
                coin2.Checked = True
                Label12.Text = "購買代幣"
                Label11.Text = "贈送枚數"
                Label12.ForeColor = Color.Red
                Label11.ForeColor = Color.Red
            End If


            ' PromoX keeps the stored kind so EditPromo can put the radio back when a change is
            ' refused.
            FLoatNo = rs("promono")
            PromoX = rs("promokind")
            PromonameX = rs("promoname")

            points.Text = rs("points")
            ticket.Text = rs("ticket")
            credit.Text = rs("credit")
            bonus.Text = rs("bonus")

            ' Only a stored value equal to 1 checks a box. Any other value leaves it unchecked.
            If rs("memberonly") = 1 Then memonly.Checked = True Else memonly.Checked = False
            If rs("honly") = 1 Then nohoday.Checked = True Else nohoday.Checked = False


            If rs("startok") = 1 Then startok.Checked = True Else startok.Checked = False

            If rs("sunok") = 1 Then sunok.Checked = True Else sunok.Checked = False
            If rs("monok") = 1 Then monok.Checked = True Else monok.Checked = False
            If rs("tueok") = 1 Then tueok.Checked = True Else tueok.Checked = False
            If rs("wedok") = 1 Then wedok.Checked = True Else wedok.Checked = False
            If rs("thuok") = 1 Then thuok.Checked = True Else thuok.Checked = False
            If rs("friok") = 1 Then friok.Checked = True Else friok.Checked = False
            If rs("satok") = 1 Then satok.Checked = True Else satok.Checked = False
            ' A stored kind outside 1–8 matches no case, leaving the radios as they were.
            Select Case PromoX
                Case 1
                    promo1.Checked = True
                Case 2
                    promo2.Checked = True
                Case 3
                    promo3.Checked = True
                Case 4
                    promo4.Checked = True
                Case 5
                    promo5.Checked = True
                Case 6
                    promo6.Checked = True
                Case 7
                    promo7.Checked = True
                Case 8
                    promo8.Checked = True
            End Select
            ' Codes outside 1–5 match no case, so the previous limit radio stays checked.
            Select Case rs("daylim")
                Case 1
                    nolim.Checked = True
                Case 2
                    daylim.Checked = True
                Case 3
                    weeklim.Checked = True
                Case 4
                    monlim.Checked = True
                Case 5
                    yearlim.Checked = True
            End Select

        End If
        rs.Close()
        FunConn.Close()

    End Sub

    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        ' Clicking anywhere in the grid reloads its current row, replacing any unsaved editor
        ' values.
        Call ShowData()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Recomputes the current minute so the active filter uses the time of the click, not the
        ' time the form loaded.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)

        Try
            FunConn = New Odbc.OdbcConnection(FunPlayStr)
            FunConn.Open()
        Catch MyError As Exception
            MsgBox("無法連線到資料庫:" & MyError.Message)
            Me.Close()
            Exit Sub
        End Try

        Grid1.Rows.Clear()

        SQL = "Select * from promoset where begtime<='" & LogDay & " " & LogTime & "' and endtime>='" & LogDay & " " & LogTime & "' and startok='1' order by promono desc"
        FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
        rs = FunConnCom.ExecuteReader()

        While rs.Read()
            Grid1.Rows.Add(rs("promono"), rs("promoname"))
        End While
        rs.Close()
        FunConn.Close()
        If Grid1.Rows.Count > 0 Then
            Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
            Call ShowData()
        End If
        Grid1.Focus()
    End Sub

    Private Sub promo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo1.Click
        ' Each promo radio click runs the in-use check in EditPromo.
        Call EditPromo()
    End Sub

    Private Sub promo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo2.Click
        Call EditPromo()
    End Sub

    Private Sub promo3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo3.Click
        Call EditPromo()
    End Sub


    Private Sub promo4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo4.Click
        Call EditPromo()
    End Sub

    Private Sub promo5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo5.Click
        Call EditPromo()
    End Sub

    Private Sub promo6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo6.Click
        Call EditPromo()
    End Sub

    Private Sub promo7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo7.Click
        Call EditPromo()
    End Sub

    Private Sub promo8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promo8.Click
        Call EditPromo()
    End Sub
    ''' <summary>
    ''' For an existing record, the kind may not change once any refillcoins row references this
    ''' promotion number. In that case a message is shown and the radio goes back to the PromoX
    ''' loaded by ShowData. New records skip the check.
    ''' </summary>
    Sub EditPromo()
        If NewData = True Then
            Exit Sub
        End If
        FunConn = New Odbc.OdbcConnection(FunPlayStr)
        FunConn.Open()

        SQL = "select * from  refillcoins where promono=?"
        FunConnCom = New Odbc.OdbcCommand(SQL, FunConn)
        ' The lookup uses the number shown in promono.Text, not the grid's current row.
        FunConnCom.Parameters.AddWithValue("promono", promono.Text)
        rs = FunConnCom.ExecuteReader()
        ' Only whether a matching row exists matters; its contents are not read.
        If rs.Read Then
            MsgBox("使用中的類別不可更換其他類別", 0, "Error")
            Select Case PromoX
                Case 1
                    promo1.Checked = True
                Case 2
                    promo2.Checked = True
                Case 3
                    promo3.Checked = True
                Case 4
                    promo4.Checked = True
                Case 5
                    promo5.Checked = True
                Case 6
                    promo6.Checked = True
                Case 7
                    promo7.Checked = True
                Case 8
                    promo8.Checked = True
            End Select
        End If
        rs.Close()
        FunConn.Close()

    End Sub

    Private Sub promofram_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles promofram.Enter

    End Sub

    ''' <summary>
    ''' This runs on every change of coin1.Checked, unchecking included. It sets promoban to "A" and
    ''' the black label texts.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coin1.CheckedChanged
        promoban.Text = "A"
        Label12.Text = "購買點數"
        Label11.Text = "贈送點數"
        Label12.ForeColor = Color.Black
        Label11.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' This runs on every change of coin2.Checked, unchecking included. It sets promoban to "B" and
    ''' the red label texts that ShowData uses for non-"A" records.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coin2.CheckedChanged
        promoban.Text = "B"
        Label12.Text = "購買代幣"
        Label11.Text = "贈送枚數"
        Label12.ForeColor = Color.Red
        Label11.ForeColor = Color.Red
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub
End Class
