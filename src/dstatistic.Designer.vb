<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dstatistic
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'dstatistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "dstatistic"
        Me.Text = "機台營業統計表D"
        Me.ResumeLayout(False)

    End Sub
End Class
