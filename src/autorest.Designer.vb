<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class autorest
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'autorest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "autorest"
        Me.Text = "自動進貨作業"
        Me.ResumeLayout(False)

    End Sub
End Class
