' Saves a voucher-for-gift exchange. Button12_Click first checks the work month, both grids and
' the ticket shortfall. It then opens WinConn and, for each gift row, reads fgift, inserts or
' updates daylist and decrements fgift, before adding to totalrate, teater and paybox.
' AddSqlValues binds positional parameters to whatever command WinConnCom currently holds, so each
' command is created before its values are added. Pollreader_Tick is a timer loop that opens an IC
' reader, waits for a card and hands off to IC_Start or IC_Read.
Imports System.Data.Odbc
Imports vbnet

Partial Public Class exchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds each value as a string parameter in argument order, which must match the order of the
    ''' "?" marks in WinConnCom's SQL; Nothing and DBNull both become "", so an empty grid cell is
    ''' bound as an empty string rather than NULL.
    ''' </summary>
    Private Sub AddSqlValues(ByVal ParamArray values() As Object)
        For Each value As Object In values
            If value Is Nothing OrElse IsDBNull(value) Then
                WinConnCom.Parameters.AddWithValue("?", "")
            Else
                WinConnCom.Parameters.AddWithValue("?", CStr(value))
            End If
        Next
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Str puts a leading space before positive numbers, which Trim removes; for hour 9 the
        ' steps give "9", then "009", then Right 2 gives "09", so every part is two digits.
        LogTime = Strings.Right("00" + Trim(Str(DateAndTime.Hour(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(DateAndTime.Minute(TimeOfDay))), 2) + ":" + Strings.Right("00" + Trim(Str(DateAndTime.Second(TimeOfDay))), 2)
        LogDay = Trim(Str(DateAndTime.Year(Today))) + "-" + Strings.Right("00" + Trim(Str(DateAndTime.Month(Today))), 2) + "-" + Strings.Right("00" + Trim(Str(DateAndTime.Day(Today))), 2)

        ' YY and MM are joined with "/" for the work month and totalrate keys, and with "-" for
        ' paybox keys.
        YY = Trim(Str(DateAndTime.Year(Today)))
        MM = Strings.Right("00" + Trim(Str(DateAndTime.Month(Today))), 2)
        DD = Strings.Right("00" + Trim(Str(DateAndTime.Day(Today))), 2)

        ' Saving is refused unless Workmon equals today's year and month in YY/MM form.
        If Workmon <> YY + "/" + MM Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If

        ' A blank gift code in the first row counts as no gift entered.
        If Grid1.Rows.Count = 0 OrElse Grid1.Rows(0).Cells(0).Value = "" Then
            MsgBox("贈品未輸入", , "Error")
            Exit Sub
        End If
        If Grid2.Rows.Count = 0 Then
            MsgBox("兌換券未輸入", , "Error")
            Exit Sub
        End If

        ' Blocks a save when the shortfall exceeds Loseqty; with exticket 120, Paper_total 100 and
        ' Loseqty 10, the difference 20 is over 10, so nothing is written.
        If Val(exticket.Text) - Val(Paper_total.Text) > Loseqty Then
            MsgBox(GLang(userlogin.Area_Loca, "msgticketlimit") + ">" + CStr(Loseqty), , GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' An already open connection makes the click return without saving or showing any message.
        If WinConn.State = ConnectionState.Open Then Exit Sub

        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' With no Catch, a failing query still closes the readers and connection in Finally, but
        ' the exception propagates and the success message and reset below are skipped.
        Try
        ' Tcost sums unit price times quantity for the gifts found in fgift, and is later added to
        ' both totalrate and paybox.
        Tcost = 0

        ' Grid1 columns as used here: 0 is the gift code, 1 the gift name, 2 the value stored as
        ' untick, and 3 the quantity.
        For I As Integer = 0 To Grid1.Rows.Count - 1

            SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            AddSqlValues(Grid1.Rows(I).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No)
            ' rs stays open while rs1 is read and daylist is written, because the insert takes
            ' unpri, fstock and talking from it; it is closed only after that work.
            rs = WinConnCom.ExecuteReader
            If rs.Read() Then

                '計算成本

                Tcost = Tcost + (rs("unpri") * Val(Grid1.Rows(I).Cells(3).Value))

                SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                AddSqlValues(userlogin.Booth_No, Grid1.Rows(I).Cells(0).Value, userlogin.Branch_NO)
                rs1 = WinConnCom.ExecuteReader
                Dim dayValues() As Object
                ' A new daylist row takes prestk from fstock, and sets stock and talking to
                ' fgift's talking minus the quantity; talking 50 with quantity 3 stores 47 in
                ' both.
                If Not rs1.Read() Then
                    SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values (?,?,?,?,'" & Val(Grid1.Rows(I).Cells(2).Value) & "'," & "'" & rs("unpri") & "','" & rs("fstock") & "','" & Val(Grid1.Rows(I).Cells(3).Value) & "','" & (rs("talking") - Val(Grid1.Rows(I).Cells(3).Value)) & "','" & (rs("talking") - Val(Grid1.Rows(I).Cells(3).Value)) & "');"
                    dayValues = New Object() {userlogin.Branch_NO, userlogin.Booth_No, Grid1.Rows(I).Cells(0).Value, Grid1.Rows(I).Cells(1).Value}
                Else
                    ' An existing row has the quantity added to beuse and subtracted from stock
                    ' and talking; the quantity is written into the SQL text and only the keys are
                    ' bound.
                    SQL = "update daylist set beuse=beuse+'" & Val(Grid1.Rows(I).Cells(3).Value) & "',stock=stock-'" & Val(Grid1.Rows(I).Cells(3).Value) & "',talking=talking-'" & Val(Grid1.Rows(I).Cells(3).Value) & "' where booth =? and giftno=? and logbrano=?"
                    dayValues = New Object() {userlogin.Booth_No, Grid1.Rows(I).Cells(0).Value, userlogin.Branch_NO}
                End If
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                ' dayValues follows each statement's own key order, because the insert and the
                ' update list the keys differently.
                AddSqlValues(dayValues)
                WinConnCom.ExecuteNonQuery()
                rs1.Close()
            End If
            rs.Close()
            '主檔
            SQL = "update fgift set stock=stock-'" & Val(Grid1.Rows(I).Cells(3).Value) & "',talking=talking-'" & Val(Grid1.Rows(I).Cells(3).Value) & "',beuse=beuse+'" & Val(Grid1.Rows(I).Cells(3).Value) & "' where giftno=? and logbrano=? and  booth=?"
            ' Runs outside the If, so it runs for every row; when the select found nothing, this
            ' update uses the same keys and changes no row.
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            AddSqlValues(Grid1.Rows(I).Cells(0).Value, userlogin.Branch_NO, userlogin.Booth_No)
            WinConnCom.ExecuteNonQuery()
        Next

        '總成本

        SQL = "select * from totalrate where logbrano=? and date='" & YY & "/" & MM & "' and kindno='" & "A" & "'"
        ' totalrate holds one row per branch, YY/MM month and kindno "A", and lottcost accumulates
        ' Tcost.
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader

        If Not rs.Read() Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values (?,'" & YY & "/" & MM & "','" & "A" & "','" & Tcost & "')"
        Else
            SQL = "update totalrate set lottcost=lottcost+'" & Tcost & "' where logbrano=? and date='" & YY & "/" & MM & "' and kindno='" & "A" & "'"
        End If
        ' Both the insert and the update have exactly one "?", for the branch.
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(userlogin.Branch_NO)
        WinConnCom.ExecuteNonQuery()

        rs.Close()

        ' teater holds one row per LogDay and branch, accumulating the ticket and paper totals of
        ' every save that day.
        SQL = "select * from teater where date='" & LogDay & "' and logbrano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If Not rs.Read() Then
            ' With Paper_total 100, exticket 90 and Bpaperin 30, this stores tickin 90, shorttick
            ' 10, tpaperin 70 and bpaperin 30.
            SQL = "insert into teater (date,logbrano,tickin,shorttick,tpaperin,bpaperin) values ('" & LogDay & "',?,'" & Val(exticket.Text) & "','" & Val(Paper_total.Text) - Val(exticket.Text) & "','" & Val(Paper_total.Text) - Bpaperin & "','" & Bpaperin & "');"
        Else
            SQL = "update teater set tickin=tickin+'" & Val(exticket.Text) & "',shorttick=shorttick+'" & Val(Paper_total.Text) - Val(exticket.Text) & "',tpaperin=tpaperin+'" & Val(Paper_total.Text) - Bpaperin & "',bpaperin=bpaperin+'" & Bpaperin & "'  where date='" & LogDay & "' and logbrano=?;"
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(userlogin.Branch_NO)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ' The paybox key is the YY-MM month with an empty ban, and Branch_NO is bound to both
        ' brano and logbrano.
        SQL = "select * from paybox where ban='' and brano=? and date='" & YY & "-" & MM & "' and logbrano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(userlogin.Branch_NO, userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        Dim payValues() As Object
        If Not rs.Read() Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,'" & YY & "-" & MM & "',?,?,'" & Val(exticket.Text) & "','" & Tcost & "','')"
            ' The insert needs three values: the branch number twice, then the branch name passed
            ' through vgift_lib.tTransfer.
            payValues = New Object() {userlogin.Branch_NO, userlogin.Branch_NO, vgift_lib.tTransfer(userlogin.Branch_Name)}
        Else
            SQL = "update paybox set ticket=ticket+'" & Val(exticket.Text) & "',cost=cost+'" & Tcost & "' where ban='' and brano=? and date='" & YY & "-" & MM & "' and logbrano=?"
            payValues = New Object() {userlogin.Branch_NO, userlogin.Branch_NO}
        End If
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        AddSqlValues(payValues)
        WinConnCom.ExecuteNonQuery()

        rs.Close()

        Finally
            ' Only readers still open are closed, covering the case where an exception stopped the
            ' loop mid-row.
            If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            WinConn.Close()
        End Try

        MsgBox(GLang(userlogin.Area_Loca, "msgdone"), , GLang(userlogin.Area_Loca, "msgend"))

        Grid1.Rows.Clear()
        Grid2.Rows.Clear()

        ' Totals and the barcode entry are reset so the next exchange starts from zero with the
        ' cursor in exbarcode.
        Paper_total.Text = 0
        exbarcode.Text = ""
        exticket.Text = 0
        exbarcode.Focus()

        GroupBox6.Visible = False
        GroupBox3.Enabled = True
        GroupBox6.Text = "兌換券兌換"
        LocalUser = userlogin.User_Name
    End Sub

    Private Sub Pollreader_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pollreader.Tick
        ' The tick does nothing unless VIP_ST is set.
        If VIP_ST Then
            If PressSTOP Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                Call IcCloseReader()
                Exit Sub
            End If

            ' Opening is retried on each tick until ReaderReady becomes true.
            If ReaderReady = False Then Call IcOpenReader()

            If ReaderReady Then
                ' On a card, polling and the prompt stop, RF polling stops if RF_ST is set, and
                ' ReadCardOnly = 1 selects IC_Start, otherwise IC_Read.
                If IcCardIn() Then
                    Pollreader.Enabled = False
                    InsrtMSG.Visible = False
                    If RF_ST Then _cardPolling.StopPolling()
                    If ReadCardOnly = 1 Then IC_Start() Else IC_Read()
                Else
                    ' The timer stays off while the three reader commands run, so ticks cannot
                    ' overlap; each command is "4," followed by character codes, such as
                    ' "4,69,71,70" for E, G, F.
                    Pollreader.Enabled = False
                    ' A "NULL" reply to any of the three commands closes the reader and ends
                    ' polling without re-enabling the timer.
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("O")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    ' Polling and the insert-card prompt resume only when all three commands
                    ' return something other than "NULL".
                    Pollreader.Enabled = True
                    InsrtMSG.Visible = True
                End If
            End If
        End If
    End Sub

    Private Sub GroupBox6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox6.Enter

    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        memberpromo.Show()
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        combocard.Show()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Editing requires a current row that has a gift code.
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then Exit Sub
        If Not KeyData.Visible And Grid1.CurrentCell.RowIndex >= 0 Then
            Dim X As Integer, Y As Integer

            ' Editing always moves to column 3, the quantity used in the cost and stock updates.
            Grid1.CurrentCell = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3)

            ' The cell rectangle is relative to Grid1, so Grid1's Left and Top are added to place
            ' KeyData over the cell.
            X = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Left + Grid1.Left
            Y = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Top + Grid1.Top

            ' Grid1 is locked while KeyData is shown, so the current cell cannot change during
            ' input.
            Grid1.Enabled = False
            KeyData.Visible = True
            KeyData.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            KeyData.Top = Y
            KeyData.Left = X
            KeyData.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            KeyData.Focus()

        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        paperno.Text = "" : paperno.Focus()
    End Sub

End Class
