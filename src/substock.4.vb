Partial Public Class substock
    Inherits System.Windows.Forms.Form

#Region " Methods "
    ''' <summary>
    ''' Despite its name, this handles tsalecost, firing on every text change, including assignments
    ''' in code.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsalecost.TextChanged

    End Sub
#End Region 'Methods
End Class
