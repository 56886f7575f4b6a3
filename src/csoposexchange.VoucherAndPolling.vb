' Redeems exchange tickets for gifts, drives an IC card reader poll, and handles several small
' buttons on this form. Button12 walks the gift rows in Grid1, moves stock counters in fgift and
' daylist, and sums each row's cost into Tcost; it then adds that cost and the ticket counts to
' the totalrate, teater and paybox tables. Handlers share SQL, WinConnCom, rs, rs1, YY, MM and DD,
' which none of them declare, so each handler overwrites what another left there. Pollreader runs
' as a timer that re-arms itself until a card appears or a reader command fails. Button16 sets
' ReadCardOnly and PressSTOP, which the timer acts on at its next tick.
Imports System.Data.Odbc

Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' YY is the year as digits, and MM and DD are zero-padded to two characters: month 3 gives
        ' Str " 3", Trim "3", "003", and Right 2 gives "03".
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' Redemption is refused unless Workmon equals the current year and month joined by "/".
        If Workmon <> YY + "/" + MM Then MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        ' Blocks redemption when tickets exceed the paper total by more than Loseqty: exticket 10,
        ' Paper_total 7 and Loseqty 2 give 3 > 2, so it stops.
        If Val(exticket.Text) - Val(Paper_total.Text) > Loseqty Then MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit") + ">" & Loseqty, MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        ' If WinConn is already open the handler returns without doing anything; otherwise it
        ' builds and opens a new connection from WinGiftStr.
        If WinConn.State = ConnectionState.Open Then Exit Sub Else WinConn = New OdbcConnection(WinGiftStr) : WinConn.Open()
        Try
        ' Tcost totals unpri times the quantity in column 3 over the rows found in fgift: unpri 50
        ' with quantity 3 adds 150.
        Tcost = 0
        ' Grid columns as used here: 0 is the gift number, 1 the gift name, 2 the ticket value
        ' stored in untick, and 3 the quantity redeemed.
        For j As Integer = 0 To Grid1.Rows.Count - 1
            SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", Grid1.Rows(j).Cells(0).Value & "")
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Booth_No)
            rs = WinConnCom.ExecuteReader
            ' A gift missing from fgift adds no cost and no daylist change, but the fgift update
            ' below still runs for it.
            If rs.Read = True Then
                Tcost = Tcost + rs("unpri") * Val(Grid1.Rows(j).Cells(3).Value)
                SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("?", userlogin.Booth_No)
                WinConnCom.Parameters.AddWithValue("?", Grid1.Rows(j).Cells(0).Value & "")
                WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                ' rs stays open while rs1 is read, because the insert takes unpri, fstock and
                ' talking from rs.
                rs1 = WinConnCom.ExecuteReader
                ' A new daylist row starts with prestk set to fstock and beuse set to the
                ' quantity; stock and talking both become fgift talking minus the quantity, e.g.
                ' talking 20 and quantity 3 give 17.
                If rs1.Read = False Then
                    SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                    WinConnCom.Parameters.AddWithValue("?", userlogin.Booth_No)
                    WinConnCom.Parameters.AddWithValue("?", Grid1.Rows(j).Cells(0).Value & "")
                    WinConnCom.Parameters.AddWithValue("?", Grid1.Rows(j).Cells(1).Value & "")
                    WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(2).Value))
                    WinConnCom.Parameters.AddWithValue("?", rs("unpri"))
                    WinConnCom.Parameters.AddWithValue("?", rs("fstock"))
                    WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(3).Value))
                    WinConnCom.Parameters.AddWithValue("?", rs("talking") - Val(Grid1.Rows(j).Cells(3).Value))
                    WinConnCom.Parameters.AddWithValue("?", rs("talking") - Val(Grid1.Rows(j).Cells(3).Value))
                Else
                    ' An existing daylist row gets beuse raised, and stock and talking lowered, by
                    ' the row quantity.
                    SQL = "update daylist set beuse=beuse+?,stock=stock-?,talking=talking-? where booth =? and giftno=? and logbrano=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(3).Value))
                    WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(3).Value))
                    WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(3).Value))
                    WinConnCom.Parameters.AddWithValue("?", userlogin.Booth_No)
                    WinConnCom.Parameters.AddWithValue("?", Grid1.Rows(j).Cells(0).Value & "")
                    WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
                End If
                ' Runs whichever daylist insert or update was built above.
                WinConnCom.ExecuteNonQuery()
                rs1.Close()
            End If
            ' rs must be closed before the next row or the totals below reuse it.
            rs.Close()
            ' fgift counters move by the same quantity as daylist, keeping both tables in step for
            ' this booth and branch.
            SQL = "update fgift set stock=stock-?,talking=talking-?,beuse=beuse+? where giftno=? and logbrano=? and  booth=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(3).Value))
            WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(3).Value))
            WinConnCom.Parameters.AddWithValue("?", Val(Grid1.Rows(j).Cells(3).Value))
            WinConnCom.Parameters.AddWithValue("?", Grid1.Rows(j).Cells(0).Value & "")
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Booth_No)
            WinConnCom.ExecuteNonQuery()
        Next
        ' totalrate holds one kind 'A' row per branch and "YYYY/MM" month; lottcost adds this
        ' redemption's Tcost.
        SQL = "select * from totalrate where logbrano=? and date=? and kindno='A'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        WinConnCom.Parameters.AddWithValue("?", YY & "/" & MM)

        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values (?,?,'A',?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("?", YY & "/" & MM)
            WinConnCom.Parameters.AddWithValue("?", Tcost)
        Else
            SQL = "update totalrate set lottcost=lottcost+? where logbrano=? and date=? and kindno='A'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", Tcost)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("?", YY & "/" & MM)
        End If
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        '////++++teater
        SQL = "select * from teater where date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", LogDay)
        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into teater (date,logbrano,tickin,shorttick,tpaperin,bpaperin) values (?,?,?,?,?,?);"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", LogDay)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("?", Val(exticket.Text))
            WinConnCom.Parameters.AddWithValue("?", Val(Paper_total.Text) - Val(exticket.Text))
            WinConnCom.Parameters.AddWithValue("?", Val(Paper_total.Text) - Bpaperin)
            WinConnCom.Parameters.AddWithValue("?", Bpaperin)
        Else
            SQL = "update teater set tickin=tickin+?,shorttick=shorttick+?,tpaperin=tpaperin+?,bpaperin=bpaperin+?  where date=? and logbrano=?;"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", Val(exticket.Text))
            WinConnCom.Parameters.AddWithValue("?", Val(Paper_total.Text) - Val(exticket.Text))
            WinConnCom.Parameters.AddWithValue("?", Val(Paper_total.Text) - Bpaperin)
            WinConnCom.Parameters.AddWithValue("?", Bpaperin)
            WinConnCom.Parameters.AddWithValue("?", LogDay)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        End If
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        ' paybox keys its month as "YYYY-MM" with a dash, unlike totalrate's slash, and uses the
        ' login branch for both brano and logbrano.
        SQL = "select * from paybox where ban='' and brano=? and date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        WinConnCom.Parameters.AddWithValue("?", YY & "-" & MM)
        WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,?,?,?,?,?,'')"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("?", YY & "-" & MM)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            ' The stored branch field is the login branch name passed through vgift_lib.tTransfer.
            WinConnCom.Parameters.AddWithValue("?", vgift_lib.tTransfer(userlogin.Branch_Name) & "")
            WinConnCom.Parameters.AddWithValue("?", Val(exticket.Text))
            ' The first paybox row for the month records this redemption's ticket count and cost;
            ' later ones are added by the update below.
            WinConnCom.Parameters.AddWithValue("?", Tcost)
        Else
            SQL = "update paybox set ticket=ticket+?,cost=cost+? where ban='' and brano=? and date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("?", Val(exticket.Text))
            WinConnCom.Parameters.AddWithValue("?", Tcost)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
            WinConnCom.Parameters.AddWithValue("?", YY & "-" & MM)
            WinConnCom.Parameters.AddWithValue("?", userlogin.Branch_NO)
        End If
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        WinConn.Close()
        Finally
            ' There is no Catch, so a database error still closes readers and the connection, then
            ' propagates and skips the form reset below.
            If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            WinConn.Close()
        End Try
        ' Reached only when every write succeeded; clears both grids, zeroes the totals and
        ' returns focus to barcode entry.
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgend"))
        Grid1.Rows.Clear()
        Grid2.Rows.Clear()
        Paper_total.Text = 0
        exbarcode.Text = "" : exticket.Text = 0
        exbarcode.Focus()
        ' Hides the redemption group, re-enables GroupBox3 and restores the group caption.
        GroupBox6.Visible = False
        GroupBox3.Enabled = True
        GroupBox6.Text = "兌換券兌換"
    End Sub

    ''' <summary>
    ''' Acts only when VIP_ST is set. PressSTOP stops the timer and closes the reader, and a reader
    ''' that is not ready is opened first. A detected card stops the timer and RF polling, then runs
    ''' IC_Start when ReadCardOnly is 1 and IC_Read otherwise.
    ''' </summary>
    Private Sub Pollreader_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            If PressSTOP = True Then Pollreader.Enabled = False : InsrtMSG.Visible = False : IcCloseReader() : Exit Sub
            If ReaderReady = False Then IcOpenReader()
            If ReaderReady = True Then
                If IcCardIn() = True Then
                    Pollreader.Enabled = False : InsrtMSG.Visible = False
                    If RF_ST = True Then _cardPolling.StopPolling()
                    If ReadCardOnly = 1 Then IC_Start() Else IC_Read()
                Else
                    ' The timer is paused while three reader commands are sent, each "4," followed
                    ' by character codes such as AscW("E") = 69. A "NULL" reply to any of them
                    ' closes the reader and ends polling.
                    Pollreader.Enabled = False
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & AscW("E") & "," & AscW("G") & "," & AscW("F")) = "NULL" Then Pollreader.Enabled = False : IcCloseReader() : InsrtMSG.Visible = False : Exit Sub
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & AscW("E") & "," & AscW("R") & "," & AscW("F")) = "NULL" Then Pollreader.Enabled = False : IcCloseReader() : InsrtMSG.Visible = False : Exit Sub
                    If Pcoin_Data.ICreader_DATA(Reader, "4," & AscW("E") & "," & AscW("G") & "," & AscW("O")) = "NULL" Then Pollreader.Enabled = False : IcCloseReader() : InsrtMSG.Visible = False : Exit Sub
                    ' All three commands answered, so polling resumes and the insert-card prompt
                    ' is shown.
                    Pollreader.Enabled = True : InsrtMSG.Visible = True
                End If
            End If
        End If

    End Sub

    Private Sub GroupBox6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox6.Enter

    End Sub

    Private Sub Button13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button13.Click
        memberpromo.Show()
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Button14_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button14.Click
        csocombocard.Show()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Nothing to edit when the grid is empty or the current row has no gift number.
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then Exit Sub
        If KeyData.Visible = False And Grid1.CurrentCell.RowIndex >= 0 Then
            ' Editing always targets column 3, the quantity, whatever cell was selected.
            Grid1.CurrentCell = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3)
            Dim tRectangle As Rectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            ' Cell rectangles are relative to the grid, so the grid's Left and Top are added to
            ' place KeyData over the cell.
            Dim tx As Integer = tRectangle.Left + Grid1.Left
            tRectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            Dim ty As Integer = tRectangle.Top + Grid1.Top
            ' The grid is disabled so the overlay editor takes all input, sized to the column
            ' width and starting with the cell's value.
            Grid1.Enabled = False
            KeyData.Visible = True
            KeyData.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            KeyData.Top = ty
            KeyData.Left = tx
            KeyData.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            KeyData.Focus() ' 把焦點設在它身上，以作編輯
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button15.Click
        paperno.Text = ""
        paperno.Focus()
    End Sub

    ''' <summary>
    ''' Stops card polling and sets ReadCardOnly to 1, so a later card detection goes to IC_Start;
    ''' PressSTOP makes the next VIP timer tick close the reader.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        InsrtMSG.Visible = False
        Button9.Enabled = True
        ReadCardOnly = 1
        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then
            PressSTOP = True
        End If
        ' Panel3 is shown before the work-month check, so it stays visible even when that check
        ' fails.
        Panel3.Visible = True
        YY = Trim(Str(Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        If Workmon <> YY + "/" + MM Then MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror")) : Exit Sub
        ' Clears and focuses QrCode once the work month matches, ready for a scan.
        QrCode.Text = ""
        QrCode.Focus()
    End Sub

End Class
