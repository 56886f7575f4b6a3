<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class transtick
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Bar1 = New System.Windows.Forms.ProgressBar
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.code = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.mm = New System.Windows.Forms.TextBox
        Me.yy = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.remainder = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(133, 189)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "機台彩票剩餘數"
        '
        'Bar1
        '
        Me.Bar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bar1.Location = New System.Drawing.Point(96, 262)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(395, 43)
        Me.Bar1.TabIndex = 91
        Me.Bar1.Value = 1
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(331, 51)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 45)
        Me.Button1.TabIndex = 85
        Me.Button1.Text = "彩票結轉"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ID)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.code)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.mm)
        Me.GroupBox1.Controls.Add(Me.yy)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Location = New System.Drawing.Point(105, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(446, 147)
        Me.GroupBox1.TabIndex = 92
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(14, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 16)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "使用者 ID"
        '
        'ID
        '
        Me.ID.BackColor = System.Drawing.Color.White
        Me.ID.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.ID.Location = New System.Drawing.Point(140, 69)
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Size = New System.Drawing.Size(169, 27)
        Me.ID.TabIndex = 97
        Me.ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(14, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 16)
        Me.Label2.TabIndex = 96
        Me.Label2.Text = "使用者密碼"
        '
        'code
        '
        Me.code.BackColor = System.Drawing.Color.White
        Me.code.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.code.Location = New System.Drawing.Point(140, 102)
        Me.code.Name = "code"
        Me.code.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.code.Size = New System.Drawing.Size(169, 27)
        Me.code.TabIndex = 95
        Me.code.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(222, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(17, 24)
        Me.Label24.TabIndex = 84
        Me.Label24.Text = "/"
        '
        'mm
        '
        Me.mm.BackColor = System.Drawing.Color.White
        Me.mm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.mm.Location = New System.Drawing.Point(245, 25)
        Me.mm.MaxLength = 2
        Me.mm.Name = "mm"
        Me.mm.ReadOnly = True
        Me.mm.Size = New System.Drawing.Size(40, 27)
        Me.mm.TabIndex = 83
        '
        'yy
        '
        Me.yy.BackColor = System.Drawing.Color.White
        Me.yy.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.yy.Location = New System.Drawing.Point(140, 25)
        Me.yy.MaxLength = 4
        Me.yy.Name = "yy"
        Me.yy.ReadOnly = True
        Me.yy.Size = New System.Drawing.Size(76, 27)
        Me.yy.TabIndex = 82
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(6, 28)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 16)
        Me.Label20.TabIndex = 79
        Me.Label20.Text = "彩票結轉月份"
        '
        'remainder
        '
        Me.remainder.BackColor = System.Drawing.Color.White
        Me.remainder.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.remainder.Location = New System.Drawing.Point(287, 189)
        Me.remainder.Name = "remainder"
        Me.remainder.ReadOnly = True
        Me.remainder.Size = New System.Drawing.Size(169, 27)
        Me.remainder.TabIndex = 94
        Me.remainder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'transtick
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 326)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.remainder)
        Me.Name = "transtick"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "彩票期末結轉"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Bar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents mm As System.Windows.Forms.TextBox
    Friend WithEvents yy As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents remainder As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents code As System.Windows.Forms.TextBox
End Class
