<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class promoset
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.credit = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.promo8 = New System.Windows.Forms.RadioButton()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bonus = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.promo7 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.wedok = New System.Windows.Forms.CheckBox()
        Me.thuok = New System.Windows.Forms.CheckBox()
        Me.satok = New System.Windows.Forms.CheckBox()
        Me.tueok = New System.Windows.Forms.CheckBox()
        Me.friok = New System.Windows.Forms.CheckBox()
        Me.monok = New System.Windows.Forms.CheckBox()
        Me.sunok = New System.Windows.Forms.CheckBox()
        Me.promo6 = New System.Windows.Forms.RadioButton()
        Me.promo5 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.endtime = New System.Windows.Forms.MaskedTextBox()
        Me.begtime = New System.Windows.Forms.MaskedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.startok = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.note = New System.Windows.Forms.TextBox()
        Me.points = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.promoname = New System.Windows.Forms.TextBox()
        Me.promono = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.promo3 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ticket = New System.Windows.Forms.TextBox()
        Me.promo4 = New System.Windows.Forms.RadioButton()
        Me.memonly = New System.Windows.Forms.CheckBox()
        Me.promo2 = New System.Windows.Forms.RadioButton()
        Me.nolim = New System.Windows.Forms.RadioButton()
        Me.money = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.daylim = New System.Windows.Forms.RadioButton()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.promofram = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.coin2 = New System.Windows.Forms.RadioButton()
        Me.coin1 = New System.Windows.Forms.RadioButton()
        Me.promoban = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.promo1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.nohoday = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.limqty = New System.Windows.Forms.TextBox()
        Me.qty = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.yearlim = New System.Windows.Forms.RadioButton()
        Me.monlim = New System.Windows.Forms.RadioButton()
        Me.weeklim = New System.Windows.Forms.RadioButton()
        Me.saveok = New System.Windows.Forms.Button()
        Me.FunFrm = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.promofram.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.FunFrm.SuspendLayout()
        Me.SuspendLayout()
        '
        'credit
        '
        Me.credit.BackColor = System.Drawing.Color.White
        Me.credit.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.credit.Location = New System.Drawing.Point(95, 141)
        Me.credit.Name = "credit"
        Me.credit.Size = New System.Drawing.Size(85, 27)
        Me.credit.TabIndex = 43
        Me.credit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(10, 141)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 16)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "購買點數"
        '
        'promo8
        '
        Me.promo8.AutoSize = True
        Me.promo8.Location = New System.Drawing.Point(410, 63)
        Me.promo8.Name = "promo8"
        Me.promo8.Size = New System.Drawing.Size(77, 20)
        Me.promo8.TabIndex = 41
        Me.promo8.TabStop = True
        Me.promo8.Text = "快速鍵"
        Me.promo8.UseVisualStyleBackColor = True
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        Me.Grid1.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(12, 11)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(415, 706)
        Me.Grid1.TabIndex = 17
        '
        'Column1
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column1.HeaderText = "活動代碼"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column2.HeaderText = "活動名稱"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 270
        '
        'bonus
        '
        Me.bonus.BackColor = System.Drawing.Color.White
        Me.bonus.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.bonus.Location = New System.Drawing.Point(92, 181)
        Me.bonus.MaxLength = 5
        Me.bonus.Name = "bonus"
        Me.bonus.Size = New System.Drawing.Size(88, 27)
        Me.bonus.TabIndex = 40
        Me.bonus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(10, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 16)
        Me.Label11.TabIndex = 39
        Me.Label11.Text = "贈送點數"
        '
        'promo7
        '
        Me.promo7.AutoSize = True
        Me.promo7.Location = New System.Drawing.Point(294, 63)
        Me.promo7.Name = "promo7"
        Me.promo7.Size = New System.Drawing.Size(14, 13)
        Me.promo7.TabIndex = 38
        Me.promo7.TabStop = True
        Me.promo7.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.wedok)
        Me.GroupBox4.Controls.Add(Me.thuok)
        Me.GroupBox4.Controls.Add(Me.satok)
        Me.GroupBox4.Controls.Add(Me.tueok)
        Me.GroupBox4.Controls.Add(Me.friok)
        Me.GroupBox4.Controls.Add(Me.monok)
        Me.GroupBox4.Controls.Add(Me.sunok)
        Me.GroupBox4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(15, 203)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(541, 62)
        Me.GroupBox4.TabIndex = 27
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "星期限制"
        '
        'wedok
        '
        Me.wedok.AutoSize = True
        Me.wedok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.wedok.Location = New System.Drawing.Point(247, 26)
        Me.wedok.Name = "wedok"
        Me.wedok.Size = New System.Drawing.Size(61, 20)
        Me.wedok.TabIndex = 33
        Me.wedok.Text = "週三"
        Me.wedok.UseVisualStyleBackColor = True
        '
        'thuok
        '
        Me.thuok.AutoSize = True
        Me.thuok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.thuok.Location = New System.Drawing.Point(319, 26)
        Me.thuok.Name = "thuok"
        Me.thuok.Size = New System.Drawing.Size(61, 20)
        Me.thuok.TabIndex = 32
        Me.thuok.Text = "週四"
        Me.thuok.UseVisualStyleBackColor = True
        '
        'satok
        '
        Me.satok.AutoSize = True
        Me.satok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.satok.Location = New System.Drawing.Point(474, 26)
        Me.satok.Name = "satok"
        Me.satok.Size = New System.Drawing.Size(61, 20)
        Me.satok.TabIndex = 31
        Me.satok.Text = "週六"
        Me.satok.UseVisualStyleBackColor = True
        '
        'tueok
        '
        Me.tueok.AutoSize = True
        Me.tueok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.tueok.Location = New System.Drawing.Point(164, 26)
        Me.tueok.Name = "tueok"
        Me.tueok.Size = New System.Drawing.Size(61, 20)
        Me.tueok.TabIndex = 30
        Me.tueok.Text = "週二"
        Me.tueok.UseVisualStyleBackColor = True
        '
        'friok
        '
        Me.friok.AutoSize = True
        Me.friok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.friok.Location = New System.Drawing.Point(396, 26)
        Me.friok.Name = "friok"
        Me.friok.Size = New System.Drawing.Size(61, 20)
        Me.friok.TabIndex = 29
        Me.friok.Text = "週五"
        Me.friok.UseVisualStyleBackColor = True
        '
        'monok
        '
        Me.monok.AutoSize = True
        Me.monok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.monok.Location = New System.Drawing.Point(79, 26)
        Me.monok.Name = "monok"
        Me.monok.Size = New System.Drawing.Size(61, 20)
        Me.monok.TabIndex = 28
        Me.monok.Text = "週一"
        Me.monok.UseVisualStyleBackColor = True
        '
        'sunok
        '
        Me.sunok.AutoSize = True
        Me.sunok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.sunok.Location = New System.Drawing.Point(6, 26)
        Me.sunok.Name = "sunok"
        Me.sunok.Size = New System.Drawing.Size(61, 20)
        Me.sunok.TabIndex = 27
        Me.sunok.Text = "週日"
        Me.sunok.UseVisualStyleBackColor = True
        '
        'promo6
        '
        Me.promo6.AutoSize = True
        Me.promo6.Location = New System.Drawing.Point(171, 63)
        Me.promo6.Name = "promo6"
        Me.promo6.Size = New System.Drawing.Size(14, 13)
        Me.promo6.TabIndex = 37
        Me.promo6.TabStop = True
        Me.promo6.UseVisualStyleBackColor = True
        '
        'promo5
        '
        Me.promo5.AutoSize = True
        Me.promo5.Location = New System.Drawing.Point(6, 63)
        Me.promo5.Name = "promo5"
        Me.promo5.Size = New System.Drawing.Size(14, 13)
        Me.promo5.TabIndex = 36
        Me.promo5.TabStop = True
        Me.promo5.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.endtime)
        Me.GroupBox3.Controls.Add(Me.begtime)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(15, 139)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(449, 64)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "活動期間"
        '
        'endtime
        '
        Me.endtime.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.endtime.Location = New System.Drawing.Point(260, 24)
        Me.endtime.Mask = "0000-00-00 00:00"
        Me.endtime.Name = "endtime"
        Me.endtime.Size = New System.Drawing.Size(183, 36)
        Me.endtime.TabIndex = 26
        '
        'begtime
        '
        Me.begtime.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.begtime.Location = New System.Drawing.Point(13, 26)
        Me.begtime.Mask = "0000-00-00 00:00"
        Me.begtime.Name = "begtime"
        Me.begtime.Size = New System.Drawing.Size(183, 36)
        Me.begtime.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("新細明體", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(214, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 27)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "~"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'startok
        '
        Me.startok.AutoSize = True
        Me.startok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.startok.ForeColor = System.Drawing.Color.Blue
        Me.startok.Location = New System.Drawing.Point(411, 18)
        Me.startok.Name = "startok"
        Me.startok.Size = New System.Drawing.Size(61, 20)
        Me.startok.TabIndex = 26
        Me.startok.Text = "啟用"
        Me.startok.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(244, 161)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 16)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "贈積點數"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(297, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 16)
        Me.Label8.TabIndex = 34
        '
        'note
        '
        Me.note.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.note.Location = New System.Drawing.Point(94, 78)
        Me.note.MaxLength = 255
        Me.note.Multiline = True
        Me.note.Name = "note"
        Me.note.Size = New System.Drawing.Size(370, 69)
        Me.note.TabIndex = 22
        '
        'points
        '
        Me.points.BackColor = System.Drawing.Color.White
        Me.points.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.points.Location = New System.Drawing.Point(354, 158)
        Me.points.Name = "points"
        Me.points.Size = New System.Drawing.Size(66, 27)
        Me.points.TabIndex = 33
        Me.points.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(46, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 16)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "說明"
        '
        'promoname
        '
        Me.promoname.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.promoname.Location = New System.Drawing.Point(94, 46)
        Me.promoname.MaxLength = 20
        Me.promoname.Name = "promoname"
        Me.promoname.Size = New System.Drawing.Size(370, 27)
        Me.promoname.TabIndex = 6
        '
        'promono
        '
        Me.promono.BackColor = System.Drawing.Color.White
        Me.promono.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.promono.Location = New System.Drawing.Point(94, 16)
        Me.promono.MaxLength = 10
        Me.promono.Name = "promono"
        Me.promono.ReadOnly = True
        Me.promono.Size = New System.Drawing.Size(101, 26)
        Me.promono.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "活動名稱"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(12, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "活動代碼"
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button7.Location = New System.Drawing.Point(483, 95)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(73, 45)
        Me.Button7.TabIndex = 1
        Me.Button7.Text = "取消"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'promo3
        '
        Me.promo3.AutoSize = True
        Me.promo3.Location = New System.Drawing.Point(296, 26)
        Me.promo3.Name = "promo3"
        Me.promo3.Size = New System.Drawing.Size(94, 20)
        Me.promo3.TabIndex = 4
        Me.promo3.TabStop = True
        Me.promo3.Text = "生日活動"
        Me.promo3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(244, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 16)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "贈彩票張數"
        '
        'ticket
        '
        Me.ticket.BackColor = System.Drawing.Color.White
        Me.ticket.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ticket.Location = New System.Drawing.Point(354, 111)
        Me.ticket.Name = "ticket"
        Me.ticket.Size = New System.Drawing.Size(66, 27)
        Me.ticket.TabIndex = 31
        Me.ticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'promo4
        '
        Me.promo4.AutoSize = True
        Me.promo4.Location = New System.Drawing.Point(410, 26)
        Me.promo4.Name = "promo4"
        Me.promo4.Size = New System.Drawing.Size(14, 13)
        Me.promo4.TabIndex = 30
        Me.promo4.TabStop = True
        Me.promo4.UseVisualStyleBackColor = True
        '
        'memonly
        '
        Me.memonly.AutoSize = True
        Me.memonly.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.memonly.Location = New System.Drawing.Point(342, 223)
        Me.memonly.Name = "memonly"
        Me.memonly.Size = New System.Drawing.Size(78, 20)
        Me.memonly.TabIndex = 29
        Me.memonly.Text = "限會員"
        Me.memonly.UseVisualStyleBackColor = True
        '
        'promo2
        '
        Me.promo2.AutoSize = True
        Me.promo2.Location = New System.Drawing.Point(167, 26)
        Me.promo2.Name = "promo2"
        Me.promo2.Size = New System.Drawing.Size(77, 20)
        Me.promo2.TabIndex = 21
        Me.promo2.TabStop = True
        Me.promo2.Text = "來店禮"
        Me.promo2.UseVisualStyleBackColor = True
        '
        'nolim
        '
        Me.nolim.AutoSize = True
        Me.nolim.Location = New System.Drawing.Point(6, 28)
        Me.nolim.Name = "nolim"
        Me.nolim.Size = New System.Drawing.Size(60, 20)
        Me.nolim.TabIndex = 0
        Me.nolim.TabStop = True
        Me.nolim.Text = "不限"
        Me.nolim.UseVisualStyleBackColor = True
        '
        'money
        '
        Me.money.BackColor = System.Drawing.Color.White
        Me.money.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.money.Location = New System.Drawing.Point(92, 103)
        Me.money.Name = "money"
        Me.money.Size = New System.Drawing.Size(91, 27)
        Me.money.TabIndex = 20
        Me.money.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(10, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "購買金額"
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(309, 18)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(86, 54)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "全部活動"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'daylim
        '
        Me.daylim.AutoSize = True
        Me.daylim.Location = New System.Drawing.Point(65, 28)
        Me.daylim.Name = "daylim"
        Me.daylim.Size = New System.Drawing.Size(77, 20)
        Me.daylim.TabIndex = 1
        Me.daylim.TabStop = True
        Me.daylim.Text = "限每日"
        Me.daylim.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button5.Location = New System.Drawing.Point(411, 18)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(86, 54)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "有效活動"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'promofram
        '
        Me.promofram.Controls.Add(Me.Panel1)
        Me.promofram.Controls.Add(Me.GroupBox6)
        Me.promofram.Controls.Add(Me.GroupBox5)
        Me.promofram.Controls.Add(Me.GroupBox4)
        Me.promofram.Controls.Add(Me.startok)
        Me.promofram.Controls.Add(Me.GroupBox3)
        Me.promofram.Controls.Add(Me.note)
        Me.promofram.Controls.Add(Me.Label10)
        Me.promofram.Controls.Add(Me.promoname)
        Me.promofram.Controls.Add(Me.promono)
        Me.promofram.Controls.Add(Me.Label2)
        Me.promofram.Controls.Add(Me.Label1)
        Me.promofram.Controls.Add(Me.Button7)
        Me.promofram.Controls.Add(Me.saveok)
        Me.promofram.Enabled = False
        Me.promofram.Location = New System.Drawing.Point(433, 11)
        Me.promofram.Name = "promofram"
        Me.promofram.Size = New System.Drawing.Size(563, 613)
        Me.promofram.TabIndex = 18
        Me.promofram.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.coin2)
        Me.Panel1.Controls.Add(Me.coin1)
        Me.Panel1.Controls.Add(Me.promoban)
        Me.Panel1.Location = New System.Drawing.Point(201, 13)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(204, 29)
        Me.Panel1.TabIndex = 32
        '
        'coin2
        '
        Me.coin2.AutoSize = True
        Me.coin2.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.coin2.Location = New System.Drawing.Point(139, 7)
        Me.coin2.Name = "coin2"
        Me.coin2.Size = New System.Drawing.Size(62, 16)
        Me.coin2.TabIndex = 33
        Me.coin2.TabStop = True
        Me.coin2.Text = "B.售幣"
        Me.coin2.UseVisualStyleBackColor = True
        '
        'coin1
        '
        Me.coin1.AutoSize = True
        Me.coin1.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.coin1.Location = New System.Drawing.Point(45, 7)
        Me.coin1.Name = "coin1"
        Me.coin1.Size = New System.Drawing.Size(92, 16)
        Me.coin1.TabIndex = 32
        Me.coin1.TabStop = True
        Me.coin1.Text = "A. 會員活動"
        Me.coin1.UseVisualStyleBackColor = True
        '
        'promoban
        '
        Me.promoban.BackColor = System.Drawing.Color.White
        Me.promoban.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.promoban.ForeColor = System.Drawing.Color.Red
        Me.promoban.Location = New System.Drawing.Point(7, 4)
        Me.promoban.MaxLength = 10
        Me.promoban.Name = "promoban"
        Me.promoban.ReadOnly = True
        Me.promoban.Size = New System.Drawing.Size(29, 22)
        Me.promoban.TabIndex = 31
        Me.promoban.Text = "A"
        Me.promoban.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.credit)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.promo8)
        Me.GroupBox6.Controls.Add(Me.bonus)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.promo7)
        Me.GroupBox6.Controls.Add(Me.promo6)
        Me.GroupBox6.Controls.Add(Me.promo5)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.points)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.ticket)
        Me.GroupBox6.Controls.Add(Me.promo4)
        Me.GroupBox6.Controls.Add(Me.memonly)
        Me.GroupBox6.Controls.Add(Me.promo2)
        Me.GroupBox6.Controls.Add(Me.money)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.promo3)
        Me.GroupBox6.Controls.Add(Me.promo1)
        Me.GroupBox6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(15, 368)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(542, 254)
        Me.GroupBox6.TabIndex = 29
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "活動"
        '
        'promo1
        '
        Me.promo1.AutoSize = True
        Me.promo1.BackColor = System.Drawing.SystemColors.Control
        Me.promo1.Location = New System.Drawing.Point(6, 28)
        Me.promo1.Name = "promo1"
        Me.promo1.Size = New System.Drawing.Size(94, 20)
        Me.promo1.TabIndex = 0
        Me.promo1.TabStop = True
        Me.promo1.Text = "儲值優惠"
        Me.promo1.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.nohoday)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.limqty)
        Me.GroupBox5.Controls.Add(Me.qty)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.yearlim)
        Me.GroupBox5.Controls.Add(Me.monlim)
        Me.GroupBox5.Controls.Add(Me.weeklim)
        Me.GroupBox5.Controls.Add(Me.daylim)
        Me.GroupBox5.Controls.Add(Me.nolim)
        Me.GroupBox5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(15, 266)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(542, 96)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "活動限制"
        '
        'nohoday
        '
        Me.nohoday.AutoSize = True
        Me.nohoday.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.nohoday.Location = New System.Drawing.Point(375, 64)
        Me.nohoday.Name = "nohoday"
        Me.nohoday.Size = New System.Drawing.Size(112, 20)
        Me.nohoday.TabIndex = 27
        Me.nohoday.Text = "限平日使用"
        Me.nohoday.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(393, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 16)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "次數限制"
        '
        'limqty
        '
        Me.limqty.BackColor = System.Drawing.Color.White
        Me.limqty.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.limqty.Location = New System.Drawing.Point(468, 23)
        Me.limqty.Name = "limqty"
        Me.limqty.Size = New System.Drawing.Size(53, 27)
        Me.limqty.TabIndex = 21
        Me.limqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'qty
        '
        Me.qty.BackColor = System.Drawing.Color.White
        Me.qty.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.qty.Location = New System.Drawing.Point(231, 62)
        Me.qty.Name = "qty"
        Me.qty.Size = New System.Drawing.Size(53, 27)
        Me.qty.TabIndex = 20
        Me.qty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(9, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 16)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "可使用總次數(0為不限次數)"
        '
        'yearlim
        '
        Me.yearlim.AutoSize = True
        Me.yearlim.Location = New System.Drawing.Point(303, 28)
        Me.yearlim.Name = "yearlim"
        Me.yearlim.Size = New System.Drawing.Size(77, 20)
        Me.yearlim.TabIndex = 4
        Me.yearlim.TabStop = True
        Me.yearlim.Text = "限每年"
        Me.yearlim.UseVisualStyleBackColor = True
        '
        'monlim
        '
        Me.monlim.AutoSize = True
        Me.monlim.Location = New System.Drawing.Point(229, 28)
        Me.monlim.Name = "monlim"
        Me.monlim.Size = New System.Drawing.Size(77, 20)
        Me.monlim.TabIndex = 3
        Me.monlim.TabStop = True
        Me.monlim.Text = "限每月"
        Me.monlim.UseVisualStyleBackColor = True
        '
        'weeklim
        '
        Me.weeklim.AutoSize = True
        Me.weeklim.Enabled = False
        Me.weeklim.Location = New System.Drawing.Point(148, 28)
        Me.weeklim.Name = "weeklim"
        Me.weeklim.Size = New System.Drawing.Size(77, 20)
        Me.weeklim.TabIndex = 2
        Me.weeklim.TabStop = True
        Me.weeklim.Text = "限每週"
        Me.weeklim.UseVisualStyleBackColor = True
        '
        'saveok
        '
        Me.saveok.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.saveok.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.saveok.Location = New System.Drawing.Point(483, 21)
        Me.saveok.Name = "saveok"
        Me.saveok.Size = New System.Drawing.Size(73, 45)
        Me.saveok.TabIndex = 0
        Me.saveok.Text = "存檔"
        Me.saveok.UseVisualStyleBackColor = True
        '
        'FunFrm
        '
        Me.FunFrm.Controls.Add(Me.Button5)
        Me.FunFrm.Controls.Add(Me.Button4)
        Me.FunFrm.Controls.Add(Me.Button3)
        Me.FunFrm.Controls.Add(Me.Button2)
        Me.FunFrm.Controls.Add(Me.Button1)
        Me.FunFrm.Location = New System.Drawing.Point(433, 630)
        Me.FunFrm.Name = "FunFrm"
        Me.FunFrm.Size = New System.Drawing.Size(563, 87)
        Me.FunFrm.TabIndex = 19
        Me.FunFrm.TabStop = False
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(208, 18)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(86, 54)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "修改"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(107, 18)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(86, 54)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "刪除"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(15, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(86, 54)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "新增"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'promoset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 729)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.promofram)
        Me.Controls.Add(Me.FunFrm)
        Me.Name = "promoset"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "會員儲值套餐設定"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.promofram.ResumeLayout(False)
        Me.promofram.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.FunFrm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents credit As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents promo8 As System.Windows.Forms.RadioButton
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bonus As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents promo7 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents wedok As System.Windows.Forms.CheckBox
    Friend WithEvents thuok As System.Windows.Forms.CheckBox
    Friend WithEvents satok As System.Windows.Forms.CheckBox
    Friend WithEvents tueok As System.Windows.Forms.CheckBox
    Friend WithEvents friok As System.Windows.Forms.CheckBox
    Friend WithEvents monok As System.Windows.Forms.CheckBox
    Friend WithEvents sunok As System.Windows.Forms.CheckBox
    Friend WithEvents promo6 As System.Windows.Forms.RadioButton
    Friend WithEvents promo5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents endtime As System.Windows.Forms.MaskedTextBox
    Friend WithEvents begtime As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents startok As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents note As System.Windows.Forms.TextBox
    Friend WithEvents points As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents promoname As System.Windows.Forms.TextBox
    Friend WithEvents promono As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents promo3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ticket As System.Windows.Forms.TextBox
    Friend WithEvents promo4 As System.Windows.Forms.RadioButton
    Friend WithEvents memonly As System.Windows.Forms.CheckBox
    Friend WithEvents promo2 As System.Windows.Forms.RadioButton
    Friend WithEvents nolim As System.Windows.Forms.RadioButton
    Friend WithEvents money As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents daylim As System.Windows.Forms.RadioButton
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents promofram As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents promo1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents nohoday As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents limqty As System.Windows.Forms.TextBox
    Friend WithEvents qty As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents yearlim As System.Windows.Forms.RadioButton
    Friend WithEvents monlim As System.Windows.Forms.RadioButton
    Friend WithEvents weeklim As System.Windows.Forms.RadioButton
    Friend WithEvents saveok As System.Windows.Forms.Button
    Friend WithEvents FunFrm As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents promoban As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents coin2 As System.Windows.Forms.RadioButton
    Friend WithEvents coin1 As System.Windows.Forms.RadioButton
End Class
