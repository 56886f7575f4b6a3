' Handles voucher redemption on the exchange form. A 17-character barcode typed into paperno and
' confirmed with Enter is checked for length, date and expiry, then looked up in the paperout
' table and marked redeemed. Its count is added to Paper_total and to the B or T running total,
' and the voucher is listed at the top of Grid2. Button10 reverses the selected row, and Button8
' starts card reading. Both database handlers share WinConn and do nothing while it is already
' open, then close it in Finally.
Imports System.Data.odbc
Imports System.Threading
Partial Public Class exchange
    Inherits System.Windows.Forms.Form

#Region "VIP Vars"
#End Region

    ''' <summary>
    ''' Undoes one scanned voucher by clearing its redeemed mark in the database, then taking its
    ''' count back out of the totals and the grid.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If Grid2.Rows.Count > 0 Then
            If Grid2.Rows(Grid2.CurrentCell.RowIndex).Cells(0).Value = "" Then Exit Sub
            If WinConn.State = ConnectionState.Open Then Exit Sub
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            ' Blanking mark lets the same barcode be redeemed again later, because the scan
            ' handler rejects only rows whose mark is "*".
            SQL = "update paperout set mark='',intime='' where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", Grid2.CurrentRow.Cells(0).Value)
            WinConnCom.ExecuteNonQuery()
            Finally
                WinConn.Close()
            End Try

            Paper_total.Text = Val(Paper_total.Text) - Val(Grid2.CurrentRow.Cells(2).Value)
            ' The row Tag set at scan time decides which running total gets the count back, so
            ' untagged rows change only Paper_total.
            If Grid2.CurrentRow.Tag = "B" Then
                Bpaperin = Bpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            ElseIf Grid2.CurrentRow.Tag = "T" Then
                Tpaperin = Tpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            End If
            Grid2.Rows.RemoveAt(Grid2.CurrentCell.RowIndex)
            ' The caption shows exticket minus Paper_total; for example 10 - 12 gives "差 -2".
            GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
            ' The caption stays red while the difference is zero or more and turns black once the
            ' scanned total exceeds exticket.
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then GroupBox6.ForeColor = Color.Black Else GroupBox6.ForeColor = Color.Red
        End If
        paperno.Focus()
    End Sub

    Private Sub KeyData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyData.TextChanged
    End Sub

    Private Sub paperno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles paperno.KeyPress
        ' Each part is zero-padded by prefixing "00" and keeping the last two characters, so hour
        ' 9 gives "009" and then "09".
        LogTime = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        LogDay = Microsoft.VisualBasic.Trim(Str(DateAndTime.Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(DateAndTime.Day(Today))), 2)
        ' Only the Enter key (13) triggers a lookup; other keys fall through to the upper-case
        ' conversion at the end.
        If Asc(e.KeyChar) = 13 Then
            If Len(paperno.Text) <> 17 Then paperno.Text = "" : paperno.Focus() : Exit Sub
            If WinConn.State = ConnectionState.Open Then paperno.Text = "" : paperno.Focus() : Exit Sub
            ' The barcode is read by position: characters 1-6 as yymmdd, 7-12 as hhmmss, 13-17 as
            ' the count. For example, "24031514302200005" gives 2024-03-15 and 5.
            Dim outdate As String = "20" & Mid(paperno.Text, 1, 2) & "-" & Mid(paperno.Text, 3, 2) & "-" & Mid(paperno.Text, 5, 2)
            Dim intime As String = Mid(paperno.Text, 7, 2) & ":" & Mid(paperno.Text, 9, 2) & ":" & Mid(paperno.Text, 11, 2)
            Dim paper As Integer = Val(Mid(paperno.Text, 13, 5))
            If Not IsDate(outdate) Then MsgBox("條碼有誤", , "Error") : paperno.Text = "" : paperno.Focus() : Exit Sub
            If UseDay <> 0 Then
                ' The issue day counts as day one. With UseDay 3, a voucher issued 3 days ago
                ' gives 3 + 1 = 4 > 3 and is refused. A UseDay of 0 skips this check.
                If DateAndTime.DateDiff(DateInterval.Day, CType(outdate & " " & LogTime, Date), CType(LogDay & " " & LogTime, Date)) + 1 > UseDay Then
                    MsgBox("已過有效期", , "Error")
                    paperno.Text = ""
                    paperno.Focus()
                    Exit Sub
                End If
            End If
            KeyOk = False
            Timer1.Enabled = False
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            SQL = "Select * from paperout where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
            rs = WinConnCom.ExecuteReader()
            If rs.Read Then
                ' A mark of "*" means the voucher was already redeemed, so it is reported and not
                ' counted twice.
                If rs("mark") <> "*" Then
                    Paper_total.Text = Val(Paper_total.Text) + Val(paper)
                    If rs("cardkind") = "B" Then
                        Bpaperin = Bpaperin + Val(paper)
                    Else
                        Tpaperin = Tpaperin + Val(paper)
                    End If
                    ' The row is stamped with the current day and time and marked "*", so a later
                    ' scan is rejected.
                    SQL = "update paperout set mark='*',intime=? where paperno=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                    WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
                    WinConnCom.ExecuteNonQuery()
                    Grid2.Rows.Insert(0, paperno.Text, outdate, paper)
                    ' Only a cardkind of "B" tags the row "B"; every other kind is tagged "T",
                    ' matching how the totals above were split.
                    If rs("cardkind") = "B" Then Grid2.Rows(0).Tag = "B" Else Grid2.Rows(0).Tag = "T"
                    Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
                    GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                    If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then GroupBox6.ForeColor = Color.Black Else GroupBox6.ForeColor = Color.Red
                Else
                    MsgBox(GLang(userlogin.Area_Loca, "msgpaperdone"), , GLang(userlogin.Area_Loca, "msgerror"))
                End If
            Else
                ' An unknown barcode can be registered as a self-service voucher only when
                ' autoeaterok is 1 and the operator confirms.
                If autoeaterok = 1 Then
                    Result = MsgBox("是否為自助存票券？", MsgBoxStyle.YesNo, "自助存票券")
                    If Result = MsgBoxResult.Yes Then
                        Paper_total.Text = Val(Paper_total.Text) + Val(paper)
                        ' A TEATER row for today and this branch must exist before the update
                        ' below can increment its counters.
                        SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & " ")
                        rs = WinConnCom.ExecuteReader()
                        If rs.Read = False Then
                            SQL = "insert into TEATER (date,logbrano) values (?,?)"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("@date", LogDay)
                            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        rs.Close()
                        ' The voucher count is added to both tickout and tpaperout for today's
                        ' branch row.
                        SQL = "update TEATER set tickout=tickout+'" & Val(paper) & "',tpaperout=tpaperout+'" & Val(paper) & "' where date=? and logbrano=?"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()
                        ' The inserted PAPEROUT row is already marked "*" with cardkind T and the
                        ' current UseDay, so it counts as issued and redeemed at once.
                        SQL = "insert into PAPEROUT (outdate,paperno,user,ban,useday,cardkind,mark,intime) values (?,?,?,'" & "F1" & "','" & UseDay & "','" & "T" & "','*',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@outdate", LogDay)
                        WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text & " ")
                        WinConnCom.Parameters.AddWithValue("@user", "AUTO-" & tTransfer(LocalUser))
                        WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                        WinConnCom.ExecuteNonQuery()
                        ' No Tag is set and Tpaperin is not incremented here, so undoing this row
                        ' through Button10 changes only Paper_total.
                        Grid2.Rows.Insert(0, paperno.Text, outdate, paper)
                        Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
                        GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                        If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then GroupBox6.ForeColor = Color.Black Else GroupBox6.ForeColor = Color.Red
                    End If
                Else
                    MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), , GLang(userlogin.Area_Loca, "msgerror"))
                End If
            End If
            rs.Close()
            Finally
                ' Closing in Finally resets the connection state, so the open-connection guards
                ' let the next scan or undo proceed even after an error.
                WinConn.Close()
            End Try
            paperno.Text = ""
            paperno.Focus()

        End If
        ' Lower-case letters a-z are shifted by 32 to upper case, for example 97 ('a') becomes 65
        ' ('A').
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
    End Sub

    Private Sub paperno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paperno.TextChanged
        ' Typing re-enables Timer1 unless KeyOk is set, while a completed Enter lookup clears
        ' KeyOk and stops the timer.
        If KeyOk = False Then Timer1.Enabled = True Else Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Resets the form, sets ReadCardOnly to 2 and shows the insert prompt, then starts whichever
    ''' reader is active.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Call ClearData()
        ReadCardOnly = 2
        InsrtMSG.Visible = True
        If VIP_ST Then
            PressSTOP = False
            Pollreader.Enabled = True
        End If
        If RF_ST Then
            If _cardPolling Is Nothing Then Exit Sub
            ' The same button toggles RF polling: it stops if polling is running, or starts it on
            ' the reader chosen in cbReader. Nothing happens when _cardPolling was never created.
            If _cardPolling.isBusy Then
                _cardPolling.StopPolling()
            Else
                _cardPolling.start(cbReader)
            End If
        End If
    End Sub
End Class
