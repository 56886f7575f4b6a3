' Part of the form class that attaches empty handlers to two control events, so neither event
' changes any state.
Imports System.IO.Ports
Imports System.Net.Mail
Partial Public Class csoposeater
    Inherits System.Windows.Forms.Form

    Private Sub QrCode_TextChanged(sender As Object, e As System.EventArgs) Handles QrCode.TextChanged

    End Sub

    ''' <summary>
    ''' Runs each time focus enters escgroup but takes no action.
    ''' </summary>
    Private Sub escgroup_Enter(sender As Object, e As System.EventArgs) Handles escgroup.Enter

    End Sub
End Class
