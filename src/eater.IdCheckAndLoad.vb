' Loads this form's settings, checks an operator's ID card and sends text to a customer LCD.
' eater_Load copies connection strings from userlogin, reads the branch and system rows from the
' WinGift, PCOIN and MDB databases, opens up to four serial ports, then draws zero counts on the
' LCD. Check_IDcard reads a card, validates it against the branch and the userid table, sets IDoK,
' User1 and Limitqty, and unlocks machno or vticket depending on Fun_Key. vticket_KeyPress then
' enforces Limitqty while IDoK = 1, locks the function keys and restarts card polling, so it
' depends on Check_IDcard having run first.
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class eater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the read succeeds, both card fields match and the card's ID is found
    ''' in userid; every other path returns False and clicks escbutton.
    ''' </summary>
    Private Function Check_IDcard() As Boolean
        ' Polling is halted before the direct RF_Read below and is started again only from
        ' vticket_KeyPress when RF_ST is set.
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        ' The literal "ERROR" is the only read failure tested; any other string is treated as card
        ' data.
        ResData = RF_Read(ViPIDSTR, 5, 3)
        If ResData = "ERROR" Then
            connActive = False
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotid"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Check_IDcard = False
            escbutton.PerformClick()
            Exit Function
        End If

        ' The field that Pcoin_Data.SelData takes with (2,1) must be "D", and the trimmed field
        ' taken with (3,4) must equal the logged-in branch number; either mismatch rejects the
        ' card.
        If (Pcoin_Data.SelData("C", ResData, 2, 1) <> "D") Or (Trim(Pcoin_Data.SelData("C", ResData, 3, 4)) <> userlogin.Branch_NO) Then
            connActive = False
            ' Unlike the read-error path, this path re-enables Pollreader before cancelling.
            Pollreader.Enabled = True
            Msg.Text = "ID" + GLanguage.GLang(userlogin.Area_Loca, "msgreinsert")
            Check_IDcard = False
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgnotid"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            escbutton.PerformClick()
            Exit Function
        End If
        ' A new ODBC connection is opened for each check, and each path out of the lookup below
        ' closes both the reader and the connection.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "select * from userid where id=? order by id"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' The trimmed ID from card field (11,12) fills the single ? placeholder; ODBC binds
        ' parameters by position, so the "@id" name is only a label.
        WinConnCom.Parameters.AddWithValue("@id", Trim(Pcoin_Data.SelData("C", ResData, 11, 12)))
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' IDoK = 1 switches on the Limitqty check in vticket_KeyPress, and Limitqty comes from
            ' the matched row's bonus column.
            IDoK = 1
            User1 = rs("name")
            Limitqty = rs("bonus")
            ' F6 opens machine-number entry, F5 asks which card kind to use, and any other key
            ' opens ticket-quantity entry.
            Select Case Fun_Key
                Case "F6"
                    machno.ReadOnly = False
                    machno.Text = ""
                    machine.Text = ""
                    machno.Focus()
                Case "F5"
                    Msg.Text = "1. 彩票T卡   2. Bonus " & "B 卡    0.取消"
                    Dim XX As String
                    XX = InputBox("1. 彩票T卡   2. Bonus " & "B 卡    0.取消", "選擇 0,1.2")
                    ' The loop re-prompts until Val of the reply is 0, 1 or 2. A cancelled
                    ' InputBox returns "", and Val("") = 0 counts as cancel; "3" prompts again,
                    ' and "1x" gives Val = 1, choosing T.
                    Do While True
                        Select Case Val(XX)
                            Case 0
                                Exit Do
                            Case 1
                                ' T goes straight to ticket-quantity entry here.
                                Cardkind = "T"
                                vticket.ReadOnly = False
                                vticket.Text = ""
                                vticket.Focus()
                                Exit Do
                            Case 2
                                ' B only records the kind; its machine-number entry is opened by
                                ' the check after the loop.
                                Cardkind = "B"
                                Exit Do
                        End Select
                        XX = InputBox("1. 彩票T卡   2. Bonus " & "B 卡    0.取消", "選擇 0,1.2")
                    Loop
                    ' Cancel closes the reader and connection itself, and GoTo le then skips the
                    ' shared close and the True result, so the function returns False.
                    If Val(XX) = 0 Then
                        IDoK = 0
                        vticket.ReadOnly = True
                        vticket.Text = 0
                        rs.Close()
                        WinConn.Close()
                        Check_IDcard = False
                        escbutton.PerformClick()
                        GoTo le
                    End If
                    If Val(XX) = 2 Then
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
            ' ID not found: the same reset as cancel, plus an error message.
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

        ' Reached only when a row matched and no cancel occurred.
        rs.Close()
        WinConn.Close()
        Check_IDcard = True
        Msg.Text = "ID" + GLanguage.GLang(userlogin.Area_Loca, "msgremove")
le:
    End Function

    ''' <summary>
    ''' Enter (code 13) commits the quantity; other keys reach the digit filter at the end.
    ''' </summary>
    Private Sub vticket_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            ' The limit applies only after Check_IDcard found the ID. For example, with Limitqty
            ' 500, an entry of 600 is rejected and the field is cleared for retyping.
            If (Val(vticket.Text) > Limitqty) And (IDoK = 1) Then
                Msg.Text = GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit")
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit") & ">" & Limitqty, MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                vticket.Text = ""
                vticket.Focus()
                CKID = 0
                Exit Sub
            End If
            ' Zero, negative and empty entries (Val("") = 0) are reset to 0 and stay editable.
            If Val(vticket.Text) <= 0 Then
                vticket.Text = 0
                vticket.Focus()
                Exit Sub
            End If
            ' Under F5 the accepted quantity is stored negated, so 50 becomes -50; the limit test
            ' above already ran on the positive value.
            If Fun_Key = "F5" Then
                vticket.Text = Val(vticket.Text) * -1
            End If
            ' After a valid entry, F8 becomes usable, the F1–F6 group is disabled (eater_KeyDown
            ' checks fungroup.Enabled) and the field is locked.
            PressSTOP = False
            f8button.Enabled = True
            fungroup.Enabled = False
            vticket.ReadOnly = True
            If VIP_ST Then
                Pollreader.Enabled = True
            End If
            ' With an RF reader configured, polling toggles: it stops if busy, otherwise it starts
            ' on cbReader. A missing poller returns early, skipping CKID = 0 and the key filter.
            If RF_ST Then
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
        ' Only digits (codes 48–57) and backspace (8) keep their character; anything else,
        ' including an Enter that got this far, is replaced.
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Blanks every card and member display field and, when an LCD port is set, redraws both LCD
    ''' lines with zero counts.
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
                ' Chr(12) is sent first, then each line as ESC plus "qE" or "qF", the text and CR.
                ' Right(Space(20) & "0", 20) right-aligns the number in 20 characters: 19 spaces
                ' then "0".
                Send_Display(LCD, Chr(12))
                LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
                Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
                LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
                Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
            End If
        End If
    End Sub
    ''' <summary>
    ''' F1–F6 act only while fungroup is enabled, which vticket_KeyPress turns off after a valid
    ''' entry; F8 and Escape always act.
    ''' </summary>
    Private Sub eater_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If Not fungroup.Enabled Then
                    Exit Sub
                End If
                f1button.PerformClick()
            Case Keys.F2
                If Not fungroup.Enabled Then
                    Exit Sub
                End If
                f2button.PerformClick()
            Case Keys.F3
                If Not fungroup.Enabled Then
                    Exit Sub
                End If
                f3button.PerformClick()
            Case Keys.F4
                If Not fungroup.Enabled Then
                    Exit Sub
                End If
                f4button.PerformClick()
            Case Keys.F5
                If Not fungroup.Enabled Then
                    Exit Sub
                End If
                f5button.PerformClick()
            Case Keys.F6
                If Not fungroup.Enabled Then
                    Exit Sub
                End If
                f6button.PerformClick()
            Case Keys.F8
                f8button.PerformClick()
            Case Keys.Escape
                escbutton.PerformClick()
        End Select
    End Sub

    Private Sub eater_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub


    ''' <summary>
    ''' Order matters: connection strings are copied before any database is opened, and the comports
    ''' row must be read before the serial ports can be configured.
    ''' </summary>
    Private Sub eater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each part is padded to two digits: Str(9) gives " 9", Trim gives "9", "00" & "9" gives
        ' "009" and Right(…, 2) gives "09", so 9:05:07 becomes "09:05:07".
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        ' Date built the same way as yyyy-MM-dd.
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2)
        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2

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

        ' If the branch has no logstore row, Load shows an error and exits here, skipping the
        ' system tables, the ports and the LCD.
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Both are formatted as year/two-digit month, so month 3 becomes "03".
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" + GLanguage.GLang(userlogin.Area_Loca, "msgerror"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        rs.Close()


        ' Only the first row of each system table is used.
        SQL = "select * from system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            Sname = rs("cname")
            Useday = rs("useday")
            Loseqty = rs("exticket")
        End If
        rs.Close()
        WinConn.Close()

        pConn = New OdbcConnection(PCOINStr)
        pConn.Open()
        SQL = "select * from system"
        pConnCom = New OdbcCommand(SQL, pConn)
        rs = pConnCom.ExecuteReader
        If rs.Read Then
            ' newticket comes from the PCOIN database, not from WinGift.
            newticket = rs("newticket")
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
            ' This LCD value is replaced by userlogin.LCD_Port after the ports are opened.
            LCD = Mrs("showlcd")
            cbReader = Trim(Mrs("rfport"))
            ' An rfport of "NULL", in any letter case, means no RF reader; otherwise RF_ST is set
            ' and the reader is initialised on that port.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If
            IC_Port = Mrs("icreader")
            ' A nonzero icreader sets VIP_ST, which makes vticket_KeyPress re-enable Pollreader.
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
            cbPrinter = Trim(Mrs("tickprinter"))
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
            End If
            ' The four entries are serial port numbers, and 0 marks a port as not configured.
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
        ' Each port is opened at 9600 baud, 8 data bits, no parity and one stop bit as "COM" plus
        ' its number, so 3 gives "COM3". If opening fails, the entry is set to 0, the same as not
        ' configured.
        If Eater_NO(0) > 0 Then
            Eater1.PortName = "COM" & Trim(Str(Eater_NO(0)))
            Eater1.BaudRate = 9600
            Eater1.StopBits = IO.Ports.StopBits.One
            Eater1.DataBits = 8
            Eater1.Parity = IO.Ports.Parity.None
            Try
                Eater1.Open()
            Catch ex As Exception
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(0), MsgBoxStyle.OkOnly, ex.Message)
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
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(1), MsgBoxStyle.OkOnly, ex.Message)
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
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(2), MsgBoxStyle.OkOnly, ex.Message)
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
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & "ComPort: " & Eater_NO(3), MsgBoxStyle.OkOnly, ex.Message)
                Eater_NO(3) = 0
            End Try
        End If

        LCD = userlogin.LCD_Port

        If LCD > 0 Then
            Send_Display(LCD, Chr(12))
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If

        ' Converts the title and the top-level Label and Button text with locale 2052; GroupBox,
        ' Panel and MenuStrip children are handed to vgift_lib.exChangSimpLe. Y tracks the For
        ' Each position so Me.Controls(Y) is the current control.
        If userlogin.Lang_X = "C" Then
            Dim Y As Integer
            Y = 0
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)
            For Each XX As Object In Me.Controls
                If TypeOf Me.Controls(Y) Is Label Then
                    Me.Controls(Y).Text = StrConv(Me.Controls(Y).Text, VbStrConv.SimplifiedChinese, 2052)
                ElseIf TypeOf Me.Controls(Y) Is Button Then
                    Me.Controls(Y).Text = StrConv(Me.Controls(Y).Text, VbStrConv.SimplifiedChinese, 2052)
                ElseIf TypeOf Me.Controls(Y) Is GroupBox Then
                    vgift_lib.exChangSimpLe(Me.Controls(Y))
                ElseIf TypeOf Me.Controls(Y) Is Panel Then
                    vgift_lib.exChangSimpLe(Me.Controls(Y))
                ElseIf TypeOf Me.Controls(Y) Is MenuStrip Then
                    vgift_lib.exChangSimpLe(Me.Controls(Y))
                End If
                Y = Y + 1
            Next
        End If

    End Sub
    ''' <summary>
    ''' COM_Port only gates on 0 and appears in the error text; the bytes always go to
    ''' userlogin.LCD_COM, which is opened here if closed.
    ''' </summary>
    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim PCode, PCode2 As String
        Dim LCDLen As Integer
        Dim i As Integer
        If COM_Port = 0 Then
            Exit Sub
        End If
        ' Any failure in opening or writing, including the 100 ms write timeout, jumps to ER,
        ' which sets LCD to 0 so the LCD > 0 checks in callers stop sending.
        On Error GoTo ER

        If userlogin.LCD_COM.IsOpen Then
        Else
            userlogin.LCD_COM.Open()
        End If

        userlogin.LCD_COM.WriteTimeout = 100

        LCDLen = Len(LCD_Data)
        For i = 1 To LCDLen
            ' Each character's Asc code is sent as hex bytes. Chr(12) gives "C", which is padded
            ' to "0C" and sent as one byte; a double-byte character gives four hex digits and is
            ' sent as a high byte then a low byte. A three-digit code matches no case and sends
            ' nothing.
            PCode = Hex(CShort(Asc(Mid(LCD_Data, i, 1))))
            If userlogin.Win7ok <> True Then

            End If

            Select Case Len(PCode) - 1
                Case 0
                    PCode2 = "0" & PCode
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(PCode2, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 1
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(PCode, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 3
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(PCode, 1, 2))
                    bDataOut(1) = Pcoin_Data.HexDec(Mid(PCode, 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select
        Next
        Exit Sub
ER:
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port, MsgBoxStyle.OkOnly, "Open Error")
        LCD = 0
    End Sub

End Class
