' Hooks the csoeater form to QrCode text changes through a handler that does nothing.
Imports System.xml
Imports System.IO.Ports
Partial Public Class csoeater
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles binds this automatically, so QrCode must be declared WithEvents.
    ''' </summary>
    Private Sub QrCode_TextChanged(sender As Object, e As EventArgs) Handles QrCode.TextChanged
    End Sub
End Class
