' Prints an exchange ticket and applies a percentage rate to the selected grid row. The print
' handler draws the store name, login time, a Code 39 barcode of ResData and the ticket count,
' then terms in Vietnamese or Chinese depending on userlogin.Area_Loca. ResData is cbDayTime
' followed by the ticket count from exticket. Button17 rewrites the current row's amount, marks
' the row "D" and sets exticket to the sum of column 5, which the print handler later reads.
' Pressing Enter in QrCode hides Panel3 and calls Post_Data.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Partial Public Class csoposexchange
    Inherits System.Windows.Forms.Form

    Private Sub sPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrint.PrintPage
        Dim grGraphics As Graphics = e.Graphics
        Dim ft_bar As New Font("CODE 3of9", 25, FontStyle.Regular)
        Dim ft As New Font("新細明體", 9, FontStyle.Bold)
        Dim ft1 As New Font("新細明體", 10, FontStyle.Bold)
        Dim ft2 As New Font("新細明體", 12, FontStyle.Bold)
        Dim ft3 As New Font("新細明體", 15, FontStyle.Bold)
        Dim ft4 As New Font("新細明體", 20, FontStyle.Bold)
        Dim ft5 As New Font("新細明體", 22, FontStyle.Bold)
        Dim cDay As String
        If userlogin.Area_Loca = "V" Then
            ' The validity date is today plus UseDay days, written year-month-day with month and
            ' day zero-padded through Right("00" & n, 2), so month 7 becomes "07".
            cDay = "Phiếu có giá trị trong ngày " & Trim(Str(Year(DateAdd("d", UseDay, Today)))) & _
                "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(DateAdd("d", UseDay, Today)))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Day(DateAdd("d", UseDay, Today)))), 2)
        Else
            cDay = "本券有效日期至 " & Trim(Str(Year(DateAdd("d", UseDay, Today)))) & _
            "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(DateAdd("d", UseDay, Today)))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Day(DateAdd("d", UseDay, Today)))), 2) & " 止"
        End If
        ' The count is padded to five digits, so 42 gives "00042". A count of 123456 keeps only
        ' its last five digits, "23456".
        ResData = cbDayTime & Microsoft.VisualBasic.Right("00000" & Trim(Str(Val(exticket.Text))), 5)
        grGraphics.DrawString(Sname, ft5, Brushes.Black, 0, 0)
        If userlogin.Area_Loca = "V" Then
            grGraphics.DrawString(LogDay & " " & LogTime & "    Mã máy: " & Microsoft.VisualBasic.Right("000", 2), ft1, Brushes.Black, 0, 35)
        Else
            grGraphics.DrawString(LogDay & " " & LogTime & " 機號: " & Microsoft.VisualBasic.Right("000", 2) & " " & userlogin.Branch_Name, ft1, Brushes.Black, 0, 35)
        End If

        ' The asterisks are the start and stop characters that the Code 39 font needs for a
        ' scannable barcode. The readable copy of the same text is drawn just below it.
        grGraphics.DrawString("*" & ResData & "*", ft_bar, Brushes.Black, 0, 55)
        grGraphics.DrawString(Space(25) & ResData, ft, Brushes.Black, 0, 95)
        If userlogin.Area_Loca = "V" Then
            grGraphics.DrawString("Số phiếu:" & Val(exticket.Text) & " phiếu", ft3, Brushes.Black, 0, 110)
            grGraphics.DrawString("Phiếu phải có chữ ký mới có hiệu lực", ft, Brushes.Black, 0, 140)
            grGraphics.DrawString("Mang phiếu đến quầy để đổi quà", ft, Brushes.Black, 0, 155)
            grGraphics.DrawString("Phiếu bị rách không có giá trị quy đổi.", ft, Brushes.Black, 0, 170)
            ' The validity line is drawn only when UseDay is positive. With zero or a negative
            ' value, the ticket carries no expiry line.
            If UseDay > 0 Then grGraphics.DrawString(cDay, ft, Brushes.Black, 0, 185)
        Else
            grGraphics.DrawString("張數:" & Val(exticket.Text) & "張", ft4, Brushes.Black, 0, 110)
            grGraphics.DrawString("本券限當店當日有效", ft3, Brushes.Black, 0, 140)
            grGraphics.DrawString("請憑本券至櫃台兌換贈品，IC卡不得當贈品兌換", ft, Brushes.Black, 0, 165)
            grGraphics.DrawString("本券限單次使用，無法找零，使用後立即失效。", ft, Brushes.Black, 0, 180)
            grGraphics.DrawString("請妥善保管本券，本券遺失、毀損時，恕不補發。", ft, Brushes.Black, 0, 195)
            grGraphics.DrawString("本券不得轉售或偽造，如經發現，依法處理。", ft, Brushes.Black, 0, 210)
            If UseDay > 0 Then grGraphics.DrawString(cDay, ft, Brushes.Black, 0, 225)
        End If
        ' New fonts are created on every PrintPage call, so each one is disposed here before the
        ' handler returns.
        ft_bar.Dispose()
        ft.Dispose()
        ft1.Dispose()
        ft2.Dispose()
        ft3.Dispose()
        ft4.Dispose()
        ft5.Dispose()
    End Sub

    Private Sub Grid1_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles Grid1.RowsRemoved

    End Sub

    Private Sub InsrtMSG_Click(sender As System.Object, e As System.EventArgs) Handles InsrtMSG.Click

    End Sub

    Private Sub QrCode_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles QrCode.KeyPress
        ' Character code 13 is the Enter key.
        If Asc(e.KeyChar) = 13 Then
            Panel3.Visible = False
            Post_Data()
        End If
    End Sub

    Private Sub QrCode_TextChanged(sender As System.Object, e As System.EventArgs) Handles QrCode.TextChanged

    End Sub
    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        ' Nothing changes when there is no current row or its first cell is empty. It also stops
        ' when the row is already marked "D", its column 2 value is zero, or exRate is 0 or 100.
        ' The "D" check keeps a row from being discounted twice.
        If Grid1.Rows.Count = 0 OrElse Grid1.CurrentRow Is Nothing OrElse (Grid1.CurrentRow.Cells(0).Value = "" Or Grid1.CurrentRow.Cells(8).Value = "D" _
            Or Grid1.CurrentRow.Cells(2).Value = 0 Or exRate = 0 Or exRate = 100) Then Exit Sub
        Grid1.CurrentRow.Cells(4).Value = exRate
        ' Column 2 times exRate / 100 is rounded to a whole number before multiplying by column 3.
        ' For example, 150 at rate 85 gives 127.5, which Math.Round rounds to even as 128, and a
        ' column 3 value of 2 gives 256.
        Grid1.CurrentRow.Cells(5).Value = Round(Val(Grid1.CurrentRow.Cells(2).Value) * exRate / 100, 0) * Val(Grid1.CurrentRow.Cells(3).Value)
        Grid1.CurrentRow.Cells(8).Value = "D"
        ' The total is rebuilt from every row's column 5, so it covers both discounted and
        ' undiscounted rows.
        exticket.Text = 0
        For i As Integer = 0 To Grid1.Rows.Count - 1
            exticket.Text = Val(exticket.Text) + Val(Grid1.Rows(i).Cells(5).Value)
        Next
        ' The barcode box is cleared and focused so the next item can be scanned.
        exbarcode.Text = ""
        exbarcode.Focus()
    End Sub

    Private Sub Button6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Button6.KeyPress

    End Sub
End Class
