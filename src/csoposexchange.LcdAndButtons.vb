' Handles the exchange form's button and grid events and writes text to a serial-port LCD display.
' Button1 removes a selected gift row, subtracts its ticket count from exticket and recomputes the
' shortfall against the voucher total shown in GroupBox6. Button7 opens voucher entry and resets
' its counters, while Button11 cancels it by clearing mark and intime on each listed voucher in
' the database. Selecting a grid row shows the gift's name and picture, and Button9 toggles card
' polling when no tickets are pending.
Imports SrCardReader
Imports System.IO.Ports


Imports System.IO
Imports System.Timers

Imports System.Drawing.Printing
Imports System.Data.Odbc


Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FBColor As System.Drawing.Color
        If Grid1.Rows.Count > 0 Then
            ' A row whose first cell is empty leaves the totals untouched.
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value = "" Then
                Exit Sub
            End If
            ' Column 5 holds the row's ticket amount, and it is read before the row is removed.
            exticket.Text = Val(exticket.Text) - Val(Grid1.CurrentRow.Cells(5).Value)
            Grid1.Rows.RemoveAt(Grid1.CurrentCell.RowIndex)
            ' The shortfall is exticket minus Paper_total, so 50 tickets with 30 vouchers entered
            ' shows 差 20.
            GroupBox6.Text = "兌換券兌換(差 " & Val(exticket.Text) - Val(Paper_total.Text) & " 張)"
            If Val(exticket.Text) - Val(Paper_total.Text) < 0 Then : GroupBox6.ForeColor = Color.Black
            Else : GroupBox6.ForeColor = Color.Red
            End If
        End If
        exbarcode.Focus()
    End Sub

    Private Sub Send_Display(ByVal COM_Port As Integer, ByVal LCD_Data As String)
        Dim SendTxt As String
        Dim i, Datalen As Integer

        ' Port 0 means no display is configured.
        If COM_Port = 0 Then Exit Sub

        ' Any failure while opening or writing jumps to L2, which reports the port number and sets
        ' LCD to 0.
        On Error GoTo L2
        If userlogin.LCD_COM.IsOpen Then
        Else
            Call userlogin.LCD_COM.Open()
        End If

        userlogin.LCD_COM.WriteTimeout = 100
        Datalen = Len(LCD_Data)

        For i = 1 To Datalen
            ' One- or two-digit hex codes are sent as a single byte and four-digit codes as two
            ' bytes; a three-digit code matches no case and sends nothing.
            SendTxt = Hex(CShort(Asc(Mid(LCD_Data, i, 1))))
            If userlogin.Win7ok = False Then
            End If
            Select Case Len(SendTxt) - 1
                Case 0
                    ' A code below 16, such as "A", is padded to "0A" to form one byte.
                    bDataOut(0) = Pcoin_Data.HexDec(Mid("0" & SendTxt, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 1
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(SendTxt, 1, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 1)
                Case 3
                    ' Four hex digits are split into the high byte followed by the low byte.
                    bDataOut(0) = Pcoin_Data.HexDec(Mid(SendTxt, 1, 2))
                    bDataOut(1) = Pcoin_Data.HexDec(Mid(SendTxt, 3, 2))
                    userlogin.LCD_COM.Write(bDataOut, 0, 2)
            End Select
        Next
        Exit Sub

L2:
        MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgopenerror") & COM_Port, , "Open Error")
        LCD = 0
        Exit Sub
    End Sub


    Private Sub KeyData_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyData.LostFocus
        If KeyData.Visible Then
            KeyData.Focus()
        End If
    End Sub
    Private Sub Grid1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged
        If Grid1.Rows.Count > 0 Then
            If Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value <> "" Then
                GroupBox4.Text = Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(1).Value
                On Error Resume Next
                ' The picture name is characters 3 to 8 of the code, so a code "XX123456" looks
                ' for 123456.jpg under Picpath; On Error Resume Next means a failed load is
                ' skipped.
                If System.IO.File.Exists(Picpath & "\" & Mid(Grid1.Rows(Grid1.CurrentCell.RowIndex).Cells(0).Value, 3, 6) & ".jpg") Then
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
        Dim i As Integer
        Dim FBColor As System.Drawing.Color

        ' If the shared connection is already open, the method returns before anything is reset.
        If WinConn.State = ConnectionState.Open Then Exit Sub
        WinConn = New Odbc.OdbcConnection(WinGiftStr)
        WinConn.Open()
        Try
        For i = 0 To Grid2.Rows.Count - 1
            If Trim(Grid2.Rows(i).Cells(0).Value) <> "" Then
                ' Clearing mark and intime releases each listed voucher, and Finally closes the
                ' connection even when an update throws.
                SQL = "update paperout set mark='',intime='' where paperno=?"
                WinConnCom = New Odbc.OdbcCommand(SQL, WinConn)
                WinConnCom.Parameters.AddWithValue("@paperno", CStr(Grid2.Rows(i).Cells(0).Value))
                WinConnCom.ExecuteNonQuery()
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

    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        GroupBox6.Visible = True
        GroupBox3.Enabled = False
        GroupBox6.Text = "兌換券兌換"
        GroupBox6.ForeColor = Color.Black
        Grid2.Rows.Clear()
        paperno.Text = ""
        Paper_total.Text = 0
        ' The voucher counters are reset together with the displayed total.
        Tpaperin = 0
        Bpaperin = 0
        paperno.Focus()
        Dim FBColor As System.Drawing.Color

    End Sub

    Private Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click

        ' Activation is allowed only when no exchange tickets are pending.
        If exticket.Text <> 0 Then
            Exit Sub
        End If
        ReadCardOnly = 3
        InsrtMSG.Text = "請放上舊會員卡準備激活"
        InsrtMSG.Visible = True
        If _cardPolling Is Nothing Then Exit Sub
        ' Acts as a toggle: busy polling is stopped, otherwise polling starts on the reader chosen
        ' in cbReader.
        If _cardPolling.isBusy = True Then
            _cardPolling.StopPolling()
        Else
            _cardPolling.start(cbReader)
        End If
    End Sub


End Class
