<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class subtradelist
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
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.fullname = New System.Windows.Forms.Panel
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.BTicket = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Bcredit = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.all = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.brano = New System.Windows.Forms.Label
        Me.Ticket = New System.Windows.Forms.Label
        Me.oldticket = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.point = New System.Windows.Forms.Label
        Me.issuedate = New System.Windows.Forms.Label
        Me.card_no = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.member_no = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Memberno = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.credit = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Grid2 = New System.Windows.Forms.DataGridView
        Me.head1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.head2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.head3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.head4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.head5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fullname.SuspendLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeColumns = False
        DataGridViewCellStyle49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle49.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle49
        Me.Grid1.BackgroundColor = System.Drawing.Color.White
        Me.Grid1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle31.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column12, Me.Column1, Me.Column6, Me.Column2, Me.Column7, Me.Column3, Me.Column8, Me.Column4, Me.Column5, Me.Column9, Me.Column10, Me.Column11})
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle32.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid1.DefaultCellStyle = DataGridViewCellStyle32
        Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid1.Location = New System.Drawing.Point(12, 180)
        Me.Grid1.Name = "Grid1"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle33
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid1.RowsDefaultCellStyle = DataGridViewCellStyle34
        Me.Grid1.RowTemplate.Height = 24
        Me.Grid1.Size = New System.Drawing.Size(1312, 520)
        Me.Grid1.TabIndex = 135
        '
        'Column12
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle35
        Me.Column12.HeaderText = "日期時間"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 160
        '
        'Column1
        '
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle36
        Me.Column1.HeaderText = "原來票數"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle37
        Me.Column6.HeaderText = "異動張數"
        Me.Column6.Name = "Column6"
        '
        'Column2
        '
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle38
        Me.Column2.HeaderText = "剩餘票數"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle39
        Me.Column7.HeaderText = "說明"
        Me.Column7.Name = "Column7"
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column7.Width = 150
        '
        'Column3
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle40
        Me.Column3.HeaderText = "機台代碼"
        Me.Column3.Name = "Column3"
        '
        'Column8
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle41
        Me.Column8.HeaderText = "機台名稱"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 150
        '
        'Column4
        '
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle42
        Me.Column4.HeaderText = "卡片內碼"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 110
        '
        'Column5
        '
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle43
        Me.Column5.HeaderText = "會員卡號"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 130
        '
        'Column9
        '
        Me.Column9.HeaderText = "會員帳號"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 150
        '
        'Column10
        '
        Me.Column10.HeaderText = "消費分店"
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.HeaderText = "上傳時間"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 160
        '
        'fullname
        '
        Me.fullname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fullname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fullname.Controls.Add(Me.Button3)
        Me.fullname.Controls.Add(Me.Button6)
        Me.fullname.Controls.Add(Me.Label12)
        Me.fullname.Controls.Add(Me.BTicket)
        Me.fullname.Controls.Add(Me.Label7)
        Me.fullname.Controls.Add(Me.Bcredit)
        Me.fullname.Controls.Add(Me.Label11)
        Me.fullname.Controls.Add(Me.all)
        Me.fullname.Controls.Add(Me.Button2)
        Me.fullname.Controls.Add(Me.brano)
        Me.fullname.Controls.Add(Me.Ticket)
        Me.fullname.Controls.Add(Me.oldticket)
        Me.fullname.Controls.Add(Me.Label2)
        Me.fullname.Controls.Add(Me.point)
        Me.fullname.Controls.Add(Me.issuedate)
        Me.fullname.Controls.Add(Me.card_no)
        Me.fullname.Controls.Add(Me.Label10)
        Me.fullname.Controls.Add(Me.member_no)
        Me.fullname.Controls.Add(Me.Label8)
        Me.fullname.Controls.Add(Me.Label1)
        Me.fullname.Controls.Add(Me.Button1)
        Me.fullname.Controls.Add(Me.Memberno)
        Me.fullname.Controls.Add(Me.Label5)
        Me.fullname.Controls.Add(Me.credit)
        Me.fullname.Controls.Add(Me.Label4)
        Me.fullname.Controls.Add(Me.Label3)
        Me.fullname.Location = New System.Drawing.Point(3, 2)
        Me.fullname.Name = "fullname"
        Me.fullname.Size = New System.Drawing.Size(1312, 172)
        Me.fullname.TabIndex = 194
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Location = New System.Drawing.Point(741, 125)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(142, 40)
        Me.Button3.TabIndex = 219
        Me.Button3.Text = "彩票日期整合"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button6.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button6.Location = New System.Drawing.Point(889, 123)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(151, 43)
        Me.Button6.TabIndex = 218
        Me.Button6.Text = "點數日期整合"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(486, 133)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 26)
        Me.Label12.TabIndex = 213
        Me.Label12.Text = "電子票數"
        '
        'BTicket
        '
        Me.BTicket.BackColor = System.Drawing.Color.White
        Me.BTicket.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BTicket.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.BTicket.ForeColor = System.Drawing.Color.Navy
        Me.BTicket.Location = New System.Drawing.Point(588, 126)
        Me.BTicket.Name = "BTicket"
        Me.BTicket.Size = New System.Drawing.Size(135, 39)
        Me.BTicket.TabIndex = 211
        Me.BTicket.Text = "0"
        Me.BTicket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(528, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 26)
        Me.Label7.TabIndex = 212
        Me.Label7.Text = "電子/彩票"
        '
        'Bcredit
        '
        Me.Bcredit.BackColor = System.Drawing.Color.White
        Me.Bcredit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Bcredit.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Bcredit.ForeColor = System.Drawing.Color.Navy
        Me.Bcredit.Location = New System.Drawing.Point(342, 123)
        Me.Bcredit.Name = "Bcredit"
        Me.Bcredit.Size = New System.Drawing.Size(116, 36)
        Me.Bcredit.TabIndex = 210
        Me.Bcredit.Text = "0"
        Me.Bcredit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(240, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 26)
        Me.Label11.TabIndex = 209
        Me.Label11.Text = "遊戲點數"
        '
        'all
        '
        Me.all.AutoSize = True
        Me.all.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.all.ForeColor = System.Drawing.Color.White
        Me.all.Location = New System.Drawing.Point(1131, 25)
        Me.all.Name = "all"
        Me.all.Size = New System.Drawing.Size(61, 20)
        Me.all.TabIndex = 208
        Me.all.Text = "全選"
        Me.all.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Blue
        Me.Button2.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(1197, 64)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(106, 60)
        Me.Button2.TabIndex = 207
        Me.Button2.Text = "點數查詢"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'brano
        '
        Me.brano.AutoSize = True
        Me.brano.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.brano.ForeColor = System.Drawing.Color.Navy
        Me.brano.Location = New System.Drawing.Point(1057, 133)
        Me.brano.Name = "brano"
        Me.brano.Size = New System.Drawing.Size(223, 26)
        Me.brano.TabIndex = 206
        Me.brano.Text = "最後停留分店位置KG5"
        '
        'Ticket
        '
        Me.Ticket.BackColor = System.Drawing.Color.White
        Me.Ticket.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Ticket.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Ticket.ForeColor = System.Drawing.Color.Navy
        Me.Ticket.Location = New System.Drawing.Point(639, 65)
        Me.Ticket.Name = "Ticket"
        Me.Ticket.Size = New System.Drawing.Size(135, 36)
        Me.Ticket.TabIndex = 6
        Me.Ticket.Text = "0"
        Me.Ticket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'oldticket
        '
        Me.oldticket.BackColor = System.Drawing.Color.White
        Me.oldticket.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.oldticket.Font = New System.Drawing.Font("微軟正黑體", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.oldticket.ForeColor = System.Drawing.Color.Navy
        Me.oldticket.Location = New System.Drawing.Point(780, 64)
        Me.oldticket.Name = "oldticket"
        Me.oldticket.Size = New System.Drawing.Size(133, 37)
        Me.oldticket.TabIndex = 205
        Me.oldticket.Text = "0"
        Me.oldticket.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(919, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 26)
        Me.Label2.TabIndex = 204
        Me.Label2.Text = "回饋點"
        '
        'point
        '
        Me.point.BackColor = System.Drawing.Color.White
        Me.point.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.point.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.point.ForeColor = System.Drawing.Color.Navy
        Me.point.Location = New System.Drawing.Point(1021, 64)
        Me.point.Name = "point"
        Me.point.Size = New System.Drawing.Size(130, 35)
        Me.point.TabIndex = 203
        Me.point.Text = "0"
        Me.point.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'issuedate
        '
        Me.issuedate.AccessibleDescription = ""
        Me.issuedate.BackColor = System.Drawing.Color.White
        Me.issuedate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.issuedate.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.issuedate.ForeColor = System.Drawing.Color.Navy
        Me.issuedate.Location = New System.Drawing.Point(120, 64)
        Me.issuedate.Name = "issuedate"
        Me.issuedate.Size = New System.Drawing.Size(178, 42)
        Me.issuedate.TabIndex = 195
        Me.issuedate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'card_no
        '
        Me.card_no.AccessibleDescription = ""
        Me.card_no.BackColor = System.Drawing.Color.White
        Me.card_no.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.card_no.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.card_no.ForeColor = System.Drawing.Color.Navy
        Me.card_no.Location = New System.Drawing.Point(863, 8)
        Me.card_no.Name = "card_no"
        Me.card_no.Size = New System.Drawing.Size(199, 39)
        Me.card_no.TabIndex = 201
        Me.card_no.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(764, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 26)
        Me.Label10.TabIndex = 202
        Me.Label10.Text = "卡片序號"
        '
        'member_no
        '
        Me.member_no.AccessibleDescription = ""
        Me.member_no.BackColor = System.Drawing.Color.White
        Me.member_no.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.member_no.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.member_no.ForeColor = System.Drawing.Color.Navy
        Me.member_no.Location = New System.Drawing.Point(457, 6)
        Me.member_no.Name = "member_no"
        Me.member_no.Size = New System.Drawing.Size(301, 41)
        Me.member_no.TabIndex = 199
        Me.member_no.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(355, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 26)
        Me.Label8.TabIndex = 200
        Me.Label8.Text = "會員帳號"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 26)
        Me.Label1.TabIndex = 196
        Me.Label1.Text = "發卡日期"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("微軟正黑體", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(1197, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(106, 60)
        Me.Button1.TabIndex = 188
        Me.Button1.Text = "彩票查詢"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Memberno
        '
        Me.Memberno.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Memberno.Location = New System.Drawing.Point(120, 12)
        Me.Memberno.Name = "Memberno"
        Me.Memberno.Size = New System.Drawing.Size(229, 35)
        Me.Memberno.TabIndex = 194
        Me.Memberno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(8, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(180, 26)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "本店最後交易餘額"
        '
        'credit
        '
        Me.credit.BackColor = System.Drawing.Color.White
        Me.credit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.credit.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.credit.ForeColor = System.Drawing.Color.Navy
        Me.credit.Location = New System.Drawing.Point(406, 70)
        Me.credit.Name = "credit"
        Me.credit.Size = New System.Drawing.Size(116, 36)
        Me.credit.TabIndex = 5
        Me.credit.Text = "0"
        Me.credit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(304, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 26)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "遊戲點數"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("微軟正黑體", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 26)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "會員卡號"
        '
        'Grid2
        '
        Me.Grid2.AllowUserToAddRows = False
        Me.Grid2.AllowUserToDeleteRows = False
        Me.Grid2.AllowUserToResizeColumns = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.Grid2.BackgroundColor = System.Drawing.Color.White
        Me.Grid2.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.Grid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.head1, Me.head2, Me.head3, Me.head4, Me.head5})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("新細明體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid2.DefaultCellStyle = DataGridViewCellStyle7
        Me.Grid2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.Grid2.Location = New System.Drawing.Point(302, 180)
        Me.Grid2.Name = "Grid2"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle50.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle50.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle50.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle50.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid2.RowHeadersDefaultCellStyle = DataGridViewCellStyle50
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid2.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.Grid2.RowTemplate.Height = 24
        Me.Grid2.Size = New System.Drawing.Size(630, 497)
        Me.Grid2.TabIndex = 196
        Me.Grid2.Visible = False
        '
        'head1
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.head1.DefaultCellStyle = DataGridViewCellStyle16
        Me.head1.Frozen = True
        Me.head1.HeaderText = "日期時間"
        Me.head1.Name = "head1"
        Me.head1.Width = 160
        '
        'head2
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.head2.DefaultCellStyle = DataGridViewCellStyle17
        Me.head2.HeaderText = "原來票數"
        Me.head2.Name = "head2"
        Me.head2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'head3
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.head3.DefaultCellStyle = DataGridViewCellStyle18
        Me.head3.HeaderText = "存票"
        Me.head3.Name = "head3"
        '
        'head4
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.head4.DefaultCellStyle = DataGridViewCellStyle19
        Me.head4.HeaderText = "兌換"
        Me.head4.Name = "head4"
        '
        'head5
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.head5.DefaultCellStyle = DataGridViewCellStyle20
        Me.head5.HeaderText = "剩餘票數"
        Me.head5.Name = "head5"
        Me.head5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'subtradelist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1327, 712)
        Me.Controls.Add(Me.Grid2)
        Me.Controls.Add(Me.fullname)
        Me.Controls.Add(Me.Grid1)
        Me.Name = "subtradelist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "卡片全區交易查詢"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fullname.ResumeLayout(False)
        Me.fullname.PerformLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents fullname As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Memberno As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Ticket As System.Windows.Forms.Label
    Friend WithEvents credit As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents issuedate As System.Windows.Forms.Label
    Friend WithEvents card_no As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents member_no As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents point As System.Windows.Forms.Label
    Friend WithEvents oldticket As System.Windows.Forms.Label
    Friend WithEvents brano As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents all As System.Windows.Forms.CheckBox
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents BTicket As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Bcredit As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents head1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents head2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents head3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents head4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents head5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
