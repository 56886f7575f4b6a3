' Reads a member card through the card reader, checks it, fills the form from two card records
' plus branch and card lookups over ODBC, and starts or resets an exchange. IC_Read depends on the
' module-wide Reader, ResData, RF_ST, VIP_ST and _cardPolling state. Each rejection path in it
' sends reader command "2,74" and resumes polling: _cardPolling when RF_ST is set, Pollreader when
' VIP_ST is set. Button4 prepares totals and points, then waits for a card. ClearData and Button2
' return the form to its empty state.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports SrCardReader
Imports QRCoder
Imports ALDERIX.clsAreaDB
Imports System.Security.Cryptography

Imports ALDERIX.GLobalTransaction

Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

#Region "安全讀卡機建構"

#End Region

    Sub IC_Read()

        ' Besides wiping the fields, ClearData sets ReadCardOnly to 1 and exticket to 0, so the
        ' next line must run after it.
        Call ClearData()  '不小心會刪到之前卡片資料
        ReadCardOnly = 2
        ' First card read, block "F" 0; the literal "ERROR" is the only failure signal checked.
        ResData = icWRJLData(Reader, "F", 0, "2," & 70)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If

        ' In this first record, the character at position 3 must be "M" or "O"; any other value
        ' rejects the card before the second record is read.
        If SelData("C", ResData, 3, 1) <> "M" And SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        kindclass.Text = SelData("C", ResData, 3, 1)
        brano.Text = Trim(SelData("C", ResData, 4, 4))
        isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
        ' An 8-digit value is split as 4/2/2, e.g. 20240115 becomes "2024/01/15". If the result is
        ' not a valid date, the LogDay set by Button4 is used instead.
        isudate.Text = Mid$(isudate.Text, 1, 4) & "/" & Mid$(isudate.Text, 5, 2) & "/" & Mid$(isudate.Text, 7, 8)
        '對日期做合理判斷
        If Not IsDate(isudate.Text) Then isudate.Text = LogDay
        memberno.Text = SelData("C", ResData, 12, 12)
        ' Second card read, block "R" 1, holding the balance fields parsed below.
        ResData = icWRJLData(Reader, "R", 1, "2," & 82)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")
            ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Exit Sub
        End If
        '檢查是否會員
        If SelData("H", ResData, 3, 1) = "FF" Then
            ' Byte 3 of the second record set to hex "FF" means a non-member card.
            ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        ElseIf SelData("H", ResData, 3, 1) = "00" Then
            ' Byte 3 set to hex "00" is rejected the same way.
            ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        ElseIf SelData("C", ResData, 3, 1) <> "C" Then
            ' After the two hex checks, byte 3 must also read as the character "C" for the fields
            ' below to be parsed.
            ICreader_DATA(Reader, "2," & 74)
            If RF_ST Then _cardPolling.start(cbReader)
            If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
            Msg.Text = GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        Else
            kindno.Text = SelData("C", ResData, 3, 1)
            storeno.Text = HexDec(SelData("H", ResData, 4, 2))
            ' Card number is zero-padded to 8 digits, e.g. a decoded 1234 becomes "00001234".
            cardno.Text = Strings.Right("00000000" & Trim$(Str$(HexDec(SelData("H", ResData, 6, 3)))), 8)
            credit.Text = HexDec(SelData("H", ResData, 9, 3))
            ticket.Text = HexDec(SelData("H", ResData, 12, 3))
            level.Text = SelData("C", ResData, 15, 1)
            point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
            redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))
            redate.Text = Mid$(redate.Text, 1, 4) & "/" & Mid$(redate.Text, 5, 2) & "/" & Mid$(redate.Text, 7, 8)
            total.Text = HexDec(SelData("H", ResData, 24, 3))
            '資料處理 
            newtick.Text = Val(ticket.Text) - Val(addtick.Text)
            SelReader = 3
            ' Builds a 10-character name from the trimmed branch code plus the right-aligned card
            ' number. Example: brano "AB" and cardno "00001234" give Str$ " 1234", trimmed "1234",
            ' the right 8 characters "00001234", so Cardname is "AB00001234".
            Cardname = Trim$(brano.Text) & Strings.Right("0000000" & Trim$(Str$(cardno.Text)), 10 - Len(Trim$(brano.Text)))
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "select * from branch where brano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("brano", brano.Text)
            rs = WinConnCom.ExecuteReader()
            If rs.Read() Then
                sbranch.Text = rs.Item("branch")
                ' Same value as above, rebuilt only when the branch row exists.
                Cardname = Trim(brano.Text) & Strings.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
            End If
            rs.Close()
            WinConn.Close()
            '取出卡片資訊
            pConn = New OdbcConnection(PCOINStr)
            pConn.Open()
            SQL = "select * from cardno where cardno=? and storeno=?"
            pConnCom = New OdbcCommand(SQL, pConn)
            ' Val drops the padding, so "00001234" is matched as "1234"; storeno is normalised the
            ' same way.
            pConnCom.Parameters.AddWithValue("cardno", CStr(Val(cardno.Text)))
            pConnCom.Parameters.AddWithValue("storeno", CStr(Val(storeno.Text)))
            Pcrs = pConnCom.ExecuteReader()
            If Pcrs.Read() Then
                ' A ban value of "*" marks a locked card; the reader and connection are closed
                ' before the message appears.
                If Pcrs.Item("ban") = "*" Then
                    Pcrs.Close()
                    pConn.Close()
                    ICreader_DATA(Reader, "2," & 74)
                    MsgBox(GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                    Exit Sub
                ElseIf Pcrs.Item("cardkind") <> "C" Then
                    Pcrs.Close()
                    pConn.Close()
                    MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                    connActive = False
                    ICreader_DATA(Reader, "2," & 74)
                    If RF_ST Then _cardPolling.start(cbReader)
                    If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
                    Exit Sub
                End If
            End If
            ' Also reached when no card row exists, so an unknown card still completes the query.
            Pcrs.Close()
            pConn.Close()
            ' Success path: resets the read mode and closes the reader rather than resuming
            ' polling.
            ReadCardOnly = 1
            Call IcCloseReader()
            Msg.Text = "查詢完成請取回卡片"
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer
        ' Nothing to exchange when exticket is 0; a visible InsrtMSG means an exchange is already
        ' waiting for a card.
        If exticket.Text = 0 Then Exit Sub
        If InsrtMSG.Visible Then Exit Sub
        ' Zero-padded clock and date strings, e.g. 9:05:07 becomes "09:05:07" and the date becomes
        ' "yyyy-MM-dd".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If InsrtMSG.Visible Then Exit Sub
        Button4.Enabled = False
        DebitOK = False
        Tcost = 0
        DebTotal = 0
        For i = 0 To Grid1.Rows.Count - 1
            ' Only rows with a non-empty column 0 count, and each adds column 7 times column 3.
            ' Example: rows 3×10 and 1×5 give Tcost 35.
            If Grid1.Rows(i).Cells(0).Value <> "" Then Tcost += Val(Grid1.Rows(i).Cells(7).Value) * Val(Grid1.Rows(i).Cells(3).Value)
        Next
        member_no.Text = ""
        card_no.Text = ""
        InsrtMSG.Visible = True
        FirstVip = False
        ToTalPoint = CLng(Val(exticket.Text))
        ComboEX = False
        SubCost = Tcost
        ' With EXCOME set, the points are recorded as negative.
        If EXCOME Then ToTalPoint = CLng(-1 * Val(exticket.Text))
        Button16.Enabled = True
        If VIP_ST Then PressSTOP = False : Pollreader.Enabled = True
        ' With neither reader mode on, Button16 is clicked at once instead of waiting for a card.
        If Not VIP_ST And Not RF_ST Then Button16.PerformClick()
        If _cardPolling Is Nothing Then Exit Sub
        ' Toggles polling: a busy poller is stopped, an idle one is started.
        If _cardPolling.isBusy() Then
            _cardPolling.StopPolling()
        Else
            _cardPolling.start(cbReader)
        End If
    End Sub

    Private Sub ClearData()
        Dim i As Integer
        kindclass.Text = ""
        ReadCardOnly = 1
        brano.Text = ""
        isudate.Text = ""
        memberno.Text = ""
        exticket.Text = 0
        sbranch.Text = ""
        kindno.Text = ""
        storeno.Text = ""
        cardno.Text = ""
        credit.Text = ""
        ticket.Text = ""
        level.Text = ""
        point.Text = ""
        redate.Text = ""
        total.Text = ""
        addtick.Text = ""
        member_no.Text = ""
        card_no.Text = ""
        newtick.Text = ""
        Panel3.Visible = False
        GroupBox4.Text = "品名"
        SetGiftImage(ShowGift, Nothing)
        InsrtMSG.Text = "請放上會員卡"
        Msg.Text = "請掃描贈品條碼"
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        Button16.Enabled = False
        ' The grid is rebuilt with exactly 12 blank rows.
        Grid1.Rows.Clear()
        For i = 1 To 12
            Grid1.Rows.Add("")
        Next
        exbarcode.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call ClearData()
        InsrtMSG.Visible = False
        Button4.Enabled = True
        Button9.Enabled = True
        ComboEX = False
        ReadCardOnly = 1
        ' Stops whichever polling mode is active so an inserted card no longer triggers a read.
        If RF_ST Then _cardPolling.StopPolling()
        If VIP_ST Then PressSTOP = True
        exticket.Text = 0
        EXCOME = False
        exlable.Text = Button5.Text
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
        ' exticket was just set to 0, so the shortfall shown is minus Paper_total. A negative
        ' value turns the caption black; zero, e.g. Paper_total 0, turns it red.
        GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
        If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
            GroupBox6.ForeColor = Color.Black
        Else
            GroupBox6.ForeColor = Color.Red
        End If
    End Sub

    Private Sub exchange_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        exbarcode.Focus()
    End Sub

    Private Sub exchange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F4 and F5 act only while GroupBox6 is visible, and F8 only while it is hidden.
        Select Case e.KeyCode
            Case Keys.F1
                exbarcode.Text = ""
                exbarcode.Focus()
            Case Keys.F2
                Button6.PerformClick()
            Case Keys.F4
                If Not GroupBox6.Visible Then Exit Select
                paperno.Text = ""
                paperno.Focus()
            Case Keys.F5
                If Not GroupBox6.Visible Then Exit Select
                Button12.PerformClick()
            Case Keys.F8
                If GroupBox6.Visible Then Exit Select
                Button7.PerformClick()
            Case Keys.F9
                Button16.PerformClick()
        End Select
    End Sub

End Class
