<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActionsPaneA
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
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
        Me.TableLayout0.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        CType(Me.DataGridViewA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.DataGridViewB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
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
        Me.TableLayout0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TableLayout0.Location = New System.Drawing.Point(0, 0)
        Me.TableLayout0.Name = "TableLayout0"
        Me.TableLayout0.RowCount = 3
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayout0.Size = New System.Drawing.Size(413, 552)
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
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(407, 34)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'ButtonAuto
        '
        Me.ButtonAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonAuto.Location = New System.Drawing.Point(29, 3)
        Me.ButtonAuto.Name = "ButtonAuto"
        Me.ButtonAuto.Size = New System.Drawing.Size(77, 28)
        Me.ButtonAuto.TabIndex = 32
        Me.ButtonAuto.Text = "自动获取"
        Me.ButtonAuto.UseVisualStyleBackColor = False
        '
        'ButtonNewPic
        '
        Me.ButtonNewPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonNewPic.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonNewPic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonNewPic.Location = New System.Drawing.Point(164, 3)
        Me.ButtonNewPic.Name = "ButtonNewPic"
        Me.ButtonNewPic.Size = New System.Drawing.Size(77, 28)
        Me.ButtonNewPic.TabIndex = 30
        Me.ButtonNewPic.Text = "绘制简图"
        Me.ButtonNewPic.UseVisualStyleBackColor = False
        '
        'ButtonOpen
        '
        Me.ButtonOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonOpen.BackColor = System.Drawing.Color.Gold
        Me.ButtonOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonOpen.Location = New System.Drawing.Point(300, 3)
        Me.ButtonOpen.Name = "ButtonOpen"
        Me.ButtonOpen.Size = New System.Drawing.Size(77, 28)
        Me.ButtonOpen.TabIndex = 33
        Me.ButtonOpen.Text = "打开文件"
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
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(407, 54)
        Me.TableLayoutPanel2.TabIndex = 32
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "图中文本："
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.Location = New System.Drawing.Point(3, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 17)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "图中标题："
        '
        'ComboBoxTB
        '
        Me.ComboBoxTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTB.FormattingEnabled = True
        Me.ComboBoxTB.Location = New System.Drawing.Point(93, 30)
        Me.ComboBoxTB.Name = "ComboBoxTB"
        Me.ComboBoxTB.Size = New System.Drawing.Size(141, 25)
        Me.ComboBoxTB.TabIndex = 5
        '
        'ComboBoxTA
        '
        Me.ComboBoxTA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTA.FormattingEnabled = True
        Me.ComboBoxTA.Location = New System.Drawing.Point(93, 3)
        Me.ComboBoxTA.Name = "ComboBoxTA"
        Me.ComboBoxTA.Size = New System.Drawing.Size(141, 25)
        Me.ComboBoxTA.TabIndex = 1
        '
        'ComboBoxSB
        '
        Me.ComboBoxSB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxSB.FormattingEnabled = True
        Me.ComboBoxSB.Location = New System.Drawing.Point(330, 30)
        Me.ComboBoxSB.Name = "ComboBoxSB"
        Me.ComboBoxSB.Size = New System.Drawing.Size(74, 25)
        Me.ComboBoxSB.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(240, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "标题大小："
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(240, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "文本大小："
        '
        'ComboBoxSA
        '
        Me.ComboBoxSA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxSA.FormattingEnabled = True
        Me.ComboBoxSA.Location = New System.Drawing.Point(330, 3)
        Me.ComboBoxSA.Name = "ComboBoxSA"
        Me.ComboBoxSA.Size = New System.Drawing.Size(74, 25)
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
        Me.TabControl1.Size = New System.Drawing.Size(407, 446)
        Me.TabControl1.TabIndex = 22
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridViewA)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(399, 416)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "封面信息"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridViewA
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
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
        Me.DataGridViewA.Size = New System.Drawing.Size(393, 410)
        Me.DataGridViewA.TabIndex = 2
        '
        'Column2
        '
        Me.Column2.HeaderText = "项目名称"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 270
        '
        'Column3
        '
        Me.Column3.HeaderText = "内容"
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
        Me.TabPage4.Size = New System.Drawing.Size(399, 416)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "图纸说明"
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(393, 410)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'DataGridViewB
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.DataGridViewB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewB.Location = New System.Drawing.Point(3, 160)
        Me.DataGridViewB.Name = "DataGridViewB"
        Me.DataGridViewB.RowHeadersVisible = False
        Me.DataGridViewB.RowTemplate.Height = 23
        Me.DataGridViewB.Size = New System.Drawing.Size(387, 247)
        Me.DataGridViewB.TabIndex = 3
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "项目名称"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 270
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "内容"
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
        Me.RichTextBox1_1.Size = New System.Drawing.Size(387, 151)
        Me.RichTextBox1_1.TabIndex = 2
        Me.RichTextBox1_1.Text = ""
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPage7.Location = New System.Drawing.Point(4, 26)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(399, 416)
        Me.TabPage7.TabIndex = 7
        Me.TabPage7.Text = "支座反力图"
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
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(393, 410)
        Me.TableLayoutPanel5.TabIndex = 12
        '
        'RichTextBox1_7
        '
        Me.RichTextBox1_7.BackColor = System.Drawing.Color.LightCyan
        Me.RichTextBox1_7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1_7.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox1_7.Name = "RichTextBox1_7"
        Me.RichTextBox1_7.Size = New System.Drawing.Size(387, 268)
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
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 277)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 5
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(387, 130)
        Me.TableLayoutPanel6.TabIndex = 4
        '
        'CheckBoxStagePic
        '
        Me.CheckBoxStagePic.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStagePic.AutoSize = True
        Me.CheckBoxStagePic.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxStagePic.Location = New System.Drawing.Point(290, 3)
        Me.CheckBoxStagePic.Name = "CheckBoxStagePic"
        Me.CheckBoxStagePic.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxStagePic.TabIndex = 16
        Me.CheckBoxStagePic.Text = "选择/取消"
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
        Me.Label9.Text = "是否需要生成图纸"
        '
        'CheckBoxStageSupport
        '
        Me.CheckBoxStageSupport.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStageSupport.AutoSize = True
        Me.CheckBoxStageSupport.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxStageSupport.Location = New System.Drawing.Point(290, 29)
        Me.CheckBoxStageSupport.Name = "CheckBoxStageSupport"
        Me.CheckBoxStageSupport.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxStageSupport.TabIndex = 14
        Me.CheckBoxStageSupport.Text = "选择/取消"
        Me.CheckBoxStageSupport.UseVisualStyleBackColor = True
        '
        'TextBox1_6
        '
        Me.TextBox1_6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1_6.BackColor = System.Drawing.Color.Azure
        Me.TextBox1_6.Location = New System.Drawing.Point(133, 29)
        Me.TextBox1_6.Name = "TextBox1_6"
        Me.TextBox1_6.Size = New System.Drawing.Size(151, 23)
        Me.TextBox1_6.TabIndex = 12
        '
        'CheckBoxF
        '
        Me.CheckBoxF.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxF.AutoSize = True
        Me.CheckBoxF.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxF.Location = New System.Drawing.Point(290, 55)
        Me.CheckBoxF.Name = "CheckBoxF"
        Me.CheckBoxF.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxF.TabIndex = 7
        Me.CheckBoxF.Text = "选择/取消"
        Me.CheckBoxF.UseVisualStyleBackColor = True
        '
        'CheckBoxD
        '
        Me.CheckBoxD.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxD.AutoSize = True
        Me.CheckBoxD.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxD.Location = New System.Drawing.Point(290, 81)
        Me.CheckBoxD.Name = "CheckBoxD"
        Me.CheckBoxD.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxD.TabIndex = 9
        Me.CheckBoxD.Text = "选择/取消"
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
        Me.Label6.Text = "所选阶段支座反力"
        '
        'CheckBoxS
        '
        Me.CheckBoxS.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxS.AutoSize = True
        Me.CheckBoxS.ForeColor = System.Drawing.Color.Crimson
        Me.CheckBoxS.Location = New System.Drawing.Point(290, 107)
        Me.CheckBoxS.Name = "CheckBoxS"
        Me.CheckBoxS.Size = New System.Drawing.Size(94, 20)
        Me.CheckBoxS.TabIndex = 8
        Me.CheckBoxS.Text = "选择/取消"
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
        Me.Label8.Text = "单元受力情况促："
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
        Me.Label7.Text = "单元变形情况："
        '
        'TextBoxStress
        '
        Me.TextBoxStress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStress.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStress.Location = New System.Drawing.Point(133, 107)
        Me.TextBoxStress.Name = "TextBoxStress"
        Me.TextBoxStress.Size = New System.Drawing.Size(151, 23)
        Me.TextBoxStress.TabIndex = 6
        '
        'TextBoxForce
        '
        Me.TextBoxForce.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxForce.BackColor = System.Drawing.Color.Azure
        Me.TextBoxForce.Location = New System.Drawing.Point(133, 55)
        Me.TextBoxForce.Name = "TextBoxForce"
        Me.TextBoxForce.Size = New System.Drawing.Size(151, 23)
        Me.TextBoxForce.TabIndex = 2
        '
        'TextBoxDis
        '
        Me.TextBoxDis.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDis.BackColor = System.Drawing.Color.Azure
        Me.TextBoxDis.Location = New System.Drawing.Point(133, 81)
        Me.TextBoxDis.Name = "TextBoxDis"
        Me.TextBoxDis.Size = New System.Drawing.Size(151, 23)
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
        Me.Label5.Text = "各阶段预测力："
        '
        'TextBoxStage
        '
        Me.TextBoxStage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStage.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStage.Location = New System.Drawing.Point(133, 3)
        Me.TextBoxStage.Name = "TextBoxStage"
        Me.TextBoxStage.Size = New System.Drawing.Size(151, 23)
        Me.TextBoxStage.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.TableLayoutPanel7)
        Me.TabPage5.Location = New System.Drawing.Point(4, 26)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(399, 416)
        Me.TabPage5.TabIndex = 9
        Me.TabPage5.Text = "绘图设置"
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
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(393, 410)
        Me.TableLayoutPanel7.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(3, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 17)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "预应力孔群编号："
        '
        'CheckBoxSupport
        '
        Me.CheckBoxSupport.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxSupport.AutoSize = True
        Me.CheckBoxSupport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxSupport.Location = New System.Drawing.Point(300, 368)
        Me.CheckBoxSupport.Name = "CheckBoxSupport"
        Me.CheckBoxSupport.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxSupport.TabIndex = 13
        Me.CheckBoxSupport.Text = "输出支座反力"
        Me.CheckBoxSupport.UseVisualStyleBackColor = True
        '
        'CheckBoxStress
        '
        Me.CheckBoxStress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStress.AutoSize = True
        Me.CheckBoxStress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxStress.Location = New System.Drawing.Point(300, 192)
        Me.CheckBoxStress.Name = "CheckBoxStress"
        Me.CheckBoxStress.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxStress.TabIndex = 8
        Me.CheckBoxStress.Text = "绘制应力图"
        Me.CheckBoxStress.UseVisualStyleBackColor = True
        '
        'CheckBoxUnitF
        '
        Me.CheckBoxUnitF.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxUnitF.AutoSize = True
        Me.CheckBoxUnitF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxUnitF.Location = New System.Drawing.Point(300, 18)
        Me.CheckBoxUnitF.Name = "CheckBoxUnitF"
        Me.CheckBoxUnitF.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxUnitF.TabIndex = 8
        Me.CheckBoxUnitF.Text = "输出单位荷载"
        Me.CheckBoxUnitF.UseVisualStyleBackColor = True
        '
        'CheckBoxCrack
        '
        Me.CheckBoxCrack.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxCrack.AutoSize = True
        Me.CheckBoxCrack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxCrack.Location = New System.Drawing.Point(300, 250)
        Me.CheckBoxCrack.Name = "CheckBoxCrack"
        Me.CheckBoxCrack.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxCrack.TabIndex = 13
        Me.CheckBoxCrack.Text = "绘制裂缝图"
        Me.CheckBoxCrack.UseVisualStyleBackColor = True
        '
        'CheckBoxForce
        '
        Me.CheckBoxForce.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxForce.AutoSize = True
        Me.CheckBoxForce.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxForce.Location = New System.Drawing.Point(300, 76)
        Me.CheckBoxForce.Name = "CheckBoxForce"
        Me.CheckBoxForce.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxForce.TabIndex = 7
        Me.CheckBoxForce.Text = "绘制内力图"
        Me.CheckBoxForce.UseVisualStyleBackColor = True
        '
        'CheckBoxStrength
        '
        Me.CheckBoxStrength.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxStrength.AutoSize = True
        Me.CheckBoxStrength.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxStrength.Location = New System.Drawing.Point(300, 134)
        Me.CheckBoxStrength.Name = "CheckBoxStrength"
        Me.CheckBoxStrength.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxStrength.TabIndex = 12
        Me.CheckBoxStrength.Text = "绘制强度图"
        Me.CheckBoxStrength.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(3, 370)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(124, 17)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "换算截面受弯刚度"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(3, 78)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 17)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "标准组合内力："
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 17)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "荷载标准值作用下最大应力："
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(3, 194)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(124, 17)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "受弯构件的最大挠度："
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(3, 252)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 17)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "预应力钢筋最大拉应力："
        '
        'TextBoxBind
        '
        Me.TextBoxBind.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxBind.BackColor = System.Drawing.Color.Azure
        Me.TextBoxBind.Location = New System.Drawing.Point(133, 367)
        Me.TextBoxBind.Name = "TextBoxBind"
        Me.TextBoxBind.Size = New System.Drawing.Size(161, 23)
        Me.TextBoxBind.TabIndex = 17
        '
        'TextBoxGroup
        '
        Me.TextBoxGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGroup.BackColor = System.Drawing.Color.Azure
        Me.TextBoxGroup.Location = New System.Drawing.Point(133, 17)
        Me.TextBoxGroup.Name = "TextBoxGroup"
        Me.TextBoxGroup.Size = New System.Drawing.Size(161, 23)
        Me.TextBoxGroup.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 310)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(124, 17)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "板最大挠度："
        '
        'TextBoxCrack
        '
        Me.TextBoxCrack.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxCrack.BackColor = System.Drawing.Color.Azure
        Me.TextBoxCrack.Location = New System.Drawing.Point(133, 249)
        Me.TextBoxCrack.Name = "TextBoxCrack"
        Me.TextBoxCrack.Size = New System.Drawing.Size(161, 23)
        Me.TextBoxCrack.TabIndex = 15
        '
        'TextBoxDisL
        '
        Me.TextBoxDisL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDisL.BackColor = System.Drawing.Color.Azure
        Me.TextBoxDisL.Location = New System.Drawing.Point(133, 307)
        Me.TextBoxDisL.Name = "TextBoxDisL"
        Me.TextBoxDisL.Size = New System.Drawing.Size(161, 23)
        Me.TextBoxDisL.TabIndex = 4
        '
        'TextBoxStressL
        '
        Me.TextBoxStressL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStressL.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStressL.Location = New System.Drawing.Point(133, 191)
        Me.TextBoxStressL.Name = "TextBoxStressL"
        Me.TextBoxStressL.Size = New System.Drawing.Size(161, 23)
        Me.TextBoxStressL.TabIndex = 11
        '
        'TextBoxStrength
        '
        Me.TextBoxStrength.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxStrength.BackColor = System.Drawing.Color.Azure
        Me.TextBoxStrength.Location = New System.Drawing.Point(133, 133)
        Me.TextBoxStrength.Name = "TextBoxStrength"
        Me.TextBoxStrength.Size = New System.Drawing.Size(161, 23)
        Me.TextBoxStrength.TabIndex = 6
        '
        'TextBoxForceL
        '
        Me.TextBoxForceL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxForceL.BackColor = System.Drawing.Color.Azure
        Me.TextBoxForceL.Location = New System.Drawing.Point(133, 75)
        Me.TextBoxForceL.Name = "TextBoxForceL"
        Me.TextBoxForceL.Size = New System.Drawing.Size(161, 23)
        Me.TextBoxForceL.TabIndex = 2
        '
        'CheckBoxDis
        '
        Me.CheckBoxDis.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxDis.AutoSize = True
        Me.CheckBoxDis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBoxDis.Location = New System.Drawing.Point(300, 308)
        Me.CheckBoxDis.Name = "CheckBoxDis"
        Me.CheckBoxDis.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxDis.TabIndex = 9
        Me.CheckBoxDis.Text = "绘制挠度图"
        Me.CheckBoxDis.UseVisualStyleBackColor = True
        '
        'ActionsPaneA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 552)
        Me.Controls.Add(Me.TableLayout0)
        Me.Name = "ActionsPaneA"
        Me.Text = "支座反力图"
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayout0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
    Friend WithEvents ButtonNewPic As System.Windows.Forms.Button
    Friend WithEvents ButtonOpen As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTB As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxTA As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSB As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSA As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewA As System.Windows.Forms.DataGridView
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DataGridViewB As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RichTextBox1_1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RichTextBox1_7 As System.Windows.Forms.RichTextBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CheckBoxStagePic As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxStageSupport As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1_6 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxD As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxS As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxStress As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxForce As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDis As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxStage As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSupport As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxStress As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxUnitF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCrack As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxForce As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxStrength As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBind As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGroup As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCrack As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDisL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStressL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStrength As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxForceL As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxDis As System.Windows.Forms.CheckBox
End Class
