Imports System.Data.Odbc
Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    Public Sub DeGift()
        Dim i, j As Integer
        Dim Args As Object()
        ' Any failure from here on jumps to SqlERROR. The statements run without a transaction, so
        ' rows already written for earlier grid rows stay written.
        On Error GoTo SqlERROR
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        For i = 0 To Grid1.Rows.Count - 1
            ' Rows with a blank gift code are skipped. These are the padding rows added when the
            ' form is reset at the end.
            If Grid1.Rows(i).Cells(0).Value <> "" Then
                ' Only redemptions are logged in EXGLIST. A return (EXCOME) writes no line here
                ' but still adjusts daylist and fgift below.
                If EXCOME = False Then
                    SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no,exrate) values (?,?,?,?,?,?,?,?,?,?)"
                    ' vtime joins LogDay and LogTime with a space. Cardname is the
                    ' branch-plus-card string IC_Start builds before it calls this method.
                    Args = New Object() {LogDay & " " & LogTime, Grid1.Rows(i).Cells(0).Value, Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(2).Value), Val(Grid1.Rows(i).Cells(3).Value), Cardname, Grid1.Rows(i).Cells(8).Value, memberno.Text, member_no.Text, Grid1.Rows(i).Cells(4).Value}
                    If EXCOME = False And kindclass.Text = "M" Then
                        ' For "M" cards, a column 6 value strictly between 0 and column 2 is
                        ' logged as the unit ticket price, matching the VIP pricing in IC_Start.
                        ' With column 2 at 100, a column 6 of 70 logs 70, while a column 6 of 0 or
                        ' 100 logs 100.
                        If Val(Grid1.Rows(i).Cells(6).Value) > 0 And Val(Grid1.Rows(i).Cells(6).Value) < Val(Grid1.Rows(i).Cells(2).Value) Then
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no,exrate) values (?,?,?,?,?,?,?,?,?,?)"
                            Args = New Object() {LogDay & " " & LogTime, Grid1.Rows(i).Cells(0).Value, Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(6).Value), Val(Grid1.Rows(i).Cells(3).Value), Cardname, Grid1.Rows(i).Cells(8).Value, memberno.Text, member_no.Text, Grid1.Rows(i).Cells(4).Value}
                        Else
                            SQL = "insert into EXGLIST (vtime,giftno,gift,untick,qty,cardno,ban,memberno,member_no,exrate) values (?,?,?,?,?,?,?,?,?,?)"
                            Args = New Object() {LogDay & " " & LogTime, Grid1.Rows(i).Cells(0).Value, Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(2).Value), Val(Grid1.Rows(i).Cells(3).Value), Cardname, Grid1.Rows(i).Cells(8).Value, memberno.Text, member_no.Text, Grid1.Rows(i).Cells(4).Value}
                        End If
                    End If
                    ' Args holds whichever array the branches above last assigned. Its order must
                    ' match the ten markers in SQL.
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddArgs(WinConnCom, Args)
                    WinConnCom.ExecuteNonQuery()
                Else
                End If
                ' The fgift row for this gift at the logged-in branch and booth supplies the unit
                ' price, opening stock and current count for a first daylist row. If no row
                ' matches, daylist is left untouched.
                SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddArgs(WinConnCom, Grid1.Rows(i).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No)
                rs = WinConnCom.ExecuteReader
                If rs.Read Then

                    SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddArgs(WinConnCom, userlogin.Booth_No, Grid1.Rows(i).Cells(0).Value, userlogin.Branch_NO)
                    rs1 = WinConnCom.ExecuteReader
                    ' With no daylist row yet, one is built from the fgift values. For a quantity
                    ' of 2 against a talking of 10, a redemption stores 8 in both stock and
                    ' talking, and a return stores 12.
                    If rs1.Read = False Then
                        If EXCOME = False Then
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            Args = New Object() {userlogin.Branch_NO, userlogin.Booth_No, Grid1.Rows(i).Cells(0).Value, Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(2).Value), rs("unpri"), rs("fstock"), Val(Grid1.Rows(i).Cells(3).Value), rs("talking") - Val(Grid1.Rows(i).Cells(3).Value), rs("talking") - Val(Grid1.Rows(i).Cells(3).Value)}
                        Else
                            SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,comeback,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                            Args = New Object() {userlogin.Branch_NO, userlogin.Booth_No, Grid1.Rows(i).Cells(0).Value, Grid1.Rows(i).Cells(1).Value, Val(Grid1.Rows(i).Cells(2).Value), rs("unpri"), rs("fstock"), Val(Grid1.Rows(i).Cells(3).Value), rs("talking") + Val(Grid1.Rows(i).Cells(3).Value), rs("talking") + Val(Grid1.Rows(i).Cells(3).Value)}
                        End If
                    Else
                        ' An existing daylist row is adjusted by the column 3 quantity. A
                        ' redemption raises beuse and lowers stock and talking. A return raises
                        ' comeback, stock and talking.
                        If EXCOME = False Then
                            SQL = "update daylist set beuse=beuse+?,stock=stock-?,talking=talking-? where booth =? and giftno=? and logbrano=?"
                            Args = New Object() {Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), userlogin.Booth_No, Grid1.Rows(i).Cells(0).Value, userlogin.Branch_NO}
                        Else
                            SQL = "update daylist set comeback=comeback+?,stock=stock+?,talking=talking+? where booth =? and giftno=? and logbrano=?"
                            Args = New Object() {Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), userlogin.Booth_No, Grid1.Rows(i).Cells(0).Value, userlogin.Branch_NO}
                        End If
                    End If
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddArgs(WinConnCom, Args)
                    WinConnCom.ExecuteNonQuery()
                    rs1.Close()
                End If
                rs.Close()
                ' The fgift counters move by the quantity even when the select above found no row.
                ' In that case the update matches and changes nothing.
                If EXCOME = False Then
                    SQL = "update fgift set stock=stock-?,talking=talking-?,beuse=beuse+? where giftno=? and logbrano=? and  booth=?"
                Else
                    SQL = "update fgift set stock=stock+?,talking=talking+?,comeback=comeback+? where giftno=? and logbrano=? and  booth=?"
                End If
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddArgs(WinConnCom, Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), Val(Grid1.Rows(i).Cells(3).Value), Grid1.Rows(i).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No)
                WinConnCom.ExecuteNonQuery()
            End If
        Next i

        ' One monthly row per branch with kindno 'A' is keyed by the year and zero-padded month
        ' joined by a slash. Its lottcost accumulates Tcost for both redemptions and returns.
        SQL = "select * from totalrate where logbrano=? and date=? and kindno='A'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, userlogin.Branch_NO, YY & "/" & MM)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values (?,?,'A',?)"
            Args = New Object() {userlogin.Branch_NO, YY & "/" & MM, Tcost}
        Else
            SQL = "update totalrate set lottcost=lottcost+? where logbrano=? and date=? and kindno='A'"
            Args = New Object() {Tcost, userlogin.Branch_NO, YY & "/" & MM}
        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, Args)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ' One row per day and branch sums ToTalPoint, into tickin for a redemption or into
        ' cometick for a return.
        SQL = "select * from teater where date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, LogDay, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            If EXCOME = False Then
                SQL = "insert into teater (date,logbrano,tickin) values (?,?,?);"
            Else
                SQL = "insert into teater (date,logbrano,cometick) values (?,?,?);"
            End If
            Args = New Object() {LogDay, userlogin.Branch_NO, ToTalPoint}
        Else
            If EXCOME = False Then
                SQL = "update teater set tickin=tickin+?  where date=? and logbrano=?;"
            Else
                SQL = "update teater set cometick=cometick+?  where date=? and logbrano=?;"
            End If
            Args = New Object() {ToTalPoint, LogDay, userlogin.Branch_NO}
        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddArgs(WinConnCom, Args)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ' Reaching here means every posting succeeded. The form is then reset for the next
        ' transaction.
        WinConn.Close()
        Msg.Text = "交易完成"
        MsgBox("交易完成", MsgBoxStyle.OkOnly, "完成")
        ' ComboEX and, below, EXCOME are returned to False, so the next card is treated as a fresh
        ' redemption rather than a continued or returning one.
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
        exlable.BackColor = System.Drawing.Color.Blue
        exbarcode.Focus()
        GroupBox4.Text = "品名"
        ShowGift.Image = Nothing
        Grid1.Rows.Clear()
        ' The grid is refilled with 12 blank rows so the operator sees empty slots. Their blank
        ' codes keep them out of the posting loop above.
        For j = 1 To 12
            Grid1.Rows.Add("")
        Next j
        exbarcode.Focus()
        Exit Sub

' On any failure, card polling stops, the error number and text are shown, and each of the two
' connections still open is closed. The form is not reset, so the grid keeps its rows and the
' ticket count stays as it was.
SqlERROR:
        _cardPolling.StopPolling()
        InsrtMSG.Visible = False
        MsgBox(Err.Number & Err.Description, MsgBoxStyle.OkOnly, "error")
        If pConn.State = ConnectionState.Open Then pConn.Close()
        If WinConn.State = ConnectionState.Open Then WinConn.Close()

    End Sub

End Class
