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

End Class
