<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class talkfgift
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'talkfgift
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "talkfgift"
        Me.Text = "攤位贈品盤存"
        Me.ResumeLayout(False)

    End Sub
End Class
