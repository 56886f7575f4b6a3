' Copies the selected tab's index into Tabno whenever the selection changes.
Partial Public Class dayreport
    Inherits System.Windows.Forms.Form

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' SelectedIndex is zero-based, and -1 when no tab is selected.
        Tabno = TabControl1.SelectedIndex
    End Sub

End Class
