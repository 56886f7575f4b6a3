' Records a gift exchange or gift return from the grid into the ODBC gift database, then resets
' the exchange screen. DeGift walks each filled row of Grid1 and logs exchanges to EXGLIST. For
' each row it keeps the booth's daily list and the fgift stock in step. It then adds the
' transaction totals to the monthly totalrate row and the daily teater row. The form-level flag
' EXCOME sets the direction: False takes quantities out of stock as used, True puts them back as
' returned. AddSqlArgs supplies the parameters for every statement, so each argument array must
' list values in the order of the SQL's question marks.
Imports System.Data.Odbc
Imports SrCardIoCtl
Imports vgift_lib
Imports EZWeb
Imports QRCoder
Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds each value as an unnamed ODBC parameter in array order, because ODBC matches question
    ''' marks by position, not by name. A Nothing entry is still bound, as an empty string, so the
    ''' parameters after it do not shift position.
    ''' </summary>
    Private Sub AddSqlArgs(ByVal command As Odbc.OdbcCommand, ByVal args() As Object)
        For Each arg As Object In args
            If arg Is Nothing Then arg = ""
            command.Parameters.AddWithValue("?", arg)
        Next
    End Sub

    ''' <summary>
    ''' Writes the current grid to the database and resets the screen. Any error jumps to error1.
    ''' The statements run one by one with no transaction, so writes already made for earlier rows
    ''' stay in place if a later statement fails.
    ''' </summary>
    Sub DeGift()
        Dim sqlArgs() As Object
        On Error GoTo error1
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        For iRows As Integer = 0 To Grid1.Rows.Count - 1
            ' Rows with a blank gift number are skipped, including the twelve empty placeholder
            ' rows the grid is refilled with at the end. Column 0 is the gift number, 1 the gift
            ' name, 2 goes to untick, 3 is the quantity used for every stock change, and 5 is an
            ' alternative untick for kind M. Val turns blank or non-numeric cells into 0.
            If Grid1.Rows(iRows).Cells(0).Value <> "" Then
                ' Only exchanges are logged to EXGLIST. Returns skip the log and go straight to
                ' the stock updates.
                If EXCOME = False Then
                    SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no) " & _
                            "values (?,?,?,?,?,?,?,?,?)"
                    sqlArgs = New Object() {LogDay & " " & LogTime, Grid1.Rows(iRows).Cells(0).Value, _
                            Grid1.Rows(iRows).Cells(1).Value, Val(Grid1.Rows(iRows).Cells(2).Value), _
                            Val(Grid1.Rows(iRows).Cells(3).Value), Cardname, "", memberno.Text, member_no.Text}
                    ' For kind M the log row gets ban "*". Column 5 replaces column 2 as untick
                    ' only when it holds a positive number; a column 5 of 0 or blank keeps the
                    ' column 2 value.
                    If EXCOME = False And kindclass.Text = "M" Then
                        If Val(Grid1.Rows(iRows).Cells(5).Value) > 0 Then
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no) " & _
                            "values (?,?,?,?,?,?,?,?,?)"
                            sqlArgs = New Object() {LogDay & " " & LogTime, Grid1.Rows(iRows).Cells(0).Value, _
                            Grid1.Rows(iRows).Cells(1).Value, Val(Grid1.Rows(iRows).Cells(5).Value), _
                            Val(Grid1.Rows(iRows).Cells(3).Value), Cardname, "*", memberno.Text, member_no.Text}
                        Else
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no) " & _
                                        "values (?,?,?,?,?,?,?,?,?)"
                            sqlArgs = New Object() {LogDay & " " & LogTime, Grid1.Rows(iRows).Cells(0).Value, _
                                        Grid1.Rows(iRows).Cells(1).Value, Val(Grid1.Rows(iRows).Cells(2).Value), _
                                        Val(Grid1.Rows(iRows).Cells(3).Value), Cardname, "*", memberno.Text, member_no.Text}
                        End If

                    End If
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                    '----------------------------------------------------------------------------------------------------
                End If
                '--------------------------------------------------------------------------------------------------
                SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                AddSqlArgs(WinConnCom, New Object() {Grid1.Rows(iRows).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No})
                rs = WinConnCom.ExecuteReader
                ' The daylist changes only apply when the gift exists in fgift
                ' for this branch and booth. The fgift update below still runs and then matches no
                ' row.
                If rs.Read = True Then


                    ' The fgift reader rs is still open here because its unpri, fstock and talking
                    ' values seed a new daylist row.
                    SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, New Object() {userlogin.Booth_No, Grid1.Rows(iRows).Cells(0).Value, userlogin.Branch_NO})
                    rs1 = WinConnCom.ExecuteReader
                    If rs1.Read = False Then
                        If EXCOME = False Then
                            ' The first daylist row for this booth and gift takes prestk from
                            ' fgift's fstock and sets both stock and talking to fgift's talking
                            ' minus the quantity. For example, talking 10 and quantity 2 give 8,
                            ' while the return branch below adds instead and gives 12.
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            sqlArgs = New Object() {userlogin.Branch_NO, userlogin.Booth_No, Grid1.Rows(iRows).Cells(0).Value, _
                            Grid1.Rows(iRows).Cells(1).Value, Val(Grid1.Rows(iRows).Cells(2).Value), _
                            rs.Item("unpri"), rs.Item("fstock"), Val(Grid1.Rows(iRows).Cells(3).Value), _
                             rs.Item("talking") - Val(Grid1.Rows(iRows).Cells(3).Value), rs.Item("talking") - Val(Grid1.Rows(iRows).Cells(3).Value)}
                        Else
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,comeback,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            sqlArgs = New Object() {userlogin.Branch_NO, userlogin.Booth_No, Grid1.Rows(iRows).Cells(0).Value, _
                            Grid1.Rows(iRows).Cells(1).Value, Val(Grid1.Rows(iRows).Cells(2).Value), _
                            rs.Item("unpri"), rs.Item("fstock"), Val(Grid1.Rows(iRows).Cells(3).Value), _
                             rs.Item("talking") + Val(Grid1.Rows(iRows).Cells(3).Value), rs.Item("talking") + Val(Grid1.Rows(iRows).Cells(3).Value)}
                        End If
                    Else
                        If EXCOME = False Then
                            ' An existing daylist row is changed in place by the quantity, raising
                            ' beuse for an exchange or comeback for a return, and moving stock and
                            ' talking the matching way.
                            SQL = "update daylist set beuse=beuse+?,stock=stock-?,talking=talking-?" & _
                            " where booth =? and giftno=? and logbrano=?"
                            sqlArgs = New Object() {Val(Grid1.Rows(iRows).Cells(3).Value), Val(Grid1.Rows(iRows).Cells(3).Value), _
                            Val(Grid1.Rows(iRows).Cells(3).Value), userlogin.Booth_No, Grid1.Rows(iRows).Cells(0).Value, userlogin.Branch_NO}
                        Else
                            SQL = "update daylist set comeback=comeback+?,stock=stock+?,talking=talking+?" & _
                          " where booth =? and giftno=? and logbrano=?"
                            sqlArgs = New Object() {Val(Grid1.Rows(iRows).Cells(3).Value), Val(Grid1.Rows(iRows).Cells(3).Value), _
                            Val(Grid1.Rows(iRows).Cells(3).Value), userlogin.Booth_No, Grid1.Rows(iRows).Cells(0).Value, userlogin.Branch_NO}
                        End If
                    End If
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddSqlArgs(WinConnCom, sqlArgs)
                    WinConnCom.ExecuteNonQuery()
                    rs1.Close()
                End If
                rs.Close()

                '------------------------------------------------------------------------------------------
                If EXCOME = False Then
                    SQL = "update fgift set stock=stock-?,talking=talking-?,beuse=beuse+? where giftno=? and logbrano=? and  booth=?"
                Else
                    SQL = "update fgift set stock=stock+?,talking=talking+?,comeback=comeback+? where giftno=? and logbrano=? and  booth=?"

                End If
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                AddSqlArgs(WinConnCom, New Object() {Val(Grid1.Rows(iRows).Cells(3).Value), Val(Grid1.Rows(iRows).Cells(3).Value), _
                        Val(Grid1.Rows(iRows).Cells(3).Value), Grid1.Rows(iRows).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No})
                WinConnCom.ExecuteNonQuery()
                '-----------------------------------------------------------------------------------------------


            End If
        Next
        '----------total----------------
        SQL = "select * from totalrate where logbrano=? and date=? and kindno='A'"
        ' The monthly totalrate row is keyed by branch, YY/MM and kind 'A'. Tcost is added to
        ' lottcost for both exchanges and returns, and the row is created on the month's first
        ' transaction.
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlArgs(WinConnCom, New Object() {userlogin.Branch_NO, YY & "/" & MM})
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values (?,?,'A',?)"
            sqlArgs = New Object() {userlogin.Branch_NO, YY & "/" & MM, Tcost}
        Else
            SQL = "update totalrate set lottcost=lottcost+? where logbrano=? and date=? and kindno='A'"
            sqlArgs = New Object() {Tcost, userlogin.Branch_NO, YY & "/" & MM}
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlArgs(WinConnCom, sqlArgs)
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        '-------------------------------------
        SQL = "select * from teater where date=? and logbrano=?"
        ' The daily teater row for LogDay and this branch adds ToTalPoint to tickin for an
        ' exchange or to cometick for a return, inserting the row on the day's first transaction.
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlArgs(WinConnCom, New Object() {LogDay, userlogin.Branch_NO})
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            If EXCOME = False Then
                SQL = "insert into teater (date,logbrano,tickin) values (?,?,?);"
            Else
                SQL = "insert into teater (date,logbrano,cometick) values (?,?,?);"
            End If
            sqlArgs = New Object() {LogDay, userlogin.Branch_NO, ToTalPoint}
        Else
            If EXCOME = False Then
                SQL = "update teater set tickin=tickin+?  where date=? and logbrano=?;"
            Else
                SQL = "update teater set cometick=cometick+?  where date=? and logbrano=?;"
            End If
            sqlArgs = New Object() {ToTalPoint, LogDay, userlogin.Branch_NO}
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlArgs(WinConnCom, sqlArgs)
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        '----------------------------------------------------------------------------------------
        WinConn.Close()
        ' Reached only when every write succeeded. The screen goes back to exchange mode: EXCOME
        ' is reset, the ticket count is zeroed and Grid1 is refilled with twelve blank rows for
        ' the next scan.
        Msg.Text = "交易完成"
        MsgBox("交易完成", , "完成")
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
        For i1 As Integer = 1 To 12
            Grid1.Rows.Add("")
        Next
        exbarcode.Focus()
        Exit Sub
' Any failing statement above lands here with readers and WinConn possibly still open. The grid
' and EXCOME are left unchanged, so the rows that were being saved stay on screen.
error1:
        Me._cardPolling.StopPolling()
        InsrtMSG.Visible = False
        ' The message shows the error number directly followed by its description, with no
        ' separator.
        MsgBox(Err.Number & Err.Description, , "error")
        ' Each connection is closed only if its state is Open, so closing one that is already
        ' closed or was never opened is avoided.
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()

    End Sub
End Class
