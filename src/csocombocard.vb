' Card-merge form that drives an IC card reader over a serial port and an RF reader through a
' polling object, and loads its settings from the login session, an ODBC database and a local OLE
' DB file. The load handler reads these settings and sets RF_ST and VIP_ST, which decide whether
' the buttons and the Deactivate handler touch RF polling (_cardPolling) or IC polling (PressSTOP,
' Pollreader). Button5 and Button8 start a read and set ReadCardOnly to 2 or 1. Button2 and a
' confirmed Deactivate cancel the read and use ReadCardOnly to decide which of the two buttons is
' enabled again. icWRJLData runs one read/write exchange with the IC reader through ICreader_DATA
' and reports "NULL", "ERROR" or a reader reply.
Imports System.IO.Ports
Imports SrCardReader
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports QRCoder
Imports System.Runtime.InteropServices.Marshal
Imports System.Text.Encoding
Imports EZWEBAPI

Partial Public Class csocombocard
    Inherits System.Windows.Forms.Form

    Public Function icWRJLData(ByVal Reader_Port As SerialPort, ByVal model As String, ByVal CEject As Integer, ByVal outbyte As String) As String
        Dim rtnx As String
        Dim rtnStatus As String
        If ReaderReady = False Then
            icWRJLData = "NULL"
            Exit Function
        End If
        ' The "2,65" reply is read by character position: the third character is compared with "1"
        ' here, and the fourth is polled further down.
        rtnx = ICreader_DATA(Reader_Port, "2," & 65)
        If rtnx = "NULL" Then
            icWRJLData = rtnx
            Exit Function
        End If
        If rtnx = "ERROR" Then
            ' On an ERROR reply, one more command is sent and its reply is discarded, and the call
            ' returns "ERROR" whatever that reply was.
            rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
            icWRJLData = "ERROR"
            Exit Function
        End If
        ' A third character other than "1" is handled by model. J sends two commands and returns
        ' "NULL" quietly, while I, R, D and F show the "card ejected unexpectedly, reinsert"
        ' message and return "ERROR". Any other model continues.
        If (Mid(rtnx, 3, 1) <> "1") Then

            If model = "J" Then
                rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
                rtnx = "NULL"
                icWRJLData = rtnx
                Exit Function
            End If
            If model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                MsgBox("卡片意外退卡,請重插卡.", , "機器無卡")
                rtnx = "ERROR"
                icWRJLData = rtnx
                Exit Function
            End If

        End If
        rtnx = ICreader_DATA(Reader_Port, "2," & 65)
        ' Re-polls while the fourth character is "1", with no limit on retries. The reply read
        ' just before the loop is not checked for NULL or ERROR; "NULL" has "L" at position 4, so
        ' the loop is skipped.
        While Mid(rtnx, 4, 1) = "1"
            rtnx = ICreader_DATA(Reader_Port, "2," & 65)
            If rtnx = "NULL" Then
                icWRJLData = rtnx
                Exit Function
            End If
            If rtnx = "ERROR" Then
                icWRJLData = rtnx
                Exit Function
            End If
        End While
        Select Case model
            Case "I"
                rtnx = ICreader_DATA(Reader_Port, outbyte)
                If rtnx = "NULL" Then
                    icWRJLData = rtnx
                    Exit Function
                End If
                ' This recovery sequence returns early only if its final command also replies
                ' "ERROR". Otherwise rtnx is forced to "ERROR", so the status wait and the
                ' optional CEject sequence still run and the function ends by returning "ERROR".
                If rtnx = "ERROR" Then
                    icWRJLData = "ERROR"
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    rtnx = ICreader_DATA(Reader_Port, "2," & 74)
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If rtnx = "ERROR" Then
                        icWRJLData = rtnx
                        Exit Function
                    End If
                    rtnx = "ERROR"
                Else
                    icWRJLData = "OK"
                End If
            Case "R"
                rtnx = ICreader_DATA(Reader_Port, outbyte)
                If rtnx = "NULL" Then
                    icWRJLData = rtnx
                    Exit Function
                End If
                If rtnx = "ERROR" Then
                    icWRJLData = "ERROR"
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    rtnx = ICreader_DATA(Reader_Port, "2," & 74)
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If rtnx = "ERROR" Then
                        icWRJLData = rtnx
                        Exit Function
                    End If
                    rtnx = "ERROR"
                Else
                    icWRJLData = rtnx
                End If
            Case "D"
                rtnx = ICreader_DATA(Reader_Port, outbyte)
                If rtnx = "NULL" Then
                    icWRJLData = rtnx
                    Exit Function
                End If
                If rtnx = "ERROR" Then
                    icWRJLData = "ERROR"
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    rtnx = ICreader_DATA(Reader_Port, "2," & 74)
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If rtnx = "ERROR" Then
                        icWRJLData = rtnx
                        Exit Function
                    End If
                    rtnx = "ERROR"
                Else
                    icWRJLData = "OK"
                End If
            Case "F"
                rtnx = ICreader_DATA(Reader_Port, outbyte)
                If rtnx = "NULL" Then
                    icWRJLData = rtnx
                    Exit Function
                End If
                If rtnx = "ERROR" Then
                    icWRJLData = "ERROR"
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 79)
                    rtnx = ICreader_DATA(Reader_Port, "2," & 74)
                    rtnx = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", , "無法讀寫")
                    If rtnx = "ERROR" Then
                        icWRJLData = rtnx
                        Exit Function
                    End If
                    rtnx = "ERROR"
                Else
                    icWRJLData = rtnx
                End If
        End Select
        ' A separate variable, rtnStatus, keeps the outbyte reply in rtnx so that it survives this
        ' wait loop and the CEject sequence.
        rtnStatus = ICreader_DATA(Reader_Port, "2," & 65)
        While Mid(rtnStatus, 4, 1) = "1"
            rtnStatus = ICreader_DATA(Reader_Port, "2," & 65)
            If rtnStatus = "NULL" Then
                icWRJLData = rtnStatus
                Exit Function
            End If
            If rtnStatus = "ERROR" Then
                icWRJLData = rtnStatus
                Exit Function
            End If
        End While
        ' When CEject is 1, sends two four-part commands, then runs "2,74" followed by a status
        ' wait twice. A NULL or ERROR status reply ends the call with that value, and the outbyte
        ' reply is lost.
        If CEject = 1 Then
            rtnStatus = ICreader_DATA(Reader_Port, "4," & 69 & "," & 82 & "," & 70)
            rtnStatus = ICreader_DATA(Reader_Port, "4," & 69 & "," & 71 & "," & 70)
            rtnStatus = ICreader_DATA(Reader_Port, "2," & 74)
            rtnStatus = ICreader_DATA(Reader_Port, "2," & 65)
            If rtnStatus = "NULL" Then
                icWRJLData = rtnStatus
                Exit Function
            End If
            If rtnStatus = "ERROR" Then
                icWRJLData = rtnStatus
                Exit Function
            End If
            While Mid(rtnStatus, 4, 1) = "1"
                rtnStatus = ICreader_DATA(Reader_Port, "2," & 65)
                If rtnStatus = "NULL" Then
                    icWRJLData = rtnStatus
                    Exit Function
                End If
                If rtnStatus = "ERROR" Then
                    icWRJLData = rtnStatus
                    Exit Function
                End If
            End While
            rtnStatus = ICreader_DATA(Reader_Port, "2," & 74)
            rtnStatus = ICreader_DATA(Reader_Port, "2," & 65)
            If rtnStatus = "NULL" Then
                icWRJLData = rtnStatus
                Exit Function
            End If
            If rtnStatus = "ERROR" Then
                icWRJLData = rtnStatus
                Exit Function
            End If
            While Mid(rtnStatus, 4, 1) = "1"
                rtnStatus = ICreader_DATA(Reader_Port, "2," & 65)
                If rtnStatus = "NULL" Then
                    icWRJLData = rtnStatus
                    Exit Function
                End If
                If rtnStatus = "ERROR" Then
                    icWRJLData = rtnStatus
                    Exit Function
                End If
            End While
        End If
        ' Reached only when no status check exited early; returns the reply saved in rtnx.
        icWRJLData = rtnx
    End Function

    Private Sub combocard_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Does nothing unless a read is in progress, which is marked by InsrtMSG being visible.
        If InsrtMSG.Visible = False Then
            Exit Sub
        End If


        ' Style 260 is vbYesNo plus vbDefaultButton2, so pressing Enter answers No and the read
        ' keeps running.
        Result = MsgBox("作業已啟動是否先取消合併歸零 ?", 260, "取消作業")
        If Result = vbNo Then
            Exit Sub
        End If
        InsrtMSG.Visible = False
        If RF_ST = True Then _cardPolling.StopPolling()
        ' IC polling is not stopped here; PressSTOP is only raised so that the polling code can
        ' see it.
        If VIP_ST = True Then PressSTOP = True
        ' ReadCardOnly 2 means Button5 started the read, so Button5 is re-armed; any other value
        ' re-arms Button8.
        If ReadCardOnly = 2 Then
            Button5.Enabled = True
            Button8.Enabled = False
        Else
            Button5.Enabled = False
            Button8.Enabled = True
        End If
    End Sub


    '載入表單
    Private Sub csocombocard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Connection strings, URLs and IDs come from the login form, so that form must be loaded
        ' before this one.
        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        SmallURL = userlogin.URL_Small
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        HostURL = userlogin.Host_URL
        URL = userlogin.Branch_Url
        VIP_ST = False
        RF_ST = False
        Picpath = userlogin.PiC_Root

        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()

        SQL = "Select * from logstore where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        ' Reads the logstore row for the logged-in branch. If there is none, the handler stops
        ' before the comports table is read, so RF_ST and VIP_ST stay False and neither reader is
        ' set up.
        rs = WinConnCom.ExecuteReader()

        If rs.Read Then
            ' Formats a date as year, slash and two-digit month; month 3 becomes "03" because "00"
            ' & "3" is cut to its right two characters.
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLanguage.GLang(userlogin.Area_Loca, "msgerror"), , "Error")
            Exit Sub
        End If
        rs.Close()


        SQL = "Select * from system"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()

        ' An empty system table leaves Loseqty and UseDay unchanged.
        If rs.Read Then
            Loseqty = rs("exticket")
            UseDay = rs("useday")
        End If
        rs.Close()
        WinConn.Close()

        MDBConn = New OleDbConnection(MDBStr)

        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)

        Mrs = MDBCom.ExecuteReader
        ' Only the first comports row is used.
        If Mrs.Read Then

            LCD = Mrs("showlcd")

            cbReader = Trim(Mrs("rfport"))
            ' The text "NULL", in any case, means there is no RF reader; any other port name
            ' starts it through InitReader.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If

            IC_Port = Mrs("icreader")
            ' A nonzero icreader value turns on IC handling, and later handlers test VIP_ST for
            ' it.
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
        End If
        Mrs.Close()
        MDBConn.Close()


        ' For language code C, converts the captions to Simplified Chinese using locale 2052.
        ' Containers are passed to exChangSimpLe for their child controls.
        If userlogin.Lang_X = "C" Then
            Dim k As Integer = 0
            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, 2052)
            For Each c In Me.Controls

                ' The index k runs alongside the For Each, so Me.Controls(k) is the same control
                ' as c.
                If TypeOf Me.Controls(k) Is Label Then
                    Me.Controls(k).Text = StrConv(Me.Controls(k).Text, vbSimplifiedChinese, 2052)
                End If

                If TypeOf Me.Controls(k) Is Button Then
                    Me.Controls(k).Text = StrConv(Me.Controls(k).Text, vbSimplifiedChinese, 2052)
                End If

                If TypeOf Me.Controls(k) Is GroupBox Then
                    Call exChangSimpLe(Me.Controls(k))
                End If

                If TypeOf Me.Controls(k) Is Panel Then
                    Call exChangSimpLe(Me.Controls(k))
                End If

                If TypeOf Me.Controls(k) Is MenuStrip Then
                    Call exChangSimpLe(Me.Controls(k))
                End If

                k += 1
            Next
        End If

    End Sub

    '初始化 時間日期

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Cancels a read the same way the Deactivate handler does, but clears the entered data
        ' first and does not ask for confirmation.
        Call ClearDATA()
        InsrtMSG.Visible = False
        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then PressSTOP = True
        If ReadCardOnly = 2 Then
            Button5.Enabled = True
            Button8.Enabled = False
        Else
            Button5.Enabled = False
            Button8.Enabled = True
        End If
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Call ClearDATA()
        ' Builds LogTime as two-digit hours, minutes and seconds; 9:05:07 becomes "09:05:07".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today()))) + "-" + Strings.Right("00" & Trim(Str(Month(Today()))), 2) + "-" + Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today()))), 2)
        InsrtMSG.Visible = True
        ' ReadCardOnly 1 marks a read started from Button8, so the cancel handlers re-arm Button8
        ' afterwards.
        ReadCardOnly = 1
        If RF_ST = True Then _cardPolling.StopPolling()
        PressSTOP = True
        ' When _cardPolling is Nothing, this returns before IC polling is enabled, so PressSTOP
        ' stays True even when VIP_ST is set. Button5 enables IC polling before making this check.
        If _cardPolling Is Nothing Then
            Exit Sub
        Else
            ' A busy poller is stopped before it is started again, so only one polling run uses
            ' cbReader.
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()
                _cardPolling.start(cbReader)
            Else
                _cardPolling.start(cbReader)
            End If
            If VIP_ST = True Then
                PressSTOP = False
                Pollreader.Enabled = True
            End If
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ClearDATA()
        RF_only = False
        ' Resets the four total fields to 0 before the read; Button8 leaves them as they are.
        eticket.Text = 0
        ecredit.Text = 0
        epoint.Text = 0
        etotal.Text = 0
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        InsrtMSG.Visible = True
        ReadCardOnly = 2
        ' PressSTOP is raised first and cleared again only when an IC reader is configured, so IC
        ' polling runs only if VIP_ST is set.
        PressSTOP = True
        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then
            PressSTOP = False

            Pollreader.Enabled = True

        End If
        ' IC polling has already been enabled above, so a missing RF poller skips only the RF
        ' restart.
        If _cardPolling Is Nothing Then
            Exit Sub
        End If

        If _cardPolling.isBusy Then
            _cardPolling.StopPolling()
            _cardPolling.start(cbReader)
        Else
            _cardPolling.start(cbReader)
        End If



    End Sub
End Class
