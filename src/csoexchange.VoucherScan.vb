' Handles the voucher part of the exchange form: scanning paper voucher barcodes, undoing a scan
' and starting a card read. A scan checks the timestamp inside the barcode against the validity
' window. It then marks the voucher as used in paperout and adds its ticket count to Paper_total
' and to the B or T counter. Undoing reverses those steps for the selected Grid2 row. Both
' database paths open the shared WinConn for one operation, close it in Finally, and refuse to
' start while WinConn is still open.
Imports System.IO.File
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports EZWeb.BarCode
Imports EZWeb.BarCode.BarCodeConst
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports SrCardReader
Imports QRCoder

Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes a scan for the selected Grid2 row, reversing the database mark first and then the
    ''' on-screen totals.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If Grid2.Rows.Count > 0 Then
            ' Rows with an empty voucher number are ignored.
            If Grid2.Rows(Grid2.CurrentCell.RowIndex).Cells(0).Value = "" Then
                Exit Sub
            End If
            ' An open WinConn means another database operation is in progress, so the click is
            ' dropped rather than replacing the connection.
            If WinConn.State = ConnectionState.Open Then
                Exit Sub
            End If
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            Call WinConn.Open()
            Try
            ' Clearing mark and intime returns the voucher to the unused state, so scanning it
            ' again is accepted.
            SQL = "update paperout set mark='',intime='' where paperno=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", Convert.ToString(Grid2.CurrentRow.Cells(0).Value))
            WinConnCom.ExecuteNonQuery()
            Finally
            WinConn.Close()
            End Try
            ' Totals change only after the update succeeds; if ExecuteNonQuery throws, the
            ' exception leaves the handler after Finally and the grid and counters stay as they
            ' were.
            Paper_total.Text = Val(Paper_total.Text) - Val(Grid2.CurrentRow.Cells(2).Value)
            ' Rows with no Tag match neither branch, so only Paper_total is reduced for them.
            If Grid2.CurrentRow.Tag = "B" Then
                Bpaperin = Bpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            ElseIf Grid2.CurrentRow.Tag = "T" Then
                Tpaperin = Tpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            End If
            Grid2.Rows.RemoveAt(Grid2.CurrentCell.RowIndex)
            ' The caption shows how many tickets are still missing; for example, exticket 10 and
            ' Paper_total 7 give "差 3 張".
            GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"

            ' A negative difference means more tickets were scanned than needed, and the caption
            ' turns black; zero or a shortfall shows red.
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                GroupBox6.ForeColor = Color.Black
            Else
                GroupBox6.ForeColor = Color.Red
            End If

        End If
        paperno.Focus()
    End Sub

    Private Sub KeyData_TextChanged(sender As Object, e As EventArgs) Handles KeyData.TextChanged

    End Sub

    Private Sub paperno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles paperno.KeyPress
        ' LogTime and LogDay are rebuilt on every keypress as zero-padded HH:MM:SS and YYYY-MM-DD.
        ' They serve as the reference for the expiry check, the intime stamp and the
        ' TEATER/PAPEROUT date.
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Enter (code 13) submits the scanned code.
        If Asc(e.KeyChar) = 13 Then
            ' A voucher code must be exactly 17 characters; anything else is discarded without a
            ' message.
            If Len(paperno.Text) <> 17 Then
                paperno.Text = ""
                paperno.Focus()
            ElseIf WinConn.State = ConnectionState.Open Then
                paperno.Text = ""
                paperno.Focus()
            Else
                ' Characters 1–6 are YYMMDD, 7–12 are HHMMSS and 13–17 are the ticket count, so a
                ' code ending in "00012" carries 12 tickets. The year is prefixed with "20".
                Dim ticketDate As String = "20" & Mid(paperno.Text, 1, 2) & "-" & Mid(paperno.Text, 3, 2) & "-" & Mid(paperno.Text, 5, 2)
                Dim ticketTime As String = Mid(paperno.Text, 7, 2) & ":" & Mid(paperno.Text, 9, 2) & ":" & Mid(paperno.Text, 11, 2)
                Dim ticketCount As Int32 = Val(Mid(paperno.Text, 13, 5))
                ' Both the date alone and the date plus time must parse, so impossible values such
                ' as month 13 or hour 25 are rejected.
                If Not IsDate(ticketDate) OrElse Not IsDate(ticketDate & " " & ticketTime) Then
                    MsgBox("條碼有誤", vbOKOnly, "Error")
                    paperno.Text = ""
                    paperno.Focus()
                Else
                    ' A UseDay of 0 turns the expiry check off. Otherwise the voucher is refused
                    ' once more than UseDay days separate its issue time from now.
                    If UseDay <> 0 Then
                        If DateDiff(DateInterval.Day, CDate(ticketDate & " " & ticketTime), CDate(LogDay & " " & LogTime)) > UseDay Then
                            MsgBox("已過有效期", vbOKOnly, "Error")
                            paperno.Text = ""
                            paperno.Focus()
                            Exit Sub
                        End If
                    End If
                    WinConn = New Odbc.OdbcConnection(WinGiftStr)
                    Call WinConn.Open()
                    Try
                    SQL = "Select * from paperout where paperno=?"
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
                    rs = WinConnCom.ExecuteReader
                    If rs.Read Then
                        ' A mark of "*" means the voucher was already redeemed; any other value
                        ' lets it be redeemed once.
                        If rs("mark") <> "*" Then
                            Paper_total.Text = Val(Paper_total.Text) + Val(ticketCount)
                            ' Any cardkind other than "B" is counted as T.
                            If rs("cardkind") = "B" Then
                                Bpaperin = Bpaperin + Val(ticketCount)
                            Else
                                Tpaperin = Tpaperin + Val(ticketCount)
                            End If
                            ' The timestamp is written into the SQL text while the voucher number
                            ' goes in as a parameter. ODBC binds positional ? markers, so the
                            ' parameter name is not used for matching.
                            SQL = "update paperout set mark='*',intime='" & LogDay & " " & LogTime & "' where paperno=?"
                            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
                            WinConnCom.ExecuteNonQuery()

                            ' New rows go to the top with the voucher number, issue date and
                            ' count. The Tag records B or T so Button10 can reverse the right
                            ' counter.
                            Grid2.Rows.Insert(0, paperno.Text, ticketDate, ticketCount)
                            If rs("cardkind") = "B" Then
                                Grid2.Rows(0).Tag = "B"
                            Else
                                Grid2.Rows(0).Tag = "T"
                            End If
                            Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
                            GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                                GroupBox6.ForeColor = Color.Black
                            Else
                                GroupBox6.ForeColor = Color.Red
                            End If

                        Else
                            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpaperdone"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        End If
                    Else
                        ' When autoeaterok is 1, an unknown voucher can be accepted as a
                        ' self-service ticket after the operator confirms.
                        If autoeaterok = 1 Then
                            Result = MsgBox("是否為自助存票券？", vbYesNo, "自助存票券")
                            If Result = vbYes Then
                                Paper_total.Text = Val(Paper_total.Text) + Val(ticketCount)
                                ' Makes sure today's TEATER row for this branch exists before it
                                ' is incremented.
                                SQL = "select * from TEATER where date='" & LogDay & "' and logbrano=? order by logbrano,date"
                                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & " ")
                                rs = WinConnCom.ExecuteReader
                                If Not rs.Read Then
                                    SQL = "insert into TEATER (date,logbrano) values ('" & LogDay & "',?)"
                                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                                    WinConnCom.Parameters.AddWithValue("@logbrano", If(userlogin.Branch_NO, ""))
                                    WinConnCom.ExecuteNonQuery()
                                End If
                                rs.Close()
                                ' Both tickout and tpaperout grow by the ticket count on today's
                                ' row for this branch.
                                SQL = "update TEATER set tickout=tickout+'" & Val(ticketCount) & "',tpaperout=tpaperout+'" & Val(ticketCount) & "' where date='" & LogDay & "' and logbrano=?"
                                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                                WinConnCom.Parameters.AddWithValue("@logbrano", If(userlogin.Branch_NO, ""))
                                WinConnCom.ExecuteNonQuery()
                                ' The voucher is recorded as already used (mark '*', cardkind 'T',
                                ' user 'AUTO'), so scanning it a second time reaches the
                                ' already-redeemed message.
                                SQL = "insert into PAPEROUT (outdate,paperno,user,ban,useday,cardkind,mark,intime) values ('" & LogDay & "',?,'AUTO','F1','" & UseDay & "','T','*','" & LogDay & " " & LogTime & "')"
                                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                                WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text & " ")
                                WinConnCom.ExecuteNonQuery()

                                ' These rows get no Tag and Tpaperin is not increased, so undoing
                                ' one through Button10 changes only Paper_total.
                                Grid2.Rows.Insert(0, paperno.Text, ticketDate, ticketCount)
                                Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
                                GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                                If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                                    GroupBox6.ForeColor = Color.Black
                                Else
                                    GroupBox6.ForeColor = Color.Red
                                End If
                            End If
                        Else
                            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                        End If
                    End If
                    rs.Close()
                    Finally
                    WinConn.Close()
                    End Try
                    ' The input is cleared and refocused after every processed scan so the next
                    ' barcode can be read.
                    paperno.Text = ""
                    paperno.Focus()
                End If
            End If
        ElseIf Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            ' Lowercase ASCII letters are shifted down by 32 to uppercase as they are typed.
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    Private Sub paperno_MouseMove(sender As Object, e As MouseEventArgs) Handles paperno.MouseMove

    End Sub

    Private Sub paperno_TextChanged(sender As Object, e As EventArgs) Handles paperno.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Clears the form data, sets ReadCardOnly to 2 and shows the insert-card prompt before
    ''' starting a reader.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Call ClearData()
        ReadCardOnly = 2
        InsrtMSG.Visible = Boolean.TrueString
        ' When VIP_ST is set, PressSTOP is cleared and the Pollreader timer is enabled.
        If VIP_ST = Boolean.TrueString Then
            PressSTOP = Boolean.FalseString
            Pollreader.Enabled = Boolean.TrueString
        End If

        ' For the RF reader the button acts as a toggle: a busy poller is stopped and an idle one
        ' is started on the reader chosen in cbReader. If no poller exists, nothing happens.
        If RF_ST = Boolean.TrueString Then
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
