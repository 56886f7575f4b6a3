Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Drawing.Printing
Partial Public Class coinval
    Inherits System.Windows.Forms.Form


    '***************************************Start print preview and print***************************************
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Str leaves a leading space for the sign, which Trim drops; Right then pads to two
        ' digits, so hour 7 becomes "07".
        LogTime = (Strings.Right("00" & Trim(Str(Hour(TimeOfDay))), 2)) + ":" + (Strings.Right("00" & Trim(Str(Minute(TimeOfDay))), 2)) + ":" + (Strings.Right("00" & Trim(Str(Second(TimeOfDay))), 2))
        LogDay = Trim(Str(Year(Today))) + "-" + (Strings.Right("00" & Trim(Str(Month(Today))), 2)) + "-" + (Strings.Right("00" & Trim(Str(DateAndTime.Day(Today))), 2))
        On Error GoTo ERR1

        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), MsgBoxStyle.YesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        If Result = MsgBoxResult.No Then
            ' Cancelling the printer dialog prints nothing.
            If sPrintDia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sPrintDoc.Print()
            End If
        Else
            sPrintPre.ShowDialog()
        End If
        ' Without this exit, a successful run would fall through into ERR1 and still show an error
        ' box.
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
        Dim FONTH As New Font("新細明體", 14)
        Dim G As Graphics = e.Graphics
        Dim w As Integer = (e.PageBounds.Width - 20) \ Grid1.ColumnCount
        Dim i, c As Integer
        Count = Page * Lines
        RowList = 1
        G.DrawString("(" & Me.Text & ")", FONTH, Brushes.Black, 310, 16 * RowList)
        RowList = RowList + 2
        G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgprintdate") & " : " & LogDay & " " & LogTime, font, Brushes.Black, 10, 16 * RowList)
        G.DrawString("報表月份: " & yy.Text & "/" & mm.Text, font, Brushes.Black, 320, 16 * RowList)
        G.DrawString(GLanguage.GLang(userlogin.Area_Loca, "msgpage") & " : " & Page + 1, font, Brushes.Black, 700, 16 * RowList)
        RowList = RowList + 2
        For c = 0 To Grid1.ColumnCount - 1
            G.DrawString(Grid1.Columns(c).HeaderText, font, Brushes.Black, 10 + c * w, 16 * RowList)
        Next
        RowList = RowList + 1
        For i = Count To Math.Min(Count + Lines, Grid1.Rows.Count) - 1
            If Not Grid1.Rows(i).IsNewRow Then
                For c = 0 To Grid1.ColumnCount - 1
                    G.DrawString("" & Grid1.Rows(i).Cells(c).Value, font, Brushes.Black, 10 + c * w, 16 * RowList)
                Next
                RowList = RowList + 1
            End If
        Next
        If Count + Lines < Grid1.Rows.Count Then
            e.HasMorePages = True
            Page = Page + 1
            Exit Sub
        End If
        RowList = RowList + 1
        G.DrawString(Label9.Text & " " & ticketvalue.Text & "   " & Label10.Text & " " & TRUEGIFT.Text & "   " & Label1.Text & " " & tremoney.Text & "   " & Label2.Text & " " & t_card.Text & "   " & label11.Text & " " & b_card.Text & "   " & Label7.Text & " " & paybox.Text, font, Brushes.Black, 10, 16 * RowList)
        RowList = RowList + 1
        G.DrawString(Label5.Text & " " & coin_out.Text & "   " & Label6.Text & " " & coin_in.Text & "   " & Label3.Text & " " & erprate.Text & "   " & cla.Text & " " & payment.Text, font, Brushes.Black, 10, 16 * RowList)
        RowList = RowList + 2
        For i = -1 To GRID2.Rows.Count - 1
            For c = 0 To GRID2.ColumnCount - 1
                G.DrawString(If(i < 0, GRID2.Columns(c).HeaderText, "" & GRID2.Rows(i).Cells(c).Value), font, Brushes.Black, 10 + c * 90, 16 * RowList)
            Next
            RowList = RowList + 1
        Next
        e.HasMorePages = False
        Page = 0
    End Sub

End Class
