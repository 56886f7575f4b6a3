' Drives the function-key buttons of a form that collects counts from up to four serial-port
' devices, checks typed ticket quantities and prints a barcoded ticket. F1 scans the configured
' ports in rotation through EaterRead, which sends each five-character command through EatCheck
' and reads back the reply. F2, F3, F5 and F6 instead arm card reading and let vticket_KeyPress
' check a typed quantity according to Fun_Key. Both paths end by enabling f8button, and the F1,
' F2, F3, F5 and F6 handlers return early while it is enabled, so a pending entry blocks new ones
' until ESC clears it. ESC also sets PressSTOP, the shared flag that the scan and acknowledgement
' loops check between DoEvents calls.
Imports System.Threading.Thread
Imports System.IO.Ports '使用comport
Partial Public Class eater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the card-ID state and then, unless an entry is pending, polls the devices until one
    ''' reports a nonzero count or ESC sets PressSTOP. The loop has no other exit, so while no
    ''' device answers it keeps cycling through the ports.
    ''' </summary>
    Private Sub f1button_Click(sender As Object, e As EventArgs) Handles f1button.Click
        CKID = 0
        IDoK = 0
        fungroup.Enabled = False
        funhead.Text = f1button.Text
        Msg.Text = funhead.Text
        Fun_Key = "F1"
        PressSTOP = False
        Pollreader.Enabled = False
        If f8button.Enabled = True Then Exit Sub
        '寫成回圈由設定頁來的先抓第1個port如果沒有就+1
        DIG = 0 '這段改成如果沒有吐到幣時啟動以下不然會蓋掉投幣數
        ' Each pass runs from SETPORT up to port 4. A pass that finds nothing resets SETPORT to 1,
        ' so the first pass may skip lower ports but later passes cover all four.
        Do While True
            Dim XI As Integer

            For XI = SETPORT To 4
                ' DoEvents lets an ESC click run during the scan and set PressSTOP.
                Application.DoEvents()
                If PressSTOP = True Then
                    vticket.Text = 0
                    DIG = 0
                    Exit Do
                End If
                ' Eater_NO is indexed from 0 while ports are numbered 1 to 4. A zero entry marks a
                ' port that is never queried.
                If Eater_NO(XI - 1) > 0 Then
                    eaterno.Text = XI
                    Select Case XI
                        Case 1
                            DIG = Val(EaterRead(Eater1))
                        Case 2
                            DIG = Val(EaterRead(Eater2))
                        Case 3
                            DIG = Val(EaterRead(Eater3))
                        Case 4
                            DIG = Val(EaterRead(Eater4))
                    End Select
                    If DIG > 0 Then
                        eaterno.Text = XI
                        SETPORT = XI
                        Exit For
                    End If
                End If
            Next
            If DIG > 0 Then Exit Do
            SETPORT = 1
        Loop
        ' Advances the starting port past the one that just answered, wrapping 4 back to 1. A
        ' count from port 2 makes the next F1 start at 3, and one from port 4 makes it start at 1.
        ' This step also runs when ESC ended the scan.
        SETPORT = SETPORT + 1
        If SETPORT > 4 Then SETPORT = 1
        If DIG > 0 Then
            ' Pads each part by prefixing "00" and keeping the right two characters, so hour 9
            ' gives "009" and then "09". LogDay pads month and day the same way after the
            ' four-digit year.
            LogTime = Strings.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
            LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
            ' vticket is made read-only, so sPrint_PrintPage prints the device count unchanged.
            vticket.Text = DIG
            addtick.Text = DIG
            PressSTOP = False
            f8button.Enabled = True
            fungroup.Enabled = False
            vticket.ReadOnly = True
            InsrtMSG.Visible = True
            PressSTOP = False
            funhead.Text = f1button.Text
            Fun_Key = "F1"
            Pollreader.Enabled = True
            ' With RF_ST set, each F1 toggles the card poller: a busy poller is stopped and an
            ' idle one is started on cbReader. A missing poller leaves the handler before CKID is
            ' reset.
            If RF_ST = True Then
                If _cardPolling Is Nothing Then
                    Exit Sub
                End If
                If _cardPolling.isBusy Then
                    _cardPolling.StopPolling()

                Else
                    _cardPolling.start(cbReader)
                End If

            End If
            CKID = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns the device count as a string, or 0 for any reply whose status is not "00000" or
    ''' whose count was not acknowledged. The status is read from characters 2-6 and the count from
    ''' characters 7-14, so a reply with "00000" and then "00000012" there yields 12.
    ''' </summary>
    Private Function EaterRead(ByVal xx As SerialPort) As String
        Dim aa As String
        aa = EatCheck(xx, "00000")
        Select Case Mid(aa, 2, 5) '取中間五碼計算看共投幣幾次
            Case "00000"
                EaterRead = Val(Mid(aa, 7, 8))
                If EaterRead <> 0# Then
                    ' A nonzero count is followed by "00800", resent until the reply status is
                    ' "00600", the port reports "Error" or PressSTOP is set (ESC, run by DoEvents).
                    ' A count the machine did not acknowledge stays on it and is returned as 0.
                    aa = EatCheck(xx, "00800")
                    Do While Mid(aa, 2, 5) <> "00600" And aa <> "Error" And Not PressSTOP
                        Application.DoEvents()
                        aa = EatCheck(xx, "00800")
                    Loop
                    If Mid(aa, 2, 5) <> "00600" Then EaterRead = 0
                End If
            ' Only status "00000" can produce a count. These codes and any other reply, including
            ' "Error" and an empty reply, return 0.
            Case "00600"
                EaterRead = 0
            Case "00700"
                EaterRead = 0
            Case "00500"
                EaterRead = 0
            Case Else
                EaterRead = 0
        End Select
    End Function

    ''' <summary>
    ''' Builds a nine-byte frame: 0x02, five command characters, 0x03 and two check bytes. The +3
    ''' and the final Xor 3 fold the 0x03 byte into both checks. For "00000": 5×48+3 = 243 for the
    ''' first check byte. The XOR of the five characters is 48, 48 xor 3 = 51, and 51 xor 243 = 192,
    ''' so the frame ends F3 C0. Data must be five characters, because exactly five are copied and
    ''' Len(Data)+4 bytes are written.
    ''' </summary>
    Private Function EatCheck(ByVal Port_COM As SerialPort, ByVal Data As String) As String
        Dim i As Integer
        Dim Tmp_Data As Integer '檢同碼. MUST 因為要和256比大先宣告成數字才能比
        Dim TMpAS_N As String '前=與後</> 的數
        Dim Get_Data As Byte()
        Dim TmpRC_N As Integer '改成資料型態
        Dim ReadData As String '從com抓出來的資料
        Dim TMP_ReadData As String   '內容從com抓出來的資料
        TMpAS_N = 0
        For i = 1 To Len(Data)
            TMpAS_N = TMpAS_N + Asc(Mid(Data, i, 1))
        Next
        TMpAS_N = (TMpAS_N + 3) Mod 256  '後的數字
        Tmp_Data = 0
        For i = 1 To Len(Data)
            Tmp_Data = Tmp_Data Xor Asc(Mid(Data, i, 1))
        Next
        Tmp_Data = (Tmp_Data Xor 3) Xor TMpAS_N
        bDataOut(0) = &H2
        For i = 1 To 5
            bDataOut(i) = Asc(Mid(Data, i, 1))
        Next
        bDataOut(6) = &H3
        bDataOut(7) = CByte(TMpAS_N) '檢同碼. MUST 因為要和256比大先宣告成數字才能比
        bDataOut(8) = CByte(Tmp_Data)
        TMP_ReadData = ""
        Try
            Port_COM.Write(bDataOut, 0, Len(Data) + 4)
            ' Collects the reply in bursts: after each TimeDelay(300) it reads every pending byte.
            ' It stops at the first pause with nothing pending, at a zero-length read, or after
            ' 500 rounds. A device silent at the first pause yields an empty string.
            For i = 1 To 500
                Pcoin_Data.TimeDelay(300)
                If Port_COM.BytesToRead <= 0 Then Exit For
                ReDim Get_Data(Port_COM.BytesToRead - 1)
                TmpRC_N = Port_COM.Read(Get_Data, 0, Get_Data.Length)
                If TmpRC_N = 0 Then Exit For
                For Each bt As Byte In Get_Data 'bt為Byte類型   代表要在陣列中尋找出的每一項
                    ' Each byte becomes one character with the same code, so EaterRead can cut
                    ' fields out with Mid.
                    TMP_ReadData = TMP_ReadData & Chr(CInt(bt.ToString))
                Next
            Next
            ReadData = TMP_ReadData
        Catch ex As Exception
            ' A write or read exception yields "Error", which ends EaterRead's acknowledgement
            ' loop.
            ReadData = "Error"
        End Try
        EatCheck = ReadData
    End Function

    ''' <summary>
    ''' Upper-cases a-z by subtracting 32 from the key code. On Enter, looks up the code in the
    ''' machine table for the logged-in branch and, if it is found, shows the machine name and moves
    ''' input to vticket.
    ''' </summary>
    Private Sub machno_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles machno.KeyPress
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        If Asc(e.KeyChar) = 13 Then
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "select * from machine where machno=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            ' ODBC binds ? placeholders by position, not by name, so these two calls must stay in
            ' placeholder order.
            WinConnCom.Parameters.AddWithValue("@machno", machno.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            Try
            rs = WinConnCom.ExecuteReader
            If rs.Read Then
                machine.Text = rs!machine
            Else
                rs.Close()
                WinConn.Close()
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                machno.Text = ""
                machine.Text = ""
                machno.Focus()
                Exit Sub
            End If
            Catch
                ' Closes the reader and connection before rethrowing, so a failed query does not
                ' leave the connection open.
                If rs IsNot Nothing Then rs.Close()
                WinConn.Close()
                Throw
            End Try
            rs.Close()
            WinConn.Close()
            ' Locking machno and unlocking vticket moves input to the quantity step. F6 later
            ' requires both machno and machine to be filled.
            machno.ReadOnly = True
            vticket.ReadOnly = False
            vticket.Text = ""
            vticket.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Arms an ID-card entry: sets CKID to 1, shows the prompt, starts the VIP poll timer when
    ''' VIP_ST is set, and toggles the RF poller as F1 does. F3, F5 and F6 repeat these steps and
    ''' differ only in Fun_Key, which vticket_KeyPress uses to choose its checks.
    ''' </summary>
    Private Sub f2button_Click(sender As Object, e As EventArgs) Handles f2button.Click
        If f8button.Enabled = True Then Exit Sub
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True '查尋卡片
        If RF_ST = True Then
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()

            Else
                _cardPolling.start(cbReader)
            End If

        End If
        funhead.Text = f2button.Text
        Msg.Text = funhead.Text
        Fun_Key = "F2"
        PressSTOP = False
    End Sub

    ''' <summary>
    ''' Fun_Key "F3" lets vticket accept a minus sign and reject only zero.
    ''' </summary>
    Private Sub f3button_Click(sender As Object, e As EventArgs) Handles f3button.Click
        If f8button.Enabled = True Then Exit Sub
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True '查尋卡片
        If RF_ST = True Then
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()

            Else
                _cardPolling.start(cbReader)
            End If

        End If
        funhead.Text = f3button.Text
        Fun_Key = "F3"
        Msg.Text = funhead.Text
        PressSTOP = False
    End Sub

    ''' <summary>
    ''' Fun_Key "F5" makes vticket_KeyPress negate the accepted quantity.
    ''' </summary>
    Private Sub f5button_Click(sender As Object, e As EventArgs) Handles f5button.Click
        If f8button.Enabled = True Then Exit Sub
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True '查尋卡片
        If RF_ST = True Then
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()

            Else
                _cardPolling.start(cbReader)
            End If

        End If
        funhead.Text = f5button.Text
        Fun_Key = "F5"
        Msg.Text = funhead.Text
        PressSTOP = False
    End Sub

    ''' <summary>
    ''' Fun_Key "F6" makes vticket_KeyPress require the machine code and name filled by
    ''' machno_KeyPress.
    ''' </summary>
    Private Sub f6button_Click(sender As Object, e As EventArgs) Handles f6button.Click
        If f8button.Enabled = True Then Exit Sub
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True '查尋卡片
        If RF_ST = True Then
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()

            Else
                _cardPolling.start(cbReader)
            End If

        End If
        funhead.Text = f6button.Text
        Fun_Key = "F6"
        Msg.Text = funhead.Text
        PressSTOP = False
    End Sub

    ''' <summary>
    ''' Cancels any step in progress. It re-enables fungroup, disables f8button so the F-key
    ''' handlers run again, clears data, and stops the RF poller when one exists.
    ''' </summary>
    Private Sub escbutton_Click(sender As Object, e As EventArgs) Handles escbutton.Click
        CKID = 0
        IDoK = 0
        InsrtMSG.Visible = False
        ' PressSTOP is what ends an F1 scan.
        PressSTOP = True
        machno.ReadOnly = True
        fungroup.Enabled = True
        f8button.Enabled = False
        funhead.Text = escbutton.Text
        Fun_Key = "ESC"
        Msg.Text = funhead.Text
        ClearDATA()
        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgf1f8")
        If RF_ST = True Then
            If _cardPolling Is Nothing Then
            Else
                _cardPolling.StopPolling()
            End If
        End If


        '查尋節點停止
        vticket.ReadOnly = True
        ' vticket is left at 0 and read-only. machno_KeyPress is the handler here that makes it
        ' editable again.
        vticket.Text = 0
        connActive = False
    End Sub

    ''' <summary>
    ''' Only shows the card prompt and leaves Fun_Key, CKID and polling unchanged. While that prompt
    ''' is visible, vticket ignores Enter.
    ''' </summary>
    Private Sub f4button_Click(sender As Object, e As EventArgs) Handles f4button.Click
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
    End Sub

    Private Sub vticket_Click(sender As Object, e As EventArgs) Handles vticket.Click
    End Sub

    ''' <summary>
    ''' On Enter, checks the typed quantity against the current Fun_Key. If it passes, the handler
    ''' locks the entry, enables f8button and starts card polling. Every keystroke then reaches the
    ''' character filter at the end.
    ''' </summary>
    Private Sub vticket_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles vticket.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' F2, F3, F4, F5 and F6 all show this prompt, so a quantity is accepted only after
            ' something hides it, such as ESC.
            If InsrtMSG.Visible = True Then Exit Sub
            LogTime = Strings.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
            LogDay = Trim(Str(Year(Today))) + "-" + Strings.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
            ' Normalizes the text to its numeric value, so "007" becomes 7 and later checks and
            ' the ticket use that number.
            vticket.Text = Val(vticket.Text)
            ' The limit applies only when IDoK is 1. With Limitqty 500, entering 600 is rejected,
            ' but the same entry passes when IDoK is 0.
            If Val(vticket.Text) > Limitqty And IDoK = 1 Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit") & ">" & Limitqty, , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                vticket.Text = ""
                vticket.Focus()
                CKID = 0
                Exit Sub
            End If
            If Fun_Key = "F6" Then
                If Trim(machno.Text) = "" Or Trim(machine.Text) = "" Then
                    MsgBox("無輸入機台代碼", , "Error")
                    Exit Sub
                End If
            End If
            ' F3 rejects only zero, so a negative value typed with the minus sign is kept. Every
            ' other key requires a positive value.
            If Fun_Key = "F3" Then '扣除才允許0 不是加才能0
                If Val(vticket.Text) = 0 Then
                    vticket.Text = ""
                    vticket.Focus()
                    Exit Sub
                End If
            Else
                If Val(vticket.Text) <= 0 Then
                    vticket.Text = ""
                    vticket.Focus()
                    Exit Sub
                End If
            End If
            ' F5 negates the value after it has passed the positive check, so 30 becomes -30.
            If Fun_Key = "F5" Then
                vticket.Text = Val(vticket.Text) * -1
            End If
            InsrtMSG.Text = "請放上會員卡"
            InsrtMSG.Visible = True
            PressSTOP = False
            f8button.Enabled = True
            fungroup.Enabled = False
            vticket.ReadOnly = True
            If RF_ST = True Then
                _cardPolling.start(cbReader)
            End If

            PressSTOP = False
            Pollreader.Enabled = True
            CKID = 0
            eaterno.Focus()
        End If

        ' Allows digits 48-57 and backspace 8, plus minus 45 for F3. Any other key, including an
        ' Enter that completed above, becomes the null character, so the box ignores it.
        If Fun_Key = "F3" Then
            If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Then
            Else
                e.KeyChar = vbNullChar
            End If
        Else
            If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
            Else
                e.KeyChar = vbNullChar
            End If
        End If
    End Sub

    Private Sub vticket_TextChanged(sender As Object, e As EventArgs) Handles vticket.TextChanged
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint
    End Sub

    Private Sub machno_TextChanged(sender As Object, e As EventArgs) Handles machno.TextChanged
    End Sub


    Private Sub group1_Enter(sender As Object, e As EventArgs) Handles group1.Enter

    End Sub

    ''' <summary>
    ''' Draws one ticket: shop name, date, time and padded eaterno, then a Code 39 barcode of
    ''' ResData, the count and fixed notice lines. The text is Vietnamese when Area_Loca is "V". Y
    ''' positions are fixed, so an added line means shifting those below it.
    ''' </summary>
    Private Sub sPrint_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
        Dim dc As Graphics = e.Graphics
        Dim cbarcode As New Font("CODE 3of9", 25, FontStyle.Regular)
        Dim vbfont9b As New Font("新細明體", 9, FontStyle.Bold)
        Dim vbfont10b As New Font("新細明體", 10, FontStyle.Bold)
        Dim vbfont12b As New Font("新細明體", 12, FontStyle.Bold)
        Dim vbfont15b As New Font("新細明體", 15, FontStyle.Bold)
        Dim vbfont20b As New Font("新細明體", 20, FontStyle.Bold)
        Dim vbfont22b As New Font("新細明體", 22, FontStyle.Bold)
        Dim VsUse As String
        VsUse = ""
        ' The last valid day is today plus Useday - 1, so Useday 1 gives today and Useday 3 gives
        ' two days later. A Useday of 0 or less prints no validity line.
        If Useday > 0 Then
            If userlogin.Area_Loca = "V" Then
                VsUse = "Phiếu có giá trị trong ngày " + Trim(Str(Year(DateAdd("d", Useday - 1, Today)))) + "-" + Strings.Right("00" + Trim(Str(Month(DateAdd("d", Useday - 1, Today)))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(DateAdd("d", Useday - 1, Today)))), 2)
            Else
                VsUse = "本券有效日期至 " + Trim(Str(Year(DateAdd("d", Useday - 1, Today)))) + "-" + Strings.Right("00" + Trim(Str(Month(DateAdd("d", Useday - 1, Today)))), 2) + "-" + Strings.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(DateAdd("d", Useday - 1, Today)))), 2) + " 止"
            End If
        End If
        ' Pads the quantity to five digits, so 12 becomes "00012", and appends it to cbDayTime.
        ResData = cbDayTime + Strings.Right("00000" + Trim(Str(Val(vticket.Text))), 5)
        '就會印出來的資料
        dc.DrawString(Sname, vbfont22b, Brushes.Black, 0, 0)
        If userlogin.Area_Loca = "V" Then
            dc.DrawString(LogDay + " " + LogTime + "    Mã máy: " + Strings.Right("00" + eaterno.Text, 2), vbfont10b, Brushes.Black, 0, 35)
        Else
            dc.DrawString(LogDay + " " + LogTime + " 機號: " + Strings.Right("00" + eaterno.Text, 2) + " " + userlogin.Branch_Name, vbfont10b, Brushes.Black, 0, 35)
        End If

        ' Asterisks are the Code 39 start and stop characters that a scanner needs to read the
        ' bars.
        dc.DrawString("*" + ResData + "*", cbarcode, Brushes.Black, 0, 55)

        ' Prints the same text below the barcode, indented by 25 spaces.
        dc.DrawString(Space(25) + ResData, vbfont9b, Brushes.Black, 0, 95)
        If userlogin.Area_Loca = "V" Then
            dc.DrawString("Số phiếu:" & Val(vticket.Text) & " phiếu", vbfont15b, Brushes.Black, 0, 110)
            dc.DrawString("Phiếu phải có chữ ký mới có hiệu lực", vbfont9b, Brushes.Black, 0, 140)
            dc.DrawString("Mang phiếu đến quầy để đổi quà", vbfont9b, Brushes.Black, 0, 155)
            dc.DrawString("Phiếu bị rách không có giá trị quy đổi.", vbfont9b, Brushes.Black, 0, 170)
            dc.DrawString(VsUse, vbfont9b, Brushes.Black, 0, 185)
        Else
            dc.DrawString("張數:" & Val(vticket.Text) & "張", vbfont20b, Brushes.Black, 0, 110)
            dc.DrawString("本券限當店當日有效", vbfont15b, Brushes.Black, 0, 140)
            dc.DrawString("請憑本券至櫃台兌換贈品，IC卡不得當贈品兌換", vbfont9b, Brushes.Black, 0, 165)
            dc.DrawString("本券限單次使用，無法找零，使用後立即失效。", vbfont9b, Brushes.Black, 0, 180)
            dc.DrawString("請妥善保管本券，本券遺失、毀損時，恕不補發。", vbfont9b, Brushes.Black, 0, 195)
            dc.DrawString("本券不得轉售或偽造，如經發現，依法處理。", vbfont9b, Brushes.Black, 0, 210)
            dc.DrawString(VsUse, vbfont9b, Brushes.Black, 0, 225)
        End If
        ' The fonts are created for each page and are released here once drawing is done.
        cbarcode.Dispose()
        vbfont9b.Dispose()
        vbfont10b.Dispose()
        vbfont12b.Dispose()
        vbfont15b.Dispose()
        vbfont20b.Dispose()
        vbfont22b.Dispose()
    End Sub

End Class
