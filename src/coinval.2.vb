Imports System.Data.OleDb


Partial Public Class coinval
    Inherits System.Windows.Forms.Form

    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress
        Select Case Asc(e.KeyChar)
            ' Code 8 is Backspace, kept so digits can still be erased.
            Case Asc("0") To Asc("9"), 8
            Case Else
                ' Chr(0) swallows the key.
                e.KeyChar = Chr(0)
        End Select
    End Sub


    Private Sub mm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mm.KeyPress
        Select Case Asc(e.KeyChar)
            Case Asc("0") To Asc("9"), 8
            Case Else
                e.KeyChar = Chr(0)
        End Select
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Any failure jumps to the handler below. Excel stays open and visible with the rows
        ' written so far.
        On Error GoTo err_Renamed

        Dim ExcelBook As Object
        Dim ExcelApp As Object

        ExcelApp = CreateObject("excel.application", "")
        ExcelBook = CreateObject("excel.sheet", "")

        ExcelApp.Visible = True

        ExcelApp.workbooks.Add()

        Label8.Text = 0

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer


        ExcelApp.ActiveWorkbook.Saved = True
        ExcelApp.Sheets(1).Select()

        ExcelApp.Columns("A").Select()
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.HorizontalAlignment = -4131       '靠左對齊
        ' The "@" text format must be applied before any values are written, so grid values land
        ' as text and are not converted to numbers or dates.
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("B").Select()
        ExcelApp.selection.columnwidth = 25
        ExcelApp.selection.HorizontalAlignment = -4131       '靠左對齊
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("C").Select()
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("D").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("E").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("F").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"

        ExcelApp.Columns("G").Select()
        ExcelApp.selection.HorizontalAlignment = -4152       '靠右對齊
        ExcelApp.selection.columnwidth = 10
        ExcelApp.selection.NumberFormatLocal = "@"


        For i = 0 To Grid1.ColumnCount - 1
            ExcelApp.Cells(1, i + 1).Value = Grid1.Columns(i).HeaderText
        Next

        For j = 0 To Grid1.Rows.Count - 1
            ' Lets Label8 repaint with the running count while the loop runs.
            System.Windows.Forms.Application.DoEvents()
            For k = 0 To Grid1.ColumnCount - 1
                ' Row j + 2 because Excel cells are 1-based and row 1 holds headers. For example,
                ' grid row 0, column 0 goes to cell (2, 1).
                ExcelApp.Cells(j + 2, k + 1).Value = Grid1.Rows(j).Cells(k).Value
            Next
            Label8.Text = Val(Label8.Text) + 1
        Next


        MsgBox("轉換完成", MsgBoxStyle.OkOnly, "結束")
        ' Keeps the success path from falling into the error handler.
        Exit Sub
err_Renamed:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, "錯誤 " & Err.Number)
    End Sub
End Class
