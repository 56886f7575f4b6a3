<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bcomeback
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'bcomeback
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "bcomeback"
        Me.Text = "分店贈品退貨作業"
        Me.ResumeLayout(False)

    End Sub
End Class
