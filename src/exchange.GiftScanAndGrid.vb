' Scanning a gift barcode adds a row to Grid1 after a stock check against fgift, the quantity
' column can be edited in place through the KeyData box, and rows can be removed. exticket holds
' the running sum of the line totals in column 4, and each of these changes refreshes the
' GroupBox6 caption, which shows exticket minus Paper_total. Each database step opens a new ODBC
' connection into the shared WinConn and closes it afterwards; the scan, quantity-edit and
' Button11 handlers treat a WinConn that is already open as busy and return. When LCD is nonzero,
' item lines are also written to a serial display through Send_Display. Other buttons open and
' cancel the voucher panel (GroupBox6 with Grid2) and start card polling.
Option Explicit On
Imports System.Data.Odbc
Imports System.IO

Partial Public Class exchange
    Inherits System.Windows.Forms.Form

    Private Sub exbarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles exbarcode.KeyPress
        Dim i As Integer
        Dim Ttick As Integer

        ' While the card prompt set up by Button9 is showing, every key is ignored, including the
        ' upper-casing below; Button11 hides the prompt again.
        If InsrtMSG.Visible = True Then
            Exit Sub
        End If

        If Asc(e.KeyChar) = 13 Then
            ' An Enter on an empty box, with tickets already counted and the voucher panel hidden,
            ' acts as a click on Button4 instead of a lookup.
            If Val(exticket.Text) <> 0 And GroupBox6.Visible = False And exbarcode.Text = "" Then
                Button4.PerformClick()
                Exit Sub
            End If

            ' An open WinConn means another handler is mid-query, so the scan is dropped; a code
            ' shorter than 8 characters is also cleared.
            If WinConn.State = ConnectionState.Open Or Len(exbarcode.Text) < 8 Then
                exbarcode.Text = ""
                exbarcode.Focus()
                Exit Sub
            End If

            ' Only 8-character gift numbers and 13-character codes go on. Other lengths of 9 or
            ' more return without clearing the box.
            If Len(exbarcode.Text) <> 8 Then
                If Len(exbarcode.Text) <> 13 Then
                    Exit Sub
                End If
            End If
            Button9.Enabled = False

            WinConn = New OdbcConnection(WinGiftStr)

            WinConn.Open()
            On Error GoTo ScanFailed
            ' A 13-character code is first mapped through mgift.natcode to its giftno, which
            ' replaces the box text for the main query. An unknown code is cleared silently.
            If Len(exbarcode.Text) = 13 Then
                SQL = "select * from mgift where logbrano = ? and natcode = ?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
                WinConnCom.Parameters.AddWithValue("natcode", exbarcode.Text)
                Winrs = WinConnCom.ExecuteReader()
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

            ' tqty is fgift.talking, the stock held for this booth and branch.
            SQL = " SELECT mgift.*,fgift.talking 'tqty' From mgift, fgift WHERE fgift.logbrano = mgift.logbrano AND fgift.giftno = mgift.giftno AND fgift.booth = ? and fgift.giftno = ? and fgift.logbrano = ?"

            WinConnCom = New OdbcCommand(SQL, WinConn)
            WinConnCom.Parameters.AddWithValue("booth", userlogin.Booth_No)
            WinConnCom.Parameters.AddWithValue("giftno", exbarcode.Text)
            WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
            Winrs = WinConnCom.ExecuteReader()
            If Winrs.Read Then
                ' Unless EXCOME is set, the new unit plus all quantities already in the grid for
                ' this gift must not exceed tqty. For example, rows with quantities 2 and 1 give
                ' 3, plus 1 is 4, which is more than a tqty of 3, so the scan is refused.
                If EXCOME = False Then
                    Ttick = 0
                    For i = 0 To Grid1.Rows.Count - 1
                        If Grid1.Rows(i).Cells(0).Value = exbarcode.Text Then
                            Ttick = Ttick + Val(Grid1.Rows(i).Cells(3).Value)
                        End If
                    Next
                    Ttick = Ttick + 1
                    If Ttick > Winrs("tqty") Then
                        MsgBox(Ttick & GLanguage.GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("tqty"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"))
                        Winrs.Close()
                        WinConn.Close()
                        exbarcode.Text = ""
                        exbarcode.Focus()
                        Exit Sub
                    End If
                End If


                If LCD > 0 Then
                    ' Chr(12) is sent first, then the gift name and an "@price x1=price" line,
                    ' each behind an escape prefix and ended by a carriage return.
                    Send_Display(LCD, Chr(12))
                    LcdData = Winrs("gift")
                    Send_Display(LCD, Chr(&H1B) & "qE" & LcdData & Chr(13))
                    LcdData = "@" & Trim(Str(Winrs("untick"))) & "x1=" & Trim(Str(Winrs("untick")))
                    Send_Display(LCD, Chr(&H1B) & "qF" & LcdData & Chr(13))
                End If

                ' Rows are inserted at the top as giftno, name, unit tickets, quantity 1, line
                ' total, second ticket value and unpri. Only when Area_Loca is "T" and the giftno
                ' does not start with "AU" does column 5 get untick instead of sectick.
                If userlogin.Area_Loca = "T" Then
                    If Mid(exbarcode.Text, 1, 2) = "AU" Then
                        Grid1.Rows.Insert(0, {Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, Winrs("untick"), Winrs("sectick"), Winrs("unpri")})
                    Else
                        Grid1.Rows.Insert(0, {Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, Winrs("untick"), Winrs("untick"), Winrs("unpri")})
                    End If
                Else
                    Grid1.Rows.Insert(0, {Winrs("giftno"), Winrs("gift"), Winrs("untick"), 1, Winrs("untick"), Winrs("sectick"), Winrs("unpri")})
                End If

                ' exticket is adjusted by the unit value here rather than summed again from the
                ' grid, so it stays equal to the total of column 4 only while every change updates
                ' it.
                exticket.Text = Val(exticket.Text) + Winrs("untick")

                Grid1.CurrentCell = Grid1.Rows(0).Cells(0)

                GroupBox4.Text = Winrs("gift")
                ' From here to the end of the handler, errors are skipped rather than sent to
                ' ScanFailed, so a missing or unreadable picture does not stop the scan.
                On Error Resume Next
                ' The picture file is named from characters 3 to 8 of the giftno, plus ".jpg",
                ' under Picpath.
                If File.Exists(Picpath & "\" & Mid(Winrs("giftno"), 3, 6) & ".jpg") Then
                    SetGiftImage(ShowGift, Image.FromFile(Picpath & "\" & Mid(Winrs("giftno"), 3, 6) & ".jpg"))
                Else
                    SetGiftImage(ShowGift, Nothing)
                End If

                GroupBox6.Text = "兌換券兌換" & "(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                ' A negative difference shows in black and zero or more in red. For example, 50
                ' tickets against a Paper_total of 60 gives -10, which shows in black.
                If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                    GroupBox6.ForeColor = Color.Black
                Else
                    GroupBox6.ForeColor = Color.Red
                End If

            Else
                MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgseekerror"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgerror"))
            End If

            Winrs.Close()
            WinConn.Close()
            exbarcode.Text = ""
            exbarcode.Focus()
        ElseIf Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            ' Lowercase a to z become uppercase by subtracting 32 from the character code, so
            ' scanned or typed codes match in one case.
            e.KeyChar = Chr(Asc(e.KeyChar) - 32)
        End If
        Exit Sub
' Errors raised after the connection opened close it here and are passed on to the caller.
ScanFailed:
        WinConn.Close()
        Throw Err.GetException()
    End Sub

    Private Sub exbarcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles exbarcode.Leave

    End Sub

    Private Sub exbarcode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exbarcode.TextChanged

    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick

        Dim PosY, PosX As Integer
        Dim CellLoc As Rectangle

        ' Rows whose giftno cell is empty cannot be edited.
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow.Cells(0).Value = "" Then
            Exit Sub
        End If
        ' Only the quantity column (3) opens the editor. KeyData is placed over the cell by adding
        ' the grid's own offset to the cell rectangle.
        If KeyData.Visible = False And Grid1.CurrentCell.ColumnIndex = 3 And Grid1.CurrentCell.RowIndex >= 0 Then
            CellLoc = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            PosX = CellLoc.Left + Grid1.Left
            CellLoc = Grid1.GetCellDisplayRectangle(Grid1.CurrentCell.ColumnIndex, Grid1.CurrentCell.RowIndex, False)
            PosY = CellLoc.Top + Grid1.Top
            ' Disabling the grid makes the edit modal, and KeyData_LostFocus keeps the focus in
            ' KeyData until KeyData_KeyPress hides it.
            Grid1.Enabled = False
            KeyData.Visible = True
            KeyData.Width = Grid1.Columns(Grid1.CurrentCell.ColumnIndex).Width
            KeyData.Top = PosY
            KeyData.Left = PosX
            KeyData.Text = Grid1.CurrentRow.Cells(Grid1.CurrentCell.ColumnIndex).Value
            KeyData.Focus()
        End If

    End Sub

    Private Sub KeyData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KeyData.KeyPress
        Dim GiftNo As String
        Dim i As Integer
        Dim Ttick As Integer
        Dim CurColIdx As Integer
        Dim RowIdx As Integer

        If Asc(e.KeyChar) = 13 Then

            If WinConn.State = ConnectionState.Open Then
                Exit Sub
            End If
            CurColIdx = Grid1.CurrentCell.ColumnIndex
            If CurColIdx = 3 Then
                GiftNo = Grid1.CurrentRow.Cells(0).Value

                ' The typed quantity is stored first and the line total is recomputed as quantity
                ' times the unit value in column 2. For example, 3 times 20 gives 60.
                Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(Grid1.CurrentCell.ColumnIndex).Value = KeyData.Text

                Grid1.CurrentRow.Cells(4).Value = Val(KeyData.Text) * Val(Grid1.CurrentRow.Cells(2).Value)

                WinConn = New OdbcConnection(WinGiftStr)

                WinConn.Open()

                SQL = "select * from fgift where giftno = ? and logbrano = ? and booth = ?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("giftno", GiftNo)
                WinConnCom.Parameters.AddWithValue("logbrano", userlogin.Branch_NO)
                WinConnCom.Parameters.AddWithValue("booth", userlogin.Booth_No)
                Winrs = WinConnCom.ExecuteReader()
                If Winrs.Read Then
                    ' The sum here already includes the newly typed quantity. If it exceeds
                    ' fgift.talking, the row is reset to quantity 1 at the unit price, and the
                    ' display and total updates below still run on that reset row.
                    If EXCOME = False Then
                        Ttick = 0
                        For i = 0 To Grid1.Rows.Count - 1
                            If Grid1.Rows(i).Cells(0).Value = GiftNo Then
                                Ttick = Ttick + Val(Grid1.Rows(i).Cells(3).Value)
                            End If
                        Next
                        If Ttick > Winrs("talking") Then
                            Grid1.CurrentRow.Cells(3).Value = 1
                            Grid1.CurrentRow.Cells(4).Value = Val(Grid1.CurrentRow.Cells(2).Value)

                            exbarcode.Text = ""
                            exbarcode.Focus()

                            MsgBox(Ttick & GLanguage.GLang(userlogin.Area_Loca, "msgstockqty") & Winrs("talking"), MsgBoxStyle.OkOnly, GLanguage.GLang(userlogin.Area_Loca, "msgstocklow"))

                            Winrs.Close()
                            WinConn.Close()
                        End If
                    End If

                    If LCD > 0 Then
                        Send_Display(LCD, Chr(12))
                        LcdData = Grid1.CurrentRow.Cells(1).Value
                        Send_Display(LCD, Chr(&H1B) & "qE" & LcdData & Chr(13))
                        LcdData = "@" & Trim(Str(Grid1.CurrentRow.Cells(2).Value)) & "x" & Trim(Str(Grid1.CurrentRow.Cells(3).Value)) & "=" & Trim(Str(Grid1.CurrentRow.Cells(4).Value))
                        Send_Display(LCD, Chr(&H1B) & "qF" & LcdData & Chr(13))
                    End If

                    ' exticket is rebuilt from every row's column 4, which also absorbs any reset
                    ' made by the stock check. This happens only when the fgift row was found.
                    exticket.Text = 0
                    For RowIdx = 0 To Grid1.Rows.Count - 1
                        exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(RowIdx).Cells(4).Value)
                    Next

                End If
                GroupBox6.Text = "兌換券兌換" & "(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
                If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                    GroupBox6.ForeColor = Color.Black
                Else
                    GroupBox6.ForeColor = Color.Red
                End If
            End If
            WinConn.Close()
            KeyData.Visible = False
            exbarcode.Focus()
            Grid1.Enabled = True
        Else
            ' Outside Enter, the quantity editor accepts only digits 0 to 9 and backspace (8).
            ' Setting KeyChar to Chr(0) discards any other key.
            If Grid1.CurrentCell.ColumnIndex = 3 Then
                If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
                Else
                    e.KeyChar = Chr(0)
                End If
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Grid1.Rows.Count > 0 Then
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value = "" Then
                Exit Sub
            End If
            ' The removed row's line total is subtracted from exticket before the row goes, so the
            ' caption below reflects the removal.
            exticket.Text = Val(exticket.Text) - Val(Grid1.CurrentRow.Cells(4).Value)
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
            GroupBox6.Text = "兌換券兌換" & "(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                GroupBox6.ForeColor = Color.Black
            Else
                GroupBox6.ForeColor = Color.Red
            End If
        End If
        exbarcode.Focus()
    End Sub

    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim cnt As Integer
        Dim Ts As String
        ' Port 0 means no display, so nothing is sent.
        If COM_Port = 0 Then
            Exit Sub
        End If
        On Error GoTo FinsParaBad
        If userlogin.LCD_COM.IsOpen = True Then
        Else
            userlogin.LCD_COM.Open()
        End If
        userlogin.LCD_COM.WriteTimeout = 100
        ' Each character's code is turned into hex text and written as raw bytes. A 1-digit value
        ' is padded to one byte, 2 digits give one byte, and 4 digits give two bytes, high byte
        ' first. For example, "A" is 65, which gives "41" and one byte. Only these three lengths
        ' write anything.
        For cnt = 1 To Len(LCD_Data)
            Ts = Hex(CShort(Asc(Mid(LCD_Data, cnt, 1))))
            Select Case Len(Ts) - 1
                Case 0
                    bDataOut(0) = HexDec(Mid("0" & Ts, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 1
                    bDataOut(0) = HexDec(Mid((Ts), 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 3
                    bDataOut(0) = HexDec(Mid((Ts), 1, 2))
                    bDataOut(1) = HexDec(Mid((Ts), 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select
        Next
        Exit Sub
' Any open or write failure shows the port number and sets LCD to 0. Callers test LCD > 0, so they
' stop sending to the display from then on.
FinsParaBad:
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port, MsgBoxStyle.OkOnly, "Open Error")
        LCD = 0
    End Sub

    Private Sub KeyData_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyData.LostFocus
        ' Pulling the focus back keeps the quantity editor active until Enter hides it.
        If KeyData.Visible = True Then
            KeyData.Focus()
        End If
    End Sub

    Private Sub Grid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged

        If Grid1.Rows.Count > 0 Then
            ' A selected row with an empty giftno shows the fixed placeholder caption and clears
            ' the picture.
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value <> "" Then
                GroupBox4.Text = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value
                On Error Resume Next
                If File.Exists(Picpath & "\" & Mid(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value, 3, 6) & ".jpg") Then
                    SetGiftImage(ShowGift, Image.FromFile(Picpath & "\" & Mid(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value, 3, 6) & ".jpg"))
                Else
                    SetGiftImage(ShowGift, Nothing)
                End If
            Else
                GroupBox4.Text = "品名"
                SetGiftImage(ShowGift, Nothing)
            End If
        End If
    End Sub


    Private Sub Button11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim rno As Integer
        If WinConn.State = ConnectionState.Open Then
            Exit Sub
        End If
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Each voucher number listed in Grid2 has its mark and intime cleared in paperout, so the
        ' vouchers collected in the panel are released before the grid is emptied.
        For rno = 0 To Grid2.Rows.Count - 1
            If Trim(Grid2.Rows(rno).Cells(0).Value) <> "" Then
                SQL = "update paperout set mark='',intime='' where paperno = ?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("paperno", Grid2.Rows(rno).Cells(0).Value)
                WinConnCom.ExecuteNonQuery()
            End If
        Next
        WinConn.Close()
        Grid2.Rows.Clear()
        LocalUser = userlogin.User_Name
        InsrtMSG.Visible = False
        ' Card polling is stopped only when RF_ST is set, and PressSTOP is raised only when VIP_ST
        ' is set.
        If RF_ST = True Then
            _cardPolling.StopPolling()
        End If
        If VIP_ST = True Then
            PressSTOP = True
        End If
        InsrtMSG.Text = "請放上會員卡"
        Paper_total.Text = 0
        exbarcode.Text = ""
        exbarcode.Focus()
        ' This undoes Button7: the voucher panel is hidden, GroupBox3 is enabled again, and the
        ' caption and colour are reset.
        GroupBox6.Visible = False
        GroupBox3.Enabled = True
        GroupBox6.Text = "兌換券兌換"
        GroupBox6.ForeColor = Color.Black
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The voucher panel is opened with its counters (Paper_total, Tpaperin, Bpaperin) set to
        ' zero and GroupBox3 disabled until Button11 closes the panel.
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
        ' A card can be read only while no gift tickets are counted.
        If exticket.Text <> 0 Then
            Exit Sub
        End If
        ' The prompt becomes visible even when no poller exists, and while it shows,
        ' exbarcode_KeyPress ignores all keys.
        ReadCardOnly = 3

        InsrtMSG.Text = "請放上舊會員卡準備激活"
        InsrtMSG.Visible = True
        If _cardPolling Is Nothing Then
            Exit Sub
        End If
        ' A second press while polling is busy stops the poll instead of starting another one.
        If _cardPolling.isBusy() Then
            _cardPolling.StopPolling()
        Else
            _cardPolling.start(cbReader)
        End If

    End Sub

End Class
