<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class promolist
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
        Dim DataGridViewCellStyleX As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleJ As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyleK As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyleA As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyleB As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyleY As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyleA = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyleB = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleC As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleD As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleE As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleF As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleG As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleH As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyleI As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyleJ = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyleK = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(promolist))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.edd = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.emm = New System.Windows.Forms.TextBox()
        Me.eyy = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bdd = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.bmm = New System.Windows.Forms.TextBox()
        Me.byy = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sPrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.sPrintPre = New System.Windows.Forms.PrintPreviewDialog()
        Me.sPrintDia = New System.Windows.Forms.PrintDialog()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.edd)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.emm)
        Me.GroupBox1.Controls.Add(Me.eyy)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.bdd)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.bmm)
        Me.GroupBox1.Controls.Add(Me.byy)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(844, 72)
        Me.GroupBox1.TabIndex = 90
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(711, 15)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(107, 49)
        Me.Button2.TabIndex = 94
        Me.Button2.Text = "列印"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(523, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 24)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "/"
        '
        'edd
        '
        Me.edd.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.edd.Location = New System.Drawing.Point(546, 28)
        Me.edd.MaxLength = 2
        Me.edd.Name = "edd"
        Me.edd.Size = New System.Drawing.Size(40, 27)
        Me.edd.TabIndex = 92
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(442, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 24)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "/"
        '
        'emm
        '
        Me.emm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.emm.Location = New System.Drawing.Point(465, 28)
        Me.emm.MaxLength = 2
        Me.emm.Name = "emm"
        Me.emm.Size = New System.Drawing.Size(40, 27)
        Me.emm.TabIndex = 90
        '
        'eyy
        '
        Me.eyy.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.eyy.Location = New System.Drawing.Point(360, 28)
        Me.eyy.MaxLength = 4
        Me.eyy.Name = "eyy"
        Me.eyy.Size = New System.Drawing.Size(76, 27)
        Me.eyy.TabIndex = 89
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 26.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(320, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 35)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "~"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(251, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 24)
        Me.Label1.TabIndex = 87
        Me.Label1.Text = "/"
        '
        'bdd
        '
        Me.bdd.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.bdd.Location = New System.Drawing.Point(274, 28)
        Me.bdd.MaxLength = 2
        Me.bdd.Name = "bdd"
        Me.bdd.Size = New System.Drawing.Size(40, 27)
        Me.bdd.TabIndex = 86
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("新細明體", 12.0!)
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(615, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 49)
        Me.Button1.TabIndex = 85
        Me.Button1.Text = "確認"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(170, 28)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(17, 24)
        Me.Label24.TabIndex = 84
        Me.Label24.Text = "/"
        '
        'bmm
        '
        Me.bmm.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.bmm.Location = New System.Drawing.Point(193, 28)
        Me.bmm.MaxLength = 2
        Me.bmm.Name = "bmm"
        Me.bmm.Size = New System.Drawing.Size(40, 27)
        Me.bmm.TabIndex = 83
        '
        'byy
        '
        Me.byy.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.byy.Location = New System.Drawing.Point(88, 28)
        Me.byy.MaxLength = 4
        Me.byy.Name = "byy"
        Me.byy.Size = New System.Drawing.Size(76, 27)
        Me.byy.TabIndex = 82
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(6, 36)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 16)
        Me.Label20.TabIndex = 79
        Me.Label20.Text = "查尋日期"
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        Me.Grid1.AllowUserToResizeRows = False
        DataGridViewCellStyleX.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyleX
        DataGridViewCellStyleY.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyleY.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyleY.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyleY.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyleY.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyleY.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyleY.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyleY
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column10, Me.Column11, Me.Column12})
        DataGridViewCellStyleA.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyleA.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyleA.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyleA.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyleA.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyleA.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyleA.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid1.DefaultCellStyle = DataGridViewCellStyleA
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(3, 96)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyleB.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyleB.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyleB.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyleB.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyleB.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyleB.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyleB.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyleB
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(1315, 608)
        Me.Grid1.TabIndex = 89
        '
        'Column1
        '
        DataGridViewCellStyleC.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column1.DefaultCellStyle = DataGridViewCellStyleC
        Me.Column1.HeaderText = "日期時間"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 160
        '
        'Column2
        '
        DataGridViewCellStyleD.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column2.DefaultCellStyle = DataGridViewCellStyleD
        Me.Column2.HeaderText = "活動代碼"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        DataGridViewCellStyleE.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyleE
        Me.Column3.HeaderText = "活動名稱"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 200
        '
        'Column4
        '
        DataGridViewCellStyleF.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column4.DefaultCellStyle = DataGridViewCellStyleF
        Me.Column4.HeaderText = "會員代碼"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 120
        '
        'Column5
        '
        DataGridViewCellStyleG.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column5.DefaultCellStyle = DataGridViewCellStyleG
        Me.Column5.HeaderText = "彩票張數"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        DataGridViewCellStyleH.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column6.DefaultCellStyle = DataGridViewCellStyleH
        Me.Column6.HeaderText = "回饋點數"
        Me.Column6.Name = "Column6"
        '
        'Column7
        '
        DataGridViewCellStyleI.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column7.DefaultCellStyle = DataGridViewCellStyleI
        Me.Column7.HeaderText = "代幣枚數"
        Me.Column7.Name = "Column7"
        '
        'Column8
        '
        DataGridViewCellStyleJ.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column8.DefaultCellStyle = DataGridViewCellStyleJ
        Me.Column8.HeaderText = "其他"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 70
        '
        'Column10
        '
        DataGridViewCellStyleK.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column10.DefaultCellStyle = DataGridViewCellStyleK
        Me.Column10.HeaderText = "開卡者"
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.HeaderText = "卡片序號"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 120
        '
        'Column12
        '
        Me.Column12.HeaderText = "分店序號"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 180
        '
        'sPrintPre
        '
        Me.sPrintPre.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.sPrintPre.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.sPrintPre.ClientSize = New System.Drawing.Size(400, 300)
        Me.sPrintPre.Document = Me.sPrintDoc
        Me.sPrintPre.Enabled = True
        Me.sPrintPre.Icon = CType(resources.GetObject("sPrintPre.Icon"), System.Drawing.Icon)
        Me.sPrintPre.Name = "sPrintPre"
        Me.sPrintPre.UseAntiAlias = True
        Me.sPrintPre.Visible = False
        '
        'sPrintDia
        '
        Me.sPrintDia.Document = Me.sPrintDoc
        Me.sPrintDia.UseEXDialog = True
        '
        'promolist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1327, 712)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Grid1)
        Me.Name = "promolist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "會員活動促銷明細"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents edd As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents emm As System.Windows.Forms.TextBox
    Friend WithEvents eyy As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bdd As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents bmm As System.Windows.Forms.TextBox
    Friend WithEvents byy As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents sPrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents sPrintPre As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents sPrintDia As System.Windows.Forms.PrintDialog
End Class
