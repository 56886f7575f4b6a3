<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfmember
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'rfmember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "rfmember"
        Me.Text = "RF卡會員登錄"
        Me.ResumeLayout(False)

    End Sub
End Class
