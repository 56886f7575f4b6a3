' Keeps keyboard focus on the QRCODE input of the pospromo form while it is visible; the handlers
' for its text changes and for the InsrtMSG and Msg clicks do nothing.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports QRCoder
Imports ALDERIX.clsDataResultSet
Partial Public Class pospromo
    Inherits System.Windows.Forms.Form

    'SCANNO DEL CODICE
    Private Sub QRCODE_LostFocus(sender As Object, e As EventArgs) Handles QRCODE.LostFocus
        ' The visibility check lets focus leave QRCODE once it is hidden, so other controls can be
        ' used.
        If QRCODE.Visible = True Then
            QRCODE.Focus()
        End If
    End Sub

    Private Sub QRCODE_TextChanged(sender As Object, e As EventArgs) Handles QRCODE.TextChanged
    End Sub
    Private Sub InsrtMSG_Click(sender As Object, e As EventArgs) Handles InsrtMSG.Click
    End Sub
    Private Sub Msg_Click(sender As Object, e As EventArgs) Handles Msg.Click
    End Sub

End Class
