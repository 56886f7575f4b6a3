Partial Class memberpromo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Reader As System.IO.Ports.SerialPort
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Pollreader As System.Windows.Forms.Timer
    Friend WithEvents InsrtMSG As System.Windows.Forms.Label
    Friend WithEvents Msg As System.Windows.Forms.Label
    Friend WithEvents PromoX As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Ban As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents times As System.Windows.Forms.TextBox
    Friend WithEvents noallyear As System.Windows.Forms.CheckBox
    Friend WithEvents dayonly As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents enddate As System.Windows.Forms.TextBox
    Friend WithEvents begdate As System.Windows.Forms.TextBox
    Friend WithEvents promono As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CoinQTY As System.Windows.Forms.TextBox
    Friend WithEvents GiftQTY As System.Windows.Forms.TextBox
    Friend WithEvents TicketQTY As System.Windows.Forms.TextBox
    Friend WithEvents PointQTY As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Level_S As System.Windows.Forms.CheckBox
    Friend WithEvents Level_V As System.Windows.Forms.CheckBox
    Friend WithEvents Level_N As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Bday As System.Windows.Forms.TextBox
    Friend WithEvents promoname As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents FullName As System.Windows.Forms.TextBox
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents QRCODE As System.Windows.Forms.TextBox
    Friend WithEvents card_no As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents member_no As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents sbranch As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents memberno As System.Windows.Forms.TextBox
    Friend WithEvents isudate As System.Windows.Forms.TextBox
    Friend WithEvents brano As System.Windows.Forms.TextBox
    Friend WithEvents kindclass As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents labew As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Flag As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents newtick As System.Windows.Forms.TextBox
    Friend WithEvents addtick As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents total As System.Windows.Forms.TextBox
    Friend WithEvents point As System.Windows.Forms.TextBox
    Friend WithEvents credit As System.Windows.Forms.TextBox
    Friend WithEvents kindno As System.Windows.Forms.TextBox
    Friend WithEvents level As System.Windows.Forms.TextBox
    Friend WithEvents storeno As System.Windows.Forms.TextBox
    Friend WithEvents cardno As System.Windows.Forms.TextBox
    Friend WithEvents ticket As System.Windows.Forms.TextBox
    Friend WithEvents redate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Reader = New System.IO.Ports.SerialPort(Me.components)
        Me.Pollreader = New System.Windows.Forms.Timer(Me.components)
        Me.InsrtMSG = New System.Windows.Forms.Label()
        Me.Msg = New System.Windows.Forms.Label()
        Me.PromoX = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Ban = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.times = New System.Windows.Forms.TextBox()
        Me.noallyear = New System.Windows.Forms.CheckBox()
        Me.dayonly = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.enddate = New System.Windows.Forms.TextBox()
        Me.begdate = New System.Windows.Forms.TextBox()
        Me.promono = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CoinQTY = New System.Windows.Forms.TextBox()
        Me.GiftQTY = New System.Windows.Forms.TextBox()
        Me.TicketQTY = New System.Windows.Forms.TextBox()
        Me.PointQTY = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Level_S = New System.Windows.Forms.CheckBox()
        Me.Level_V = New System.Windows.Forms.CheckBox()
        Me.Level_N = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Bday = New System.Windows.Forms.TextBox()
        Me.promoname = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.FullName = New System.Windows.Forms.TextBox()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.QRCODE = New System.Windows.Forms.TextBox()
        Me.card_no = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.member_no = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.sbranch = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.memberno = New System.Windows.Forms.TextBox()
        Me.isudate = New System.Windows.Forms.TextBox()
        Me.brano = New System.Windows.Forms.TextBox()
        Me.kindclass = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.labew = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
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
        Me.PromoX.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.group1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pollreader
        '
        Me.Pollreader.Interval = 300
        '
        'InsrtMSG
        '
        Me.InsrtMSG.BackColor = System.Drawing.Color.Red
        Me.InsrtMSG.Font = New System.Drawing.Font("微軟正黑體", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.InsrtMSG.ForeColor = System.Drawing.Color.White
        Me.InsrtMSG.Location = New System.Drawing.Point(403, 193)
        Me.InsrtMSG.Name = "InsrtMSG"
        Me.InsrtMSG.Size = New System.Drawing.Size(467, 151)
        Me.InsrtMSG.TabIndex = 103
        Me.InsrtMSG.Text = "請放上會員卡"
        Me.InsrtMSG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InsrtMSG.Visible = False
        '
        'Msg
        '
        Me.Msg.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Msg.Font = New System.Drawing.Font("微軟正黑體", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Msg.ForeColor = System.Drawing.Color.White
        Me.Msg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Msg.Location = New System.Drawing.Point(670, 654)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(679, 49)
        Me.Msg.TabIndex = 102
        Me.Msg.Text = "請選擇活動"
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PromoX
        '
        Me.PromoX.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PromoX.Controls.Add(Me.Panel3)
        Me.PromoX.Controls.Add(Me.Panel2)
        Me.PromoX.Controls.Add(Me.Button1)
        Me.PromoX.Controls.Add(Me.Panel1)
        Me.PromoX.Controls.Add(Me.group1)
        Me.PromoX.Controls.Add(Me.GroupBox2)
        Me.PromoX.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.PromoX.Location = New System.Drawing.Point(669, 2)
        Me.PromoX.Name = "PromoX"
        Me.PromoX.Size = New System.Drawing.Size(680, 649)
        Me.PromoX.TabIndex = 104
        Me.PromoX.TabStop = False
        Me.PromoX.Text = "活動說明"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Ban)
        Me.Panel3.Controls.Add(Me.Label25)
        Me.Panel3.Controls.Add(Me.times)
        Me.Panel3.Controls.Add(Me.noallyear)
        Me.Panel3.Controls.Add(Me.dayonly)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label24)
        Me.Panel3.Controls.Add(Me.enddate)
        Me.Panel3.Controls.Add(Me.begdate)
        Me.Panel3.Controls.Add(Me.promono)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.CoinQTY)
        Me.Panel3.Controls.Add(Me.GiftQTY)
        Me.Panel3.Controls.Add(Me.TicketQTY)
        Me.Panel3.Controls.Add(Me.PointQTY)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.Level_S)
        Me.Panel3.Controls.Add(Me.Level_V)
        Me.Panel3.Controls.Add(Me.Level_N)
        Me.Panel3.Location = New System.Drawing.Point(9, 445)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(657, 120)
        Me.Panel3.TabIndex = 110
        '
        'Ban
        '
        Me.Ban.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Ban.ForeColor = System.Drawing.Color.Black
        Me.Ban.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Ban.Location = New System.Drawing.Point(580, 96)
        Me.Ban.Name = "Ban"
        Me.Ban.Size = New System.Drawing.Size(41, 20)
        Me.Ban.TabIndex = 27
        Me.Ban.Text = "BA"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(382, 96)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(74, 21)
        Me.Label25.TabIndex = 26
        Me.Label25.Text = "活動次數"
        '
        'times
        '
        Me.times.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.times.Location = New System.Drawing.Point(462, 91)
        Me.times.Name = "times"
        Me.times.ReadOnly = True
        Me.times.Size = New System.Drawing.Size(63, 26)
        Me.times.TabIndex = 25
        Me.times.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'noallyear
        '
        Me.noallyear.AutoSize = True
        Me.noallyear.Enabled = False
        Me.noallyear.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.noallyear.ForeColor = System.Drawing.Color.White
        Me.noallyear.Location = New System.Drawing.Point(237, 96)
        Me.noallyear.Name = "noallyear"
        Me.noallyear.Size = New System.Drawing.Size(109, 25)
        Me.noallyear.TabIndex = 24
        Me.noallyear.Text = "限平日使用"
        Me.noallyear.UseVisualStyleBackColor = True
        '
        'dayonly
        '
        Me.dayonly.AutoSize = True
        Me.dayonly.Enabled = False
        Me.dayonly.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.dayonly.ForeColor = System.Drawing.Color.White
        Me.dayonly.Location = New System.Drawing.Point(83, 95)
        Me.dayonly.Name = "dayonly"
        Me.dayonly.Size = New System.Drawing.Size(109, 25)
        Me.dayonly.TabIndex = 23
        Me.dayonly.Text = "限每日一次"
        Me.dayonly.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(107, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 20)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "至"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(5, 11)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(74, 21)
        Me.Label24.TabIndex = 21
        Me.Label24.Text = "活動代碼"
        '
        'enddate
        '
        Me.enddate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.enddate.Location = New System.Drawing.Point(138, 50)
        Me.enddate.Name = "enddate"
        Me.enddate.ReadOnly = True
        Me.enddate.Size = New System.Drawing.Size(95, 27)
        Me.enddate.TabIndex = 19
        Me.enddate.Text = "2021-01-01"
        '
        'begdate
        '
        Me.begdate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.begdate.Location = New System.Drawing.Point(9, 53)
        Me.begdate.Name = "begdate"
        Me.begdate.ReadOnly = True
        Me.begdate.Size = New System.Drawing.Size(95, 27)
        Me.begdate.TabIndex = 18
        Me.begdate.Text = "2021-01-01"
        '
        'promono
        '
        Me.promono.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.promono.Location = New System.Drawing.Point(94, 7)
        Me.promono.Name = "promono"
        Me.promono.ReadOnly = True
        Me.promono.Size = New System.Drawing.Size(133, 26)
        Me.promono.TabIndex = 17
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(382, 56)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(74, 21)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "其他獎項"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(233, 56)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(74, 21)
        Me.Label22.TabIndex = 14
        Me.Label22.Text = "贈送代幣"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(382, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 21)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "贈送彩票"
        '
        'CoinQTY
        '
        Me.CoinQTY.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CoinQTY.Location = New System.Drawing.Point(313, 51)
        Me.CoinQTY.Name = "CoinQTY"
        Me.CoinQTY.ReadOnly = True
        Me.CoinQTY.Size = New System.Drawing.Size(63, 26)
        Me.CoinQTY.TabIndex = 12
        Me.CoinQTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GiftQTY
        '
        Me.GiftQTY.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.GiftQTY.Location = New System.Drawing.Point(462, 51)
        Me.GiftQTY.Name = "GiftQTY"
        Me.GiftQTY.ReadOnly = True
        Me.GiftQTY.Size = New System.Drawing.Size(63, 26)
        Me.GiftQTY.TabIndex = 11
        Me.GiftQTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TicketQTY
        '
        Me.TicketQTY.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TicketQTY.Location = New System.Drawing.Point(462, 7)
        Me.TicketQTY.Name = "TicketQTY"
        Me.TicketQTY.ReadOnly = True
        Me.TicketQTY.Size = New System.Drawing.Size(63, 26)
        Me.TicketQTY.TabIndex = 10
        Me.TicketQTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PointQTY
        '
        Me.PointQTY.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.PointQTY.Location = New System.Drawing.Point(313, 7)
        Me.PointQTY.Name = "PointQTY"
        Me.PointQTY.ReadOnly = True
        Me.PointQTY.Size = New System.Drawing.Size(63, 26)
        Me.PointQTY.TabIndex = 9
        Me.PointQTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(233, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 21)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "回饋點數"
        '
        'Level_S
        '
        Me.Level_S.AutoSize = True
        Me.Level_S.Enabled = False
        Me.Level_S.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Level_S.Location = New System.Drawing.Point(544, 69)
        Me.Level_S.Name = "Level_S"
        Me.Level_S.Size = New System.Drawing.Size(106, 25)
        Me.Level_S.TabIndex = 2
        Me.Level_S.Text = "會員等級 S"
        Me.Level_S.UseVisualStyleBackColor = True
        '
        'Level_V
        '
        Me.Level_V.AutoSize = True
        Me.Level_V.Enabled = False
        Me.Level_V.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Level_V.Location = New System.Drawing.Point(544, 38)
        Me.Level_V.Name = "Level_V"
        Me.Level_V.Size = New System.Drawing.Size(108, 25)
        Me.Level_V.TabIndex = 1
        Me.Level_V.Text = "會員等級 V"
        Me.Level_V.UseVisualStyleBackColor = True
        '
        'Level_N
        '
        Me.Level_N.AutoSize = True
        Me.Level_N.Enabled = False
        Me.Level_N.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Level_N.Location = New System.Drawing.Point(544, 7)
        Me.Level_N.Name = "Level_N"
        Me.Level_N.Size = New System.Drawing.Size(110, 25)
        Me.Level_N.TabIndex = 0
        Me.Level_N.Text = "會員等級 N"
        Me.Level_N.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button4)
        Me.Panel2.Location = New System.Drawing.Point(9, 571)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(443, 86)
        Me.Panel2.TabIndex = 109
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(15, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(188, 68)
        Me.Button2.TabIndex = 108
        Me.Button2.Text = "會員卡"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(242, 7)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(188, 68)
        Me.Button4.TabIndex = 106
        Me.Button4.Text = "掃碼"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Red
        Me.Button1.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(475, 575)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(188, 71)
        Me.Button1.TabIndex = 107
        Me.Button1.Text = "取消 "
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Bday)
        Me.Panel1.Controls.Add(Me.promoname)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.FullName)
        Me.Panel1.Location = New System.Drawing.Point(9, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(657, 120)
        Me.Panel1.TabIndex = 105
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(363, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 35)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "會員生日"
        '
        'Bday
        '
        Me.Bday.BackColor = System.Drawing.Color.White
        Me.Bday.Font = New System.Drawing.Font("微軟正黑體", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Bday.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Bday.Location = New System.Drawing.Point(503, 3)
        Me.Bday.Name = "Bday"
        Me.Bday.ReadOnly = True
        Me.Bday.Size = New System.Drawing.Size(147, 39)
        Me.Bday.TabIndex = 106
        Me.Bday.Text = "2021-01-01"
        Me.Bday.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'promoname
        '
        Me.promoname.BackColor = System.Drawing.Color.White
        Me.promoname.Font = New System.Drawing.Font("微軟正黑體", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.promoname.Location = New System.Drawing.Point(1, 48)
        Me.promoname.Name = "promoname"
        Me.promoname.Size = New System.Drawing.Size(643, 64)
        Me.promoname.TabIndex = 103
        Me.promoname.Text = "活動說明"
        Me.promoname.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(9, 10)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(123, 35)
        Me.Label27.TabIndex = 105
        Me.Label27.Text = "會員姓名"
        '
        'FullName
        '
        Me.FullName.BackColor = System.Drawing.Color.White
        Me.FullName.Font = New System.Drawing.Font("微軟正黑體", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.FullName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FullName.Location = New System.Drawing.Point(138, 6)
        Me.FullName.Name = "FullName"
        Me.FullName.ReadOnly = True
        Me.FullName.Size = New System.Drawing.Size(219, 39)
        Me.FullName.TabIndex = 104
        Me.FullName.Text = "王小明"
        Me.FullName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'group1
        '
        Me.group1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.group1.Controls.Add(Me.QRCODE)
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
        Me.group1.Controls.Add(Me.labew)
        Me.group1.Controls.Add(Me.Label12)
        Me.group1.Controls.Add(Me.Label11)
        Me.group1.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.group1.ForeColor = System.Drawing.Color.White
        Me.group1.Location = New System.Drawing.Point(361, 160)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(305, 279)
        Me.group1.TabIndex = 78
        Me.group1.TabStop = False
        Me.group1.Text = "會員資料"
        '
        'QRCODE
        '
        Me.QRCODE.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.QRCODE.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.QRCODE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.QRCODE.Location = New System.Drawing.Point(163, 21)
        Me.QRCODE.Name = "QRCODE"
        Me.QRCODE.Size = New System.Drawing.Size(10, 20)
        Me.QRCODE.TabIndex = 110
        Me.QRCODE.Visible = False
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
        'labew
        '
        Me.labew.AutoSize = True
        Me.labew.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.labew.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labew.Location = New System.Drawing.Point(6, 141)
        Me.labew.Name = "labew"
        Me.labew.Size = New System.Drawing.Size(72, 18)
        Me.labew.TabIndex = 3
        Me.labew.Text = "會員卡號"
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
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Flag)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.newtick)
        Me.GroupBox2.Controls.Add(Me.addtick)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.total)
        Me.GroupBox2.Controls.Add(Me.point)
        Me.GroupBox2.Controls.Add(Me.credit)
        Me.GroupBox2.Controls.Add(Me.kindno)
        Me.GroupBox2.Controls.Add(Me.level)
        Me.GroupBox2.Controls.Add(Me.storeno)
        Me.GroupBox2.Controls.Add(Me.cardno)
        Me.GroupBox2.Controls.Add(Me.ticket)
        Me.GroupBox2.Controls.Add(Me.redate)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(9, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(346, 279)
        Me.GroupBox2.TabIndex = 77
        Me.GroupBox2.TabStop = False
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
        Me.Label21.ForeColor = System.Drawing.Color.White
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
        Me.Label19.ForeColor = System.Drawing.Color.White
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
        Me.Label10.ForeColor = System.Drawing.Color.White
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
        Me.Label9.ForeColor = System.Drawing.Color.White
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
        Me.Label8.ForeColor = System.Drawing.Color.White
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
        Me.Label7.ForeColor = System.Drawing.Color.White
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
        Me.Label6.ForeColor = System.Drawing.Color.White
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
        Me.Label4.ForeColor = System.Drawing.Color.White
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
        Me.Label3.ForeColor = System.Drawing.Color.White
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
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(6, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 18)
        Me.Label16.TabIndex = 35
        Me.Label16.Text = "前次日期"
        '
        'memberpromo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1350, 712)
        Me.Controls.Add(Me.InsrtMSG)
        Me.Controls.Add(Me.PromoX)
        Me.Controls.Add(Me.Msg)
        Me.Name = "memberpromo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "會員來店禮活動"
        Me.PromoX.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
