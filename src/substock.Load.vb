Partial Public Class substock
    Inherits System.Windows.Forms.Form

#Region " Methods "
    ''' <summary>
    ''' Despite its name, this handles tsalecost, firing on every text change, including assignments
    ''' in code.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsalecost.TextChanged

    End Sub

    ''' <summary>
    ''' Sets the log stamps, copies the connection strings from userlogin and defaults the period
    ''' boxes to today's year and two-digit month.
    ''' </summary>
    Private Sub substock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LogTime = Microsoft.VisualBasic.Right("00" & Trim(Str(Hour(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Minute(TimeOfDay))), 2) & ":" & Microsoft.VisualBasic.Right("00" & Trim(Str(Second(TimeOfDay))), 2)
        LogDay = Trim(Str(Year(Today))) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2) & "-" & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.DateAndTime.Day(Today))), 2)
        VNGiftStr = userlogin.WinGift_Str
        MDBStr = userlogin.MDB_Str
        yy.Text = Trim(Str(Year(Today)))
        mm.Text = Microsoft.VisualBasic.Right("00" & Trim(Str(Month(Today))), 2)
        YYMM = yy.Text + mm.Text
    End Sub

    ''' <summary>
    ''' The year box gets focus every time the form is activated, not only when it first opens.
    ''' </summary>
    Private Sub substock_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        yy.Focus()
    End Sub

    ''' <summary>
    ''' One handler filters both period boxes, letting through only the digits 0-9 (codes 48 to 57)
    ''' and backspace (code 8).
    ''' </summary>
    Private Sub yy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles yy.KeyPress, mm.KeyPress
        If (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Or Asc(e.KeyChar) = 8 Then
        Else
            ' Setting KeyChar to Chr(0) cancels the keystroke, so nothing is inserted.
            e.KeyChar = Chr(0)
        End If
    End Sub
#End Region 'Methods
End Class
