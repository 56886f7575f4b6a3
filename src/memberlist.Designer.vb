<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class memberlist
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
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.amount = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Toyear = New System.Windows.Forms.TextBox()
        Me.Frmyear = New System.Windows.Forms.TextBox()
        Me.all07 = New System.Windows.Forms.RadioButton()
        Me.all06 = New System.Windows.Forms.RadioButton()
        Me.all05 = New System.Windows.Forms.RadioButton()
        Me.all04 = New System.Windows.Forms.RadioButton()
        Me.all03 = New System.Windows.Forms.RadioButton()
        Me.all02 = New System.Windows.Forms.RadioButton()
        Me.all01 = New System.Windows.Forms.RadioButton()
        Me.all00 = New System.Windows.Forms.RadioButton()
        Me.exportdata = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Promo_times = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.sex2 = New System.Windows.Forms.RadioButton()
        Me.sex1 = New System.Windows.Forms.RadioButton()
        Me.sex0 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Ticket = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.birth = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.money = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'amount
        '
        Me.amount.AutoSize = True
        Me.amount.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.amount.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.amount.Location = New System.Drawing.Point(886, 71)
        Me.amount.Name = "amount"
        Me.amount.Size = New System.Drawing.Size(17, 16)
        Me.amount.TabIndex = 40
        Me.amount.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(104, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 16)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "~"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(305, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 16)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Birthday"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.Toyear)
        Me.GroupBox7.Controls.Add(Me.Frmyear)
        Me.GroupBox7.Controls.Add(Me.all07)
        Me.GroupBox7.Controls.Add(Me.all06)
        Me.GroupBox7.Controls.Add(Me.all05)
        Me.GroupBox7.Controls.Add(Me.all04)
        Me.GroupBox7.Controls.Add(Me.all03)
        Me.GroupBox7.Controls.Add(Me.all02)
        Me.GroupBox7.Controls.Add(Me.all01)
        Me.GroupBox7.Controls.Add(Me.all00)
        Me.GroupBox7.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 50)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(538, 79)
        Me.GroupBox7.TabIndex = 37
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "搜尋年齡範圍"
        '
        'Toyear
        '
        Me.Toyear.Location = New System.Drawing.Point(127, 48)
        Me.Toyear.Name = "Toyear"
        Me.Toyear.Size = New System.Drawing.Size(56, 27)
        Me.Toyear.TabIndex = 23
        Me.Toyear.Text = "100"
        Me.Toyear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Frmyear
        '
        Me.Frmyear.Location = New System.Drawing.Point(42, 48)
        Me.Frmyear.Name = "Frmyear"
        Me.Frmyear.Size = New System.Drawing.Size(56, 27)
        Me.Frmyear.TabIndex = 22
        Me.Frmyear.Text = "0"
        Me.Frmyear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'all07
        '
        Me.all07.AutoSize = True
        Me.all07.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all07.Location = New System.Drawing.Point(474, 19)
        Me.all07.Name = "all07"
        Me.all07.Size = New System.Drawing.Size(63, 20)
        Me.all07.TabIndex = 13
        Me.all07.Text = "70-79"
        Me.all07.UseVisualStyleBackColor = True
        Me.all07.Visible = False
        '
        'all06
        '
        Me.all06.AutoSize = True
        Me.all06.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all06.Location = New System.Drawing.Point(406, 19)
        Me.all06.Name = "all06"
        Me.all06.Size = New System.Drawing.Size(63, 20)
        Me.all06.TabIndex = 12
        Me.all06.Text = "60-69"
        Me.all06.UseVisualStyleBackColor = True
        Me.all06.Visible = False
        '
        'all05
        '
        Me.all05.AutoSize = True
        Me.all05.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all05.Location = New System.Drawing.Point(337, 19)
        Me.all05.Name = "all05"
        Me.all05.Size = New System.Drawing.Size(63, 20)
        Me.all05.TabIndex = 11
        Me.all05.Text = "50-59"
        Me.all05.UseVisualStyleBackColor = True
        Me.all05.Visible = False
        '
        'all04
        '
        Me.all04.AutoSize = True
        Me.all04.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all04.Location = New System.Drawing.Point(268, 19)
        Me.all04.Name = "all04"
        Me.all04.Size = New System.Drawing.Size(63, 20)
        Me.all04.TabIndex = 10
        Me.all04.Text = "40-49"
        Me.all04.UseVisualStyleBackColor = True
        Me.all04.Visible = False
        '
        'all03
        '
        Me.all03.AutoSize = True
        Me.all03.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all03.Location = New System.Drawing.Point(207, 19)
        Me.all03.Name = "all03"
        Me.all03.Size = New System.Drawing.Size(63, 20)
        Me.all03.TabIndex = 9
        Me.all03.Text = "30-39"
        Me.all03.UseVisualStyleBackColor = True
        Me.all03.Visible = False
        '
        'all02
        '
        Me.all02.AutoSize = True
        Me.all02.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all02.Location = New System.Drawing.Point(138, 19)
        Me.all02.Name = "all02"
        Me.all02.Size = New System.Drawing.Size(63, 20)
        Me.all02.TabIndex = 8
        Me.all02.Text = "20-29"
        Me.all02.UseVisualStyleBackColor = True
        Me.all02.Visible = False
        '
        'all01
        '
        Me.all01.AutoSize = True
        Me.all01.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all01.Location = New System.Drawing.Point(69, 19)
        Me.all01.Name = "all01"
        Me.all01.Size = New System.Drawing.Size(63, 20)
        Me.all01.TabIndex = 7
        Me.all01.Text = "10-19"
        Me.all01.UseVisualStyleBackColor = True
        Me.all01.Visible = False
        '
        'all00
        '
        Me.all00.AutoSize = True
        Me.all00.Checked = True
        Me.all00.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.all00.Location = New System.Drawing.Point(7, 19)
        Me.all00.Name = "all00"
        Me.all00.Size = New System.Drawing.Size(58, 20)
        Me.all00.TabIndex = 6
        Me.all00.TabStop = True
        Me.all00.Text = "全部"
        Me.all00.UseVisualStyleBackColor = True
        Me.all00.Visible = False
        '
        'exportdata
        '
        Me.exportdata.Enabled = False
        Me.exportdata.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.exportdata.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.exportdata.Location = New System.Drawing.Point(1207, 12)
        Me.exportdata.Name = "exportdata"
        Me.exportdata.Size = New System.Drawing.Size(126, 41)
        Me.exportdata.TabIndex = 34
        Me.exportdata.Text = "Excel匯出"
        Me.exportdata.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(759, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 16)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "搜尋人次:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(952, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(132, 16)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "符合條件總人數:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(759, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "總人數:"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Promo_times)
        Me.GroupBox8.Controls.Add(Me.Label7)
        Me.GroupBox8.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.GroupBox8.Location = New System.Drawing.Point(627, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(144, 53)
        Me.GroupBox8.TabIndex = 38
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "活動次數"
        Me.GroupBox8.UseCompatibleTextRendering = True
        '
        'Promo_times
        '
        Me.Promo_times.Font = New System.Drawing.Font("新細明體", 11.25!)
        Me.Promo_times.Location = New System.Drawing.Point(23, 20)
        Me.Promo_times.Name = "Promo_times"
        Me.Promo_times.Size = New System.Drawing.Size(53, 25)
        Me.Promo_times.TabIndex = 8
        Me.Promo_times.Text = "5"
        Me.Promo_times.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(82, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 16)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "次以上"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(1059, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(142, 43)
        Me.Button3.TabIndex = 39
        Me.Button3.Text = "以消費金額篩選"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(1104, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 16)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "0"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(777, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(126, 43)
        Me.Button2.TabIndex = 30
        Me.Button2.Text = "會員資料統計"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.sex2)
        Me.GroupBox1.Controls.Add(Me.sex1)
        Me.GroupBox1.Controls.Add(Me.sex0)
        Me.GroupBox1.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(150, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(292, 49)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "性別"
        '
        'sex2
        '
        Me.sex2.AutoSize = True
        Me.sex2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.sex2.Location = New System.Drawing.Point(219, 19)
        Me.sex2.Name = "sex2"
        Me.sex2.Size = New System.Drawing.Size(58, 20)
        Me.sex2.TabIndex = 8
        Me.sex2.Text = "女性"
        Me.sex2.UseVisualStyleBackColor = True
        '
        'sex1
        '
        Me.sex1.AutoSize = True
        Me.sex1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.sex1.Location = New System.Drawing.Point(137, 18)
        Me.sex1.Name = "sex1"
        Me.sex1.Size = New System.Drawing.Size(58, 20)
        Me.sex1.TabIndex = 7
        Me.sex1.Text = "男性"
        Me.sex1.UseVisualStyleBackColor = True
        '
        'sex0
        '
        Me.sex0.AutoSize = True
        Me.sex0.Checked = True
        Me.sex0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.sex0.Location = New System.Drawing.Point(24, 18)
        Me.sex0.Name = "sex0"
        Me.sex0.Size = New System.Drawing.Size(90, 20)
        Me.sex0.TabIndex = 6
        Me.sex0.TabStop = True
        Me.sex0.Text = "不分性別"
        Me.sex0.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(886, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 16)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "0"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(909, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(143, 41)
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "以彩票張數篩選"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Ticket
        '
        Me.Ticket.Location = New System.Drawing.Point(6, 20)
        Me.Ticket.Name = "Ticket"
        Me.Ticket.Size = New System.Drawing.Size(70, 27)
        Me.Ticket.TabIndex = 8
        Me.Ticket.Text = "30000"
        Me.Ticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(82, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "張數以上"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.birth)
        Me.GroupBox2.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(119, 52)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "生日"
        Me.GroupBox2.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(82, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "月"
        '
        'birth
        '
        Me.birth.FormattingEnabled = True
        Me.birth.Location = New System.Drawing.Point(6, 20)
        Me.birth.Name = "birth"
        Me.birth.Size = New System.Drawing.Size(70, 24)
        Me.birth.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Ticket)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.GroupBox3.Location = New System.Drawing.Point(448, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(173, 52)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "彩票張數"
        Me.GroupBox3.UseCompatibleTextRendering = True
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle34
        Me.Grid1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle35.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle35
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column15, Me.Column4, Me.Column2, Me.Column14, Me.Column6, Me.Column5, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column12, Me.Column13, Me.Column11})
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle36.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid1.DefaultCellStyle = DataGridViewCellStyle36
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(12, 131)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle37
        DataGridViewCellStyle38.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.RowsDefaultCellStyle = DataGridViewCellStyle38
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(1321, 569)
        Me.Grid1.TabIndex = 23
        '
        'Column1
        '
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle39
        Me.Column1.HeaderText = "發卡分店"
        Me.Column1.Name = "Column1"
        '
        'Column3
        '
        Me.Column3.HeaderText = "會員卡號"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 120
        '
        'Column15
        '
        Me.Column15.HeaderText = "卡片序號"
        Me.Column15.Name = "Column15"
        Me.Column15.Width = 130
        '
        'Column4
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle40
        Me.Column4.HeaderText = "彩票張數"
        Me.Column4.Name = "Column4"
        '
        'Column2
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle41
        Me.Column2.HeaderText = "遊戲點數"
        Me.Column2.Name = "Column2"
        '
        'Column14
        '
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column14.DefaultCellStyle = DataGridViewCellStyle42
        Me.Column14.HeaderText = "累計金額"
        Me.Column14.Name = "Column14"
        '
        'Column6
        '
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle43
        Me.Column6.HeaderText = "交易日期"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 200
        '
        'Column5
        '
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle44
        Me.Column5.HeaderText = "會員姓名"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 110
        '
        'Column7
        '
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle45
        Me.Column7.HeaderText = "出生日期"
        Me.Column7.Name = "Column7"
        '
        'Column8
        '
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle46
        Me.Column8.HeaderText = "姓別"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 80
        '
        'Column9
        '
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle47
        Me.Column9.HeaderText = "電話"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 130
        '
        'Column10
        '
        Me.Column10.HeaderText = "居住地"
        Me.Column10.Name = "Column10"
        '
        'Column12
        '
        Me.Column12.HeaderText = "市區鄉鎮"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 130
        '
        'Column13
        '
        Me.Column13.HeaderText = "路名"
        Me.Column13.Name = "Column13"
        Me.Column13.Width = 300
        '
        'Column11
        '
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle48
        Me.Column11.HeaderText = "活動次數"
        Me.Column11.Name = "Column11"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.money)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.GroupBox4.Location = New System.Drawing.Point(556, 62)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(173, 52)
        Me.GroupBox4.TabIndex = 42
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "消費金額"
        Me.GroupBox4.UseCompatibleTextRendering = True
        '
        'money
        '
        Me.money.Location = New System.Drawing.Point(6, 20)
        Me.money.Name = "money"
        Me.money.Size = New System.Drawing.Size(96, 27)
        Me.money.TabIndex = 8
        Me.money.Text = "3000"
        Me.money.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(108, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "元以上"
        '
        'memberlist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1343, 712)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.amount)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.exportdata)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Grid1)
        Me.Name = "memberlist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "會員資料統計"
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents amount As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Toyear As System.Windows.Forms.TextBox
    Friend WithEvents Frmyear As System.Windows.Forms.TextBox
    Friend WithEvents all07 As System.Windows.Forms.RadioButton
    Friend WithEvents all06 As System.Windows.Forms.RadioButton
    Friend WithEvents all05 As System.Windows.Forms.RadioButton
    Friend WithEvents all04 As System.Windows.Forms.RadioButton
    Friend WithEvents all03 As System.Windows.Forms.RadioButton
    Friend WithEvents all02 As System.Windows.Forms.RadioButton
    Friend WithEvents all01 As System.Windows.Forms.RadioButton
    Friend WithEvents all00 As System.Windows.Forms.RadioButton
    Friend WithEvents exportdata As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Promo_times As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents sex2 As System.Windows.Forms.RadioButton
    Friend WithEvents sex1 As System.Windows.Forms.RadioButton
    Friend WithEvents sex0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Ticket As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents birth As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents money As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
