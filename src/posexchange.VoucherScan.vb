' Handles redeeming paper exchange vouchers by barcode on the exchange form, and undoing a
' redemption. On Enter, paperno_KeyPress checks a 17-character code, looks it up in paperout, and
' stamps it used. It adds its count to Paper_total and to Bpaperin or Tpaperin, and lists it at
' the top of Grid2. Unknown codes can optionally be recorded as self-service tickets in TEATER and
' paperout. Button10 reverses the selected grid row. Both handlers share WinConn, skip work while
' it is already open, and close it in Finally.
Imports System.Data.Odbc
Imports ALDERIX.vgift_lib
Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    '*******宣告裝置變數*************

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        If Grid2.Rows.Count > 0 Then
            ' A selected row with an empty code cell is ignored.
            If Grid2.Rows(Grid2.CurrentCell.RowIndex).Cells(0).Value = "" Then
                Exit Sub
            End If
            ' Only a closed shared connection is reused; if WinConn is still open the click does
            ' nothing.
            If WinConn.State = ConnectionState.Open Then
                Exit Sub
            End If
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            ' Clearing mark and intime makes the voucher redeemable again, because
            ' paperno_KeyPress only accepts rows whose mark is not "*".
            SQL = "update paperout set mark='',intime='' where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", Grid2.CurrentRow.Cells(0).Value)
            WinConnCom.ExecuteNonQuery()
            Finally
                WinConn.Close()
            End Try
            ' Column 2 holds the voucher count, so the running total and the B or T counter drop
            ' by the same amount that was added at scan time. Rows inserted by the self-service
            ' branch carry no Tag, so only Paper_total changes for them.
            Paper_total.Text = Val(Paper_total.Text) - Val(Grid2.CurrentRow.Cells(2).Value)
            If Grid2.CurrentRow.Tag = "B" Then
                Bpaperin = Bpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            ElseIf Grid2.CurrentRow.Tag = "T" Then
                Tpaperin = Tpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            End If
            Grid2.Rows.RemoveAt(Grid2.CurrentCell.RowIndex)
            ' The caption shows exticket minus Paper_total. For example, 10 and 7 give "差 3" in
            ' red. Red is kept while the difference is zero or more; black is used once it goes
            ' negative.
            GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                GroupBox6.ForeColor = Color.Black
            Else
                GroupBox6.ForeColor = Color.Red
            End If
        End If
        paperno.Focus()
    End Sub
    Private Sub KeyData_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyData.TextChanged
    End Sub

    Private Sub paperno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles paperno.KeyPress
        Dim Day As String, paper As Integer, time As String
        ' Builds zero-padded HH:mm:ss and yyyy-MM-dd strings from the clock, e.g. 9:05:03 becomes
        ' "09:05:03". These serve as both the expiry reference and the stored intime.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2) 'userLogDay
        If Asc(e.KeyChar) = 13 Then
            ' Any code that is not exactly 17 characters is silently cleared.
            If Len(paperno.Text) <> 17 Then
                paperno.Text = ""
                paperno.Focus()
                Exit Sub
            End If
            If WinConn.State = ConnectionState.Open Then
                paperno.Text = ""
                paperno.Focus()
                Exit Sub
            End If
            ' Characters 1–6 are read as yymmdd (with "20" prefixed), 7–12 as hhmmss, and 13–17 as
            ' the voucher count. A code ending in 00012 therefore contributes 12.
            Day = "20" & Mid(paperno.Text, 1, 2) & "-" & Mid(paperno.Text, 3, 2) & "-" & Mid(paperno.Text, 5, 2)
            time = Mid(paperno.Text, 7, 2) & ":" & Mid(paperno.Text, 9, 2) & ":" & Mid(paperno.Text, 11, 2)
            paper = Val(Mid(paperno.Text, 13, 5))
            ' The date and the time digits are both validated.
            If IsDate(Day) = False OrElse IsDate(Day & " " & time) = False Then
                MsgBox("條碼有誤", , "Error")
                paperno.Text = ""
                paperno.Focus()
                Exit Sub
            End If
            ' A UseDay of zero disables the expiry check.
            If UseDay <> 0 Then
                ' DateDiff by day counts calendar-day boundaries between issue time and now. With
                ' UseDay 30, a voucher issued 31 days ago is rejected, while 30 is still accepted.
                If DateDiff(DateInterval.Day, CDate(Day & " " & time), CDate(LogDay & " " & LogTime)) > UseDay Then
                    MsgBox("已過有效期", , "Error")
                    paperno.Text = ""
                    paperno.Focus()
                    Exit Sub
                End If
            End If
            ' KeyOk and Timer1 are reset here, so paperno_TextChanged re-arms the timer when the
            ' box is cleared.
            KeyOk = False
            Timer1.Enabled = False
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            SQL = "Select * from paperout where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
            rs = WinConnCom.ExecuteReader()

            If rs.Read() = True Then
                ' A mark of "*" means the voucher was already redeemed, and the message is shown
                ' instead of counting it twice.
                If rs.Item("mark") <> "*" Then
                    Paper_total.Text = Val(Paper_total.Text) + Val(paper)
                    ' cardkind "B" feeds Bpaperin; every other kind is counted as T.
                    If rs.Item("cardkind") = "B" Then
                        Bpaperin += Val(paper)
                    Else
                        Tpaperin += Val(paper)
                    End If
                    SQL = "update paperout set mark='*',intime=? where paperno=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                    WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
                    WinConnCom.ExecuteNonQuery()

                    ' New rows go to index 0 and become current, so Button10 removes the most
                    ' recent scan unless the user selects another row.
                    Grid2.Rows.Insert(0, paperno.Text, Day, paper)
                    If rs.Item("cardkind") = "B" Then Grid2.Rows(0).Tag = "B" Else Grid2.Rows(0).Tag = "T"
                    Grid2.CurrentCell = Grid2.Rows(0).Cells(0)

                    GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                    If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                        GroupBox6.ForeColor = Color.Black
                    Else
                        GroupBox6.ForeColor = Color.Red
                    End If
                Else
                    MsgBox(GLang(userlogin.Area_Loca, "msgpaperdone"), , GLang(userlogin.Area_Loca, "msgerror"))
                End If
            Else
                ' Unknown codes are only offered as self-service tickets when autoeaterok is 1;
                ' otherwise a lookup error message appears.
                If autoeaterok = 1 Then
                    Result = MsgBox("是否為自助存票券？", MsgBoxStyle.YesNo, "自助存票券")

                    If Result = MsgBoxResult.Yes Then

                        Paper_total.Text = Val(Paper_total.Text) + Val(paper)


                        ' A TEATER row for today and this branch is created if missing, so the
                        ' following increment always has a row to update.
                        SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & " ")
                        rs = WinConnCom.ExecuteReader()
                        If rs.Read() = False Then
                            SQL = "insert into TEATER (date,logbrano) values (?,?)"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("@date", LogDay)
                            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        rs.Close()
                        ' tickout and tpaperout both grow by the voucher count.
                        SQL = "update TEATER set tickout=tickout+?,tpaperout=tpaperout+? where date=? and logbrano=?"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@tickout", CStr(Val(paper)))
                        WinConnCom.Parameters.AddWithValue("@tpaperout", CStr(Val(paper)))
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()

                        ' The new paperout row is inserted already marked "*" with the current
                        ' time, so rescanning the same code reports it as done.
                        SQL = "insert into PAPEROUT (outdate,paperno,user,ban,useday,cardkind,mark,intime) values (?,?,?,?,?,?,'*',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@outdate", LogDay)
                        WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text & " ")
                        WinConnCom.Parameters.AddWithValue("@user", "AUTO-" & tTransfer(LocalUser))
                        WinConnCom.Parameters.AddWithValue("@ban", "F1")
                        WinConnCom.Parameters.AddWithValue("@useday", CStr(UseDay))
                        WinConnCom.Parameters.AddWithValue("@cardkind", "T")
                        WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                        WinConnCom.ExecuteNonQuery()

                        Grid2.Rows.Insert(0, paperno.Text, Day, paper)
                        Grid2.CurrentCell = Grid2.Rows(0).Cells(0)

                        GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                        If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                            GroupBox6.ForeColor = Color.Black
                        Else
                            GroupBox6.ForeColor = Color.Red
                        End If
                    End If
                Else

                    MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                End If
            End If
            ' Closes whichever reader rs currently holds.
            rs.Close()
            Finally
                WinConn.Close()
            End Try
            paperno.Text = ""
            paperno.Focus()

        Else
            ' Lowercase a–z keystrokes are uppercased by subtracting 32 from the character code.
            If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
    End Sub


    ''' <summary>
    ''' Timer1 runs while text changes with KeyOk False and stops once KeyOk is True.
    ''' </summary>
    Private Sub paperno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paperno.TextChanged
        If KeyOk = False Then
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the form and sets ReadCardOnly to 2 before waiting for a card.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ClearData()
        ReadCardOnly = 2
        InsrtMSG.Visible = True
        ' For VIP readers, the Pollreader timer is started and PressSTOP is cleared.
        If VIP_ST = True Then
            PressSTOP = False
            Pollreader.Enabled = True
        End If
        ' For RF readers the button toggles polling: it stops a busy poller, otherwise it starts
        ' one on cbReader, and does nothing if no poller exists.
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
    End Sub

End Class
