''' <summary>
''' The part that coinval's and stock's month-report prints share: the screen's title, the print time, the report
''' month and the page number, then the page's Lines rows of the grid from page * lines.
''' </summary>
Module GridPrint
    ''' <summary>
    ''' Draws one page of grid; sets e.HasMorePages when rows are left for another page, and gives the line reached.
    ''' </summary>
    Function PrintGridPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal title As String, ByVal printed As String, ByVal month As String,
                           ByVal grid As DataGridView, ByVal page As Integer, ByVal lines As Integer, ByVal font As Font) As Integer
        Dim G As Graphics = e.Graphics
        Dim w As Integer = (e.PageBounds.Width - 20) \ grid.ColumnCount
        Dim first As Integer = page * lines
        Dim line As Integer = 1
        Dim i, c As Integer
        Dim head As New Font("新細明體", 14)
        G.DrawString("(" & title & ")", head, Brushes.Black, 310, 16 * line)
        head.Dispose()
        line = line + 2
        G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & " : " & printed, font, Brushes.Black, 10, 16 * line)
        G.DrawString("報表月份: " & month, font, Brushes.Black, 320, 16 * line)
        G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " : " & page + 1, font, Brushes.Black, 700, 16 * line)
        line = line + 2
        For c = 0 To grid.ColumnCount - 1
            G.DrawString(grid.Columns(c).HeaderText, font, Brushes.Black, 10 + c * w, 16 * line)
        Next
        line = line + 1
        For i = first To Math.Min(first + lines, grid.Rows.Count) - 1
            If Not grid.Rows(i).IsNewRow Then
                For c = 0 To grid.ColumnCount - 1
                    G.DrawString("" & grid.Rows(i).Cells(c).Value, font, Brushes.Black, 10 + c * w, 16 * line)
                Next
                line = line + 1
            End If
        Next
        e.HasMorePages = first + lines < grid.Rows.Count
        Return line
    End Function
End Module
