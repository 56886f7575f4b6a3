' Loads branch settings from three databases when the form opens, opens up to four serial ports
' and an optional LCD pole display, and sets the function mode to F1. Function keys reach the mode
' buttons only while the function group is enabled. Check_IDcard reads an RF card, checks it
' against the branch and the user table, then moves focus to the ticket field or the
' machine-number field depending on Fun_Key. vticket_KeyPress then checks the entered count
' against the user's bonus limit and locks the function keys. Send_Display writes to the shared
' LCD port, and ClearDATA resets both the form fields and the display.
Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the card read succeeds, its type and branch match, and the user table
    ''' has its id. Every False path also clicks the Esc button, so callers get the form's cancel
    ''' handling as well as the result.
    ''' </summary>
    Private Function Check_IDcard() As Boolean
        ' Polling is stopped first so the reader is not queried by the poller while this read
        ' runs.
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            MsgBox(GLang(userlogin.Area_Loca, "msgnotid"), vbOKOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Check_IDcard = False
            escbutton.PerformClick()
            Exit Function
        End If
        ' The card is rejected unless the field SelData returns at 2,1 is "D" and the field at
        ' 3,4, trimmed, equals the logged-in branch number.
        If Pcoin_Data.SelData("C", ResData, 2, 1) <> "D" Or Not Trim(Pcoin_Data.SelData("C", ResData, 3, 4)) = userlogin.Branch_NO Then
            connActive = False
            Pollreader.Enabled = True
            Msg.Text = "ID" & GLang(userlogin.Area_Loca, "msgreinsert")
            Check_IDcard = False
            MsgBox(GLang(userlogin.Area_Loca, "msgnotid"), vbOKOnly, GLang(userlogin.Area_Loca, "msgerror"))
            escbutton.PerformClick()
            Exit Function
        End If
        ' The connection is opened before the Try, so the two earlier exits need no cleanup; every
        ' Exit Function inside the Try still passes through Finally.
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        Try
        SQL = "select * from userid where id=? order by id"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("id", Trim(Pcoin_Data.SelData("C", ResData, 11, 12)))
        rs = WinConnCom.ExecuteReader
        If rs.Read = True Then
            IDoK = 1
            User1 = rs("name")
            ' The user's "bonus" column becomes the ceiling that vticket_KeyPress enforces on the
            ' entered ticket count.
            Limitqty = rs("bonus")
            ' F6 goes straight to machine-number entry, F5 asks for a card kind first, and every
            ' other mode goes to ticket entry.
            Select Case Fun_Key
                Case "F6"
                    machno.ReadOnly = False
                    machno.Text = ""
                    machine.Text = ""
                    machno.Focus()
                Case "F5"
                    Msg.Text = "1. 彩票T卡   2. Bonus B 卡    0.取消"
                    Dim ResNM As String
                    ' Pressing Cancel on the prompt returns an empty string, and Val("") is 0, so
                    ' Cancel acts like choosing 0.
                    ResNM = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2", "")
                    Do While True
                        Select Case Val(ResNM)
                            Case 0
                                Exit Do
                            Case 1
                                Cardkind = "T"
                                vticket.ReadOnly = False
                                vticket.Text = ""
                                vticket.Focus()
                                Exit Do
                            Case 2
                                Cardkind = "B"
                                Exit Do
                            ' Any other number, for example 3, shows the prompt again, so the loop
                            ' ends only on 0, 1 or 2.
                            Case Else
                                ResNM = InputBox("1. 彩票T卡   2. Bonus B 卡    0.取消", "選擇 0,1.2", "")
                        End Select
                    Loop
                    ' Choice 0 resets the identity state and ticket field and cancels. Choice 2 (B
                    ' card) goes to machine-number entry, and choice 1 has already focused the
                    ' ticket field.
                    If Val(ResNM) = 0 Then
                        IDoK = 0
                        vticket.ReadOnly = True
                        vticket.Text = 0
                        rs.Close()
                        WinConn.Close()
                        Check_IDcard = False
                        escbutton.PerformClick()
                        Exit Function
                    ElseIf Val(ResNM) = 2 Then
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
            ' If no user row matches the card id, the identity state is cleared and the ticket
            ' field is locked at 0 before cancelling.
            IDoK = 0
            vticket.ReadOnly = True
            vticket.Text = 0
            rs.Close()
            WinConn.Close()
            Check_IDcard = False
            MsgBox("ID" & GLang(userlogin.Area_Loca, "msgseekerror"), vbOKOnly, GLang(userlogin.Area_Loca, "msgerror"))
            escbutton.PerformClick()
            Exit Function
        End If
        rs.Close()
        WinConn.Close()
        Check_IDcard = True
        Msg.Text = "ID" & GLang(userlogin.Area_Loca, "msgremove")
        Finally
            If rs IsNot Nothing Then rs.Close()
            WinConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' When Enter is pressed, checks the typed count: over the limit clears the field, zero or less
    ''' resets it to 0, and otherwise it commits the count. Example: with Limitqty 100, entering 150
    ''' is rejected, while 50 is accepted (and becomes -50 in F5 mode).
    ''' </summary>
    Private Sub vticket_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            ' The limit applies only while IDoK is 1, which is after Check_IDcard has found the
            ' user.
            If Val(vticket.Text) > Limitqty And IDoK = 1 Then
                Msg.Text = GLang(userlogin.Area_Loca, "msgticketlimit")
                MsgBox(GLang(userlogin.Area_Loca, "msgticketlimit") & ">" & Limitqty, vbOKOnly, GLang(userlogin.Area_Loca, "msgerror"))
                vticket.Text = ""
                vticket.Focus()
                CKID = 0
                Exit Sub
            ElseIf Val(vticket.Text) <= 0 Then
                vticket.Text = 0
                vticket.Focus()
                Exit Sub
            Else
                If Fun_Key = "F5" Then
                    ' A minus sign can never be typed because of the key filter below, so F5 makes
                    ' the count negative here.
                    vticket.Text = Val(vticket.Text) * -1
                End If
                PressSTOP = False
                f8button.Enabled = True
                ' Disabling fungroup also blocks F1 to F6 in csoeater_KeyDown until it is enabled
                ' again.
                fungroup.Enabled = False
                vticket.ReadOnly = True
                If VIP_ST = True Then
                    Pollreader.Enabled = True
                End If
                ' When an RF reader is configured, this toggles the poller: it stops polling if
                ' busy and otherwise starts it on the configured port.
                If RF_ST = True Then
                    ' Leaving here skips the CKID reset and the key filter at the end.
                    If _cardPolling Is Nothing Then
                        Exit Sub
                    ElseIf _cardPolling.isBusy Then
                        _cardPolling.StopPolling()
                    Else
                        _cardPolling.start(cbReader)
                    End If
                End If
                CKID = 0
            End If
        End If
        ' Only digits 0 to 9 and backspace (8) get through. Every other key, including Enter after
        ' it is handled above, is swallowed by replacing it with Chr(0).
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 _
            Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Blanks every card and ticket field and, when an LCD port is set, resets both display lines
    ''' to a count of 0.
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
                ' Padding with 20 spaces and keeping the rightmost 20 characters right-aligns the
                ' value: "0" becomes 19 spaces followed by "0".
                LcdData = "原來票數:" & Strings.Right(Space(20) & "0", 20)
                Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
                LcdData = "剩餘票數:" & Strings.Right(Space(20) & "0", 20)
                Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
            End If
        End If
    End Sub

    ''' <summary>
    ''' F9 and Esc always work. F1 to F6 click their buttons only while fungroup is enabled.
    ''' </summary>
    Private Sub csoeater_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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
            ' The F9 key clicks f8button.
            Case Keys.F9
                f8button.PerformClick()
            Case Keys.Escape
                escbutton.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Settings are read in order from the WinGift database, then PCOIN, then the local MDB, before
    ''' the serial ports and the display are opened.
    ''' </summary>
    Private Sub csoeater_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Str puts a leading space before positive numbers, so Trim is needed before the "00"
        ' padding. For example, 9:05:03 becomes "09:05:03".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        Cardkind = "T"
        AreaNO = userlogin.Area_Loca : PCOINStr = userlogin.PCOIN_Str : WinGiftStr = userlogin.WinGift_Str : FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str : ViPIDSTR = userlogin.VipID_STR : newViPIDSTR = userlogin.NewViPID_STR : newViPIDSTR2 = userlogin.NewViPID_STR2
        SmallURL = userlogin.URL_Small
        URL = userlogin.Branch_Url
        VIP_ST = False : RF_ST = False
        vticket.Text = 0 : PressSTOP = False : eaterno.Text = 0
        User1 = "" : Limitqty = 0
        RF_ST = False : VIP_ST = False
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("brano", userlogin.Branch_NO & "")
        rs = WinConnCom.ExecuteReader()
        ' Without a logstore row for the branch, Load stops here, so the system values, serial
        ' ports and LCD setup below are never set.
        If rs.Read = True Then
            ' Workmon and Tickmon keep only the year and month, for example "2023/07".
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Strings.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Strings.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLang(userlogin.Area_Loca, "msgerror"), vbOKOnly, "Error")
            Exit Sub
        End If
        rs.Close()
        SQL = "select * from system"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        If rs.Read = True Then
            Sname = rs("cname")
            Useday = rs("useday")
            Loseqty = rs("exticket")
        End If
        rs.Close()
        WinConn.Close()
        pConn = New Odbc.OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from system"
        pConnCom = New Odbc.OdbcCommand(SQL, pConn)
        rs = pConnCom.ExecuteReader()
        If rs.Read = True Then
            newticket = rs("newticket")
        End If
        rs.Close()
        pConn.Close()
        debticket = 0
        MDBConn = New OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader()
        If Mrs.Read = True Then
            LCD = Mrs("showlcd")
            cbReader = Trim(Mrs("rfport"))
            ' The port column holds the literal text "NULL" when no RF reader is attached. Any
            ' other value enables RF and initialises the reader.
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
            ' Four entries, one for each of the ports Eater1 to Eater4, where 0 means not
            ' configured.
            Eater_NO(0) = Mrs("ticka")
            Eater_NO(1) = Mrs("tickb")
            Eater_NO(2) = Mrs("tickc")
            Eater_NO(3) = Mrs("tickd")
        End If
        Mrs.Close()
        MDBConn.Close()
        Msg.Text = GLang(userlogin.Area_Loca, "msgf1f8")
        Fun_Key = "F1"
        SETPORT = 1
        ' Each port is opened at 9600 baud, 8 data bits, no parity and one stop bit. If opening
        ' fails, its entry is set to 0 so it no longer reads as configured.
        If Eater_NO(0) > 0 Then
            Eater1.PortName = "COM" & Trim(Str(Eater_NO(0)))
            Eater1.BaudRate = 9600
            Eater1.StopBits = Ports.StopBits.One
            Eater1.DataBits = 8
            Eater1.Parity = Ports.Parity.None
            Try
                Eater1.Open()
            Catch ex As Exception
                MsgBox(GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(0), vbOKOnly, ex.Message)
                Eater_NO(0) = 0
            End Try
        End If
        If Eater_NO(1) > 0 Then
            Eater2.PortName = "COM" & Trim(Str(Eater_NO(1)))
            Eater2.BaudRate = 9600
            Eater2.StopBits = Ports.StopBits.One
            Eater2.DataBits = 8
            Eater2.Parity = Ports.Parity.None
            Try
                Eater2.Open()
            Catch ex As Exception
                MsgBox(GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(1), vbOKOnly, ex.Message)
                Eater_NO(1) = 0
            End Try
        End If
        If Eater_NO(2) > 0 Then
            Eater3.PortName = "COM" & Trim(Str(Eater_NO(2)))
            Eater3.BaudRate = 9600
            Eater3.StopBits = Ports.StopBits.One
            Eater3.DataBits = 8
            Eater3.Parity = Ports.Parity.None
            Try
                Eater3.Open()
            Catch ex As Exception
                MsgBox(GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(2), vbOKOnly, ex.Message)
                Eater_NO(2) = 0
            End Try
        End If
        If Eater_NO(3) > 0 Then
            Eater4.PortName = "COM" & Trim(Str(Eater_NO(3)))
            Eater4.BaudRate = 9600
            Eater4.StopBits = Ports.StopBits.One
            Eater4.DataBits = 8
            Eater4.Parity = Ports.Parity.None
            Try
                Eater4.Open()
            Catch ex As Exception
                MsgBox(GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(3), vbOKOnly, ex.Message)
                Eater_NO(3) = 0
            End Try
        End If
        ' This replaces the showlcd value read from comports, so the display port comes from the
        ' login settings.
        LCD = userlogin.LCD_Port
        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Strings.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Strings.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If
        ' With language "C", the form title and each top-level label and button are converted to
        ' Simplified Chinese (locale 2052), and containers are passed to exChangSimpLe.
        If userlogin.Lang_X = "C" Then
            Dim i As Integer = 0
            Dim p As Object
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            ' The counter i moves in step with the For Each, so Controls.Item(i) is the same
            ' control as p.
            For Each p In Me.Controls
                If TypeOf Me.Controls.Item(i) Is Label OrElse TypeOf Me.Controls.Item(i) Is Button Then
                    Me.Controls.Item(i).Text = StrConv(Me.Controls.Item(i).Text, VbStrConv.SimplifiedChinese, 2052)
                End If
                If TypeOf Me.Controls.Item(i) Is GroupBox OrElse TypeOf Me.Controls.Item(i) Is Panel OrElse TypeOf Me.Controls.Item(i) Is MenuStrip Then
                    exChangSimpLe(Me.Controls.Item(i))
                End If
                i = i + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sends each character of LCD_Data to the shared LCD serial port as one or two raw bytes. Port
    ''' 0 means no display, and nothing is sent.
    ''' </summary>
    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim bSize As Byte
        Dim hexText As String
        Dim i As Integer
        If COM_Port = 0 Then Exit Sub
        On Error GoTo L2
        ' The port is opened on first use and stays open for later calls. The 100 ms write timeout
        ' stops a stalled display from blocking for long.
        If userlogin.LCD_COM.IsOpen = False Then
            userlogin.LCD_COM.Open()
        End If
        userlogin.LCD_COM.WriteTimeout = 100
        For i = 1 To Len(LCD_Data)
            ' The character code is turned into hex. Negative Short codes from double-byte
            ' characters give four hex digits, for example "FFFF" for -1.
            hexText = Hex(CShort(Asc(Mid(LCD_Data, i, 1))))
            If userlogin.Win7ok = False Then
            End If
            ' One digit is padded, so Chr(12) gives "0C". Two digits are sent as one byte, for
            ' example "A" gives "41". Four digits are sent as two bytes, high pair first.
            Select Case Len(hexText)
                Case 1
                    bDataOut(0) = HexDec(Mid("0" & hexText, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 2
                    bDataOut(0) = HexDec(Mid(hexText, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 4
                    bDataOut(0) = HexDec(Mid(hexText, 1, 2))
                    bDataOut(1) = HexDec(Mid(hexText, 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select
        Next
        Exit Sub
' Any failure while opening or writing shows the port number in a message and ends the call.
L2:
        MsgBox(GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port, vbOKOnly, "Open Error")
        ' With LCD set to 0, ClearDATA skips the display from now on.
        LCD = 0
    End Sub
End Class
