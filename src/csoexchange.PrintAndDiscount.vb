' Part of a Windows Forms exchange form that prints a ticket slip and applies a percentage rate to
' grid rows. The print handler builds a barcode value from cbDayTime and the ticket count in
' exticket. It draws that value in the "CODE 3of9" font and lays out Vietnamese or Chinese text
' according to userlogin.Area_Loca. Button17 rewrites the current row's amount using exRate and
' recomputes exticket as the sum of column 5, which the printed count reads. Pressing Enter in
' QrCode hides Panel3 and calls Post_Data.
Partial Public Class csoexchange
    Inherits System.Windows.Forms.Form

    Private Sub sPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
        Dim sG As Graphics = e.Graphics
        Dim sFont As New Font("CODE 3of9", 25, FontStyle.Regular)
        Dim vFONT As Font
        Dim vFONT1 As Font
        Dim vFONT2 As Font
        Dim vFONT3 As Font
        Dim vFONT4 As Font
        Dim vFONT5 As Font
        vFONT = New Font("新細明體", 9, FontStyle.Bold)
        vFONT1 = New Font("新細明體", 10, FontStyle.Bold)
        vFONT2 = New Font("新細明體", 12, FontStyle.Bold)
        vFONT3 = New Font("新細明體", 15, FontStyle.Bold)
        vFONT4 = New Font("新細明體", 20, FontStyle.Bold)
        vFONT5 = New Font("新細明體", 22, FontStyle.Bold)
        Dim cSdate As String
        ' The expiry date is Today plus UseDay days, formatted year-month-day with two-digit
        ' padding, so month 7 becomes "007" and then "07". It is printed only when UseDay is
        ' greater than 0.
        If userlogin.Area_Loca = "V" Then
            cSdate = "Phiếu có giá trị trong ngày " & Trim(Str(Year(DateAdd("d", UseDay, Today)))) & "-" &
                Strings.Right("00" & Trim(Str(Month(DateAdd("d", UseDay, Today)))), 2) & "-" &
                Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(DateAdd("d", UseDay, Today)))), 2)
        Else
            cSdate = "本券有效日期至 " & Trim(Str(Year(DateAdd("d", UseDay, Today)))) & "-" &
                Strings.Right("00" & Trim(Str(Month(DateAdd("d", UseDay, Today)))), 2) & "-" &
                Strings.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(DateAdd("d", UseDay, Today)))), 2) & " 止"
        End If

        ' Val of exticket is padded to five digits, so "42" becomes "00042"; a count above 99999
        ' keeps only its last five digits. The result is assigned to ResData rather than to a
        ' local.
        ResData = cbDayTime & Strings.Right("00000" & Trim(Str(Val(Me.exticket.Text))), 5)
        sG.DrawString(Sname, vFONT5, Brushes.Black, 0, 0)
        If userlogin.Area_Loca = "V" Then
            ' Strings.Right("000", 2) always yields "00", so the machine number printed is fixed.
            sG.DrawString(LogDay & " " & LogTime & "    Mã máy: " & Strings.Right("000", 2), vFONT1, Brushes.Black, 0, 35)
        Else
            sG.DrawString(LogDay & " " & LogTime & " 機號: " & Strings.Right("000", 2) & " " & userlogin.Branch_Name, vFONT1, Brushes.Black, 0, 35)
        End If

        ' The asterisks are the Code 39 start and stop characters, which the barcode font needs
        ' for a scannable symbol.
        sG.DrawString("*" & ResData & "*", sFont, Brushes.Black, 0, 55)
        ' A readable copy of the same value is printed below the barcode, indented by 25 spaces.
        sG.DrawString(Space(25) & ResData, vFONT, Brushes.Black, 0, 95)
        If userlogin.Area_Loca = "V" Then
            sG.DrawString("Số phiếu:" & Val(Me.exticket.Text) & " phiếu", vFONT3, Brushes.Black, 0, 110)
            sG.DrawString("Phiếu phải có chữ ký mới có hiệu lực", vFONT, Brushes.Black, 0, 140)
            sG.DrawString("Mang phiếu đến quầy để đổi quà", vFONT, Brushes.Black, 0, 155)
            sG.DrawString("Phiếu bị rách không có giá trị quy đổi.", vFONT, Brushes.Black, 0, 170)
            If UseDay > 0 Then sG.DrawString(cSdate, vFONT, Brushes.Black, 0, 185)
        Else
            sG.DrawString("張數:" & Val(Me.exticket.Text) & "張", vFONT4, Brushes.Black, 0, 110)
            sG.DrawString("本券限當店當日有效", vFONT3, Brushes.Black, 0, 140)
            sG.DrawString("請憑本券至櫃台兌換贈品，IC卡不得當贈品兌換", vFONT, Brushes.Black, 0, 165)
            sG.DrawString("本券限單次使用，無法找零，使用後立即失效。", vFONT, Brushes.Black, 0, 180)
            sG.DrawString("請妥善保管本券，本券遺失、毀損時，恕不補發。", vFONT, Brushes.Black, 0, 195)
            sG.DrawString("本券不得轉售或偽造，如經發現，依法處理。", vFONT, Brushes.Black, 0, 210)
            If UseDay > 0 Then sG.DrawString(cSdate, vFONT, Brushes.Black, 0, 225)
        End If
        ' New fonts are created on every page, so they are disposed here after drawing.
        sFont.Dispose() : vFONT.Dispose() : vFONT1.Dispose() : vFONT2.Dispose()
        vFONT3.Dispose() : vFONT4.Dispose() : vFONT5.Dispose()

    End Sub
    Private Sub Grid1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles Grid1.RowsRemoved

    End Sub
    Private Sub InsrtMSG_Click(sender As Object, e As EventArgs) Handles InsrtMSG.Click
    End Sub

    Private Sub QrCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles QrCode.KeyPress
        ' Character code 13 is the Enter key.
        If Asc(e.KeyChar) = 13 Then
            Panel3.Visible = False
            Post_Data()
        End If
    End Sub

    Private Sub QrCode_TextChanged(sender As Object, e As EventArgs) Handles QrCode.TextChanged

    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ' Nothing happens when the grid is empty, when cell 0 is blank, when the row is already
        ' marked "D", when cell 2 is zero, or when exRate is 0 or 100. OrElse keeps CurrentRow
        ' from being read on an empty grid.
        If Grid1.Rows.Count = 0 OrElse (Grid1.CurrentRow.Cells(0).Value = "" Or Grid1.CurrentRow.Cells(8).Value = "D" Or Grid1.CurrentRow.Cells(2).Value = 0 Or exRate = 0 Or exRate = 100) Then Exit Sub

        Grid1.CurrentRow.Cells(4).Value = exRate
        ' With cell 2 = 10, exRate = 85 and cell 3 = 2, the result is Math.Round(8.5) = 8, because
        ' Math.Round rounds halves to even by default, and 8 × 2 gives 16.
        Grid1.CurrentRow.Cells(5).Value = Math.Round(Val(Grid1.CurrentRow.Cells(2).Value) * exRate / 100, 0) * Val(Grid1.CurrentRow.Cells(3).Value)
        ' The "D" mark makes the guard above reject a second application to the same row.
        Grid1.CurrentRow.Cells(8).Value = "D"
        Me.exticket.Text = 0
        ' The total is rebuilt from every row's cell 5 instead of being adjusted by the change
        ' alone.
        For i As Integer = 0 To Grid1.Rows.Count - 1
            exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(5).Value)
        Next
        ' exbarcode is cleared and focused so the next scan goes straight into it.
        exbarcode.Text = ""
        exbarcode.Focus()
    End Sub


    Private Sub Button6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button6.KeyPress
    End Sub

End Class
