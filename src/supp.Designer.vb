<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class supp
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'supp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Name = "supp"
        Me.Text = "廠商基本資料"
        Me.ResumeLayout(False)

    End Sub
End Class
