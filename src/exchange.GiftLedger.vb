Imports System.Data.Odbc

Partial Public Class exchange
    Inherits System.Windows.Forms.Form

    '================兌換贈品=========================
    Sub DeGift()
        ' sqlValues holds the parameter values for whichever statement SQL ends up holding, listed
        ' in the order of that statement's ? markers, since ODBC binds them by position.
        Dim sqlValues() As Object
        ' Any error from here on jumps to auerr; statements that already ran stay in the database,
        ' because no transaction wraps them.
        On Error GoTo auerr
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Each grid row is handled on its own. On an exchange it is logged in EXGLIST, then its
        ' stock is moved in daylist and fgift. Rows whose first cell is empty, such as the blank
        ' rows added at the end, are skipped.
        For i = 0 To Grid1.Rows.Count - 1
            If Grid1.Rows(i).Cells(0).Value <> "" Then
                Dim giftNo As String = CStr(Grid1.Rows(i).Cells(0).Value)
                ' On a return (EXCOME True) no EXGLIST row is written, and only the stock tables
                ' below change.
                If EXCOME = False Then  '判斷是正常兌換or 退贈品
                    SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no) " & _
                        "values (?,?,?,?,?,?,'',?,?)"
                    ' Column 1 fills gift, column 2 fills untick and column 3 fills qty, and ban
                    ' is left empty in this default case.
                    sqlValues = New Object() {LogDay & " " & LogTime, giftNo, _
                        Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(2).Value), _
                        Val(Grid1.Rows(i).Cells(3).Value), Cardname, memberno.Text, member_no.Text}
                    ' For kind M the row gets ban '*' instead. untick comes from column 5 when Val
                    ' of it is above zero, or else from column 2. For example, column 5 holding 0
                    ' or text gives Val 0, so column 2 is used.
                    If EXCOME = False And kindclass.Text = "M" Then
                        If Val(Grid1.Rows(i).Cells(5).Value) > 0 Then
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no) " & _
                             "values (?,?,?,?,?,?,'*',?,?)"
                            sqlValues = New Object() {LogDay & " " & LogTime, giftNo, _
                             Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(5).Value), _
                             Val(Grid1.Rows(i).Cells(3).Value), Cardname, memberno.Text, member_no.Text}
                        Else
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no) " & _
                             "values (?,?,?,?,?,?,'*',?,?)"
                            sqlValues = New Object() {LogDay & " " & LogTime, giftNo, _
                             Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(2).Value), _
                             Val(Grid1.Rows(i).Cells(3).Value), Cardname, memberno.Text, member_no.Text}
                        End If
                    End If
                    ' The command is built only after SQL and sqlValues are final, so each
                    ' exchanged row runs one insert.
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddSqlValues(sqlValues)
                    WinConnCom.ExecuteNonQuery()
                Else '退贈品
                    '會不會回沖??
                End If
                '//成本
                SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
                ' The fgift row for this gift, branch and booth supplies unpri, fstock and talking
                ' for a new daylist row. When it is missing, the daylist step is skipped, and the
                ' fgift update below, which uses the same filter, matches no row.
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                AddSqlValues(giftNo, userlogin.Branch_NO, userlogin.Booth_No)
                rs = WinConnCom.ExecuteReader
                If rs.Read Then
                    'update daylist table
                    SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddSqlValues(userlogin.Booth_No, giftNo, userlogin.Branch_NO)
                    rs1 = WinConnCom.ExecuteReader
                    ' A missing daylist row is created from the fgift figures. prestk takes
                    ' fstock, and stock and talking both start at talking minus the quantity on an
                    ' exchange, or plus it on a return. For example, talking 50 and quantity 3
                    ' give 47, or 53 on a return.
                    If rs1.Read = False Then
                        If EXCOME = False Then  '判斷是正常兌換or 退贈品
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            sqlValues = New Object() {userlogin.Branch_NO, userlogin.Booth_No, giftNo, Grid1.Rows(i).Cells(1).Value, _
                                Val(Grid1.Rows(i).Cells(2).Value), _
                                rs("unpri"), rs("fstock"), Val(Grid1.Rows(i).Cells(3).Value), _
                                rs("talking") - Val(Grid1.Rows(i).Cells(3).Value), rs("talking") - Val(Grid1.Rows(i).Cells(3).Value)}
                        Else '回沖
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,comeback,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            sqlValues = New Object() {userlogin.Branch_NO, userlogin.Booth_No, giftNo, Grid1.Rows(i).Cells(1).Value, _
                                Val(Grid1.Rows(i).Cells(2).Value), _
                                rs("unpri"), rs("fstock"), Val(Grid1.Rows(i).Cells(3).Value), _
                                rs("talking") + Val(Grid1.Rows(i).Cells(3).Value), rs("talking") + Val(Grid1.Rows(i).Cells(3).Value)}
                        End If
                    Else
                        ' An existing daylist row is changed in place by the quantity. On an
                        ' exchange beuse grows while stock and talking shrink. On a return
                        ' comeback, stock and talking all grow.
                        If EXCOME = False Then
                            SQL = "update daylist set beuse=beuse+?,stock=stock-?,talking=talking-? where booth =? and giftno=? and logbrano=?"
                            sqlValues = New Object() {Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), _
                                Val(Grid1.Rows(i).Cells(3).Value), userlogin.Booth_No, giftNo, userlogin.Branch_NO}
                        Else
                            SQL = "update daylist set comeback=comeback+?,stock=stock+?,talking=talking+? where booth =? and giftno=? and logbrano=?"
                            sqlValues = New Object() {Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), _
                                Val(Grid1.Rows(i).Cells(3).Value), userlogin.Booth_No, giftNo, userlogin.Branch_NO}
                        End If
                    End If
                    WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                    AddSqlValues(sqlValues)
                    WinConnCom.ExecuteNonQuery()
                    rs1.Close()
                End If
                rs.Close()
                '更新 fgift
                If EXCOME = False Then
                    ' fgift moves all three columns by the same quantity as daylist, whether or
                    ' not the daylist step ran.
                    SQL = "update fgift set stock=stock-?,talking=talking-?,beuse=beuse+? where giftno=? and logbrano=? and  booth=?"
                Else
                    SQL = "update fgift set stock=stock+?,talking=talking+?,comeback=comeback+? where giftno=? and logbrano=? and  booth=?"
                End If
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                AddSqlValues(Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), giftNo, userlogin.Branch_NO, userlogin.Booth_No)
                WinConnCom.ExecuteNonQuery()
            End If
        Next

        '更新totalrate tickin (票券成本)
        SQL = "select * from totalrate where logbrano=? and date=? and kindno='A'"
        ' After the loop, Tcost is added to lottcost in the kind A totalrate row for this branch
        ' and the YY/MM key, and the row is inserted when none exists. This step is the same on an
        ' exchange and on a return.
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(userlogin.Branch_NO, YY & "/" & MM)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values (?,?,'A',?)"
            sqlValues = New Object() {userlogin.Branch_NO, YY & "/" & MM, Tcost}
        Else
            SQL = "update totalrate set lottcost=lottcost+? where logbrano=? and date=? and kindno='A'"
            sqlValues = New Object() {Tcost, userlogin.Branch_NO, YY & "/" & MM}
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(sqlValues)
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        '更新 teater 累計使用票劵張數
        SQL = "select * from teater where date=? and logbrano=?"
        ' The teater row for LogDay and this branch gets ToTalPoint added to tickin on an exchange
        ' or to cometick on a return, and is created holding just that value when it is missing.
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(LogDay, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            If EXCOME = False Then
                SQL = "insert into teater (date,logbrano,tickin) values (?,?,?);"
            Else
                SQL = "insert into teater (date,logbrano,cometick) values (?,?,?);"
            End If
            sqlValues = New Object() {LogDay, userlogin.Branch_NO, ToTalPoint}
        Else
            If EXCOME = False Then
                SQL = "update teater set tickin=tickin+?  where date=? and logbrano=?;"
            Else
                SQL = "update teater set cometick=cometick+?  where date=? and logbrano=?;"
            End If
            sqlValues = New Object() {ToTalPoint, LogDay, userlogin.Branch_NO}
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(sqlValues)
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        WinConn.Close()
        ' Once every write has run, the screen is reset for the next exchange: EXCOME goes back to
        ' False, the ticket count to 0, and the grid is emptied.
        Msg.Text = "交易完成"
        MsgBox("交易完成", MsgBoxStyle.OkOnly, "完成")
        '交易完成結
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
        SetGiftImage(ShowGift, Nothing)
        Grid1.Rows.Clear()

        ' The grid is refilled with 12 blank rows, and their empty first cell makes the next pass
        ' skip them.
        For i As Integer = 1 To 12
            Grid1.Rows.Add("")
        Next
        exbarcode.Focus()
        '完
        Exit Sub
' On an error, polling stops and the error number and text are shown. The grid, EXCOME and the
' labels keep their values, so the screen is not reset.
auerr:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, , "error")
        ' Only connections still open are closed. pConn is checked as well, although this method
        ' itself opens only WinConn.
        If (pConn.State = ConnectionState.Open) Then pConn.Close()
        If (WinConn.State = ConnectionState.Open) Then WinConn.Close()
    End Sub

End Class
