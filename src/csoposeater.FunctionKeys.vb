' Runs the operator function keys of a counting form. F1 polls up to four serial-port machines
' until one reports a count, and F2, F3, F5 and F6 arm a card read and let a count be typed into
' vticket. EatCheck frames a five-character command and collects the reply, EaterRead interprets
' that reply and acknowledges a reported count, and f1button_Click cycles through the ports with
' them. Shared form fields carry state between handlers: f8button.Enabled marks a pending
' transaction and blocks new function keys, Fun_Key records the active function, and PressSTOP
' lets ESC or F8 end the polling loops. sPrint_PrintPage draws the printed slip from vticket,
' eaterno and the logged time.
Imports System.IO.Ports
Imports Microsoft.Win32
Imports SrCardReader
Imports QRCoder
Partial Public Class csoposeater
    Inherits Form

    '開始點選功能樹
    Private Sub f1button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles f1button.Click
        Dim ua As Integer

        ' An enabled F8 means a count is still waiting to be finished, so a second F1 does nothing
        ' until ESC or F8 clears it.
        If f8button.Enabled = True Then
            GoTo 100
        End If

        CKID = 0
        IDoK = 0
        fungroup.Enabled = False
        funhead.Text = f1button.Text
        Msg.Text = funhead.Text
        Fun_Key = "F1"
        PressSTOP = False
        Pollreader.Enabled = False

        DIG = 0
        ' Loops until some port reports a count or PressSTOP is set. Only the first pass starts at
        ' SETPORT; later passes start at port 1, so each configured port keeps being polled.
        Do While True
            For ua = SETPORT To 4
                ' DoEvents lets the ESC and F8 click handlers run in the middle of this loop;
                ' without it PressSTOP could never become True here.
                Application.DoEvents()

                If PressSTOP = True Then
                    vticket.Text = 0
                    DIG = 0
                    Exit Do
                End If

                ' Eater_NO is indexed from zero, so port ua uses slot ua - 1. A slot of zero or
                ' less skips that port without any serial traffic.
                If Eater_NO(ua - 1) > 0 Then

                    eaterno.Text = ua
                    Select Case ua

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
                        eaterno.Text = ua
                        Exit For
                    End If

                End If

            Next

            If DIG > 0 Then Exit Do
            SETPORT = 1
        Loop
        ' SETPORT moves one past the start of the last pass, not past the port that answered.
        ' Example: starting at 3 with no count on 3 or 4, the next pass starts at 1; if port 2
        ' answers, SETPORT ends as 2. A value of 5 wraps to 1.
        SETPORT = SETPORT + 1
        If SETPORT > 4 Then SETPORT = 1

        If DIG > 0 Then
            '--------------------------------------------寫入系統LOG-------
            LogTime = Strings.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & _
                      Strings.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & _
                      Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
            ' Zero-padded timestamp, e.g. 9:05:07 on the 3rd of a month gives LogTime "09:05:07"
            ' and a LogDay ending "-03". sPrint_PrintPage prints these values.
            LogDay = Trim(Str(Year(Today))) & "-" & _
                     Strings.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & _
                     Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
            '-------------------------------------------------------------'
            vticket.Text = DIG
            addtick.Text = DIG
            PressSTOP = False
            ' Enabling F8 and disabling fungroup locks the form in this transaction. The F2 to F6
            ' handlers return at once while F8 is enabled.
            f8button.Enabled = True
            fungroup.Enabled = False
            vticket.ReadOnly = True
            InsrtMSG.Visible = True
            PressSTOP = False

            funhead.Text = f1button.Text
            Fun_Key = "F1"
            Pollreader.Enabled = True
            If RF_ST Then
                ' With RF_ST set but no _cardPolling object, the handler leaves here, so CKID is
                ' not reset and F8 does not get focus.
                If _cardPolling Is Nothing Then Exit Sub
                ' isBusy toggles the reader: a busy poll is stopped, otherwise polling starts on
                ' cbReader.
                If _cardPolling.isBusy() Then _cardPolling.StopPolling() Else _cardPolling.start(cbReader)
            End If
            CKID = 0
            f8button.Focus()

200:
        End If
100:
    End Sub
    Private Function EaterRead(ByVal xx As SerialPort) As String

        Dim xinput As String

        Dim ux As String
        ' EatCheck returns the raw reply. Characters 2 to 6 hold the status; for status "00000",
        ' characters 7 to 14 are parsed as the count, e.g. a reply whose 7th to 14th characters
        ' are "00000012" yields 12.
        ux = EatCheck(xx, "00000")
        If Mid(ux, 2, 5) = "00000" Then
            xinput = Val(Mid(ux, 7, 8))
            If Val(xinput) <> 0 Then
                ' Once the machine has reported tokens, it is sent 00800 again and again until it
                ' answers 00600, the port fails or PressSTOP is set. Unacknowledged tokens count as zero.
                ux = EatCheck(xx, "00800")
                Do While Mid(ux, 2, 5) <> "00600" And ux <> "Error" And Not PressSTOP
                    Application.DoEvents()
                    ux = EatCheck(xx, "00800")
                Loop
                If Mid(ux, 2, 5) <> "00600" Then xinput = "0"
            End If

        Else
            ' Each status other than "00000", including "00600", "00700", "00500", "Error" and an
            ' empty reply, returns "0", so the caller sees no count.
            If Mid(ux, 2, 5) = "00600" Then '收到 =00600 表示機台順利收幣
                xinput = "0"
            Else
                If Mid(ux, 2, 5) = "00700" Then
                    xinput = "0"
                Else
                    If Mid(ux, 2, 5) = "00500" Then
                        xinput = "0"
                    Else
                        xinput = "0"
                    End If
                End If
            End If
        End If

        EaterRead = xinput

        Exit Function

    End Function
    ''' <summary>
    ''' Sends Data framed as STX, the characters, ETX, checksum and XOR byte. Only five data
    ''' characters are copied, so Data must be exactly five long to fill the frame.
    ''' </summary>
    Private Function EatCheck(ByVal Port_COM As SerialPort, ByVal Data As String) As String
        Dim Buffer As String

        Dim CheckSum As String '檢查碼
        Dim i As Integer
        CheckSum = 0
        For i = 1 To Len(Data)
            CheckSum = CheckSum + Asc(Mid(Data, i, 1))
        Next

        ' The checksum is the sum of the character codes plus ETX (3), modulo 256. For "00000": 5
        ' × 48 = 240, + 3 = 243. For "00800": 248 + 3 = 251.
        CheckSum = (CheckSum + 3) Mod (256)

        Dim EatXor As Integer = 0
        For i = 1 To Len(Data)
            EatXor = EatXor Xor Asc(Mid(Data, i, 1))
        Next
        EatXor = EatXor Xor 3
        ' The XOR byte combines the data characters, ETX and the checksum. For "00000": 48 ^ 3 =
        ' 51, 51 ^ 243 = 192. For "00800": 56 ^ 3 = 59, 59 ^ 251 = 192.
        EatXor = EatXor Xor CheckSum
        bDataOut(0) = 02 'STX
        For i = 1 To 5
            bDataOut(i) = Asc(Mid(Data, i, 1))
        Next
        bDataOut(6) = 3 'ETX
        bDataOut(7) = CheckSum
        bDataOut(8) = EatXor

        Buffer = ""
        Dim buf As Byte()
        Dim b As Byte
        Dim length As Integer
        Try
            ' Len(Data) + 4 bytes go out, which is 9 bytes for a five-character command, covering
            ' bDataOut(0) to bDataOut(8).
            Port_COM.Write(bDataOut, 0, Len(Data) + 4)
            ' After each TimeDelay(300) pause, any pending bytes are appended. The reply ends at
            ' the first pause with nothing waiting, or after 500 rounds.
            For i = 1 To 500
                Call TimeDelay(300) 'Port Open 問題

                If Port_COM.BytesToRead <= 0 Then Exit For
                buf = New Byte(Port_COM.BytesToRead - 1) {}
                length = Port_COM.Read(buf, 0, buf.Length)
                If length = 0 Then Exit For
                For Each b In buf
                    ' Each received byte becomes one character, so reply positions line up with
                    ' the byte positions that EaterRead parses with Mid.
                    Buffer = Buffer + Chr(CInt(b.ToString))
                Next

            Next

            EatCheck = Buffer

        Catch ex As Exception
            ' Any exception while writing or reading turns into the string "Error". EaterRead's
            ' acknowledgement loop stops on this value.
            EatCheck = "Error"
        End Try

        Exit Function

    End Function
    Private Sub machno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles machno.KeyPress
        ' Lowercase a to z are turned into uppercase by subtracting 32 from the code, e.g. "a"
        ' (97) becomes "A" (65).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        If Asc(e.KeyChar) = 13 Then

            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            Try

            WinConn.Open()
            ' ODBC binds "?" markers by position, so the two AddWithValue calls must stay in this
            ' order; their names are not used for matching.
            SQL = "select * from machine where machno=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@machno", machno.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = WinConnCom.ExecuteReader()
            If rs.Read Then

                ' When a match is found, the machine name is shown, machno is locked and vticket
                ' opens for typing. When none is found, the fields are cleared and focus returns
                ' to machno.
                machine.Text = rs!machine
            Else
                rs.Close()
                WinConn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                machno.Text = ""
                machine.Text = ""
                machno.Focus()
                Exit Sub
            End If
            rs.Close()
            WinConn.Close()
            Finally
                WinConn.Close()
            End Try
            machno.ReadOnly = True
            vticket.ReadOnly = False
            vticket.Text = ""
            vticket.Focus()
        End If
    End Sub

    Private Sub f2button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles f2button.Click
        If f8button.Enabled = True Then GoTo 100
        ' CKID = 1 marks that an ID card is awaited for this function. F1 and ESC set it back to
        ' 0.
        CKID = 1

        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST Then
            Pollreader.Enabled = True
        End If
        If RF_ST Then
            ' Unlike F1, this calls _cardPolling without a Nothing check when RF_ST is set.
            If _cardPolling.isBusy() Then _cardPolling.StopPolling() Else _cardPolling.start(cbReader)
        End If

        funhead.Text = f2button.Text
        Msg.Text = funhead.Text
        Fun_Key = "F2"
        PressSTOP = False
100:
    End Sub

    Private Sub f3button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles f3button.Click
        If f8button.Enabled = True Then GoTo 100
        CKID = 1

        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST Then
            Pollreader.Enabled = True
        End If
        If RF_ST Then
            If _cardPolling.isBusy() Then _cardPolling.StopPolling() Else _cardPolling.start(cbReader)
        End If

        funhead.Text = f3button.Text
        Fun_Key = "F3"
        Msg.Text = funhead.Text
        PressSTOP = False
100:
    End Sub

    Private Sub f5button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles f5button.Click
        If f8button.Enabled = True Then GoTo 100
        CKID = 1

        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST Then
            Pollreader.Enabled = True
        End If
        If RF_ST Then
            If _cardPolling.isBusy() Then _cardPolling.StopPolling() Else _cardPolling.start(cbReader)
        End If

        funhead.Text = f5button.Text
        Fun_Key = "F5"
        Msg.Text = funhead.Text
        PressSTOP = False
100:
    End Sub

    Private Sub f6button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles f6button.Click
        If f8button.Enabled = True Then GoTo 100
        CKID = 1

        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST Then
            Pollreader.Enabled = True
        End If
        If RF_ST Then
            If _cardPolling.isBusy() Then _cardPolling.StopPolling() Else _cardPolling.start(cbReader)
        End If

        funhead.Text = f6button.Text
        Fun_Key = "F6"
        Msg.Text = funhead.Text
        PressSTOP = False
100:
    End Sub

    ''' <summary>
    ''' ESC clears the transaction state, re-enables fungroup and disables F8, so any function key
    ''' can be chosen again.
    ''' </summary>
    Private Sub escbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles escbutton.Click
        CKID = 0
        IDoK = 0
        InsrtMSG.Visible = False
        Panel3.Visible = False
        ' ESC sets PressSTOP with VIP_ST or while F1 is active, and so ends the F1 port scan.
        If VIP_ST Or Fun_Key = "F1" Then
            PressSTOP = True
        End If
        machno.ReadOnly = True
        fungroup.Enabled = True
        f8button.Enabled = False
        funhead.Text = escbutton.Text
        Fun_Key = "ESC"
        Msg.Text = funhead.Text
        ClearDATA()
        Msg.Text = GLang(userlogin.Area_Loca, "msgf1f8")

        If RF_ST Then
            ' Polling is stopped here only when the object exists.
            If _cardPolling IsNot Nothing Then _cardPolling.StopPolling()

        End If
        vticket.ReadOnly = True
        vticket.Text = 0
        connActive = False
    End Sub

    ''' <summary>
    ''' Shows only the card prompt. Fun_Key and polling are left as they were.
    ''' </summary>
    Private Sub f4button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles f4button.Click
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
    End Sub

    Private Sub vticket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vticket.Click

    End Sub

    Private Sub vticket_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles vticket.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' While the card prompt is visible, Enter does nothing, so a count cannot be submitted
            ' twice.
            If InsrtMSG.Visible = True Then Exit Sub
            LogTime = Strings.Right("00" & Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & _
                      Strings.Right("00" & Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & _
                      Strings.Right("00" & Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
            LogDay = Trim(Str(Year(Today))) & "-" & _
                     Strings.Right("00" & Trim(Str(DateAndTime.Month(Today))), 2) & "-" & _
                     Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
            vticket.Text = Val(vticket.Text)
            ' The limit is enforced only when IDoK is 1. Otherwise any positive count passes.
            If Val(vticket.Text) > Limitqty And IDoK = 1 Then
                Msg.Text = GLang(userlogin.Area_Loca, "msgticketlimit")
                MsgBox(GLang(userlogin.Area_Loca, "msgticketlimit") & ">" & Limitqty, MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                vticket.Text = ""
                vticket.Focus()
                CKID = 0
                Exit Sub
            End If
            If Fun_Key = "F6" Then
                If Trim(machno.Text) = "" Or Trim(machine.Text) = "" Then
                    MsgBox("無輸入機台代碼", MsgBoxStyle.OkOnly, "Error")
                    Exit Sub
                End If
            End If
            ' F3 rejects only zero, so a negative count such as -5 is accepted. Every other
            ' function needs a count above zero.
            If Fun_Key = "F3" Then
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

            If Fun_Key = "F5" Then
                ' F5 stores the count as negative, e.g. typing 20 leaves "-20" in vticket.
                vticket.Text = Val(vticket.Text) * -1
            End If
            InsrtMSG.Text = "請放上會員卡"
            InsrtMSG.Visible = True
            PressSTOP = False
            f8button.Enabled = True
            fungroup.Enabled = False
            vticket.ReadOnly = True
            If RF_ST Then
                If _cardPolling.isBusy() Then _cardPolling.StopPolling() Else _cardPolling.start(cbReader)
            End If
            PressSTOP = False
            Pollreader.Enabled = True
            CKID = 0
            eaterno.Focus()

        End If
        ' When the handler gets this far, a key other than a digit or backspace is replaced with
        ' Chr(0) so the box ignores it. F3 also allows "-" (45) so a negative count can be typed.
        If Fun_Key = "F3" Then
            If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Then Exit Sub
            e.KeyChar = Chr(0)
        Else
            If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then Exit Sub
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub vticket_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vticket.TextChanged

    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub
    Private Sub machno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles machno.TextChanged

    End Sub
    Private Sub group1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles group1.Enter

    End Sub
    Private Sub sPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
        Dim mygraphic As Graphics = e.Graphics
        Dim myfont As New Font("CODE 3of9", 25, FontStyle.Regular)
        Dim myfont1 As New Font("新細明體", 9, FontStyle.Bold)
        Dim myfont7 As New Font("新細明體", 10, FontStyle.Bold)
        Dim myfont5 As New Font("新細明體", 12, FontStyle.Bold)
        Dim myfont2 As New Font("新細明體", 15, FontStyle.Bold)
        Dim myfont3 As New Font("新細明體", 20, FontStyle.Bold)
        Dim myfont4 As New Font("新細明體", 22, FontStyle.Bold)
        Dim ZDAY As String
        If userlogin.Area_Loca = "V" Then
            ' The expiry date is Today plus Useday days, formatted yyyy-MM-dd. It is printed only
            ' when Useday is above 0.
            ZDAY = "Phi" & ChrW(7871) & "u c" & ChrW(243) & " gi" & ChrW(225) & " tr" & ChrW(7883) & " trong ng" & ChrW(224) & "y " & Trim(Str(Year(DateAdd("d", Useday, Today)))) & "-" & _
                         Strings.Right("00" & Trim(Str(DateAndTime.Month(DateAdd("d", Useday, Today)))), 2) & "-" & _
                         Strings.Right("00" & Trim(Str(DateAndTime.Day(DateAdd("d", Useday, Today)))), 2)
        Else
            ZDAY = "本券有效日期至 " & Trim(Str(Year(DateAdd("d", Useday, Today)))) & "-" & _
                         Strings.Right("00" & Trim(Str(DateAndTime.Month(DateAdd("d", Useday, Today)))), 2) & "-" & _
                         Strings.Right("00" & Trim(Str(DateAndTime.Day(DateAdd("d", Useday, Today)))), 2) & " 止"

        End If
        ' The count is zero-padded to five digits and appended to cbDayTime, e.g. a count of 37
        ' adds "00037".
        ResData = cbDayTime & Strings.Right("00000" & Trim(Str(Val(vticket.Text))), 5)
        ''-------------列印機號

        mygraphic.DrawString(Sname, myfont4, Brushes.Black, 0, 0)
        If userlogin.Area_Loca = "V" Then
            ' The machine number is padded to two digits, e.g. eaterno "3" prints as "03".
            mygraphic.DrawString(LogDay & " " & LogTime & "    M" & ChrW(227) & " m" & ChrW(225) & "y: " & Strings.Right("00" & eaterno.Text, 2), myfont7, Brushes.Black, 0, 35)
        Else
            mygraphic.DrawString(LogDay & " " & LogTime & " 機號: " & Strings.Right("00" & eaterno.Text, 2) & " " & userlogin.Branch_Name, myfont7, Brushes.Black, 0, 35)
        End If

        ' The asterisks around ResData are the start and stop characters of Code 39, drawn with
        ' the CODE 3of9 font. The same text is repeated below in small type.
        mygraphic.DrawString("*" & ResData & "*", myfont, Brushes.Black, 0, 55)
        mygraphic.DrawString(Space(25) & ResData, myfont1, Brushes.Black, 0, 95)
        If userlogin.Area_Loca = "V" Then
            mygraphic.DrawString("S" & ChrW(7889) & " phi" & ChrW(7871) & "u:" & Val(vticket.Text) & " ph" & ChrW(7871) & "u", myfont2, Brushes.Black, 0, 110)
            mygraphic.DrawString("Phi" & ChrW(7871) & "u ph" & ChrW(7843) & "i c" & ChrW(243) & " ch" & ChrW(7919) & " k" & ChrW(253) & " m" & ChrW(7899) & "i c" & ChrW(243) & " hi" & ChrW(7879) & "u l" & ChrW(7921) & "c", myfont1, Brushes.Black, 0, 140)

            mygraphic.DrawString("Mang phi" & ChrW(7871) & "u " & ChrW(273) & ChrW(7871) & "n qu" & ChrW(7847) & "y " & ChrW(273) & ChrW(7875) & " " & ChrW(273) & ChrW(7893) & "i qu" & ChrW(224), myfont1, Brushes.Black, 0, 155)
            mygraphic.DrawString("Phi" & ChrW(7871) & "u b" & ChrW(7883) & " r" & ChrW(225) & "ch kh" & ChrW(244) & "ng c" & ChrW(243) & " gi" & ChrW(225) & " tr" & ChrW(7883) & " quy " & ChrW(273) & ChrW(7893) & "i.", myfont1, Brushes.Black, 0, 170)
            If Useday > 0 Then mygraphic.DrawString(ZDAY, myfont1, Brushes.Black, 0, 185)

        Else
            mygraphic.DrawString("張數:" & Val(vticket.Text) & ChrW(24352), myfont3, Brushes.Black, 0, 110)
            mygraphic.DrawString("本券限當店當日有效", myfont2, Brushes.Black, 0, 140)
            mygraphic.DrawString("請憑本券至櫃台兌換贈品，IC卡不得當贈品兌換", myfont1, Brushes.Black, 0, 165)
            mygraphic.DrawString("本券限單次使用，無法找零，使用後立即失效。", myfont1, Brushes.Black, 0, 180)
            mygraphic.DrawString("請妥善保管本券，本券遺失、毀損時，恕不補發。", myfont1, Brushes.Black, 0, 195)
            mygraphic.DrawString("本券不得轉售或偽造，如經發現，依法處理。", myfont1, Brushes.Black, 0, 210)
            If Useday > 0 Then mygraphic.DrawString(ZDAY, myfont1, Brushes.Black, 0, 225)
        End If
        ' Each Font is created anew on every page, so all are disposed here to release their GDI
        ' handles.
        myfont.Dispose()
        myfont1.Dispose()
        myfont7.Dispose()
        myfont5.Dispose()
        myfont2.Dispose()
        myfont3.Dispose()
        myfont4.Dispose()
    End Sub

    Private Sub f8button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles f8button.Click
        ' F8 acts only while fungroup is disabled, which means a transaction has been started by
        ' F1 or by Enter in vticket.
        If fungroup.Enabled = True Then GoTo 100
        InsrtMSG.Visible = False
        Msg.Text = funhead.Text
        ' PressSTOP also ends EaterRead's acknowledgement loop if it is still waiting for "00600".
        PressSTOP = True
        f8button.Enabled = False
        Msg.Text = funhead.Text
        If RF_ST Then _cardPolling.StopPolling()
        If VIP_ST Then PressSTOP = True
        '---取消投券QRCODE
        InsrtMSG.Visible = False
        ' Panel3 and the QrCode box are shown with focus, so the next input goes to that box.
        Panel3.Visible = True
        QrCode.Text = ""
        QrCode.Focus()
100:
    End Sub

End Class
