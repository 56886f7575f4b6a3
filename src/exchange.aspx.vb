' Issues exchange tickets: Button16_Click checks the working month, then prints a ticket. Printing
' raises sPrint_PrintPage, which builds the ticket number ResData from cbDayTime and the ticket
' count. The click handler then records that number in paperout and takes one PAPER unit off stock
' in tmat, so cbDayTime must be set before Print and ResData read only after it. Timer1 rejects
' typed paper numbers whose length differs from this 17-character format, and Button17 restarts
' card polling in ID mode.
Imports System.Data.Odbc
Imports System.Drawing.Printing

Partial Public Class exchange
    Inherits System.Windows.Forms.Form

	Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
		' Because of this guard, EXCOME is always True below, so the later negation of addtick
		' always runs.
		If EXCOME = False Then Exit Sub
		InsrtMSG.Visible = False
		Button4.Enabled = True
		Button9.Enabled = True
		ReadCardOnly = 1
		If RF_ST = True Then
			_cardPolling.StopPolling()
		End If
		If VIP_ST = True Then
			PressSTOP = True
		End If
		' Each part is zero-padded to two digits by prefixing "00" and keeping the right two
		' characters, so 7 becomes "07".
		LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
		LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)

		member_no.Text = ""
		card_no.Text = ""

		Dim dday, thisYear, thisMonth As String

		thisYear = Trim(Str(Year(Today)))
		thisMonth = Strings.Right("00" & Trim(Str(Month(Today))), 2)
		YY = Trim(Str(Year(Today)))
		MM = Strings.Right(("00" & Trim(Str(Month(Today)))), 2)
		dday = Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
		' Workmon must be exactly "YYYY/MM" for the current month; otherwise nothing is printed or
		' saved.
		If Not Workmon = thisYear + "/" + thisMonth Then
			MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
			Exit Sub
		End If
		addtick.Text = exticket.Text
		If EXCOME = True Then
			addtick.Text = -1 * Val(addtick.Text)
		End If

		On Error GoTo fullerr
		' Gives a 12-character yyMMddHHmmss stamp, which PrintPage turns into the ticket number.
		cbDayTime = Strings.Right(Trim(Str(Year(Today))), 2) + Strings.Right("00" & Trim(Str(Month(Today))), 2) + Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2) + Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) + Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) + Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
		sPrint.PrinterSettings.PrinterName = cbPrinter
		' Print runs sPrint_PrintPage synchronously, which sets ResData; the database writes below
		' depend on that value.
		sPrint.Print()
		WinConn = New OdbcConnection(WinGiftStr)
		WinConn.Open()

		' Each pass inserts the paperout row only when no row with this paper number exists, so
		' the number is stored at most once.
		For i = 1 To 6
			SQL = "select * from paperout where paperno=?"
			WinConnCom = New OdbcCommand(SQL, WinConn)
			WinConnCom.Parameters.AddWithValue("@paperno", ResData)
			rs = WinConnCom.ExecuteReader()

			If rs.Read = False Then
				SQL = "insert into paperout (paperno,user,ban,useday,cardkind,outdate) values (?,?,'CB',?,'T',?)"
				WinConnCom = New OdbcCommand(SQL, WinConn)
				WinConnCom.Parameters.AddWithValue("@paperno", ResData)
				WinConnCom.Parameters.AddWithValue("@user", Strings.Left(userlogin.User_Name, 5))
				WinConnCom.Parameters.AddWithValue("@useday", CStr(UseDay))
				WinConnCom.Parameters.AddWithValue("@outdate", LogDay)
				WinConnCom.ExecuteNonQuery()
			End If
			rs.Close()
		Next

		' Decrements stock and talking and increments beuse by one for this branch's PAPER item.
		SQL = "update tmat set stock=stock-'1',talking=talking-'1',beuse=beuse+'1' where logbrano=? and giftno='" + "PAPER" + "'"
		WinConnCom = New OdbcCommand(SQL, WinConn)
		WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
		WinConnCom.ExecuteNonQuery()

		WinConn.Close()
		DeGift()
		Exit Sub
fullerr:
		MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
		If pConn.State = ConnectionState.Open Then pConn.Close()
		If WinConn.State = ConnectionState.Open Then WinConn.Close()
	End Sub

	Private Sub sPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
		With e.Graphics
			Dim F1 As Font, Ftitle As Font, F22 As Font, F4 As Font, F5 As Font, F8 As Font, F14 As Font

			F1 = New Font("CODE 3of9", 25, FontStyle.Regular)
			F22 = New Font("新細明體", 9, FontStyle.Bold)
			Ftitle = New Font("新細明體", 10, FontStyle.Bold)
			F4 = New Font("新細明體", 12, FontStyle.Bold)
			F5 = New Font("新細明體", 15, FontStyle.Bold)
			F8 = New Font("新細明體", 20, FontStyle.Bold)
			F14 = New Font("新細明體", 22, FontStyle.Bold)

			Dim vUseDay As String
			vUseDay = ""
			' The expiry date is Today plus UseDay minus 1, so UseDay 1 means valid today only and
			' UseDay 3 means two days later; zero or less prints no expiry line.
			If UseDay > 0 Then
				If userlogin.Area_Loca = "V" Then
					vUseDay = "Phiếu có giá trị trong ngày " + Trim(Str(Year(DateAdd("d", UseDay - 1, Today)))) + "-" & Strings.Right("00" & Trim(Str(Month(DateAdd("d", UseDay - 1, Today)))), 2) + "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(DateAdd("d", UseDay - 1, Today)))), 2)
				Else
					vUseDay = "本券有效日期至 " + Trim(Str(Year(DateAdd("d", UseDay - 1, Today)))) + "-" & Strings.Right("00" & Trim(Str(Month(DateAdd("d", UseDay - 1, Today)))), 2) + "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(DateAdd("d", UseDay - 1, Today)))), 2) + " 止"
				End If

			End If
			' The count is padded to five digits, so a count of 12 gives "00012"; with the
			' 12-character stamp this makes the 17-character number Timer1 expects.
			ResData = cbDayTime + Strings.Right("00000" & Trim(Str(Val(exticket.Text))), 5)

			.DrawString(Sname, F14, Brushes.Black, 0, 0)
			' An Area_Loca of "V" selects Vietnamese text; any other value selects Chinese text
			' and adds the branch name.
			If userlogin.Area_Loca = "V" Then
				.DrawString(LogDay + " " + LogTime + "    Mã máy: " + Strings.Right("000", 2), Ftitle, Brushes.Black, 0, 35)
			Else
				.DrawString(LogDay + " " + LogTime + " 機號: " + Strings.Right("000", 2) + " " + userlogin.Branch_Name, Ftitle, Brushes.Black, 0, 35)
			End If
			' The asterisks are the start and stop characters that Code 39 needs for the barcode
			' to scan.
			.DrawString("*" + ResData + "*", F1, Brushes.Black, 0, 55)
			.DrawString(Space(25) + ResData, F22, Brushes.Black, 0, 95)
			If userlogin.Area_Loca = "V" Then
				.DrawString("Số phiếu:" + CStr(Val(exticket.Text)) + " phiếu", F5, Brushes.Black, 0, 110)
				.DrawString("Phiếu phải có chữ ký mới có hiệu lực", F22, Brushes.Black, 0, 140)
				.DrawString("Mang phiếu đến quầy để đổi quà", F22, Brushes.Black, 0, 155)
				.DrawString("Phiếu bị rách không có giá trị quy đổi.", F22, Brushes.Black, 0, 170)
				.DrawString(vUseDay, F22, Brushes.Black, 0, 185)
			Else
				.DrawString("張數:" + CStr(Val(exticket.Text)) + "張", F8, Brushes.Black, 0, 110)
				.DrawString("本券限當店當日有效", F5, Brushes.Black, 0, 140)
				.DrawString("請憑本券至櫃台兌換贈品，IC卡不得當贈品兌換", F22, Brushes.Black, 0, 165)
				.DrawString("本券限單次使用，無法找零，使用後立即失效。", F22, Brushes.Black, 0, 180)
				.DrawString("請妥善保管本券，本券遺失、毀損時，恕不補發。", F22, Brushes.Black, 0, 195)
				.DrawString("本券不得轉售或偽造，如經發現，依法處理。", F22, Brushes.Black, 0, 210)
				.DrawString(vUseDay, F22, Brushes.Black, 0, 225)
			End If
			' All seven fonts are disposed each page, because each print creates them again.
			F1.Dispose() : Ftitle.Dispose() : F22.Dispose() : F4.Dispose() : F5.Dispose() : F8.Dispose() : F14.Dispose()
		End With
	End Sub

    ''' <summary>
    ''' Empty handler; removing grid rows triggers nothing.
    ''' </summary>
    Private Sub Grid1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles Grid1.RowsRemoved

    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        InsrtMSG.Text = "請放上ID"
        InsrtMSG.Visible = True
        ' Mode 4 marks that the next card read is treated as an ID.
        ReadCardOnly = 4

        If _cardPolling Is Nothing Then
            Return
        End If

        ' A busy poller is stopped before being restarted, so that it begins again on cbReader in
        ' the new mode.
        If _cardPolling.isBusy Then
            _cardPolling.StopPolling()
            _cardPolling.start(cbReader)
        Else
            _cardPolling.start(cbReader)
        End If
    End Sub

	Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
		' This check applies only when KeyOk is False, and it rejects any entry not exactly 17
		' characters long.
		If KeyOk = False And Not Trim(paperno.Text) = "" Then
			If (Len(paperno.Text) <> 17) Then
				' The timer is paused while the dialog is open, so later ticks cannot stack more
				' dialogs.
				Timer1.Enabled = False
				MsgBox("請使用掃描槍", MsgBoxStyle.OkOnly, "Error")
				Timer1.Enabled = True
				paperno.Text = ""
			End If
		End If
	End Sub

    ''' <summary>
    ''' Empty handler; entering the group box triggers nothing.
    ''' </summary>
    Private Sub GroupBox5_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox5.Enter

    End Sub
End Class
