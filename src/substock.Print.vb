' Keeps the form and its grid sized to fixed screen dimensions, lets the user pick an installed
' printer, and starts a stock report as either a direct print or a preview. The printer combo box
' appears on demand, fills with installed printer names, and hides itself once the user commits a
' choice. The selected name is written into the shared sPrintDoc, which Button5 then sends to the
' printer or to sPrintPre. Before either path, Button5 resets the page, line and cost fields and
' stamps LogTime and LogDay.
Imports System.Drawing.Printing
Partial Public Class substock
    Inherits System.Windows.Forms.Form

    Private Sub substock_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim Grid1_Location As Point
        Dim gHeight, gWidth As Integer
        Me.Size = New Size(screenWidth, screenHeight)
        Grid1_Location = Grid1.Location
        gWidth = Grid1_Location.X
        gHeight = Grid1_Location.Y
        ' The grid fills the width less 40 and the height below its top edge less 100; for
        ' example, a top of 60 on a height of 768 gives 768 - 60 - 100 = 608.
        Grid1.Size = New Size(screenWidth - 40, screenHeight - gHeight - 100)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        reportprinter.Visible = True
        LoadListPrinter(reportprinter)
        ' Index 0 is the blank entry, so no real printer is chosen until the user picks one.
        reportprinter.SelectedIndex = 0
    End Sub
    Public Sub LoadListPrinter(ByVal Ctrl As System.Windows.Forms.ComboBox)
        Ctrl.Items.Clear()
        Ctrl.Items.Add("")   '空白
        For i As Integer = 0 To PrinterSettings.InstalledPrinters.Count - 1
            Dim PrinterName As String = PrinterSettings.InstalledPrinters(i)
            Ctrl.Items.Add(Trim(PrinterName))
        Next i
    End Sub

    Private Sub reportprinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reportprinter.SelectedIndexChanged
        Try
            sPrintDoc.PrinterSettings.PrinterName = reportprinter.Text
            useprinter.Text = reportprinter.Text
        Catch ex As Exception
            ' An exception while assigning the name skips the useprinter update.
            MsgBox("無列表機", vbOKOnly, "Error")
        End Try

    End Sub
    Private Sub reportprinter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles reportprinter.SelectionChangeCommitted
        reportprinter.Visible = False

    End Sub

    Private Sub Lprint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim PaperSizex As New PaperSize
        '設定 PrintDocument 的 PaperSize

        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour((TimeOfDay)))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Minute((TimeOfDay)))), 2) + ":" + Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) + "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) + "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        Page = 0
        Count = 0
        TotalLines = Grid1.RowCount
        Compnox = ""
        precost = 0
        restcost = 0
        salecost = 0
        comecost = 0
        talkcost = 0
        ' With an empty grid, the method exits before any dialog is shown.
        If Not Grid1.Rows.Count = 0 Then
            Compnox = Mid(Grid1.Rows(0).Cells(1).Value, 1, 2) '賣場
        Else
            Exit Sub
        End If
        Result = MsgBox(GLanguage.GLang(userlogin.Area_Loca, "msgpreprint"), vbYesNo, GLanguage.GLang(userlogin.Area_Loca, "msgprint"))
        ' No prints directly after the print dialog, while Yes opens the preview. PaperSize is in
        ' hundredths of an inch, so print uses 18 x 12 inches and preview uses 18 x 8 inches.
        If Result = vbNo Then
            '印表機內容
            If sPrintDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    PaperSizex.Height = 1200  '單位：1/100英吋
                    PaperSizex.Width = 1800   '單位：1/
                    sPrintDoc.DefaultPageSettings.PaperSize = PaperSizex
                    sPrintDoc.Print()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Else
            Try
                PaperSizex.Height = 800  '單位：1/100英吋
                PaperSizex.Width = 1800   '單位：1/
                sPrintDoc.DefaultPageSettings.PaperSize = PaperSizex
                sPrintPre.ShowDialog()
            Catch ex As Exception
                ' The preview is closed before the paper-size message, with the exception text, is
                ' shown.
                sPrintPre.Close()

                MsgBox("列表機紙張尺寸不足(需A3)" + ex.Message, vbOKOnly, "Error")
            End Try
        End If

    End Sub

End Class
