<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uploadtrade
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Msg = New System.Windows.Forms.Label
        Me.current = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.eIP = New System.Windows.Forms.CheckBox
        Me.newtrade = New System.Windows.Forms.CheckBox
        Me.response_data = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Msg
        '
        Me.Msg.BackColor = System.Drawing.Color.Blue
        Me.Msg.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msg.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Msg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Msg.Location = New System.Drawing.Point(290, 267)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(289, 37)
        Me.Msg.TabIndex = 90
        Me.Msg.Text = "信息列"
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'current
        '
        Me.current.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.current.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.current.Font = New System.Drawing.Font("微軟正黑體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.current.Location = New System.Drawing.Point(330, 12)
        Me.current.Name = "current"
        Me.current.Size = New System.Drawing.Size(213, 46)
        Me.current.TabIndex = 89
        Me.current.Text = "0"
        Me.current.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button3.Location = New System.Drawing.Point(358, 74)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(161, 54)
        Me.Button3.TabIndex = 88
        Me.Button3.Text = "上傳交易資料"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(12, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(272, 292)
        Me.ListBox1.TabIndex = 91
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Red
        Me.Button2.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(358, 134)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(161, 62)
        Me.Button2.TabIndex = 92
        Me.Button2.Text = "停止上傳"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(424, 233)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(146, 20)
        Me.CheckBox1.TabIndex = 93
        Me.CheckBox1.Text = "重新下載黑名單"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'eIP
        '
        Me.eIP.AutoSize = True
        Me.eIP.Checked = True
        Me.eIP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.eIP.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.eIP.Location = New System.Drawing.Point(305, 233)
        Me.eIP.Name = "eIP"
        Me.eIP.Size = New System.Drawing.Size(76, 20)
        Me.eIP.TabIndex = 106
        Me.eIP.Text = "更新IP"
        Me.eIP.UseVisualStyleBackColor = True
        '
        'newtrade
        '
        Me.newtrade.AutoSize = True
        Me.newtrade.Checked = True
        Me.newtrade.CheckState = System.Windows.Forms.CheckState.Checked
        Me.newtrade.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.newtrade.Location = New System.Drawing.Point(367, 207)
        Me.newtrade.Name = "newtrade"
        Me.newtrade.Size = New System.Drawing.Size(163, 20)
        Me.newtrade.TabIndex = 107
        Me.newtrade.Text = "當日交易帳號更新"
        Me.newtrade.UseVisualStyleBackColor = True
        '
        'response_data
        '
        Me.response_data.BackColor = System.Drawing.Color.Blue
        Me.response_data.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.response_data.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.response_data.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.response_data.Location = New System.Drawing.Point(8, 317)
        Me.response_data.Name = "response_data"
        Me.response_data.Size = New System.Drawing.Size(567, 30)
        Me.response_data.TabIndex = 108
        Me.response_data.Text = "RESPONSE"
        Me.response_data.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uploadtrade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 346)
        Me.Controls.Add(Me.response_data)
        Me.Controls.Add(Me.newtrade)
        Me.Controls.Add(Me.eIP)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.current)
        Me.Controls.Add(Me.Button3)
        Me.Name = "uploadtrade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "手動上傳交易明細"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Msg As System.Windows.Forms.Label
    Friend WithEvents current As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents eIP As System.Windows.Forms.CheckBox
    Friend WithEvents newtrade As System.Windows.Forms.CheckBox
    Friend WithEvents response_data As System.Windows.Forms.Label
End Class
