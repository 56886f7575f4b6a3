<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gstatistic
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'gstatistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "gstatistic"
        Me.Text = "機台營業統計表G"
        Me.ResumeLayout(False)

    End Sub
End Class
