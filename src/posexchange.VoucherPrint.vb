' Prints a paper voucher for an exchanged ticket count and records it in the gift database.
' Button16_Click checks the exchange state and working month and stamps the time into shared
' fields. It then prints, and sPrint_PrintPage turns that timestamp and the count into the
' 17-character ResData code and draws it as a barcode with localized text. After printing, the
' handler stores ResData in paperout, takes one PAPER item off the branch stock and calls DeGift.
' Button17 restarts card polling in mode 4, and Timer1 clears paperno input whose length is not
' 17.
Imports System.Math
Imports System.data.Odbc
Imports EZWeb
Imports QRCoder
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        ' Nothing runs unless EXCOME is set, so the later EXCOME test on addtick always negates
        ' here.
        If EXCOME = False Then Exit Sub
        InsrtMSG.Visible = False
        Button4.Enabled = True
        Button9.Enabled = True
        ' Mode 1 for the card reader; any running RF polling is stopped or a VIP stop is flagged
        ' so no card read competes with printing.
        ReadCardOnly = 1
        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then PressSTOP = True

        ' Each part is zero-padded with Right("00" & n, 2), so hour 9 gives "09" and LogTime reads
        ' HH:mm:ss.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay))), 2) & ":" & _
           Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay))), 2) _
           & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(TimeOfDay))), 2)

        ' LogDay is yyyy-MM-dd; it is printed on the voucher header and stored as outdate.
        LogDay = Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Today))) & "-" & _
           Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Today))), 2) & "-" _
           & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        member_no.Text = "" : card_no.Text = ""
        Dim thisYear, thisMonth, thisDay As String
        thisYear = Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Today)))
        thisMonth = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Today))), 2)
        YY = Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Today))), 2)
        thisDay = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

        ' Workmon must equal the current four-digit year, a slash and the two-digit month;
        ' otherwise an error is shown and nothing is printed or saved.
        If Workmon <> thisYear & "/" & thisMonth Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        addtick.Text = exticket.Text
        ' addtick shows the ticket count as a negative, so exticket "30" becomes -30.
        If EXCOME = True Then addtick.Text = -1 * Val(addtick.Text)
        ' Errors raised before this line are not trapped; from here on any failure in printing or
        ' the database jumps to ErrTrap.
        On Error GoTo ErrTrap
        ' cbDayTime is 12 digits, yyMMddHHmmss, and must be set before Print because PrintPage
        ' builds ResData from it.
        cbDayTime = Microsoft.VisualBasic.Right(Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Today))), 2) & _
        Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Today))), 2) & _
        Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) & _
        Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Hour(TimeOfDay))), 2) & _
        Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Minute(TimeOfDay))), 2) & _
        Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Second(TimeOfDay))), 2)
        sPrint.PrinterSettings.PrinterName = cbPrinter
        ' Print raises PrintPage, which sets ResData; the inserts below depend on that value, so
        ' they must come after this call.
        sPrint.Print()

        WinConn = New OdbcConnection(WinGiftStr)

        WinConn.Open()

        ' Each pass looks up ResData and inserts only when absent, so the first pass adds the row
        ' and later passes find it.
        For k = 1 To 6
            SQL = "select * from paperout where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            ' ODBC binds ? placeholders by position, so the order of AddWithValue calls must match
            ' the SQL, whatever the parameter names.
            WinConnCom.Parameters.AddWithValue("@paperno", ResData)
            rs = WinConnCom.ExecuteReader
            If Not rs.Read Then
                SQL = "insert into paperout (paperno,user,ban,useday,cardkind,outdate) values (?,?,'CB',?,'T',?)"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@paperno", ResData)
                ' Only the first five characters of the user name are stored.
                WinConnCom.Parameters.AddWithValue("@user", Microsoft.VisualBasic.Left(userlogin.User_Name, 5))
                WinConnCom.Parameters.AddWithValue("@useday", CStr(UseDay))
                WinConnCom.Parameters.AddWithValue("@outdate", LogDay)
                WinConnCom.ExecuteNonQuery()
            End If
            rs.Close()
        Next
        'add mat
        SQL = "update tmat set stock=stock-'1',talking=talking-'1',beuse=beuse+'1' where logbrano=? and giftno='PAPER'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        ' Updates only the PAPER row of the logged-in branch: stock and the talking column each
        ' drop by one, and beuse rises by one.
        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
        WinConnCom.ExecuteNonQuery()
        WinConn.Close()
        ' DeGift runs only when printing and both database steps succeed.
        DeGift()
        Exit Sub

ErrTrap:
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        ' Either connection left open by the failure is closed so the next attempt can reopen it.
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()

    End Sub
    Private Sub sPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
        Dim vUseDay As String
        Dim Font_bar As New Font("CODE 3of9", 25, FontStyle.Regular)
        Dim Fontcn9 As New Font("新細明體", 9, FontStyle.Bold)
        Dim Fontcn10 As New Font("新細明體", 10, FontStyle.Bold)
        Dim Fontcn12 As New Font("新細明體", 12, FontStyle.Bold)
        Dim Fontcn15 As New Font("新細明體", 15, FontStyle.Bold)
        Dim Fontcn20 As New Font("新細明體", 20, FontStyle.Bold)
        Dim Fontcn22 As New Font("新細明體", 22, FontStyle.Bold)

        If userlogin.Area_Loca = "V" Then
            ' The expiry date is today plus UseDay days in yyyy-MM-dd, so UseDay 3 gives the date
            ' three days ahead; it is printed only when UseDay is above zero.
            vUseDay = "Phiếu có giá trị trong ngày " & Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Microsoft.VisualBasic.DateAndTime.DateAdd("d", UseDay, Today)))) & "-" & _
                  Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Microsoft.VisualBasic.DateAndTime.DateAdd("d", UseDay, Today)))), 2) & "-" _
                  & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Microsoft.VisualBasic.DateAndTime.DateAdd("d", UseDay, Today)))), 2)
        Else
            vUseDay = "本券有效日期至 " & Trim(Str(Microsoft.VisualBasic.DateAndTime.Year(Microsoft.VisualBasic.DateAndTime.DateAdd("d", UseDay, Today)))) & "-" & _
                  Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Month(Microsoft.VisualBasic.DateAndTime.DateAdd("d", UseDay, Today)))), 2) & "-" _
                  & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Microsoft.VisualBasic.DateAndTime.DateAdd("d", UseDay, Today)))), 2) & " 止"
        End If

        ' The count is padded or cut to its last five digits, so count 7 gives cbDayTime &
        ' "00007", 17 characters, the length Timer1 expects.
        ResData = cbDayTime & Microsoft.VisualBasic.Right("00000" & Trim(Str(Val(exticket.Text))), 5)
        With e.Graphics
            .DrawString(Sname, Fontcn22, Brushes.Black, 0, 0)

            If userlogin.Area_Loca = "V" Then
                ' Right("000", 2) is always "00", so the machine number printed is fixed.
                .DrawString(LogDay & " " & LogTime & "    Mã máy: " & Microsoft.VisualBasic.Right("000", 2), Fontcn10, Brushes.Black, 0, 35)
            Else
                .DrawString(LogDay & " " & LogTime & " 機號: " & Microsoft.VisualBasic.Right("000", 2) & " " & userlogin.Branch_Name, Fontcn10, Brushes.Black, 0, 35)
            End If
            ' The asterisks are the Code 39 start and stop characters the barcode font needs for
            ' the code to scan.
            .DrawString("*" & ResData & "*", Font_bar, Brushes.Black, 0, 55)
            ' A readable copy of the code is printed under the barcode, pushed right by 25 spaces.
            .DrawString(Microsoft.VisualBasic.Space(25) & ResData, Fontcn9, Brushes.Black, 0, 95)

            If userlogin.Area_Loca = "V" Then
                .DrawString("Số phiếu:" & Val(exticket.Text) & " phiếu", Fontcn15, Brushes.Black, 0, 110)
                .DrawString("Phiếu phải có chữ ký mới có hiệu lực", Fontcn9, Brushes.Black, 0, 140)
                .DrawString("Mang phiếu đến quầy để đổi quà", Fontcn9, Brushes.Black, 0, 155)
                .DrawString("Phiếu bị rách không có giá trị quy đổi.", Fontcn9, Brushes.Black, 0, 170)
                If UseDay > 0 Then .DrawString(vUseDay, Fontcn9, Brushes.Black, 0, 185)
            Else
                ' The non-V layout uses larger text and more lines, so its expiry line sits lower
                ' than in the V layout.
                .DrawString("張數:" & Val(exticket.Text) & "張", Fontcn20, Brushes.Black, 0, 110)
                .DrawString("本券限當店當日有效", Fontcn15, Brushes.Black, 0, 140)
                .DrawString("請憑本券至櫃台兌換贈品，IC卡不得當贈品兌換", Fontcn9, Brushes.Black, 0, 165)
                .DrawString("本券限單次使用，無法找零，使用後立即失效。", Fontcn9, Brushes.Black, 0, 180)
                .DrawString("請妥善保管本券，本券遺失、毀損時，恕不補發。", Fontcn9, Brushes.Black, 0, 195)
                .DrawString("本券不得轉售或偽造，如經發現，依法處理。", Fontcn9, Brushes.Black, 0, 210)
                If UseDay > 0 Then .DrawString(vUseDay, Fontcn9, Brushes.Black, 0, 225)
            End If

        End With
        ' The fonts are created per page and released here so each printed voucher does not leak
        ' GDI handles.
        Font_bar.Dispose() : Fontcn9.Dispose() : Fontcn10.Dispose() : Fontcn12.Dispose()
        Fontcn15.Dispose() : Fontcn20.Dispose() : Fontcn22.Dispose()
    End Sub
    Private Sub Grid1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles Grid1.RowsRemoved

    End Sub
    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        InsrtMSG.Text = "請放上ID"
        InsrtMSG.Visible = True
        ' Mode 4 with the prompt visible; if polling is busy it is stopped before restarting on
        ' cbReader so only one polling run is active.
        ReadCardOnly = 4
        If _cardPolling Is Nothing Then
            Exit Sub
        End If
        If _cardPolling.isBusy Then
            _cardPolling.StopPolling()
            _cardPolling.start(cbReader)
        Else
            _cardPolling.start(cbReader)

        End If

        Exit Sub
    End Sub
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' When KeyOk is false, any non-empty paperno whose length is not 17 is rejected and
        ' cleared.
        If KeyOk = False And Trim(paperno.Text) <> "" Then
            If Len(paperno.Text) <> 17 Then
                ' The timer is paused while the modal box is open so further ticks cannot stack
                ' more message boxes.
                Timer1.Enabled = False
                MsgBox("請使用掃描槍", , "Error")
                Timer1.Enabled = True
                paperno.Text = ""
            End If
            Exit Sub
        End If

    End Sub
    Private Sub GroupBox5_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox5.Enter

    End Sub

    Private Sub kindno_TextChanged(sender As System.Object, e As System.EventArgs) Handles kindno.TextChanged

    End Sub

    Private Sub InsrtMSG_Click(sender As System.Object, e As System.EventArgs) Handles InsrtMSG.Click

    End Sub
End Class
