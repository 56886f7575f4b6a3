<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class setpromo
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.peridok = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ticket = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.giftqty = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.coin = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.point = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tTime = New System.Windows.Forms.TextBox()
        Me.dayonly = New System.Windows.Forms.CheckBox()
        Me.noallyear = New System.Windows.Forms.CheckBox()
        Me.break = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.vip1 = New System.Windows.Forms.CheckBox()
        Me.vip3 = New System.Windows.Forms.CheckBox()
        Me.vip2 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.promoname = New System.Windows.Forms.TextBox()
        Me.promono = New System.Windows.Forms.TextBox()
        Me.itemno = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ban = New System.Windows.Forms.TextBox()
        Me.bdate = New System.Windows.Forms.MaskedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.edate = New System.Windows.Forms.MaskedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.group1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        Me.Grid1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column4, Me.Column2, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10})
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(11, 205)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(1170, 533)
        Me.Grid1.TabIndex = 14
        '
        'Column1
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column1.HeaderText = "類別"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 80
        '
        'Column3
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column3.HeaderText = "項次"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 80
        '
        'Column4
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column4.HeaderText = "活動代碼"
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle5.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column2.HeaderText = "活動說明"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 250
        '
        'Column5
        '
        DataGridViewCellStyle6.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column5.HeaderText = "開始日期"
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        DataGridViewCellStyle10.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column6.HeaderText = "結止日期"
        Me.Column6.Name = "Column6"
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column7.HeaderText = "回饋點數"
        Me.Column7.Name = "Column7"
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column8.HeaderText = "彩票張數"
        Me.Column8.Name = "Column8"
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column9
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle11.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column9.HeaderText = "代幣枚數"
        Me.Column9.Name = "Column9"
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column10
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle12.Font = New System.Drawing.Font("微軟正黑體", 12.0!)
        Me.Column10.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column10.HeaderText = "其他"
        Me.Column10.Name = "Column10"
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(1117, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 56)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "本店會員活動"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(1117, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 56)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "非會員活動"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(1117, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 56)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "聯合會員活動"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'group1
        '
        Me.group1.Controls.Add(Me.peridok)
        Me.group1.Controls.Add(Me.Button4)
        Me.group1.Controls.Add(Me.Button3)
        Me.group1.Controls.Add(Me.ticket)
        Me.group1.Controls.Add(Me.Label13)
        Me.group1.Controls.Add(Me.giftqty)
        Me.group1.Controls.Add(Me.Label12)
        Me.group1.Controls.Add(Me.Label11)
        Me.group1.Controls.Add(Me.coin)
        Me.group1.Controls.Add(Me.Label10)
        Me.group1.Controls.Add(Me.point)
        Me.group1.Controls.Add(Me.Label9)
        Me.group1.Controls.Add(Me.tTime)
        Me.group1.Controls.Add(Me.dayonly)
        Me.group1.Controls.Add(Me.noallyear)
        Me.group1.Controls.Add(Me.break)
        Me.group1.Controls.Add(Me.GroupBox1)
        Me.group1.Controls.Add(Me.Label8)
        Me.group1.Controls.Add(Me.Label7)
        Me.group1.Controls.Add(Me.promoname)
        Me.group1.Controls.Add(Me.promono)
        Me.group1.Controls.Add(Me.itemno)
        Me.group1.Controls.Add(Me.Label6)
        Me.group1.Controls.Add(Me.ban)
        Me.group1.Controls.Add(Me.bdate)
        Me.group1.Controls.Add(Me.Label5)
        Me.group1.Controls.Add(Me.edate)
        Me.group1.Controls.Add(Me.Label4)
        Me.group1.Enabled = False
        Me.group1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.group1.Location = New System.Drawing.Point(12, 12)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(935, 187)
        Me.group1.TabIndex = 18
        Me.group1.TabStop = False
        Me.group1.Text = "本店會員活動"
        '
        'peridok
        '
        Me.peridok.AutoSize = True
        Me.peridok.Location = New System.Drawing.Point(347, 36)
        Me.peridok.Name = "peridok"
        Me.peridok.Size = New System.Drawing.Size(95, 20)
        Me.peridok.TabIndex = 54
        Me.peridok.Text = "期間活動"
        Me.peridok.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button4.Location = New System.Drawing.Point(837, 142)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(81, 39)
        Me.Button4.TabIndex = 53
        Me.Button4.Text = "取消"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button3.Location = New System.Drawing.Point(750, 142)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(81, 39)
        Me.Button3.TabIndex = 52
        Me.Button3.Text = "存檔"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ticket
        '
        Me.ticket.BackColor = System.Drawing.Color.White
        Me.ticket.Location = New System.Drawing.Point(281, 148)
        Me.ticket.MaxLength = 6
        Me.ticket.Name = "ticket"
        Me.ticket.Size = New System.Drawing.Size(79, 27)
        Me.ticket.TabIndex = 48
        Me.ticket.Text = "0"
        Me.ticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(526, 151)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(87, 16)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "其         他"
        '
        'giftqty
        '
        Me.giftqty.BackColor = System.Drawing.Color.White
        Me.giftqty.Location = New System.Drawing.Point(639, 148)
        Me.giftqty.MaxLength = 6
        Me.giftqty.Name = "giftqty"
        Me.giftqty.Size = New System.Drawing.Size(81, 27)
        Me.giftqty.TabIndex = 50
        Me.giftqty.Text = "0"
        Me.giftqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(199, 151)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 16)
        Me.Label12.TabIndex = 49
        Me.Label12.Text = "彩票張數"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(366, 153)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 16)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "代幣枚數"
        '
        'coin
        '
        Me.coin.BackColor = System.Drawing.Color.White
        Me.coin.Location = New System.Drawing.Point(448, 150)
        Me.coin.MaxLength = 6
        Me.coin.Name = "coin"
        Me.coin.Size = New System.Drawing.Size(72, 27)
        Me.coin.TabIndex = 46
        Me.coin.Text = "0"
        Me.coin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(19, 153)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 16)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "回饋點數"
        '
        'point
        '
        Me.point.BackColor = System.Drawing.Color.White
        Me.point.Location = New System.Drawing.Point(115, 148)
        Me.point.MaxLength = 6
        Me.point.Name = "point"
        Me.point.Size = New System.Drawing.Size(78, 27)
        Me.point.TabIndex = 44
        Me.point.Text = "0"
        Me.point.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(572, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 16)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "限用次數(0為不限)"
        '
        'tTime
        '
        Me.tTime.BackColor = System.Drawing.Color.White
        Me.tTime.Location = New System.Drawing.Point(726, 71)
        Me.tTime.MaxLength = 6
        Me.tTime.Name = "tTime"
        Me.tTime.Size = New System.Drawing.Size(69, 27)
        Me.tTime.TabIndex = 42
        Me.tTime.Text = "0"
        Me.tTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dayonly
        '
        Me.dayonly.AutoSize = True
        Me.dayonly.Location = New System.Drawing.Point(487, 38)
        Me.dayonly.Name = "dayonly"
        Me.dayonly.Size = New System.Drawing.Size(112, 20)
        Me.dayonly.TabIndex = 41
        Me.dayonly.Text = "限每日一次"
        Me.dayonly.UseVisualStyleBackColor = True
        '
        'noallyear
        '
        Me.noallyear.AutoSize = True
        Me.noallyear.Location = New System.Drawing.Point(654, 36)
        Me.noallyear.Name = "noallyear"
        Me.noallyear.Size = New System.Drawing.Size(112, 20)
        Me.noallyear.TabIndex = 40
        Me.noallyear.Text = "限平日使用"
        Me.noallyear.UseVisualStyleBackColor = True
        '
        'break
        '
        Me.break.AutoSize = True
        Me.break.Location = New System.Drawing.Point(245, 38)
        Me.break.Name = "break"
        Me.break.Size = New System.Drawing.Size(61, 20)
        Me.break.TabIndex = 39
        Me.break.Text = "啟用"
        Me.break.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.vip1)
        Me.GroupBox1.Controls.Add(Me.vip3)
        Me.GroupBox1.Controls.Add(Me.vip2)
        Me.GroupBox1.Location = New System.Drawing.Point(803, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(131, 122)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "適用會員"
        '
        'vip1
        '
        Me.vip1.AutoSize = True
        Me.vip1.Location = New System.Drawing.Point(20, 26)
        Me.vip1.Name = "vip1"
        Me.vip1.Size = New System.Drawing.Size(112, 20)
        Me.vip1.TabIndex = 35
        Me.vip1.Text = "N:一般會員"
        Me.vip1.UseVisualStyleBackColor = True
        '
        'vip3
        '
        Me.vip3.AutoSize = True
        Me.vip3.Location = New System.Drawing.Point(20, 91)
        Me.vip3.Name = "vip3"
        Me.vip3.Size = New System.Drawing.Size(109, 20)
        Me.vip3.TabIndex = 37
        Me.vip3.Text = "S:玩家會員"
        Me.vip3.UseVisualStyleBackColor = True
        '
        'vip2
        '
        Me.vip2.AutoSize = True
        Me.vip2.Location = New System.Drawing.Point(20, 56)
        Me.vip2.Name = "vip2"
        Me.vip2.Size = New System.Drawing.Size(112, 20)
        Me.vip2.TabIndex = 36
        Me.vip2.Text = "V:正式會員"
        Me.vip2.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(230, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 16)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "活動名稱"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(20, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 16)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "活動代碼"
        '
        'promoname
        '
        Me.promoname.BackColor = System.Drawing.Color.White
        Me.promoname.Location = New System.Drawing.Point(312, 71)
        Me.promoname.MaxLength = 30
        Me.promoname.Name = "promoname"
        Me.promoname.Size = New System.Drawing.Size(232, 27)
        Me.promoname.TabIndex = 32
        '
        'promono
        '
        Me.promono.BackColor = System.Drawing.Color.White
        Me.promono.Location = New System.Drawing.Point(115, 73)
        Me.promono.MaxLength = 6
        Me.promono.Name = "promono"
        Me.promono.Size = New System.Drawing.Size(99, 27)
        Me.promono.TabIndex = 31
        '
        'itemno
        '
        Me.itemno.BackColor = System.Drawing.Color.White
        Me.itemno.Location = New System.Drawing.Point(143, 31)
        Me.itemno.Name = "itemno"
        Me.itemno.ReadOnly = True
        Me.itemno.Size = New System.Drawing.Size(26, 27)
        Me.itemno.TabIndex = 30
        Me.itemno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(19, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 16)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "分       類"
        '
        'ban
        '
        Me.ban.BackColor = System.Drawing.Color.White
        Me.ban.Location = New System.Drawing.Point(111, 31)
        Me.ban.Name = "ban"
        Me.ban.ReadOnly = True
        Me.ban.Size = New System.Drawing.Size(26, 27)
        Me.ban.TabIndex = 28
        Me.ban.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'bdate
        '
        Me.bdate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.bdate.Location = New System.Drawing.Point(281, 110)
        Me.bdate.Mask = "0000-00-00"
        Me.bdate.Name = "bdate"
        Me.bdate.Size = New System.Drawing.Size(100, 27)
        Me.bdate.TabIndex = 27
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(412, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 16)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "結止日期"
        '
        'edate
        '
        Me.edate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.edate.Location = New System.Drawing.Point(513, 110)
        Me.edate.Mask = "0000-00-00"
        Me.edate.Name = "edate"
        Me.edate.Size = New System.Drawing.Size(100, 27)
        Me.edate.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(171, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "起始日期"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Location = New System.Drawing.Point(953, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(149, 129)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.Location = New System.Drawing.Point(0, 71)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(136, 51)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "修改本店活動"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.Location = New System.Drawing.Point(0, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 51)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "更新下載活動"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'setpromo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1203, 750)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.group1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Grid1)
        Me.Name = "setpromo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "會員來店禮設定"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents bdate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents edate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ban As System.Windows.Forms.TextBox
    Friend WithEvents itemno As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents promoname As System.Windows.Forms.TextBox
    Friend WithEvents promono As System.Windows.Forms.TextBox
    Friend WithEvents vip3 As System.Windows.Forms.CheckBox
    Friend WithEvents vip2 As System.Windows.Forms.CheckBox
    Friend WithEvents vip1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tTime As System.Windows.Forms.TextBox
    Friend WithEvents dayonly As System.Windows.Forms.CheckBox
    Friend WithEvents noallyear As System.Windows.Forms.CheckBox
    Friend WithEvents break As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents giftqty As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ticket As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents coin As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents point As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents peridok As System.Windows.Forms.CheckBox
End Class
