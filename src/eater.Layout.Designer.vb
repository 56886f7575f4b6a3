Partial Class eater
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Flag = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.newtick = New System.Windows.Forms.TextBox()
        Me.addtick = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.total = New System.Windows.Forms.TextBox()
        Me.point = New System.Windows.Forms.TextBox()
        Me.credit = New System.Windows.Forms.TextBox()
        Me.kindno = New System.Windows.Forms.TextBox()
        Me.level = New System.Windows.Forms.TextBox()
        Me.storeno = New System.Windows.Forms.TextBox()
        Me.cardno = New System.Windows.Forms.TextBox()
        Me.ticket = New System.Windows.Forms.TextBox()
        Me.redate = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.sbranch = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.memberno = New System.Windows.Forms.TextBox()
        Me.Eater4 = New System.IO.Ports.SerialPort(Me.components)
        Me.isudate = New System.Windows.Forms.TextBox()
        Me.brano = New System.Windows.Forms.TextBox()
        Me.f1button = New System.Windows.Forms.Button()
        Me.f2button = New System.Windows.Forms.Button()
        Me.Eater2 = New System.IO.Ports.SerialPort(Me.components)
        Me.fungroup = New System.Windows.Forms.GroupBox()
        Me.f4button = New System.Windows.Forms.Button()
        Me.f6button = New System.Windows.Forms.Button()
        Me.f5button = New System.Windows.Forms.Button()
        Me.f3button = New System.Windows.Forms.Button()
        Me.Eater1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Eater3 = New System.IO.Ports.SerialPort(Me.components)
        Me.machine = New System.Windows.Forms.TextBox()
        Me.machno = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.escbutton = New System.Windows.Forms.Button()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.card_no = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.member_no = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.kindclass = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.f8button = New System.Windows.Forms.Button()
        Me.Msg = New System.Windows.Forms.Label()
        Me.sPrint = New System.Drawing.Printing.PrintDocument()
        Me.escgroup = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.eaterno = New System.Windows.Forms.Label()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.vticket = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.funhead = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.InsrtMSG = New System.Windows.Forms.Label()
        Me.Pollreader = New System.Windows.Forms.Timer(Me.components)
        Me.Reader = New System.IO.Ports.SerialPort(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.fungroup.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.group1.SuspendLayout()
        Me.escgroup.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Flag)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.newtick)
        Me.GroupBox1.Controls.Add(Me.addtick)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.total)
        Me.GroupBox1.Controls.Add(Me.point)
        Me.GroupBox1.Controls.Add(Me.credit)
        Me.GroupBox1.Controls.Add(Me.kindno)
        Me.GroupBox1.Controls.Add(Me.level)
        Me.GroupBox1.Controls.Add(Me.storeno)
        Me.GroupBox1.Controls.Add(Me.cardno)
        Me.GroupBox1.Controls.Add(Me.ticket)
        Me.GroupBox1.Controls.Add(Me.redate)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(346, 287)
        Me.GroupBox1.TabIndex = 75
        Me.GroupBox1.TabStop = False
        '
        'Flag
        '
        Me.Flag.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Flag.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Flag.Location = New System.Drawing.Point(299, 62)
        Me.Flag.Name = "Flag"
        Me.Flag.ReadOnly = True
        Me.Flag.Size = New System.Drawing.Size(27, 26)
        Me.Flag.TabIndex = 58
        Me.Flag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(6, 114)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 18)
        Me.Label21.TabIndex = 57
        Me.Label21.Text = "原彩票數"
        '
        'newtick
        '
        Me.newtick.BackColor = System.Drawing.Color.Blue
        Me.newtick.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.newtick.ForeColor = System.Drawing.Color.White
        Me.newtick.Location = New System.Drawing.Point(207, 142)
        Me.newtick.Name = "newtick"
        Me.newtick.ReadOnly = True
        Me.newtick.Size = New System.Drawing.Size(119, 35)
        Me.newtick.TabIndex = 56
        Me.newtick.Text = "0"
        Me.newtick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'addtick
        '
        Me.addtick.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.addtick.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.addtick.Location = New System.Drawing.Point(94, 146)
        Me.addtick.Name = "addtick"
        Me.addtick.ReadOnly = True
        Me.addtick.Size = New System.Drawing.Size(95, 26)
        Me.addtick.TabIndex = 55
        Me.addtick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(6, 145)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 18)
        Me.Label19.TabIndex = 54
        Me.Label19.Text = "本次積票"
        '
        'total
        '
        Me.total.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.total.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.total.Location = New System.Drawing.Point(94, 246)
        Me.total.Name = "total"
        Me.total.ReadOnly = True
        Me.total.Size = New System.Drawing.Size(119, 26)
        Me.total.TabIndex = 53
        Me.total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'point
        '
        Me.point.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.point.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.point.Location = New System.Drawing.Point(94, 214)
        Me.point.Name = "point"
        Me.point.ReadOnly = True
        Me.point.Size = New System.Drawing.Size(119, 26)
        Me.point.TabIndex = 52
        Me.point.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'credit
        '
        Me.credit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.credit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.credit.Location = New System.Drawing.Point(94, 182)
        Me.credit.Name = "credit"
        Me.credit.ReadOnly = True
        Me.credit.Size = New System.Drawing.Size(119, 26)
        Me.credit.TabIndex = 51
        Me.credit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'kindno
        '
        Me.kindno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.kindno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.kindno.Location = New System.Drawing.Point(268, 18)
        Me.kindno.Name = "kindno"
        Me.kindno.ReadOnly = True
        Me.kindno.Size = New System.Drawing.Size(62, 26)
        Me.kindno.TabIndex = 50
        Me.kindno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'level
        '
        Me.level.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.level.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.level.Location = New System.Drawing.Point(268, 63)
        Me.level.Name = "level"
        Me.level.ReadOnly = True
        Me.level.Size = New System.Drawing.Size(27, 26)
        Me.level.TabIndex = 49
        Me.level.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'storeno
        '
        Me.storeno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.storeno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.storeno.Location = New System.Drawing.Point(94, 47)
        Me.storeno.Name = "storeno"
        Me.storeno.ReadOnly = True
        Me.storeno.Size = New System.Drawing.Size(119, 26)
        Me.storeno.TabIndex = 48
        '
        'cardno
        '
        Me.cardno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cardno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cardno.Location = New System.Drawing.Point(94, 79)
        Me.cardno.Name = "cardno"
        Me.cardno.ReadOnly = True
        Me.cardno.Size = New System.Drawing.Size(119, 26)
        Me.cardno.TabIndex = 47
        '
        'ticket
        '
        Me.ticket.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ticket.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ticket.Location = New System.Drawing.Point(94, 110)
        Me.ticket.Name = "ticket"
        Me.ticket.ReadOnly = True
        Me.ticket.Size = New System.Drawing.Size(98, 26)
        Me.ticket.TabIndex = 46
        Me.ticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'redate
        '
        Me.redate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.redate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.redate.Location = New System.Drawing.Point(94, 18)
        Me.redate.Name = "redate"
        Me.redate.ReadOnly = True
        Me.redate.Size = New System.Drawing.Size(119, 26)
        Me.redate.TabIndex = 45
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(222, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 18)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "等級"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(222, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 18)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "卡別"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(6, 217)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 18)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "累積點數"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(6, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 18)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "遊戲點數"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(6, 249)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 18)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "累計金額"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(207, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 24)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "剩餘彩票"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(6, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 18)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "分店序碼"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(6, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 18)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "卡片內碼"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(6, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 18)
        Me.Label16.TabIndex = 35
        Me.Label16.Text = "前次日期"
        '
        'sbranch
        '
        Me.sbranch.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.sbranch.Location = New System.Drawing.Point(93, 174)
        Me.sbranch.Name = "sbranch"
        Me.sbranch.ReadOnly = True
        Me.sbranch.Size = New System.Drawing.Size(176, 26)
        Me.sbranch.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(6, 174)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 18)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "發卡店名"
        '
        'memberno
        '
        Me.memberno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.memberno.Location = New System.Drawing.Point(93, 133)
        Me.memberno.Name = "memberno"
        Me.memberno.ReadOnly = True
        Me.memberno.Size = New System.Drawing.Size(121, 26)
        Me.memberno.TabIndex = 9
        '
        'isudate
        '
        Me.isudate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.isudate.Location = New System.Drawing.Point(93, 62)
        Me.isudate.Name = "isudate"
        Me.isudate.ReadOnly = True
        Me.isudate.Size = New System.Drawing.Size(121, 26)
        Me.isudate.TabIndex = 8
        '
        'brano
        '
        Me.brano.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.brano.Location = New System.Drawing.Point(93, 99)
        Me.brano.Name = "brano"
        Me.brano.ReadOnly = True
        Me.brano.Size = New System.Drawing.Size(58, 26)
        Me.brano.TabIndex = 7
        '
        'f1button
        '
        Me.f1button.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.f1button.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.f1button.ForeColor = System.Drawing.Color.White
        Me.f1button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.f1button.Location = New System.Drawing.Point(10, 55)
        Me.f1button.Name = "f1button"
        Me.f1button.Size = New System.Drawing.Size(124, 104)
        Me.f1button.TabIndex = 0
        Me.f1button.Text = "F1 裁票連線"
        Me.f1button.UseVisualStyleBackColor = False
        '
        'f2button
        '
        Me.f2button.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.f2button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.f2button.Location = New System.Drawing.Point(140, 55)
        Me.f2button.Name = "f2button"
        Me.f2button.Size = New System.Drawing.Size(121, 104)
        Me.f2button.TabIndex = 1
        Me.f2button.Text = "F2 手動開票 "
        Me.f2button.UseVisualStyleBackColor = True
        '
        'fungroup
        '
        Me.fungroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.fungroup.Controls.Add(Me.f4button)
        Me.fungroup.Controls.Add(Me.f6button)
        Me.fungroup.Controls.Add(Me.f5button)
        Me.fungroup.Controls.Add(Me.f3button)
        Me.fungroup.Controls.Add(Me.f2button)
        Me.fungroup.Controls.Add(Me.f1button)
        Me.fungroup.Location = New System.Drawing.Point(718, 23)
        Me.fungroup.Name = "fungroup"
        Me.fungroup.Size = New System.Drawing.Size(273, 463)
        Me.fungroup.TabIndex = 70
        Me.fungroup.TabStop = False
        '
        'f4button
        '
        Me.f4button.Enabled = False
        Me.f4button.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.f4button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.f4button.Location = New System.Drawing.Point(140, 178)
        Me.f4button.Name = "f4button"
        Me.f4button.Size = New System.Drawing.Size(115, 104)
        Me.f4button.TabIndex = 5
        Me.f4button.Text = "F4 寄幣"
        Me.f4button.UseVisualStyleBackColor = True
        '
        'f6button
        '
        Me.f6button.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.f6button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.f6button.Location = New System.Drawing.Point(146, 313)
        Me.f6button.Name = "f6button"
        Me.f6button.Size = New System.Drawing.Size(109, 104)
        Me.f6button.TabIndex = 4
        Me.f6button.Text = "F6 Bonus"
        Me.f6button.UseVisualStyleBackColor = True
        '
        'f5button
        '
        Me.f5button.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.f5button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.f5button.Location = New System.Drawing.Point(10, 313)
        Me.f5button.Name = "f5button"
        Me.f5button.Size = New System.Drawing.Size(122, 104)
        Me.f5button.TabIndex = 3
        Me.f5button.Text = "F5扣除彩票"
        Me.f5button.UseVisualStyleBackColor = True
        '
        'f3button
        '
        Me.f3button.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.f3button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.f3button.Location = New System.Drawing.Point(10, 178)
        Me.f3button.Name = "f3button"
        Me.f3button.Size = New System.Drawing.Size(112, 104)
        Me.f3button.TabIndex = 2
        Me.f3button.Text = "F3 故障補發"
        Me.f3button.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(6, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 18)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "卡別"
        '
        'machine
        '
        Me.machine.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.machine.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.machine.Location = New System.Drawing.Point(169, 91)
        Me.machine.Name = "machine"
        Me.machine.ReadOnly = True
        Me.machine.Size = New System.Drawing.Size(476, 46)
        Me.machine.TabIndex = 47
        '
        'machno
        '
        Me.machno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.machno.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.machno.Location = New System.Drawing.Point(169, 30)
        Me.machno.MaxLength = 10
        Me.machno.Name = "machno"
        Me.machno.ReadOnly = True
        Me.machno.Size = New System.Drawing.Size(203, 43)
        Me.machno.TabIndex = 46
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(20, 94)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(133, 37)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "機台名稱"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(6, 65)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 18)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "發卡日期"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.machine)
        Me.GroupBox4.Controls.Add(Me.machno)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(2, 499)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(704, 145)
        Me.GroupBox4.TabIndex = 77
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Bonus"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("微軟正黑體", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(30, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(133, 37)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "機台代碼"
        '
        'escbutton
        '
        Me.escbutton.BackColor = System.Drawing.Color.Red
        Me.escbutton.Font = New System.Drawing.Font("微軟正黑體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.escbutton.ForeColor = System.Drawing.Color.White
        Me.escbutton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.escbutton.Location = New System.Drawing.Point(151, 27)
        Me.escbutton.Name = "escbutton"
        Me.escbutton.Size = New System.Drawing.Size(110, 104)
        Me.escbutton.TabIndex = 6
        Me.escbutton.Text = "ESC 清除"
        Me.escbutton.UseVisualStyleBackColor = False
        '
        'group1
        '
        Me.group1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.group1.Controls.Add(Me.card_no)
        Me.group1.Controls.Add(Me.Label15)
        Me.group1.Controls.Add(Me.member_no)
        Me.group1.Controls.Add(Me.Label20)
        Me.group1.Controls.Add(Me.sbranch)
        Me.group1.Controls.Add(Me.Label2)
        Me.group1.Controls.Add(Me.memberno)
        Me.group1.Controls.Add(Me.isudate)
        Me.group1.Controls.Add(Me.brano)
        Me.group1.Controls.Add(Me.kindclass)
        Me.group1.Controls.Add(Me.Label14)
        Me.group1.Controls.Add(Me.Label13)
        Me.group1.Controls.Add(Me.Label12)
        Me.group1.Controls.Add(Me.Label11)
        Me.group1.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.group1.Location = New System.Drawing.Point(359, 11)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(342, 279)
        Me.group1.TabIndex = 76
        Me.group1.TabStop = False
        Me.group1.Text = "會員資料"
        '
        'card_no
        '
        Me.card_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.card_no.Location = New System.Drawing.Point(93, 241)
        Me.card_no.Name = "card_no"
        Me.card_no.ReadOnly = True
        Me.card_no.Size = New System.Drawing.Size(143, 26)
        Me.card_no.TabIndex = 18
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(12, 241)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 18)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "序號"
        '
        'member_no
        '
        Me.member_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.member_no.Location = New System.Drawing.Point(93, 209)
        Me.member_no.Name = "member_no"
        Me.member_no.ReadOnly = True
        Me.member_no.Size = New System.Drawing.Size(176, 26)
        Me.member_no.TabIndex = 16
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(6, 209)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 18)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "會員帳號"
        '
        'kindclass
        '
        Me.kindclass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.kindclass.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.kindclass.Location = New System.Drawing.Point(93, 26)
        Me.kindclass.Name = "kindclass"
        Me.kindclass.ReadOnly = True
        Me.kindclass.Size = New System.Drawing.Size(58, 26)
        Me.kindclass.TabIndex = 5
        Me.kindclass.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(6, 102)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 18)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "分店代碼"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(6, 141)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 18)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "卡片編號"
        '
        'f8button
        '
        Me.f8button.BackColor = System.Drawing.Color.Yellow
        Me.f8button.Enabled = False
        Me.f8button.Font = New System.Drawing.Font("微軟正黑體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.f8button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.f8button.Location = New System.Drawing.Point(16, 27)
        Me.f8button.Name = "f8button"
        Me.f8button.Size = New System.Drawing.Size(122, 104)
        Me.f8button.TabIndex = 5
        Me.f8button.Text = "F8 兌換券"
        Me.f8button.UseVisualStyleBackColor = False
        '
        'Msg
        '
        Me.Msg.BackColor = System.Drawing.Color.Blue
        Me.Msg.Font = New System.Drawing.Font("新細明體", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Msg.ForeColor = System.Drawing.Color.White
        Me.Msg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Msg.Location = New System.Drawing.Point(4, 647)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(987, 63)
        Me.Msg.TabIndex = 73
        Me.Msg.Text = "INSERT CARD"
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sPrint
        '
        Me.sPrint.DocumentName = "印收據"
        '
        'escgroup
        '
        Me.escgroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.escgroup.Controls.Add(Me.escbutton)
        Me.escgroup.Controls.Add(Me.f8button)
        Me.escgroup.Location = New System.Drawing.Point(712, 499)
        Me.escgroup.Name = "escgroup"
        Me.escgroup.Size = New System.Drawing.Size(279, 145)
        Me.escgroup.TabIndex = 72
        Me.escgroup.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.eaterno)
        Me.GroupBox3.Font = New System.Drawing.Font("微軟正黑體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(2, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(172, 180)
        Me.GroupBox3.TabIndex = 71
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "裁票機號"
        '
        'eaterno
        '
        Me.eaterno.BackColor = System.Drawing.Color.Blue
        Me.eaterno.Font = New System.Drawing.Font("新細明體", 72.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.eaterno.ForeColor = System.Drawing.Color.White
        Me.eaterno.Location = New System.Drawing.Point(21, 46)
        Me.eaterno.Name = "eaterno"
        Me.eaterno.Size = New System.Drawing.Size(132, 103)
        Me.eaterno.TabIndex = 80
        Me.eaterno.Text = "0"
        Me.eaterno.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panel1.Controls.Add(Me.vticket)
        Me.panel1.Controls.Add(Me.Label1)
        Me.panel1.Location = New System.Drawing.Point(180, 2)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(532, 180)
        Me.panel1.TabIndex = 78
        '
        'vticket
        '
        Me.vticket.BackColor = System.Drawing.Color.White
        Me.vticket.Font = New System.Drawing.Font("微軟正黑體", 60.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.vticket.Location = New System.Drawing.Point(164, 28)
        Me.vticket.MaxLength = 6
        Me.vticket.Name = "vticket"
        Me.vticket.ReadOnly = True
        Me.vticket.Size = New System.Drawing.Size(351, 114)
        Me.vticket.TabIndex = 80
        Me.vticket.Text = "123456"
        Me.vticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Blue
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(11, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 110)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "票數"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'funhead
        '
        Me.funhead.BackColor = System.Drawing.Color.Tomato
        Me.funhead.Font = New System.Drawing.Font("微軟正黑體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.funhead.ForeColor = System.Drawing.Color.White
        Me.funhead.Location = New System.Drawing.Point(733, 2)
        Me.funhead.Name = "funhead"
        Me.funhead.Size = New System.Drawing.Size(246, 69)
        Me.funhead.TabIndex = 79
        Me.funhead.Text = "F1 裁票連線"
        Me.funhead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.group1)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Location = New System.Drawing.Point(5, 188)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(707, 305)
        Me.Panel2.TabIndex = 80
        '
        'InsrtMSG
        '
        Me.InsrtMSG.BackColor = System.Drawing.Color.Red
        Me.InsrtMSG.Font = New System.Drawing.Font("新細明體", 72.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.InsrtMSG.ForeColor = System.Drawing.Color.White
        Me.InsrtMSG.Location = New System.Drawing.Point(96, 144)
        Me.InsrtMSG.Name = "InsrtMSG"
        Me.InsrtMSG.Size = New System.Drawing.Size(728, 211)
        Me.InsrtMSG.TabIndex = 81
        Me.InsrtMSG.Tag = ""
        Me.InsrtMSG.Text = "請放上會員卡"
        Me.InsrtMSG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InsrtMSG.Visible = False
        '
        'Pollreader
        '
        Me.Pollreader.Interval = 300
        '
        'eater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(998, 712)
        Me.Controls.Add(Me.InsrtMSG)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.funhead)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.escgroup)
        Me.Controls.Add(Me.fungroup)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.GroupBox3)
        Me.KeyPreview = True
        Me.Name = "eater"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "裁票開票作業"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.fungroup.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.escgroup.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
