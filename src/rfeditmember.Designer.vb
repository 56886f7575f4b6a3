Partial Class rfeditmember
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label22 = New System.Windows.Forms.Label
        Me.AccountNO = New System.Windows.Forms.TextBox
        Me.Card_no = New System.Windows.Forms.TextBox
        Me.brano = New System.Windows.Forms.TextBox
        Me.sex = New System.Windows.Forms.TextBox
        Me.memberno = New System.Windows.Forms.TextBox
        Me.mail = New System.Windows.Forms.TextBox
        Me.ltel = New System.Windows.Forms.TextBox
        Me.dd = New System.Windows.Forms.TextBox
        Me.mm = New System.Windows.Forms.TextBox
        Me.sbranch = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.citycode = New System.Windows.Forms.TextBox
        Me.cityname = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.road = New System.Windows.Forms.TextBox
        Me.isudate = New System.Windows.Forms.TextBox
        Me.yy = New System.Windows.Forms.TextBox
        Me.kindclass = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.kindno = New System.Windows.Forms.TextBox
        Me.nickname = New System.Windows.Forms.TextBox
        Me.storeno = New System.Windows.Forms.TextBox
        Me.fullname = New System.Windows.Forms.TextBox
        Me.note = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.credit = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Ban = New System.Windows.Forms.Label
        Me.RadL = New System.Windows.Forms.RadioButton
        Me.RadN = New System.Windows.Forms.RadioButton
        Me.Bancard_no = New System.Windows.Forms.Label
        Me.total = New System.Windows.Forms.TextBox
        Me.point = New System.Windows.Forms.TextBox
        Me.level = New System.Windows.Forms.TextBox
        Me.cardno = New System.Windows.Forms.TextBox
        Me.ticket = New System.Windows.Forms.TextBox
        Me.redate = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.bonus = New System.Windows.Forms.TextBox
        Me.creditsum = New System.Windows.Forms.TextBox
        Me.out = New System.Windows.Forms.CheckBox
        Me.male = New System.Windows.Forms.RadioButton
        Me.Msg = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.none = New System.Windows.Forms.RadioButton
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.id = New System.Windows.Forms.TextBox
        Me.female = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button21 = New System.Windows.Forms.Button
        Me.Label51 = New System.Windows.Forms.Label
        Me.edittime = New System.Windows.Forms.Label
        Me.newData = New System.Windows.Forms.Panel
        Me.Label38 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.eCard_no = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.emember_no = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.ebranch = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.ememberno = New System.Windows.Forms.TextBox
        Me.eisudate = New System.Windows.Forms.TextBox
        Me.ebrano = New System.Windows.Forms.TextBox
        Me.ekindclass = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.labew = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.ebonus = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.etotal = New System.Windows.Forms.TextBox
        Me.epoint = New System.Windows.Forms.TextBox
        Me.ecredit = New System.Windows.Forms.TextBox
        Me.ekindno = New System.Windows.Forms.TextBox
        Me.elevel = New System.Windows.Forms.TextBox
        Me.estoreno = New System.Windows.Forms.TextBox
        Me.ecardno = New System.Windows.Forms.TextBox
        Me.eticket = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.group1 = New System.Windows.Forms.GroupBox
        Me.ch_date = New System.Windows.Forms.TextBox
        Me.Button20 = New System.Windows.Forms.Button
        Me.vstoreno = New System.Windows.Forms.Label
        Me.vcardno = New System.Windows.Forms.Label
        Me.lastbrano = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.ReIssue = New System.Windows.Forms.TextBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label50 = New System.Windows.Forms.Label
        Me.qtypromo = New System.Windows.Forms.TextBox
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button24 = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Grid2 = New System.Windows.Forms.DataGridView
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Button17 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button13 = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Bticket = New System.Windows.Forms.Label
        Me.Bmemberno = New System.Windows.Forms.Label
        Me.Bcardno = New System.Windows.Forms.Label
        Me.Grid3 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Button22 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.newData.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.group1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.Grid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(16, 192)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 18)
        Me.Label22.TabIndex = 55
        Me.Label22.Text = "會員帳號"
        '
        'AccountNO
        '
        Me.AccountNO.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.AccountNO.Location = New System.Drawing.Point(106, 189)
        Me.AccountNO.Name = "AccountNO"
        Me.AccountNO.Size = New System.Drawing.Size(176, 26)
        Me.AccountNO.TabIndex = 54
        Me.AccountNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Card_no
        '
        Me.Card_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Card_no.Location = New System.Drawing.Point(170, 91)
        Me.Card_no.Name = "Card_no"
        Me.Card_no.ReadOnly = True
        Me.Card_no.Size = New System.Drawing.Size(112, 26)
        Me.Card_no.TabIndex = 12
        Me.Card_no.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'brano
        '
        Me.brano.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.brano.Location = New System.Drawing.Point(106, 89)
        Me.brano.Name = "brano"
        Me.brano.ReadOnly = True
        Me.brano.Size = New System.Drawing.Size(58, 26)
        Me.brano.TabIndex = 7
        '
        'sex
        '
        Me.sex.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.sex.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.sex.Location = New System.Drawing.Point(132, 92)
        Me.sex.Name = "sex"
        Me.sex.ReadOnly = True
        Me.sex.Size = New System.Drawing.Size(38, 27)
        Me.sex.TabIndex = 67
        Me.sex.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'memberno
        '
        Me.memberno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.memberno.Location = New System.Drawing.Point(106, 122)
        Me.memberno.Name = "memberno"
        Me.memberno.Size = New System.Drawing.Size(121, 26)
        Me.memberno.TabIndex = 9
        '
        'mail
        '
        Me.mail.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.mail.Location = New System.Drawing.Point(140, 409)
        Me.mail.Name = "mail"
        Me.mail.Size = New System.Drawing.Size(298, 27)
        Me.mail.TabIndex = 73
        '
        'ltel
        '
        Me.ltel.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ltel.Location = New System.Drawing.Point(132, 246)
        Me.ltel.Name = "ltel"
        Me.ltel.Size = New System.Drawing.Size(216, 27)
        Me.ltel.TabIndex = 72
        '
        'dd
        '
        Me.dd.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.dd.Location = New System.Drawing.Point(302, 201)
        Me.dd.MaxLength = 2
        Me.dd.Name = "dd"
        Me.dd.Size = New System.Drawing.Size(46, 27)
        Me.dd.TabIndex = 71
        '
        'mm
        '
        Me.mm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.mm.Location = New System.Drawing.Point(238, 201)
        Me.mm.MaxLength = 2
        Me.mm.Name = "mm"
        Me.mm.Size = New System.Drawing.Size(40, 27)
        Me.mm.TabIndex = 70
        '
        'sbranch
        '
        Me.sbranch.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.sbranch.Location = New System.Drawing.Point(106, 157)
        Me.sbranch.Name = "sbranch"
        Me.sbranch.ReadOnly = True
        Me.sbranch.Size = New System.Drawing.Size(176, 26)
        Me.sbranch.TabIndex = 10
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label29.Location = New System.Drawing.Point(283, 203)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(13, 16)
        Me.Label29.TabIndex = 78
        Me.Label29.Text = "/"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(214, 204)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(13, 16)
        Me.Label24.TabIndex = 77
        Me.Label24.Text = "/"
        '
        'citycode
        '
        Me.citycode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.citycode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.citycode.Location = New System.Drawing.Point(140, 309)
        Me.citycode.MaxLength = 10
        Me.citycode.Name = "citycode"
        Me.citycode.ReadOnly = True
        Me.citycode.Size = New System.Drawing.Size(68, 27)
        Me.citycode.TabIndex = 76
        '
        'cityname
        '
        Me.cityname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cityname.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cityname.Location = New System.Drawing.Point(140, 343)
        Me.cityname.Name = "cityname"
        Me.cityname.ReadOnly = True
        Me.cityname.Size = New System.Drawing.Size(225, 27)
        Me.cityname.TabIndex = 75
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(15, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 18)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "發卡店名"
        '
        'road
        '
        Me.road.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.road.Location = New System.Drawing.Point(140, 376)
        Me.road.Name = "road"
        Me.road.Size = New System.Drawing.Size(298, 27)
        Me.road.TabIndex = 74
        '
        'isudate
        '
        Me.isudate.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isudate.Location = New System.Drawing.Point(565, 14)
        Me.isudate.Name = "isudate"
        Me.isudate.ReadOnly = True
        Me.isudate.Size = New System.Drawing.Size(101, 25)
        Me.isudate.TabIndex = 8
        Me.isudate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'yy
        '
        Me.yy.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.yy.Location = New System.Drawing.Point(132, 201)
        Me.yy.MaxLength = 4
        Me.yy.Name = "yy"
        Me.yy.Size = New System.Drawing.Size(76, 27)
        Me.yy.TabIndex = 69
        '
        'kindclass
        '
        Me.kindclass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.kindclass.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.kindclass.Location = New System.Drawing.Point(106, 28)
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
        Me.Label14.Location = New System.Drawing.Point(15, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 18)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "分店代碼"
        '
        'kindno
        '
        Me.kindno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.kindno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.kindno.Location = New System.Drawing.Point(262, 16)
        Me.kindno.Name = "kindno"
        Me.kindno.ReadOnly = True
        Me.kindno.Size = New System.Drawing.Size(48, 26)
        Me.kindno.TabIndex = 50
        Me.kindno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nickname
        '
        Me.nickname.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.nickname.Location = New System.Drawing.Point(132, 56)
        Me.nickname.Name = "nickname"
        Me.nickname.Size = New System.Drawing.Size(164, 27)
        Me.nickname.TabIndex = 66
        '
        'storeno
        '
        Me.storeno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.storeno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.storeno.Location = New System.Drawing.Point(94, 50)
        Me.storeno.Name = "storeno"
        Me.storeno.ReadOnly = True
        Me.storeno.Size = New System.Drawing.Size(119, 26)
        Me.storeno.TabIndex = 48
        '
        'fullname
        '
        Me.fullname.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.fullname.Location = New System.Drawing.Point(132, 20)
        Me.fullname.Name = "fullname"
        Me.fullname.Size = New System.Drawing.Size(216, 27)
        Me.fullname.TabIndex = 65
        '
        'note
        '
        Me.note.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.note.Location = New System.Drawing.Point(140, 442)
        Me.note.MaxLength = 255
        Me.note.Multiline = True
        Me.note.Name = "note"
        Me.note.Size = New System.Drawing.Size(298, 146)
        Me.note.TabIndex = 64
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(38, 473)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(76, 16)
        Me.Label28.TabIndex = 62
        Me.Label28.Text = "備註說明"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(715, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 52)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "查詢"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(38, 412)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 16)
        Me.Label27.TabIndex = 61
        Me.Label27.Text = "E-MAIL信箱"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label26.Location = New System.Drawing.Point(38, 387)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(76, 16)
        Me.Label26.TabIndex = 60
        Me.Label26.Text = "街道地址"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(38, 354)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(76, 16)
        Me.Label25.TabIndex = 59
        Me.Label25.Text = "城市地區"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(38, 317)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 16)
        Me.Label23.TabIndex = 57
        Me.Label23.Text = "郵遞區號"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(38, 249)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 16)
        Me.Label21.TabIndex = 55
        Me.Label21.Text = "連絡電話"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(34, 204)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 16)
        Me.Label20.TabIndex = 54
        Me.Label20.Text = "出生日期"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Red
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(34, 134)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 16)
        Me.Label19.TabIndex = 53
        Me.Label19.Text = "身份證號"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(34, 100)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 16)
        Me.Label18.TabIndex = 52
        Me.Label18.Text = "性      別"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(34, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(76, 16)
        Me.Label17.TabIndex = 51
        Me.Label17.Text = "姓名暱稱"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(34, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(76, 16)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "姓名全名"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(813, 533)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(92, 52)
        Me.Button3.TabIndex = 49
        Me.Button3.Text = "取消"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(3, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 52)
        Me.Button2.TabIndex = 48
        Me.Button2.Text = "修改存檔"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Label48)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.credit)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.total)
        Me.GroupBox1.Controls.Add(Me.point)
        Me.GroupBox1.Controls.Add(Me.kindno)
        Me.GroupBox1.Controls.Add(Me.level)
        Me.GroupBox1.Controls.Add(Me.storeno)
        Me.GroupBox1.Controls.Add(Me.cardno)
        Me.GroupBox1.Controls.Add(Me.ticket)
        Me.GroupBox1.Controls.Add(Me.redate)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.bonus)
        Me.GroupBox1.Controls.Add(Me.creditsum)
        Me.GroupBox1.Location = New System.Drawing.Point(475, 267)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(377, 263)
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.White
        Me.Label48.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label48.Location = New System.Drawing.Point(249, 103)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(111, 19)
        Me.Label48.TabIndex = 60
        Me.Label48.Text = "遊戲點數合計"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label41.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label41.Location = New System.Drawing.Point(19, 158)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 18)
        Me.Label41.TabIndex = 58
        Me.Label41.Text = "贈送點數"
        '
        'credit
        '
        Me.credit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.credit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.credit.Location = New System.Drawing.Point(93, 120)
        Me.credit.Name = "credit"
        Me.credit.ReadOnly = True
        Me.credit.Size = New System.Drawing.Size(119, 26)
        Me.credit.TabIndex = 56
        Me.credit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Ban)
        Me.GroupBox4.Controls.Add(Me.RadL)
        Me.GroupBox4.Controls.Add(Me.RadN)
        Me.GroupBox4.Controls.Add(Me.Bancard_no)
        Me.GroupBox4.Location = New System.Drawing.Point(250, 155)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(113, 99)
        Me.GroupBox4.TabIndex = 55
        Me.GroupBox4.TabStop = False
        '
        'Ban
        '
        Me.Ban.AutoSize = True
        Me.Ban.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ban.ForeColor = System.Drawing.Color.White
        Me.Ban.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Ban.Location = New System.Drawing.Point(83, 20)
        Me.Ban.Name = "Ban"
        Me.Ban.Size = New System.Drawing.Size(22, 29)
        Me.Ban.TabIndex = 61
        Me.Ban.Text = "*"
        '
        'RadL
        '
        Me.RadL.Enabled = False
        Me.RadL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadL.Location = New System.Drawing.Point(12, 49)
        Me.RadL.Name = "RadL"
        Me.RadL.Size = New System.Drawing.Size(87, 22)
        Me.RadL.TabIndex = 1
        Me.RadL.Text = "已鎖卡"
        Me.RadL.UseVisualStyleBackColor = True
        '
        'RadN
        '
        Me.RadN.Checked = True
        Me.RadN.Enabled = False
        Me.RadN.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadN.Location = New System.Drawing.Point(13, 17)
        Me.RadN.Name = "RadN"
        Me.RadN.Size = New System.Drawing.Size(77, 27)
        Me.RadN.TabIndex = 0
        Me.RadN.TabStop = True
        Me.RadN.Text = "正常"
        Me.RadN.UseVisualStyleBackColor = True
        '
        'Bancard_no
        '
        Me.Bancard_no.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Bancard_no.ForeColor = System.Drawing.Color.White
        Me.Bancard_no.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Bancard_no.Location = New System.Drawing.Point(7, 74)
        Me.Bancard_no.Name = "Bancard_no"
        Me.Bancard_no.Size = New System.Drawing.Size(99, 17)
        Me.Bancard_no.TabIndex = 98
        Me.Bancard_no.Text = "卡片位置"
        Me.Bancard_no.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'total
        '
        Me.total.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.total.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.total.ForeColor = System.Drawing.Color.White
        Me.total.Location = New System.Drawing.Point(238, 74)
        Me.total.Name = "total"
        Me.total.ReadOnly = True
        Me.total.Size = New System.Drawing.Size(118, 26)
        Me.total.TabIndex = 53
        Me.total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'point
        '
        Me.point.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.point.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.point.Location = New System.Drawing.Point(91, 228)
        Me.point.Name = "point"
        Me.point.ReadOnly = True
        Me.point.Size = New System.Drawing.Size(121, 26)
        Me.point.TabIndex = 52
        Me.point.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'level
        '
        Me.level.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.level.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.level.Location = New System.Drawing.Point(315, 16)
        Me.level.Name = "level"
        Me.level.ReadOnly = True
        Me.level.Size = New System.Drawing.Size(42, 26)
        Me.level.TabIndex = 49
        Me.level.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cardno
        '
        Me.cardno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cardno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cardno.Location = New System.Drawing.Point(93, 86)
        Me.cardno.Name = "cardno"
        Me.cardno.ReadOnly = True
        Me.cardno.Size = New System.Drawing.Size(119, 26)
        Me.cardno.TabIndex = 47
        '
        'ticket
        '
        Me.ticket.BackColor = System.Drawing.Color.Blue
        Me.ticket.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ticket.ForeColor = System.Drawing.Color.White
        Me.ticket.Location = New System.Drawing.Point(91, 193)
        Me.ticket.Name = "ticket"
        Me.ticket.ReadOnly = True
        Me.ticket.Size = New System.Drawing.Size(119, 26)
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(219, 16)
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
        Me.Label8.Location = New System.Drawing.Point(19, 228)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 18)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "回饋點數"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(19, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 18)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "遊戲點數"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(259, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "累計金額"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(13, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "剩餘彩票"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(16, 58)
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
        Me.Label3.Location = New System.Drawing.Point(16, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 18)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "卡片內碼"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(16, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 18)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "異動日期"
        '
        'bonus
        '
        Me.bonus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.bonus.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.bonus.Location = New System.Drawing.Point(93, 155)
        Me.bonus.Name = "bonus"
        Me.bonus.ReadOnly = True
        Me.bonus.Size = New System.Drawing.Size(116, 26)
        Me.bonus.TabIndex = 57
        Me.bonus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'creditsum
        '
        Me.creditsum.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.creditsum.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.creditsum.ForeColor = System.Drawing.Color.White
        Me.creditsum.Location = New System.Drawing.Point(240, 124)
        Me.creditsum.Name = "creditsum"
        Me.creditsum.ReadOnly = True
        Me.creditsum.Size = New System.Drawing.Size(120, 26)
        Me.creditsum.TabIndex = 59
        Me.creditsum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'out
        '
        Me.out.AutoSize = True
        Me.out.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.out.Location = New System.Drawing.Point(307, 168)
        Me.out.Name = "out"
        Me.out.Size = New System.Drawing.Size(61, 20)
        Me.out.TabIndex = 79
        Me.out.Text = "外籍"
        Me.out.UseVisualStyleBackColor = True
        '
        'male
        '
        Me.male.AutoSize = True
        Me.male.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.male.Location = New System.Drawing.Point(184, 99)
        Me.male.Name = "male"
        Me.male.Size = New System.Drawing.Size(43, 20)
        Me.male.TabIndex = 80
        Me.male.Text = "男"
        Me.male.UseVisualStyleBackColor = True
        '
        'Msg
        '
        Me.Msg.BackColor = System.Drawing.Color.Navy
        Me.Msg.Font = New System.Drawing.Font("Arial", 20.25!)
        Me.Msg.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Msg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Msg.Location = New System.Drawing.Point(19, 20)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(684, 40)
        Me.Msg.TabIndex = 36
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(354, 204)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 16)
        Me.Label15.TabIndex = 82
        Me.Label15.Text = "yyyy/mm/dd"
        '
        'none
        '
        Me.none.AutoSize = True
        Me.none.Checked = True
        Me.none.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.none.Location = New System.Drawing.Point(302, 96)
        Me.none.Name = "none"
        Me.none.Size = New System.Drawing.Size(61, 20)
        Me.none.TabIndex = 89
        Me.none.TabStop = True
        Me.none.Text = "none"
        Me.none.UseVisualStyleBackColor = True
        Me.none.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CheckBox2.ForeColor = System.Drawing.Color.Black
        Me.CheckBox2.Location = New System.Drawing.Point(269, 281)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(78, 20)
        Me.CheckBox2.TabIndex = 88
        Me.CheckBox2.Text = "核卡禮"
        Me.CheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(13, 125)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 18)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "會員卡號"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(15, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 23)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "卡別"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(15, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 18)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "換卡日期"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Red
        Me.CheckBox1.Location = New System.Drawing.Point(132, 283)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox1.TabIndex = 87
        Me.CheckBox1.Text = "同意收簡訊"
        Me.CheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(319, 309)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(119, 24)
        Me.ComboBox2.TabIndex = 86
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(214, 309)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(97, 24)
        Me.ComboBox1.TabIndex = 85
        '
        'id
        '
        Me.id.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.id.Location = New System.Drawing.Point(132, 131)
        Me.id.Name = "id"
        Me.id.Size = New System.Drawing.Size(216, 27)
        Me.id.TabIndex = 68
        '
        'female
        '
        Me.female.AutoSize = True
        Me.female.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.female.Location = New System.Drawing.Point(238, 96)
        Me.female.Name = "female"
        Me.female.Size = New System.Drawing.Size(43, 20)
        Me.female.TabIndex = 81
        Me.female.Text = "女"
        Me.female.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Button21)
        Me.GroupBox3.Controls.Add(Me.Label51)
        Me.GroupBox3.Controls.Add(Me.edittime)
        Me.GroupBox3.Controls.Add(Me.newData)
        Me.GroupBox3.Controls.Add(Me.Button16)
        Me.GroupBox3.Controls.Add(Me.Button15)
        Me.GroupBox3.Controls.Add(Me.Button14)
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Button10)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.none)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.isudate)
        Me.GroupBox3.Controls.Add(Me.ComboBox2)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.group1)
        Me.GroupBox3.Controls.Add(Me.id)
        Me.GroupBox3.Controls.Add(Me.female)
        Me.GroupBox3.Controls.Add(Me.male)
        Me.GroupBox3.Controls.Add(Me.sex)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.citycode)
        Me.GroupBox3.Controls.Add(Me.cityname)
        Me.GroupBox3.Controls.Add(Me.road)
        Me.GroupBox3.Controls.Add(Me.mail)
        Me.GroupBox3.Controls.Add(Me.ltel)
        Me.GroupBox3.Controls.Add(Me.dd)
        Me.GroupBox3.Controls.Add(Me.mm)
        Me.GroupBox3.Controls.Add(Me.yy)
        Me.GroupBox3.Controls.Add(Me.nickname)
        Me.GroupBox3.Controls.Add(Me.fullname)
        Me.GroupBox3.Controls.Add(Me.note)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.out)
        Me.GroupBox3.Controls.Add(Me.Label50)
        Me.GroupBox3.Controls.Add(Me.qtypromo)
        Me.GroupBox3.Controls.Add(Me.Button18)
        Me.GroupBox3.Controls.Add(Me.Button19)
        Me.GroupBox3.Controls.Add(Me.Button24)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(924, 594)
        Me.GroupBox3.TabIndex = 53
        Me.GroupBox3.TabStop = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.Blue
        Me.Button21.Enabled = False
        Me.Button21.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button21.ForeColor = System.Drawing.Color.White
        Me.Button21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button21.Location = New System.Drawing.Point(856, 218)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(56, 79)
        Me.Button21.TabIndex = 110
        Me.Button21.Text = "重匯IC卡票數"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label51.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label51.Location = New System.Drawing.Point(472, 15)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(72, 18)
        Me.Label51.TabIndex = 109
        Me.Label51.Text = "建檔日期"
        '
        'edittime
        '
        Me.edittime.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.edittime.ForeColor = System.Drawing.Color.White
        Me.edittime.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.edittime.Location = New System.Drawing.Point(22, 568)
        Me.edittime.Name = "edittime"
        Me.edittime.Size = New System.Drawing.Size(99, 17)
        Me.edittime.TabIndex = 105
        Me.edittime.Text = "卡片位置"
        Me.edittime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'newData
        '
        Me.newData.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.newData.Controls.Add(Me.Label38)
        Me.newData.Controls.Add(Me.GroupBox7)
        Me.newData.Controls.Add(Me.GroupBox6)
        Me.newData.Location = New System.Drawing.Point(31, 93)
        Me.newData.Name = "newData"
        Me.newData.Size = New System.Drawing.Size(826, 439)
        Me.newData.TabIndex = 97
        Me.newData.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Arial", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.White
        Me.Label38.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label38.Location = New System.Drawing.Point(211, 340)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(414, 72)
        Me.Label38.TabIndex = 80
        Me.Label38.Text = "請放上會員卡"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Blue
        Me.GroupBox7.Controls.Add(Me.eCard_no)
        Me.GroupBox7.Controls.Add(Me.Label42)
        Me.GroupBox7.Controls.Add(Me.emember_no)
        Me.GroupBox7.Controls.Add(Me.Label43)
        Me.GroupBox7.Controls.Add(Me.ebranch)
        Me.GroupBox7.Controls.Add(Me.Label44)
        Me.GroupBox7.Controls.Add(Me.ememberno)
        Me.GroupBox7.Controls.Add(Me.eisudate)
        Me.GroupBox7.Controls.Add(Me.ebrano)
        Me.GroupBox7.Controls.Add(Me.ekindclass)
        Me.GroupBox7.Controls.Add(Me.Label45)
        Me.GroupBox7.Controls.Add(Me.labew)
        Me.GroupBox7.Controls.Add(Me.Label46)
        Me.GroupBox7.Controls.Add(Me.Label47)
        Me.GroupBox7.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.White
        Me.GroupBox7.Location = New System.Drawing.Point(454, 42)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(305, 279)
        Me.GroupBox7.TabIndex = 79
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "會員卡號"
        '
        'eCard_no
        '
        Me.eCard_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.eCard_no.Location = New System.Drawing.Point(93, 241)
        Me.eCard_no.Name = "eCard_no"
        Me.eCard_no.ReadOnly = True
        Me.eCard_no.Size = New System.Drawing.Size(143, 26)
        Me.eCard_no.TabIndex = 18
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label42.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label42.Location = New System.Drawing.Point(12, 241)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 18)
        Me.Label42.TabIndex = 19
        Me.Label42.Text = "序號"
        '
        'emember_no
        '
        Me.emember_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.emember_no.Location = New System.Drawing.Point(93, 209)
        Me.emember_no.Name = "emember_no"
        Me.emember_no.ReadOnly = True
        Me.emember_no.Size = New System.Drawing.Size(176, 26)
        Me.emember_no.TabIndex = 16
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label43.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label43.Location = New System.Drawing.Point(6, 209)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 18)
        Me.Label43.TabIndex = 17
        Me.Label43.Text = "會員帳號"
        '
        'ebranch
        '
        Me.ebranch.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ebranch.Location = New System.Drawing.Point(93, 174)
        Me.ebranch.Name = "ebranch"
        Me.ebranch.ReadOnly = True
        Me.ebranch.Size = New System.Drawing.Size(176, 26)
        Me.ebranch.TabIndex = 10
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label44.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label44.Location = New System.Drawing.Point(6, 174)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 18)
        Me.Label44.TabIndex = 11
        Me.Label44.Text = "發卡店名"
        '
        'ememberno
        '
        Me.ememberno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ememberno.Location = New System.Drawing.Point(93, 133)
        Me.ememberno.Name = "ememberno"
        Me.ememberno.ReadOnly = True
        Me.ememberno.Size = New System.Drawing.Size(121, 26)
        Me.ememberno.TabIndex = 9
        '
        'eisudate
        '
        Me.eisudate.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.eisudate.Location = New System.Drawing.Point(93, 62)
        Me.eisudate.Name = "eisudate"
        Me.eisudate.ReadOnly = True
        Me.eisudate.Size = New System.Drawing.Size(121, 26)
        Me.eisudate.TabIndex = 8
        '
        'ebrano
        '
        Me.ebrano.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ebrano.Location = New System.Drawing.Point(93, 99)
        Me.ebrano.Name = "ebrano"
        Me.ebrano.ReadOnly = True
        Me.ebrano.Size = New System.Drawing.Size(58, 26)
        Me.ebrano.TabIndex = 7
        '
        'ekindclass
        '
        Me.ekindclass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ekindclass.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ekindclass.Location = New System.Drawing.Point(93, 26)
        Me.ekindclass.Name = "ekindclass"
        Me.ekindclass.ReadOnly = True
        Me.ekindclass.Size = New System.Drawing.Size(58, 26)
        Me.ekindclass.TabIndex = 5
        Me.ekindclass.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label45.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label45.Location = New System.Drawing.Point(6, 102)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(72, 18)
        Me.Label45.TabIndex = 4
        Me.Label45.Text = "分店代碼"
        '
        'labew
        '
        Me.labew.AutoSize = True
        Me.labew.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.labew.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labew.Location = New System.Drawing.Point(12, 135)
        Me.labew.Name = "labew"
        Me.labew.Size = New System.Drawing.Size(72, 18)
        Me.labew.TabIndex = 3
        Me.labew.Text = "會員卡號"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label46.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label46.Location = New System.Drawing.Point(6, 28)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(40, 18)
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "卡別"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label47.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label47.Location = New System.Drawing.Point(6, 65)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(72, 18)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "發卡日期"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Blue
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.ebonus)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.etotal)
        Me.GroupBox6.Controls.Add(Me.epoint)
        Me.GroupBox6.Controls.Add(Me.ecredit)
        Me.GroupBox6.Controls.Add(Me.ekindno)
        Me.GroupBox6.Controls.Add(Me.elevel)
        Me.GroupBox6.Controls.Add(Me.estoreno)
        Me.GroupBox6.Controls.Add(Me.ecardno)
        Me.GroupBox6.Controls.Add(Me.eticket)
        Me.GroupBox6.Controls.Add(Me.Label33)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Controls.Add(Me.Label35)
        Me.GroupBox6.Controls.Add(Me.Label36)
        Me.GroupBox6.Controls.Add(Me.Label37)
        Me.GroupBox6.Controls.Add(Me.Label39)
        Me.GroupBox6.Controls.Add(Me.Label40)
        Me.GroupBox6.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.White
        Me.GroupBox6.Location = New System.Drawing.Point(53, 42)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(346, 279)
        Me.GroupBox6.TabIndex = 78
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "帳號內容"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label31.Location = New System.Drawing.Point(6, 103)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 18)
        Me.Label31.TabIndex = 57
        Me.Label31.Text = "原彩票數"
        '
        'ebonus
        '
        Me.ebonus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ebonus.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ebonus.Location = New System.Drawing.Point(94, 169)
        Me.ebonus.Name = "ebonus"
        Me.ebonus.ReadOnly = True
        Me.ebonus.Size = New System.Drawing.Size(118, 26)
        Me.ebonus.TabIndex = 55
        Me.ebonus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label32.ForeColor = System.Drawing.Color.White
        Me.Label32.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label32.Location = New System.Drawing.Point(10, 171)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 18)
        Me.Label32.TabIndex = 54
        Me.Label32.Text = "贈送點數"
        '
        'etotal
        '
        Me.etotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.etotal.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.etotal.Location = New System.Drawing.Point(95, 238)
        Me.etotal.Name = "etotal"
        Me.etotal.ReadOnly = True
        Me.etotal.Size = New System.Drawing.Size(119, 26)
        Me.etotal.TabIndex = 53
        Me.etotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'epoint
        '
        Me.epoint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.epoint.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.epoint.Location = New System.Drawing.Point(95, 203)
        Me.epoint.Name = "epoint"
        Me.epoint.ReadOnly = True
        Me.epoint.Size = New System.Drawing.Size(119, 26)
        Me.epoint.TabIndex = 52
        Me.epoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ecredit
        '
        Me.ecredit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ecredit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ecredit.Location = New System.Drawing.Point(94, 133)
        Me.ecredit.Name = "ecredit"
        Me.ecredit.ReadOnly = True
        Me.ecredit.Size = New System.Drawing.Size(119, 26)
        Me.ecredit.TabIndex = 51
        Me.ecredit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ekindno
        '
        Me.ekindno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ekindno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ekindno.Location = New System.Drawing.Point(268, 28)
        Me.ekindno.Name = "ekindno"
        Me.ekindno.ReadOnly = True
        Me.ekindno.Size = New System.Drawing.Size(62, 26)
        Me.ekindno.TabIndex = 50
        Me.ekindno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'elevel
        '
        Me.elevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.elevel.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.elevel.Location = New System.Drawing.Point(282, 67)
        Me.elevel.Name = "elevel"
        Me.elevel.ReadOnly = True
        Me.elevel.Size = New System.Drawing.Size(27, 26)
        Me.elevel.TabIndex = 49
        Me.elevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'estoreno
        '
        Me.estoreno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.estoreno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.estoreno.Location = New System.Drawing.Point(94, 31)
        Me.estoreno.Name = "estoreno"
        Me.estoreno.ReadOnly = True
        Me.estoreno.Size = New System.Drawing.Size(119, 26)
        Me.estoreno.TabIndex = 48
        '
        'ecardno
        '
        Me.ecardno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ecardno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ecardno.Location = New System.Drawing.Point(94, 67)
        Me.ecardno.Name = "ecardno"
        Me.ecardno.ReadOnly = True
        Me.ecardno.Size = New System.Drawing.Size(119, 26)
        Me.ecardno.TabIndex = 47
        '
        'eticket
        '
        Me.eticket.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.eticket.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.eticket.Location = New System.Drawing.Point(94, 101)
        Me.eticket.Name = "eticket"
        Me.eticket.ReadOnly = True
        Me.eticket.Size = New System.Drawing.Size(119, 26)
        Me.eticket.TabIndex = 46
        Me.eticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label33.ForeColor = System.Drawing.Color.White
        Me.Label33.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label33.Location = New System.Drawing.Point(222, 73)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(40, 18)
        Me.Label33.TabIndex = 43
        Me.Label33.Text = "等級"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label34.Location = New System.Drawing.Point(222, 32)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(40, 18)
        Me.Label34.TabIndex = 42
        Me.Label34.Text = "卡別"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label35.Location = New System.Drawing.Point(6, 209)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(72, 18)
        Me.Label35.TabIndex = 41
        Me.Label35.Text = "回饋點數"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label36.ForeColor = System.Drawing.Color.White
        Me.Label36.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label36.Location = New System.Drawing.Point(10, 136)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(72, 18)
        Me.Label36.TabIndex = 40
        Me.Label36.Text = "遊戲點數"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label37.ForeColor = System.Drawing.Color.White
        Me.Label37.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label37.Location = New System.Drawing.Point(6, 244)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(72, 18)
        Me.Label37.TabIndex = 39
        Me.Label37.Text = "累計金額"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label39.ForeColor = System.Drawing.Color.White
        Me.Label39.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label39.Location = New System.Drawing.Point(6, 31)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(72, 18)
        Me.Label39.TabIndex = 37
        Me.Label39.Text = "分店序碼"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label40.ForeColor = System.Drawing.Color.White
        Me.Label40.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label40.Location = New System.Drawing.Point(6, 70)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(72, 18)
        Me.Label40.TabIndex = 36
        Me.Label40.Text = "卡片內碼"
        '
        'Button16
        '
        Me.Button16.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button16.Location = New System.Drawing.Point(25, 496)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(92, 52)
        Me.Button16.TabIndex = 104
        Me.Button16.Text = "活動紀錄"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button15.Location = New System.Drawing.Point(960, 426)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(85, 52)
        Me.Button15.TabIndex = 101
        Me.Button15.Text = "跨店轉移"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button14.Location = New System.Drawing.Point(960, 365)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(85, 52)
        Me.Button14.TabIndex = 100
        Me.Button14.Text = "跨店轉移"
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button12)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(444, 533)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 55)
        Me.Panel1.TabIndex = 99
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Blue
        Me.Button12.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button12.Location = New System.Drawing.Point(272, 0)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(87, 52)
        Me.Button12.TabIndex = 99
        Me.Button12.Text = "跨店轉移"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button8.Location = New System.Drawing.Point(183, 0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(87, 52)
        Me.Button8.TabIndex = 94
        Me.Button8.Text = "換發新卡"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button11.Location = New System.Drawing.Point(94, 3)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(87, 52)
        Me.Button11.TabIndex = 98
        Me.Button11.Text = "帳戶回存"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Grid1)
        Me.GroupBox5.Location = New System.Drawing.Point(19, 328)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(893, 199)
        Me.GroupBox5.TabIndex = 93
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Visible = False
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(12, 19)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(866, 166)
        Me.Grid1.TabIndex = 3
        '
        'Column1
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "會員卡號"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 130
        '
        'Column2
        '
        Me.Column2.HeaderText = "姓名"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 150
        '
        'Column3
        '
        Me.Column3.HeaderText = "身份證號碼"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 150
        '
        'Column4
        '
        Me.Column4.HeaderText = "電話"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 150
        '
        'Column5
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column5.HeaderText = "發卡日期"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 130
        '
        'Column6
        '
        Me.Column6.HeaderText = "已換卡"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 130
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(674, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(240, 18)
        Me.Label10.TabIndex = 94
        Me.Label10.Text = "會員卡號僅需輸入前三碼及序號"
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Blue
        Me.Button10.ForeColor = System.Drawing.Color.White
        Me.Button10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button10.Location = New System.Drawing.Point(374, 87)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(95, 32)
        Me.Button10.TabIndex = 96
        Me.Button10.Text = "解卡"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Red
        Me.Button9.ForeColor = System.Drawing.Color.White
        Me.Button9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button9.Location = New System.Drawing.Point(374, 51)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(95, 32)
        Me.Button9.TabIndex = 95
        Me.Button9.Text = "鎖卡"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button6.Location = New System.Drawing.Point(349, 130)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(57, 27)
        Me.Button6.TabIndex = 92
        Me.Button6.Text = "搜尋"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(358, 244)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(57, 27)
        Me.Button4.TabIndex = 91
        Me.Button4.Text = "搜尋"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button5.Location = New System.Drawing.Point(358, 20)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(57, 27)
        Me.Button5.TabIndex = 90
        Me.Button5.Text = "搜尋"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'group1
        '
        Me.group1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.group1.Controls.Add(Me.ch_date)
        Me.group1.Controls.Add(Me.Button20)
        Me.group1.Controls.Add(Me.vstoreno)
        Me.group1.Controls.Add(Me.vcardno)
        Me.group1.Controls.Add(Me.lastbrano)
        Me.group1.Controls.Add(Me.Label49)
        Me.group1.Controls.Add(Me.Label30)
        Me.group1.Controls.Add(Me.ReIssue)
        Me.group1.Controls.Add(Me.Button7)
        Me.group1.Controls.Add(Me.Label22)
        Me.group1.Controls.Add(Me.AccountNO)
        Me.group1.Controls.Add(Me.Card_no)
        Me.group1.Controls.Add(Me.brano)
        Me.group1.Controls.Add(Me.memberno)
        Me.group1.Controls.Add(Me.sbranch)
        Me.group1.Controls.Add(Me.Label1)
        Me.group1.Controls.Add(Me.kindclass)
        Me.group1.Controls.Add(Me.Label14)
        Me.group1.Controls.Add(Me.Label13)
        Me.group1.Controls.Add(Me.Label12)
        Me.group1.Controls.Add(Me.Label11)
        Me.group1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.group1.Location = New System.Drawing.Point(475, 39)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(377, 228)
        Me.group1.TabIndex = 46
        Me.group1.TabStop = False
        '
        'ch_date
        '
        Me.ch_date.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ch_date.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ch_date.Location = New System.Drawing.Point(106, 57)
        Me.ch_date.Name = "ch_date"
        Me.ch_date.ReadOnly = True
        Me.ch_date.Size = New System.Drawing.Size(112, 26)
        Me.ch_date.TabIndex = 110
        Me.ch_date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button20
        '
        Me.Button20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button20.Location = New System.Drawing.Point(288, 189)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(57, 27)
        Me.Button20.TabIndex = 98
        Me.Button20.Text = "搜尋"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'vstoreno
        '
        Me.vstoreno.AutoSize = True
        Me.vstoreno.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold)
        Me.vstoreno.ForeColor = System.Drawing.Color.White
        Me.vstoreno.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.vstoreno.Location = New System.Drawing.Point(291, 127)
        Me.vstoreno.Name = "vstoreno"
        Me.vstoreno.Size = New System.Drawing.Size(74, 23)
        Me.vstoreno.TabIndex = 97
        Me.vstoreno.Text = "卡片位置"
        '
        'vcardno
        '
        Me.vcardno.AutoSize = True
        Me.vcardno.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold)
        Me.vcardno.ForeColor = System.Drawing.Color.White
        Me.vcardno.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.vcardno.Location = New System.Drawing.Point(290, 160)
        Me.vcardno.Name = "vcardno"
        Me.vcardno.Size = New System.Drawing.Size(74, 23)
        Me.vcardno.TabIndex = 96
        Me.vcardno.Text = "卡片位置"
        '
        'lastbrano
        '
        Me.lastbrano.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.lastbrano.Location = New System.Drawing.Point(295, 92)
        Me.lastbrano.Name = "lastbrano"
        Me.lastbrano.ReadOnly = True
        Me.lastbrano.Size = New System.Drawing.Size(58, 26)
        Me.lastbrano.TabIndex = 95
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label49.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label49.Location = New System.Drawing.Point(286, 66)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(74, 23)
        Me.Label49.TabIndex = 94
        Me.Label49.Text = "卡片位置"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(181, 23)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(58, 23)
        Me.Label30.TabIndex = 93
        Me.Label30.Text = "換卡日"
        '
        'ReIssue
        '
        Me.ReIssue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ReIssue.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ReIssue.Location = New System.Drawing.Point(241, 25)
        Me.ReIssue.Name = "ReIssue"
        Me.ReIssue.ReadOnly = True
        Me.ReIssue.Size = New System.Drawing.Size(112, 26)
        Me.ReIssue.TabIndex = 92
        Me.ReIssue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button7
        '
        Me.Button7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button7.Location = New System.Drawing.Point(233, 123)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(57, 27)
        Me.Button7.TabIndex = 91
        Me.Button7.Text = "搜尋"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label50.Location = New System.Drawing.Point(34, 172)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(127, 16)
        Me.Label50.TabIndex = 103
        Me.Label50.Text = "生日禮累計次數"
        '
        'qtypromo
        '
        Me.qtypromo.BackColor = System.Drawing.Color.White
        Me.qtypromo.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.qtypromo.Location = New System.Drawing.Point(203, 167)
        Me.qtypromo.Name = "qtypromo"
        Me.qtypromo.ReadOnly = True
        Me.qtypromo.Size = New System.Drawing.Size(75, 26)
        Me.qtypromo.TabIndex = 102
        Me.qtypromo.Text = "0"
        Me.qtypromo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.Blue
        Me.Button18.Enabled = False
        Me.Button18.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button18.ForeColor = System.Drawing.Color.White
        Me.Button18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button18.Location = New System.Drawing.Point(858, 105)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(56, 52)
        Me.Button18.TabIndex = 107
        Me.Button18.Text = "重傳帳號"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.Blue
        Me.Button19.Enabled = False
        Me.Button19.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button19.ForeColor = System.Drawing.Color.White
        Me.Button19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button19.Location = New System.Drawing.Point(858, 162)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(56, 52)
        Me.Button19.TabIndex = 108
        Me.Button19.Text = "跨店修護"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.Enabled = False
        Me.Button24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button24.Location = New System.Drawing.Point(412, 129)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(57, 27)
        Me.Button24.TabIndex = 112
        Me.Button24.Text = "取回"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Grid2)
        Me.GroupBox8.Controls.Add(Me.Button17)
        Me.GroupBox8.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(40, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(716, 606)
        Me.GroupBox8.TabIndex = 81
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "活動記錄"
        Me.GroupBox8.Visible = False
        '
        'Grid2
        '
        Me.Grid2.AllowUserToAddRows = False
        Me.Grid2.AllowUserToDeleteRows = False
        Me.Grid2.AllowUserToResizeColumns = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.Grid2.BackgroundColor = System.Drawing.Color.White
        Me.Grid2.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.Grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column12, Me.DataGridViewTextBoxColumn2, Me.Column7, Me.DataGridViewTextBoxColumn3})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid2.DefaultCellStyle = DataGridViewCellStyle10
        Me.Grid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid2.Location = New System.Drawing.Point(17, 74)
        Me.Grid2.Name = "Grid2"
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid2.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.Grid2.RowTemplate.Height = 24
        Me.Grid2.Size = New System.Drawing.Size(678, 503)
        Me.Grid2.TabIndex = 138
        '
        'Column12
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column12.HeaderText = "活動日期"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 180
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn2.HeaderText = "代碼"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'Column7
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column7.HeaderText = "內容"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 250
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle15.NullValue = Nothing
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewTextBoxColumn3.HeaderText = "分店"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 80
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.Red
        Me.Button17.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button17.ForeColor = System.Drawing.Color.White
        Me.Button17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button17.Location = New System.Drawing.Point(278, 15)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(87, 52)
        Me.Button17.TabIndex = 100
        Me.Button17.Text = "離開"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Button13)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Msg)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 612)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(912, 72)
        Me.GroupBox2.TabIndex = 52
        Me.GroupBox2.TabStop = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Blue
        Me.Button13.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button13.ForeColor = System.Drawing.Color.White
        Me.Button13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button13.Location = New System.Drawing.Point(849, 9)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(56, 52)
        Me.Button13.TabIndex = 100
        Me.Button13.Text = "新增帳號"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label52)
        Me.GroupBox9.Controls.Add(Me.Bticket)
        Me.GroupBox9.Controls.Add(Me.Bmemberno)
        Me.GroupBox9.Controls.Add(Me.Bcardno)
        Me.GroupBox9.Controls.Add(Me.Grid3)
        Me.GroupBox9.Controls.Add(Me.Button22)
        Me.GroupBox9.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(764, 594)
        Me.GroupBox9.TabIndex = 82
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "消費記錄"
        Me.GroupBox9.Visible = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(505, 21)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(74, 21)
        Me.Label52.TabIndex = 142
        Me.Label52.Text = "剩餘票數"
        '
        'Bticket
        '
        Me.Bticket.AutoSize = True
        Me.Bticket.Location = New System.Drawing.Point(534, 45)
        Me.Bticket.Name = "Bticket"
        Me.Bticket.Size = New System.Drawing.Size(20, 21)
        Me.Bticket.TabIndex = 141
        Me.Bticket.Text = "0"
        '
        'Bmemberno
        '
        Me.Bmemberno.AutoSize = True
        Me.Bmemberno.Location = New System.Drawing.Point(54, 24)
        Me.Bmemberno.Name = "Bmemberno"
        Me.Bmemberno.Size = New System.Drawing.Size(72, 21)
        Me.Bmemberno.TabIndex = 140
        Me.Bmemberno.Text = "TN0001"
        '
        'Bcardno
        '
        Me.Bcardno.AutoSize = True
        Me.Bcardno.Location = New System.Drawing.Point(54, 50)
        Me.Bcardno.Name = "Bcardno"
        Me.Bcardno.Size = New System.Drawing.Size(72, 21)
        Me.Bcardno.TabIndex = 139
        Me.Bcardno.Text = "TN0001"
        '
        'Grid3
        '
        Me.Grid3.AllowUserToAddRows = False
        Me.Grid3.AllowUserToDeleteRows = False
        Me.Grid3.AllowUserToResizeColumns = False
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid3.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.Grid3.BackgroundColor = System.Drawing.Color.White
        Me.Grid3.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.Grid3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Column8})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid3.DefaultCellStyle = DataGridViewCellStyle17
        Me.Grid3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid3.Location = New System.Drawing.Point(25, 79)
        Me.Grid3.Name = "Grid3"
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid3.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.Grid3.RowTemplate.Height = 24
        Me.Grid3.Size = New System.Drawing.Size(726, 503)
        Me.Grid3.TabIndex = 138
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn1.HeaderText = "活動日期"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 180
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn4.HeaderText = "原來票數"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn5.HeaderText = "票數異動"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle8.NullValue = Nothing
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn6.HeaderText = "剩餘票數"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'Column8
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle19
        Me.Column8.HeaderText = "說明"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 200
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.Red
        Me.Button22.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button22.ForeColor = System.Drawing.Color.White
        Me.Button22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button22.Location = New System.Drawing.Point(306, 21)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(87, 52)
        Me.Button22.TabIndex = 100
        Me.Button22.Text = "離開"
        Me.Button22.UseVisualStyleBackColor = False
        '
        'rfeditmember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(954, 700)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "rfeditmember"
        Me.Text = "會員資料異動及換發新卡"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.newData.ResumeLayout(False)
        Me.newData.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.Grid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
