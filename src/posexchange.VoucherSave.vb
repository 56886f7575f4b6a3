' Saves a gift-voucher exchange and drives the IC card reader for the same form. The save handler
' checks the work month, both grids and the ticket shortfall, then opens its own ODBC connection.
' It deducts each gift's quantity from fgift and daylist stock, adds the gifts' cost to a monthly
' totalrate row, adds ticket counts to a daily teater row and adds tickets and cost to a monthly
' paybox row. The reader timer polls for a card and hands off to IC_Start or IC_Read once one is
' inserted. Form-level fields such as SQL, rs, rs1, WinConn and Tcost are shared across these
' steps.
#Const Debugoff = True
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data
Imports System.IO.Ports
Imports SrCardReader.Pcoin_Data
Imports QRCoder

Partial Public Class posexchange
    Inherits System.Windows.Forms.Form


    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        ' Each part is padded by prefixing "00" and keeping the rightmost two characters, because
        ' Str gives a leading space (removed by Trim) and no zero padding: hour 7 becomes "007"
        ' and then "07".
        LogTime = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Second(TimeOfDay))), 2)
        LogDay = Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)
        ' YY and MM are joined with "/" for the work-month check and totalrate, but with "-" for
        ' paybox, so the two tables key months differently.
        YY = Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Year(Today)))
        MM = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Month(Today))), 2)
        DD = Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Trim(Str(Microsoft.VisualBasic.Day(Today))), 2)


        ' A save is refused unless the session's Workmon equals today's year and month in "YY/MM"
        ' form.
        If Workmon <> YY & "/" & MM Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgworkerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' An empty code in the first row's first cell counts as no gift entered, even if the grid
        ' has rows.
        If Grid1.Rows.Count = 0 OrElse Grid1.Rows(0).Cells(0).Value = "" Then
            MsgBox("贈品未輸入", , "Error")
            Exit Sub
        End If
        If Grid2.Rows.Count = 0 Then
            MsgBox("兌換券未輸入", , "Error")
            Exit Sub
        End If
        ' The shortfall is exticket minus Paper_total. For example, exticket 100 and Paper_total
        ' 95 give 5, which is rejected when Loseqty is 3.
        If (Val(exticket.Text) - Val(Paper_total.Text)) > Loseqty Then
            MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgticketlimit") & ">" & Loseqty, , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            Exit Sub
        End If
        ' If WinConn is already open, the handler returns without any message and writes nothing.
        If WinConn.State = ConnectionState.Open Then Exit Sub
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' There is only a Finally block, so a database error still closes the readers and the
        ' connection, then propagates. The completion message and the form reset below run only
        ' when every write succeeded.
        Try
        ' Tcost adds unpri times quantity only for grid rows whose gift is found in fgift for this
        ' branch and booth. Rows with no match add no cost and get no daylist change.
        Tcost = 0
        For i = 0 To Grid1.Rows.Count - 1
            SQL = "select * from fgift where giftno=? and logbrano='" & userlogin.Branch_NO & "' and  booth='" & userlogin.Booth_No & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            ' Grid1 columns are used as 0 gift number, 1 gift name, 2 untick value and 3 quantity.
            WinConnCom.Parameters.AddWithValue("@giftno", Convert.ToString(Grid1.Rows(i).Cells(0).Value))
            rs = WinConnCom.ExecuteReader()
            If rs.Read Then
                ' For example, unpri 12 with quantity 3 adds 36 to Tcost.
                Tcost = Tcost + rs("unpri") * Val(Grid1.Rows(i).Cells(3).Value)
                ''將數量加入到寄放在展示機上的貨品給自已一份庫存
                SQL = "select * from daylist where booth ='" & userlogin.Booth_No & "' and giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@giftno", Convert.ToString(Grid1.Rows(i).Cells(0).Value))
                rs1 = WinConnCom.ExecuteReader()
                If Not rs1.Read Then
                    ' The first exchange of a gift at this booth creates its daylist row. prestk
                    ' is taken from fgift's fstock, beuse is the quantity, and stock and talking
                    ' are both fgift's talking minus the quantity: talking 50 with quantity 3
                    ' gives 47.
                    SQL = "insert into daylist (logbrano,booth,giftno,gift,untick,unpri,prestk,beuse,stock,talking) values ('" & userlogin.Branch_NO & "','" & userlogin.Booth_No & "',?,?,'" & Val(Grid1.Rows(i).Cells(2).Value) & "'," & "'" & rs("unpri") & "','" & rs("fstock") & "','" & Val(Grid1.Rows(i).Cells(3).Value) & "','" & rs("talking") - Val(Grid1.Rows(i).Cells(3).Value) & "','" & rs("talking") - Val(Grid1.Rows(i).Cells(3).Value) & "');"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@giftno", Convert.ToString(Grid1.Rows(i).Cells(0).Value))
                    WinConnCom.Parameters.AddWithValue("@gift", Convert.ToString(Grid1.Rows(i).Cells(1).Value))
                Else
                    ' When the row exists, it is adjusted relatively: beuse grows by the quantity
                    ' while stock and talking shrink by it.
                    SQL = "update daylist set beuse=beuse+'" & Val(Grid1.Rows(i).Cells(3).Value) & "',stock=stock-'" & Val(Grid1.Rows(i).Cells(3).Value) & "',talking=talking-'" & Val(Grid1.Rows(i).Cells(3).Value) & "' where booth ='" & userlogin.Booth_No & "' and giftno=? and logbrano='" & userlogin.Branch_NO & "'"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@giftno", Convert.ToString(Grid1.Rows(i).Cells(0).Value))
                End If
                ' This runs whichever insert or update was just built, while rs1 is still open,
                ' and rs1 is closed only afterwards.
                WinConnCom.ExecuteNonQuery()
                rs1.Close()
            End If
            rs.Close()
            ''將貨品記入賣貨機的fgift
            SQL = "update fgift set stock=stock-'" & Val(Grid1.Rows(i).Cells(3).Value) & "',talking=talking-'" & Val(Grid1.Rows(i).Cells(3).Value) & "',beuse=beuse+'" & Val(Grid1.Rows(i).Cells(3).Value) & "' where giftno=? and logbrano='" & userlogin.Branch_NO & "' and  booth='" & userlogin.Booth_No & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@giftno", Convert.ToString(Grid1.Rows(i).Cells(0).Value))
            WinConnCom.ExecuteNonQuery()
        Next

        ' totalrate holds one kind "A" row per branch per "YY/MM" month. Tcost is inserted as the
        ' first lottcost or added to the existing one.
        SQL = "select * from totalrate where logbrano='" & userlogin.Branch_NO & "' and date='" & YY & "/" & MM & "' and kindno='A'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        If Not rs.Read Then
            SQL = "insert into totalrate (logbrano,date,kindno,lottcost) values ('" & userlogin.Branch_NO & "','" & YY & "/" & MM & "','A','" & tcost & "')"
        Else
            SQL = "update totalrate set lottcost=lottcost+'" & tcost & "' where logbrano='" & userlogin.Branch_NO & "' and date='" & YY & "/" & MM & "' and kindno='A'"
        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ''將數量紀錄到支票機
        SQL = "select * from teater where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        If Not rs.Read Then
            ' Using Paper_total 95, exticket 100 and Bpaperin 20: tickin gets 100, shorttick gets
            ' -5 (Paper_total minus exticket, the reverse sign of the check above), tpaperin gets
            ' 75 and bpaperin gets 20. An existing row for the day receives the same amounts as
            ' increments.
            SQL = "insert into teater (date,logbrano,tickin,shorttick,tpaperin,bpaperin) values ('" & LogDay & "','" & userlogin.Branch_NO & "','" & Val(exticket.Text) & "','" & Val(Paper_total.Text) - Val(exticket.Text) & "','" & Val(Paper_total.Text) - Bpaperin & "','" & Bpaperin & "');"
        Else
            SQL = "update teater set tickin=tickin+'" & Val(exticket.Text) & "',shorttick=shorttick+'" & Val(Paper_total.Text) - Val(exticket.Text) & "',tpaperin=tpaperin+'" & Val(Paper_total.Text) - Bpaperin & "',bpaperin=bpaperin+'" & Bpaperin & "'  where date='" & LogDay & "' and logbrano='" & userlogin.Branch_NO & "';"
        End If
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.ExecuteNonQuery()
        rs.Close()

        ''傳送資料至大總管
        SQL = "select * from paybox where ban='' and brano='" & userlogin.Branch_NO & "' and date='" & YY & "-" & MM & "' and logbrano='" & userlogin.Branch_NO & "'"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader()
        ' paybox is matched on branch, "YY-MM" month and an empty ban. The branch name is bound
        ' only when a new row is inserted, and later saves add only ticket and cost.
        If Not rs.Read Then
            SQL = "insert into paybox (logbrano,date,brano,branch,ticket,cost,ban) values ('" & userlogin.Branch_NO & "','" & YY & "-" & MM & "','" & userlogin.Branch_NO & "',?,'" & Val(exticket.Text) & "','" & Tcost & "','')"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@branch", Convert.ToString(userlogin.Branch_Name))
        Else
            SQL = "update paybox set ticket=ticket+'" & Val(exticket.Text) & "',cost=cost+'" & Tcost & "' where ban='' and brano='" & userlogin.Branch_NO & "' and date='" & YY & "-" & MM & "' and logbrano='" & userlogin.Branch_NO & "'"
            WinConnCom = New OdbcCommand(SQL, WinConn)
        End If
        WinConnCom.ExecuteNonQuery()
        rs.Close()


        Finally
            ' rs1 is a form field that may be Nothing or still hold a reader from an earlier row,
            ' so each reader is closed only when it exists and is open.
            If rs1 IsNot Nothing AndAlso Not rs1.IsClosed Then rs1.Close()
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            WinConn.Close()
        End Try
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgdone"), , GLanguage.GLang(userlogin.Area_Loca, "msgend"))

        ' Both grids, the totals and the barcode box are reset so the next exchange starts empty.
        ' LocalUser is set back to the logged-in user.
        Grid1.Rows.Clear()
        Grid2.Rows.Clear()
        Paper_total.Text = 0
        exbarcode.Text = ""
        exticket.Text = 0
        exbarcode.Focus()
        GroupBox3.Enabled = True
        GroupBox6.Text = "兌換券兌換"
        LocalUser = userlogin.User_Name
    End Sub 

    ''' <summary>
    ''' The timer acts only while VIP_ST is set, and pressing STOP turns the timer off and closes
    ''' the reader.
    ''' </summary>
    Private Sub Pollreader_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pollreader.Tick
        If VIP_ST = True Then
            If PressSTOP = True Then
                ''按下STOP鍵關閉刷卡機
                Pollreader.Enabled = False
                InsrtMSG.Visible = False
                IcCloseReader()
                Exit Sub
            End If
            ' Opening the reader and checking ReaderReady in the same tick lets a card be detected
            ' on the first tick after opening.
            If ReaderReady = False Then
                ''開啟刷卡機
                IcOpenReader()
            End If
            If ReaderReady = True Then
                ''停止讀取狀態
                If IcCardIn() = True Then
                    Pollreader.Enabled = False
                    InsrtMSG.Visible = False
                    '讀卡
                    If RF_ST = True Then _cardPolling.StopPolling()
                  
                    If ReadCardOnly = 1 Then
                        IC_Start() 'BD_str: 啟動IC卡 功  
                    Else
                        IC_Read() 'BD_str:讀取IC卡
                    End If
                Else
                    ' With no card, the timer stays off while three reader commands are sent. A
                    ' "NULL" reply to any of them closes the reader and leaves polling off, and
                    ' only when all three reply otherwise do the timer and the insert prompt
                    ' resume.
                    Pollreader.Enabled = False
                    If ICreader_DATA(Reader, 4 & "," & Asc("E") & "," & Asc("G") & "," & Asc("F")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If ICreader_DATA(Reader, 4 & "," & Asc("E") & "," & Asc("R") & "," & Asc("F")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    If ICreader_DATA(Reader, 4 & "," & Asc("E") & "," & Asc("G") & "," & Asc("O")) = "NULL" Then
                        Pollreader.Enabled = False
                        IcCloseReader()
                        InsrtMSG.Visible = False
                        Exit Sub
                    End If
                    Pollreader.Enabled = True
                    InsrtMSG.Visible = True
                End If
               
            End If
        End If
    End Sub

   
    Private Sub GroupBox6_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox6.Enter

    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        pospromo.Show()
    End Sub

    Private Sub Grid1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick

    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Call combocard.Show()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' A quantity edit needs a current gift row with a non-empty code.
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then Exit Sub
        If KeyData.Visible = False And Grid1.CurrentCell.RowIndex >= 0 Then
            ' Editing always targets column 3, the quantity.
            Grid1.CurrentCell = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(3)
            ' The cell rectangle is relative to the grid, so adding Grid1's Left and Top places
            ' the KeyData box exactly over the cell on the form. The grid is disabled while the
            ' box holds the cell's current value for editing.
            Dim X As Integer = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Left + Grid1.Left
            Dim Y As Integer = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False).Top + Grid1.Top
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
        ' This clears the paper number field and focuses it for new entry.
        paperno.Text = ""
        paperno.Focus()
    End Sub

End Class
