<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class codeid
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'codeid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "codeid"
        Me.Text = "使用者權限設定"
        Me.ResumeLayout(False)

    End Sub
End Class
