Partial Class substock
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(substock))
        Dim DataGridViewCellStyle142 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle143 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle144 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle145 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle146 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle147 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle148 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle149 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle150 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle151 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.mm = New System.Windows.Forms.TextBox()
        Me.yy = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Col0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.tprecost = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.trestcost = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.trtncost = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tsalecost = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbeuse = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tlost = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ttalking = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.reportprinter = New System.Windows.Forms.ComboBox()
        Me.sPrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.sPrintPre = New System.Windows.Forms.PrintPreviewDialog()
        Me.sPrintDia = New System.Windows.Forms.PrintDialog()
        Me.useprinter = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'mm
        '
        resources.ApplyResources(Me.mm, "mm")
        Me.mm.Name = "mm"
        '
        'yy
        '
        resources.ApplyResources(Me.yy, "yy")
        Me.yy.Name = "yy"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Name = "Label20"
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        Me.Grid1.AllowUserToResizeRows = False
        DataGridViewCellStyle142.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle142
        DataGridViewCellStyle143.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle143.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle143.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle143.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle143.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle143.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle143.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle143
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col0, Me.Col1, Me.Col2, Me.Col3, Me.Col4, Me.Col5, Me.Col6, Me.Col7, Me.Col8, Me.Col9, Me.Col10, Me.Col11, Me.Col12, Me.Col13, Me.Col14, Me.Col15, Me.Col16, Me.Col17, Me.Col18, Me.Col19, Me.Col20, Me.Col21, Me.Col22})
        DataGridViewCellStyle144.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle144.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle144.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle144.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle144.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle144.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle144.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid1.DefaultCellStyle = DataGridViewCellStyle144
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        resources.ApplyResources(Me.Grid1, "Grid1")
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle145.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle145.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle145.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle145.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle145.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle145.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle145.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle145
        Me.Grid1.RowTemplate.Height = 24
        '
        'Col0
        '
        DataGridViewCellStyle146.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Col0.DefaultCellStyle = DataGridViewCellStyle146
        resources.ApplyResources(Me.Col0, "Col0")
        Me.Col0.Name = "Col0"
        '
        'Col1
        '
        resources.ApplyResources(Me.Col1, "Col1")
        Me.Col1.Name = "Col1"
        '
        'Col2
        '
        resources.ApplyResources(Me.Col2, "Col2")
        Me.Col2.Name = "Col2"
        '
        'Col3
        '
        DataGridViewCellStyle147.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Col3.DefaultCellStyle = DataGridViewCellStyle147
        resources.ApplyResources(Me.Col3, "Col3")
        Me.Col3.Name = "Col3"
        '
        'Col4
        '
        DataGridViewCellStyle148.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle148.Format = "N4"
        DataGridViewCellStyle148.NullValue = "0"
        Me.Col4.DefaultCellStyle = DataGridViewCellStyle148
        resources.ApplyResources(Me.Col4, "Col4")
        Me.Col4.Name = "Col4"
        '
        'Col5
        '
        DataGridViewCellStyle149.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle149.Format = "N4"
        DataGridViewCellStyle149.NullValue = "0"
        Me.Col5.DefaultCellStyle = DataGridViewCellStyle149
        resources.ApplyResources(Me.Col5, "Col5")
        Me.Col5.Name = "Col5"
        '
        'Col6
        '
        DataGridViewCellStyle150.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col6.DefaultCellStyle = DataGridViewCellStyle150
        resources.ApplyResources(Me.Col6, "Col6")
        Me.Col6.Name = "Col6"
        '
        'Col7
        '
        DataGridViewCellStyle151.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col7.DefaultCellStyle = DataGridViewCellStyle151
        resources.ApplyResources(Me.Col7, "Col7")
        Me.Col7.Name = "Col7"
        '
        'Col8
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col8.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.Col8, "Col8")
        Me.Col8.Name = "Col8"
        '
        'Col9
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col9.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.Col9, "Col9")
        Me.Col9.Name = "Col9"
        '
        'Col10
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col10.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.Col10, "Col10")
        Me.Col10.Name = "Col10"
        '
        'Col11
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col11.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.Col11, "Col11")
        Me.Col11.Name = "Col11"
        '
        'Col12
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col12.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.Col12, "Col12")
        Me.Col12.Name = "Col12"
        '
        'Col13
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col13.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.Col13, "Col13")
        Me.Col13.Name = "Col13"
        '
        'Col14
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col14.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.Col14, "Col14")
        Me.Col14.Name = "Col14"
        '
        'Col15
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col15.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.Col15, "Col15")
        Me.Col15.Name = "Col15"
        '
        'Col16
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col16.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.Col16, "Col16")
        Me.Col16.Name = "Col16"
        '
        'Col17
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col17.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.Col17, "Col17")
        Me.Col17.Name = "Col17"
        '
        'Col18
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col18.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.Col18, "Col18")
        Me.Col18.Name = "Col18"
        '
        'Col19
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col19.DefaultCellStyle = DataGridViewCellStyle12
        resources.ApplyResources(Me.Col19, "Col19")
        Me.Col19.Name = "Col19"
        '
        'Col20
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col20.DefaultCellStyle = DataGridViewCellStyle13
        resources.ApplyResources(Me.Col20, "Col20")
        Me.Col20.Name = "Col20"
        '
        'Col21
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col21.DefaultCellStyle = DataGridViewCellStyle14
        resources.ApplyResources(Me.Col21, "Col21")
        Me.Col21.Name = "Col21"
        '
        'Col22
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Col22.DefaultCellStyle = DataGridViewCellStyle15
        resources.ApplyResources(Me.Col22, "Col22")
        Me.Col22.Name = "Col22"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.mm)
        Me.GroupBox1.Controls.Add(Me.yy)
        Me.GroupBox1.Controls.Add(Me.Label20)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'tprecost
        '
        Me.tprecost.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tprecost, "tprecost")
        Me.tprecost.Name = "tprecost"
        Me.tprecost.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'trestcost
        '
        Me.trestcost.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.trestcost, "trestcost")
        Me.trestcost.Name = "trestcost"
        Me.trestcost.ReadOnly = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Name = "Label3"
        '
        'trtncost
        '
        Me.trtncost.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.trtncost, "trtncost")
        Me.trtncost.Name = "trtncost"
        Me.trtncost.ReadOnly = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Name = "Label4"
        '
        'tsalecost
        '
        Me.tsalecost.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tsalecost, "tsalecost")
        Me.tsalecost.Name = "tsalecost"
        Me.tsalecost.ReadOnly = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Name = "Label5"
        '
        'tbeuse
        '
        Me.tbeuse.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tbeuse, "tbeuse")
        Me.tbeuse.Name = "tbeuse"
        Me.tbeuse.ReadOnly = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Name = "Label6"
        '
        'tlost
        '
        Me.tlost.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.tlost, "tlost")
        Me.tlost.Name = "tlost"
        Me.tlost.ReadOnly = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Name = "Label7"
        '
        'ttalking
        '
        Me.ttalking.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ttalking, "ttalking")
        Me.ttalking.Name = "ttalking"
        Me.ttalking.ReadOnly = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Name = "Label8"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'reportprinter
        '
        resources.ApplyResources(Me.reportprinter, "reportprinter")
        Me.reportprinter.FormattingEnabled = True
        Me.reportprinter.Name = "reportprinter"
        '
        'sPrintPre
        '
        resources.ApplyResources(Me.sPrintPre, "sPrintPre")
        Me.sPrintPre.Document = Me.sPrintDoc
        Me.sPrintPre.Name = "sPrintPre"
        Me.sPrintPre.UseAntiAlias = True
        '
        'sPrintDia
        '
        Me.sPrintDia.AllowCurrentPage = True
        Me.sPrintDia.AllowSelection = True
        Me.sPrintDia.AllowSomePages = True
        Me.sPrintDia.Document = Me.sPrintDoc
        Me.sPrintDia.PrintToFile = True
        Me.sPrintDia.UseEXDialog = True
        '
        'useprinter
        '
        resources.ApplyResources(Me.useprinter, "useprinter")
        Me.useprinter.ForeColor = System.Drawing.Color.Blue
        Me.useprinter.Name = "useprinter"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Name = "Label9"
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'substock
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.reportprinter)
        Me.Controls.Add(Me.useprinter)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ttalking)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tlost)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbeuse)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tsalecost)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.trtncost)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.trestcost)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tprecost)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "substock"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents mm As System.Windows.Forms.TextBox
    Friend WithEvents yy As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents tprecost As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents trestcost As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents trtncost As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tsalecost As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbeuse As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tlost As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ttalking As System.Windows.Forms.TextBox
End Class
