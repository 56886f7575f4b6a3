' Drives a serial IC card reader for the combocard form and sets up the form's card-reading
' session. icWRJLData sends comma-separated command strings through ICreader_DATA. It treats the
' replies "NULL" and "ERROR" as failures and checks single characters of other replies to decide
' whether to wait, recover or go on. The load handler fills shared fields (connection strings,
' RF_ST, VIP_ST, cbReader, IC_Port) from userlogin and the databases. Button5 then uses those
' flags to restart _cardPolling and enable the Pollreader timer, and the Deactivate handler uses
' the same flags and InsrtMSG visibility to cancel a running session, so Load must run first.
Partial Public Class combocard
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Returns "NULL" or "ERROR" on failure and otherwise the reply of the model step. The model
    ''' letter picks the path: J only matters when the card check fails, and I, R, D and F send
    ''' outbyte as a command. Any other letter skips the command step and returns the last query
    ''' reply. Commands are built by string concatenation, so "2," &amp; &amp;H41 becomes "2,65".
    ''' </summary>
    Function icWRJLData(Reader_Port As IO.Ports.SerialPort, model As String, CEject As Integer, outbyte As String) As String

        Dim Read_DATA As String
        Dim res_DATA As String


        ' While the reader is not marked ready, nothing is sent to the port.
        If ReaderReady = False Then
            icWRJLData = "NULL"
            Exit Function
        End If

        ' The reply is inspected by character position below. The third character must be "1" to
        ' continue, and the wait loops re-query for as long as the fourth character is "1".
        Read_DATA = ICreader_DATA(Reader_Port, "2," & &H41)

        If Read_DATA = "NULL" Then
            icWRJLData = Read_DATA
            Exit Function
        End If

        If Read_DATA = "ERROR" Then
            ' A failed first status query sends this command, and the function returns ERROR.
            Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H4F)
            icWRJLData = "ERROR"
            Exit Function
        End If

        ' A third character other than "1" ends the call for models J, I, R, D and F. For J, two
        ' commands are sent and NULL is returned with no message. For the other four, a message
        ' asks for the card to be reinserted and ERROR is returned. Any other model continues.
        If Mid(Read_DATA, 3, 1) <> "1" Then
            If model = "J" Then
                Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H46)
                Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H47 & "," & &H46)
                Read_DATA = "NULL"

                icWRJLData = Read_DATA
                Exit Function
            End If

            If model = "I" Or model = "R" Or model = "D" Or model = "F" Then
                MsgBox("卡片意外退卡,請重插卡.", MsgBoxStyle.OkOnly, "機器無卡")

                Read_DATA = "ERROR"
                icWRJLData = Read_DATA
                Exit Function
            End If

        End If

        ' Re-queries until the fourth character is no longer "1". There is no retry count or
        ' delay, so this repeats for as long as the reader keeps answering with "1" there.
        Read_DATA = ICreader_DATA(Reader_Port, "2," & &H41)

        Do While Mid(Read_DATA, 4, 1) = "1"

            Read_DATA = ICreader_DATA(Reader_Port, "2," & &H41)
            If Read_DATA = "NULL" Then
                icWRJLData = Read_DATA
                Exit Function
            End If

            If Read_DATA = "ERROR" Then
                icWRJLData = Read_DATA
                Exit Function
            End If
        Loop

        ' For any model other than I, R, D or F, Read_DATA still holds the last query reply, and
        ' that reply is what the final assignment returns.
        Select Case model
            Case "I"

                Read_DATA = ICreader_DATA(Reader_Port, outbyte)

                If Read_DATA = "NULL" Then
                    icWRJLData = Read_DATA

                    Exit Function
                End If


                ' On ERROR, three recovery commands are sent and a message asks for the reader to
                ' be cleaned. If the last command also answers ERROR, the call stops here.
                ' Otherwise Read_DATA is forced to ERROR, so the waits and optional eject below
                ' still run and ERROR is the final result.
                If Read_DATA = "ERROR" Then
                    icWRJLData = "ERROR"
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H4F)
                    Read_DATA = ICreader_DATA(Reader_Port, "2," & &H4A)
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H46)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")

                    If Read_DATA = "ERROR" Then
                        icWRJLData = Read_DATA
                        Exit Function
                    End If
                    Read_DATA = "ERROR"

                Else
                    icWRJLData = "OK"
                End If


            Case "R"

                Read_DATA = ICreader_DATA(Reader_Port, outbyte)

                If Read_DATA = "NULL" Then
                    icWRJLData = Read_DATA

                    Exit Function
                End If


                ' Same recovery sequence and outcome as case I.
                If Read_DATA = "ERROR" Then
                    icWRJLData = "ERROR"
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H4F)
                    Read_DATA = ICreader_DATA(Reader_Port, "2," & &H4A)
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H46)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")

                    If Read_DATA = "ERROR" Then
                        icWRJLData = Read_DATA
                        Exit Function
                    End If
                    Read_DATA = "ERROR"
                Else
                    ' R and F keep the reader's reply as the result, and the final assignment
                    ' returns it too.
                    icWRJLData = Read_DATA
                End If

            Case "D"

                Read_DATA = ICreader_DATA(Reader_Port, outbyte)

                If Read_DATA = "NULL" Then
                    icWRJLData = Read_DATA

                    Exit Function
                End If

                ' Same recovery sequence and outcome as case I.
                If Read_DATA = "ERROR" Then
                    icWRJLData = "ERROR"
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H4F)
                    Read_DATA = ICreader_DATA(Reader_Port, "2," & &H4A)
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H46)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")

                    If Read_DATA = "ERROR" Then
                        icWRJLData = Read_DATA
                        Exit Function
                    End If
                    Read_DATA = "ERROR"
                Else
                    icWRJLData = "OK"
                End If

            Case "F"

                Read_DATA = ICreader_DATA(Reader_Port, outbyte)

                If Read_DATA = "NULL" Then
                    icWRJLData = Read_DATA

                    Exit Function
                End If

                ' Same recovery sequence and outcome as case I.
                If Read_DATA = "ERROR" Then
                    icWRJLData = "ERROR"
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H4F)
                    Read_DATA = ICreader_DATA(Reader_Port, "2," & &H4A)
                    Read_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H46)
                    MsgBox("卡片讀寫錯誤請先清潔讀卡機.", MsgBoxStyle.OkOnly, "無法讀寫")

                    If Read_DATA = "ERROR" Then
                        icWRJLData = Read_DATA
                        Exit Function
                    End If
                    Read_DATA = "ERROR"
                Else
                    icWRJLData = Read_DATA
                End If

        End Select

        ' After the model command, waits again until the fourth character of the query reply is no
        ' longer "1". A NULL or ERROR during this wait becomes the result.
        res_DATA = ICreader_DATA(Reader_Port, "2," & &H41)

        Do While Mid(res_DATA, 4, 1) = "1"

            res_DATA = ICreader_DATA(Reader_Port, "2," & &H41)
            If res_DATA = "NULL" Then
                icWRJLData = res_DATA
                Exit Function
            End If

            If res_DATA = "ERROR" Then
                icWRJLData = res_DATA
                Exit Function
            End If
        Loop


        ' This sequence runs only when CEject is 1. Each later command is followed by a wait loop,
        ' and unlike the earlier waits, the first reply after each command is checked for NULL and
        ' ERROR before the loop starts.
        If CEject = 1 Then

            res_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H52 & "," & &H46)
            res_DATA = ICreader_DATA(Reader_Port, "4," & &H45 & "," & &H47 & "," & &H46)


            res_DATA = ICreader_DATA(Reader_Port, "2," & &H4A)

            res_DATA = ICreader_DATA(Reader_Port, "2," & &H41)
            If res_DATA = "NULL" Then
                icWRJLData = res_DATA
                Exit Function
            End If

            If res_DATA = "ERROR" Then
                icWRJLData = res_DATA
                Exit Function
            End If

            Do While Mid(res_DATA, 4, 1) = "1"

                res_DATA = ICreader_DATA(Reader_Port, "2," & &H41)
                If res_DATA = "NULL" Then
                    icWRJLData = res_DATA
                    Exit Function
                End If

                If res_DATA = "ERROR" Then
                    icWRJLData = res_DATA
                    Exit Function
                End If
            Loop

            ' A second command of this kind, again followed by its own checked wait.
            res_DATA = ICreader_DATA(Reader_Port, "2," & &H4A)

            res_DATA = ICreader_DATA(Reader_Port, "2," & &H41)
            If res_DATA = "NULL" Then
                icWRJLData = res_DATA
                Exit Function
            End If

            If res_DATA = "ERROR" Then
                icWRJLData = res_DATA
                Exit Function
            End If

            Do While Mid(res_DATA, 4, 1) = "1"

                res_DATA = ICreader_DATA(Reader_Port, "2," & &H41)
                If res_DATA = "NULL" Then
                    icWRJLData = res_DATA
                    Exit Function
                End If

                If res_DATA = "ERROR" Then
                    icWRJLData = res_DATA
                    Exit Function
                End If
            Loop

        End If

        ' The replies stored in res_DATA during the waits and eject are only checked for NULL and
        ' ERROR. The value returned is still the reply from the model step, or ERROR if it failed.
        icWRJLData = Read_DATA
    End Function


    ''' <summary>
    ''' Acts only while the insert-card message is shown, such as during a session started by
    ''' Button5. DefaultButton2 makes No the default, so pressing Enter keeps the session running.
    ''' </summary>
    Private Sub combocard_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate

        If InsrtMSG.Visible = False Then
            Exit Sub
        End If
        Result = MsgBox("作業已啟動是否先取消合併歸零 ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "取消作業")
        If Result = MsgBoxResult.No Then
            Exit Sub
        End If

        InsrtMSG.Visible = False
        ' Stops RF polling when Load enabled the RF reader, and sets PressSTOP when the IC reader
        ' path is enabled.
        If RF_ST = True Then
            _cardPolling.StopPolling()
        End If

        If VIP_ST = True Then
            PressSTOP = True
        End If
        ' Button5 sets ReadCardOnly to 2, so cancelling that session re-enables Button5 and
        ' disables Button8. Any other value does the opposite.
        If ReadCardOnly = 2 Then
            Button5.Enabled = True
            Button8.Enabled = False
        Else
            Button5.Enabled = False
            Button8.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' The fields copied here are shared with the rest of the class. RF_ST and VIP_ST start False
    ''' and are set only from the comports row.
    ''' </summary>
    Private Sub combocard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim x As Integer
        Dim c


        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str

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
        WinConnCom.Parameters.AddWithValue("brano", "" & userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Workmon and Tickmon are formatted as year, slash and two-digit month. Right("00" &
            ' "5", 2) gives "05" for month 5.
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("workmon")))), 2)
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs("tickmon")))), 2)
        Else
            ' With no logstore row for the branch, the handler returns early. The system, comports
            ' and language steps are skipped, and both reader flags stay False.
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLang(userlogin.Area_Loca, "msgerror"), MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        rs.Close()

        SQL = "Select * from system"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        ' If system has no row, Loseqty and UseDay keep their previous values.
        If rs.Read Then
            Loseqty = rs("exticket")
            UseDay = rs("useday")
        End If

        rs.Close()
        WinConn.Close()


        MDBConn = New OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()

        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then

            LCD = Mrs("showlcd")
            cbReader = Trim(Mrs("rfport"))
            ' An rfport value of NULL in any letter case leaves RF off. Any other value turns RF
            ' on and is passed to InitReader.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If

            IC_Port = Mrs("icreader")
            ' Any nonzero icreader value enables the IC reader path that Button5 starts.
            If IC_Port <> 0 Then VIP_ST = True

        End If
        Mrs.Close()
        MDBConn.Close()




        ' Only language C converts texts. The loop indexes Me.Controls by the counter x rather
        ' than by c. Top-level labels and buttons are converted here, while group boxes, panels
        ' and menu strips are handed to exChangSimpLe.
        If userlogin.Lang_X = "C" Then

            x = 0
            Me.Text = StrConv(Me.Text, VbStrConv.SimplifiedChinese, 2052)


            For Each c In Me.Controls
                If TypeOf (Me.Controls(x)) Is Label Then
                    Me.Controls(x).Text = StrConv(Me.Controls(x).Text, VbStrConv.SimplifiedChinese, 2052)
                End If

                If TypeOf (Me.Controls(x)) Is Button Then
                    Me.Controls(x).Text = StrConv(Me.Controls(x).Text, VbStrConv.SimplifiedChinese, 2052)
                End If


                If TypeOf (Me.Controls(x)) Is GroupBox Then
                    Call exChangSimpLe(Me.Controls(x))
                End If

                If TypeOf (Me.Controls(x)) Is Panel Then
                    Call exChangSimpLe(Me.Controls(x))
                End If

                If TypeOf (Me.Controls(x)) Is MenuStrip Then
                    Call exChangSimpLe(Me.Controls(x))
                End If

                x = x + 1
            Next
        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' Starts a session. It clears data, zeroes the four totals and stamps LogTime as hh:mm:ss and
    ''' LogDay as year-month-day, each part zero-padded with Right("00" &amp; n, 2).
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Call ClearDATA()


        RF_only = False
        eticket.Text = 0
        ecredit.Text = 0
        epoint.Text = 0
        etotal.Text = 0

        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        InsrtMSG.Visible = True                  '將讀卡的指示訊息打開
        ReadCardOnly = 2

        ' Polling is stopped when RF is on, and PressSTOP is set. Then _cardPolling is restarted
        ' on cbReader whenever the object exists, stopping it first if it is still busy.
        If RF_ST = True Then
            _cardPolling.StopPolling()
        End If


        PressSTOP = True

        ' With no polling object only the IC poll timer below is started.
        If _cardPolling Is Nothing Then
        Else
            If _cardPolling.isBusy Then
                Call _cardPolling.StopPolling()
                Call _cardPolling.start(cbReader)
            Else
                Call _cardPolling.start(cbReader)
            End If
        End If

        ' PressSTOP is cleared, and the Pollreader timer started, only when the IC reader is
        ' configured. With VIP_ST False, PressSTOP stays True.
        If VIP_ST = True Then
            PressSTOP = False
            Pollreader.Enabled = True
        End If

    End Sub


End Class
