Imports System.IO.Ports
Imports System.Data.Sql
Imports EziWebFP
Imports System.Data.Odbc
Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a contact IC member card for display only. The first block gives kind, branch, issue
    ''' date and member number; the second gives the balances. Every rejection sends ReadyCancel to
    ''' the reader and restarts whichever polling mode (RF_ST, VIP_ST) is on before leaving.
    ''' </summary>
    Public Sub IC_Read()

        ' ClearData empties addtick, so newtick below equals the card's ticket balance.
        ' ReadCardOnly is 2 during this query and is set back to 1 at the end.
        ClearData()
        ReadCardOnly = 2
        ResData = icWRJLData(Reader, "F", 0, "2," & EziWebFP.EziCommand.RDCard)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")

            ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)

            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If


            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' Only cards marked "M" or "O" at offset 3 of the first block are accepted.
        If SelData("C", ResData, 3, 1) <> "M" And SelData("C", ResData, 3, 1) <> "O" Then
            MsgBox("非會員卡,請插入會員卡", MsgBoxStyle.OkOnly, "Error")

            ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)

            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If


            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub

        End If
        kindclass.Text = SelData("C", ResData, 3, 1)
        brano.Text = Trim(SelData("C", ResData, 4, 4))
        isudate.Text = Trim(HexDec(SelData("H", ResData, 8, 4)))
        ' The issue date is a yyyymmdd number reformatted as yyyy/mm/dd. If the result is not a
        ' valid date, today is shown instead.
        isudate.Text = Mid(isudate.Text, 1, 4) + "/" + Mid(isudate.Text, 5, 2) + "/" + Mid(isudate.Text, 7, 8)
        If IsDate(isudate.Text) = False Then
            isudate.Text = LogDay
        End If
        memberno.Text = SelData("C", ResData, 12, 12)
        ResData = icWRJLData(Reader, "R", 1, "2," & EziWebFP.EziCommand.REyeCatcher)
        If ResData = "ERROR" Then
            MsgBox("讀卡有誤,請插入會員卡", MsgBoxStyle.OkOnly, "Error")

            ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)

            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If

            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Exit Sub
        End If
        ' A type byte of FF or 00 in the second block is treated as not a member card.
        If SelData("H", ResData, 3, 1) = "FF" Then

            ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)

            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        If SelData("H", ResData, 3, 1) = "00" Then

            ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)

            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' The second block must also carry the kind "C".
        If SelData("C", ResData, 3, 1) <> "C" Then


            ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)

            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
            Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgwrerror")
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotvip"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        kindno.Text = SelData("C", ResData, 3, 1)
        storeno.Text = HexDec(SelData("H", ResData, 4, 2))
        ' The card number is zero-padded to eight digits.
        cardno.Text = Microsoft.VisualBasic.Right("00000000" & Trim(Str(HexDec(SelData("H", ResData, 6, 3)))), 8)
        credit.Text = HexDec(SelData("H", ResData, 9, 3))
        ticket.Text = HexDec(SelData("H", ResData, 12, 3))
        level.Text = SelData("C", ResData, 15, 1)
        point.Text = Val(HexDec(SelData("H", ResData, 16, 3)))
        redate.Text = Trim(HexDec(SelData("H", ResData, 20, 4)))

        redate.Text = Mid(redate.Text, 1, 4) + "/" + Mid(redate.Text, 5, 2) + "/" + Mid(redate.Text, 7, 8)
        total.Text = HexDec(SelData("H", ResData, 24, 3))
        newtick.Text = Val(ticket.Text) - Val(addtick.Text)
        SelReader = 3
        ' The card name is the branch code followed by the card number, zero-padded to ten
        ' characters. For example, brano "12" and card 123 give "1200000123".
        Cardname = Trim(brano.Text) + Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "select * from branch where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", brano.Text)
        rs = WinConnCom.ExecuteReader
        ' When the branch is found, its name is shown in sbranch.
        If rs.Read Then
            sbranch.Text = rs("branch")

            Cardname = Trim(brano.Text) + Microsoft.VisualBasic.Right("0000000" & Trim(Str(cardno.Text)), 10 - Len(Trim(brano.Text)))

        End If
        rs.Close()
        WinConn.Close()

        'open pconnect
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        ' A cardno row with ban "*" or a card kind other than "C" refuses the card. With no row at
        ' all, the query still completes.
        SQL = "select * from cardno where cardno=? and storeno=?"
        pConnCom = New OdbcCommand(SQL, pConn)
        pConnCom.Parameters.AddWithValue("cardno", CStr(Val(cardno.Text)))
        pConnCom.Parameters.AddWithValue("storeno", CStr(Val(storeno.Text)))
        Pcrs = pConnCom.ExecuteReader
        If Pcrs.Read Then
            If Pcrs("ban") = "*" Then

                Pcrs.Close()
                pConn.Close()

                ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msglocked"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                If RF_ST = True Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If
            If Pcrs("cardkind") <> "C" Then
                Pcrs.Close()
                pConn.Close()

                MsgBox("附屬卡無法使用", MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))

                connActive = False
                ICreader_DATA(Reader, "2," & EziWebFP.EziCommand.ReadyCancel)
                If RF_ST = True Then
                    _cardPolling.start(cbReader)
                End If
                If VIP_ST = True Then
                    PressSTOP = False
                    Pollreader.Enabled = True
                End If
                Exit Sub
            End If

        End If

        Pcrs.Close()
        pConn.Close()
        ' On success the reader is closed and the user is asked to take the card back.
        ReadCardOnly = 1
        IcCloseReader()
        Msg.Text = "查詢完成請取回卡片"
    End Sub
    ''' <summary>
    ''' Starts an exchange. It totals the cost, fixes the amount and cost baseline used for
    ''' proration, shows the card prompt and starts the reader. Nothing happens when there is
    ''' nothing to collect or a prompt is already showing.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If exticket.Text = 0 Then Exit Sub
        If InsrtMSG.Visible = True Then Exit Sub
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)


        If InsrtMSG.Visible = True Then
            Exit Sub
        End If
        Button4.Enabled = False
        DebitOK = False
        Tcost = 0
        DebTotal = 0
        ' Tcost is the sum of cell 7 times cell 3 over the filled rows. A row with cell7=50 and
        ' cell3=2 adds 100.
        For i As Integer = 0 To Grid1.Rows.Count - 1

            If Grid1.Rows(i).Cells(0).Value <> "" Then
                Tcost = Tcost + (Val(Grid1.Rows(i).Cells(7).Value) * Val(Grid1.Rows(i).Cells(3).Value))
            End If
        Next
        member_no.Text = ""
        card_no.Text = ""
        ' While InsrtMSG is visible, a second start is blocked until the exchange is reset.
        InsrtMSG.Visible = True
        FirstVip = False
        ' ToTalPoint is the divisor used when a card pays only part of the amount. Under EXCOME it
        ' is negative, matching the negated addtick, so the prorated cost comes out positive until
        ' SubCost itself is negated.
        ToTalPoint = Val(exticket.Text)
        ' ComboEX, DebTotal and FirstVip are reset. The first card then posts per row, VIP prices
        ' are recomputed, and no earlier debit is counted.
        ComboEX = False
        SubCost = Tcost
        If EXCOME = True Then
            ToTalPoint = -1 * Val(exticket.Text)
        End If
        Button16.Enabled = True

        If VIP_ST = True Then
            PressSTOP = False
            Pollreader.Enabled = True
        End If
        ' With neither reader mode on, Button16 is clicked directly.
        If VIP_ST = False And RF_ST = False Then
            Button16.PerformClick()
        End If

        ' Polling is toggled: stopped if it is busy, started otherwise.
        If _cardPolling Is Nothing Then
        Else
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()
            Else
                _cardPolling.start(cbReader)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Empties every card field, hides Panel3, restores the prompts and leaves the grid with twelve
    ''' blank rows. exticket becomes 0 and ReadCardOnly 1.
    ''' </summary>
    Private Sub ClearData()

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
        Grid1.Rows.Clear()

        For i As Integer = 1 To 12
            Grid1.Rows.Add("")

        Next
        exbarcode.Focus()

    End Sub
    ''' <summary>
    ''' Cancels the current exchange and returns the form to idle. It stops whichever reader mode is
    ''' on and clears EXCOME.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ClearData()
        InsrtMSG.Visible = False
        Button4.Enabled = True
        Button9.Enabled = True
        ComboEX = False
        ReadCardOnly = 1
        If RF_ST = True Then
            _cardPolling.StopPolling()
        End If
        If VIP_ST = True Then
            PressSTOP = True
        End If

        exticket.Text = 0
        EXCOME = False
        exlable.Text = Button5.Text
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
        ' The heading shows exticket minus Paper_total. Since exticket is 0 here, a Paper_total of
        ' 3 shows -3 in black, and a zero total shows 0 in red.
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

    ''' <summary>
    ''' F4 and F5 act only while the voucher group is visible, and F8 only while it is hidden.
    ''' </summary>
    Private Sub exchange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.F1
                exbarcode.Text = ""
                exbarcode.Focus()
            Case Keys.F2
                Button6.PerformClick()

            Case Keys.F4


                If GroupBox6.Visible = False Then Exit Sub
                paperno.Text = ""
                paperno.Focus()
            Case Keys.F5
                If GroupBox6.Visible = False Then Exit Sub

                Button12.PerformClick()

            Case Keys.F8
                If GroupBox6.Visible = True Then Exit Sub
                Button7.PerformClick()

            Case Keys.F9
                Button16.PerformClick()

        End Select

    End Sub
End Class
