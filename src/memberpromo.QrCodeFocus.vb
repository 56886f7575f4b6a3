' Holds keyboard focus on the QRCODE control: whenever it loses focus while visible, focus is
' handed straight back to it.
Imports System.Data.SqlClient
Imports system.data


Partial Public Class memberpromo
    Inherits System.Windows.Forms.Form


    Private Sub QRCODE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles QRCODE.LostFocus

        ' Hiding QRCODE is what releases focus to other controls.
        If QRCODE.Visible = True Then

            QRCODE.Focus()
        Else

        End If


    End Sub



    Private Sub QRCODE_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QRCODE.TextChanged


    End Sub

    Private Sub InsrtMSG_Click(sender As Object, e As EventArgs) Handles InsrtMSG.Click

    End Sub
End Class
