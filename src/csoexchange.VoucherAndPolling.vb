' Handles the exchange form's voucher settlement, the contact card reader polling timer, and
' several button handlers. The settlement click runs one ODBC connection through a fixed chain of
' select-then-insert-or-update steps across fgift, daylist, totalrate, teater and paybox. Each
' step builds a fresh OdbcCommand and fills its positional parameters through AddSqlValue. The
' reader timer and Button16 share the flags VIP_ST, RF_ST, PressSTOP, ReaderReady and
' ReadCardOnly. Button16 sets ReadCardOnly to 1 and PressSTOP, which later decides what the timer
' does.
Imports System.IO.Ports
Imports System.Data.Odbc
Imports System.Threading

Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    Private Sub AddSqlValue(ByVal value As Object)
        If value Is Nothing OrElse IsDBNull(value) Then value = ""
        WinConnCom.Parameters.AddWithValue("@p" & WinConnCom.Parameters.Count, value)
    End Sub

    ''' <summary>
    ''' Settles the vouchers in Grid1 against stock and the branch totals, then clears the form.
    ''' Grid1 cell 0 holds the gift number, cell 1 the name, cell 2 the ticket value and cell 3 the
    ''' quantity.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim i As Integer
        YY = Trim(Str(DateAndTime.Year(Today)))
        ' Pads the month to two digits: month 3 gives Str " 3", trimmed to "3", then "003", and
        ' the rightmost two are "03".
        MM = Strings.Right("00" + Trim(Str(DateAndTime.Month(Today))), 2)
        DD = Strings.Right("00" + Trim(Str(DateAndTime.Day(Today))), 2)
        ' Refuses to post unless the current calendar month equals the working month Workmon, in
        ' the YY/MM form built above.
        If Workmon <> YY + "/" + MM Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' Rejects the exchange when entered tickets exceed Paper_total by more than Loseqty: 120
        ' tickets against 100 with Loseqty 10 gives 20 > 10.
        If Val(exticket.Text) - Val(Paper_total.Text) > Loseqty Then
            MsgBox(GLang(userlogin.Area_Loca, "msgticketlimit") + ">" + CStr(Loseqty), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' An already open shared connection makes the click do nothing, so a second run cannot
        ' start on the same WinConn.
        If WinConn.State = ConnectionState.Open Then Exit Sub
        ' There is no Catch here. A failing command ends the sub through Finally, which closes the
        ' readers and the connection. The message and the form reset below are skipped, and any
        ' rows already written stay written.
        Try
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Tcost collects the cost of every gift found in fgift, as unpri × quantity. It is added
        ' to totalrate and paybox after the loop.
        Tcost = 0
        For i = 0 To Grid1.Rows.Count - 1
            SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(Grid1.Rows(i).Cells(0).Value)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(userlogin.Booth_No)
            rs = WinConnCom.ExecuteReader
            If rs.Read = True Then
                ' The fgift reader rs stays open while daylist is queried and written, because the
                ' insert branch still reads unpri, fstock and talking from it.
                Tcost = Tcost + rs("unpri") * Val(Grid1.Rows(i).Cells(3).Value)
                SQL = "select * from daylist where booth =? and giftno=? and logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                AddSqlValue(userlogin.Booth_No)
                AddSqlValue(Grid1.Rows(i).Cells(0).Value)
                AddSqlValue(userlogin.Branch_NO)
                rs1 = WinConnCom.ExecuteReader
                ' The first posting of a gift for this booth creates its daylist row. Later
                ' postings add to beuse and subtract from stock and talking.
                If rs1.Read = False Then
                    SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values (?,?,?,?,?,?,?,?,?,?);"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlValue(userlogin.Branch_NO)
                    AddSqlValue(userlogin.Booth_No)
                    AddSqlValue(Grid1.Rows(i).Cells(0).Value)
                    AddSqlValue(tTransfer(Grid1.Rows(i).Cells(1).Value))
                    AddSqlValue(Val(Grid1.Rows(i).Cells(2).Value))
                    AddSqlValue(rs("unpri"))
                    AddSqlValue(rs("fstock"))
                    AddSqlValue(Val(Grid1.Rows(i).Cells(3).Value))
                    ' On insert, stock and talking both start from fgift's talking less the
                    ' quantity. prestk takes fstock.
                    AddSqlValue(rs("talking") - Val(Grid1.Rows(i).Cells(3).Value))
                    AddSqlValue(rs("talking") - Val(Grid1.Rows(i).Cells(3).Value))
                Else
                    SQL = "update daylist set beuse=beuse+?,stock=stock-?,talking=talking-? where booth =? and giftno=? and logbrano=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    AddSqlValue(Val(Grid1.Rows(i).Cells(3).Value))
                    AddSqlValue(Val(Grid1.Rows(i).Cells(3).Value))
                    AddSqlValue(Val(Grid1.Rows(i).Cells(3).Value))
                    AddSqlValue(userlogin.Booth_No)
                    AddSqlValue(Grid1.Rows(i).Cells(0).Value)
                    AddSqlValue(userlogin.Branch_NO)
                End If
                WinConnCom.ExecuteNonQuery()
                rs1.Close()
            End If
            rs.Close()

            ' Runs for every grid row, whether or not fgift had a match. A gift number with no row
            ' updates nothing.
            SQL = "update fgift set stock=stock-?,talking=talking-?,beuse=beuse+? where giftno=? and logbrano=? and  booth=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(Val(Grid1.Rows(i).Cells(3).Value))
            AddSqlValue(Val(Grid1.Rows(i).Cells(3).Value))
            AddSqlValue(Val(Grid1.Rows(i).Cells(3).Value))
            AddSqlValue(Grid1.Rows(i).Cells(0).Value)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(userlogin.Booth_No)
            WinConnCom.ExecuteNonQuery()
        Next
        ' totalrate is keyed by the month in "YY/MM" form with kind 'A'. One row per branch and
        ' month accumulates lottcost.
        SQL = "select * from totalrate where logbrano=? and date=? and kindno='A'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddSqlValue(userlogin.Branch_NO)
        AddSqlValue(YY & "/" & MM)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values (?,?,'A',?)"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(YY & "/" & MM)
            AddSqlValue(Tcost)
        Else
            SQL = "update totalrate set lottcost=lottcost+? where logbrano=? and date=? and kindno='A'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(Tcost)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(YY & "/" & MM)
        End If
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        ' teater is keyed by LogDay instead of the calendar month, so its totals accumulate per
        ' logged day.
        SQL = "select * from teater where date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddSqlValue(LogDay)
        AddSqlValue(userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into teater (date,logbrano,tickin,shorttick,tpaperin,bpaperin) values (?,?,?,?,?,?);"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(LogDay)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(Val(exticket.Text))
            ' shorttick is Paper_total minus tickets entered: 100 paper against 95 tickets adds 5.
            ' tpaperin is the part of Paper_total not counted in Bpaperin.
            AddSqlValue(Val(Paper_total.Text) - Val(exticket.Text))
            AddSqlValue(Val(Paper_total.Text) - Bpaperin)
            AddSqlValue(Bpaperin)
        Else
            SQL = "update teater set tickin=tickin+?,shorttick=shorttick+?,tpaperin=tpaperin+?,bpaperin=bpaperin+?  where date=? and logbrano=?;"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(Val(exticket.Text))
            AddSqlValue(Val(Paper_total.Text) - Val(exticket.Text))
            AddSqlValue(Val(Paper_total.Text) - Bpaperin)
            AddSqlValue(Bpaperin)
            AddSqlValue(LogDay)
            AddSqlValue(userlogin.Branch_NO)
        End If
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ' paybox uses "YY-MM" with a hyphen, unlike totalrate's "YY/MM". The branch number fills
        ' both brano and logbrano, and only rows with an empty ban match.
        SQL = "select * from paybox where ban='' and brano=? and date=? and logbrano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        AddSqlValue(userlogin.Branch_NO)
        AddSqlValue(YY & "-" & MM)
        AddSqlValue(userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read = False Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values (?,?,?,?,?,?,'')"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(YY & "-" & MM)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(tTransfer(userlogin.Branch_Name))
            AddSqlValue(Val(exticket.Text))
            AddSqlValue(Tcost)
        Else
            SQL = "update paybox set ticket=ticket+?,cost=cost+? where ban='' and brano=? and date=? and logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            AddSqlValue(Val(exticket.Text))
            AddSqlValue(Tcost)
            AddSqlValue(userlogin.Branch_NO)
            AddSqlValue(YY & "-" & MM)
            AddSqlValue(userlogin.Branch_NO)
        End If
        WinConnCom.ExecuteNonQuery()
        rs.Close()
        WinConn.Close()
        Finally
            ' rs1 is only assigned when a gift was found, so it may still be Nothing here.
            If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            WinConn.Close()
        End Try
        ' These lines run only after every write succeeded. They reset the grids, counters and
        ' barcode entry for the next exchange.
        MsgBox(GLang(userlogin.Area_Loca, "msgdone"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgend"))
        Grid1.Rows.Clear()
        Grid2.Rows.Clear()
        Me.Paper_total.Text = 0
        exbarcode.Text = ""
        exticket.Text = 0
        exbarcode.Focus()
        GroupBox6.Visible = False
        GroupBox3.Enabled = True
        GroupBox6.Text = "兌換券兌換"
    End Sub

    ''' <summary>
    ''' Each tick either stops on PressSTOP, opens the reader if needed, hands an inserted card to
    ''' IC_Start or IC_Read, or exchanges three reader commands. It does nothing unless VIP_ST is
    ''' set.
    ''' </summary>
    Private Sub Pollreader_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            If PressSTOP = True Then
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                IcCloseReader()
                Exit Sub
            End If

            If ReaderReady = False Then
                IcOpenReader()
            End If

            ' Rechecked after IcOpenReader, so a reader opened on this tick is polled right away.
            If ReaderReady = True Then
                If IcCardIn() Then
                    Pollreader.Enabled = False
                    InsrtMSG.Visible = False
                    ' When a contact card is found, any RF polling stops so only this card gets
                    ' read. ReadCardOnly = 1, set by Button16, chooses IC_Start over IC_Read.
                    If RF_ST Then _cardPolling.StopPolling()
                    If ReadCardOnly = 1 Then
                        IC_Start()
                    Else
                        IC_Read()
                    End If
                Else
                    ' The timer is stopped while the three commands run. It is re-enabled only if
                    ' none of them returns "NULL", and a "NULL" reply closes the reader and hides
                    ' the insert prompt.
                    Pollreader.Enabled = False
                    ' Asc turns each letter into its character code, so this command string is
                    ' "4,69,71,70".
                    If ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("F")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If

                    If ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("R") & "," & Asc("F")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If

                    If ICreader_DATA(Reader, "4," & Asc("E") & "," & Asc("G") & "," & Asc("O")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    ' No card yet and the reader answered, so polling goes on and the insert
                    ' prompt stays visible.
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
        csocombocard.Show()
    End Sub


    ''' <summary>
    ''' Opens the KeyData overlay to edit the quantity (cell 3) of the current Grid1 row. Nothing
    ''' happens on an empty grid or a row with no gift number.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim xx, ypos As Integer
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then
            Exit Sub
        End If
        If KeyData.Visible = False And Grid1.CurrentCell.RowIndex >= 0 Then
            Grid1.CurrentCell = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3)
            ' The overlay's position is the cell's display rectangle offset by the grid's own
            ' position on the form, so KeyData sits exactly over the cell.
            xx = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Left + Grid1.Left
            ypos = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Top + Grid1.Top
            ' Disabling Grid1 keeps the current cell from changing while KeyData edits its value.
            Grid1.Enabled = False
            KeyData.Visible = True
            KeyData.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            KeyData.Top = ypos
            KeyData.Left = xx
            KeyData.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            KeyData.Focus()
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        paperno.Text = ""
        paperno.Focus()
    End Sub

    ''' <summary>
    ''' Switches to QR entry. It stops RF polling, asks the contact reader timer to stop through
    ''' PressSTOP, and sets ReadCardOnly so a later card read goes to IC_Start.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        InsrtMSG.Visible = False
        Button9.Enabled = True
        ReadCardOnly = 1
        If RF_ST = True Then _cardPolling.StopPolling()
        If VIP_ST = True Then PressSTOP = True
        Panel3.Visible = True
        YY = Trim(Str(DateAndTime.Year(Today)))
        MM = Strings.Right("00" + Trim(Str(DateAndTime.Month(Today))), 2)
        DD = Strings.Right("00" + Trim(Str(DateAndTime.Day(Today))), 2)
        ' The month check runs after polling is stopped and Panel3 shown. On a mismatch those
        ' changes stay, and only the QR focus is skipped.
        If Workmon <> YY + "/" + MM Then
            MsgBox(GLang(userlogin.Area_Loca, "msgworkerror"), MsgBoxStyle.OkOnly, GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        QrCode.Text = ""
        QrCode.Focus()
    End Sub
End Class
