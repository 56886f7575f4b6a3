Partial Class urlsmall
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(urlsmall))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Setpad2 = New System.Windows.Forms.Panel()
        Me.Key000 = New System.Windows.Forms.Button()
        Me.Key00 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Key0 = New System.Windows.Forms.Button()
        Me.Key7 = New System.Windows.Forms.Button()
        Me.Key3 = New System.Windows.Forms.Button()
        Me.Key2 = New System.Windows.Forms.Button()
        Me.Key1 = New System.Windows.Forms.Button()
        Me.Key6 = New System.Windows.Forms.Button()
        Me.Key5 = New System.Windows.Forms.Button()
        Me.Key4 = New System.Windows.Forms.Button()
        Me.Key9 = New System.Windows.Forms.Button()
        Me.Key8 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.money = New System.Windows.Forms.Label()
        Me.InsrtMSG = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.bday = New System.Windows.Forms.TextBox()
        Me.amount = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.points = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Bonus = New System.Windows.Forms.TextBox()
        Me.branch = New System.Windows.Forms.TextBox()
        Me.Coins = New System.Windows.Forms.TextBox()
        Me.Ticket = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.AccountNO = New System.Windows.Forms.TextBox()
        Me.Card_no = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.memberno = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Msg = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.qrcodeno = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ticket_num = New System.Windows.Forms.TextBox()
        Me.coin_num = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.member_id = New System.Windows.Forms.TextBox()
        Me.cardlist = New System.Windows.Forms.ComboBox()
        Me.kindname = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.scanqrc = New System.Windows.Forms.Label()
        Me.Setpad2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Setpad2
        '
        Me.Setpad2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Setpad2.Controls.Add(Me.Key000)
        Me.Setpad2.Controls.Add(Me.Key00)
        Me.Setpad2.Controls.Add(Me.Button12)
        Me.Setpad2.Controls.Add(Me.Button11)
        Me.Setpad2.Controls.Add(Me.Button2)
        Me.Setpad2.Controls.Add(Me.Button23)
        Me.Setpad2.Controls.Add(Me.Key0)
        Me.Setpad2.Controls.Add(Me.Key7)
        Me.Setpad2.Controls.Add(Me.Key3)
        Me.Setpad2.Controls.Add(Me.Key2)
        Me.Setpad2.Controls.Add(Me.Key1)
        Me.Setpad2.Controls.Add(Me.Key6)
        Me.Setpad2.Controls.Add(Me.Key5)
        Me.Setpad2.Controls.Add(Me.Key4)
        Me.Setpad2.Controls.Add(Me.Key9)
        Me.Setpad2.Controls.Add(Me.Key8)
        Me.Setpad2.Location = New System.Drawing.Point(12, 93)
        Me.Setpad2.Name = "Setpad2"
        Me.Setpad2.Size = New System.Drawing.Size(451, 311)
        Me.Setpad2.TabIndex = 113
        '
        'Key000
        '
        Me.Key000.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key000.Font = New System.Drawing.Font("NSimSun", 26.25!, System.Drawing.FontStyle.Bold)
        Me.Key000.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key000.Location = New System.Drawing.Point(358, 158)
        Me.Key000.Name = "Key000"
        Me.Key000.Size = New System.Drawing.Size(80, 68)
        Me.Key000.TabIndex = 57
        Me.Key000.Text = "000"
        Me.Key000.UseVisualStyleBackColor = False
        '
        'Key00
        '
        Me.Key00.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key00.Font = New System.Drawing.Font("NSimSun", 26.25!, System.Drawing.FontStyle.Bold)
        Me.Key00.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key00.Location = New System.Drawing.Point(274, 158)
        Me.Key00.Name = "Key00"
        Me.Key00.Size = New System.Drawing.Size(79, 68)
        Me.Key00.TabIndex = 56
        Me.Key00.Text = "00"
        Me.Key00.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button12.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button12.Location = New System.Drawing.Point(273, 84)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(164, 68)
        Me.Button12.TabIndex = 55
        Me.Button12.Text = "會員掃碼"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button11.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button11.Location = New System.Drawing.Point(273, 10)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(164, 68)
        Me.Button11.TabIndex = 54
        Me.Button11.Text = " 讀取卡片"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button2.Font = New System.Drawing.Font("新細明體", 26.25!, System.Drawing.FontStyle.Bold)
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(274, 232)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(164, 68)
        Me.Button2.TabIndex = 53
        Me.Button2.Text = "清除"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.Button23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button23.Location = New System.Drawing.Point(99, 232)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(155, 68)
        Me.Button23.TabIndex = 52
        Me.Button23.Text = "BACK   SPACE"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Key0
        '
        Me.Key0.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key0.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key0.Location = New System.Drawing.Point(9, 232)
        Me.Key0.Name = "Key0"
        Me.Key0.Size = New System.Drawing.Size(68, 68)
        Me.Key0.TabIndex = 51
        Me.Key0.Text = "0"
        Me.Key0.UseVisualStyleBackColor = False
        '
        'Key7
        '
        Me.Key7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key7.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key7.Location = New System.Drawing.Point(9, 10)
        Me.Key7.Name = "Key7"
        Me.Key7.Size = New System.Drawing.Size(68, 68)
        Me.Key7.TabIndex = 50
        Me.Key7.Text = "7"
        Me.Key7.UseVisualStyleBackColor = False
        '
        'Key3
        '
        Me.Key3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key3.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key3.Location = New System.Drawing.Point(189, 158)
        Me.Key3.Name = "Key3"
        Me.Key3.Size = New System.Drawing.Size(68, 68)
        Me.Key3.TabIndex = 49
        Me.Key3.Text = "3"
        Me.Key3.UseVisualStyleBackColor = False
        '
        'Key2
        '
        Me.Key2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key2.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key2.Location = New System.Drawing.Point(100, 158)
        Me.Key2.Name = "Key2"
        Me.Key2.Size = New System.Drawing.Size(68, 68)
        Me.Key2.TabIndex = 48
        Me.Key2.Text = "2"
        Me.Key2.UseVisualStyleBackColor = False
        '
        'Key1
        '
        Me.Key1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key1.ForeColor = System.Drawing.Color.Black
        Me.Key1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key1.Location = New System.Drawing.Point(9, 158)
        Me.Key1.Name = "Key1"
        Me.Key1.Size = New System.Drawing.Size(68, 68)
        Me.Key1.TabIndex = 47
        Me.Key1.Text = "1"
        Me.Key1.UseVisualStyleBackColor = False
        '
        'Key6
        '
        Me.Key6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key6.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key6.Location = New System.Drawing.Point(189, 84)
        Me.Key6.Name = "Key6"
        Me.Key6.Size = New System.Drawing.Size(68, 68)
        Me.Key6.TabIndex = 46
        Me.Key6.Text = "6"
        Me.Key6.UseVisualStyleBackColor = False
        '
        'Key5
        '
        Me.Key5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key5.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key5.Location = New System.Drawing.Point(100, 84)
        Me.Key5.Name = "Key5"
        Me.Key5.Size = New System.Drawing.Size(68, 68)
        Me.Key5.TabIndex = 45
        Me.Key5.Text = "5"
        Me.Key5.UseVisualStyleBackColor = False
        '
        'Key4
        '
        Me.Key4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key4.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key4.Location = New System.Drawing.Point(9, 84)
        Me.Key4.Name = "Key4"
        Me.Key4.Size = New System.Drawing.Size(68, 68)
        Me.Key4.TabIndex = 44
        Me.Key4.Text = "4"
        Me.Key4.UseVisualStyleBackColor = False
        '
        'Key9
        '
        Me.Key9.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key9.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key9.Location = New System.Drawing.Point(189, 10)
        Me.Key9.Name = "Key9"
        Me.Key9.Size = New System.Drawing.Size(68, 68)
        Me.Key9.TabIndex = 43
        Me.Key9.Text = "9"
        Me.Key9.UseVisualStyleBackColor = False
        '
        'Key8
        '
        Me.Key8.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Key8.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.Key8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Key8.Location = New System.Drawing.Point(100, 10)
        Me.Key8.Name = "Key8"
        Me.Key8.Size = New System.Drawing.Size(68, 68)
        Me.Key8.TabIndex = 42
        Me.Key8.Text = "8"
        Me.Key8.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("微軟正黑體", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(12, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(219, 61)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = "代幣枚數"
        '
        'money
        '
        Me.money.BackColor = System.Drawing.Color.White
        Me.money.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.money.Font = New System.Drawing.Font("新細明體", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.money.ForeColor = System.Drawing.Color.Black
        Me.money.Location = New System.Drawing.Point(237, 3)
        Me.money.Name = "money"
        Me.money.Size = New System.Drawing.Size(226, 84)
        Me.money.TabIndex = 115
        Me.money.Text = "0"
        Me.money.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InsrtMSG
        '
        Me.InsrtMSG.BackColor = System.Drawing.Color.Blue
        Me.InsrtMSG.Font = New System.Drawing.Font("新細明體", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.InsrtMSG.ForeColor = System.Drawing.Color.White
        Me.InsrtMSG.Image = CType(resources.GetObject("InsrtMSG.Image"), System.Drawing.Image)
        Me.InsrtMSG.Location = New System.Drawing.Point(168, 203)
        Me.InsrtMSG.Name = "InsrtMSG"
        Me.InsrtMSG.Size = New System.Drawing.Size(829, 202)
        Me.InsrtMSG.TabIndex = 116
        Me.InsrtMSG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InsrtMSG.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.bday)
        Me.Panel3.Controls.Add(Me.amount)
        Me.Panel3.Controls.Add(Me.Label25)
        Me.Panel3.Controls.Add(Me.points)
        Me.Panel3.Controls.Add(Me.Label24)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Controls.Add(Me.Bonus)
        Me.Panel3.Controls.Add(Me.branch)
        Me.Panel3.Controls.Add(Me.Coins)
        Me.Panel3.Controls.Add(Me.Ticket)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.AccountNO)
        Me.Panel3.Controls.Add(Me.Card_no)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.memberno)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Location = New System.Drawing.Point(487, 461)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(510, 130)
        Me.Panel3.TabIndex = 117
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(232, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 21)
        Me.Label9.TabIndex = 104
        Me.Label9.Text = "生日"
        '
        'bday
        '
        Me.bday.BackColor = System.Drawing.Color.White
        Me.bday.Font = New System.Drawing.Font("微軟正黑體", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.bday.ForeColor = System.Drawing.Color.Black
        Me.bday.Location = New System.Drawing.Point(275, 3)
        Me.bday.Name = "bday"
        Me.bday.ReadOnly = True
        Me.bday.Size = New System.Drawing.Size(111, 27)
        Me.bday.TabIndex = 103
        Me.bday.Text = "2021-01-01"
        Me.bday.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'amount
        '
        Me.amount.BackColor = System.Drawing.Color.White
        Me.amount.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.amount.ForeColor = System.Drawing.Color.Black
        Me.amount.Location = New System.Drawing.Point(304, 64)
        Me.amount.MaxLength = 7
        Me.amount.Name = "amount"
        Me.amount.ReadOnly = True
        Me.amount.Size = New System.Drawing.Size(73, 29)
        Me.amount.TabIndex = 23
        Me.amount.Text = "123456"
        Me.amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(200, 67)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(106, 21)
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "累積消費金額"
        '
        'points
        '
        Me.points.BackColor = System.Drawing.Color.White
        Me.points.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.points.ForeColor = System.Drawing.Color.Black
        Me.points.Location = New System.Drawing.Point(427, 62)
        Me.points.MaxLength = 7
        Me.points.Name = "points"
        Me.points.ReadOnly = True
        Me.points.Size = New System.Drawing.Size(68, 29)
        Me.points.TabIndex = 21
        Me.points.Text = "300"
        Me.points.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(379, 67)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(42, 21)
        Me.Label24.TabIndex = 20
        Me.Label24.Text = "積分"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(271, 99)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(106, 21)
        Me.Label23.TabIndex = 19
        Me.Label23.Text = "贈送遊戲點數"
        '
        'Bonus
        '
        Me.Bonus.BackColor = System.Drawing.Color.White
        Me.Bonus.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Bonus.ForeColor = System.Drawing.Color.Black
        Me.Bonus.Location = New System.Drawing.Point(383, 97)
        Me.Bonus.MaxLength = 7
        Me.Bonus.Name = "Bonus"
        Me.Bonus.ReadOnly = True
        Me.Bonus.Size = New System.Drawing.Size(110, 29)
        Me.Bonus.TabIndex = 18
        Me.Bonus.Text = "300"
        Me.Bonus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'branch
        '
        Me.branch.BackColor = System.Drawing.Color.White
        Me.branch.Font = New System.Drawing.Font("微軟正黑體", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.branch.Location = New System.Drawing.Point(275, 31)
        Me.branch.Name = "branch"
        Me.branch.ReadOnly = True
        Me.branch.Size = New System.Drawing.Size(220, 27)
        Me.branch.TabIndex = 17
        '
        'Coins
        '
        Me.Coins.BackColor = System.Drawing.Color.White
        Me.Coins.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Coins.ForeColor = System.Drawing.Color.Black
        Me.Coins.Location = New System.Drawing.Point(155, 96)
        Me.Coins.MaxLength = 7
        Me.Coins.Name = "Coins"
        Me.Coins.ReadOnly = True
        Me.Coins.Size = New System.Drawing.Size(110, 29)
        Me.Coins.TabIndex = 1
        Me.Coins.Text = "123456"
        Me.Coins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Ticket
        '
        Me.Ticket.BackColor = System.Drawing.Color.White
        Me.Ticket.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Ticket.ForeColor = System.Drawing.Color.Black
        Me.Ticket.Location = New System.Drawing.Point(89, 62)
        Me.Ticket.MaxLength = 7
        Me.Ticket.Name = "Ticket"
        Me.Ticket.ReadOnly = True
        Me.Ticket.Size = New System.Drawing.Size(105, 29)
        Me.Ticket.TabIndex = 15
        Me.Ticket.Text = "1000"
        Me.Ticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(9, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 21)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "可兌幣遊戲點數"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(9, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 21)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "彩票張數"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(3, 131)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 37)
        Me.Label1.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(8, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 21)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "會員帳號"
        '
        'AccountNO
        '
        Me.AccountNO.BackColor = System.Drawing.Color.White
        Me.AccountNO.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.AccountNO.Location = New System.Drawing.Point(89, 2)
        Me.AccountNO.Name = "AccountNO"
        Me.AccountNO.ReadOnly = True
        Me.AccountNO.Size = New System.Drawing.Size(141, 29)
        Me.AccountNO.TabIndex = 10
        Me.AccountNO.Text = "1234567890123"
        '
        'Card_no
        '
        Me.Card_no.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Card_no.Font = New System.Drawing.Font("微軟正黑體", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Card_no.Location = New System.Drawing.Point(383, 3)
        Me.Card_no.Name = "Card_no"
        Me.Card_no.ReadOnly = True
        Me.Card_no.Size = New System.Drawing.Size(110, 27)
        Me.Card_no.TabIndex = 5
        Me.Card_no.Text = "F0A178A0F1"
        Me.Card_no.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(9, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 21)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "會員卡號"
        '
        'memberno
        '
        Me.memberno.BackColor = System.Drawing.Color.White
        Me.memberno.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.memberno.Location = New System.Drawing.Point(89, 29)
        Me.memberno.Name = "memberno"
        Me.memberno.ReadOnly = True
        Me.memberno.Size = New System.Drawing.Size(141, 29)
        Me.memberno.TabIndex = 3
        Me.memberno.Text = "T0R0000001234"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(232, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 21)
        Me.Label10.TabIndex = 105
        Me.Label10.Text = "門市"
        '
        'Msg
        '
        Me.Msg.BackColor = System.Drawing.Color.Blue
        Me.Msg.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msg.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Msg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Msg.Location = New System.Drawing.Point(12, 667)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(1123, 37)
        Me.Msg.TabIndex = 118
        Me.Msg.Text = "信息列"
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button1.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(12, 512)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(211, 68)
        Me.Button1.TabIndex = 119
        Me.Button1.Text = "正常回收卡"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button3.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(251, 513)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(212, 68)
        Me.Button3.TabIndex = 120
        Me.Button3.Text = "無卡回收"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button4.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(12, 591)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(211, 68)
        Me.Button4.TabIndex = 121
        Me.Button4.Text = "找回遺失卡"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button5.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button5.Location = New System.Drawing.Point(251, 431)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(212, 68)
        Me.Button5.TabIndex = 122
        Me.Button5.Text = "續充值"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button7.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button7.Location = New System.Drawing.Point(12, 430)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(211, 68)
        Me.Button7.TabIndex = 124
        Me.Button7.Text = "轉發實體卡"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Red
        Me.Button6.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button6.Location = New System.Drawing.Point(251, 587)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(212, 72)
        Me.Button6.TabIndex = 125
        Me.Button6.Text = "取消"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Yellow
        Me.Button8.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button8.Location = New System.Drawing.Point(499, 595)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(238, 57)
        Me.Button8.TabIndex = 126
        Me.Button8.Text = "兌換券轉實體卡"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Yellow
        Me.Button9.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button9.Location = New System.Drawing.Point(744, 597)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(238, 57)
        Me.Button9.TabIndex = 127
        Me.Button9.Text = "兌換券續充值"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        Me.Grid1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid1.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn3})
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(487, 93)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle5.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid1.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(641, 239)
        Me.Grid1.TabIndex = 128
        '
        'Column1
        '
        Me.Column1.HeaderText = "狀態"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 80
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("微軟正黑體", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn1.HeaderText = "兌換券序號"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 400
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn3.HeaderText = "代幣枚數"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.qrcodeno)
        Me.GroupBox7.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(486, 338)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(642, 67)
        Me.GroupBox7.TabIndex = 129
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "掃二維碼"
        '
        'qrcodeno
        '
        Me.qrcodeno.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.qrcodeno.Location = New System.Drawing.Point(23, 20)
        Me.qrcodeno.Name = "qrcodeno"
        Me.qrcodeno.Size = New System.Drawing.Size(593, 35)
        Me.qrcodeno.TabIndex = 1
        Me.qrcodeno.Text = "12345678901234567"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.ticket_num)
        Me.Panel1.Controls.Add(Me.coin_num)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.member_id)
        Me.Panel1.Location = New System.Drawing.Point(487, 411)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(641, 44)
        Me.Panel1.TabIndex = 130
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(389, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(74, 21)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "彩票張數"
        '
        'ticket_num
        '
        Me.ticket_num.BackColor = System.Drawing.Color.White
        Me.ticket_num.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ticket_num.ForeColor = System.Drawing.Color.Black
        Me.ticket_num.Location = New System.Drawing.Point(486, 3)
        Me.ticket_num.MaxLength = 7
        Me.ticket_num.Name = "ticket_num"
        Me.ticket_num.ReadOnly = True
        Me.ticket_num.Size = New System.Drawing.Size(110, 29)
        Me.ticket_num.TabIndex = 18
        Me.ticket_num.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'coin_num
        '
        Me.coin_num.BackColor = System.Drawing.Color.White
        Me.coin_num.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.coin_num.ForeColor = System.Drawing.Color.Black
        Me.coin_num.Location = New System.Drawing.Point(288, 6)
        Me.coin_num.MaxLength = 7
        Me.coin_num.Name = "coin_num"
        Me.coin_num.ReadOnly = True
        Me.coin_num.Size = New System.Drawing.Size(89, 29)
        Me.coin_num.TabIndex = 1
        Me.coin_num.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(216, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 21)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "代幣枚數"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(3, 131)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(0, 37)
        Me.Label15.TabIndex = 11
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(9, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 21)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "會員ID"
        '
        'member_id
        '
        Me.member_id.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.member_id.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.member_id.Location = New System.Drawing.Point(74, 6)
        Me.member_id.Name = "member_id"
        Me.member_id.ReadOnly = True
        Me.member_id.Size = New System.Drawing.Size(141, 29)
        Me.member_id.TabIndex = 3
        '
        'cardlist
        '
        Me.cardlist.BackColor = System.Drawing.Color.Red
        Me.cardlist.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cardlist.ForeColor = System.Drawing.Color.White
        Me.cardlist.FormattingEnabled = True
        Me.cardlist.Location = New System.Drawing.Point(691, 440)
        Me.cardlist.Name = "cardlist"
        Me.cardlist.Size = New System.Drawing.Size(306, 24)
        Me.cardlist.TabIndex = 2
        Me.cardlist.Visible = False
        '
        'kindname
        '
        Me.kindname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.kindname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.kindname.Font = New System.Drawing.Font("微軟正黑體", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.kindname.ForeColor = System.Drawing.Color.Red
        Me.kindname.Location = New System.Drawing.Point(487, 9)
        Me.kindname.Name = "kindname"
        Me.kindname.Size = New System.Drawing.Size(641, 78)
        Me.kindname.TabIndex = 131
        Me.kindname.Text = "轉發實體卡"
        Me.kindname.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Button10.Font = New System.Drawing.Font("NSimSun", 21.75!, System.Drawing.FontStyle.Bold)
        Me.Button10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button10.Location = New System.Drawing.Point(1032, 481)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(96, 148)
        Me.Button10.TabIndex = 132
        Me.Button10.Text = "結帳確認"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'scanqrc
        '
        Me.scanqrc.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.scanqrc.Font = New System.Drawing.Font("新細明體", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.scanqrc.ForeColor = System.Drawing.Color.White
        Me.scanqrc.Location = New System.Drawing.Point(329, 309)
        Me.scanqrc.Name = "scanqrc"
        Me.scanqrc.Size = New System.Drawing.Size(483, 99)
        Me.scanqrc.TabIndex = 133
        Me.scanqrc.Text = " 會員掃碼"
        Me.scanqrc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.scanqrc.Visible = False
        '
        'urlsmall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1145, 712)
        Me.Controls.Add(Me.cardlist)
        Me.Controls.Add(Me.scanqrc)
        Me.Controls.Add(Me.InsrtMSG)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.kindname)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.money)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Setpad2)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "urlsmall"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "微信小程序轉卡及回收"
        Me.Setpad2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
