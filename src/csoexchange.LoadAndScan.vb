' Loads the branch, system and port settings when the form opens, then handles gift scanning and
' quantity edits on Grid1. Each scan or quantity change opens WinConn, checks the booth stock and
' adds or updates a row. It then recomputes exticket and the gap to Paper_total shown in
' GroupBox6. EXCOME switches between exchange mode and return mode, and stock limits are enforced
' only in exchange mode. The handlers treat an open WinConn as a lookup still in progress, and
' Enter is ignored while it is open.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Drawing.Graphics

Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Settings are copied from userlogin before any query runs, because WinGiftStr and MDBStr are
    ''' needed to open the two connections below.
    ''' </summary>
    Private Sub csoexchange_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AreaNO = userlogin.Area_Loca
        PCOINStr = userlogin.PCOIN_Str
        WinGiftStr = userlogin.WinGift_Str
        FunCardStr = userlogin.VIPCard_Str
        MDBStr = userlogin.MDB_Str
        ViPIDSTR = userlogin.VipID_STR
        newViPIDSTR = userlogin.NewViPID_STR
        newViPIDSTR2 = userlogin.NewViPID_STR2
        HostURL = userlogin.Host_URL
        URL = userlogin.Branch_Url
        SmallURL = userlogin.URL_Small
        VIP_ST = False
        RF_ST = False
        Picpath = userlogin.PiC_Root
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' When the branch has no logstore row, the form shows an error and stops here. ClearData,
        ' the LCD setup and the language conversion further down are then never run.
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' The year and a two-digit month are joined with a slash. Right("00" & "3", 2) turns
            ' month 3 into "03", and a two-digit month such as 11 stays "11".
            Workmon = Trim(Str(Year(rs!workmon))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs!workmon))), 2)
            Tickmon = Trim(Str(Year(rs!tickmon))) & "/" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(rs!tickmon))), 2)
        Else
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLanguage.GLang(userlogin.Area_Loca, "msgerror"), , "Error")
            Exit Sub
        End If

        rs.Close()
        ' Only the first row of the system table is read. If it has no rows, Sname, Loseqty,
        ' UseDay, autoeaterok and exRate keep whatever values they had before.
        SQL = "Select * from system"
        WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            Sname = rs!cname
            Loseqty = rs!exticket
            UseDay = rs!useday
            autoeaterok = rs!autoeaterok
            exRate = rs!exrate
        End If
        rs.Close()
        WinConn.Close()
        ' Button17 shows the rate as a percentage, so an exrate of 80 displays as "80%".
        Button17.Text = exRate & "%"
        MDBConn = New OleDb.OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDb.OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            cbPrinter = Trim(Mrs!tickprinter)
            LCD = Mrs!showlcd
            cbReader = Trim(Mrs!rfport)
            ' The RF reader is set up only when rfport holds something other than the literal text
            ' NULL, in any letter case. RF_ST records that it was set up.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If

            IC_Port = Mrs!icreader
            ' An icreader value of 0 means no IC reader is configured, so VIP_ST stays False.
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
        End If
        Mrs.Close()
        MDBConn.Close()
        ' The port from userlogin replaces the showlcd value read from comports above, so that
        ' value is never used.
        LCD = userlogin.LCD_Port
        If LCD > 0 Then
            ' Chr(12) is sent first. Then both display lines are written with the same "qE" and
            ' "qF" prefixes that the scan and quantity handlers use.
            Send_Display(LCD, Chr(12))
            ' A label is followed by "0" right-aligned in a 20-character field: 19 spaces, then
            ' the digit.
            LcdData = "原來票數:" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
            LcdData = "剩餘票數:" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Space(20) & "0", 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
        End If
        ' The form starts in exchange mode with a zero ticket total, before focus moves to the
        ' barcode box.
        SelReader = 1
        exticket.Text = 0
        EXCOME = False
        ClearData()
        exbarcode.Focus()
        If userlogin.Lang_X = "C" Then
            Dim icount As Integer = 0
            ' The form caption is converted on its own, because the loop below only covers child
            ' controls.
            Text = StrConv(Text, VbStrConv.SimplifiedChinese, 2052)
            ' icount indexes Controls in step with the loop. Labels and buttons are converted
            ' directly, and containers go to exChangSimpLe.
            For Each var As Object In Me.Controls
                If TypeOf (Controls(icount)) Is Label Then Controls(icount).Text = StrConv(Controls(icount).Text, VbStrConv.SimplifiedChinese, 2052)
                If TypeOf (Controls(icount)) Is Button Then Controls(icount).Text = StrConv(Controls(icount).Text, VbStrConv.SimplifiedChinese, 2052)
                If TypeOf (Controls(icount)) Is GroupBox Then vgift_lib.exChangSimpLe(Controls(icount))
                If TypeOf (Controls(icount)) Is Panel Then vgift_lib.exChangSimpLe(Controls(icount))
                If TypeOf (Controls(icount)) Is MenuStrip Then vgift_lib.exChangSimpLe(Controls(icount))
                icount += 1
            Next
            ' Column header text is not a child control, so each grid's headers are converted
            ' separately.
            For fild = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(fild).HeaderText = StrConv(Grid1.Columns(fild).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next
            For fild = 0 To Grid2.ColumnCount - 1
                Grid2.Columns(fild).HeaderText = StrConv(Grid2.Columns(fild).HeaderText, VbStrConv.SimplifiedChinese, 2052)
            Next
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Switching to return mode is allowed only when the ticket total is 0, so rows already
        ' scanned are never mixed across modes.
        If CDbl(exticket.Text) <> 0 Then
            Exit Sub
        End If


        ' DefaultButton2 makes No the default answer, so pressing Enter by mistake keeps the
        ' current mode.
        Result = MsgBox("是否要切換到贈出退回?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "贈出退回")
        If Result = MsgBoxResult.No Then
            Exit Sub
        End If
        ClearData()
        EXCOME = True
        exlable.Text = Button3.Text
        exlable.BackColor = Color.Red
        exbarcode.Focus()
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' The barcode box is cleared before the total check, so it is emptied even when the mode
        ' switch is refused.
        exbarcode.Text = ""
        exbarcode.Focus()
        If CDbl(exticket.Text) <> 0 Then
            Exit Sub
        End If
        ClearData()
        EXCOME = False
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
    End Sub

    Private Sub exbarcode_Click(sender As System.Object, e As System.EventArgs) Handles exbarcode.Click
        exbarcode.Text = ""
    End Sub


    Private Sub exbarcode_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles exbarcode.KeyPress
        If InsrtMSG.Visible Then
            Exit Sub
        End If
        ' Enter submits the scan. Any other key falls through to the uppercase conversion at the
        ' end of this handler.
        If Asc(e.KeyChar) = 13 Then
            ' Pressing Enter on an empty box, with a nonzero total and GroupBox6 hidden, is passed
            ' on to Button4 instead of being treated as a lookup.
            If (Val(exticket.Text) <> 0) And (GroupBox6.Visible = False) And (exbarcode.Text = "") Then
                Button4.PerformClick()
                Exit Sub
            End If

            ' Codes shorter than 8 characters are discarded. So are scans that arrive while
            ' WinConn is still open from another lookup.
            If WinConn.State = ConnectionState.Open Or Len(exbarcode.Text) < 8 Then
                exbarcode.Text = ""
                exbarcode.Focus()
                Exit Sub
            End If
            ' Only 8- and 13-character codes go on to a lookup. Other lengths leave the text in
            ' the box without any message.
            If Len(exbarcode.Text) <> 8 And Len(exbarcode.Text) <> 13 Then
                Exit Sub
            End If

            Button9.Enabled = False
            WinConn = New Odbc.OdbcConnection(WinGiftStr)
            WinConn.Open()

            ' A 13-character code is matched against natcode and replaced by that item's giftno.
            ' If there is no match, the input is dropped and the connection is closed.
            If Len(exbarcode.Text) = 13 Then
                SQL = "select * from mgift where logbrano =? and natcode=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.Parameters.AddWithValue("@natcode", exbarcode.Text)
                Winrs = ExecLookup(WinConnCom)
                If Winrs.Read Then
                    exbarcode.Text = Winrs("giftno")
                    Winrs.Close()
                Else
                    exbarcode.Text = ""
                    exbarcode.Focus()
                    Winrs.Close()
                    WinConn.Close()
                    Exit Sub
                End If
            End If

            ' Joining fgift adds the booth's stock quantity as tqty. A giftno that exists in mgift
            ' but not at this booth therefore gives no row.
            SQL = " SELECT mgift.*,fgift.talking 'tqty' From mgift, fgift " & _
            "WHERE fgift.logbrano = mgift.logbrano AND fgift.giftno = mgift.giftno " & _
            "AND fgift.booth =? and fgift.giftno=? and fgift.logbrano=?"
            WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
            WinConnCom.Parameters.AddWithValue("@giftno", exbarcode.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            Winrs = ExecLookup(WinConnCom)
            If Winrs.Read Then
                Dim k As Integer
                ' In exchange mode, the quantities of rows already holding this giftno are summed
                ' and the new unit is added. For example, rows with quantities 1 and 2 give k = 4,
                ' so a tqty of 3 rejects the scan.
                If EXCOME = False Then
                    k = 0
                    For i = 0 To Grid1.Rows.Count - 1
                        If Grid1.Rows(i).Cells(0).Value = exbarcode.Text Then
                            k = k + Val(Grid1.Rows(i).Cells(3).Value)
                        End If
                    Next
                    k = k + 1
                    If k > Winrs("tqty") Then
                        MsgBox(k & GLanguage.GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("tqty"), , GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"))
                        Winrs.Close()
                        WinConn.Close()
                        exbarcode.Text = ""
                        exbarcode.Focus()
                        Exit Sub
                    End If
                End If

                If LCD > 0 Then
                    Send_Display(LCD, Chr(12))
                    LcdData = Winrs("gift")
                    Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
                    ' The second display line shows the unit ticket price, a quantity of 1 and the
                    ' same value as the line total.
                    LcdData = "@" & Trim(Str(Winrs("untick"))) & ("x1=") & Trim(Str(Winrs("untick")))
                    Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
                End If


                ' The row columns are giftno, name, unit tickets, quantity, percentage (100), line
                ' total, a second ticket value, unit price and an empty cell. In area T, column 6
                ' takes sectick only for giftno values starting with "AU"; everywhere else it
                ' takes sectick.
                If userlogin.Area_Loca = "T" Then
                    If Mid(exbarcode.Text, 1, 2) = "AU" Then
                        Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, 100, Winrs("untick"), Winrs("sectick"), Winrs("unpri"), "")
                    Else
                        Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, 100, Winrs("untick"), Winrs("untick"), Winrs("unpri"), "")
                    End If
                Else
                    Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, 100, Winrs("untick"), Winrs("sectick"), Winrs("unpri"), "")
                End If

                ' Each scan adds one unit's tickets to the running total. It does not recompute
                ' the total from the grid.
                exticket.Text = Val(exticket.Text) + Winrs("untick")
                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
                GroupBox4.Text = Winrs("gift")
                ' From here to the end of the handler, errors are skipped. A missing or unreadable
                ' picture therefore does not stop the display update or the closing of the reader
                ' and connection.
                On Error Resume Next
                ' The picture file name is characters 3 to 8 of giftno, so giftno "AB123456" looks
                ' for 123456.jpg in Picpath.
                If File.Exists(Picpath & "\" & Mid(Winrs("giftno"), 3, 6) & ".jpg") Then
                    SetGiftImage(ShowGift, Image.FromFile(Picpath & "\" & Mid(Winrs("giftno"), 3, 6) & ".jpg"))
                Else
                    SetGiftImage(ShowGift, Nothing)
                End If
                ' The gap is the ticket total minus Paper_total. For example, 150 − 200 = −50 is
                ' shown in black, and a gap of 0 or more is shown in red.
                GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                    GroupBox6.ForeColor = Color.Black
                Else
                    GroupBox6.ForeColor = Color.Red
                End If
            Else
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), , GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            End If
            Winrs.Close()
            WinConn.Close()
            exbarcode.Text = ""
            exbarcode.Focus()
        Else
            ' Lowercase ASCII letters are shifted by 32 to uppercase, so 'a' (97) becomes 'A'
            ' (65).
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If
    End Sub

    Private Sub Grid1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Grid1.DoubleClick
        ' Only the quantity column (3) can be edited. The grid is disabled until Enter in KeyData
        ' enables it again.
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then
            Exit Sub
        End If

        If Not (KeyData.Visible) And Grid1.CurrentCell.ColumnIndex = 3 And Grid1.CurrentCell.RowIndex >= 0 Then
            ' KeyData is placed over the cell by adding the cell's rectangle, which is relative to
            ' the grid, to the grid's position on the form.
            Dim rec As Rectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)

            Dim X_att As Integer = rec.Left + Grid1.Left
            Dim Y_att As Integer = rec.Top + Grid1.Top
            Grid1.Enabled = False
            KeyData.Visible = True
            KeyData.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            KeyData.Top = Y_att
            KeyData.Left = X_att
            KeyData.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            KeyData.Focus()
        End If
    End Sub

    Private Sub KeyData_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles KeyData.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Enter is ignored while WinConn is open, the same guard the barcode handler uses.
            If WinConn.State = ConnectionState.Open Then
                Exit Sub
            End If
            Dim vgiftno As String
            Dim ColIndex As Integer
            ColIndex = Grid1.CurrentCell.ColumnIndex
            If ColIndex = 3 Then
                vgiftno = Grid1.CurrentRow.Cells(0).Value
                Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = KeyData.Text
                ' The line total is the quantity times the rounded discounted unit value. With
                ' untick 25, percentage 50 and quantity 2, 12.5 rounds to 12 (Math.Round's default
                ' banker's rounding), so the total is 24.
                Grid1.CurrentRow.Cells(5).Value = Val(KeyData.Text) * Math.Round(Val(Grid1.CurrentRow.Cells(2).Value) * Val(Grid1.CurrentRow.Cells(4).Value) / 100)
                WinConn = New Odbc.OdbcConnection(WinGiftStr)
                WinConn.Open()
                SQL = "select * from fgift where giftno=? and logbrano=? and " & _
                      " booth=?"

                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@giftno", vgiftno)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                WinConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
                Winrs = WinConnCom.ExecuteReader
                If Winrs.Read Then
                    If EXCOME = False Then
                        Dim k As Integer
                        k = 0
                        For i = 0 To Grid1.Rows.Count - 1
                            If Grid1.Rows(i).Cells(0).Value = vgiftno Then
                                k = k + Val(Grid1.Rows(i).Cells(3).Value)
                            End If
                        Next
                        ' The edited quantity is already in the grid, so the sum is compared with
                        ' stock without adding 1. If the sum is over the stock, the row falls back
                        ' to quantity 1 and its single-unit total.
                        If k > Winrs("talking") Then
                            Grid1.CurrentRow.Cells(3).Value = 1
                            Grid1.CurrentRow.Cells(5).Value = Math.Round(Val(Grid1.CurrentRow.Cells(2).Value) * Val(Grid1.CurrentRow.Cells(4).Value) / 100)

                            exbarcode.Text = ""
                            exbarcode.Focus()
                            MsgBox(k & GLanguage.GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("talking"), , GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"))
                            Winrs.Close()
                            WinConn.Close()
                        End If
                    End If
                    '顯示到LCD
                    If LCD > 0 Then
                        Send_Display(LCD, Chr(12))
                        LcdData = Grid1.CurrentRow.Cells(1).Value
                        Send_Display(LCD, Chr(27) & "qE" & LcdData & Chr(13))
                        LcdData = "@" & Trim(Str(Math.Round(Val(Grid1.CurrentRow.Cells(2).Value) * Val(Grid1.CurrentRow.Cells(4).Value) / 100))) & "x" & Trim(Str(Grid1.CurrentRow.Cells(3).Value)) & "=" & Trim(Str(Grid1.CurrentRow.Cells(5).Value))
                        Send_Display(LCD, Chr(27) & "qF" & LcdData & Chr(13))
                    End If
                    ' The total is rebuilt as the sum of every row's column 5, so quantity edits
                    ' replace the old contribution rather than adding to it.
                    exticket.Text = 0
                    For i = 0 To Grid1.Rows.Count - 1
                        exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(5).Value)
                    Next
                End If
                GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                    GroupBox6.ForeColor = Color.Black
                Else
                    GroupBox6.ForeColor = Color.Red
                End If
            End If
            ' Closing the connection, hiding KeyData and enabling the grid again ends the edit
            ' that the double-click started.
            WinConn.Close()
            KeyData.Visible = False
            exbarcode.Focus()
            Grid1.Enabled = True
        Else
            ' In the quantity column only digits and Backspace (8) get through. Any other key is
            ' cancelled by setting it to Chr(0).
            If Grid1.CurrentCell.ColumnIndex = 3 Then
                If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
                    Exit Sub
                End If
                e.KeyChar = Chr(0)
            End If
        End If
    End Sub

End Class
