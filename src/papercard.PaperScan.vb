' Handles scanning of 17-character paper tickets into a batch. Each Enter in the paperno box
' validates the code, marks the matching paperout row as used, lists it at the top of Grid2, and
' adds its amount to Paper_total and to Bpaperin or Tpaperin. Removing a selected row or
' cancelling the whole batch reverses the mark by blanking mark and intime again. Every database
' step opens WinConn only for that step and closes it, and the handlers treat a still-open WinConn
' as work in progress and skip. A timer wipes text that was not entered in full by a scanner, and
' another button restarts card-reader polling.
Imports System.Data.Odbc


Partial Public Class papercard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancels the current batch by unmarking every listed ticket in paperout so it can be scanned
    ''' again, then resets the grid and total. That work runs only when WinConn is closed; if it is
    ''' open, only the resets before the connection check take effect.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ClearData()
        LocalUser = userlogin.User_Name
        FirstVip = False
        KeyOk = False
        Timer1.Enabled = False
        ' 連接SQL
        If WinConn.State = ConnectionState.Open Then
        Else
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()

            ' Rows whose first cell is blank are skipped, and each other row costs one update on
            ' the same connection.
            For i = 0 To Grid2.Rows.Count - 1
                If Trim(Grid2.Rows(i).Cells(0).Value) <> "" Then
                    SQL = "update paperout set mark='',intime='' where paperno=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@paperno", CStr(Grid2.Rows(i).Cells(0).Value))
                    WinConnCom.ExecuteNonQuery()
                End If
            Next
            WinConn.Close()
            Grid2.Rows.Clear()
            Paper_total.Text = 0
            InsrtMSG.Visible = False
            ' Card polling is stopped only when RF_ST is set, and PressSTOP is raised only when
            ' VIP_ST is set.
            If RF_ST = True Then
                _cardPolling.StopPolling()
            End If

            If VIP_ST = True Then
                PressSTOP = True
            End If
            paperno.Focus()
        End If
    End Sub


    ''' <summary>
    ''' On Enter, a 17-character code is checked for its date and validity period, then looked up in
    ''' paperout. A known unused ticket is marked used, and an unknown one can be registered as a
    ''' self-service ticket. Any other key passes through, with lowercase a-z turned to uppercase.
    ''' </summary>
    Private Sub paperno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles paperno.KeyPress
        Dim Datein, Timein As String
        Dim Amount As Integer
        ' LogTime and LogDay are zero-padded, so 9:05:03 becomes 09:05:03; they form the text
        ' stored in intime and the keys used for TEATER.
        LogTime = Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Strings.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        If Asc(e.KeyChar) = 13 Then
            ' Enter on an empty box with a nonzero total hands off to Button12 instead of
            ' scanning.
            If paperno.Text = "" And Paper_total.Text <> 0 Then
                Button12.PerformClick()
            Else
                If Len(paperno.Text) <> 17 Then
                    paperno.Text = ""
                    paperno.Focus()
                Else
                    ' An open WinConn means an earlier database step has not finished, so this
                    ' scan is dropped.
                    If WinConn.State = ConnectionState.Open Then
                        paperno.Text = ""
                        paperno.Focus()
                    Else
                        KeyOk = False
                        Timer1.Enabled = False
                        Datein = "20" & Mid(paperno.Text, 1, 2) & "-" & Mid(paperno.Text, 3, 2) & "-" & Mid(paperno.Text, 5, 2)
                        Timein = Mid(paperno.Text, 7, 2) & ":" & Mid(paperno.Text, 9, 2) & ":" & Mid(paperno.Text, 11, 2)
                        ' Layout of the 17 characters: 1-6 are yymmdd, 7-12 become three
                        ' colon-joined pairs, and 13-17 are the amount; "00150" gives Amount 150.
                        Amount = CInt(Val(Mid(paperno.Text, 13, 5)))

                        ' A bad month or day, such as 13 in characters 3-4, fails IsDate and
                        ' rejects the scan before any database work.
                        If Not IsDate(Datein) Then
                            MsgBox("條碼有誤", MsgBoxStyle.OkOnly, "Error")
                            paperno.Text = ""
                            paperno.Focus()
                            Exit Sub
                        End If
                        ' A UseDay of 0 turns the validity check off.
                        If UseDay <> 0 Then
                            ' Age counts both the issue day and today. A ticket issued 29 days ago
                            ' gives 29 + 1 = 30, which passes when UseDay is 30, while one issued
                            ' 30 days ago gives 31 and is rejected.
                            If Math.Round(DateDiff(DateInterval.Day, CDate(Datein & " " & LogTime), CDate(LogDay & " " & LogTime)), 0) + 1 > UseDay Then
                                MsgBox("已過有效期", MsgBoxStyle.OkOnly, "Error")
                                paperno.Text = ""
                                paperno.Focus()
                                Exit Sub
                            End If
                        End If

                        'insert 資料
                        WinConn = New OdbcConnection(WinGiftStr)
                        WinConn.Open()
                        ' The Finally block closes WinConn even if a query throws, so later scans
                        ' are not blocked by the open-connection guard.
                        Try
                        SQL = "Select * from paperout where paperno=?"

                        WinConnCom = New OdbcCommand(SQL, WinConn)
                        WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
                        rs = WinConnCom.ExecuteReader
                        If rs.Read Then
                            ' A mark of "*" means the ticket was already redeemed, so it is
                            ' reported and nothing is counted.
                            If rs.Item("mark") <> "*" Then
                                Paper_total.Text = Val(Paper_total.Text) + Val(Amount)
                                ' Cardkind B adds to Bpaperin and anything else to Tpaperin. The
                                ' row Tag set below records the same choice so Button10 can undo
                                ' the right counter.
                                If rs.Item("cardkind") = "B" Then
                                    Bpaperin = Bpaperin + Val(Amount)
                                Else
                                    Tpaperin = Tpaperin + Val(Amount)
                                End If
                                SQL = "update paperout set mark='*',intime=? where paperno=?"
                                WinConnCom = New OdbcCommand(SQL, WinConn)
                                WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                                WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text)
                                WinConnCom.ExecuteNonQuery()
                                ' The newest scan goes to row 0 with its code, issue date and
                                ' amount; Button10 subtracts the amount column on removal.
                                Grid2.Rows.Insert(0, paperno.Text, Datein, Amount)
                                If rs.Item("cardkind") = "B" Then Grid2.Rows(0).Tag = "B" Else Grid2.Rows(0).Tag = "T"
                                Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
                            Else
                                MsgBox(GLang(userlogin.Area_Loca, "msgpaperdone"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                            End If
                        Else
                            ' A code not found in paperout is accepted only when autoeaterok is 1
                            ' and the operator confirms it.
                            If autoeaterok = 1 Then
                                Result = MsgBox("是否為自助存票券？", MsgBoxStyle.YesNo, "自助存票券")
                                If Result = MsgBoxResult.Yes Then
                                    Paper_total.Text = Val(Paper_total.Text) + Val(Amount)
                                    ' Today's TEATER row for this branch is created first if it is
                                    ' missing, so the increment below has a row to update.
                                    SQL = "select * from TEATER where date=? and logbrano=? order by logbrano,date"
                                    WinConnCom = New OdbcCommand(SQL, WinConn)
                                    WinConnCom.Parameters.AddWithValue("@date", LogDay)
                                    WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO & " ")
                                    rs = WinConnCom.ExecuteReader
                                    If Not rs.Read Then
                                        SQL = "insert into TEATER (date,logbrano) values (?,?)"
                                        WinConnCom = New OdbcCommand(SQL, WinConn)
                                        WinConnCom.Parameters.AddWithValue("@date", LogDay)
                                        WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                                        WinConnCom.ExecuteNonQuery()
                                    End If
                                    rs.Close()
                                    ' Both tickout and tpaperout grow by the ticket amount, for
                                    ' example 150 each for a code ending in 00150.
                                    SQL = "update TEATER set tickout=tickout+?,tpaperout=tpaperout+? where date=? and logbrano=?"
                                    WinConnCom = New OdbcCommand(SQL, WinConn)
                                    WinConnCom.Parameters.AddWithValue("@tickout", CStr(Val(Amount)))
                                    WinConnCom.Parameters.AddWithValue("@tpaperout", CStr(Val(Amount)))
                                    WinConnCom.Parameters.AddWithValue("@date", LogDay)
                                    WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                                    WinConnCom.ExecuteNonQuery()
                                    ' The new paperout row is written already marked "*" with
                                    ' intime set and cardkind T, so a second scan of the same code
                                    ' is reported as used.
                                    SQL = "insert into PAPEROUT (outdate,paperno,user,ban,useday,cardkind,mark,intime) values (?,?,?,?,?,?,?,?)"
                                    WinConnCom = New OdbcCommand(SQL, WinConn)
                                    WinConnCom.Parameters.AddWithValue("@outdate", LogDay)
                                    WinConnCom.Parameters.AddWithValue("@paperno", paperno.Text & " ")
                                    WinConnCom.Parameters.AddWithValue("@user", "AUTO-" & tTransfer(LocalUser))
                                    WinConnCom.Parameters.AddWithValue("@ban", "F1")
                                    WinConnCom.Parameters.AddWithValue("@useday", CStr(UseDay))
                                    WinConnCom.Parameters.AddWithValue("@cardkind", "T")
                                    WinConnCom.Parameters.AddWithValue("@mark", "*")
                                    WinConnCom.Parameters.AddWithValue("@intime", LogDay & " " & LogTime)
                                    WinConnCom.ExecuteNonQuery()
                                    ' This row gets no Tag and Tpaperin is not increased, so
                                    ' removing it with Button10 changes only the total and neither
                                    ' counter.
                                    Grid2.Rows.Insert(0, paperno.Text, Datein, Amount)
                                    Grid2.CurrentCell = Grid2.Rows(0).Cells(0)
                                End If
                            Else
                                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
                            End If
                        End If
                        rs.Close()
                        Finally
                            WinConn.Close()
                        End Try
                        paperno.Text = ""
                        paperno.Focus()
                    End If

                End If
            End If
        Else
            ' Codes 97-122 are a-z, and subtracting 32 gives the matching uppercase letter.
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected ticket from the batch. Its paperout row gets mark and intime blanked so
    ''' it can be scanned again, and its amount comes back off Paper_total and off the counter named
    ''' by the row Tag.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If Grid2.Rows.Count > 0 Then
            If Grid2.Rows(Grid2.CurrentCell.RowIndex).Cells(0).Value = "" Then Exit Sub
            If WinConn.State = ConnectionState.Open Then Exit Sub

            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            SQL = "update paperout set mark='',intime='' where paperno=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@paperno", CStr(Grid2.CurrentRow.Cells(0).Value))
            WinConnCom.ExecuteNonQuery()
            WinConn.Close()
            ' For example, a total of 450 with a selected row of 150 leaves 300.
            Paper_total.Text = Val(Paper_total.Text) - Val(Grid2.CurrentRow.Cells(2).Value)
            If Grid2.CurrentRow.Tag = "B" Then
                Bpaperin = Bpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            ElseIf Grid2.CurrentRow.Tag = "T" Then
                Tpaperin = Tpaperin - Val(Grid2.CurrentRow.Cells(2).Value)
            End If
            Grid2.Rows.RemoveAt(Grid2.CurrentCell.RowIndex)
        End If
        paperno.Focus()
    End Sub

    ''' <summary>
    ''' Any edit while KeyOk is False arms Timer1, so the next tick can check whether a full code
    ''' arrived.
    ''' </summary>
    Private Sub paperno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paperno.TextChanged
        If KeyOk = False Then
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A scanner delivers all 17 characters before the tick fires, so text of any other length
    ''' still present at the tick is treated as hand typing and wiped. The timer is stopped while
    ''' the message box is open so further ticks do not stack more boxes.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If KeyOk = False And Trim(paperno.Text) <> "" Then
            If Len(paperno.Text) <> 17 Then
                Timer1.Enabled = False
                MsgBox("請使用掃描槍", MsgBoxStyle.OkOnly, "Error")
                Timer1.Enabled = True
                paperno.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the ID prompt and sets FirstVip even when there is no poller. A busy poller is stopped
    ''' before start is called again with cbReader.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        InsrtMSG.Text = "請放上ID"
        InsrtMSG.Visible = True
        FirstVip = True
        If _cardPolling Is Nothing Then Exit Sub
        If _cardPolling.isBusy() Then
            _cardPolling.StopPolling()
            _cardPolling.start(cbReader)
        Else
            _cardPolling.start(cbReader)
        End If
    End Sub

End Class
