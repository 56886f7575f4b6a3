<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class logstore
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'logstore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "logstore"
        Me.Text = "分店作業月份設定"
        Me.ResumeLayout(False)

    End Sub
End Class
