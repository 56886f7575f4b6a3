<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class tsale
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'tsale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "tsale"
        Me.Text = "耗材銷售作業"
        Me.ResumeLayout(False)

    End Sub
End Class
