<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class machcurr
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'machcurr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "machcurr"
        Me.Text = "機台卡頭設定"
        Me.ResumeLayout(False)

    End Sub
End Class
