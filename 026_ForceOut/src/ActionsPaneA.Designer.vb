<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ActionsPaneA
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayout0 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonAuto = New System.Windows.Forms.Button()
        Me.ButtonNewPic = New System.Windows.Forms.Button()
        Me.ButtonOpen = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ComboBoxTB = New System.Windows.Forms.ComboBox()
        Me.ComboBoxTA = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSB = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxSA = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridViewA = New System.Windows.Forms.DataGridView()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGridViewB = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RichTextBox1_1 = New System.Windows.Forms.RichTextBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.RichTextBox1_7 = New System.Windows.Forms.RichTextBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckBoxStagePic = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CheckBoxStageSupport = New System.Windows.Forms.CheckBox()
        Me.TextBox1_6 = New System.Windows.Forms.TextBox()
        Me.CheckBoxF = New System.Windows.Forms.CheckBox()
        Me.CheckBoxD = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CheckBoxS = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxStress = New System.Windows.Forms.TextBox()
        Me.TextBoxForce = New System.Windows.Forms.TextBox()
        Me.TextBoxDis = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxStage = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CheckBoxSupport = New System.Windows.Forms.CheckBox()
        Me.CheckBoxStress = New System.Windows.Forms.CheckBox()
        Me.CheckBoxUnitF = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCrack = New System.Windows.Forms.CheckBox()
        Me.CheckBoxForce = New System.Windows.Forms.CheckBox()
        Me.CheckBoxStrength = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBoxBind = New System.Windows.Forms.TextBox()
        Me.TextBoxGroup = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxCrack = New System.Windows.Forms.TextBox()
        Me.TextBoxDisL = New System.Windows.Forms.TextBox()
        Me.TextBoxStressL = New System.Windows.Forms.TextBox()
        Me.TextBoxStrength = New System.Windows.Forms.TextBox()
        Me.TextBoxForceL = New System.Windows.Forms.TextBox()
        Me.CheckBoxDis = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PanelM = New System.Windows.Forms.Panel()
        Me.TableLayout0.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridViewA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridViewB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayout0
        '
        Me.TableLayout0.ColumnCount = 1
        Me.TableLayout0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayout0.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayout0.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayout0.Controls.Add(Me.TabControl1, 0, 2)
        Me.TableLayout0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayout0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TableLayout0.Location = New System.Drawing.Point(0, 0)
        Me.TableLayout0.Name = "TableLayout0"
        Me.TableLayout0.RowCount = 3
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayout0.Size = New System.Drawing.Size(420, 437)
        Me.TableLayout0.TabIndex = 31
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonAuto, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonNewPic, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonOpen, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(414, 34)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'ButtonAuto
        '
        Me.ButtonAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonAuto.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonAuto.Location = New System.Drawing.Point(30, 3)
        Me.ButtonAuto.Name = "ButtonAuto"
        Me.ButtonAuto.Size = New System.Drawing.Size(77, 28)
        Me.ButtonAuto.TabIndex = 32
        Me.ButtonAuto.Text = "自动生成"
        Me.ButtonAuto.UseVisualStyleBackColor = False
        '
        'ButtonNewPic
        '
        Me.ButtonNewPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonNewPic.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonNewPic.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonNewPic.Location = New System.Drawing.Point(167, 3)
        Me.ButtonNewPic.Name = "ButtonNewPic"
        Me.ButtonNewPic.Size = New System.Drawing.Size(77, 28)
        Me.ButtonNewPic.TabIndex = 30
        Me.ButtonNewPic.Text = "插入图片"
        Me.ButtonNewPic.UseVisualStyleBackColor = False
        '
        'ButtonOpen
        '
        Me.ButtonOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonOpen.BackColor = System.Drawing.Color.Gold
        Me.ButtonOpen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonOpen.Location = New System.Drawing.Point(306, 3)
        Me.ButtonOpen.Name = "ButtonOpen"
        Me.ButtonOpen.Size = New System.Drawing.Size(77, 28)
        Me.ButtonOpen.TabIndex = 33
        Me.ButtonOpen.Text = "查看结果"
        Me.ButtonOpen.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxTB, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxTA, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxSB, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxSA, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(414, 54)
        Me.TableLayoutPanel2.TabIndex = 32
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "图正文字体"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.Location = New System.Drawing.Point(3, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 17)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "图标题字体"
        '
        'ComboBoxTB
        '
        Me.ComboBoxTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTB.FormattingEnabled = True
        Me.ComboBoxTB.Location = New System.Drawing.Point(93, 30)
        Me.ComboBoxTB.Name = "ComboBoxTB"
        Me.ComboBoxTB.Size = New System.Drawing.Size(146, 25)
        Me.ComboBoxTB.TabIndex = 5
        '
        'ComboBoxTA
        '
        Me.ComboBoxTA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTA.FormattingEnabled = True
        Me.ComboBoxTA.Location = New System.Drawing.Point(93, 3)
        Me.ComboBoxTA.Name = "ComboBoxTA"
        Me.ComboBoxTA.Size = New System.Drawing.Size(146, 25)
        Me.ComboBoxTA.TabIndex = 1
        '
        'ComboBoxSB
        '
        Me.ComboBoxSB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxSB.FormattingEnabled = True
        Me.ComboBoxSB.Location = New System.Drawing.Point(335, 30)
        Me.ComboBoxSB.Name = "ComboBoxSB"
        Me.ComboBoxSB.Size = New System.Drawing.Size(76, 25)
        Me.ComboBoxSB.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(245, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "正文字体"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(245, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "标题字体"
        '
        'ComboBoxSA
        '
        Me.ComboBoxSA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxSA.FormattingEnabled = True
        Me.ComboBoxSA.Location = New System.Drawing.Point(335, 3)
        Me.ComboBoxSA.Name = "ComboBoxSA"
        Me.ComboBoxSA.Size = New System.Drawing.Size(76, 25)
        Me.ComboBoxSA.TabIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 103)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(414, 331)
        Me.TabControl1.TabIndex = 22
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridViewA)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(406, 301)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "基础数据"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridViewA
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3})
        Me.DataGridViewA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewA.Location = New System.Drawing.Point(3, 3)
        Me.DataGridViewA.Name = "DataGridViewA"
        Me.DataGridViewA.RowHeadersVisible = False
        Me.DataGridViewA.RowTemplate.Height = 23
        Me.DataGridViewA.Size = New System.Drawing.Size(400, 295)
        Me.DataGridViewA.TabIndex = 2
        '
        'Column2
        '
        Me.Column2.HeaderText = "名称"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 270
        '
        'Column3
        '
        Me.Column3.HeaderText = "字体"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 80
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 26)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(406, 301)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "SE文本"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.DataGridViewB, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.RichTextBox1_1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 38.30508!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 61.69492!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(400, 295)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'DataGridViewB
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.DataGridViewB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewB.Location = New System.Drawing.Point(3, 115)
        Me.DataGridViewB.Name = "DataGridViewB"
        Me.DataGridViewB.RowHeadersVisible = False
        Me.DataGridViewB.RowTemplate.Height = 23
        Me.DataGridViewB.Size = New System.Drawing.Size(394, 177)
        Me.DataGridViewB.TabIndex = 3
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "名字"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 270
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "字体"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 80
        '
        'RichTextBox1_1
        '
        Me.RichTextBox1_1.BackColor = System.Drawing.Color.LightCyan
        Me.RichTextBox1_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1_1.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox1_1.Name = "RichTextBox1_1"
        Me.RichTextBox1_1.Size = New System.Drawing.Size(394, 106)
        Me.RichTextBox1_1.TabIndex = 2
        Me.RichTextBox1_1.Text = ""
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPage7.Location = New System.Drawing.Point(4, 26)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(406, 301)
        Me.TabPage7.TabIndex = 7
        Me.TabPage7.Text = "图展示"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.RichTextBox1_7, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel6, 0, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 136.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(400, 295)
        Me.TableLayoutPanel5.TabIndex = 12
        '
        'RichTextBox1_7
        '
        Me.RichTextBox1_7.BackColor = System.Drawing.Color.LightCyan
        Me.RichTextBox1_7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1_7.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox1_7.Name = "RichTextBox1_7"
        Me.RichTextBox1_7.Size = New System.Drawing.Size(394, 153)
        Me.RichTextBox1_7.TabIndex = 3
        Me.RichTextBox1_7.Text = ""
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.CheckBoxStagePic, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.CheckBoxStageSupport, 2, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBox1_6, 1, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.CheckBoxF, 2, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.CheckBoxD, 2, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.CheckBoxS, 2, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.Label8, 0, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxStress, 1, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxForce, 1, 2)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxDis, 1, 3)
        Me.TableLayoutPanel6.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel6.Controls.Add(Me.TextBoxStage, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 162)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 5
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(394, 130)
        Me.TableLayoutPanel6.TabIndex = 4
        '
        'CheckBoxStagePic
        '
        Me.CheckBoxStagePic.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStagePic.AutoSize = True
        Me.CheckBoxStagePic.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxStagePic.Location = New System.Drawing.Point(297, 3)
        Me.CheckBoxStagePic.Name = "CheckBoxStagePic"
        Me.CheckBoxStagePic.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxStagePic.TabIndex = 16
        Me.CheckBoxStagePic.Text = "生成阶段图"
        Me.CheckBoxStagePic.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(3, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 17)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "每阶段内容"
        '
        'CheckBoxStageSupport
        '
        Me.CheckBoxStageSupport.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStageSupport.AutoSize = True
        Me.CheckBoxStageSupport.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxStageSupport.Location = New System.Drawing.Point(297, 29)
        Me.CheckBoxStageSupport.Name = "CheckBoxStageSupport"
        Me.CheckBoxStageSupport.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxStageSupport.TabIndex = 14
        Me.CheckBoxStageSupport.Text = "计算支反力"
        Me.CheckBoxStageSupport.UseVisualStyleBackColor = True
        '
        'TextBox1_6
        '
        Me.TextBox1_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1_6.BackColor = System.Drawing.Color.Azure
        Me.TextBox1_6.Location = New System.Drawing.Point(133, 29)
        Me.TextBox1_6.Name = "TextBox1_6"
        Me.TextBox1_6.Size = New System.Drawing.Size(158, 23)
        Me.TextBox1_6.TabIndex = 12
        '
        'CheckBoxF
        '
        Me.CheckBoxF.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxF.AutoSize = True
        Me.CheckBoxF.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxF.Location = New System.Drawing.Point(297, 55)
        Me.CheckBoxF.Name = "CheckBoxF"
        Me.CheckBoxF.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxF.TabIndex = 7
        Me.CheckBoxF.Text = "计算内力"
        Me.CheckBoxF.UseVisualStyleBackColor = True
        '
        'CheckBoxD
        '
        Me.CheckBoxD.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxD.AutoSize = True
        Me.CheckBoxD.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxD.Location = New System.Drawing.Point(297, 81)
        Me.CheckBoxD.Name = "CheckBoxD"
        Me.CheckBoxD.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxD.TabIndex = 9
        Me.CheckBoxD.Text = "计算位移"
        Me.CheckBoxD.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(3, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "生成构件图"
        '
        'CheckBoxS
        '
        Me.CheckBoxS.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxS.AutoSize = True
        Me.CheckBoxS.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxS.Location = New System.Drawing.Point(297, 107)
        Me.CheckBoxS.Name = "CheckBoxS"
        Me.CheckBoxS.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxS.TabIndex = 8
        Me.CheckBoxS.Text = "计算应力"
        Me.CheckBoxS.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(3, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(124, 17)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "设计用应力图"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(124, 17)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "位移图"
        '
        'TextBoxStress
        '
        Me.TextBoxStress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStress.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStress.Location = New System.Drawing.Point(133, 107)
        Me.TextBoxStress.Name = "TextBoxStress"
        Me.TextBoxStress.Size = New System.Drawing.Size(158, 23)
        Me.TextBoxStress.TabIndex = 6
        '
        'TextBoxForce
        '
        Me.TextBoxForce.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxForce.BackColor = System.Drawing.Color.Azure
        Me.TextBoxForce.Location = New System.Drawing.Point(133, 55)
        Me.TextBoxForce.Name = "TextBoxForce"
        Me.TextBoxForce.Size = New System.Drawing.Size(158, 23)
        Me.TextBoxForce.TabIndex = 2
        '
        'TextBoxDis
        '
        Me.TextBoxDis.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDis.BackColor = System.Drawing.Color.Azure
        Me.TextBoxDis.Location = New System.Drawing.Point(133, 81)
        Me.TextBoxDis.Name = "TextBoxDis"
        Me.TextBoxDis.Size = New System.Drawing.Size(158, 23)
        Me.TextBoxDis.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "应力图"
        '
        'TextBoxStage
        '
        Me.TextBoxStage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStage.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStage.Location = New System.Drawing.Point(133, 3)
        Me.TextBoxStage.Name = "TextBoxStage"
        Me.TextBoxStage.Size = New System.Drawing.Size(158, 23)
        Me.TextBoxStage.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.TableLayoutPanel7)
        Me.TabPage5.Location = New System.Drawing.Point(4, 26)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(406, 301)
        Me.TabPage5.TabIndex = 9
        Me.TabPage5.Text = "设计验算"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.Label13, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxSupport, 2, 6)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxStress, 2, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxUnitF, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxCrack, 2, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxForce, 2, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxStrength, 2, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label17, 0, 6)
        Me.TableLayoutPanel7.Controls.Add(Me.Label12, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label10, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.Label14, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.Label15, 0, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxBind, 1, 6)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxGroup, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label11, 0, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxCrack, 1, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxDisL, 1, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxStressL, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxStrength, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxForceL, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxDis, 2, 5)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 7
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(400, 295)
        Me.TableLayoutPanel7.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(3, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 17)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "是否单位荷载"
        '
        'CheckBoxSupport
        '
        Me.CheckBoxSupport.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxSupport.AutoSize = True
        Me.CheckBoxSupport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxSupport.Location = New System.Drawing.Point(307, 263)
        Me.CheckBoxSupport.Name = "CheckBoxSupport"
        Me.CheckBoxSupport.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxSupport.TabIndex = 13
        Me.CheckBoxSupport.Text = "计算支力"
        Me.CheckBoxSupport.UseVisualStyleBackColor = True
        '
        'CheckBoxStress
        '
        Me.CheckBoxStress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStress.AutoSize = True
        Me.CheckBoxStress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxStress.Location = New System.Drawing.Point(307, 136)
        Me.CheckBoxStress.Name = "CheckBoxStress"
        Me.CheckBoxStress.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxStress.TabIndex = 8
        Me.CheckBoxStress.Text = "应力验算"
        Me.CheckBoxStress.UseVisualStyleBackColor = True
        '
        'CheckBoxUnitF
        '
        Me.CheckBoxUnitF.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxUnitF.AutoSize = True
        Me.CheckBoxUnitF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxUnitF.Location = New System.Drawing.Point(307, 10)
        Me.CheckBoxUnitF.Name = "CheckBoxUnitF"
        Me.CheckBoxUnitF.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxUnitF.TabIndex = 8
        Me.CheckBoxUnitF.Text = "单位内力"
        Me.CheckBoxUnitF.UseVisualStyleBackColor = True
        '
        'CheckBoxCrack
        '
        Me.CheckBoxCrack.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxCrack.AutoSize = True
        Me.CheckBoxCrack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxCrack.Location = New System.Drawing.Point(307, 178)
        Me.CheckBoxCrack.Name = "CheckBoxCrack"
        Me.CheckBoxCrack.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxCrack.TabIndex = 13
        Me.CheckBoxCrack.Text = "抗裂验算"
        Me.CheckBoxCrack.UseVisualStyleBackColor = True
        '
        'CheckBoxForce
        '
        Me.CheckBoxForce.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxForce.AutoSize = True
        Me.CheckBoxForce.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxForce.Location = New System.Drawing.Point(307, 52)
        Me.CheckBoxForce.Name = "CheckBoxForce"
        Me.CheckBoxForce.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxForce.TabIndex = 7
        Me.CheckBoxForce.Text = "内力验算"
        Me.CheckBoxForce.UseVisualStyleBackColor = True
        '
        'CheckBoxStrength
        '
        Me.CheckBoxStrength.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStrength.AutoSize = True
        Me.CheckBoxStrength.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxStrength.Location = New System.Drawing.Point(307, 94)
        Me.CheckBoxStrength.Name = "CheckBoxStrength"
        Me.CheckBoxStrength.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxStrength.TabIndex = 12
        Me.CheckBoxStrength.Text = "强度验算"
        Me.CheckBoxStrength.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(3, 265)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(124, 17)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "计算支力荷载"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(3, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 17)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "内力组合荷载"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 17)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "内力强度荷载"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(3, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(124, 17)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "应力位移荷载"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(3, 180)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 17)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "应力裂缝荷载"
        '
        'TextBoxBind
        '
        Me.TextBoxBind.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxBind.BackColor = System.Drawing.Color.Azure
        Me.TextBoxBind.Location = New System.Drawing.Point(133, 262)
        Me.TextBoxBind.Name = "TextBoxBind"
        Me.TextBoxBind.Size = New System.Drawing.Size(168, 23)
        Me.TextBoxBind.TabIndex = 17
        '
        'TextBoxGroup
        '
        Me.TextBoxGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGroup.BackColor = System.Drawing.Color.Azure
        Me.TextBoxGroup.Location = New System.Drawing.Point(133, 9)
        Me.TextBoxGroup.Name = "TextBoxGroup"
        Me.TextBoxGroup.Size = New System.Drawing.Size(168, 23)
        Me.TextBoxGroup.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 222)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(124, 17)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "单位位移荷载"
        '
        'TextBoxCrack
        '
        Me.TextBoxCrack.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxCrack.BackColor = System.Drawing.Color.Azure
        Me.TextBoxCrack.Location = New System.Drawing.Point(133, 177)
        Me.TextBoxCrack.Name = "TextBoxCrack"
        Me.TextBoxCrack.Size = New System.Drawing.Size(168, 23)
        Me.TextBoxCrack.TabIndex = 15
        '
        'TextBoxDisL
        '
        Me.TextBoxDisL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDisL.BackColor = System.Drawing.Color.Azure
        Me.TextBoxDisL.Location = New System.Drawing.Point(133, 219)
        Me.TextBoxDisL.Name = "TextBoxDisL"
        Me.TextBoxDisL.Size = New System.Drawing.Size(168, 23)
        Me.TextBoxDisL.TabIndex = 4
        '
        'TextBoxStressL
        '
        Me.TextBoxStressL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStressL.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStressL.Location = New System.Drawing.Point(133, 135)
        Me.TextBoxStressL.Name = "TextBoxStressL"
        Me.TextBoxStressL.Size = New System.Drawing.Size(168, 23)
        Me.TextBoxStressL.TabIndex = 11
        '
        'TextBoxStrength
        '
        Me.TextBoxStrength.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStrength.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStrength.Location = New System.Drawing.Point(133, 93)
        Me.TextBoxStrength.Name = "TextBoxStrength"
        Me.TextBoxStrength.Size = New System.Drawing.Size(168, 23)
        Me.TextBoxStrength.TabIndex = 6
        '
        'TextBoxForceL
        '
        Me.TextBoxForceL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxForceL.BackColor = System.Drawing.Color.Azure
        Me.TextBoxForceL.Location = New System.Drawing.Point(133, 51)
        Me.TextBoxForceL.Name = "TextBoxForceL"
        Me.TextBoxForceL.Size = New System.Drawing.Size(168, 23)
        Me.TextBoxForceL.TabIndex = 2
        '
        'CheckBoxDis
        '
        Me.CheckBoxDis.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxDis.AutoSize = True
        Me.CheckBoxDis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxDis.Location = New System.Drawing.Point(307, 220)
        Me.CheckBoxDis.Name = "CheckBoxDis"
        Me.CheckBoxDis.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxDis.TabIndex = 9
        Me.CheckBoxDis.Text = "位移验算"
        Me.CheckBoxDis.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayout0)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelM)
        Me.SplitContainer1.Size = New System.Drawing.Size(420, 601)
        Me.SplitContainer1.SplitterDistance = 437
        Me.SplitContainer1.TabIndex = 32
        '
        'PanelM
        '
        Me.PanelM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelM.Location = New System.Drawing.Point(0, 0)
        Me.PanelM.Name = "PanelM"
        Me.PanelM.Size = New System.Drawing.Size(420, 160)
        Me.PanelM.TabIndex = 0
        '
        'ActionsPaneA
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ActionsPaneA"
        Me.Size = New System.Drawing.Size(420, 601)
        Me.TableLayout0.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DataGridViewA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.DataGridViewB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayout0 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents ButtonAuto As Button
    Friend WithEvents ButtonNewPic As Button
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents ComboBoxTB As ComboBox
    Friend WithEvents ComboBoxTA As ComboBox
    Friend WithEvents ComboBoxSB As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBoxSA As ComboBox
    Friend WithEvents ButtonOpen As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents DataGridViewA As DataGridView
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents RichTextBox1_1 As RichTextBox
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents RichTextBox1_7 As RichTextBox
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents CheckBoxStagePic As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents CheckBoxStageSupport As CheckBox
    Friend WithEvents TextBox1_6 As TextBox
    Friend WithEvents CheckBoxF As CheckBox
    Friend WithEvents CheckBoxD As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents CheckBoxS As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents TextBoxStress As TextBox
    Friend WithEvents TextBoxForce As TextBox
    Friend WithEvents TextBoxDis As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBoxStage As TextBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents Label13 As Label
    Friend WithEvents CheckBoxSupport As CheckBox
    Friend WithEvents CheckBoxStress As CheckBox
    Friend WithEvents CheckBoxUnitF As CheckBox
    Friend WithEvents CheckBoxCrack As CheckBox
    Friend WithEvents CheckBoxForce As CheckBox
    Friend WithEvents CheckBoxStrength As CheckBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents TextBoxBind As TextBox
    Friend WithEvents TextBoxGroup As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents TextBoxCrack As TextBox
    Friend WithEvents TextBoxDisL As TextBox
    Friend WithEvents TextBoxStressL As TextBox
    Friend WithEvents TextBoxStrength As TextBox
    Friend WithEvents TextBoxForceL As TextBox
    Friend WithEvents CheckBoxDis As CheckBox
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents PanelM As Panel
    Friend WithEvents DataGridViewB As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
End Class
