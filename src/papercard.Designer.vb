Partial Class papercard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.paperno = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Grid2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Paper_total = New System.Windows.Forms.Label()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.Flag = New System.Windows.Forms.TextBox()
        Me.card_no = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.member_no = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.brano = New System.Windows.Forms.TextBox()
        Me.memberno = New System.Windows.Forms.TextBox()
        Me.sbranch = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.isudate = New System.Windows.Forms.TextBox()
        Me.kindclass = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.labe2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.newtick = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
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
        Me.InsrtMSG = New System.Windows.Forms.Label()
        Me.Msg = New System.Windows.Forms.Label()
        Me.Reader = New System.IO.Ports.SerialPort(Me.components)
        Me.Pollreader = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.group1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.Panel2)
        Me.GroupBox6.Controls.Add(Me.Grid2)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Paper_total)
        Me.GroupBox6.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(31, 22)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(628, 700)
        Me.GroupBox6.TabIndex = 103
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "兌換券兌換"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Button12)
        Me.Panel2.Controls.Add(Me.GroupBox7)
        Me.Panel2.Controls.Add(Me.Button10)
        Me.Panel2.Controls.Add(Me.Button11)
        Me.Panel2.Location = New System.Drawing.Point(23, 473)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(579, 214)
        Me.Panel2.TabIndex = 63
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button12.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button12.Location = New System.Drawing.Point(464, 22)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(112, 177)
        Me.Button12.TabIndex = 33
        Me.Button12.TabStop = False
        Me.Button12.Text = "確認存入"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.Button1)
        Me.GroupBox7.Controls.Add(Me.paperno)
        Me.GroupBox7.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(8, 5)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(450, 100)
        Me.GroupBox7.TabIndex = 32
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "兌換券序號"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.Location = New System.Drawing.Point(375, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 57)
        Me.Button1.TabIndex = 2
        Me.Button1.Tag = ""
        Me.Button1.Text = "手動輸入"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'paperno
        '
        Me.paperno.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.paperno.Location = New System.Drawing.Point(12, 37)
        Me.paperno.Name = "paperno"
        Me.paperno.Size = New System.Drawing.Size(357, 43)
        Me.paperno.TabIndex = 1
        Me.paperno.Text = "12345678901234567"
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button10.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button10.Location = New System.Drawing.Point(20, 119)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(141, 80)
        Me.Button10.TabIndex = 28
        Me.Button10.Text = "立即刪除"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Red
        Me.Button11.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.White
        Me.Button11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button11.Location = New System.Drawing.Point(236, 119)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(141, 80)
        Me.Button11.TabIndex = 27
        Me.Button11.Text = "取消離開"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Grid2
        '
        Me.Grid2.AllowUserToAddRows = False
        Me.Grid2.AllowUserToDeleteRows = False
        Me.Grid2.AllowUserToResizeColumns = False
        Me.Grid2.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.Grid2.BackgroundColor = System.Drawing.Color.White
        Me.Grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.Grid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid2.Location = New System.Drawing.Point(19, 147)
        Me.Grid2.Name = "Grid2"
        DataGridViewCellStyle13.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid2.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.Grid2.RowTemplate.Height = 24
        Me.Grid2.Size = New System.Drawing.Size(591, 320)
        Me.Grid2.TabIndex = 27
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle11.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn1.HeaderText = "兌換券序號"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 300
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle7.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn2.HeaderText = "開票日期"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 120
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn3.HeaderText = "彩票張數"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("微軟正黑體", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(17, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(236, 102)
        Me.Label17.TabIndex = 26
        Me.Label17.Text = "總張數"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Paper_total
        '
        Me.Paper_total.BackColor = System.Drawing.Color.White
        Me.Paper_total.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Paper_total.Font = New System.Drawing.Font("微軟正黑體", 65.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Paper_total.Location = New System.Drawing.Point(259, 31)
        Me.Paper_total.Name = "Paper_total"
        Me.Paper_total.Size = New System.Drawing.Size(347, 105)
        Me.Paper_total.TabIndex = 25
        Me.Paper_total.Text = "123456"
        Me.Paper_total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'group1
        '
        Me.group1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.group1.Controls.Add(Me.Flag)
        Me.group1.Controls.Add(Me.card_no)
        Me.group1.Controls.Add(Me.Label15)
        Me.group1.Controls.Add(Me.member_no)
        Me.group1.Controls.Add(Me.Label1)
        Me.group1.Controls.Add(Me.brano)
        Me.group1.Controls.Add(Me.memberno)
        Me.group1.Controls.Add(Me.sbranch)
        Me.group1.Controls.Add(Me.Label2)
        Me.group1.Controls.Add(Me.isudate)
        Me.group1.Controls.Add(Me.kindclass)
        Me.group1.Controls.Add(Me.Label14)
        Me.group1.Controls.Add(Me.Label13)
        Me.group1.Controls.Add(Me.labe2)
        Me.group1.Controls.Add(Me.Label11)
        Me.group1.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.group1.Location = New System.Drawing.Point(677, 311)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(371, 302)
        Me.group1.TabIndex = 105
        Me.group1.TabStop = False
        '
        'Flag
        '
        Me.Flag.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Flag.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Flag.Location = New System.Drawing.Point(157, 25)
        Me.Flag.Name = "Flag"
        Me.Flag.ReadOnly = True
        Me.Flag.Size = New System.Drawing.Size(27, 26)
        Me.Flag.TabIndex = 59
        Me.Flag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'card_no
        '
        Me.card_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.card_no.Location = New System.Drawing.Point(100, 241)
        Me.card_no.Name = "card_no"
        Me.card_no.ReadOnly = True
        Me.card_no.Size = New System.Drawing.Size(143, 26)
        Me.card_no.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(23, 247)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 18)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "序號"
        '
        'member_no
        '
        Me.member_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.member_no.Location = New System.Drawing.Point(95, 211)
        Me.member_no.Name = "member_no"
        Me.member_no.ReadOnly = True
        Me.member_no.Size = New System.Drawing.Size(176, 26)
        Me.member_no.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(18, 217)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 18)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "會員帳號"
        '
        'brano
        '
        Me.brano.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.brano.Location = New System.Drawing.Point(93, 104)
        Me.brano.Name = "brano"
        Me.brano.ReadOnly = True
        Me.brano.Size = New System.Drawing.Size(58, 26)
        Me.brano.TabIndex = 7
        '
        'memberno
        '
        Me.memberno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.memberno.Location = New System.Drawing.Point(93, 141)
        Me.memberno.Name = "memberno"
        Me.memberno.ReadOnly = True
        Me.memberno.Size = New System.Drawing.Size(121, 26)
        Me.memberno.TabIndex = 9
        '
        'sbranch
        '
        Me.sbranch.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.sbranch.Location = New System.Drawing.Point(93, 179)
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
        Me.Label2.Location = New System.Drawing.Point(16, 185)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 18)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "發卡店名"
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
        Me.Label14.Location = New System.Drawing.Point(15, 107)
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
        Me.Label13.Location = New System.Drawing.Point(15, 149)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 18)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "卡片編號"
        '
        'labe2
        '
        Me.labe2.AutoSize = True
        Me.labe2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.labe2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labe2.Location = New System.Drawing.Point(15, 28)
        Me.labe2.Name = "labe2"
        Me.labe2.Size = New System.Drawing.Size(40, 18)
        Me.labe2.TabIndex = 2
        Me.labe2.Text = "卡別"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(16, 65)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 18)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "發卡日期"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.CausesValidation = False
        Me.GroupBox2.Controls.Add(Me.newtick)
        Me.GroupBox2.Controls.Add(Me.Label12)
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
        Me.GroupBox2.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.GroupBox2.Location = New System.Drawing.Point(677, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(371, 279)
        Me.GroupBox2.TabIndex = 104
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.UseWaitCursor = True
        '
        'newtick
        '
        Me.newtick.BackColor = System.Drawing.Color.Blue
        Me.newtick.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.newtick.ForeColor = System.Drawing.Color.White
        Me.newtick.Location = New System.Drawing.Point(206, 140)
        Me.newtick.Name = "newtick"
        Me.newtick.ReadOnly = True
        Me.newtick.Size = New System.Drawing.Size(119, 35)
        Me.newtick.TabIndex = 58
        Me.newtick.Text = "0"
        Me.newtick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.newtick.UseWaitCursor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(206, 110)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(119, 24)
        Me.Label12.TabIndex = 57
        Me.Label12.Text = "剩餘彩票"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.UseWaitCursor = True
        '
        'addtick
        '
        Me.addtick.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.addtick.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.addtick.Location = New System.Drawing.Point(97, 146)
        Me.addtick.Name = "addtick"
        Me.addtick.ReadOnly = True
        Me.addtick.Size = New System.Drawing.Size(95, 26)
        Me.addtick.TabIndex = 55
        Me.addtick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.addtick.UseWaitCursor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(16, 144)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 18)
        Me.Label19.TabIndex = 54
        Me.Label19.Text = "本次兌換"
        Me.Label19.UseWaitCursor = True
        '
        'total
        '
        Me.total.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.total.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.total.Location = New System.Drawing.Point(97, 246)
        Me.total.Name = "total"
        Me.total.ReadOnly = True
        Me.total.Size = New System.Drawing.Size(119, 26)
        Me.total.TabIndex = 53
        Me.total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.total.UseWaitCursor = True
        '
        'point
        '
        Me.point.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.point.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.point.Location = New System.Drawing.Point(97, 214)
        Me.point.Name = "point"
        Me.point.ReadOnly = True
        Me.point.Size = New System.Drawing.Size(119, 26)
        Me.point.TabIndex = 52
        Me.point.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.point.UseWaitCursor = True
        '
        'credit
        '
        Me.credit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.credit.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.credit.Location = New System.Drawing.Point(97, 182)
        Me.credit.Name = "credit"
        Me.credit.ReadOnly = True
        Me.credit.Size = New System.Drawing.Size(119, 26)
        Me.credit.TabIndex = 51
        Me.credit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.credit.UseWaitCursor = True
        '
        'kindno
        '
        Me.kindno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.kindno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.kindno.Location = New System.Drawing.Point(259, 18)
        Me.kindno.Name = "kindno"
        Me.kindno.ReadOnly = True
        Me.kindno.Size = New System.Drawing.Size(58, 26)
        Me.kindno.TabIndex = 50
        Me.kindno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.kindno.UseWaitCursor = True
        '
        'level
        '
        Me.level.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.level.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.level.Location = New System.Drawing.Point(259, 63)
        Me.level.Name = "level"
        Me.level.ReadOnly = True
        Me.level.Size = New System.Drawing.Size(58, 26)
        Me.level.TabIndex = 49
        Me.level.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.level.UseWaitCursor = True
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
        Me.storeno.UseWaitCursor = True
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
        Me.cardno.UseWaitCursor = True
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
        Me.ticket.UseWaitCursor = True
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
        Me.redate.UseWaitCursor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(222, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 18)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "等級"
        Me.Label10.UseWaitCursor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(219, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 18)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "卡別"
        Me.Label9.UseWaitCursor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(16, 217)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 18)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "累積點數"
        Me.Label8.UseWaitCursor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(16, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 18)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "遊戲點數"
        Me.Label7.UseWaitCursor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(16, 249)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 18)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "累計金額"
        Me.Label6.UseWaitCursor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(16, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 18)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "原彩票數"
        Me.Label5.UseWaitCursor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(16, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 18)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "分店序碼"
        Me.Label4.UseWaitCursor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(16, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 18)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "卡片內碼"
        Me.Label3.UseWaitCursor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(15, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 18)
        Me.Label16.TabIndex = 35
        Me.Label16.Text = "前次日期"
        Me.Label16.UseWaitCursor = True
        '
        'InsrtMSG
        '
        Me.InsrtMSG.BackColor = System.Drawing.Color.Blue
        Me.InsrtMSG.Font = New System.Drawing.Font("微軟正黑體", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.InsrtMSG.ForeColor = System.Drawing.Color.White
        Me.InsrtMSG.Location = New System.Drawing.Point(438, 200)
        Me.InsrtMSG.Name = "InsrtMSG"
        Me.InsrtMSG.Size = New System.Drawing.Size(467, 151)
        Me.InsrtMSG.TabIndex = 106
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
        Me.Msg.Location = New System.Drawing.Point(669, 634)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(387, 60)
        Me.Msg.TabIndex = 107
        Me.Msg.Text = "請掃描贈品條碼"
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Pollreader
        '
        Me.Pollreader.Interval = 300
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'papercard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1060, 712)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.InsrtMSG)
        Me.Controls.Add(Me.group1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox6)
        Me.Name = "papercard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "兌換券補登"
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
