' Draws the rows of Grid1 as a boxed text table for printing, one page per PrintPage event. Each
' page gets a header block. A subtotal row is printed whenever the two-character prefix of column
' 1 changes between consecutive rows, a final subtotal follows the last row, and a signature line
' closes the last page. State lives in form fields rather than locals: Page and Count pick the
' slice of rows, RowList is the vertical cursor, Compnox holds the prefix of the group being
' summed, and precost, restcost, comecost, salecost and talkcost carry running sums from page to
' page. The last page puts Page back to 0 and Compnox to the first row's prefix so the next print
' job starts from the top.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Drawing.Printing

Partial Public Class substock
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call prints rows Count to Count+Lines-1 and asks for another page while rows remain.
    ''' Lines and TotalLines must be set before printing, and Compnox must hold the first row's
    ''' column-1 prefix before the first page of a job, because the first group-break test compares
    ''' against it.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        ' xx mirrors the loop variable k; both index the same grid row.
        Dim xx As Integer
        ' myFont1 (10 pt) is used for every table glyph and cell, myFont (14 pt) only for the
        ' title; both are created per page and disposed at the end.
        Dim myFont1 As New Font("新細明體", 10)
        Dim myFont As New Font("新細明體", 14)
        ' Positions below use the page's graphics units: x is a fixed column offset and y is
        ' always 10 * RowList, so one RowList step moves down 10 units.
        Dim G As Graphics = e.Graphics
        ' Count is the grid index of the first row on this page, e.g. with Lines = 20, Page = 2
        ' starts at row 40.
        Count = Page * Lines
        ' Resetting RowList to 2 both places the title at y = 20 and arms the header test below;
        ' RowList only grows afterwards, so the header is drawn once per page, on the first pass.
        RowList = 2
        ' The range always spans Lines indexes even on the last page; indexes at or past
        ' TotalLines draw nothing and only let the loop run out.
        For k As Integer = Count To Count + Lines - 1
            xx = k
            ' Header block: title at RowList 2, date/month/page line at 5, top rule at 7, column
            ' headings at 8 and the rule under them at 9, so the first data row lands at RowList
            ' 10 (y = 100).
            If RowList = 2 Then
                ' The title is the fixed label followed by the form's caption, in the larger font
                ' at x = 600.
                G.DrawString("表格十二-1  " & Me.Text, myFont, Brushes.Black, 600, 10 * RowList)
                RowList = RowList + 3
                ' The label text comes from GLanguage.GLang with key msgprintdate for
                ' userlogin.Area_Loca, followed by LogDay and LogTime as they stand.
                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & ": " & LogDay & " " & LogTime, myFont1, Brushes.Black, 10, 10 * RowList)
                ' The report month is read straight from the yy and mm text boxes, so it shows
                ' whatever they hold at print time.
                G.DrawString("報表月份: " & yy.Text & "/" & mm.Text, myFont1, Brushes.Black, 700, 10 * RowList)
                ' & binds looser than +, so Page + 1 is added first and the page number prints
                ' one-based: Page 0 shows as 1.
                G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " " & Page + 1, myFont1, Brushes.Black, 1000, 10 * RowList)
                RowList = RowList + 2
                ' A horizontal rule is made of ─ glyphs every 10 units from x = 20 to 1700; the
                ' corner and junction glyphs drawn next sit on top of it at the column offsets.
                For I As Integer = 20 To 1700 Step 10
                    G.DrawString("─", myFont1, Brushes.Black, I, 10 * RowList)
                Next

                ' Column borders sit at x = 10, 50, 130, 300, 380 and then every 70 units up to
                ' 1640, with the right edge at 1710; the same offsets repeat in every row, rule
                ' and subtotal below and must change together.
                G.DrawString("┌", myFont1, Brushes.Black, 10, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 50, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 130, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 300, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 380, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 450, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 520, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 590, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 660, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 730, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 800, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 870, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 940, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1010, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1080, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1150, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1220, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1290, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1360, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1430, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1500, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1570, 10 * RowList)
                G.DrawString("┬", myFont1, Brushes.Black, 1640, 10 * RowList)
                G.DrawString("┐", myFont1, Brushes.Black, 1710, 10 * RowList)


                ' Headings for grid columns 0 through 22 follow, each prefixed with │ so the text
                ' starts at its column's left border; Grid1 needs at least 23 columns or the
                ' indexer throws.
                RowList = RowList + 1
                G.DrawString("│" & Grid1.Columns(0).HeaderText, myFont1, Brushes.Black, 10, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(1).HeaderText, myFont1, Brushes.Black, 50, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(2).HeaderText, myFont1, Brushes.Black, 130, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(3).HeaderText, myFont1, Brushes.Black, 300, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(4).HeaderText, myFont1, Brushes.Black, 380, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(5).HeaderText, myFont1, Brushes.Black, 450, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(6).HeaderText, myFont1, Brushes.Black, 520, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(7).HeaderText, myFont1, Brushes.Black, 590, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(8).HeaderText, myFont1, Brushes.Black, 660, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(9).HeaderText, myFont1, Brushes.Black, 730, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(10).HeaderText, myFont1, Brushes.Black, 800, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(11).HeaderText, myFont1, Brushes.Black, 870, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(12).HeaderText, myFont1, Brushes.Black, 940, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(13).HeaderText, myFont1, Brushes.Black, 1010, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(14).HeaderText, myFont1, Brushes.Black, 1080, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(15).HeaderText, myFont1, Brushes.Black, 1150, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(16).HeaderText, myFont1, Brushes.Black, 1220, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(17).HeaderText, myFont1, Brushes.Black, 1290, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(18).HeaderText, myFont1, Brushes.Black, 1360, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(19).HeaderText, myFont1, Brushes.Black, 1430, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(20).HeaderText, myFont1, Brushes.Black, 1500, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(21).HeaderText, myFont1, Brushes.Black, 1570, 10 * RowList)
                G.DrawString("│" & Grid1.Columns(22).HeaderText, myFont1, Brushes.Black, 1640, 10 * RowList)
                ' The lone │ at 1710 draws the table's right edge and carries no text.
                G.DrawString("│", myFont1, Brushes.Black, 1710, 10 * RowList)

                ' Every row, heading or data, is followed by a rule one RowList step lower, so a
                ' data row uses two steps (20 units) of height.
                RowList = RowList + 1
                For I As Integer = 20 To 1700 Step 10
                    G.DrawString("─", myFont1, Brushes.Black, I, 10 * RowList)
                Next
                ' ├ ┼ ┤ form an inner divider, unlike the ┌ ┬ ┐ top edge drawn above the headings.
                G.DrawString("├", myFont1, Brushes.Black, 10, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 50, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 130, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 300, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 380, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 450, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 520, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 590, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 660, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 730, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 800, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 870, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 940, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1010, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1080, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1150, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1220, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1290, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1360, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1430, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1500, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1570, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1640, 10 * RowList)
                G.DrawString("┤", myFont1, Brushes.Black, 1710, 10 * RowList)

                RowList = RowList + 1
            End If

            ' Skips indexes beyond the grid on the last page; for those k nothing is drawn and no
            ' sums change.
            If xx < TotalLines Then
                ' Cell values are joined with &, so a Nothing cell prints as just the border
                ' glyph.
                G.DrawString("│" & Grid1.Rows(xx).Cells(0).Value, myFont1, Brushes.Black, 10, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(1).Value, myFont1, Brushes.Black, 50, 10 * RowList)
                ' Column 2 is cut to its first 11 characters and column 3 to 5 so long values stay
                ' inside their narrow columns; the other columns print in full.
                G.DrawString("│" & Strings.Left(Grid1.Rows(xx).Cells(2).Value, 11), myFont1, Brushes.Black, 130, 10 * RowList)
                G.DrawString("│" & Strings.Left(Grid1.Rows(xx).Cells(3).Value, 5), myFont1, Brushes.Black, 300, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(4).Value, myFont1, Brushes.Black, 380, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(5).Value, myFont1, Brushes.Black, 450, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(6).Value, myFont1, Brushes.Black, 520, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(7).Value, myFont1, Brushes.Black, 590, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(8).Value, myFont1, Brushes.Black, 660, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(9).Value, myFont1, Brushes.Black, 730, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(10).Value, myFont1, Brushes.Black, 800, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(11).Value, myFont1, Brushes.Black, 870, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(12).Value, myFont1, Brushes.Black, 940, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(13).Value, myFont1, Brushes.Black, 1010, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(14).Value, myFont1, Brushes.Black, 1080, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(15).Value, myFont1, Brushes.Black, 1150, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(16).Value, myFont1, Brushes.Black, 1220, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(17).Value, myFont1, Brushes.Black, 1290, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(18).Value, myFont1, Brushes.Black, 1360, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(19).Value, myFont1, Brushes.Black, 1430, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(20).Value, myFont1, Brushes.Black, 1500, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(21).Value, myFont1, Brushes.Black, 1570, 10 * RowList)
                G.DrawString("│" & Grid1.Rows(xx).Cells(22).Value, myFont1, Brushes.Black, 1640, 10 * RowList)
                G.DrawString("│", myFont1, Brushes.Black, 1710, 10 * RowList)


                ' The five running sums take columns 8, 10, 12, 14 and 22 through Val, which reads
                ' a leading number and gives 0 otherwise, e.g. "12.5kg" adds 12.5 and "n/a" adds
                ' 0. They are fields, so a group that spans a page break keeps summing on the next
                ' page.
                precost = precost + Val(Grid1.Rows(xx).Cells(8).Value)
                restcost = restcost + Val(Grid1.Rows(xx).Cells(10).Value)
                comecost = comecost + Val(Grid1.Rows(xx).Cells(12).Value)
                salecost = salecost + Val(Grid1.Rows(xx).Cells(14).Value)
                talkcost = talkcost + Val(Grid1.Rows(xx).Cells(22).Value)

                ' Moves below the data row to draw its divider.
                RowList = RowList + 1
                For I As Integer = 20 To 1700 Step 10
                    G.DrawString("─", myFont1, Brushes.Black, I, 10 * RowList)
                Next
                G.DrawString("├", myFont1, Brushes.Black, 10, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 50, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 130, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 300, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 380, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 450, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 520, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 590, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 660, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 730, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 800, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 870, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 940, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1010, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1080, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1150, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1220, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1290, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1360, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1430, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1500, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1570, 10 * RowList)
                G.DrawString("┼", myFont1, Brushes.Black, 1640, 10 * RowList)
                G.DrawString("┤", myFont1, Brushes.Black, 1710, 10 * RowList)

                RowList = RowList + 1
            End If

            ' The subtotal test looks one row ahead: a subtotal is printed under row k when row
            ' k+1 exists and the first two characters of its column 1 differ from Compnox. The
            ' grid's last row never triggers here; its group is closed by the block after the
            ' loop.
            If k + 1 < TotalLines Then
                If Compnox <> Mid(Grid1.Rows(k + 1).Cells(1).Value, 1, 2) Then     '將後一筆資料的欄位1值與所秀資料的其中一欄位值作比較 
                    G.DrawString("│", myFont1, Brushes.Black, 10, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 50, 10 * RowList)
                    ' In a subtotal row only the columns that were summed (x = 660, 800, 940, 1080
                    ' and 1640) get values; the rest are bare borders.
                    G.DrawString("│小      計", myFont1, Brushes.Black, 130, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 300, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 380, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 450, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 520, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 590, 10 * RowList)
                    G.DrawString("│" & precost, myFont1, Brushes.Black, 660, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 730, 10 * RowList)
                    G.DrawString("│" & restcost, myFont1, Brushes.Black, 800, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 870, 10 * RowList)
                    G.DrawString("│" & comecost, myFont1, Brushes.Black, 940, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1010, 10 * RowList)
                    G.DrawString("│" & salecost, myFont1, Brushes.Black, 1080, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1150, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1220, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1290, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1360, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1430, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1500, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1570, 10 * RowList)
                    G.DrawString("│" & talkcost, myFont1, Brushes.Black, 1640, 10 * RowList)
                    G.DrawString("│", myFont1, Brushes.Black, 1710, 10 * RowList)
                    ' Compnox moves to the next group's prefix so later comparisons are against
                    ' the group now starting, e.g. prefixes AA, AA, BB give a subtotal after the
                    ' second row and Compnox becomes BB.
                    If k + 1 < TotalLines Then
                        Compnox = Mid(Grid1.Rows(k + 1).Cells(1).Value, 1, 2)
                    End If
                    ' Sums restart at zero for the new group; this has to follow the drawing
                    ' above, which printed the old totals.
                    precost = 0
                    restcost = 0
                    salecost = 0
                    comecost = 0
                    talkcost = 0
                    ' The rule under a subtotal closes the box with bottom glyphs; the next
                    ' group's rows start directly below it.
                    RowList = RowList + 1
                    For I As Integer = 20 To 1700 Step 10
                        G.DrawString("─", myFont1, Brushes.Black, I, 10 * RowList)
                    Next
                    G.DrawString("└", myFont1, Brushes.Black, 10, 10 * RowList)
                    G.DrawString("└", myFont1, Brushes.Black, 10, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 50, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 130, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 300, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 380, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 450, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 520, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 590, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 660, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 730, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 800, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 870, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 940, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1010, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1080, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1150, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1220, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1290, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1360, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1430, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1500, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1570, 10 * RowList)
                    G.DrawString("┴", myFont1, Brushes.Black, 1640, 10 * RowList)
                    G.DrawString("┘", myFont1, Brushes.Black, 1710, 10 * RowList)
                    G.DrawString("┤", myFont1, Brushes.Black, 1710, 10 * RowList)
                    ' Leaves RowList on the line after the closing rule, so a group break costs
                    ' two extra steps of height beyond the row itself.
                    RowList = RowList + 1
                End If
            End If
        Next
        If Count + Lines >= TotalLines Then
            G.DrawString("│", myFont1, Brushes.Black, 10, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 50, 10 * RowList)
            ' Same layout as the in-loop subtotal, with values under the columns of cells 8, 10,
            ' 12, 14 and 22.
            G.DrawString("│小      計", myFont1, Brushes.Black, 130, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 300, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 380, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 450, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 520, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 590, 10 * RowList)
            G.DrawString("│" & precost, myFont1, Brushes.Black, 660, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 730, 10 * RowList)
            G.DrawString("│" & restcost, myFont1, Brushes.Black, 800, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 870, 10 * RowList)
            G.DrawString("│" & comecost, myFont1, Brushes.Black, 940, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1010, 10 * RowList)
            G.DrawString("│" & salecost, myFont1, Brushes.Black, 1080, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1150, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1220, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1290, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1360, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1430, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1500, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1570, 10 * RowList)
            G.DrawString("│" & talkcost, myFont1, Brushes.Black, 1640, 10 * RowList)
            G.DrawString("│", myFont1, Brushes.Black, 1710, 10 * RowList)

            ' Clearing the sums here means the next print job starts counting from zero.
            precost = 0
            restcost = 0
            salecost = 0
            comecost = 0
            talkcost = 0

            RowList = RowList + 1
            For I As Integer = 20 To 1700 Step 10
                G.DrawString("─", myFont1, Brushes.Black, I, 10 * RowList)
            Next

            ' A divider rather than a bottom edge goes here because the closing rule drawn after
            ' this block ends the table.
            G.DrawString("├", myFont1, Brushes.Black, 10, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 50, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 130, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 300, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 380, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 450, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 520, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 590, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 660, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 730, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 800, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 870, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 940, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1010, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1080, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1150, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1220, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1290, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1360, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1430, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1500, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1570, 10 * RowList)
            G.DrawString("┼", myFont1, Brushes.Black, 1640, 10 * RowList)
            G.DrawString("┤", myFont1, Brushes.Black, 1710, 10 * RowList)

            RowList = RowList + 1
        End If

        ' Every page ends with this bottom edge at the current RowList, whether the last thing
        ' printed was a data row or a subtotal.
        For I As Integer = 20 To 1700 Step 10
            G.DrawString("─", myFont1, Brushes.Black, I, 10 * RowList)
        Next
        G.DrawString("└", myFont1, Brushes.Black, 10, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 50, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 130, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 300, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 380, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 450, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 520, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 590, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 660, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 730, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 800, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 870, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 940, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1010, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1080, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1150, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1220, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1290, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1360, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1430, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1500, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1570, 10 * RowList)
        G.DrawString("┴", myFont1, Brushes.Black, 1640, 10 * RowList)
        G.DrawString("┘", myFont1, Brushes.Black, 1710, 10 * RowList)


        If Count + Lines < TotalLines Then
            e.HasMorePages = True
            ' Page advances only here; the next PrintPage call recomputes Count from it.
            Page = Page + 1
        Else
            ' Two steps of 2 leave 40 units between the bottom edge and the signature line.
            RowList = RowList + 2
            RowList = RowList + 2
            ' The signature line appears only once, below the table on the final page.
            G.DrawString("區主管 :                                           主管 :                                               制表", myFont1, Brushes.Black, 100, 10 * RowList)
            e.HasMorePages = False
            ' Resetting Page and Compnox readies the fields for the next print or preview, which
            ' starts again from row 0; reading Grid1.Rows(0) needs the grid to hold at least one
            ' row.
            Page = 0
            Compnox = Mid(Grid1.Rows(0).Cells(1).Value, 1, 2)
        End If
        ' The fonts were created for this page alone, so they are released on every call.
        myFont1.Dispose()
        myFont.Dispose()
    End Sub
End Class
