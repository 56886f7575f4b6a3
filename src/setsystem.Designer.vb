<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class setsystem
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
        Me.area = New System.Windows.Forms.TextBox
        Me.icnoser = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.booth = New System.Windows.Forms.TextBox
        Me.localremote = New System.Windows.Forms.TextBox
        Me.brano = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.branch = New System.Windows.Forms.TextBox
        Me.Set04 = New System.Windows.Forms.GroupBox
        Me.uptime = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.rate = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.creditvalue = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.coin = New System.Windows.Forms.TextBox
        Me.newticket = New System.Windows.Forms.TextBox
        Me.point = New System.Windows.Forms.TextBox
        Me.loseqty = New System.Windows.Forms.TextBox
        Me.useday = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.sname = New System.Windows.Forms.TextBox
        Me.readerb = New System.Windows.Forms.ComboBox
        Me.readera = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.urlhost = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.urllocal = New System.Windows.Forms.TextBox
        Me.spath = New System.Windows.Forms.TextBox
        Me.barcode = New System.Windows.Forms.ComboBox
        Me.ticketprinter = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.eaterd = New System.Windows.Forms.TextBox
        Me.eaterc = New System.Windows.Forms.TextBox
        Me.lcda = New System.Windows.Forms.TextBox
        Me.eaterb = New System.Windows.Forms.TextBox
        Me.eatera = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chPos = New System.Windows.Forms.CheckBox
        Me.elecoinonly = New System.Windows.Forms.CheckBox
        Me.autoeaterok = New System.Windows.Forms.CheckBox
        Me.icreader = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Set01 = New System.Windows.Forms.GroupBox
        Me.misid = New System.Windows.Forms.TextBox
        Me.misip = New System.Windows.Forms.TextBox
        Me.mispw = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cloudy = New System.Windows.Forms.CheckBox
        Me.Set02 = New System.Windows.Forms.GroupBox
        Me.mis2user = New System.Windows.Forms.TextBox
        Me.mis2ip = New System.Windows.Forms.TextBox
        Me.password2 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Set03 = New System.Windows.Forms.GroupBox
        Me.id = New System.Windows.Forms.TextBox
        Me.ip = New System.Windows.Forms.TextBox
        Me.pass = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Subcard = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.cometimes = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.lcoinout = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.qrcip = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.smallurl = New System.Windows.Forms.TextBox
        Me.smallurl1 = New System.Windows.Forms.Label
        Me.exRate = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Set04.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Set01.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Set02.SuspendLayout()
        Me.Set03.SuspendLayout()
        Me.SuspendLayout()
        '
        'area
        '
        Me.area.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.area.Location = New System.Drawing.Point(455, 81)
        Me.area.MaxLength = 1
        Me.area.Name = "area"
        Me.area.Size = New System.Drawing.Size(32, 27)
        Me.area.TabIndex = 31
        Me.area.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'icnoser
        '
        Me.icnoser.BackColor = System.Drawing.Color.White
        Me.icnoser.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.icnoser.Location = New System.Drawing.Point(237, 84)
        Me.icnoser.Name = "icnoser"
        Me.icnoser.Size = New System.Drawing.Size(100, 27)
        Me.icnoser.TabIndex = 33
        Me.icnoser.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label26.Location = New System.Drawing.Point(346, 89)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(76, 16)
        Me.Label26.TabIndex = 32
        Me.Label26.Text = "國碼語系"
        '
        'booth
        '
        Me.booth.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.booth.Location = New System.Drawing.Point(455, 114)
        Me.booth.MaxLength = 1
        Me.booth.Name = "booth"
        Me.booth.Size = New System.Drawing.Size(32, 27)
        Me.booth.TabIndex = 30
        Me.booth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'localremote
        '
        Me.localremote.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.localremote.Location = New System.Drawing.Point(125, 111)
        Me.localremote.Name = "localremote"
        Me.localremote.Size = New System.Drawing.Size(32, 27)
        Me.localremote.TabIndex = 29
        Me.localremote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'brano
        '
        Me.brano.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.brano.Location = New System.Drawing.Point(103, 83)
        Me.brano.MaxLength = 4
        Me.brano.Name = "brano"
        Me.brano.Size = New System.Drawing.Size(114, 27)
        Me.brano.TabIndex = 27
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(13, 174)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 16)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "圖檔路徑"
        '
        'branch
        '
        Me.branch.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.branch.Location = New System.Drawing.Point(103, 56)
        Me.branch.Name = "branch"
        Me.branch.Size = New System.Drawing.Size(251, 27)
        Me.branch.TabIndex = 26
        '
        'Set04
        '
        Me.Set04.Controls.Add(Me.uptime)
        Me.Set04.Controls.Add(Me.Label22)
        Me.Set04.Controls.Add(Me.rate)
        Me.Set04.Controls.Add(Me.Label29)
        Me.Set04.Controls.Add(Me.creditvalue)
        Me.Set04.Controls.Add(Me.Label28)
        Me.Set04.Controls.Add(Me.coin)
        Me.Set04.Controls.Add(Me.newticket)
        Me.Set04.Controls.Add(Me.point)
        Me.Set04.Controls.Add(Me.loseqty)
        Me.Set04.Controls.Add(Me.useday)
        Me.Set04.Controls.Add(Me.Label15)
        Me.Set04.Controls.Add(Me.Label8)
        Me.Set04.Controls.Add(Me.Label7)
        Me.Set04.Controls.Add(Me.Label12)
        Me.Set04.Controls.Add(Me.Label6)
        Me.Set04.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Set04.Location = New System.Drawing.Point(514, 0)
        Me.Set04.Name = "Set04"
        Me.Set04.Size = New System.Drawing.Size(285, 268)
        Me.Set04.TabIndex = 35
        Me.Set04.TabStop = False
        '
        'uptime
        '
        Me.uptime.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.uptime.Location = New System.Drawing.Point(167, 231)
        Me.uptime.Name = "uptime"
        Me.uptime.Size = New System.Drawing.Size(101, 27)
        Me.uptime.TabIndex = 38
        Me.uptime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(6, 239)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(144, 16)
        Me.Label22.TabIndex = 37
        Me.Label22.Text = " 自動上傳間隔(分)"
        '
        'rate
        '
        Me.rate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.rate.Location = New System.Drawing.Point(164, 204)
        Me.rate.Name = "rate"
        Me.rate.Size = New System.Drawing.Size(101, 27)
        Me.rate.TabIndex = 36
        Me.rate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label29.Location = New System.Drawing.Point(15, 212)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(81, 16)
        Me.Label29.TabIndex = 35
        Me.Label29.Text = "代幣/點數"
        '
        'creditvalue
        '
        Me.creditvalue.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.creditvalue.Location = New System.Drawing.Point(162, 174)
        Me.creditvalue.Name = "creditvalue"
        Me.creditvalue.Size = New System.Drawing.Size(101, 27)
        Me.creditvalue.TabIndex = 34
        Me.creditvalue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(20, 179)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(76, 16)
        Me.Label28.TabIndex = 33
        Me.Label28.Text = "點數單價"
        '
        'coin
        '
        Me.coin.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.coin.Location = New System.Drawing.Point(162, 142)
        Me.coin.Name = "coin"
        Me.coin.Size = New System.Drawing.Size(101, 27)
        Me.coin.TabIndex = 32
        Me.coin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'newticket
        '
        Me.newticket.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.newticket.Location = New System.Drawing.Point(162, 111)
        Me.newticket.Name = "newticket"
        Me.newticket.Size = New System.Drawing.Size(101, 27)
        Me.newticket.TabIndex = 31
        Me.newticket.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'point
        '
        Me.point.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.point.Location = New System.Drawing.Point(164, 78)
        Me.point.Name = "point"
        Me.point.Size = New System.Drawing.Size(101, 27)
        Me.point.TabIndex = 30
        Me.point.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'loseqty
        '
        Me.loseqty.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.loseqty.Location = New System.Drawing.Point(162, 48)
        Me.loseqty.Name = "loseqty"
        Me.loseqty.Size = New System.Drawing.Size(101, 27)
        Me.loseqty.TabIndex = 29
        Me.loseqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'useday
        '
        Me.useday.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.useday.Location = New System.Drawing.Point(162, 12)
        Me.useday.Name = "useday"
        Me.useday.Size = New System.Drawing.Size(101, 27)
        Me.useday.TabIndex = 28
        Me.useday.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(10, 122)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(127, 16)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "新卡抵用彩票數"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(20, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 16)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "代幣單價"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(10, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "小數點位數"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(10, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 16)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "兌換誤差張數"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(10, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 16)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "兌換券有效天數"
        '
        'sname
        '
        Me.sname.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.sname.Location = New System.Drawing.Point(103, 26)
        Me.sname.Name = "sname"
        Me.sname.Size = New System.Drawing.Size(384, 27)
        Me.sname.TabIndex = 25
        '
        'readerb
        '
        Me.readerb.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.readerb.FormattingEnabled = True
        Me.readerb.Location = New System.Drawing.Point(152, 54)
        Me.readerb.Name = "readerb"
        Me.readerb.Size = New System.Drawing.Size(360, 24)
        Me.readerb.TabIndex = 10
        '
        'readera
        '
        Me.readera.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.readera.FormattingEnabled = True
        Me.readera.Location = New System.Drawing.Point(152, 15)
        Me.readera.Name = "readera"
        Me.readera.Size = New System.Drawing.Size(360, 24)
        Me.readera.TabIndex = 9
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(7, 116)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 16)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "兌換券出單機"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(7, 88)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(93, 16)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "條碼列印機"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(346, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "櫃台代碼"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(7, 57)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 16)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "客戶端讀卡機"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(163, 117)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(170, 16)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "0.Off Line  1.On Line "
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(6, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Remote Data"
        '
        'urlhost
        '
        Me.urlhost.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.urlhost.Location = New System.Drawing.Point(95, 231)
        Me.urlhost.Name = "urlhost"
        Me.urlhost.Size = New System.Drawing.Size(405, 27)
        Me.urlhost.TabIndex = 42
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(15, 204)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(81, 16)
        Me.Label30.TabIndex = 39
        Me.Label30.Text = "URL/local"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(963, 504)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(101, 40)
        Me.Button2.TabIndex = 37
        Me.Button2.Text = "取消"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(825, 504)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(101, 40)
        Me.Button1.TabIndex = 36
        Me.Button1.Text = "存檔"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'urllocal
        '
        Me.urllocal.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.urllocal.Location = New System.Drawing.Point(95, 201)
        Me.urllocal.Name = "urllocal"
        Me.urllocal.Size = New System.Drawing.Size(405, 27)
        Me.urllocal.TabIndex = 40
        '
        'spath
        '
        Me.spath.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.spath.Location = New System.Drawing.Point(95, 168)
        Me.spath.Name = "spath"
        Me.spath.Size = New System.Drawing.Size(405, 27)
        Me.spath.TabIndex = 38
        '
        'barcode
        '
        Me.barcode.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.barcode.FormattingEnabled = True
        Me.barcode.Location = New System.Drawing.Point(152, 88)
        Me.barcode.Name = "barcode"
        Me.barcode.Size = New System.Drawing.Size(360, 24)
        Me.barcode.TabIndex = 11
        '
        'ticketprinter
        '
        Me.ticketprinter.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ticketprinter.FormattingEnabled = True
        Me.ticketprinter.Location = New System.Drawing.Point(152, 118)
        Me.ticketprinter.Name = "ticketprinter"
        Me.ticketprinter.Size = New System.Drawing.Size(360, 24)
        Me.ticketprinter.TabIndex = 12
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(7, 23)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 16)
        Me.Label27.TabIndex = 13
        Me.Label27.Text = "感應卡讀卡機"
        '
        'eaterd
        '
        Me.eaterd.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.eaterd.Location = New System.Drawing.Point(172, 105)
        Me.eaterd.Name = "eaterd"
        Me.eaterd.Size = New System.Drawing.Size(32, 27)
        Me.eaterd.TabIndex = 32
        Me.eaterd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'eaterc
        '
        Me.eaterc.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.eaterc.Location = New System.Drawing.Point(172, 77)
        Me.eaterc.Name = "eaterc"
        Me.eaterc.Size = New System.Drawing.Size(32, 27)
        Me.eaterc.TabIndex = 31
        Me.eaterc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lcda
        '
        Me.lcda.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lcda.Location = New System.Drawing.Point(190, 59)
        Me.lcda.Name = "lcda"
        Me.lcda.Size = New System.Drawing.Size(32, 27)
        Me.lcda.TabIndex = 30
        Me.lcda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'eaterb
        '
        Me.eaterb.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.eaterb.Location = New System.Drawing.Point(172, 54)
        Me.eaterb.Name = "eaterb"
        Me.eaterb.Size = New System.Drawing.Size(32, 27)
        Me.eaterb.TabIndex = 30
        Me.eaterb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'eatera
        '
        Me.eatera.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.eatera.Location = New System.Drawing.Point(172, 26)
        Me.eatera.Name = "eatera"
        Me.eatera.Size = New System.Drawing.Size(32, 27)
        Me.eatera.TabIndex = 29
        Me.eatera.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chPos)
        Me.GroupBox2.Controls.Add(Me.elecoinonly)
        Me.GroupBox2.Controls.Add(Me.autoeaterok)
        Me.GroupBox2.Controls.Add(Me.icreader)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.lcda)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(807, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(233, 171)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        '
        'chPos
        '
        Me.chPos.AutoSize = True
        Me.chPos.ForeColor = System.Drawing.Color.Red
        Me.chPos.Location = New System.Drawing.Point(23, 133)
        Me.chPos.Name = "chPos"
        Me.chPos.Size = New System.Drawing.Size(125, 20)
        Me.chPos.TabIndex = 54
        Me.chPos.Text = "POS機型專用"
        Me.chPos.UseVisualStyleBackColor = True
        '
        'elecoinonly
        '
        Me.elecoinonly.AutoSize = True
        Me.elecoinonly.ForeColor = System.Drawing.Color.Blue
        Me.elecoinonly.Location = New System.Drawing.Point(23, 38)
        Me.elecoinonly.Name = "elecoinonly"
        Me.elecoinonly.Size = New System.Drawing.Size(146, 20)
        Me.elecoinonly.TabIndex = 53
        Me.elecoinonly.Text = "僅限使用電子幣"
        Me.elecoinonly.UseVisualStyleBackColor = True
        '
        'autoeaterok
        '
        Me.autoeaterok.AutoSize = True
        Me.autoeaterok.Location = New System.Drawing.Point(23, 8)
        Me.autoeaterok.Name = "autoeaterok"
        Me.autoeaterok.Size = New System.Drawing.Size(146, 20)
        Me.autoeaterok.TabIndex = 52
        Me.autoeaterok.Text = "接受自助存票券"
        Me.autoeaterok.UseVisualStyleBackColor = True
        '
        'icreader
        '
        Me.icreader.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.icreader.Location = New System.Drawing.Point(195, 92)
        Me.icreader.Name = "icreader"
        Me.icreader.Size = New System.Drawing.Size(32, 27)
        Me.icreader.TabIndex = 32
        Me.icreader.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(21, 102)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(152, 16)
        Me.Label23.TabIndex = 31
        Me.Label23.Text = "晶片卡讀卡機 COM"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(20, 69)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(140, 16)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "交易客顯器 COM:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(6, 116)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(127, 16)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "數票機(4) COM:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.eaterd)
        Me.GroupBox1.Controls.Add(Me.eaterc)
        Me.GroupBox1.Controls.Add(Me.eaterb)
        Me.GroupBox1.Controls.Add(Me.eatera)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(805, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(229, 150)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "數票機 Com Port"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(6, 88)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(127, 16)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "數票機(3) COM:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(6, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(127, 16)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "數票機(2) COM:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(6, 29)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(127, 16)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "數票機(1) COM:"
        '
        'Set01
        '
        Me.Set01.Controls.Add(Me.misid)
        Me.Set01.Controls.Add(Me.misip)
        Me.Set01.Controls.Add(Me.mispw)
        Me.Set01.Controls.Add(Me.Label11)
        Me.Set01.Controls.Add(Me.Label10)
        Me.Set01.Controls.Add(Me.Label9)
        Me.Set01.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Set01.ForeColor = System.Drawing.Color.Blue
        Me.Set01.Location = New System.Drawing.Point(11, 432)
        Me.Set01.Name = "Set01"
        Me.Set01.Size = New System.Drawing.Size(320, 125)
        Me.Set01.TabIndex = 32
        Me.Set01.TabStop = False
        Me.Set01.Text = "處贈品主機"
        '
        'misid
        '
        Me.misid.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.misid.Location = New System.Drawing.Point(100, 60)
        Me.misid.Name = "misid"
        Me.misid.Size = New System.Drawing.Size(130, 27)
        Me.misid.TabIndex = 29
        '
        'misip
        '
        Me.misip.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.misip.Location = New System.Drawing.Point(69, 27)
        Me.misip.Name = "misip"
        Me.misip.Size = New System.Drawing.Size(245, 27)
        Me.misip.TabIndex = 28
        '
        'mispw
        '
        Me.mispw.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.mispw.Location = New System.Drawing.Point(100, 93)
        Me.mispw.Name = "mispw"
        Me.mispw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.mispw.Size = New System.Drawing.Size(130, 27)
        Me.mispw.TabIndex = 30
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(9, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 16)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Password"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(9, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "User ID"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(6, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "MIS IP"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.ticketprinter)
        Me.GroupBox5.Controls.Add(Me.barcode)
        Me.GroupBox5.Controls.Add(Me.readerb)
        Me.GroupBox5.Controls.Add(Me.readera)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox5.ForeColor = System.Drawing.Color.Red
        Me.GroupBox5.Location = New System.Drawing.Point(11, 266)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(552, 149)
        Me.GroupBox5.TabIndex = 34
        Me.GroupBox5.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(7, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "公司名稱"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(7, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "分店名稱"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(7, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "分店代碼"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label31.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label31.Location = New System.Drawing.Point(13, 234)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(89, 16)
        Me.Label31.TabIndex = 41
        Me.Label31.Text = "URL/HOST"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cloudy)
        Me.GroupBox4.Controls.Add(Me.area)
        Me.GroupBox4.Controls.Add(Me.icnoser)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.booth)
        Me.GroupBox4.Controls.Add(Me.localremote)
        Me.GroupBox4.Controls.Add(Me.brano)
        Me.GroupBox4.Controls.Add(Me.branch)
        Me.GroupBox4.Controls.Add(Me.sname)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox4.Location = New System.Drawing.Point(11, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(497, 162)
        Me.GroupBox4.TabIndex = 33
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "基本資料"
        '
        'cloudy
        '
        Me.cloudy.AutoSize = True
        Me.cloudy.Checked = True
        Me.cloudy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cloudy.ForeColor = System.Drawing.Color.Red
        Me.cloudy.Location = New System.Drawing.Point(10, 136)
        Me.cloudy.Name = "cloudy"
        Me.cloudy.Size = New System.Drawing.Size(95, 20)
        Me.cloudy.TabIndex = 34
        Me.cloudy.Text = "允許跨店"
        Me.cloudy.UseVisualStyleBackColor = True
        '
        'Set02
        '
        Me.Set02.Controls.Add(Me.mis2user)
        Me.Set02.Controls.Add(Me.mis2ip)
        Me.Set02.Controls.Add(Me.password2)
        Me.Set02.Controls.Add(Me.Label32)
        Me.Set02.Controls.Add(Me.Label33)
        Me.Set02.Controls.Add(Me.Label34)
        Me.Set02.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Set02.ForeColor = System.Drawing.Color.Red
        Me.Set02.Location = New System.Drawing.Point(805, 354)
        Me.Set02.Name = "Set02"
        Me.Set02.Size = New System.Drawing.Size(320, 133)
        Me.Set02.TabIndex = 43
        Me.Set02.TabStop = False
        Me.Set02.Text = "總公司ERP主機"
        '
        'mis2user
        '
        Me.mis2user.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.mis2user.Location = New System.Drawing.Point(98, 60)
        Me.mis2user.Name = "mis2user"
        Me.mis2user.Size = New System.Drawing.Size(130, 27)
        Me.mis2user.TabIndex = 29
        '
        'mis2ip
        '
        Me.mis2ip.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.mis2ip.Location = New System.Drawing.Point(77, 27)
        Me.mis2ip.Name = "mis2ip"
        Me.mis2ip.Size = New System.Drawing.Size(236, 27)
        Me.mis2ip.TabIndex = 28
        '
        'password2
        '
        Me.password2.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.password2.Location = New System.Drawing.Point(98, 93)
        Me.password2.Name = "password2"
        Me.password2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password2.Size = New System.Drawing.Size(130, 27)
        Me.password2.TabIndex = 30
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label32.Location = New System.Drawing.Point(9, 96)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(75, 16)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Password"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label33.Location = New System.Drawing.Point(9, 63)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(64, 16)
        Me.Label33.TabIndex = 10
        Me.Label33.Text = "User ID"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label34.Location = New System.Drawing.Point(6, 30)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(57, 16)
        Me.Label34.TabIndex = 9
        Me.Label34.Text = "MIS IP"
        '
        'Set03
        '
        Me.Set03.Controls.Add(Me.id)
        Me.Set03.Controls.Add(Me.ip)
        Me.Set03.Controls.Add(Me.pass)
        Me.Set03.Controls.Add(Me.Label35)
        Me.Set03.Controls.Add(Me.Label36)
        Me.Set03.Controls.Add(Me.Label37)
        Me.Set03.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Set03.Location = New System.Drawing.Point(377, 432)
        Me.Set03.Name = "Set03"
        Me.Set03.Size = New System.Drawing.Size(400, 121)
        Me.Set03.TabIndex = 44
        Me.Set03.TabStop = False
        Me.Set03.Text = "處圖檔主機"
        '
        'id
        '
        Me.id.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.id.Location = New System.Drawing.Point(100, 60)
        Me.id.Name = "id"
        Me.id.Size = New System.Drawing.Size(130, 27)
        Me.id.TabIndex = 29
        '
        'ip
        '
        Me.ip.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ip.Location = New System.Drawing.Point(69, 26)
        Me.ip.Name = "ip"
        Me.ip.Size = New System.Drawing.Size(313, 27)
        Me.ip.TabIndex = 28
        '
        'pass
        '
        Me.pass.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.pass.Location = New System.Drawing.Point(100, 93)
        Me.pass.Name = "pass"
        Me.pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pass.Size = New System.Drawing.Size(130, 27)
        Me.pass.TabIndex = 30
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label35.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label35.Location = New System.Drawing.Point(9, 96)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(75, 16)
        Me.Label35.TabIndex = 11
        Me.Label35.Text = "Password"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label36.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label36.Location = New System.Drawing.Point(9, 63)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 16)
        Me.Label36.TabIndex = 10
        Me.Label36.Text = "User ID"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label37.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label37.Location = New System.Drawing.Point(6, 30)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(57, 16)
        Me.Label37.TabIndex = 9
        Me.Label37.Text = "MIS IP"
        '
        'Subcard
        '
        Me.Subcard.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Subcard.Location = New System.Drawing.Point(699, 281)
        Me.Subcard.Name = "Subcard"
        Me.Subcard.Size = New System.Drawing.Size(61, 27)
        Me.Subcard.TabIndex = 46
        Me.Subcard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label38.ForeColor = System.Drawing.Color.Red
        Me.Label38.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label38.Location = New System.Drawing.Point(558, 289)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(93, 16)
        Me.Label38.TabIndex = 45
        Me.Label38.Text = "附屬卡單價"
        '
        'cometimes
        '
        Me.cometimes.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cometimes.Location = New System.Drawing.Point(698, 314)
        Me.cometimes.MaxLength = 4
        Me.cometimes.Name = "cometimes"
        Me.cometimes.Size = New System.Drawing.Size(61, 27)
        Me.cometimes.TabIndex = 51
        Me.cometimes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label39.Location = New System.Drawing.Point(558, 317)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 16)
        Me.Label39.TabIndex = 50
        Me.Label39.Text = "附卡張數上限"
        '
        'lcoinout
        '
        Me.lcoinout.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lcoinout.Location = New System.Drawing.Point(703, 351)
        Me.lcoinout.MaxLength = 4
        Me.lcoinout.Name = "lcoinout"
        Me.lcoinout.Size = New System.Drawing.Size(61, 27)
        Me.lcoinout.TabIndex = 52
        Me.lcoinout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label40.ForeColor = System.Drawing.Color.Red
        Me.Label40.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label40.Location = New System.Drawing.Point(558, 354)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(139, 16)
        Me.Label40.TabIndex = 53
        Me.Label40.Text = "限售幣出幣(枚數)"
        '
        'qrcip
        '
        Me.qrcip.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.qrcip.Location = New System.Drawing.Point(114, 563)
        Me.qrcip.Name = "qrcip"
        Me.qrcip.Size = New System.Drawing.Size(240, 27)
        Me.qrcip.TabIndex = 55
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label41.Location = New System.Drawing.Point(18, 569)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(80, 13)
        Me.Label41.TabIndex = 54
        Me.Label41.Text = "QR Code/ IP"
        '
        'smallurl
        '
        Me.smallurl.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.smallurl.Location = New System.Drawing.Point(492, 563)
        Me.smallurl.Name = "smallurl"
        Me.smallurl.Size = New System.Drawing.Size(268, 27)
        Me.smallurl.TabIndex = 57
        '
        'smallurl1
        '
        Me.smallurl1.AutoSize = True
        Me.smallurl1.Font = New System.Drawing.Font("新細明體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.smallurl1.ForeColor = System.Drawing.Color.Black
        Me.smallurl1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.smallurl1.Location = New System.Drawing.Point(374, 569)
        Me.smallurl1.Name = "smallurl1"
        Me.smallurl1.Size = New System.Drawing.Size(102, 13)
        Me.smallurl1.TabIndex = 56
        Me.smallurl1.Text = " 小程序主機/ IP"
        '
        'exRate
        '
        Me.exRate.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.exRate.Location = New System.Drawing.Point(703, 384)
        Me.exRate.MaxLength = 4
        Me.exRate.Name = "exRate"
        Me.exRate.Size = New System.Drawing.Size(61, 27)
        Me.exRate.TabIndex = 59
        Me.exRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label42.Location = New System.Drawing.Point(558, 387)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(76, 16)
        Me.Label42.TabIndex = 58
        Me.Label42.Text = "會員折數"
        '
        'setsystem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1125, 616)
        Me.Controls.Add(Me.exRate)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.smallurl)
        Me.Controls.Add(Me.smallurl1)
        Me.Controls.Add(Me.qrcip)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.lcoinout)
        Me.Controls.Add(Me.cometimes)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Subcard)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Set03)
        Me.Controls.Add(Me.Set02)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Set04)
        Me.Controls.Add(Me.urlhost)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Set01)
        Me.Controls.Add(Me.urllocal)
        Me.Controls.Add(Me.spath)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.GroupBox4)
        Me.Name = "setsystem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "參數設定"
        Me.Set04.ResumeLayout(False)
        Me.Set04.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Set01.ResumeLayout(False)
        Me.Set01.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Set02.ResumeLayout(False)
        Me.Set02.PerformLayout()
        Me.Set03.ResumeLayout(False)
        Me.Set03.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents area As System.Windows.Forms.TextBox
    Friend WithEvents icnoser As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents booth As System.Windows.Forms.TextBox
    Friend WithEvents localremote As System.Windows.Forms.TextBox
    Friend WithEvents brano As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents branch As System.Windows.Forms.TextBox
    Friend WithEvents Set04 As System.Windows.Forms.GroupBox
    Friend WithEvents rate As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents creditvalue As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents coin As System.Windows.Forms.TextBox
    Friend WithEvents newticket As System.Windows.Forms.TextBox
    Friend WithEvents point As System.Windows.Forms.TextBox
    Friend WithEvents loseqty As System.Windows.Forms.TextBox
    Friend WithEvents useday As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents sname As System.Windows.Forms.TextBox
    Friend WithEvents readerb As System.Windows.Forms.ComboBox
    Friend WithEvents readera As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents urlhost As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents urllocal As System.Windows.Forms.TextBox
    Friend WithEvents spath As System.Windows.Forms.TextBox
    Friend WithEvents barcode As System.Windows.Forms.ComboBox
    Friend WithEvents ticketprinter As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents eaterd As System.Windows.Forms.TextBox
    Friend WithEvents eaterc As System.Windows.Forms.TextBox
    Friend WithEvents lcda As System.Windows.Forms.TextBox
    Friend WithEvents eaterb As System.Windows.Forms.TextBox
    Friend WithEvents eatera As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Set01 As System.Windows.Forms.GroupBox
    Friend WithEvents misid As System.Windows.Forms.TextBox
    Friend WithEvents misip As System.Windows.Forms.TextBox
    Friend WithEvents mispw As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Set02 As System.Windows.Forms.GroupBox
    Friend WithEvents mis2user As System.Windows.Forms.TextBox
    Friend WithEvents mis2ip As System.Windows.Forms.TextBox
    Friend WithEvents password2 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Set03 As System.Windows.Forms.GroupBox
    Friend WithEvents id As System.Windows.Forms.TextBox
    Friend WithEvents ip As System.Windows.Forms.TextBox
    Friend WithEvents pass As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents icreader As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents uptime As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Subcard As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cometimes As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents autoeaterok As System.Windows.Forms.CheckBox
    Friend WithEvents cloudy As System.Windows.Forms.CheckBox
    Friend WithEvents elecoinonly As System.Windows.Forms.CheckBox
    Friend WithEvents lcoinout As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents qrcip As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents smallurl As System.Windows.Forms.TextBox
    Friend WithEvents smallurl1 As System.Windows.Forms.Label
    Friend WithEvents chPos As System.Windows.Forms.CheckBox
    Friend WithEvents exRate As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
End Class
