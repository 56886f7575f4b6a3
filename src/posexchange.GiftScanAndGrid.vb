' Runs the gift-redemption screen of a point-of-sale form. Scanning a gift code looks up its stock
' over ODBC, inserts a row at the top of Grid1 and adds its ticket cost to exticket. Editing a
' quantity through the floating KeyData box, or removing a row, recomputes that total. Every
' change compares exticket with Paper_total and restates the difference in GroupBox6. WinConn is
' shared by all handlers, and its Open state serves as a busy flag: a handler that finds it open
' returns at once. Send_Display echoes each item to a serial customer display whenever LCD is
' nonzero.
Imports System.IO
Imports System.Data.Odbc

Partial Public Class posexchange
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter starts a lookup and any other key is uppercased. Nothing is handled while the InsrtMSG
    ''' card prompt is showing.
    ''' </summary>
    Private Sub exbarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles exbarcode.KeyPress
        If InsrtMSG.Visible = True Then
            Exit Sub
        End If
        If Asc(e.KeyChar) = 13 Then
            '掃兌換券
            group1.Visible = False

            ' With a nonzero ticket total, an empty code and the ticket group hidden, Enter acts
            ' as a click on Button4.
            If Val(exticket.Text) <> 0 And GroupBox6.Visible = False And exbarcode.Text = "" Then
                Button4.PerformClick()
                Exit Sub
            End If

            ' An open connection means another handler is mid-query. Codes shorter than 8
            ' characters are cleared without any lookup.
            If WinConn.State = ConnectionState.Open Or Len(exbarcode.Text) < 8 Then
                exbarcode.Text = ""
                exbarcode.Focus()
                Exit Sub
            End If
            ' Button9 is disabled as soon as a scan reaches the lookup, whether or not the gift is
            ' found.
            Button9.Enabled = False
            WinConn = New OdbcConnection(WinGiftStr)
            WinConn.Open()
            '檢查資料庫
            SQL = " SELECT mgift.*,fgift.talking 'tqty' From mgift, fgift WHERE fgift.logbrano = mgift.logbrano AND fgift.giftno = mgift.giftno " +
             "AND fgift.booth =? and fgift.giftno=? and fgift.logbrano=?"
            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
            WinConnCom.Parameters.AddWithValue("@giftno", exbarcode.Text)
            WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
            Winrs = ExecLookup(WinConnCom)
            If Winrs.Read Then
                '載入禮品資料,檢查庫存
                Dim qty As Integer
                ' Stock is checked only when EXCOME is False. qty sums column 3 of every row with
                ' this code, plus one for the new row. With rows of 2 and 1 and a tqty of 3, qty
                ' is 4 and the scan is rejected.
                If EXCOME = False Then
                    qty = 0
                    For row As Integer = 0 To Grid1.Rows.Count - 1
                        If Grid1.Rows(row).Cells(0).Value = exbarcode.Text Then
                            qty = qty + (Val(Grid1.Rows(row).Cells(3).Value))
                        End If
                    Next
                    qty = qty + 1
                    If qty > Winrs("tqty") Then
                        MsgBox(CStr(qty) + GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("tqty"), vbOKOnly, GLang(userlogin.Area_Loca, "msgstocklow"))
                        Winrs.Close()
                        WinConn.Close()
                        exbarcode.Text = ""
                        exbarcode.Focus()
                        Exit Sub
                    End If
                End If
                ' Shows the gift name, then a price line such as "@50x1=50" for an untick of 50.
                If LCD > 0 Then
                    Send_Display(LCD, Chr(12))
                    LcdData = Winrs("gift")
                    Send_Display(LCD, Chr(27) + "qE" + LcdData + Chr(13))
                    LcdData = "@" + Trim(Str(Winrs("untick"))) + "x1=" + Trim(Str(Winrs("untick")))
                    Send_Display(LCD, Chr(27) + "qF" + LcdData + Chr(13))
                End If

                ' Row layout is code, name, unit tickets, qty 1, line total, column 5, unpri. In
                ' area T, column 5 takes sectick only for codes starting "AU" and untick
                ' otherwise; other areas always take sectick.
                If userlogin.Area_Loca = "T" Then
                    If Mid$(exbarcode.Text, 1, 2) = "AU" Then
                        Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, Winrs("untick"), Winrs("sectick"), Winrs("unpri"))
                    Else
                        Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, Winrs("untick"), Winrs("untick"), Winrs("unpri"))
                    End If
                Else
                    Grid1.Rows.Insert(0, Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, Winrs("untick"), Winrs("sectick"), Winrs("unpri"))
                End If
                ' The new row has qty 1, so the running total grows by exactly one unit ticket
                ' count.
                exticket.Text = Val(exticket.Text) + Winrs("untick")
                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)
                GroupBox4.Text = Winrs("gift")
                ' Resume Next stays in force for the rest of the procedure, so a missing or
                ' unreadable picture does not stop the scan.
                On Error Resume Next
                ' The picture name is characters 3–8 of the gift code, so "AU123456" maps to
                ' "123456.jpg".
                If File.Exists(Picpath + "\" + Mid$(Winrs("giftno"), 3, 6) + ".jpg") Then
                    SetGiftImage(ShowGift, Image.FromFile(Picpath + "\" + Mid$(Winrs("giftno"), 3, 6) + ".jpg"))
                Else
                    SetGiftImage(ShowGift, Nothing)
                End If
                ' Difference is exticket minus Paper_total: 30 against 50 shows "差 -20" in black,
                ' while zero or more shows red.
                GroupBox6.Text = "兌換券兌換(差 " + CStr(Val(exticket.Text) - Val(Paper_total.Text)) + " 張)"
                If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                    GroupBox6.ForeColor = Color.Black
                Else
                    GroupBox6.ForeColor = Color.Red
                End If
            Else
                MsgBox(GLang(userlogin.Area_Loca, "msgseekerror"), vbOKOnly, GLang(userlogin.Area_Loca, "msgerror"))
            End If
            ' Both paths close the reader and connection, so the closed state lets the next scan
            ' through the busy check.
            Winrs.Close()
            WinConn.Close()
            exbarcode.Text = ""
            exbarcode.Focus()
        Else
            ' Lowercase a–z sit 32 codes above A–Z.
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
                e.KeyChar = Chr(Asc(e.KeyChar) - 32)
            End If
        End If
    End Sub

    Private Sub exbarcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles exbarcode.Leave
    End Sub
    Private Sub exbarcode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exbarcode.TextChanged
    End Sub

    ''' <summary>
    ''' Opens the KeyData editor over a quantity cell (column 3), unless it is already showing.
    ''' Grid1 stays disabled until Enter commits the edit.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Dim x As Integer
        Dim y As Integer
        Dim mRec As Rectangle
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then
            Exit Sub
        End If
        If KeyData.Visible = False And Grid1.CurrentCell.ColumnIndex = 3 And Grid1.CurrentCell.RowIndex >= 0 Then
            mRec = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            ' Cell rectangles are relative to the grid, so the grid's offset is added to place the
            ' editor in form coordinates.
            x = mRec.Left + Grid1.Left
            mRec = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            y = mRec.Top + Grid1.Top
            Grid1.Enabled = False
            KeyData.Visible = True
            KeyData.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            KeyData.Top = y
            KeyData.Left = x
            KeyData.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            KeyData.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter commits the edit. Other keys in column 3 are limited to digits and backspace.
    ''' </summary>
    Private Sub KeyData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KeyData.KeyPress
        Dim GiftNo As String
        Dim qty As Integer
        Dim i As Integer
        If Asc(e.KeyChar) = 13 Then
            If WinConn.State = ConnectionState.Open Then
                Exit Sub
            End If
            Select Case Grid1.CurrentCell.ColumnIndex
                Case 3
                    GiftNo = Grid1.CurrentRow.Cells(0).Value
                    ' The new qty and line total (qty × column 2, e.g. 3 × 20 = 60) are written
                    ' before the stock check.
                    Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = KeyData.Text
                    Grid1.CurrentRow.Cells(4).Value = Val(KeyData.Text) * Val(Grid1.CurrentRow.Cells(2).Value)
                    WinConn = New OdbcConnection(WinGiftStr)
                    WinConn.Open()
                    ' Parameters follow the ? order: giftno, logbrano, booth.
                    SQL = "select * from fgift where giftno=? and logbrano=? and  booth=?"
                    WinConnCom = New OdbcCommand(SQL, WinConn)
                    WinConnCom.Parameters.AddWithValue("@giftno", GiftNo)
                    WinConnCom.Parameters.AddWithValue("@logbrano", userlogin.Branch_NO)
                    WinConnCom.Parameters.AddWithValue("@booth", userlogin.Booth_No)
                    Winrs = WinConnCom.ExecuteReader
                    If Winrs.Read Then
                        '載入禮品資料,檢查庫存
                        If EXCOME = False Then
                            ' Totals every row of this gift, including the edited one. Over stock,
                            ' the row falls back to qty 1 and a line total of one unit.
                            qty = 0
                            For i = 0 To Grid1.Rows.Count - 1
                                If Grid1.Rows(i).Cells(0).Value = GiftNo Then
                                    qty = qty + Val(Grid1.Rows(i).Cells(3).Value)
                                End If
                            Next
                            If qty > Winrs("talking") Then
                                Grid1.CurrentRow.Cells(3).Value = 1
                                Grid1.CurrentRow.Cells(4).Value = Val(Grid1.CurrentRow.Cells(2).Value)
                                exbarcode.Text = ""
                                exbarcode.Focus()
                                MsgBox(CStr(qty) + GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("talking"), vbOKOnly, GLang(userlogin.Area_Loca, "msgstocklow"))
                                Winrs.Close()
                                WinConn.Close()
                            End If
                        End If

                        If LCD > 0 Then
                            Send_Display(LCD, Chr(12))
                            LcdData = Grid1.CurrentRow.Cells(1).Value
                            Send_Display(LCD, Chr(27) + "qE" + LcdData + Chr(13))
                            LcdData = "@" + Trim(Str(Grid1.CurrentRow.Cells(2).Value)) + "x" _
                                + Trim(Str(Grid1.CurrentRow.Cells(3).Value)) + "=" _
                                + Trim(Str(Grid1.CurrentRow.Cells(4).Value))
                            Send_Display(LCD, Chr(27) + "qF" + LcdData + Chr(13))
                        End If
                        ' Rebuilt as the sum of column 4 rather than adjusted, so it includes any
                        ' fallback to qty 1.
                        exticket.Text = 0
                        For i = 0 To Grid1.Rows.Count - 1
                            exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(4).Value)
                        Next
                    End If
                    GroupBox6.Text = "兌換券兌換(差 " + CStr(Val(exticket.Text) - Val(Paper_total.Text)) + " 張)"
                    If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                        GroupBox6.ForeColor = Color.Black
                    Else
                        GroupBox6.ForeColor = Color.Red
                    End If
            End Select
            ' Reached for every column. It closes the connection, hides the editor and re-enables
            ' the grid.
            WinConn.Close()
            KeyData.Visible = False
            exbarcode.Focus()
            Grid1.Enabled = True
        Else
            If Grid1.CurrentCell.ColumnIndex = 3 Then
                If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 8 Then
                Else
                    e.KeyChar = ""
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes the current row and subtracts its line total from exticket. Rows with a blank code
    ''' are left in place.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Grid1.Rows.Count > 0 Then
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value = "" Then
                Exit Sub
            End If
            exticket.Text = Val(exticket.Text) - Val(Grid1.CurrentRow.Cells(4).Value)
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
            GroupBox6.Text = "兌換券兌換(差 " + CStr(Val(exticket.Text) - Val(Paper_total.Text)) + " 張)"
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                GroupBox6.ForeColor = Color.Black
            Else
                GroupBox6.ForeColor = Color.Red
            End If
        End If
        exbarcode.Focus()
    End Sub
    ''' <summary>
    ''' Sends text to the display one character at a time as raw bytes. A COM_Port of 0 sends
    ''' nothing.
    ''' </summary>
    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim LcdChr As String
        Dim i As Integer
        If COM_Port = 0 Then
            Exit Sub
        End If
        ' Any failure while opening or writing shows the port number and sets LCD to 0, so later
        ' display calls are skipped.
        On Error GoTo Open_Error
        If userlogin.LCD_COM.IsOpen = False Then
            userlogin.LCD_COM.Open()
        End If
        ' Limits each write to 100 ms.
        userlogin.LCD_COM.WriteTimeout = 100
        For i = 1 To Len(LCD_Data)
            ' The character code becomes hex. One or two digits go out as one byte ('A' gives
            ' "41", byte 0x41). Four digits go out as two bytes, high first. Codes with three hex
            ' digits match no case and are not sent.
            LcdChr = Hex(CShort(Asc(Mid$(LCD_Data, i, 1))))
            If userlogin.Win7ok = False Then
            End If
            Select Case Len(LcdChr) - 1
                Case 0
                    bDataOut(0) = CByte(Pcoin_Data.HexDec(Mid$("0" + LcdChr, 1, 2)))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 1
                    bDataOut(0) = CByte(Pcoin_Data.HexDec(Mid$(LcdChr, 1, 2)))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 3
                    bDataOut(0) = CByte(Pcoin_Data.HexDec(Mid$(LcdChr, 1, 2)))
                    bDataOut(1) = CByte(Pcoin_Data.HexDec(Mid$(LcdChr, 3, 2)))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select
        Next i
        Exit Sub
Open_Error:
        MsgBox(GLang(userlogin.Area_Loca, "msgopenerror") + CStr(COM_Port), vbOKOnly, "Open Error")
        LCD = 0
    End Sub

    ''' <summary>
    ''' Pulls focus back while the editor is visible, so the edit can only end with Enter.
    ''' </summary>
    Private Sub KeyData_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyData.LostFocus
        If KeyData.Visible = True Then
            KeyData.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the name and picture of the selected row.
    ''' </summary>
    Private Sub Grid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged
        If Grid1.Rows.Count() > 0 Then
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value <> "" Then
                GroupBox4.Text = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value
                On Error Resume Next
                If File.Exists(Picpath + "\" + Mid$(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value, 3, 6) + ".jpg") Then
                    ' The picture is copied into a new Bitmap and the loaded image disposed, which
                    ' releases the file held by Image.FromFile.
                    Dim fileImg As Image = Image.FromFile(Picpath + "\" + Mid$(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value, 3, 6) + ".jpg")
                    SetGiftImage(ShowGift, New Bitmap(fileImg))
                    fileImg.Dispose()
                Else
                    SetGiftImage(ShowGift, Nothing)
                End If

            Else
                ' Blank rows reset the caption and clear the picture.
                GroupBox4.Text = "品名"
                SetGiftImage(ShowGift, Nothing)
            End If
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If WinConn.State = ConnectionState.Open Then
            '按F10時已經在寫入資料庫則離開
            Exit Sub
        End If
        '取消資料
        WinConn = New OdbcConnection(WinGiftStr)
        ' Clears mark and intime on each paperout record listed in Grid2. Finally closes the
        ' connection even if an update throws.
        WinConn.Open()
        Try
        For i As Integer = 0 To Grid2.Rows.Count - 1
            If Trim$(Grid2.Rows(i).Cells(0).Value) <> "" Then
                SQL = "update paperout set mark='',intime='' where paperno=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@paperno", CStr(Grid2.Rows(i).Cells(0).Value))
                WinConnCom.ExecuteNonQuery()
            End If
        Next
        Finally
            WinConn.Close()
        End Try
        Grid2.Rows.Clear()
        LocalUser = userlogin.User_Name
        InsrtMSG.Visible = False
        ' Card polling is stopped when RF_ST is set, and PressSTOP is raised when VIP_ST is set.
        If RF_ST = True Then
            _cardPolling.StopPolling()
        End If
        If VIP_ST = True Then
            PressSTOP = True
        End If
        ' Restores the prompt text, zeroes the ticket total and closes the ticket group, which
        ' re-enables GroupBox3.
        InsrtMSG.Text = "請放上會員卡"
        Paper_total.Text = 0
        exbarcode.Text = ""
        exbarcode.Focus()
        GroupBox6.Visible = False
        GroupBox3.Enabled = True
        GroupBox6.Text = "兌換券兌換"
        GroupBox6.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' Opens ticket entry with Grid2, the totals, the Tpaperin and Bpaperin counters and KeyOk all
    ''' reset. GroupBox3 is locked while tickets are entered.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        GroupBox6.Visible = True
        GroupBox3.Enabled = False
        GroupBox6.Text = "兌換券兌換"
        GroupBox6.ForeColor = Color.Black
        Grid2.Rows.Clear()
        paperno.Text = ""
        Paper_total.Text = 0
        Tpaperin = 0
        Bpaperin = 0
        LocalUser = userlogin.User_Name
        KeyOk = False
        paperno.Focus()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Allowed only while no gift tickets are counted.
        If exticket.Text <> 0 Then
            Exit Sub
        End If
        ' Sets ReadCardOnly to 3 and shows the prompt. A visible prompt also stops the barcode box
        ' from handling Enter.
        ReadCardOnly = 3
        InsrtMSG.Text = "請放上舊會員卡準備激活"
        InsrtMSG.Visible = True
        If _cardPolling Is Nothing Then
            Exit Sub
        End If
        ' Toggles polling: a busy poller is stopped, otherwise one is started on cbReader.
        If _cardPolling.isBusy() Then
            _cardPolling.StopPolling()
        Else
            _cardPolling.start(cbReader)
        End If
    End Sub

End Class
