<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bstatistic
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'bstatistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "bstatistic"
        Me.Text = "機台營業統計表B"
        Me.ResumeLayout(False)

    End Sub
End Class
