' Prints the form's report, either directly after a print dialog or through a preview window,
' stamped with the time the button was pressed. The PrintPage handler passes Grid1 to
' PrintGridPage one page at a time, using the shared Page counter and Lines. After the grid's last
' page it draws two summary lines and GRID2 below the returned row position, then resets Page to
' zero so the next job starts from the first page.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Drawing.Printing
Partial Public Class coinval
    Inherits System.Windows.Forms.Form


    '***************************************Start print preview and print***************************************
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The time and date are taken once per click, so every page of the job carries the same
        ' stamp; each part is padded to two digits, so hour 9 becomes "09".
        LogTime = (Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2)) + ":" + (Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)) + ":" + (Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2))
        LogDay = Trim(Str(Year(Today))) + "-" + (Strings.Right("00" & Trim(Str(Month(Today))), 2)) + "-" + (Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2))
        On Error GoTo ERR1

        ' Answering No skips the preview and prints only if the dialog is confirmed; Yes opens the
        ' preview, which draws its pages through the same PrintPage handler.
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            If sPrintDia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
        Exit Sub

ERR1:
        MsgBox(Err.Number & Err.Description, , "error")
    End Sub
    Private Sub sPrintPre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sPrintPre.Load
    End Sub

    ''' <summary>
    ''' Prints Grid1, Lines rows a page; the last page adds the header figures and GRID2.
    ''' </summary>
    Private Sub sPrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles sPrintDoc.PrintPage
        Dim font As New Font("新細明體", 7)
        Dim G As Graphics = e.Graphics
        Dim i, c As Integer
        RowList = PrintGridPage(e, Me.Text, LogDay & " " & LogTime, yy.Text & "/" & mm.Text, Grid1, Page, Lines, font)
        ' Leaving early here keeps the summary lines and GRID2 for the final page only.
        If e.HasMorePages Then
            Page = Page + 1
            font.Dispose()
            Exit Sub
        End If
        RowList = RowList + 1
        G.DrawString(Label9.Text & " " & ticketvalue.Text & "   " & Label10.Text & " " & TRUEGIFT.Text & "   " & Label1.Text & " " & tremoney.Text & "   " & Label2.Text & " " & t_card.Text & "   " & label11.Text & " " & b_card.Text & "   " & Label7.Text & " " & paybox.Text, font, Brushes.Black, 10, 16 * RowList)
        RowList = RowList + 1
        G.DrawString(Label5.Text & " " & coin_out.Text & "   " & Label6.Text & " " & coin_in.Text & "   " & Label3.Text & " " & erprate.Text & "   " & cla.Text & " " & payment.Text, font, Brushes.Black, 10, 16 * RowList)
        RowList = RowList + 2
        ' Row index -1 draws GRID2's header texts; columns sit 90 units apart and rows 16 units
        ' apart, so RowList 5 draws at y 80.
        For i = -1 To GRID2.Rows.Count - 1
            For c = 0 To GRID2.ColumnCount - 1
                G.DrawString(If(i < 0, GRID2.Columns(c).HeaderText, "" & GRID2.Rows(i).Cells(c).Value), font, Brushes.Black, 10 + c * 90, 16 * RowList)
            Next
            RowList = RowList + 1
        Next
        Page = 0
        font.Dispose()
    End Sub

End Class
