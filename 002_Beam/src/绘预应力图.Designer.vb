<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 绘预应力图
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBoxA = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonVerticalDrawing = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ColumnAxisNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnRelativeCoord = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxS4 = New System.Windows.Forms.TextBox()
        Me.TextBoxS3 = New System.Windows.Forms.TextBox()
        Me.TextBoxS2 = New System.Windows.Forms.TextBox()
        Me.TextBoxS1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ScaleP = New System.Windows.Forms.TextBox()
        Me.ComboBoxSec = New System.Windows.Forms.ComboBox()
        Me.ScaleV = New System.Windows.Forms.TextBox()
        Me.ScaleS = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxR1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxR2 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxR3 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxR4 = New System.Windows.Forms.ComboBox()
        Me.GroupBoxA.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxA
        '
        Me.GroupBoxA.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBoxA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxA.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxA.Name = "GroupBoxA"
        Me.GroupBoxA.Size = New System.Drawing.Size(434, 453)
        Me.GroupBoxA.TabIndex = 140
        Me.GroupBoxA.TabStop = False
        Me.GroupBoxA.Text = "出图道路设置"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 240.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(428, 433)
        Me.TableLayoutPanel1.TabIndex = 138
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.5!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.5!))
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonClose, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonVerticalDrawing, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonSave, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(422, 39)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'ButtonClose
        '
        Me.ButtonClose.BackColor = System.Drawing.Color.OrangeRed
        Me.ButtonClose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonClose.Font = New System.Drawing.Font("微软雅黑", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonClose.Location = New System.Drawing.Point(283, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(136, 33)
        Me.ButtonClose.TabIndex = 136
        Me.ButtonClose.Text = "关闭(Esc)"
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'ButtonVerticalDrawing
        '
        Me.ButtonVerticalDrawing.BackColor = System.Drawing.Color.Gold
        Me.ButtonVerticalDrawing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonVerticalDrawing.Font = New System.Drawing.Font("微软雅黑", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonVerticalDrawing.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonVerticalDrawing.Location = New System.Drawing.Point(144, 3)
        Me.ButtonVerticalDrawing.Name = "ButtonVerticalDrawing"
        Me.ButtonVerticalDrawing.Size = New System.Drawing.Size(133, 33)
        Me.ButtonVerticalDrawing.TabIndex = 137
        Me.ButtonVerticalDrawing.Text = "竖向绘图(F2)"
        Me.ButtonVerticalDrawing.UseVisualStyleBackColor = False
        '
        'ButtonSave
        '
        Me.ButtonSave.BackColor = System.Drawing.Color.Orange
        Me.ButtonSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonSave.Font = New System.Drawing.Font("微软雅黑", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonSave.Location = New System.Drawing.Point(3, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(135, 33)
        Me.ButtonSave.TabIndex = 135
        Me.ButtonSave.Text = "参数保存(F3)"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 198)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(422, 234)
        Me.GroupBox1.TabIndex = 113
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "剖面位置设定列表"
        '
        'DataGridView1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 25
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnAxisNo, Me.ColumnRelativeCoord})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(416, 214)
        Me.DataGridView1.TabIndex = 0
        '
        'ColumnAxisNo
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColumnAxisNo.DefaultCellStyle = DataGridViewCellStyle2
        Me.ColumnAxisNo.HeaderText = "对应轴号"
        Me.ColumnAxisNo.Name = "对应轴号"
        Me.ColumnAxisNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnAxisNo.Width = 60
        '
        'ColumnRelativeCoord
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColumnRelativeCoord.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColumnRelativeCoord.HeaderText = "相对坐标"
        Me.ColumnRelativeCoord.Name = "相对坐标"
        Me.ColumnRelativeCoord.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnRelativeCoord.Width = 280
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 2, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label11, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxS4, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxS3, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxS2, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxS1, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label9, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ScaleP, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxSec, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ScaleV, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ScaleS, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxR1, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxR2, 3, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxR3, 3, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxR4, 3, 5)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 48)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 6
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(422, 144)
        Me.TableLayoutPanel3.TabIndex = 114
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(214, 121)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 17)
        Me.Label12.TabIndex = 127
        Me.Label12.Text = "横梁:"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 121)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 17)
        Me.Label11.TabIndex = 126
        Me.Label11.Text = "详图:"
        '
        'TextBoxS4
        '
        Me.TextBoxS4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxS4.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxS4.Location = New System.Drawing.Point(66, 119)
        Me.TextBoxS4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxS4.Name = "TextBoxS4"
        Me.TextBoxS4.Size = New System.Drawing.Size(145, 21)
        Me.TextBoxS4.TabIndex = 97
        '
        'TextBoxS3
        '
        Me.TextBoxS3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxS3.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxS3.Location = New System.Drawing.Point(66, 93)
        Me.TextBoxS3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxS3.Name = "TextBoxS3"
        Me.TextBoxS3.Size = New System.Drawing.Size(145, 21)
        Me.TextBoxS3.TabIndex = 97
        '
        'TextBoxS2
        '
        Me.TextBoxS2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxS2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxS2.Location = New System.Drawing.Point(66, 70)
        Me.TextBoxS2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxS2.Name = "TextBoxS2"
        Me.TextBoxS2.Size = New System.Drawing.Size(145, 21)
        Me.TextBoxS2.TabIndex = 97
        '
        'TextBoxS1
        '
        Me.TextBoxS1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxS1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxS1.Location = New System.Drawing.Point(66, 47)
        Me.TextBoxS1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxS1.Name = "TextBoxS1"
        Me.TextBoxS1.Size = New System.Drawing.Size(145, 21)
        Me.TextBoxS1.TabIndex = 97
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(214, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 17)
        Me.Label10.TabIndex = 125
        Me.Label10.Text = "墩身:"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(3, 95)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 17)
        Me.Label9.TabIndex = 124
        Me.Label9.Text = "塔座:"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(214, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 17)
        Me.Label8.TabIndex = 123
        Me.Label8.Text = "基础:"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 17)
        Me.Label7.TabIndex = 122
        Me.Label7.Text = "拉杆:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(214, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 17)
        Me.Label6.TabIndex = 121
        Me.Label6.Text = "钢筋:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 17)
        Me.Label5.TabIndex = 120
        Me.Label5.Text = "混凝:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(214, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 17)
        Me.Label4.TabIndex = 119
        Me.Label4.Text = "节段:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(3, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 17)
        Me.Label3.TabIndex = 118
        Me.Label3.Text = "竖向:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(214, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 17)
        Me.Label2.TabIndex = 117
        Me.Label2.Text = "墩身:"
        '
        'ScaleP
        '
        Me.ScaleP.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleP.BackColor = System.Drawing.Color.LightCyan
        Me.ScaleP.Location = New System.Drawing.Point(277, 1)
        Me.ScaleP.Margin = New System.Windows.Forms.Padding(0)
        Me.ScaleP.Name = "ScaleP"
        Me.ScaleP.Size = New System.Drawing.Size(145, 21)
        Me.ScaleP.TabIndex = 115
        '
        'ComboBoxSec
        '
        Me.ComboBoxSec.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxSec.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxSec.FormattingEnabled = True
        Me.ComboBoxSec.Location = New System.Drawing.Point(280, 26)
        Me.ComboBoxSec.Name = "ComboBoxSec"
        Me.ComboBoxSec.Size = New System.Drawing.Size(139, 20)
        Me.ComboBoxSec.TabIndex = 114
        '
        'ScaleV
        '
        Me.ScaleV.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleV.BackColor = System.Drawing.Color.LightCyan
        Me.ScaleV.Location = New System.Drawing.Point(66, 1)
        Me.ScaleV.Margin = New System.Windows.Forms.Padding(0)
        Me.ScaleV.Name = "ScaleV"
        Me.ScaleV.Size = New System.Drawing.Size(145, 21)
        Me.ScaleV.TabIndex = 11
        '
        'ScaleS
        '
        Me.ScaleS.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleS.BackColor = System.Drawing.Color.LightCyan
        Me.ScaleS.Location = New System.Drawing.Point(66, 24)
        Me.ScaleS.Margin = New System.Windows.Forms.Padding(0)
        Me.ScaleS.Name = "ScaleS"
        Me.ScaleS.Size = New System.Drawing.Size(145, 21)
        Me.ScaleS.TabIndex = 99
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 17)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "横向:"
        '
        'ComboBoxR1
        '
        Me.ComboBoxR1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxR1.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxR1.FormattingEnabled = True
        Me.ComboBoxR1.Location = New System.Drawing.Point(280, 49)
        Me.ComboBoxR1.Name = "ComboBoxR1"
        Me.ComboBoxR1.Size = New System.Drawing.Size(139, 20)
        Me.ComboBoxR1.TabIndex = 0
        '
        'ComboBoxR2
        '
        Me.ComboBoxR2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxR2.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxR2.FormattingEnabled = True
        Me.ComboBoxR2.Location = New System.Drawing.Point(280, 72)
        Me.ComboBoxR2.Name = "ComboBoxR2"
        Me.ComboBoxR2.Size = New System.Drawing.Size(139, 20)
        Me.ComboBoxR2.TabIndex = 0
        '
        'ComboBoxR3
        '
        Me.ComboBoxR3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxR3.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxR3.FormattingEnabled = True
        Me.ComboBoxR3.Location = New System.Drawing.Point(280, 95)
        Me.ComboBoxR3.Name = "ComboBoxR3"
        Me.ComboBoxR3.Size = New System.Drawing.Size(139, 20)
        Me.ComboBoxR3.TabIndex = 0
        '
        'ComboBoxR4
        '
        Me.ComboBoxR4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxR4.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxR4.FormattingEnabled = True
        Me.ComboBoxR4.Location = New System.Drawing.Point(280, 119)
        Me.ComboBoxR4.Name = "ComboBoxR4"
        Me.ComboBoxR4.Size = New System.Drawing.Size(139, 20)
        Me.ComboBoxR4.TabIndex = 0
        '
        '绘预应力图
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 453)
        Me.Controls.Add(Me.GroupBoxA)
        Me.Name = "绘预应力图"
        Me.Text = "预应力钢筋图设定"
        Me.GroupBoxA.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonVerticalDrawing As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnAxisNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnRelativeCoord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxS4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxS3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxS2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxS1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ScaleP As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxSec As System.Windows.Forms.ComboBox
    Friend WithEvents ScaleV As System.Windows.Forms.TextBox
    Friend WithEvents ScaleS As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxR1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxR2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxR3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxR4 As System.Windows.Forms.ComboBox


End Class
