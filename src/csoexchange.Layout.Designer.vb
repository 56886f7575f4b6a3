Partial Class csoexchange
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(csoexchange))
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.InsrtMSG = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.paperno = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Grid2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Paper_total = New System.Windows.Forms.Label()
        Me.card_no = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.exbarcode = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.kindno = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.member_no = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.total = New System.Windows.Forms.TextBox()
        Me.point = New System.Windows.Forms.TextBox()
        Me.memberno = New System.Windows.Forms.TextBox()
        Me.credit = New System.Windows.Forms.TextBox()
        Me.brano = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.sbranch = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.isudate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.kindclass = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ShowGift = New System.Windows.Forms.PictureBox()
        Me.Pollreader = New System.Windows.Forms.Timer(Me.components)
        Me.Reader = New System.IO.Ports.SerialPort(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.addtick = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.level = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.exticket = New System.Windows.Forms.Label()
        Me.KeyData = New System.Windows.Forms.TextBox()
        Me.exlable = New System.Windows.Forms.Label()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.storeno = New System.Windows.Forms.TextBox()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.labe2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cardno = New System.Windows.Forms.TextBox()
        Me.newtick = New System.Windows.Forms.TextBox()
        Me.ticket = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.redate = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.sPrint = New System.Drawing.Printing.PrintDocument()
        Me.Msg = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.QrCode = New System.Windows.Forms.TextBox()
        Me.GroupBox6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ShowGift, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.group1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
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
        'InsrtMSG
        '
        Me.InsrtMSG.BackColor = System.Drawing.Color.Blue
        Me.InsrtMSG.Font = New System.Drawing.Font("微軟正黑體", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.InsrtMSG.ForeColor = System.Drawing.Color.White
        Me.InsrtMSG.Location = New System.Drawing.Point(547, 342)
        Me.InsrtMSG.Name = "InsrtMSG"
        Me.InsrtMSG.Size = New System.Drawing.Size(467, 154)
        Me.InsrtMSG.TabIndex = 111
        Me.InsrtMSG.Text = "請放上會員卡"
        Me.InsrtMSG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.InsrtMSG.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.Panel2)
        Me.GroupBox6.Controls.Add(Me.Grid2)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Paper_total)
        Me.GroupBox6.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.Black
        Me.GroupBox6.Location = New System.Drawing.Point(732, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(628, 702)
        Me.GroupBox6.TabIndex = 112
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "兌換券兌換"
        Me.GroupBox6.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Button15)
        Me.Panel2.Controls.Add(Me.Button12)
        Me.Panel2.Controls.Add(Me.GroupBox7)
        Me.Panel2.Controls.Add(Me.Button10)
        Me.Panel2.Controls.Add(Me.Button11)
        Me.Panel2.Location = New System.Drawing.Point(23, 473)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(579, 217)
        Me.Panel2.TabIndex = 63
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button15.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button15.ForeColor = System.Drawing.Color.Black
        Me.Button15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button15.Location = New System.Drawing.Point(308, 119)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(128, 83)
        Me.Button15.TabIndex = 34
        Me.Button15.Text = "兌換券  F4"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button12.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button12.Location = New System.Drawing.Point(442, 22)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(128, 180)
        Me.Button12.TabIndex = 33
        Me.Button12.TabStop = False
        Me.Button12.Text = "確認兌換F5"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox7.Controls.Add(Me.paperno)
        Me.GroupBox7.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(8, 5)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(428, 103)
        Me.GroupBox7.TabIndex = 32
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "兌換券序號"
        '
        'paperno
        '
        Me.paperno.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.paperno.Location = New System.Drawing.Point(22, 38)
        Me.paperno.Name = "paperno"
        Me.paperno.Size = New System.Drawing.Size(384, 43)
        Me.paperno.TabIndex = 1
        Me.paperno.Text = "12345678901234567"
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button10.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button10.Location = New System.Drawing.Point(8, 119)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(141, 83)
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
        Me.Button11.Location = New System.Drawing.Point(161, 119)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(141, 83)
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
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid2.BackgroundColor = System.Drawing.Color.White
        Me.Grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.Grid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid2.Location = New System.Drawing.Point(19, 147)
        Me.Grid2.Name = "Grid2"
        DataGridViewCellStyle21.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid2.RowsDefaultCellStyle = DataGridViewCellStyle21
        Me.Grid2.RowTemplate.Height = 24
        Me.Grid2.Size = New System.Drawing.Size(591, 323)
        Me.Grid2.TabIndex = 27
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle34.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn1.HeaderText = "兌換券序號"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 300
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle20.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn2.HeaderText = "開票日期"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 120
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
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
        Me.Label17.Location = New System.Drawing.Point(17, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(236, 105)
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
        Me.Paper_total.Size = New System.Drawing.Size(347, 108)
        Me.Paper_total.TabIndex = 25
        Me.Paper_total.Text = "123456"
        Me.Paper_total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.exbarcode)
        Me.GroupBox5.Controls.Add(Me.Button2)
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(10, 510)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(292, 198)
        Me.GroupBox5.TabIndex = 105
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "贈品條碼"
        '
        'exbarcode
        '
        Me.exbarcode.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.exbarcode.Location = New System.Drawing.Point(20, 37)
        Me.exbarcode.Name = "exbarcode"
        Me.exbarcode.Size = New System.Drawing.Size(262, 43)
        Me.exbarcode.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Red
        Me.Button2.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(146, 106)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(128, 83)
        Me.Button2.TabIndex = 24
        Me.Button2.Text = "取消"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(10, 106)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 83)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "立即刪除"
        Me.Button1.UseVisualStyleBackColor = False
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
        'member_no
        '
        Me.member_no.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.member_no.Location = New System.Drawing.Point(95, 211)
        Me.member_no.Name = "member_no"
        Me.member_no.ReadOnly = True
        Me.member_no.Size = New System.Drawing.Size(176, 26)
        Me.member_no.TabIndex = 12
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Button14)
        Me.Panel1.Controls.Add(Me.Button13)
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Location = New System.Drawing.Point(1185, 310)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(164, 352)
        Me.Panel1.TabIndex = 110
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button14.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.White
        Me.Button14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button14.Location = New System.Drawing.Point(14, 181)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(141, 83)
        Me.Button14.TabIndex = 30
        Me.Button14.Text = "合併小程序"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button13.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.White
        Me.Button13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button13.Location = New System.Drawing.Point(14, 92)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(141, 83)
        Me.Button13.TabIndex = 29
        Me.Button13.Text = "會員來店禮活動"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button9.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.White
        Me.Button9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button9.Location = New System.Drawing.Point(14, 266)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(141, 83)
        Me.Button9.TabIndex = 28
        Me.Button9.Text = "激活舊卡"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button7.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button7.Location = New System.Drawing.Point(14, 3)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(141, 83)
        Me.Button7.TabIndex = 27
        Me.Button7.Text = "兌換券兌換F8"
        Me.Button7.UseVisualStyleBackColor = False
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
        'memberno
        '
        Me.memberno.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.memberno.Location = New System.Drawing.Point(93, 141)
        Me.memberno.Name = "memberno"
        Me.memberno.ReadOnly = True
        Me.memberno.Size = New System.Drawing.Size(121, 26)
        Me.memberno.TabIndex = 9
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
        'brano
        '
        Me.brano.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.brano.Location = New System.Drawing.Point(93, 104)
        Me.brano.Name = "brano"
        Me.brano.ReadOnly = True
        Me.brano.Size = New System.Drawing.Size(58, 26)
        Me.brano.TabIndex = 7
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
        'ShowGift
        '
        Me.ShowGift.BackgroundImage = CType(resources.GetObject("ShowGift.BackgroundImage"), System.Drawing.Image)
        Me.ShowGift.Location = New System.Drawing.Point(8, 34)
        Me.ShowGift.Name = "ShowGift"
        Me.ShowGift.Size = New System.Drawing.Size(429, 314)
        Me.ShowGift.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ShowGift.TabIndex = 0
        Me.ShowGift.TabStop = False
        '
        'Pollreader
        '
        Me.Pollreader.Interval = 300
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.ShowGift)
        Me.GroupBox4.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(736, 308)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(443, 354)
        Me.GroupBox4.TabIndex = 109
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "品名"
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
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(206, 110)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(119, 27)
        Me.Label12.TabIndex = 57
        Me.Label12.Text = "剩餘彩票"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.UseWaitCursor = True
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.Blue
        Me.Button16.Enabled = False
        Me.Button16.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button16.ForeColor = System.Drawing.Color.White
        Me.Button16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button16.Location = New System.Drawing.Point(369, 106)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 83)
        Me.Button16.TabIndex = 31
        Me.Button16.Text = "F9    掃碼"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Button17)
        Me.GroupBox3.Controls.Add(Me.Button16)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(14, 507)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(716, 207)
        Me.GroupBox3.TabIndex = 104
        Me.GroupBox3.TabStop = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button17.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button17.ForeColor = System.Drawing.Color.Black
        Me.Button17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button17.Location = New System.Drawing.Point(448, 105)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(70, 83)
        Me.Button17.TabIndex = 32
        Me.Button17.Text = "9折"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button5.Location = New System.Drawing.Point(294, 22)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(148, 81)
        Me.Button5.TabIndex = 30
        Me.Button5.Text = "兌換贈品  F1"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button8.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.Black
        Me.Button8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button8.Location = New System.Drawing.Point(524, 106)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(70, 83)
        Me.Button8.TabIndex = 29
        Me.Button8.Text = "查詢卡片"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button6.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Black
        Me.Button6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button6.Location = New System.Drawing.Point(448, 21)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(144, 83)
        Me.Button6.TabIndex = 26
        Me.Button6.Text = "修改數量  F2"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("微軟正黑體", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(598, 15)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(104, 173)
        Me.Button4.TabIndex = 23
        Me.Button4.Text = "確認兌換"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Yellow
        Me.Button3.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(294, 106)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 83)
        Me.Button3.TabIndex = 22
        Me.Button3.Text = "贈出退回"
        Me.Button3.UseVisualStyleBackColor = False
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.exticket)
        Me.GroupBox1.Controls.Add(Me.KeyData)
        Me.GroupBox1.Controls.Add(Me.exlable)
        Me.GroupBox1.Controls.Add(Me.Grid1)
        Me.GroupBox1.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(718, 495)
        Me.GroupBox1.TabIndex = 106
        Me.GroupBox1.TabStop = False
        '
        'exticket
        '
        Me.exticket.BackColor = System.Drawing.Color.White
        Me.exticket.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.exticket.Font = New System.Drawing.Font("微軟正黑體", 54.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.exticket.Location = New System.Drawing.Point(339, 26)
        Me.exticket.Name = "exticket"
        Me.exticket.Size = New System.Drawing.Size(363, 108)
        Me.exticket.TabIndex = 24
        Me.exticket.Text = "1234567"
        Me.exticket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'KeyData
        '
        Me.KeyData.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KeyData.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.KeyData.Location = New System.Drawing.Point(2, 21)
        Me.KeyData.MaxLength = 5
        Me.KeyData.Name = "KeyData"
        Me.KeyData.Size = New System.Drawing.Size(35, 33)
        Me.KeyData.TabIndex = 23
        Me.KeyData.Visible = False
        '
        'exlable
        '
        Me.exlable.BackColor = System.Drawing.Color.Blue
        Me.exlable.Font = New System.Drawing.Font("微軟正黑體", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.exlable.ForeColor = System.Drawing.Color.White
        Me.exlable.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.exlable.Location = New System.Drawing.Point(19, 29)
        Me.exlable.Name = "exlable"
        Me.exlable.Size = New System.Drawing.Size(314, 105)
        Me.exlable.TabIndex = 21
        Me.exlable.Text = "兌換贈品"
        Me.exlable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        Me.Grid1.AllowUserToResizeRows = False
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.PowderBlue
        DataGridViewCellStyle17.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle17
        Me.Grid1.BackgroundColor = System.Drawing.Color.White
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column9, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(18, 146)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle18.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Grid1.RowsDefaultCellStyle = DataGridViewCellStyle18
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(684, 323)
        Me.Grid1.TabIndex = 1
        '
        'Column1
        '
        DataGridViewCellStyle14.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column1.HeaderText = "贈品條碼"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 120
        '
        'Column2
        '
        DataGridViewCellStyle16.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle16
        Me.Column2.HeaderText = "贈品名稱"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 220
        '
        'Column3
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle13.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column3.HeaderText = "彩票"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 80
        '
        'Column4
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column4.HeaderText = "數量"
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 60
        '
        'Column9
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column9.HeaderText = "折數"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 60
        '
        'Column5
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column5.HeaderText = "小計"
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 90
        '
        'Column6
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column6.HeaderText = "會員特價"
        Me.Column6.Name = "Column6"
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column7.HeaderText = "單價"
        Me.Column7.Name = "Column7"
        '
        'Column8
        '
        Me.Column8.HeaderText = "D"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 60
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
        'group1
        '
        Me.group1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.group1.Location = New System.Drawing.Point(1073, 12)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(277, 282)
        Me.group1.TabIndex = 108
        Me.group1.TabStop = False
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
        'newtick
        '
        Me.newtick.BackColor = System.Drawing.Color.White
        Me.newtick.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.newtick.ForeColor = System.Drawing.Color.Black
        Me.newtick.Location = New System.Drawing.Point(206, 140)
        Me.newtick.Name = "newtick"
        Me.newtick.ReadOnly = True
        Me.newtick.Size = New System.Drawing.Size(119, 35)
        Me.newtick.TabIndex = 58
        Me.newtick.Text = "0"
        Me.newtick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.newtick.UseWaitCursor = True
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
        Me.GroupBox2.Location = New System.Drawing.Point(736, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(331, 282)
        Me.GroupBox2.TabIndex = 107
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.UseWaitCursor = True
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
        'sPrint
        '
        Me.sPrint.DocumentName = "印收據"
        '
        'Msg
        '
        Me.Msg.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Msg.Font = New System.Drawing.Font("微軟正黑體", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Msg.ForeColor = System.Drawing.Color.White
        Me.Msg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Msg.Location = New System.Drawing.Point(746, 662)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(614, 52)
        Me.Msg.TabIndex = 103
        Me.Msg.Text = "請掃描贈品條碼"
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lime
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.QrCode)
        Me.Panel3.Location = New System.Drawing.Point(538, 190)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(480, 128)
        Me.Panel3.TabIndex = 114
        Me.Panel3.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("新細明體", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Location = New System.Drawing.Point(78, 25)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(353, 64)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "請掃二維碼"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QrCode
        '
        Me.QrCode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.QrCode.Location = New System.Drawing.Point(184, 92)
        Me.QrCode.Name = "QrCode"
        Me.QrCode.Size = New System.Drawing.Size(100, 22)
        Me.QrCode.TabIndex = 33
        '
        'csoexchange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 750)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.InsrtMSG)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.group1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Msg)
        Me.KeyPreview = True
        Me.Name = "csoexchange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "贈品兌換及會員活動"
        Me.GroupBox6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.ShowGift, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
