' Redeems paper vouchers at the exchange counter. Pressing Enter on a 17-character barcode checks
' its embedded issue time and age, marks the matching paperout row as used, adds its count to
' Paper_total and lists it in Grid2, and Button10 undoes this for the selected row. Every database
' step opens WinConn, does its work and closes it in Finally, and the handlers bail out while
' WinConn is still open. Row Tags "B" and "T" keep Bpaperin and Tpaperin in step with the grid.
' Button8 starts card reading.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Data
Imports System.IO.Ports
Imports SrCardReader.JhSoft.SmartReader
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports QRCoder

Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reverses a redemption by clearing mark and intime so the ticket can be scanned again, then
    ''' subtracts the row's count from Paper_total and, by row Tag, from Bpaperin or Tpaperin; a row
    ''' with no Tag changes only Paper_total.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        '刪除
        If Grid2.Rows.Count > 0 Then
            If Grid2.Rows(Grid2.CurrentCell.RowIndex).Cells(0).Value = "" Then Exit Sub
            ' An open connection means another database step is still running, so nothing is done.
            If WinConn.State = ConnectionState.Open Then Exit Sub
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            SQL = "update paperout set mark='',intime='' where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", CStr(Grid2.CurrentRow.Cells(0).Value))
            WinConnCom.ExecuteNonQuery()
            Finally
                ' If the update throws, the connection still closes, and the totals and grid below
                ' are left as they were.
                WinConn.Close()
            End Try
            Paper_total.Text = Val(Paper_total.Text) - Val(Grid2.CurrentRow.Cells(2).Value)
            If Grid2.CurrentRow.Tag = "B" Then
                Bpaperin = Bpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            ElseIf Grid2.CurrentRow.Tag = "T" Then
                Tpaperin = Tpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            End If
            Grid2.Rows.RemoveAt(Grid2.CurrentCell.RowIndex)
            ' Caption shows exticket minus Paper_total, e.g. 10 and 7 give "差 3 張".
            GroupBox6.Text = "兌換券兌換(差 " + CStr(Val(exticket.Text) - Val(Paper_total.Text)) + " 張)"
            ' Red while the difference is zero or more, black once the scanned total exceeds
            ' exticket.
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then GroupBox6.ForeColor = Color.Black Else GroupBox6.ForeColor = Color.Red
        End If
        paperno.Focus()
    End Sub

    Private Sub KeyData_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyData.TextChanged
        '票號
    End Sub

    Private Sub paperno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles paperno.KeyPress
        Dim yymmdd As String
        Dim hhmmss As String
        Dim number As Integer
        ' Str puts a leading space before positive numbers, Trim drops it, and "00" plus
        ' Right(...,2) pads, e.g. hour 9 gives "009" and then "09".
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        ' Only Enter (13) processes the scan; other keys fall through to uppercasing.
        If Asc(e.KeyChar) = 13 Then
            ' The barcode is yyMMdd (6) + HHmmss (6) + count (5) = 17 characters.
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
            ' E.g. "24031510304500020" gives "2024-03-15", "10:30:45" and count 20.
            yymmdd = "20" & Mid(paperno.Text, 1, 2) & "-" & Mid(paperno.Text, 3, 2) & "-" & Mid(paperno.Text, 5, 2)
            hhmmss = Mid(paperno.Text, 7, 2) & ":" & Mid(paperno.Text, 9, 2) & ":" & Mid(paperno.Text, 11, 2)
            number = Val(Mid(paperno.Text, 13, 5))

            ' Rejects digits that do not form a real date or time, such as month 13.
            If Not IsDate(yymmdd) OrElse Not IsDate(yymmdd & " " & hhmmss) Then
                MsgBox("條碼有誤", vbOKOnly, "Error")
                paperno.Text = ""
                paperno.Focus()
                Exit Sub
            End If
            ' UseDay of 0 turns the expiry check off.
            If UseDay <> 0 Then
                ' The ticket is refused when the day difference from its issue time to now is
                ' greater than UseDay.
                If Round(DateDiff(DateInterval.Day, CDate(yymmdd & " " & hhmmss), CDate(LogDay & " " & LogTime))) > UseDay Then
                    MsgBox("已過有效期", vbOKOnly, "Error")
                    paperno.Text = ""
                    paperno.Focus()
                    Exit Sub
                End If
            End If
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            Try
            SQL = "Select * from paperout where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
            rs = WinConnCom.ExecuteReader
            If rs.Read Then
                '確定是否是第一次
                If rs.Item("mark") <> "*" Then
                    Paper_total.Text = Val(Paper_total.Text) + Val(number)
                    ' cardkind "B" feeds Bpaperin; any other value feeds Tpaperin, matching the
                    ' Tag set below.
                    If rs.Item("cardkind") = "B" Then
                        Bpaperin = Bpaperin + Val(number)
                    Else
                        Tpaperin = Tpaperin + Val(number)
                    End If
                    ' Setting mark to '*' makes a later scan of this number hit the
                    ' already-redeemed message; Button10 clears it again.
                    SQL = "update paperout set mark='*',intime=? where paperno=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                    WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
                    WinConnCom.ExecuteNonQuery()
                    ' The newest scan goes to the top and becomes current, so Button10 acts on it
                    ' by default.
                    Grid2.Rows.Insert(0, New Object() {paperno.Text, yymmdd, number})
                    If rs.Item("cardkind") = "B" Then Grid2.Rows(0).Tag = "B" Else Grid2.Rows(0).Tag = "T"
                    Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
                    GroupBox6.Text = "兌換券兌換(差 " + CStr(Val(exticket.Text) - Val(Paper_total.Text)) + " 張)"
                    If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then GroupBox6.ForeColor = Color.Black Else GroupBox6.ForeColor = Color.Red
                Else
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpaperdone"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                End If
            Else
                ' The number is not in paperout; only with autoeaterok = 1 can it be taken in as a
                ' self-service ticket.
                If autoeaterok = 1 Then
                    Result = MsgBox("是否為自助存票券？", MsgBoxStyle.YesNo, "自助存票券")
                    If Result = MsgBoxResult.Yes Then
                        '自動存入
                        Paper_total.Text = Val(Paper_total.Text) + Val(number)
                        SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & " ")
                        rs = WinConnCom.ExecuteReader
                        ' Creates today's row for the branch so the increment below has a row to
                        ' update.
                        If rs.Read = False Then
                            SQL = "insert into TEATER (date,logbrano) values (?,?)"
                            WinConnCom = New OdbcCommand(SQL, WinConn)
                            WinConnCom.Parameters.AddWithValue("@date", LogDay)
                            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                            WinConnCom.ExecuteNonQuery()
                        End If
                        rs.Close()
                        ' The same count is added to both tickout and tpaperout.
                        SQL = "update TEATER set tickout=tickout+?,tpaperout=tpaperout+? where date=? and logbrano=?"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@tickout", CStr(Val(number)))
                        WinConnCom.Parameters.AddWithValue("@tpaperout", CStr(Val(number)))
                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                        WinConnCom.ExecuteNonQuery()
                        ' Registers the ticket as issued and already redeemed (kind 'T', mark
                        ' '*'), so scanning it again reports it as used.
                        SQL = "insert into PAPEROUT (outdate,paperno,user,ban,useday,cardkind,mark,intime) values (?,?,'AUTO','F1',?,'T','*',?)"
                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@outdate", LogDay)
                        WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text & " ")
                        WinConnCom.Parameters.AddWithValue("@useday", CStr(UseDay))
                        WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                        WinConnCom.ExecuteNonQuery()
                        Grid2.Rows.Insert(0, New Object() {paperno.Text, yymmdd, number})
                        Grid2.CurrentCell = Grid2.Rows(0).Cells(0)

                        GroupBox6.Text = "兌換券兌換(差 " + CStr(Val(exticket.Text) - Val(Paper_total.Text)) + " 張)"
                        If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then GroupBox6.ForeColor = Color.Black Else GroupBox6.ForeColor = Color.Red
                    End If
                Else
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), vbOKOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                End If
            End If
            rs.Close()
            Finally
                ' Closing here lets the open-connection check allow the next scan even after an
                ' error.
                WinConn.Close()
            End Try

            ' The field is cleared for the next scan whatever the lookup found.
            paperno.Text = ""
            paperno.Focus()
        Else
            ' Lowercase a–z (97–122) is shifted by 32 to uppercase as it is typed.
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If

    End Sub

    Private Sub paperno_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles paperno.MouseMove
        '票券條碼
    End Sub

    Private Sub paperno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paperno.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Clears the form, sets ReadCardOnly to 2 and shows the insert prompt before starting either
    ''' reader.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ClearData()
        ReadCardOnly = 2
        InsrtMSG.Visible = True
        If VIP_ST Then
            PressSTOP = False ' reset the StopButton status and start the reading
            ' With VIP_ST, the Pollreader timer is enabled once PressSTOP is cleared.
            Pollreader.Enabled = True
        End If

        If RF_ST Then
            ' Without a polling object, the RF step is skipped.
            If _cardPolling Is Nothing Then Exit Sub
            ' Acts as a toggle: a busy poller is stopped, and an idle one is started on cbReader.
            If _cardPolling.isBusy() Then
                _cardPolling.StopPolling()
            Else
                _cardPolling.start(cbReader)
            End If

        End If
    End Sub

End Class
