<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class payment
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
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(payment))
    Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Me.Grid1 = New System.Windows.Forms.DataGridView
    Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.Button2 = New System.Windows.Forms.Button
    Me.endno = New System.Windows.Forms.TextBox
    Me.begno = New System.Windows.Forms.TextBox
    Me.mm = New System.Windows.Forms.TextBox
    Me.yy = New System.Windows.Forms.TextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.Button1 = New System.Windows.Forms.Button
    Me.Label24 = New System.Windows.Forms.Label
    Me.Label20 = New System.Windows.Forms.Label
    Me.TextBox1 = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.Button3 = New System.Windows.Forms.Button
    Me.sPrintDoc = New System.Drawing.Printing.PrintDocument
    Me.sPrintPre = New System.Windows.Forms.PrintPreviewDialog
    Me.sPrintDia = New System.Windows.Forms.PrintDialog
    Me.Label4 = New System.Windows.Forms.Label
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Grid1
    '
    Me.Grid1.AllowUserToAddRows = False
    Me.Grid1.AllowUserToDeleteRows = False
    Me.Grid1.AllowUserToResizeColumns = False
    Me.Grid1.AllowUserToResizeRows = False
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Grid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
    Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14})
    DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.Grid1.DefaultCellStyle = DataGridViewCellStyle22
    Me.Grid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    resources.ApplyResources(Me.Grid1, "Grid1")
    Me.Grid1.Name = "Grid1"
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Grid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.Grid1.RowTemplate.Height = 24
    '
    'Column1
    '
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
    Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
    resources.ApplyResources(Me.Column1, "Column1")
    Me.Column1.Name = "Column1"
    DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
    Me.Column2.DefaultCellStyle = DataGridViewCellStyle23
    resources.ApplyResources(Me.Column2, "Column2")
    Me.Column2.Name = "Column2"
    DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
    Me.Column3.DefaultCellStyle = DataGridViewCellStyle24
    resources.ApplyResources(Me.Column3, "Column3")
    Me.Column3.Name = "Column3"
    DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
    Me.Column4.DefaultCellStyle = DataGridViewCellStyle25
    resources.ApplyResources(Me.Column4, "Column4")
    Me.Column4.Name = "Column4"
    DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.Column5.DefaultCellStyle = DataGridViewCellStyle26
    resources.ApplyResources(Me.Column5, "Column5")
    Me.Column5.Name = "Column5"
    DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column6.DefaultCellStyle = DataGridViewCellStyle27
    resources.ApplyResources(Me.Column6, "Column6")
    Me.Column6.Name = "Column6"
    DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column7.DefaultCellStyle = DataGridViewCellStyle28
    resources.ApplyResources(Me.Column7, "Column7")
    Me.Column7.Name = "Column7"
    DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column8.DefaultCellStyle = DataGridViewCellStyle29
    resources.ApplyResources(Me.Column8, "Column8")
    Me.Column8.Name = "Column8"
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column9.DefaultCellStyle = DataGridViewCellStyle5
    resources.ApplyResources(Me.Column9, "Column9")
    Me.Column9.Name = "Column9"
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column10.DefaultCellStyle = DataGridViewCellStyle6
    resources.ApplyResources(Me.Column10, "Column10")
    Me.Column10.Name = "Column10"
    DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column11.DefaultCellStyle = DataGridViewCellStyle7
    resources.ApplyResources(Me.Column11, "Column11")
    Me.Column11.Name = "Column11"
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column12.DefaultCellStyle = DataGridViewCellStyle8
    resources.ApplyResources(Me.Column12, "Column12")
    Me.Column12.Name = "Column12"
    DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column13.DefaultCellStyle = DataGridViewCellStyle9
    resources.ApplyResources(Me.Column13, "Column13")
    Me.Column13.Name = "Column13"
    DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
    Me.Column14.DefaultCellStyle = DataGridViewCellStyle10
    resources.ApplyResources(Me.Column14, "Column14")
    Me.Column14.Name = "Column14"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.Button2)
    Me.GroupBox1.Controls.Add(Me.endno)
    Me.GroupBox1.Controls.Add(Me.begno)
    Me.GroupBox1.Controls.Add(Me.mm)
    Me.GroupBox1.Controls.Add(Me.yy)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Controls.Add(Me.Button1)
    Me.GroupBox1.Controls.Add(Me.Label24)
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
    'endno
    '
    resources.ApplyResources(Me.endno, "endno")
    Me.endno.Name = "endno"
    '
    'begno
    '
    resources.ApplyResources(Me.begno, "begno")
    Me.begno.Name = "begno"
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
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.Name = "Label2"
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.ForeColor = System.Drawing.Color.Red
    Me.Label1.Name = "Label1"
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
    'Label20
    '
    resources.ApplyResources(Me.Label20, "Label20")
    Me.Label20.ForeColor = System.Drawing.Color.Red
    Me.Label20.Name = "Label20"
    '
    'TextBox1
    '
    Me.TextBox1.BackColor = System.Drawing.Color.White
    resources.ApplyResources(Me.TextBox1, "TextBox1")
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.ReadOnly = True
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.Name = "Label3"
    '
    'Button3
    '
    resources.ApplyResources(Me.Button3, "Button3")
    Me.Button3.Name = "Button3"
    Me.Button3.UseVisualStyleBackColor = True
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
    Me.sPrintDia.Document = Me.sPrintDoc
    Me.sPrintDia.UseEXDialog = True
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.Name = "Label4"
    '
    'payment
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Button3)
    Me.Controls.Add(Me.TextBox1)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Grid1)
    Me.Name = "payment"
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents mm As System.Windows.Forms.TextBox
  Friend WithEvents yy As System.Windows.Forms.TextBox
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents Label24 As System.Windows.Forms.Label
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents endno As System.Windows.Forms.TextBox
  Friend WithEvents begno As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Button3 As System.Windows.Forms.Button
  Friend WithEvents sPrintDoc As System.Drawing.Printing.PrintDocument
  Friend WithEvents sPrintPre As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents sPrintDia As System.Windows.Forms.PrintDialog
  Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
