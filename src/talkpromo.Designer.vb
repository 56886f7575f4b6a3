<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class talkpromo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'talkpromo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "talkpromo"
        Me.Text = "廣告活動贈品盤存"
        Me.ResumeLayout(False)

    End Sub
End Class
