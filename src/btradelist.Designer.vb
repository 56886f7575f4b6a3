<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class btradelist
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

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.brano = New System.Windows.Forms.Label()
        Me.Ticket = New System.Windows.Forms.Label()
        Me.oldticket = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.point = New System.Windows.Forms.Label()
        Me.issuedate = New System.Windows.Forms.Label()
        Me.card_no = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.member_no = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Memberno = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.credit = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.fullname = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fullname.SuspendLayout()
        Me.SuspendLayout()
        '
        'brano
        '
        Me.brano.AutoSize = True
        Me.brano.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.brano.ForeColor = System.Drawing.Color.White
        Me.brano.Location = New System.Drawing.Point(1198, 12)
        Me.brano.Name = "brano"
        Me.brano.Size = New System.Drawing.Size(109, 16)
        Me.brano.TabIndex = 206
        Me.brano.Text = "目前位置KG5"
        '
        'Ticket
        '
        Me.Ticket.BackColor = System.Drawing.Color.White
        Me.Ticket.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Ticket.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Ticket.ForeColor = System.Drawing.Color.Navy
        Me.Ticket.Location = New System.Drawing.Point(684, 63)
        Me.Ticket.Name = "Ticket"
        Me.Ticket.Size = New System.Drawing.Size(135, 47)
        Me.Ticket.TabIndex = 6
        Me.Ticket.Text = "0"
        Me.Ticket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'oldticket
        '
        Me.oldticket.BackColor = System.Drawing.Color.White
        Me.oldticket.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.oldticket.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.oldticket.ForeColor = System.Drawing.Color.Navy
        Me.oldticket.Location = New System.Drawing.Point(825, 64)
        Me.oldticket.Name = "oldticket"
        Me.oldticket.Size = New System.Drawing.Size(133, 47)
        Me.oldticket.TabIndex = 205
        Me.oldticket.Text = "0"
        Me.oldticket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(966, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 35)
        Me.Label2.TabIndex = 204
        Me.Label2.Text = "回饋點"
        '
        'point
        '
        Me.point.BackColor = System.Drawing.Color.White
        Me.point.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.point.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.point.ForeColor = System.Drawing.Color.Navy
        Me.point.Location = New System.Drawing.Point(1062, 63)
        Me.point.Name = "point"
        Me.point.Size = New System.Drawing.Size(130, 47)
        Me.point.TabIndex = 203
        Me.point.Text = "0"
        Me.point.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'issuedate
        '
        Me.issuedate.AccessibleDescription = ""
        Me.issuedate.BackColor = System.Drawing.Color.White
        Me.issuedate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.issuedate.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.issuedate.ForeColor = System.Drawing.Color.Navy
        Me.issuedate.Location = New System.Drawing.Point(120, 64)
        Me.issuedate.Name = "issuedate"
        Me.issuedate.Size = New System.Drawing.Size(178, 47)
        Me.issuedate.TabIndex = 195
        Me.issuedate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'card_no
        '
        Me.card_no.AccessibleDescription = ""
        Me.card_no.BackColor = System.Drawing.Color.White
        Me.card_no.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.card_no.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.card_no.ForeColor = System.Drawing.Color.Navy
        Me.card_no.Location = New System.Drawing.Point(966, 8)
        Me.card_no.Name = "card_no"
        Me.card_no.Size = New System.Drawing.Size(226, 47)
        Me.card_no.TabIndex = 201
        Me.card_no.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(837, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 35)
        Me.Label10.TabIndex = 202
        Me.Label10.Text = "卡片序號"
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid1.BackgroundColor = System.Drawing.Color.White
        Me.Grid1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column12, Me.Column1, Me.Column6, Me.Column2, Me.Column7, Me.Column3, Me.Column8, Me.Column4, Me.Column5, Me.Column9, Me.Column10, Me.Column11})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(12, 128)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(1346, 572)
        Me.Grid1.TabIndex = 195
        '
        'Column12
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column12.HeaderText = "日期時間"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 160
        '
        'Column1
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column1.HeaderText = "原來票數"
        Me.Column1.Name = "Column1"
        '
        'Column6
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column6.HeaderText = "異動張數"
        Me.Column6.Name = "Column6"
        '
        'Column2
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column2.HeaderText = "剩餘票數"
        Me.Column2.Name = "Column2"
        '
        'Column7
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column7.HeaderText = "說明"
        Me.Column7.Name = "Column7"
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column7.Width = 150
        '
        'Column3
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column3.HeaderText = "機台代碼"
        Me.Column3.Name = "Column3"
        '
        'Column8
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column8.HeaderText = "機台名稱"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 150
        '
        'Column4
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column4.HeaderText = "卡片內碼"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 120
        '
        'Column5
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column5.HeaderText = "會員卡號"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 130
        '
        'Column9
        '
        Me.Column9.HeaderText = "會員帳號"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 150
        '
        'Column10
        '
        Me.Column10.HeaderText = "消費分店"
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.HeaderText = "上傳時間"
        Me.Column11.Name = "Column11"
        Me.Column11.Visible = False
        Me.Column11.Width = 160
        '
        'member_no
        '
        Me.member_no.AccessibleDescription = ""
        Me.member_no.BackColor = System.Drawing.Color.White
        Me.member_no.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.member_no.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.member_no.ForeColor = System.Drawing.Color.Navy
        Me.member_no.Location = New System.Drawing.Point(484, 8)
        Me.member_no.Name = "member_no"
        Me.member_no.Size = New System.Drawing.Size(347, 47)
        Me.member_no.TabIndex = 199
        Me.member_no.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(355, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 35)
        Me.Label8.TabIndex = 200
        Me.Label8.Text = "會員帳號"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 35)
        Me.Label1.TabIndex = 196
        Me.Label1.Text = "發卡日期"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Orange
        Me.Button1.Font = New System.Drawing.Font("微軟正黑體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(1198, 47)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(106, 58)
        Me.Button1.TabIndex = 188
        Me.Button1.Text = "查詢"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Memberno
        '
        Me.Memberno.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Memberno.Location = New System.Drawing.Point(120, 12)
        Me.Memberno.Name = "Memberno"
        Me.Memberno.Size = New System.Drawing.Size(229, 43)
        Me.Memberno.TabIndex = 194
        Me.Memberno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(543, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 35)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "電子/彩票"
        '
        'credit
        '
        Me.credit.BackColor = System.Drawing.Color.White
        Me.credit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.credit.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.credit.ForeColor = System.Drawing.Color.Navy
        Me.credit.Location = New System.Drawing.Point(421, 65)
        Me.credit.Name = "credit"
        Me.credit.Size = New System.Drawing.Size(116, 46)
        Me.credit.TabIndex = 5
        Me.credit.Text = "0"
        Me.credit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(304, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 35)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "遊戲點數"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 35)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "會員卡號"
        '
        'fullname
        '
        Me.fullname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fullname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fullname.Controls.Add(Me.Button2)
        Me.fullname.Controls.Add(Me.brano)
        Me.fullname.Controls.Add(Me.Ticket)
        Me.fullname.Controls.Add(Me.oldticket)
        Me.fullname.Controls.Add(Me.Label2)
        Me.fullname.Controls.Add(Me.point)
        Me.fullname.Controls.Add(Me.issuedate)
        Me.fullname.Controls.Add(Me.card_no)
        Me.fullname.Controls.Add(Me.Label10)
        Me.fullname.Controls.Add(Me.member_no)
        Me.fullname.Controls.Add(Me.Label8)
        Me.fullname.Controls.Add(Me.Label1)
        Me.fullname.Controls.Add(Me.Button1)
        Me.fullname.Controls.Add(Me.Memberno)
        Me.fullname.Controls.Add(Me.Label5)
        Me.fullname.Controls.Add(Me.credit)
        Me.fullname.Controls.Add(Me.Label4)
        Me.fullname.Controls.Add(Me.Label3)
        Me.fullname.Location = New System.Drawing.Point(12, 2)
        Me.fullname.Name = "fullname"
        Me.fullname.Size = New System.Drawing.Size(1346, 120)
        Me.fullname.TabIndex = 196
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Orange
        Me.Button2.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(1309, 33)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(32, 82)
        Me.Button2.TabIndex = 207
        Me.Button2.Text = "更新帳號"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'btradelist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 712)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.fullname)
        Me.Name = "btradelist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "本店卡片交易查詢"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fullname.ResumeLayout(False)
        Me.fullname.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents brano As System.Windows.Forms.Label
    Friend WithEvents Ticket As System.Windows.Forms.Label
    Friend WithEvents oldticket As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents point As System.Windows.Forms.Label
    Friend WithEvents issuedate As System.Windows.Forms.Label
    Friend WithEvents card_no As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents member_no As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Memberno As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents credit As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents fullname As System.Windows.Forms.Panel
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
