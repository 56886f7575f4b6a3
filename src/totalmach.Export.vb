' Copies everything shown in Grid1 into a new, visible Excel workbook through late-bound COM
' automation. Columns A to G are first formatted as text with fixed widths and alignments, then
' the header row and every data row are written cell by cell.
Imports EZWeb.HttpWebClient
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports QRCoder
Imports SrCardReader
Imports System.IO.Ports


Partial Public Class totalmach
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Any failure, such as Excel being unavailable, jumps to label 1, which shows
        ' Err.Description with Err.Number in the caption; Excel stays open in whatever state it
        ' had reached.
        On Error GoTo 1
        Dim c, d, g As Integer
        Dim objExcel, objBook, objSheet
        '開啟Excel
        objExcel = CreateObject("excel.application")
        '顯示Excel程式
        objExcel.Visible = True
        '開新檔案
        objBook = objExcel.workbooks.Add()
        '儲存檔案
        objExcel.ActiveWorkbook.Saved = True
        '選取第一個工作表
        objExcel.Sheets(1).Select()
        ' The "@" format makes these cells text, so values written later are kept as typed rather
        ' than converted, for example leading zeros survive.
        objExcel.Columns("A").Select()
        objExcel.selection.columnwidth = 10
        objExcel.selection.HorizontalAlignment = -4131
        objExcel.selection.NumberFormatLocal = "@"

        objExcel.Columns("B").Select()
        objExcel.selection.columnwidth = 25
        objExcel.selection.HorizontalAlignment = -4131
        objExcel.selection.NumberFormatLocal = "@"

        ' Columns C to G share one alignment value that differs from the one used for A and B.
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

        With Grid1
            '顯示標題列
            For c = 0 To Grid1.ColumnCount - 1
                ' Excel cells are 1-based, so grid column c goes to sheet column c+1 in row 1.
                objExcel.Cells(1, (c + 1)).Value = Grid1.Columns(c).HeaderText
            Next
            '顯示資料
            For d = 0 To Grid1.Rows.Count - 1
                    For g = 0 To Grid1.ColumnCount - 1
                        ' Data starts on row 2 below the headers, so grid row 0, column 0 lands in
                        ' cell (2,1).
                        objExcel.Cells((d + 2), (g + 1)).Value = Grid1.Rows(d).Cells(g).Value
                    Next
                Next
        End With
        ' Without this exit, a successful export would fall through into the error message.
        Exit Sub
1:  MsgBox(Err.Description, , "錯誤 " & Err.Number)
End Sub
End Class
