<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class vipturnover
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
    Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.rate = New System.Windows.Forms.Label()
    Me.memberMON = New System.Windows.Forms.Label()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.funMON = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.MONEY = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.byy = New System.Windows.Forms.TextBox()
    Me.bmm = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.bdd = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.edd = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.eyy = New System.Windows.Forms.TextBox()
    Me.Label24 = New System.Windows.Forms.Label()
    Me.emm = New System.Windows.Forms.TextBox()
    Me.Grid1 = New System.Windows.Forms.DataGridView()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.UNPoint = New System.Windows.Forms.Label()
    Me.DataGridViewTextBoxColumn45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn51 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.GroupBox1.SuspendLayout()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.rate)
    Me.GroupBox1.Controls.Add(Me.memberMON)
    Me.GroupBox1.Controls.Add(Me.Label10)
    Me.GroupBox1.Controls.Add(Me.funMON)
    Me.GroupBox1.Controls.Add(Me.Label8)
    Me.GroupBox1.Controls.Add(Me.MONEY)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.Label20)
    Me.GroupBox1.Controls.Add(Me.Button1)
    Me.GroupBox1.Controls.Add(Me.byy)
    Me.GroupBox1.Controls.Add(Me.bmm)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Controls.Add(Me.bdd)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.edd)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.eyy)
    Me.GroupBox1.Controls.Add(Me.Label24)
    Me.GroupBox1.Controls.Add(Me.emm)
    Me.GroupBox1.Location = New System.Drawing.Point(10, 7)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(817, 76)
    Me.GroupBox1.TabIndex = 141
    Me.GroupBox1.TabStop = False
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Blue
    Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label5.Location = New System.Drawing.Point(692, 19)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(107, 16)
    Me.Label5.TabIndex = 139
    Me.Label5.Text = "會員營收比%"
    '
    'rate
    '
    Me.rate.BackColor = System.Drawing.Color.White
    Me.rate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.rate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.rate.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.rate.Location = New System.Drawing.Point(696, 45)
    Me.rate.Name = "rate"
    Me.rate.Size = New System.Drawing.Size(72, 24)
    Me.rate.TabIndex = 138
    Me.rate.Text = "0"
    Me.rate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'memberMON
    '
    Me.memberMON.BackColor = System.Drawing.Color.White
    Me.memberMON.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.memberMON.ForeColor = System.Drawing.Color.Black
    Me.memberMON.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.memberMON.Location = New System.Drawing.Point(126, 49)
    Me.memberMON.Name = "memberMON"
    Me.memberMON.Size = New System.Drawing.Size(97, 24)
    Me.memberMON.TabIndex = 137
    Me.memberMON.Text = "0"
    Me.memberMON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Label10.ForeColor = System.Drawing.Color.Blue
    Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label10.Location = New System.Drawing.Point(478, 49)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(93, 16)
    Me.Label10.TabIndex = 136
    Me.Label10.Text = "總遊戲點數"
    '
    'funMON
    '
    Me.funMON.BackColor = System.Drawing.Color.White
    Me.funMON.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.funMON.ForeColor = System.Drawing.Color.Black
    Me.funMON.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.funMON.Location = New System.Drawing.Point(356, 45)
    Me.funMON.Name = "funMON"
    Me.funMON.Size = New System.Drawing.Size(108, 24)
    Me.funMON.TabIndex = 135
    Me.funMON.Text = "0"
    Me.funMON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Label8.ForeColor = System.Drawing.Color.Blue
    Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label8.Location = New System.Drawing.Point(240, 49)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(110, 16)
    Me.Label8.TabIndex = 134
    Me.Label8.Tag = ""
    Me.Label8.Text = "散客遊戲點數"
    '
    'MONEY
    '
    Me.MONEY.BackColor = System.Drawing.Color.White
    Me.MONEY.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.MONEY.ForeColor = System.Drawing.Color.Black
    Me.MONEY.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.MONEY.Location = New System.Drawing.Point(563, 46)
    Me.MONEY.Name = "MONEY"
    Me.MONEY.Size = New System.Drawing.Size(108, 24)
    Me.MONEY.TabIndex = 133
    Me.MONEY.Text = "0"
    Me.MONEY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Label7.ForeColor = System.Drawing.Color.Blue
    Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label7.Location = New System.Drawing.Point(10, 49)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(110, 16)
    Me.Label7.TabIndex = 132
    Me.Label7.Text = "會員遊戲點數"
    '
    'Label20
    '
    Me.Label20.AutoSize = True
    Me.Label20.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
    Me.Label20.ForeColor = System.Drawing.Color.Red
    Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label20.Location = New System.Drawing.Point(22, 14)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(76, 16)
    Me.Label20.TabIndex = 112
    Me.Label20.Text = "查尋日期"
    '
    'Button1
    '
    Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Button1.Location = New System.Drawing.Point(606, 6)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(84, 37)
    Me.Button1.TabIndex = 116
    Me.Button1.Text = "確認"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'byy
    '
    Me.byy.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
    Me.byy.Location = New System.Drawing.Point(129, 12)
    Me.byy.MaxLength = 4
    Me.byy.Name = "byy"
    Me.byy.Size = New System.Drawing.Size(65, 27)
    Me.byy.TabIndex = 113
    '
    'bmm
    '
    Me.bmm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
    Me.bmm.Location = New System.Drawing.Point(234, 10)
    Me.bmm.MaxLength = 2
    Me.bmm.Name = "bmm"
    Me.bmm.Size = New System.Drawing.Size(40, 27)
    Me.bmm.TabIndex = 114
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
    Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label3.Location = New System.Drawing.Point(527, 4)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(17, 24)
    Me.Label3.TabIndex = 124
    Me.Label3.Text = "/"
    '
    'bdd
    '
    Me.bdd.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
    Me.bdd.Location = New System.Drawing.Point(303, 9)
    Me.bdd.MaxLength = 2
    Me.bdd.Name = "bdd"
    Me.bdd.Size = New System.Drawing.Size(40, 27)
    Me.bdd.TabIndex = 117
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
    Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label1.Location = New System.Drawing.Point(280, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(17, 24)
    Me.Label1.TabIndex = 118
    Me.Label1.Text = "/"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
    Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label4.Location = New System.Drawing.Point(458, 9)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(17, 24)
    Me.Label4.TabIndex = 122
    Me.Label4.Text = "/"
    '
    'edd
    '
    Me.edd.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
    Me.edd.Location = New System.Drawing.Point(550, 7)
    Me.edd.MaxLength = 2
    Me.edd.Name = "edd"
    Me.edd.Size = New System.Drawing.Size(40, 27)
    Me.edd.TabIndex = 123
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("新細明體", 26.25!, System.Drawing.FontStyle.Bold)
    Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label2.Location = New System.Drawing.Point(349, 4)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(34, 35)
    Me.Label2.TabIndex = 119
    Me.Label2.Text = "~"
    '
    'eyy
    '
    Me.eyy.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
    Me.eyy.Location = New System.Drawing.Point(389, 8)
    Me.eyy.MaxLength = 4
    Me.eyy.Name = "eyy"
    Me.eyy.Size = New System.Drawing.Size(63, 27)
    Me.eyy.TabIndex = 120
    '
    'Label24
    '
    Me.Label24.AutoSize = True
    Me.Label24.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
    Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label24.Location = New System.Drawing.Point(211, 9)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(17, 24)
    Me.Label24.TabIndex = 115
    Me.Label24.Text = "/"
    '
    'emm
    '
    Me.emm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
    Me.emm.Location = New System.Drawing.Point(481, 9)
    Me.emm.MaxLength = 2
    Me.emm.Name = "emm"
    Me.emm.Size = New System.Drawing.Size(40, 27)
    Me.emm.TabIndex = 121
    '
    'Grid1
    '
    Me.Grid1.AllowUserToAddRows = False
    Me.Grid1.AllowUserToDeleteRows = False
    DataGridViewCellStyle1.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
    Me.Grid1.BackgroundColor = System.Drawing.Color.White
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn45, Me.DataGridViewTextBoxColumn50, Me.Column2, Me.DataGridViewTextBoxColumn51, Me.Column3, Me.Column15, Me.Column4, Me.Column1, Me.Column5})
    Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.Grid1.Location = New System.Drawing.Point(10, 89)
    Me.Grid1.Name = "Grid1"
    DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle7.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
    Me.Grid1.RowTemplate.Height = 24
    Me.Grid1.Size = New System.Drawing.Size(1153, 578)
    Me.Grid1.TabIndex = 140
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("新細明體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Blue
    Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label6.Location = New System.Drawing.Point(849, 51)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(98, 21)
    Me.Label6.TabIndex = 150
    Me.Label6.Text = "點數均值"
    '
    'UNPoint
    '
    Me.UNPoint.BackColor = System.Drawing.Color.White
    Me.UNPoint.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.UNPoint.ForeColor = System.Drawing.Color.Black
    Me.UNPoint.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.UNPoint.Location = New System.Drawing.Point(965, 51)
    Me.UNPoint.Name = "UNPoint"
    Me.UNPoint.Size = New System.Drawing.Size(89, 24)
    Me.UNPoint.TabIndex = 149
    Me.UNPoint.Text = "0"
    Me.UNPoint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'DataGridViewTextBoxColumn45
    '
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
    DataGridViewCellStyle3.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.DataGridViewTextBoxColumn45.DefaultCellStyle = DataGridViewCellStyle3
    Me.DataGridViewTextBoxColumn45.HeaderText = "日期"
    Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
    Me.DataGridViewTextBoxColumn45.Width = 120
    '
    'DataGridViewTextBoxColumn50
    '
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle4.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.DataGridViewTextBoxColumn50.DefaultCellStyle = DataGridViewCellStyle4
    Me.DataGridViewTextBoxColumn50.HeaderText = "會員遊戲點數"
    Me.DataGridViewTextBoxColumn50.Name = "DataGridViewTextBoxColumn50"
    Me.DataGridViewTextBoxColumn50.Width = 150
    '
    'Column2
    '
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle5.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
    Me.Column2.HeaderText = "會員次數"
    Me.Column2.Name = "Column2"
    '
    'DataGridViewTextBoxColumn51
    '
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle6.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.DataGridViewTextBoxColumn51.DefaultCellStyle = DataGridViewCellStyle6
    Me.DataGridViewTextBoxColumn51.HeaderText = "散客遊戲點數"
    Me.DataGridViewTextBoxColumn51.Name = "DataGridViewTextBoxColumn51"
    Me.DataGridViewTextBoxColumn51.Width = 150
    '
    'Column3
    '
    DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle9.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Column3.DefaultCellStyle = DataGridViewCellStyle9
    Me.Column3.HeaderText = "散客次數"
    Me.Column3.Name = "Column3"
    '
    'Column15
    '
    DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle10.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Column15.DefaultCellStyle = DataGridViewCellStyle10
    Me.Column15.HeaderText = "遊戲點數合計"
    Me.Column15.Name = "Column15"
    Me.Column15.Width = 150
    '
    'Column4
    '
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle8.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Column4.DefaultCellStyle = DataGridViewCellStyle8
    Me.Column4.HeaderText = "次數合計"
    Me.Column4.Name = "Column4"
    '
    'Column1
    '
    DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle11.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Column1.DefaultCellStyle = DataGridViewCellStyle11
    Me.Column1.HeaderText = "會員營收比%"
    Me.Column1.Name = "Column1"
    Me.Column1.Width = 130
    '
    'Column5
    '
    DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle12.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
    Me.Column5.DefaultCellStyle = DataGridViewCellStyle12
    Me.Column5.HeaderText = "金額合計"
    Me.Column5.Name = "Column5"
    '
    'vipturnover
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1180, 710)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.UNPoint)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Grid1)
    Me.Name = "vipturnover"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "會員機台營收統計"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents rate As System.Windows.Forms.Label
  Friend WithEvents memberMON As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents funMON As System.Windows.Forms.Label
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents MONEY As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents byy As System.Windows.Forms.TextBox
  Friend WithEvents bmm As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents bdd As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents edd As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents eyy As System.Windows.Forms.TextBox
  Friend WithEvents Label24 As System.Windows.Forms.Label
  Friend WithEvents emm As System.Windows.Forms.TextBox
  Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents UNPoint As System.Windows.Forms.Label
  Friend WithEvents DataGridViewTextBoxColumn45 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn50 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn51 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
