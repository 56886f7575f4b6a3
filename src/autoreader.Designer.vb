<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class autoreader
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'autoreader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "autoreader"
        Me.Text = "自動讀卡作業"
        Me.ResumeLayout(False)

    End Sub
End Class
