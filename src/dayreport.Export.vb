' Copies the contents of one of nine grids on the form into a new Excel workbook when Button3 is
' clicked. Tabno picks the grid: values 0 to 8 map to Grid1 through Grid9. Each case writes the
' grid's header texts into sheet row 1 and its cell values row by row beneath. Excel is reached by
' late binding through CreateObject, so every member call on objExcel is resolved at run time. The
' qty label acts as a running row counter during the copy, and once the handler is set, any
' runtime error ends the routine in one message box.
Partial Public Class dayreport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of the nine cases repeats the same header-then-rows loop over a different grid; only
    ''' case 0 also formats columns A to G first.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Reset before the error handler is armed, so the counter starts from zero even when Excel
        ' cannot be started.
        qty.Text = 0
        ' From here on any error, including CreateObject failing because Excel is absent, jumps to
        ' madError; a workbook already opened stays open.
        On Error GoTo madError
        Dim objExcel As Object
        Dim objWorkBk As Object
        objExcel = CreateObject("excel.application")
        ' Making Excel visible lets the user watch the sheet fill as rows are written.
        objExcel.Visible = True
        '新增活頁簿
        objWorkBk = objExcel.workbooks.Add()
        '新增值=0
        Label8.Text = 0
        objExcel.ActiveWorkbook.Saved = True
        ' A Tabno outside 0 to 8 matches no case, so the new workbook stays empty yet the
        ' completion message still appears.
        Select Case Tabno
            Case 0
                objExcel.Sheets(1).Select() '工作表
                '選擇欄位=A字母(橫)，數字不用
                objExcel.Columns("A").Select()
                objExcel.selection.columnwidth = 10
                ' A and B share one alignment code and C through G share another, giving two
                ' alignment groups across the seven columns.
                objExcel.selection.HorizontalAlignment = -4131
                ' The "@" format makes Excel treat entries in these columns as text, so values
                ' such as leading-zero codes are kept as written rather than converted to numbers.
                objExcel.selection.NumberFormatLocal = "@"
                objExcel.Columns("B").Select()
                objExcel.selection.columnwidth = 25
                objExcel.selection.HorizontalAlignment = -4131
                objExcel.selection.NumberFormatLocal = "@"
                objExcel.Columns("C").Select()
                objExcel.selection.columnwidth = 10
                objExcel.selection.HorizontalAlignment = -4152
                objExcel.selection.NumberFormatLocal = "@"
                objExcel.Columns("D").Select()
                objExcel.selection.HorizontalAlignment = -4152
                objExcel.selection.columnwidth = 10
                objExcel.selection.NumberFormatLocal = "@"
                objExcel.Columns("E").Select()
                objExcel.selection.HorizontalAlignment = -4152
                objExcel.selection.columnwidth = 10
                objExcel.selection.NumberFormatLocal = "@"
                objExcel.Columns("F").Select()
                objExcel.selection.HorizontalAlignment = -4152
                objExcel.selection.columnwidth = 10
                objExcel.selection.NumberFormatLocal = "@"
                objExcel.Columns("G").Select()
                objExcel.selection.HorizontalAlignment = -4152
                objExcel.selection.columnwidth = 10
                objExcel.selection.NumberFormatLocal = "@"
                ' Excel cells are 1-based while grid indices start at 0, so grid column c lands in
                ' sheet column c + 1; for example, column 0 goes to A.
                For c = 0 To Grid1.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid1.Columns(c).HeaderText
                Next
                ' Data begins on sheet row 2, below the header: grid row 0 goes to row 2, and row
                ' 5 to row 7.
                For r As Integer = 0 To Grid1.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid1.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid1.Rows(r).Cells(i).Value
                    Next
                    ' Val reads the label back as a number, so after n rows qty shows n; with a
                    ' zero-row grid it stays at 0. The DoEvents call above lets this count repaint
                    ' during a long export.
                    qty.Text = Val(qty.Text) + 1
                Next
            ' Cases 1 to 8 copy headers and values only, leaving Excel's default column widths and
            ' formats.
            Case 1
                For c = 0 To Grid2.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid2.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid2.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid2.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid2.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
            Case 2
                For c = 0 To Grid3.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid3.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid3.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid3.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid3.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
            Case 3
                For c = 0 To Grid4.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid4.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid4.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid4.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid4.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
            Case 4
                For c = 0 To Grid5.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid5.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid5.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid5.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid5.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
            Case 5
                For c = 0 To Grid6.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid6.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid6.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid6.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid6.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
            Case 6
                For c = 0 To Grid7.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid7.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid7.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid7.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid7.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
            Case 7
                For c = 0 To Grid8.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid8.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid8.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid8.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid8.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
            Case 8
                For c = 0 To Grid9.ColumnCount - 1
                    objExcel.Cells(1, c + 1).Value = Grid9.Columns(c).HeaderText
                Next
                For r As Integer = 0 To Grid9.Rows.Count - 1
                    System.Windows.Forms.Application.DoEvents() '這可以當全副刷新一次畫面再計算
                    For i = 0 To Grid9.ColumnCount - 1
                        objExcel.Cells(r + 2, i + 1).Value = Grid9.Rows(r).Cells(i).Value
                    Next
                    qty.Text = Val(qty.Text) + 1
                Next
        End Select
        ' Reached only when no error occurred; it is shown for any Tabno value, even one that
        ' wrote nothing.
        MsgBox("轉換完成", vbOKOnly, "結束")
        ' Exit Sub keeps the success path from falling into the error handler below.
        Exit Sub
madError:
        ' Err.Number goes in the caption and Err.Description in the body; the routine then ends
        ' without closing Excel.
        MsgBox(Err.Description, vbOKOnly, "錯誤 " & Err.Number)
    End Sub

End Class
