' Event handlers for an exchange form: they manage a voucher panel (GroupBox6 with Grid2), a gift
' grid (Grid1) whose selection shows a picture, a card-reader trigger, and byte-wise text output
' to a serial LCD. Button7 opens the voucher panel and Button11 closes it, first clearing the
' database marks for every listed voucher number. Button1 and the panel caption share exticket and
' Paper_total, whose difference is shown as the shortfall.
Imports System.IO
Imports SrCardReader
Imports System.Data.Odbc

Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    Private Sub Button11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button11.Click
        Dim i, j As Int32
        ' Returns without doing anything while the shared connection is already open, so a second
        ' click can't start another pass.
        If WinConn.State = ConnectionState.Open Then Exit Sub
        WinConn = New OdbcConnection(WinGiftStr)
        WinConn.Open()
        ' Finally closes the connection even if an update throws; the UI reset after it is skipped
        ' in that case.
        Try
        For i = 0 To Grid2.Rows.Count - 1
            ' Rows with a blank first cell are skipped, so only entered voucher numbers are reset.
            If Trim(Grid2.Rows(i).Cells(0).Value) <> "" Then
                SQL = "update paperout set mark='',intime='' where paperno=?"
                WinConnCom = New OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("paperno", CStr(Grid2.Rows(i).Cells(0).Value))
                j = WinConnCom.ExecuteNonQuery
            End If
        Next
        Finally
            WinConn.Close()
        End Try
        Grid2.Rows.Clear()
        Paper_total.Text = 0
        exbarcode.Text = ""
        exbarcode.Focus()
        GroupBox6.Visible = False
        GroupBox3.Enabled = True
        GroupBox6.Text = "兌換券兌換"
        GroupBox6.ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' Opens the voucher panel, locks GroupBox3 and zeroes the counters it uses before focus moves
    ''' to voucher entry.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        GroupBox6.Visible = True
        GroupBox3.Enabled = False
        GroupBox6.Text = "兌換券兌換"
        GroupBox6.ForeColor = Color.Black
        Grid2.Rows.Clear()
        paperno.Text = ""
        Paper_total.Text = 0
        Tpaperin = 0
        Bpaperin = 0
        paperno.Focus()
    End Sub
    ''' <summary>
    ''' A port of 0 means no display, so nothing is sent. Any error jumps to L2, which reports the
    ''' port and sets LCD to 0.
    ''' </summary>
    Private Sub Send_Display(ByVal COM_Port As Int32, ByVal LCD_Data As String)
        Dim j As Int32
        Dim msg As String
        If COM_Port = 0 Then Exit Sub
        On Error GoTo L2
        If userlogin.LCD_COM.IsOpen = True Then
        Else
            userlogin.LCD_COM.Open()
        End If
        userlogin.LCD_COM.WriteTimeout = 100
        ' Each character is sent as its Asc code in hex, e.g. "A" gives 65, "41" and one byte
        ' 0x41; a code with one hex digit is padded, so 5 becomes "05".
        For j = 1 To Len(LCD_Data)
            msg = Hex(CShort(Asc(Mid$(LCD_Data, j, 1))))
            If userlogin.Win7ok = False Then
            End If
            Select Case Len(msg)
                Case 1
                    bDataOut(0) = HexDec(Mid$("0" & msg, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 2
                    bDataOut(0) = HexDec(Mid$(msg, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                ' A four-digit hex code is sent as two bytes, high pair first.
                Case 4
                    bDataOut(0) = HexDec(Mid$(msg, 1, 2))
                    bDataOut(1) = HexDec(Mid$(msg, 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select
        Next
        Exit Sub
L2:
        MsgBox(GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port)
        LCD = 0
    End Sub
    ''' <summary>
    ''' Keeps focus on KeyData for as long as it is visible.
    ''' </summary>
    Private Sub KeyData_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyData.LostFocus
        If KeyData.Visible = True Then
            KeyData.Focus()
        End If
    End Sub
    Private Sub Grid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged
        If Grid1.Rows.Count > 0 Then
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value <> "" Then
                GroupBox4.Text = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value
                On Error Resume Next
                ' The picture name is six characters of the first cell starting at the third, plus
                ' ".jpg" in Picpath.
                If File.Exists(Picpath & "\" & Mid(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value, 3, 6) & ".jpg") Then
                    Dim fileImg As Image = Image.FromFile(Picpath & "\" & Mid(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value, 3, 6) & ".jpg")
                    ' The image is copied into a new Bitmap so the loaded file can be disposed at
                    ' once, releasing its lock.
                    SetGiftImage(ShowGift, New Bitmap(fileImg))
                    fileImg.Dispose()
                Else
                    SetGiftImage(ShowGift, Nothing)
                End If
            Else
                GroupBox4.Text = "品名"
                SetGiftImage(ShowGift, Nothing)
            End If
        End If
    End Sub
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click
        ' Runs only while exticket is 0; a second click stops polling if it is busy.
        If exticket.Text <> 0 Then Exit Sub
        ReadCardOnly = 3
        InsrtMSG.Text = "請放上舊會員卡準備激活"
        InsrtMSG.Visible = True
        If _cardPolling Is Nothing Then Exit Sub
        If _cardPolling.isBusy() Then _cardPolling.StopPolling() Else _cardPolling.start(cbReader)
    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Grid1.Rows.Count > 0 Then
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value = "" Then Exit Sub
            ' Example: exticket 10, row value 4 gives 6; with Paper_total 2 the caption shows 4,
            ' and because that is not negative it turns red.
            exticket.Text = Val(exticket.Text) - Val(Grid1.CurrentRow.Cells(5).Value)
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
            GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then
                GroupBox6.ForeColor = Color.Black
            Else
                GroupBox6.ForeColor = Color.Red
            End If
        End If
        exbarcode.Focus()
    End Sub
End Class
