' Copies the contents of Grid1 into a new, visible Excel workbook by driving Excel through
' late-bound COM automation when Button3 is clicked. The handler starts Excel and adds a workbook.
' It then formats columns A to Z as text with set widths and alignments, writes the grid's column
' headers into row 1 and writes each grid row below them. Label8 is reset to 0 and counts exported
' rows while the copy runs. Any error jumps to one handler, which shows the error in a message
' box.
Partial Public Class substock
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' From here on, a failure such as CreateObject finding no Excel, or a rejected COM call,
        ' jumps to ErrHandler; any cells written before the failure stay in the open workbook.
        On Error GoTo ErrHandler
        Dim xlApp, xlBook, xlSheet
        ' xlApp is an untyped Object, so every member call below is resolved at run time through
        ' COM, and a bad member name only fails when it runs.
        xlApp = CreateObject("excel.application")  '建立EXCEL物件
        xlApp.Visible = True        '讓 EXCEL 顯示出來
        xlApp.workbooks.add()           '加入活頁
        ' Label8 works as a progress counter; it restarts at 0 for each export.
        Label8.Text = 0
        xlApp.ActiveWorkbook.Saved = True      '關閉要求儲存的訊息視窗
        xlApp.Sheets(1).Select      '-選第一頁
        '---------------------------------
        xlApp.Columns("A").Select
        ' Each column is formatted through the Selection, so the Select must come first. Format
        ' "@" makes Excel treat cells as text, so a value like "007" keeps its leading zeros.
        xlApp.selection.columnwidth = 10
        xlApp.selection.HorizontalAlignment = -4131
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("B").Select
        xlApp.selection.columnwidth = 25
        xlApp.selection.HorizontalAlignment = -4131
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("C").Select
        xlApp.selection.columnwidth = 10
        ' Columns A and B share one alignment value; from C through Z a different value is used
        ' throughout.
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("D").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("E").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("F").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("G").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("H").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("I").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("J").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("K").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("L").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("M").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"
        xlApp.Columns("N").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("O").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("P").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("Q").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("R").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("S").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("T").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("U").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("V").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("W").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("X").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        xlApp.Columns("Y").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"

        ' Formatting stops at Z, so a grid with more than 26 columns still exports, but its later
        ' columns keep Excel's default format.
        xlApp.Columns("Z").Select
        xlApp.selection.HorizontalAlignment = -4152
        xlApp.selection.columnwidth = 10
        xlApp.selection.NumberFormatLocal = "@"
        '-------------------------------

        Dim i, j, k As Integer
        ' Excel cells are 1-based, so grid column i goes to row 1, column i+1; grid column 0's
        ' header lands in A1.
        For i = 0 To Grid1.ColumnCount - 1
            xlApp.Cells(1, i + 1).Value = Grid1.Columns(i).HeaderText
        Next

        ' Grid row j goes to Excel row j+2, below the header; for example, grid row 0, column 3
        ' lands in D2.
        For j = 0 To Grid1.Rows.Count - 1
            ' Lets the form repaint Label8 during the slow cell-by-cell COM writes; other queued
            ' input is processed here too.
            Application.DoEvents()
            For k = 0 To Grid1.ColumnCount - 1
                xlApp.Cells(j + 2, k + 1).Value = Grid1.Rows(j).Cells(k).Value
            Next
            ' Val turns the label text back into a number, so after the loop the label shows how
            ' many rows were written, e.g. 3 for three rows.
            Label8.Text = Val(Label8.Text) + 1
        Next
        MsgBox("轉換完成", , "結束")
        ' Keeps the success path from falling through into ErrHandler.
        Exit Sub
ErrHandler:
        ' The error number goes in the title; with no Resume, the sub ends here.
        MsgBox(Err.Description, , "錯誤 " & Err.Number)
    End Sub

End Class
