<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class brestock
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'brestock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "brestock"
        Me.Text = "分店贈品進貨作業"
        Me.ResumeLayout(False)

    End Sub
End Class
