' Handles the ticket-entry form's card check and setup. The load routine reads connection strings,
' branch months, system values and serial-port settings, opens up to four ticket-counter serial
' ports, and resets the LCD. Check_IDcard reads an RF card, checks its type and branch, looks the
' holder up in the userid table and then, depending on the current function key, moves focus to
' the ticket box or the machine-number box. The ticket box's Enter handler enforces the holder's
' limit, negates amounts under F5, locks the function-key group and toggles card polling.
' Send_Display turns text into the bytes written to the LCD port, and ClearDATA blanks the fields
' and resets that display.
Imports System.Data.Odbc
Imports System.Data.OleDb
Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the card reads, carries type "D" and this branch, its id is found in
    ''' userid, and the F5 prompt is not cancelled. Each failure path clicks the escape button
    ''' before returning False, and every path except F5 cancel also shows a message.
    ''' </summary>
    Private Function Check_IDcard() As Boolean

        '  '*****讀取ID卡*****
        '  '取消卡機等待
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If (ResData = "ERROR") Then
            connActive = False  '停loss
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotid"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Check_IDcard = False
            escbutton.PerformClick()
            Exit Function
        End If
        ' The SelData field for 2,1 must be "D" and the trimmed field for 3,4 must equal
        ' userlogin.Branch_NO; because of the Or, either mismatch rejects the card.
        If (Pcoin_Data.SelData("C", ResData, 2, 1) <> "D" Or Not (Trim(Pcoin_Data.SelData("C", ResData, 3, 4)) = userlogin.Branch_NO)) Then
            connActive = False  '停loss
            ' Unlike the read-error path above, this path re-enables the Pollreader timer before
            ' aborting.
            Pollreader.Enabled = True
            Msg.Text = "ID" + GLanguage.GLang(userlogin.Area_Loca, "msgreinsert")
            Check_IDcard = False
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotid"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            escbutton.PerformClick()
            Exit Function
        End If

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        Try
        ' The holder id is the trimmed SelData field for 11,12. ODBC binds "?" placeholders by
        ' position, so only the order of the parameters matters, not the name given to
        ' AddWithValue.
        SQL = "select * from userid where id=? order by id"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("id", Trim(Pcoin_Data.SelData("C", ResData, 11, 12)))
        rs = WinConnCom.ExecuteReader()
        If rs.Read Then
            ' vticket_KeyPress later reads IDoK and Limitqty; the bonus column becomes this
            ' holder's ticket limit.
            IDoK = 1
            User1 = rs("name")
            Limitqty = rs("bonus")
            ' Fun_Key picks the next input: F6 goes straight to the machine number, F5 asks for a
            ' card kind, and any other key opens the ticket box.
            Select Case Fun_Key
                Case "F6"
                    machno.ReadOnly = False
                    machno.Text = ""
                    machine.Text = ""
                    machno.Focus()
                Case "F5"
                    Msg.Text = "1. 彩票T卡   2. Bonus B 卡    0.取消"
                    Dim card As String
                    card = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2")
                    ' Loops until the answer is valid. Val turns the answer into a number, so an
                    ' empty answer from a cancelled InputBox, or any non-numeric text, gives 0 and
                    ' cancels; an answer such as "3" or "1.5" prompts again.
                    While (True)
                        Select Case Val(card)
                            Case 0
                                Exit While
                            Case 1
                                Cardkind = "T"
                                vticket.ReadOnly = False
                                vticket.Text = ""
                                vticket.Focus()
                                Exit While
                            Case 2
                                Cardkind = "B"
                                Exit While
                            Case Else
                                card = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2")
                        End Select
                    End While
                    ' Cancelling clears IDoK and the ticket box, as the lookup-failure path does,
                    ' then returns False.
                    If Val(card) = 0 Then
                        IDoK = 0
                        vticket.ReadOnly = True
                        vticket.Text = 0
                        rs.Close()
                        WinConn.Close()
                        Check_IDcard = False
                        escbutton.PerformClick()
                        Exit Function
                    End If
                    ' Kind T already opened the ticket box inside the loop; kind B goes on to
                    ' machine-number entry, as F6 does.
                    If Val(card) = 2 Then
                        machno.ReadOnly = False
                        machno.Text = ""
                        machine.Text = ""
                        machno.Focus()
                    End If
                Case Else
                    vticket.ReadOnly = False
                    vticket.Text = ""
                    vticket.Focus()
            End Select
        Else
            IDoK = 0
            vticket.ReadOnly = True
            vticket.Text = 0
            rs.Close()
            WinConn.Close()
            Check_IDcard = False
            MsgBox("ID" + GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            escbutton.PerformClick()
            Exit Function
        End If
        rs.Close()
        WinConn.Close()
        Check_IDcard = True
        Msg.Text = "ID" + GLanguage.GLang(userlogin.Area_Loca, "msgremove")
        Finally
            If rs IsNot Nothing Then rs.Close()
            WinConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs for each key pressed in the ticket box. On Enter it checks the amount; if the amount is
    ''' accepted, it locks the box and the function keys and starts or stops card polling.
    ''' </summary>
    Private Sub vticket_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
            ' The limit is checked on the value as typed, before the F5 negation. For example,
            ' with Limitqty 500, entering 600 is rejected and 500 passes. The check applies only
            ' after a successful ID lookup (IDoK = 1).
            If Val(vticket.Text) > Limitqty And IDoK = 1 Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit") + ">" & Limitqty, MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                vticket.Text = ""
                vticket.Focus()
                CKID = 0
                Exit Sub
            End If
            ' Zero, negative or non-numeric input is reset to 0, and the box keeps focus without
            ' any message.
            If Val(vticket.Text) <= 0 Then
                vticket.Text = 0
                vticket.Focus()
                Exit Sub
            End If

            If Fun_Key = "F5" Then
                ' F5 records the amount as negative, so 30 becomes -30.
                vticket.Text = Val(vticket.Text) * -1

            End If


            PressSTOP = False
            f8button.Enabled = True
            ' Disabling fungroup makes the KeyDown handler ignore F1–F6 from now on, while F9 and
            ' Escape still work.
            fungroup.Enabled = False
            vticket.ReadOnly = True
            If VIP_ST Then
                Pollreader.Enabled = True
            End If
            If RF_ST Then
                If _cardPolling Is Nothing Then
                    Exit Sub
                End If
                ' With RF enabled, Enter toggles the polling object: a busy poller is stopped, and
                ' an idle one is started on the configured reader port cbReader.
                If _cardPolling.isBusy Then
                    _cardPolling.StopPolling()
                Else
                    _cardPolling.start(cbReader)
                End If
            End If
            CKID = 0
        End If
        ' Only digits and backspace get through; any other character, including the Enter just
        ' handled, has its KeyChar cleared.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Blanks every card and ticket field and, when an LCD port is set, redraws both display lines
    ''' with a count of zero.
    ''' </summary>
    Public Sub ClearDATA()
        kindclass.Text = ""
        brano.Text = ""
        isudate.Text = ""
        memberno.Text = ""
        sbranch.Text = ""
        member_no.Text = ""
        card_no.Text = ""
        Flag.Text = ""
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
        newtick.Text = ""
        machno.Text = ""
        machine.Text = ""
        If LCD > 0 Then
            If LCD > 0 Then
                Send_Display(LCD, Chr(12))
                ' Right(Space(20) + "0", 20) right-aligns the count in 20 characters, giving 19
                ' spaces then "0". The two labels read original ticket count and remaining ticket
                ' count.
                LcdData = "原來票數:" + Microsoft.VisualBasic.Right(Space(20) + "0", 20)
                Send_Display(LCD, Chr(27) + "qE" + LcdData + Chr(13))
                LcdData = "剩餘票數:" + Microsoft.VisualBasic.Right(Space(20) + "0", 20)
                Send_Display(LCD, Chr(27) + "qF" + LcdData + Chr(13))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps the keyboard's function keys onto the form's buttons. F1–F6 are dropped while fungroup
    ''' is disabled; F9 triggers f8button and Escape triggers the escape button in every state.
    ''' </summary>
    Private Sub csoposeater_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If fungroup.Enabled = False Then
                    Exit Sub
                End If
                f1button.PerformClick()
            Case Keys.F2
                If fungroup.Enabled = False Then
                    Exit Sub
                End If
                f2button.PerformClick()
            Case Keys.F3
                If fungroup.Enabled = False Then
                    Exit Sub
                End If
                f3button.PerformClick()
            Case Keys.F4
                If fungroup.Enabled = False Then
                    Exit Sub
                End If
                f4button.PerformClick()
            Case Keys.F5
                If fungroup.Enabled = False Then
                    Exit Sub
                End If
                f5button.PerformClick()
            Case Keys.F6
                If fungroup.Enabled = False Then
                    Exit Sub
                End If
                f6button.PerformClick()
            Case Keys.F9
                f8button.PerformClick()
            Case Keys.Escape
                escbutton.PerformClick()
        End Select
    End Sub
    Private Sub csoposeater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Zero-pads each part. For example, Str(9) gives " 9", Trim gives "9", and Right("009", 2)
        ' gives "09", so 9:05:03 becomes "09:05:03". LogDay below is built the same way as
        ' yyyy-mm-dd.
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" + Microsoft.VisualBasic.Right("00" + Trim(Str(DateAndTime.Day(Today))), 2)
        Cardkind = "T"
        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str

        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        SmallURL = userlogin.URL_Small
        URL = userlogin.Branch_Url
        VIP_ST = False
        RF_ST = False
        vticket.Text = 0
        PressSTOP = False
        eaterno.Text = 0
        User1 = ""
        Limitqty = 0
        RF_ST = False
        VIP_ST = False
        ' Three stores are read in turn: WinGift for the branch's months and system values, PCOIN
        ' for newticket, and the MDB file for the port settings.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader()
        If rs.Read Then
            ' Workmon and Tickmon are kept as year, a slash and a two-digit month; month 3, for
            ' example, becomes "03".
            Workmon = Trim(Str(Year(rs("workmon")))) + "/" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) + "/" + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(rs("tickmon")))), 2)
        Else
            ' If the branch has no logstore row, loading stops here, so the system values, serial
            ' ports, LCD reset and language conversion below are all skipped.
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" + GLanguage.GLang(userlogin.Area_Loca, "msgerror"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        rs.Close()
        SQL = "select * from system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        If rs.Read Then
            Sname = rs("cname")
            Useday = rs("useday")
            Loseqty = rs("exticket")
        Else
        End If
        rs.Close()
        WinConn.Close()
        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from system"
        pConnCom = New OdbcCommand(SQL, pConn)
        rs = pConnCom.ExecuteReader()
        If rs.Read Then
            newticket = rs("newticket")
        Else
        End If
        rs.Close()
        pConn.Close()

        debticket = 0

        MDBConn = New OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader()
        If Mrs.Read Then
            LCD = Mrs("showlcd")
            cbReader = Trim(Mrs("rfport"))
            ' An rfport value of the text NULL, in any letter case, means there is no RF reader;
            ' any other value is taken as the reader port and initialised.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If

            IC_Port = Mrs("icreader")
            If IC_Port <> 0 Then
                VIP_ST = True
            End If


            cbPrinter = Trim(Mrs("tickprinter"))

            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
            End If


            ' Eater_NO holds the COM port numbers of four ticket counters, where 0 means none.
            Eater_NO(0) = Mrs("ticka")
            Eater_NO(1) = Mrs("tickb")
            Eater_NO(2) = Mrs("tickc")
            Eater_NO(3) = Mrs("tickd")

        End If
        Mrs.Close()
        MDBConn.Close()
        Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgf1f8")
        Fun_Key = "F1"

        SETPORT = 1
        ' Each configured counter port n opens as "COMn" at 9600 baud, 8 data bits, no parity and
        ' one stop bit; ticka 3, for example, gives "COM3". If opening fails, the number is reset
        ' to 0 so that counter is treated as absent.
        If Eater_NO(0) > 0 Then
            Eater1.PortName = "COM" & Trim(Str(Eater_NO(0)))
            Eater1.BaudRate = 9600
            Eater1.StopBits = IO.Ports.StopBits.One
            Eater1.DataBits = 8
            Eater1.Parity = IO.Ports.Parity.None


            Try

                Eater1.Open()
            Catch ex As Exception


                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") + "ComPort: " & Eater_NO(0), MsgBoxStyle.OkOnly, ex.Message)
                Eater_NO(0) = 0

            End Try
        End If
        If Eater_NO(1) > 0 Then
            Eater2.PortName = "COM" & Trim(Str(Eater_NO(1)))
            Eater2.BaudRate = 9600
            Eater2.StopBits = IO.Ports.StopBits.One
            Eater2.DataBits = 8
            Eater2.Parity = IO.Ports.Parity.None
            Try

                Eater2.Open()
            Catch ex As Exception


                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") + "ComPort: " & Eater_NO(1), MsgBoxStyle.OkOnly, ex.Message)
                Eater_NO(1) = 0

            End Try

        End If
        If Eater_NO(2) > 0 Then
            Eater3.PortName = "COM" & Trim(Str(Eater_NO(2)))
            Eater3.BaudRate = 9600
            Eater3.StopBits = IO.Ports.StopBits.One
            Eater3.DataBits = 8
            Eater3.Parity = IO.Ports.Parity.None
            Try

                Eater3.Open()

            Catch ex As Exception


                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") + "ComPort: " & Eater_NO(2), MsgBoxStyle.OkOnly, ex.Message)
                Eater_NO(2) = 0

            End Try

        End If
        If Eater_NO(3) > 0 Then
            Eater4.PortName = "COM" & Trim(Str(Eater_NO(3)))
            Eater4.BaudRate = 9600
            Eater4.StopBits = IO.Ports.StopBits.One
            Eater4.DataBits = 8
            Eater4.Parity = IO.Ports.Parity.None
            Try

                Eater4.Open()

            Catch ex As Exception


                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") + "ComPort: " & Eater_NO(3), MsgBoxStyle.OkOnly, ex.Message)
                Eater_NO(3) = 0
            End Try
        End If
        ' The display port is taken from userlogin.LCD_Port and replaces the showlcd value read
        ' above; this is the value that ClearDATA and this method test before sending.
        LCD = userlogin.LCD_Port
        If LCD > 0 Then

            Call Send_Display(LCD, Chr(12))  '清除畫面
            LcdData = "原來票數:" + Microsoft.VisualBasic.Right(Space(20) + "0", 20)
            Call Send_Display(LCD, Chr(27) + "qE" + LcdData + Chr(13))
            LcdData = "剩餘票數:" + Microsoft.VisualBasic.Right(Space(20) + "0", 20)
            Call Send_Display(LCD, Chr(27) + "qF" + LcdData + Chr(13))
        End If
        ' With Lang_X "C", the title and the top-level labels and buttons are converted to
        ' Simplified Chinese (locale &H804), and group boxes, panels and menu strips are passed to
        ' exChangSimpLe. mLoop indexes Controls in step with the For Each.
        If userlogin.Lang_X = "C" Then
            Dim mLoop As Integer
            mLoop = 0
            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, &H804)
            For Each xLoop As Object In Controls
                If TypeOf (Controls.Item(mLoop)) Is Label Then
                    Controls.Item(mLoop).Text = StrConv(Controls.Item(mLoop).Text, vbSimplifiedChinese, &H804)
                End If
                If TypeOf (Controls.Item(mLoop)) Is Button Then
                    Controls.Item(mLoop).Text = StrConv(Controls.Item(mLoop).Text, vbSimplifiedChinese, &H804)
                End If
                If TypeOf (Controls.Item(mLoop)) Is GroupBox Then
                    exChangSimpLe(Controls.Item(mLoop))
                End If
                If TypeOf (Controls.Item(mLoop)) Is Panel Then
                    exChangSimpLe(Controls.Item(mLoop))
                End If
                If TypeOf (Controls.Item(mLoop)) Is MenuStrip Then
                    exChangSimpLe(Controls.Item(mLoop))
                End If
                mLoop = mLoop + 1

            Next

        End If

    End Sub
#Region "顯示函數"
    ''' <summary>
    ''' Sends text to the LCD port one character at a time as raw bytes. A zero port does nothing.
    ''' Any error shows a message and sets LCD to 0, so later callers that test LCD &gt; 0 stop
    ''' sending.
    ''' </summary>
    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim i As Integer
        Dim Display_DataHEX As String
        If COM_Port = 0 Then Exit Sub
        On Error GoTo L_Send_Display


        ' The shared port is opened on first use and given a 100 ms write timeout, so a stalled
        ' display raises an error that the handler catches.
        If userlogin.LCD_COM.IsOpen Then
        Else
            userlogin.LCD_COM.Open()
        End If

        userlogin.LCD_COM.WriteTimeout = 100

        For i = 1 To Len(LCD_Data)

            ' Asc gives the character's code, and And &HFFFF keeps it within 16 bits, so even a
            ' negative code yields at most four hex digits.
            Display_DataHEX = Hex(Asc(Mid(LCD_Data, i, 1)) And &HFFFF)

            If userlogin.Win7ok = False Then
            End If


            ' The hex length sets the byte count. One digit is padded, so Chr(12) gives "C", then
            ' "0C", then byte 12. Two digits send one byte; "A", for example, gives &H41. Four
            ' digits send the high byte first and then the low byte.
            Select Case Len(Display_DataHEX) - 1

                Case 0
                    bDataOut(0) = Pcoin_Data.HexDec(Mid("0" & Display_DataHEX, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 1
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(Display_DataHEX, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 3
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(Display_DataHEX, 1, 2))
                    bDataOut(1) = Pcoin_Data.HexDec(Mid(Display_DataHEX, 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select

        Next i

        Exit Sub


L_Send_Display:
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port, MsgBoxStyle.OkOnly, "Open Error")
        LCD = 0
    End Sub
#End Region
End Class
