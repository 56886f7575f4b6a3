' Runs a gift-exchange counter form. On load it copies session settings, reads branch month values
' and system parameters over ODBC, reads port settings from an OLE DB database, prepares the
' customer display, and converts captions to simplified Chinese when required. Scanning a barcode
' into exbarcode looks up the gift, checks stock in exchange mode, inserts a row into Grid1 and
' adds its tickets to exticket. Double-clicking a quantity cell opens the KeyData box over it;
' pressing Enter there rewrites the row total, rechecks stock and rebuilds exticket from all rows.
' Button3 and Button5 switch EXCOME between return and exchange mode, but only while exticket is
' zero. The handlers share WinConn, and while it is open they treat the form as busy and drop
' input.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO
Imports vb = Microsoft.VisualBasic

Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies connection strings, URLs and paths from userlogin into form fields, and resets both
    ''' reader flags before the port table may set them again.
    ''' </summary>
    Private Sub csoposexchange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        SQL = "Select * from logstore where brano=?"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        WinConnCom.Parameters.AddWithValue("@brano", userlogin.Branch_NO)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            ' Builds a year/month text from the date: Str adds a leading space that Trim removes,
            ' and padding with "00" then keeping two characters turns month 3 into "03".
            Workmon = Trim(Str(Year(rs("workmon")))) & "/" & (vb.Right("00" & Trim(Str(Month(rs("workmon")))), 2))
            Tickmon = Trim(Str(Year(rs("tickmon")))) & "/" & (vb.Right("00" & Trim(Str(Month(rs("tickmon")))), 2))

        Else
            ' With no logstore row for this branch, the reader and connection are closed and the
            ' rest of the setup is skipped, so later fields and ports stay uninitialised.
            rs.Close()
            WinConn.Close()
            MsgBox("Branch" & GLanguage.GLang(userlogin.Area_Loca, "msgerror"), vbOKOnly, "Error")
            Exit Sub
        End If
        rs.Close()
        ' Only the first row of system is used; if the table is empty, these parameters keep their
        ' previous values.
        SQL = "Select * from system"
        WinConnCom = New OdbcCommand(SQL, WinConn)
        rs = WinConnCom.ExecuteReader
        If rs.Read Then
            Sname = rs("cname")
            Loseqty = rs("exticket")
            UseDay = rs("useday")
            autoeaterok = rs("autoeaterok")
            exRate = rs("exrate")
        End If
        rs.Close()
        WinConn.Close()
        ' Shows the rate read above with a percent sign on Button17.
        Button17.Text = exRate & "%"
        MDBConn = New OleDbConnection(MDBStr)
        MDBConn.Open()
        SQL = "select * from comports"
        MDBCom = New OleDbCommand(SQL, MDBConn)
        Mrs = MDBCom.ExecuteReader
        If Mrs.Read Then
            ' Fields are trimmed because the port table may hold padded text.
            cbPrinter = Trim(Mrs("tickprinter"))
            LCD = Mrs("showlcd")
            cbReader = Trim(Mrs("rfport"))
            ' The text "NULL" in any letter case means no RF reader is configured; any other value
            ' marks RF as active and starts the reader on that port.
            If UCase(cbReader) <> "NULL" Then
                RF_ST = True
                InitReader(cbReader)
            End If
            IC_Port = Mrs("icreader")
            ' An IC reader port of 0 means none, so VIP reading stays disabled.
            If IC_Port <> 0 Then
                VIP_ST = True
            End If
        End If
        Mrs.Close()
        MDBConn.Close()
        ' The LCD port from userlogin replaces the showlcd value read from comports, so the port
        ' table has no effect on the display.
        LCD = userlogin.LCD_Port
        If LCD > 0 Then
            ' Chr(12) is sent first to clear the display, and then two lines are written, each as
            ' an escape sequence ended with a carriage return.
            Send_Display(LCD, Chr(12))
            ' Pads "0" on the left with spaces to 20 characters, so the number is right-aligned in
            ' the line.
            LcdData = "原來票數:" & vb.Right((Space(20) + "0"), 20)
            Send_Display(LCD, Chr(27) & "qE" & LcdData & vbCr)
            LcdData = "剩餘票數:" & vb.Right((Space(20) + "0"), 20)
            Send_Display(LCD, Chr(27) & "qF" & LcdData & vbCr)
        End If
        ' Starts in exchange mode with zero tickets and an empty list, with focus on the barcode
        ' box.
        SelReader = 1
        exticket.Text = 0
        EXCOME = False
        ClearData()
        exbarcode.Focus()
        If userlogin.Lang_X = "C" Then
            Dim icount As Integer = 0
            ' StrConv with vbSimplifiedChinese and locale 2052 turns traditional characters into
            ' simplified ones. Labels and buttons on the form are converted directly, and group
            ' boxes, panels and menu strips are passed to exChangSimpLe.
            Me.Text = StrConv(Me.Text, vbSimplifiedChinese, 2052)
            For Each ctrl As Object In Me.Controls
                If TypeOf (Me.Controls(icount)) Is Label Then
                    Me.Controls(icount).Text = StrConv((Me.Controls(icount).Text), vbSimplifiedChinese, 2052)
                End If
                If TypeOf (Me.Controls(icount)) Is Button Then
                    Me.Controls(icount).Text = StrConv((Me.Controls(icount).Text), vbSimplifiedChinese, 2052)
                End If
                If TypeOf (Me.Controls(icount)) Is GroupBox Then
                    exChangSimpLe(Me.Controls(icount))
                End If
                If TypeOf (Me.Controls(icount)) Is Panel Then
                    exChangSimpLe(Me.Controls(icount))
                End If
                If TypeOf (Me.Controls(icount)) Is MenuStrip Then
                    exChangSimpLe(Me.Controls(icount))
                End If
                icount += 1
            Next
            Dim i As Integer = 0
            ' Grid column headers are not controls, so both grids are converted column by column.
            For i = 0 To Grid1.ColumnCount - 1
                Grid1.Columns(i).HeaderText = StrConv((Grid1.Columns(i).HeaderText), vbSimplifiedChinese, 2052)
            Next
            For i = 0 To Grid2.ColumnCount - 1
                Grid2.Columns(i).HeaderText = StrConv((Grid2.Columns(i).HeaderText), vbSimplifiedChinese, 2052)
            Next
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Switching mode is refused while tickets are pending, so a list built in one mode is
        ' never completed in the other.
        If exticket.Text <> 0 Then
            Exit Sub
        End If
        ' The default button is No, so pressing Enter by accident does not switch into return
        ' mode.
        Result = MsgBox("是否要切換到贈出退回?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "贈出退回")
        If Result = MsgBoxResult.No Then Exit Sub
        ClearData()
        EXCOME = True
        exlable.Text = Button3.Text
        exlable.BackColor = Color.Red
        exbarcode.Focus()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The barcode box is cleared even when the switch back to exchange mode is refused.
        exbarcode.Text = ""
        exbarcode.Focus()
        If exticket.Text <> 0 Then
            Exit Sub
        End If
        ClearData()
        EXCOME = False
        exlable.Text = "兌換贈品"
        exlable.BackColor = Color.Blue
        exbarcode.Focus()
    End Sub

    Private Sub exbarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exbarcode.Click
        exbarcode.Text = ""
    End Sub

    Private Sub exbarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles exbarcode.KeyPress
        ' Scans are ignored while InsrtMSG is shown.
        If InsrtMSG.Visible = True Then
            Exit Sub
        End If
        If Asc(e.KeyChar) = 13 Then
            ' Enter on an empty box with pending tickets, and with GroupBox6 hidden, finishes the
            ' transaction through Button4's click handler instead of scanning.
            If Val(exticket.Text) <> 0 And GroupBox6.Visible = False And exbarcode.Text = "" Then
                Button4.PerformClick()
                Exit Sub
            End If
            ' An open WinConn means another lookup is still running, so this input is dropped, as
            ' is anything shorter than 8 characters.
            If WinConn.State = ConnectionState.Open Or Len(exbarcode.Text) < 8 Then
                exbarcode.Text = "" : exbarcode.Focus() : Exit Sub
            End If
            ' Only 8-character gift numbers and 13-character national codes are looked up. Other
            ' lengths of 9 or more leave the text in the box and do nothing.
            If Len(exbarcode.Text) = 8 Or Len(exbarcode.Text) = 13 Then
                Button9.Enabled = False
                WinConn = New OdbcConnection(WinGiftStr)
                WinConn.Open()
                ' Until the line below changes it, any error jumps to ScanFailed, which closes the
                ' connection and rethrows.
                On Error GoTo ScanFailed
                ' A 13-character code is first translated to the branch's gift number. If no gift
                ' matches, the scan is discarded.
                If Len(exbarcode.Text) = 13 Then
                    SQL = "select * from mgift where logbrano =? and natcode=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                    WinConnCom.Parameters.AddWithValue("@natcode", exbarcode.Text)
                    Winrs = WinConnCom.ExecuteReader()
                    If Winrs.Read() Then
                        exbarcode.Text = Winrs("giftno")
                        Winrs.Close()
                    Else
                        exbarcode.Text = "" : exbarcode.Focus() : Winrs.Close() : WinConn.Close() : Exit Sub
                    End If
                End If
                ' Joins the gift master with the booth stock row, and exposes the booth quantity
                ' as tqty for the check below.
                SQL = " SELECT mgift.*,fgift." & "talking 'tqty' From mgift, fgift WHERE fgift.logbrano = mgift.logbrano AND fgift.giftno = mgift.giftno AND fgift.booth =? and fgift.giftno=? and fgift.logbrano=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
                WinConnCom.Parameters.AddWithValue("@giftno", exbarcode.Text)
                WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                Winrs = WinConnCom.ExecuteReader()
                Dim i As Integer
                Dim Qty As Integer
                If Winrs.Read() Then '有該筆資料
                    ' Only exchanges are limited by stock, while returns add stock back and are
                    ' not checked.
                    If EXCOME = False Then '兌換的評估
                        '計算數量
                        Qty = 0
                        For i = 0 To Grid1.Rows.Count - 1
                            If Grid1.Rows(i).Cells(0).Value = exbarcode.Text Then Qty = Qty + Val(Grid1.Rows(i).Cells(3).Value)
                        Next
                        ' Adds 1 for this scan to the quantities already listed. For example, rows
                        ' of 2 and 1 with tqty 3 give 4, which is more than 3, so the scan is
                        ' rejected.
                        Qty = Qty + 1 '總數量+1
                        If Qty > Winrs("tqty") Then
                            MsgBox(Qty & GLanguage.GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("tqty"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"))
                            Winrs.Close() : WinConn.Close()
                            exbarcode.Text = ""
                            exbarcode.Focus()
                            Exit Sub
                        End If
                    End If
                    If LCD > 0 Then
                        '設定LCD上的原來票數
                        Send_Display(LCD, Chr(12))
                        LcdData = Winrs("gift") '第2行顯示贈品
                        Send_Display(LCD, Chr(27) & "qE" & LcdData & vbCr)
                        ' Shows the unit price times one, for example "@30x1=30".
                        LcdData = "@" & Trim(Str(Winrs("untick"))) & "x1=" & Trim(Str(Winrs("untick")))
                        Send_Display(LCD, Chr(27) & "qF" & LcdData & vbCr)
                    End If
                    ' Column 6 gets sectick everywhere except area "T", where only gift numbers
                    ' starting with "AU" use sectick and the rest repeat untick.
                    If userlogin.Area_Loca = "T" Then
                        If Mid(exbarcode.Text, 1, 2) = "AU" Then
                            ' Column order is gift number, name, unit tickets, quantity 1,
                            ' percentage 100, row total, second ticket value, unit price and an
                            ' empty last cell. The row is inserted at the top so that the newest
                            ' scan is row 0.
                            Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, 100, Winrs("untick"), Winrs("sectick"), Winrs("unpri"), "")
                        Else
                            Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, 100, Winrs("untick"), Winrs("untick"), Winrs("unpri"), "")
                        End If

                    Else
                        Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, 100, Winrs("untick"), Winrs("sectick"), Winrs("unpri"), "")
                    End If
                    ' Adds this row's tickets to the running total instead of summing the whole
                    ' grid.
                    exticket.Text = Val(exticket.Text) + Winrs("untick") '原來票數
                    Grid1.CurrentCell = Grid1.Rows(0).Cells(0) ' 第1行被設定為Active
                    GroupBox4.Text = Winrs("gift")
                    '讀出照片資料
                    On Error Resume Next
                    ' The picture file name is characters 3 to 8 of the gift number, so "AB123456"
                    ' loads "123456.jpg" from Picpath.
                    If File.Exists(Picpath & "\" & Mid(Winrs("giftno"), 3, 6) & ".jpg") Then  '根據贈品No 读贈品照片
                        SetGiftImage(ShowGift, Image.FromFile(Picpath & "\" & Mid(Winrs("giftno"), 3, 6) & ".jpg"))
                    Else
                        SetGiftImage(ShowGift, Nothing)
                    End If
                    '檢查票券計算是否差額
                    GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                    ' A negative difference is shown in black, and zero or more is shown in red.
                    ' For example, 120 minus 150 gives -30, shown in black.
                    If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                        GroupBox6.ForeColor = Color.Black
                    Else
                        GroupBox6.ForeColor = Color.Red
                    End If

                Else
                    MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
                End If
                Winrs.Close() : WinConn.Close()
                exbarcode.Text = ""
                exbarcode.Focus()
            End If
        Else
            ' Lower-case letters a to z are turned into upper case by subtracting 32 from the
            ' character code, so 'a' (97) becomes 'A' (65).
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If
        Exit Sub
' Reached only through On Error GoTo. It closes the connection so that the busy check does not
' block later scans, then rethrows the error as an exception.
ScanFailed:
        WinConn.Close()
        Throw Err.GetException()
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then
            Exit Sub
        End If
        ' Only the quantity column (3) can be edited. The grid is disabled until Enter in KeyData
        ' enables it again.
        If KeyData.Visible = False And Grid1.CurrentCell.ColumnIndex = 3 And Grid1.CurrentCell.RowIndex >= 0 Then
            Dim cellRect As Rectangle = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            ' The cell rectangle is relative to the grid, so the grid's own Left and Top are added
            ' to place KeyData over the cell.
            Dim cellLeft As Integer = cellRect.Left + Me.Grid1.Left
            cellRect = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            Dim cellTop As Integer = cellRect.Top + Me.Grid1.Top
            Grid1.Enabled = False
            Me.KeyData.Visible = True
            KeyData.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            KeyData.Top = cellTop
            KeyData.Left = cellLeft
            KeyData.Text = CStr(Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value)
            KeyData.Focus()
        End If
    End Sub

    Private Sub KeyData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KeyData.KeyPress
        Dim Barcode As String
        Dim i As Integer
        If Asc(e.KeyChar) = 13 Then '有輸入值
            ' An open WinConn marks a lookup in progress, so Enter is ignored.
            If WinConn.State = ConnectionState.Open Then Exit Sub
            Dim ColNo As Integer = Grid1.CurrentCell.ColumnIndex
            Select Case ColNo
                Case 3
                    Barcode = CStr(Grid1.CurrentRow.Cells(0).Value)
                    Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = KeyData.Text
                    ' The row total is the quantity times the unit tickets scaled by the column-4
                    ' percentage. For example, 3 × round(30 × 100 / 100) gives 90, and 3 ×
                    ' round(30 × 50 / 100) gives 45. Math.Round rounds halves to even, so 2.5
                    ' becomes 2.
                    Grid1.CurrentRow.Cells(5).Value = Val(KeyData.Text) * Math.Round((Val(Grid1.CurrentRow.Cells(2).Value) * Val(Grid1.CurrentRow.Cells(4).Value) / 100))
                    '檢查庫存量 
                    WinConn = New OdbcConnection(WinGiftStr)
                    WinConn.Open()
                    SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@giftno", Barcode)
                    WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                    WinConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
                    Winrs = WinConnCom.ExecuteReader()
                    If Winrs.Read() Then
                        If EXCOME = False Then
                            '計算數量
                            Dim Qty As Integer = 0
                            ' Unlike the scan check, no 1 is added here, because the edited
                            ' quantity is already in the grid.
                            For i = 0 To Grid1.Rows.Count - 1
                                If Grid1.Rows(i).Cells(0).Value = Barcode Then Qty = Qty + Val(Grid1.Rows(i).Cells(3).Value)
                            Next
                            If Qty > Winrs("talking") Then
                                ' When stock is exceeded, the row goes back to quantity 1 and its
                                ' total is recomputed from the unit value.
                                Grid1.CurrentRow.Cells(3).Value = 1
                                Grid1.CurrentRow.Cells(5).Value = Math.Round(Val(Grid1.CurrentRow.Cells(2).Value) * Val(Grid1.CurrentRow.Cells(4).Value) / 100)
                                exbarcode.Text = ""
                                exbarcode.Focus()
                                MsgBox(Qty & GLanguage.GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("talking"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"))
                                Winrs.Close()
                                WinConn.Close()
                            End If
                        End If
                        If LCD > 0 Then
                            '設定LCD上的贈品名稱
                            Send_Display(LCD, Chr(12))
                            LcdData = CStr(Grid1.CurrentRow.Cells(1).Value) '第2行顯示贈品
                            Send_Display(LCD, Chr(27) & "qE" & LcdData & vbCr)
                            LcdData = "@" & Trim(Str(Math.Round(Val(Grid1.CurrentRow.Cells(2).Value) * Val(Grid1.CurrentRow.Cells(4).Value) / 100))) & "x" & Trim(Str(Grid1.CurrentRow.Cells(3).Value)) & "=" & Trim(Str(Grid1.CurrentRow.Cells(5).Value))
                            Send_Display(LCD, Chr(27) & "qF" & LcdData & vbCr)
                        End If
                        ' exticket is rebuilt as the sum of every row's column-5 total, which
                        ' absorbs both the edited and the reset quantities.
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
            End Select
            ' Closes the connection, hides the editor and gives focus back to the barcode box and
            ' the grid.
            WinConn.Close()
            KeyData.Visible = False
            exbarcode.Focus()
            Grid1.Enabled = True
            Exit Sub
        End If

        'Press More action 處理特殊按鍵
        Select Case Grid1.CurrentCell.ColumnIndex
            Case 3 '只接受數字
                ' Only the digits 0 to 9 and backspace (8) can be typed into a quantity, and other
                ' keys are blanked out.
                If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8 Then
                    e.KeyChar = ""
                End If
        End Select
    End Sub

End Class
