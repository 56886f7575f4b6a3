<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class smallcard
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'smallcard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "smallcard"
        Me.Text = "小程序發卡還卡"
        Me.ResumeLayout(False)

    End Sub
End Class
