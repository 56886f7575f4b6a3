' Handles the function-key workflow of a counting form. F1 polls up to four serial-port devices
' until one reports a nonzero count. F2, F3, F5 and F6 wait for an ID card and let the operator
' type a count into vticket. Either path then prompts for a card and enables F8, which stops
' polling and moves focus to the QrCode panel; ESC aborts at any point. The handlers share
' Fun_Key, PressSTOP, CKID and f8button.Enabled, and most of them exit at once while F8 is
' enabled, so only one operation runs at a time. EatCheck frames one device command, EaterRead
' interprets the reply, and sPrint_PrintPage prints a slip from vticket, eaterno, LogDay and
' LogTime.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Runtime.InteropServices

Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

    Private Sub f1button_Click(sender As System.Object, e As System.EventArgs) Handles f1button.Click
        ' An enabled F8 means an operation is already waiting for its card, so F1 is ignored until
        ' F8 or ESC finishes it.
        If f8button.Enabled = True Then Exit Sub
        CKID = 0
        IDoK = 0
        fungroup.Enabled = False
        funhead.Text = f1button.Text
        Msg.Text = funhead.Text
        Fun_Key = "F1"


        PressSTOP = False
        ' Pollreader stays off while the ports are scanned and is switched back on only after a
        ' count has been read.
        Pollreader.Enabled = False
        Dim xx As Integer
        DIG = 0
        ' Scans ports from SETPORT up to 4, then restarts at port 1 and keeps cycling. It stops
        ' only when a device returns a count above zero or when ESC sets PressSTOP.
        While True
            xx = SETPORT
            Do While xx <= 4
                ' DoEvents lets the ESC click run during this blocking loop; without it PressSTOP
                ' could never become True here.
                Application.DoEvents()
                If PressSTOP = True Then
                    vticket.Text = 0 : DIG = 0 : Exit While
                End If
                ' Eater_NO is indexed from zero, so port xx is scanned only when its slot xx-1
                ' holds a value above zero.
                If Eater_NO(xx - 1) > 0 Then
                    eaterno.Text = xx
                    Select Case xx
                        Case 1 : DIG = Val(EaterRead(Eater1))
                        Case 2 : DIG = Val(EaterRead(Eater2))
                        Case 3 : DIG = Val(EaterRead(Eater3))
                        Case 4 : DIG = Val(EaterRead(Eater4))
                    End Select
                    If DIG > 0 Then eaterno.Text = xx : Exit While
                End If
                xx = xx + 1
            Loop
            If DIG > 0 Then Exit While
            SETPORT = 1
        End While
        ' Moves the starting port on by one for the next F1 scan, wrapping 4 to 1. It moves from
        ' the previous starting value, not from the port that answered.
        SETPORT = SETPORT + 1 : If SETPORT > 4 Then SETPORT = 1
        If DIG > 0 Then
            ' Builds HH:MM:SS with zero padding. Hour 9 gives Str " 9", Trim gives "9", and
            ' Right("009",2) gives "09". LogDay below builds yyyy-MM-dd the same way.
            LogTime = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Hour(Microsoft.VisualBasic.TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Minute(Microsoft.VisualBasic.TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Second(Microsoft.VisualBasic.TimeOfDay))), 2)
            LogDay = Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today))), 2)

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
            ' The card poller is toggled: a busy poller is stopped, an idle one is started on
            ' cbReader. If _cardPolling is Nothing the sub leaves here and skips the CKID reset
            ' and the F8 focus.
            If RF_ST = True Then
                If _cardPolling Is Nothing Then Exit Sub
                If _cardPolling.isBusy = True Then
                    _cardPolling.StopPolling()
                Else
                    _cardPolling.start(cbReader)

                End If

            End If
            CKID = 0
            f8button.Focus()
        End If
    End Sub

    Private Function EaterRead(ByVal xx As SerialPort) As String
        Dim WatchEat As String
        Dim EatStatus As String
        ' The reply's first character is skipped. Characters 2 to 6 hold the status and characters
        ' 7 to 14 hold the count.
        WatchEat = EatCheck(xx, "00000")
        EatStatus = Mid(WatchEat, 2, 5)
        If EatStatus = "00000" Then
            ' Assigning Val to the String result turns, for example, "00000123" into "123". An
            ' empty or short reply fails the status test and returns "0".
            EaterRead = Val(Mid(WatchEat, 7, 8))
            If Val(EaterRead) <> 0 Then

                ' Once a nonzero count is read, "00800" is sent again and again until the
                ' reply status is "00600". The loop also ends when the port reports an error
                ' or PressSTOP is set, and the count is then returned as "0".
                Do
                    Application.DoEvents()
                    WatchEat = EatCheck(xx, "00800")
                Loop While Mid(WatchEat, 2, 5) <> "00600" And WatchEat <> "Error" And PressSTOP = False
                If Mid(WatchEat, 2, 5) <> "00600" Then EaterRead = "0"
            End If
        ElseIf EatStatus = "00600" Then
            EaterRead = "0"
        ElseIf EatStatus = "00700" Then
            EaterRead = "0"
        ElseIf EatStatus = "00500" Then
            EaterRead = "0"
        Else
            EaterRead = "0"

        End If

    End Function

    Private Function EatCheck(ByVal Port_COM As SerialPort, ByVal Data As String) As String
        Dim I As Integer
        ' Declared as String, but VB converts it to a number for the additions. It ends as the
        ' byte sum of the data plus 3, kept below 256.
        Dim EatBcc As String = 0
        For I = 1 To Len(Data)
            EatBcc = EatBcc + Asc(Mid(Data, I, 1))
        Next
        ' Worked example for "00000": five '0' bytes of 48 sum to 240, plus 3 gives 243, and 243
        ' Mod 256 stays 243.
        EatBcc = (EatBcc + 3) Mod 256

        Dim EatXor As Integer = 0
        For I = 1 To Len(Data)
            EatXor = EatXor Xor Asc(Mid(Data, I, 1))
        Next
        ' For "00000" the five 48s XOR to 48, XOR 3 gives 51 (0x33), and XOR 243 (0xF3) gives 192
        ' (0xC0).
        EatXor = EatXor Xor 3
        EatXor = EatXor Xor EatBcc
        ' The frame is 9 bytes: 2, the five data bytes, 3, the sum, then the XOR. Data must have
        ' exactly five characters, because positions 1 to 5 are filled by index and the write
        ' length is Len(Data)+4.
        bDataOut(0) = 2
        For I = 1 To 5
            bDataOut(I) = Asc(Mid(Data, I, 1))
        Next I
        bDataOut(6) = 3
        bDataOut(7) = EatBcc
        bDataOut(8) = EatXor
        Dim EatRcv As String = ""
        Try
            Port_COM.Write(bDataOut, 0, Len(Data) + 4)
            ' Waits, then drains whatever is buffered. The loop ends as soon as nothing is waiting
            ' after a delay, or after 500 rounds, so a silent device returns an empty string.
            For I = 1 To 500
                Call TimeDelay(300)
                If Port_COM.BytesToRead <= 0 Then Exit For
                '寫入欲接收資料的 Buffer，大小為可接收的 BytesToRead
                Dim RcvBuffer(Port_COM.BytesToRead - 1) As Byte
                Dim BytesReceived As Integer = Port_COM.Read(RcvBuffer, 0, RcvBuffer.Length)

                If BytesReceived = 0 Then Exit For

                For Each RcvByte As Byte In RcvBuffer
                    ' Each byte becomes one character, so the reply keeps the device's byte order
                    ' for the Mid calls in EaterRead.
                    EatRcv = EatRcv & Chr(RcvByte.ToString)
                Next

            Next I
            Return EatRcv

        Catch ex As Exception

            ' Any exception while writing or reading returns "Error". EaterRead treats that as an
            ' unknown status, and its confirm loop stops on it.
            Return "Error"
        End Try

    End Function

    Private Sub machno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles machno.KeyPress
        ' Lower-case letters become upper case by subtracting 32, so 'a' (97) becomes 'A' (65).
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        If Asc(e.KeyChar) = 13 Then
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            Try
            WinConn.Open()
            ' ODBC parameters are bound by position to the ? markers, so machno must be added
            ' before logbrano; the @ names do not affect binding.
            SQL = "select * from machine where machno=? and logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@machno", machno.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            rs = WinConnCom.ExecuteReader
            If rs.Read Then
                Me.machine.Text = rs!machine
            Else
                rs.Close()
                WinConn.Close()
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                machno.Text = ""
                Me.machine.Text = ""
                machno.Focus()
                ' Exit Sub inside Try still runs the Finally block, so the reader and connection
                ' are closed a second time there.
                Exit Sub
            End If
            rs.Close()
            WinConn.Close()
            Finally
                If rs IsNot Nothing Then rs.Close()
                WinConn.Close()
            End Try
            ' The machine code is locked once it is found, and count entry moves to vticket.
            machno.ReadOnly = True

            vticket.ReadOnly = False
            vticket.Text = ""
            vticket.Focus()
        End If
    End Sub

    Private Sub f2button_Click(sender As System.Object, e As System.EventArgs) Handles f2button.Click
        If f8button.Enabled = True Then Exit Sub
        ' CKID is set to 1 before the card prompt, while F1 and the count Enter both set it to 0.
        ' F2, F3, F5 and F6 differ only in the Fun_Key they store, which vticket_KeyPress1 later
        ' reads.
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True
        If RF_ST = True Then
            ' Unlike F1, this path does not check _cardPolling for Nothing before toggling it.
            If _cardPolling.isBusy = True Then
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

    Private Sub f3button_Click(sender As System.Object, e As System.EventArgs) Handles f3button.Click
        If f8button.Enabled = True Then Exit Sub
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True
        If RF_ST = True Then
            If _cardPolling.isBusy = True Then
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


    Private Sub f5button_Click(sender As System.Object, e As System.EventArgs) Handles f5button.Click
        If f8button.Enabled = True Then Exit Sub
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True
        If RF_ST = True Then
            If _cardPolling.isBusy = True Then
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

    Private Sub f6button_Click(sender As System.Object, e As System.EventArgs) Handles f6button.Click
        If f8button.Enabled = True Then Exit Sub
        CKID = 1
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True
        If VIP_ST = True Then Pollreader.Enabled = True
        If RF_ST = True Then
            If _cardPolling.isBusy = True Then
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

    Private Sub escbutton_Click(sender As System.Object, e As System.EventArgs) Handles escbutton.Click

        CKID = 0
        IDoK = 0
        InsrtMSG.Visible = False
        Panel3.Visible = False
        ' The F1 scan loop only stops on PressSTOP, and ESC sets that flag.
        PressSTOP = True
        machno.ReadOnly = True
        fungroup.Enabled = True
        f8button.Enabled = False
        funhead.Text = escbutton.Text
        Fun_Key = "ESC"
        Msg.Text = funhead.Text
        ClearDATA()
        Msg.Text = GLang(userlogin.Area_Loca, "msgf1f8")
        If RF_ST = True Then
            If _cardPolling IsNot Nothing Then _cardPolling.StopPolling()
        End If
        vticket.ReadOnly = True
        ' vticket is reset to 0 here, the same value the F1 scan writes when it is stopped.
        vticket.Text = 0
        connActive = False
    End Sub

    Private Sub f4button_Click(sender As System.Object, e As System.EventArgs) Handles f4button.Click
        ' Only shows the ID-card prompt. It sets no Fun_Key and does not start polling.
        InsrtMSG.Text = "請放上ID卡"
        InsrtMSG.Visible = True

    End Sub

    Private Sub vticket_Click(sender As System.Object, e As System.EventArgs) Handles vticket.Click

    End Sub

    Private Sub vticket_KeyPress1(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles vticket.KeyPress

        If Asc(e.KeyChar) = 13 Then
            ' A visible card prompt means the count is already confirmed and a card is awaited, so
            ' Enter is ignored.
            If InsrtMSG.Visible = True Then Exit Sub
            LogTime = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Hour(Microsoft.VisualBasic.TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Minute(Microsoft.VisualBasic.TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Second(Microsoft.VisualBasic.TimeOfDay))), 2)
            LogDay = Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Year(Microsoft.VisualBasic.Today))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.Today))), 2)


            ' Val normalises the typed text, so "0012" becomes 12 and an empty box becomes 0.
            vticket.Text = Val(vticket.Text)
            ' The limit is applied only when IDoK is 1, and it is checked before F5 negates the
            ' value.
            If Val(vticket.Text) > Limitqty And IDoK = 1 Then
                Msg.Text = GLang(userlogin.Area_Loca, "msgticketlimit")
                MsgBox(GLang(userlogin.Area_Loca, "msgticketlimit") + ">" + CStr(Limitqty), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                vticket.Text = "" : vticket.Focus() : CKID = 0 : Exit Sub
            End If
            If Fun_Key = "F6" Then
                If Trim(machno.Text) = "" Or Trim(Me.machine.Text) = "" Then MsgBox("無輸入機台代碼", MsgBoxStyle.OkOnly, "Error") : Exit Sub

            End If
            If Fun_Key = "F3" Then

                ' F3 accepts any nonzero count, including negatives typed with '-'. All other keys
                ' require a count above zero.
                If Val(vticket.Text) = 0 Then vticket.Text = "" : vticket.Focus() : Exit Sub
            Else
                If Val(vticket.Text) <= 0 Then vticket.Text = "" : vticket.Focus() : Exit Sub

            End If

            If Fun_Key = "F5" Then
                ' F5 stores the count negated, so 30 becomes -30. The key filter below blocks '-',
                ' so the typed value itself is always non-negative.
                vticket.Text = Val(vticket.Text) * -1
            End If
            InsrtMSG.Text = "請放上會員卡"
            InsrtMSG.Visible = True
            PressSTOP = False
            f8button.Enabled = True
            fungroup.Enabled = False
            vticket.ReadOnly = True
            If RF_ST = True Then
                If _cardPolling.isBusy = True Then
                    _cardPolling.StopPolling()
                Else
                    _cardPolling.start(cbReader)
                End If
            End If
            PressSTOP = False

            Pollreader.Enabled = True
            CKID = 0
            eaterno.Focus()
            If RF_ST = False And VIP_ST = False Then


            End If
        End If
        ' Characters outside the allowed set are replaced with Chr(0), which discards the key
        ' press. Enter (13) is not in either set, so it is discarded too after the block above
        ' runs.
        If Fun_Key = "F3" Then
            ' F3 accepts digits, backspace (8) and minus (45). Other modes accept only digits and
            ' backspace.
            If Asc(e.KeyChar) >= Asc("0") And Asc(e.KeyChar) <= Asc("9") Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Then
                Exit Sub
            Else
                e.KeyChar = Chr(0)

            End If

        Else
            If (Asc(e.KeyChar) >= Asc("0") And Asc(e.KeyChar) <= Asc("9")) Or (Asc(e.KeyChar) = 8) Then
                Exit Sub
            Else
                e.KeyChar = Chr(0)
            End If

        End If
    End Sub

    Private Sub vticket_TextChanged(sender As System.Object, e As System.EventArgs) Handles vticket.TextChanged

    End Sub


    Private Sub Panel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub machno_TextChanged(sender As System.Object, e As System.EventArgs) Handles machno.TextChanged

    End Sub

    Private Sub group1_Enter(sender As System.Object, e As System.EventArgs) Handles group1.Enter

    End Sub

    Private Sub sPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
        Dim gBarcode As New Font("CODE 3of9", 25, FontStyle.Regular)
        Dim gSmall As New Font("新細明體", 9, FontStyle.Bold)
        Dim gMid As New Font("新細明體", 10, FontStyle.Bold)
        Dim g12 As New Font("新細明體", 12, FontStyle.Bold)
        Dim g15 As New Font("新細明體", 15, FontStyle.Bold)
        Dim g20 As New Font("新細明體", 20, FontStyle.Bold)
        Dim g22 As New Font("新細明體", 22, FontStyle.Bold)
        Dim VsUse As String

        If userlogin.Area_Loca = "V" Then
            ' The expiry date is today plus Useday days in yyyy-MM-dd form. It is printed only
            ' when Useday is above zero. Area_Loca "V" selects the Vietnamese wording.
            VsUse = "Phiếu có giá trị trong ngày " + Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Year(Microsoft.VisualBasic.DateAdd("d", Useday, Microsoft.VisualBasic.Today)))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.DateAdd("d", Useday, Microsoft.VisualBasic.Today)))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.DateAdd("d", Useday, Microsoft.VisualBasic.Today)))), 2)
        Else
            VsUse = "本券有效日期至 " + Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Year(Microsoft.VisualBasic.DateAdd("d", Useday, Microsoft.VisualBasic.Today)))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Month(Microsoft.VisualBasic.DateAdd("d", Useday, Microsoft.VisualBasic.Today)))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Microsoft.VisualBasic.Day(Microsoft.VisualBasic.DateAdd("d", Useday, Microsoft.VisualBasic.Today)))), 2) + " 止"
        End If

        ' The count is zero-padded to five digits, so 42 gives "00042". Right keeps only the last
        ' five characters, so 123456 gives "23456" and -30 gives "00-30".
        ResData = cbDayTime & Microsoft.VisualBasic.Right("00000" & Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Str(Val(vticket.Text))), 5)
        e.Graphics.DrawString(Sname, g22, Brushes.Black, 0, 0)
        If userlogin.Area_Loca = "V" Then
            e.Graphics.DrawString(LogDay + " " + LogTime + "    Mã máy: " + Microsoft.VisualBasic.Right("00" & eaterno.Text, 2), gMid, Brushes.Black, 0, 35)
        Else
            e.Graphics.DrawString(LogDay + " " + LogTime + " 機號: " + Microsoft.VisualBasic.Right("00" & eaterno.Text, 2) + " " + userlogin.Branch_Name, gMid, Brushes.Black, 0, 35)

        End If
        ' The asterisks act as the Code 39 start and stop characters that a 3-of-9 barcode font
        ' needs around the data.
        e.Graphics.DrawString("*" & ResData & "*", gBarcode, Brushes.Black, 0, 55)

        ' The same code is printed in readable text under the barcode, shifted right by 25 spaces.
        e.Graphics.DrawString(Space(25) + ResData, gSmall, Brushes.Black, 0, 95)

        If userlogin.Area_Loca = "V" Then
            e.Graphics.DrawString("Số phiếu:" & Val(vticket.Text) & " phiếu", g15, Brushes.Black, 0, 110)
            e.Graphics.DrawString("Phiếu phải có chữ ký mới có hiệu lực", gSmall, Brushes.Black, 0, 140)
            e.Graphics.DrawString("Mang phiếu đến quầy để đổi quà", gSmall, Brushes.Black, 0, 155)
            e.Graphics.DrawString("Phiếu bị rách không có giá trị quy đổi.", gSmall, Brushes.Black, 0, 170)
            If Useday > 0 Then e.Graphics.DrawString(VsUse, gSmall, Brushes.Black, 0, 185)

        Else
            e.Graphics.DrawString("張數:" & Val(vticket.Text) & "張", g20, Brushes.Black, 0, 110)
            e.Graphics.DrawString("本券限當店當日有效", g15, Brushes.Black, 0, 140)
            e.Graphics.DrawString("請憑本券至櫃台兌換贈品，IC卡不得當贈品兌換", gSmall, Brushes.Black, 0, 165)
            e.Graphics.DrawString("本券限單次使用，無法找零，使用後立即失效。", gSmall, Brushes.Black, 0, 180)
            e.Graphics.DrawString("請妥善保管本券，本券遺失、毀損時，恕不補發。", gSmall, Brushes.Black, 0, 195)
            e.Graphics.DrawString("本券不得轉售或偽造，如經發現，依法處理。", gSmall, Brushes.Black, 0, 210)
            If Useday > 0 Then e.Graphics.DrawString(VsUse, gSmall, Brushes.Black, 0, 225)
        End If
        ' Every font created above is disposed after drawing, since PrintPage runs once for each
        ' printed page.
        gBarcode.Dispose() : gSmall.Dispose() : gMid.Dispose() : g12.Dispose() : g15.Dispose() : g20.Dispose() : g22.Dispose()


    End Sub

    Private Sub f8button_Click(sender As System.Object, e As System.EventArgs) Handles f8button.Click
        ' F8 only works while fungroup is disabled, which is the state that F1 and the count Enter
        ' leave behind.
        If fungroup.Enabled = True Then Exit Sub
        InsrtMSG.Visible = False
        Msg.Text = funhead.Text
        ' PressSTOP ends any EaterRead confirm loop still running. Panel3 and QrCode then take
        ' over input.
        PressSTOP = True
        f8button.Enabled = False
        Msg.Text = funhead.Text

        If RF_ST = True Then
            _cardPolling.StopPolling()
        End If
        If VIP_ST = True Then PressSTOP = True
        InsrtMSG.Visible = False
        Panel3.Visible = True
        QrCode.Text = ""
        QrCode.Focus()
    End Sub

End Class
