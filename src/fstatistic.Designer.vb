<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fstatistic
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'fstatistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "fstatistic"
        Me.Text = "機台營業統計表F"
        Me.ResumeLayout(False)

    End Sub
End Class
