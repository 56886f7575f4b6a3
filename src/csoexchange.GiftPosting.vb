' Posts a gift-exchange grid to the gift database over one ODBC connection, either as an exchange
' or, when EXCOME is set, as a return of gifts. For each filled grid row, exchanges are logged to
' EXGLIST, and the row's quantity is moved between stock/talking and beuse or comeback in both the
' booth's daylist row and its fgift row. After all rows, the month's totalrate cost and the day's
' teater point totals are added to once. The form is then reset for the next card and barcode.
' EXCOME, the grid, Tcost and ToTalPoint must already be set before the call, and errors go to one
' handler that stops card polling and closes both connections.
Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

#Region "衛哨贈品兌換"

    Sub DeGift()
        ' No transaction is opened, so each statement commits on its own and rows written before
        ' an error stay in the database.
        On Error GoTo ErrR
        Dim Args As Object()
        ' WinConn is a shared field so the ErrR handler can close it if anything below fails.
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        Dim Dx As Integer
        ' Rows whose cell 0 is empty, such as the 12 blank rows added at reset, are skipped; Val
        ' turns empty or non-numeric cells into 0.
        For Dx = 0 To Grid1.Rows.Count - 1
            If Grid1.Rows(Dx).Cells(0).Value <> "" Then
                ' Only exchanges are logged to EXGLIST; a return goes straight to the stock
                ' updates below.
                If Not EXCOME Then


                    SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no,exrate) values (?,?,?,?,?,?,?,?,?,?)"
                    Args = New Object() {LogDay & " " & LogTime, Grid1.Rows(Dx).Cells(0).Value, _
                        Grid1.Rows(Dx).Cells(1).Value, Val(Grid1.Rows(Dx).Cells(2).Value), _
                        Val(Grid1.Rows(Dx).Cells(3).Value), Cardname, Grid1.Rows(Dx).Cells(8).Value, memberno.Text, member_no.Text, Grid1.Rows(Dx).Cells(4).Value}

                    If Not EXCOME And kindclass.Text = "M" Then
                        ' For kind class "M", a positive cell 6 below cell 2 is used as untick in
                        ' place of cell 2. For example, if cell 2 is 100 and cell 6 is 80, untick
                        ' is recorded as 80.
                        If Val(Grid1.Rows(Dx).Cells(6).Value) > 0 And Val(Grid1.Rows(Dx).Cells(6).Value) < Val(Grid1.Rows(Dx).Cells(2).Value) Then
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no,exrate) values (?,?,?,?,?,?,?,?,?,?)"
                            Args = New Object() {LogDay & " " & LogTime, Grid1.Rows(Dx).Cells(0).Value, _
                              Grid1.Rows(Dx).Cells(1).Value, Val(Grid1.Rows(Dx).Cells(6).Value), _
                              Val(Grid1.Rows(Dx).Cells(3).Value), Cardname, Grid1.Rows(Dx).Cells(8).Value, memberno.Text, member_no.Text, Grid1.Rows(Dx).Cells(4).Value}
                        Else
                            ' Builds the same statement and values as the default above, so the
                            ' untick from cell 2 stands whenever the cell 6 condition fails.
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no,exrate) values (?,?,?,?,?,?,?,?,?,?)"
                            Args = New Object() {LogDay & " " & LogTime, Grid1.Rows(Dx).Cells(0).Value, _
                            Grid1.Rows(Dx).Cells(1).Value, Val(Grid1.Rows(Dx).Cells(2).Value), _
                            Val(Grid1.Rows(Dx).Cells(3).Value), Cardname, Grid1.Rows(Dx).Cells(8).Value, memberno.Text, member_no.Text, Grid1.Rows(Dx).Cells(4).Value}
                        End If
                    End If

                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddArgs(WinConnCom, Args)
                    WinConnCom.ExecuteNonQuery()
                Else

                End If
                ' The fgift row for this gift, branch and booth supplies unpri, fstock and talking
                ' if a daylist row must be created; if none exists, daylist is left alone.
                SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                AddArgs(WinConnCom, Grid1.Rows(Dx).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No)
                ' rs stays open while the daylist query and write run on the same connection, and
                ' is only closed after them.
                rs = WinConnCom.ExecuteReader
                If rs.Read Then


                    SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"

                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddArgs(WinConnCom, userlogin.Booth_No, Grid1.Rows(Dx).Cells(0).Value, userlogin.Branch_NO)
                    rs1 = WinConnCom.ExecuteReader
                    If Not rs1.Read Then
                        If Not EXCOME Then

                            ' Exchange of qty 2 when fgift talking is 10 creates the row with
                            ' beuse 2 and stock and talking both 8, with prestk taken from fstock.
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            Args = New Object() {userlogin.Branch_NO, userlogin.Booth_No, _
                         Grid1.Rows(Dx).Cells(0).Value, Grid1.Rows(Dx).Cells(1).Value, Val(Grid1.Rows(Dx).Cells(2).Value), _
                         rs("unpri"), rs("fstock"), _
                         Val(Grid1.Rows(Dx).Cells(3).Value), rs("talking") - Val(Grid1.Rows(Dx).Cells(3).Value), rs("talking") - Val(Grid1.Rows(Dx).Cells(3).Value)}

                        Else
                            ' On a return the quantity is added instead: talking 10 and qty 2 give
                            ' stock and talking 12, with 2 recorded in comeback.
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,comeback,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            Args = New Object() {userlogin.Branch_NO, userlogin.Booth_No, _
                          Grid1.Rows(Dx).Cells(0).Value, Grid1.Rows(Dx).Cells(1).Value, Val(Grid1.Rows(Dx).Cells(2).Value), _
                          rs("unpri"), rs("fstock"), _
                          Val(Grid1.Rows(Dx).Cells(3).Value), rs("talking") + Val(Grid1.Rows(Dx).Cells(3).Value), rs("talking") + Val(Grid1.Rows(Dx).Cells(3).Value)}

                        End If
                    Else
                        If Not EXCOME Then

                            ' An existing row gets the quantity moved from stock and talking into
                            ' beuse; the return branch below moves it back and adds it to
                            ' comeback.
                            SQL = "update daylist set beuse=beuse+?,stock=stock-?,talking=talking-? where booth =? and giftno=? and logbrano=?"
                            Args = New Object() {Val(Grid1.Rows(Dx).Cells(3).Value), Val(Grid1.Rows(Dx).Cells(3).Value), _
                        Val(Grid1.Rows(Dx).Cells(3).Value), userlogin.Booth_No, Grid1.Rows(Dx).Cells(0).Value, _
                        userlogin.Branch_NO}

                        Else
                            SQL = "update daylist set comeback=comeback+?,stock=stock+?,talking=talking+? where booth =? and giftno=? and logbrano=?"
                            Args = New Object() {Val(Grid1.Rows(Dx).Cells(3).Value), Val(Grid1.Rows(Dx).Cells(3).Value), _
                       Val(Grid1.Rows(Dx).Cells(3).Value), userlogin.Booth_No, Grid1.Rows(Dx).Cells(0).Value, _
                       userlogin.Branch_NO}

                        End If
                    End If
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddArgs(WinConnCom, Args)
                    WinConnCom.ExecuteNonQuery()
                    rs1.Close()
                End If
                rs.Close()
                ' The fgift update mirrors the daylist change and runs even when no fgift row was
                ' found, in which case it matches nothing.
                If Not EXCOME Then


                    SQL = "update fgift set stock=stock-?,talking=talking-?,beuse=beuse+? where giftno=? and logbrano=? and  booth=?"
                Else
                    SQL = "update fgift set stock=stock+?,talking=talking+?,comeback=comeback+? where giftno=? and logbrano=? and  booth=?"
                End If
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                AddArgs(WinConnCom, Val(Grid1.Rows(Dx).Cells(3).Value), Val(Grid1.Rows(Dx).Cells(3).Value), Val(Grid1.Rows(Dx).Cells(3).Value), Grid1.Rows(Dx).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No)
                WinConnCom.ExecuteNonQuery()
            End If
        Next
        ' The month key is YY/MM with kind 'A', and Tcost is added once for the whole grid, not
        ' per row.
        SQL = "select * from totalrate where logbrano=? and date=? and kindno='A'"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, userlogin.Branch_NO, YY & "/" & MM)
        rs = WinConnCom.ExecuteReader
        If Not rs.Read Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values (?,?,'A',?)"
            Args = New Object() {userlogin.Branch_NO, YY & "/" & MM, Tcost}
        Else

            SQL = "update totalrate set lottcost=lottcost+? where logbrano=? and date=? and kindno='A'"
            Args = New Object() {Tcost, userlogin.Branch_NO, YY & "/" & MM}
        End If


        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, Args)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ' teater holds one row per day and branch; ToTalPoint goes to tickin for an exchange and
        ' to cometick for a return.
        SQL = "select * from teater where date=? and logbrano=?"

        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, LogDay, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader


        If Not rs.Read Then
            If Not EXCOME Then
                SQL = "insert into teater (date,logbrano,tickin) values (?,?,?);"
            Else
                SQL = "insert into teater (date,logbrano,cometick) values (?,?,?);"
            End If
            Args = New Object() {LogDay, userlogin.Branch_NO, ToTalPoint}
        Else
            If Not EXCOME Then
                SQL = "update teater set tickin=tickin+?  where date=? and logbrano=?;"
            Else
                SQL = "update teater set cometick=cometick+?  where date=? and logbrano=?;"
            End If
            Args = New Object() {ToTalPoint, LogDay, userlogin.Branch_NO}
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, Args)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ' The connection is closed before the UI reset, so the reset itself does no database work.
        WinConn.Close()
        Msg.Text = "交易完成"
        MsgBox("交易完成", MsgBoxStyle.OkOnly, "完成")
        ' Clearing EXCOME makes the next transaction default to an exchange, matching the blue
        ' exchange label set below.
        ComboEX = False
        SetGiftImage(ShowGift, Nothing)
        Button4.Enabled = True
        Button16.Enabled = False
        exticket.Text = 0
        Grid1.Rows.Clear()
        EXCOME = False
        InsrtMSG.Text = "請放上會員卡"
        Msg.Text = "請掃描贈品條碼"
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
        GroupBox4.Text = "品名"
        ShowGift.Image = Nothing
        Grid1.Rows.Clear()
        ' Refills the grid with 12 empty rows, which the posting loop skips because their cell 0
        ' is empty.
        For x = 1 To 12
            Grid1.Rows.Add("")
        Next
        exbarcode.Focus()
        Exit Sub
ErrR:
        ' Card polling is stopped so no new card read starts while the error is shown.
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        ' pConn is closed as well, since it may have been left open by other code on this form
        ' when the error occurred.
        If pConn.State = ConnectionState.Open Then
            pConn.Close()
        End If
        If WinConn.State = ConnectionState.Open Then
            WinConn.Close()
        End If
    End Sub


#End Region
End Class
