Partial Public Class stock
    Inherits System.Windows.Forms.Form

    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any COM failure, such as Excel not being installed, jumps to ErrHand. Excel stays open
        ' and partly filled because it was made visible first.
        On Error GoTo ErrHand
        Dim xlSheet, excel
        Dim col As Integer
        Dim row As Integer
        Dim cellCol As Integer
        excel = CreateObject("excel.application")
        xlSheet = CreateObject("excel.sheet")
        excel.Visible = True
        excel.workbooks.Add()
        Label8.Text = 0
        excel.ActiveWorkbook.Saved = True
        excel.Sheets(1).Select()
        excel.Columns("A").Select()
        excel.selection.columnwidth = 10
        excel.selection.HorizontalAlignment = -4131
        ' Text format "@" keeps cell values as typed, so leading zeros are not stripped and codes
        ' are not turned into numbers or dates.
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("B").Select()
        excel.selection.columnwidth = 25
        excel.selection.HorizontalAlignment = -4131
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("C").Select()
        excel.selection.columnwidth = 10
        excel.selection.HorizontalAlignment = -4152
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("D").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("E").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("F").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        excel.Columns("G").Select()
        excel.selection.HorizontalAlignment = -4152
        excel.selection.columnwidth = 10
        excel.selection.NumberFormatLocal = "@"
        ' Headers take sheet row 1 and Excel cells are 1-based, so grid cell (row r, col c) lands
        ' at (r + 2, c + 1). For example, grid (0, 0) goes to A2.
        For col = 0 To Grid1.ColumnCount - 1
            excel.Cells(1, col + 1).Value = Grid1.Columns(col).HeaderText
        Next
        For row = 0 To Grid1.Rows.Count - 1
            ' This lets Label8 repaint during the slow cell-by-cell COM writes. Other events,
            ' including clicks, can also run mid-export.
            Application.DoEvents()
            For cellCol = 0 To Grid1.ColumnCount - 1
                excel.Cells(row + 2, cellCol + 1).Value = Grid1.Rows(row).Cells(cellCol).Value
            Next
            ' This counts exported rows and was reset to 0 above.
            Label8.Text = Val(Label8.Text) + 1
        Next row
        MsgBox("轉換完成", , "結束")
        Exit Sub
ErrHand:
        MsgBox(Err.Description, , "錯誤 " & CStr(Err.Number))
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Str adds a leading space that Trim removes. Right("00" + x, 2) pads to two digits, so
        ' hour 9 becomes "09".
        LogTime = Microsoft.VisualBasic.Right("00" + Trim(Str(Hour(TimeOfDay))), 2) + ":" _
                + Microsoft.VisualBasic.Right("00" + Trim(Str(Minute(TimeOfDay))), 2) + ":" _
                + Microsoft.VisualBasic.Right("00" + Trim(Str(Second(TimeOfDay))), 2)

        ' This builds year-month-day, with month and day zero-padded the same way.
        LogDay = Trim(Str(Year(Today))) + "-" _
               + Microsoft.VisualBasic.Right("00" + Trim(Str(Month(Today))), 2) + "-" _
               + Microsoft.VisualBasic.Right("00" + Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        On Error GoTo ErrHand
        Result = MsgBox(GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLang(userlogin.Area_Loca, "msgprint"))
        ' No prints directly through the print dialog, and only on OK. Yes opens the preview.
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
        Exit Sub
ErrHand:
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub

End Class
