<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 墩身模板
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:    以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBoxID = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextBoxR2 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBoxH2 = New System.Windows.Forms.TextBox
        Me.TextBoxH1 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBoxR1 = New System.Windows.Forms.TextBox
        Me.TextBoxB1 = New System.Windows.Forms.TextBox
        Me.TextBoxB2 = New System.Windows.Forms.TextBox
        Me.TextBoxB3 = New System.Windows.Forms.TextBox
        Me.TextBoxH0 = New System.Windows.Forms.TextBox
        Me.TextBoxR2A = New System.Windows.Forms.TextBox
        Me.TextBoxR1A = New System.Windows.Forms.TextBox
        Me.TextBoxH1A = New System.Windows.Forms.TextBox
        Me.TextBoxH2A = New System.Windows.Forms.TextBox
        Me.TextBoxB3A = New System.Windows.Forms.TextBox
        Me.TextBoxB1A = New System.Windows.Forms.TextBox
        Me.TextBoxB2A = New System.Windows.Forms.TextBox
        Me.TextBoxDY2 = New System.Windows.Forms.TextBox
        Me.TextBoxDX2 = New System.Windows.Forms.TextBox
        Me.TextBoxDY1 = New System.Windows.Forms.TextBox
        Me.TextBoxDX1 = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextBoxH0A = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TableCharmfer0 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.RadioButton0 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.TableCharmfer1 = New System.Windows.Forms.TableLayoutPanel
        Me.LabelDZ1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LabelDZ2 = New System.Windows.Forms.Label
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxNum = New System.Windows.Forms.TextBox
        Me.TextBoxSpace = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.ButtonDel = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.ButtonAuto = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TableCharmfer0.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableCharmfer1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBoxID
        '
        Me.ComboBoxID.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxID.FormattingEnabled = True
        Me.ComboBoxID.Location = New System.Drawing.Point(76, 7)
        Me.ComboBoxID.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxID.Name = "ComboBoxID"
        Me.ComboBoxID.Size = New System.Drawing.Size(153, 20)
        Me.ComboBoxID.TabIndex = 184
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 174)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(586, 90)
        Me.GroupBox1.TabIndex = 185
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "尺寸"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 8
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label17, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label16, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label15, 4, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label14, 6, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label13, 6, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label12)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxR2, 7, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label11, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxH2, 5, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxH1, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label10, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxR1, 7, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxB1, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxB2, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxB3, 5, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxH0, 1, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(580, 70)
        Me.TableLayoutPanel4.TabIndex = 311
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(43, 43)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 19)
        Me.Label17.TabIndex = 313
        Me.Label17.Text = "R1(°)"
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(151, 43)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(86, 19)
        Me.Label16.TabIndex = 313
        Me.Label16.Text = "H0 (高度)"
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(296, 43)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 19)
        Me.Label15.TabIndex = 313
        Me.Label15.Text = "H2 (高度)"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(443, 43)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 19)
        Me.Label14.TabIndex = 313
        Me.Label14.Text = "R2 (半径)"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(443, 8)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 19)
        Me.Label13.TabIndex = 313
        Me.Label13.Text = "R1 (半径)"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(298, 8)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 19)
        Me.Label12.TabIndex = 313
        Me.Label12.Text = "B2 (宽度)"
        '
        'TextBoxR2
        '
        Me.TextBoxR2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxR2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxR2.Location = New System.Drawing.Point(531, 42)
        Me.TextBoxR2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxR2.Name = "TextBoxR2"
        Me.TextBoxR2.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxR2.TabIndex = 238
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 19)
        Me.Label11.TabIndex = 312
        Me.Label11.Text = "B1 (上宽)"
        '
        'TextBoxH2
        '
        Me.TextBoxH2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxH2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxH2.Location = New System.Drawing.Point(386, 42)
        Me.TextBoxH2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxH2.Name = "TextBoxH2"
        Me.TextBoxH2.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxH2.TabIndex = 232
        '
        'TextBoxH1
        '
        Me.TextBoxH1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxH1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxH1.Location = New System.Drawing.Point(241, 42)
        Me.TextBoxH1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxH1.Name = "TextBoxH1"
        Me.TextBoxH1.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxH1.TabIndex = 234
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(153, 8)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 19)
        Me.Label10.TabIndex = 312
        Me.Label10.Text = "H (高度)"
        '
        'TextBoxR1
        '
        Me.TextBoxR1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxR1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxR1.Location = New System.Drawing.Point(531, 7)
        Me.TextBoxR1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxR1.Name = "TextBoxR1"
        Me.TextBoxR1.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxR1.TabIndex = 236
        '
        'TextBoxB1
        '
        Me.TextBoxB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB1.Location = New System.Drawing.Point(96, 7)
        Me.TextBoxB1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB1.Name = "TextBoxB1"
        Me.TextBoxB1.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxB1.TabIndex = 228
        '
        'TextBoxB2
        '
        Me.TextBoxB2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB2.Location = New System.Drawing.Point(241, 7)
        Me.TextBoxB2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB2.Name = "TextBoxB2"
        Me.TextBoxB2.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxB2.TabIndex = 230
        '
        'TextBoxB3
        '
        Me.TextBoxB3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB3.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB3.Location = New System.Drawing.Point(386, 7)
        Me.TextBoxB3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB3.Name = "TextBoxB3"
        Me.TextBoxB3.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxB3.TabIndex = 226
        '
        'TextBoxH0
        '
        Me.TextBoxH0.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxH0.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxH0.Location = New System.Drawing.Point(96, 42)
        Me.TextBoxH0.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxH0.Name = "TextBoxH0"
        Me.TextBoxH0.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxH0.TabIndex = 224
        '
        'TextBoxR2A
        '
        Me.TextBoxR2A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxR2A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxR2A.Location = New System.Drawing.Point(531, 24)
        Me.TextBoxR2A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxR2A.Name = "TextBoxR2A"
        Me.TextBoxR2A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxR2A.TabIndex = 238
        '
        'TextBoxR1A
        '
        Me.TextBoxR1A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxR1A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxR1A.Location = New System.Drawing.Point(531, 1)
        Me.TextBoxR1A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxR1A.Name = "TextBoxR1A"
        Me.TextBoxR1A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxR1A.TabIndex = 236
        '
        'TextBoxH1A
        '
        Me.TextBoxH1A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxH1A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxH1A.Location = New System.Drawing.Point(241, 24)
        Me.TextBoxH1A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxH1A.Name = "TextBoxH1A"
        Me.TextBoxH1A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxH1A.TabIndex = 234
        '
        'TextBoxH2A
        '
        Me.TextBoxH2A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxH2A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxH2A.Location = New System.Drawing.Point(386, 24)
        Me.TextBoxH2A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxH2A.Name = "TextBoxH2A"
        Me.TextBoxH2A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxH2A.TabIndex = 232
        '
        'TextBoxB3A
        '
        Me.TextBoxB3A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB3A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB3A.Location = New System.Drawing.Point(386, 1)
        Me.TextBoxB3A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB3A.Name = "TextBoxB3A"
        Me.TextBoxB3A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxB3A.TabIndex = 226
        '
        'TextBoxB1A
        '
        Me.TextBoxB1A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB1A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB1A.Location = New System.Drawing.Point(96, 1)
        Me.TextBoxB1A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB1A.Name = "TextBoxB1A"
        Me.TextBoxB1A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxB1A.TabIndex = 228
        '
        'TextBoxB2A
        '
        Me.TextBoxB2A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB2A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB2A.Location = New System.Drawing.Point(241, 1)
        Me.TextBoxB2A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB2A.Name = "TextBoxB2A"
        Me.TextBoxB2A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxB2A.TabIndex = 230
        '
        'TextBoxDY2
        '
        Me.TextBoxDY2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDY2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDY2.Location = New System.Drawing.Point(519, 4)
        Me.TextBoxDY2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDY2.Name = "TextBoxDY2"
        Me.TextBoxDY2.Size = New System.Drawing.Size(55, 21)
        Me.TextBoxDY2.TabIndex = 238
        '
        'TextBoxDX2
        '
        Me.TextBoxDX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDX2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDX2.Location = New System.Drawing.Point(376, 4)
        Me.TextBoxDX2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDX2.Name = "TextBoxDX2"
        Me.TextBoxDX2.Size = New System.Drawing.Size(53, 21)
        Me.TextBoxDX2.TabIndex = 236
        '
        'TextBoxDY1
        '
        Me.TextBoxDY1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDY1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDY1.Location = New System.Drawing.Point(233, 4)
        Me.TextBoxDY1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDY1.Name = "TextBoxDY1"
        Me.TextBoxDY1.Size = New System.Drawing.Size(53, 21)
        Me.TextBoxDY1.TabIndex = 234
        '
        'TextBoxDX1
        '
        Me.TextBoxDX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDX1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDX1.Location = New System.Drawing.Point(90, 4)
        Me.TextBoxDX1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDX1.Name = "TextBoxDX1"
        Me.TextBoxDX1.Size = New System.Drawing.Size(53, 21)
        Me.TextBoxDX1.TabIndex = 228
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(3, 343)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(586, 282)
        Me.PictureBox1.TabIndex = 296
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox6, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 98.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 73.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(592, 628)
        Me.TableLayoutPanel1.TabIndex = 310
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TableLayoutPanel8)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Location = New System.Drawing.Point(3, 270)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(586, 67)
        Me.GroupBox6.TabIndex = 311
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "尺寸"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 8
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 96.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.Label25, 6, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label24, 4, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label23, 2, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label22, 6, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label21, 4, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label20, 2, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label19, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.Label18, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxH0A, 1, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxR2A, 7, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxB1A, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxH2A, 5, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxH1A, 3, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxB2A, 3, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxR1A, 7, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.TextBoxB3A, 5, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 2
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(580, 47)
        Me.TableLayoutPanel8.TabIndex = 312
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(443, 25)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(84, 19)
        Me.Label25.TabIndex = 314
        Me.Label25.Text = "R2A (半径)"
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(296, 25)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(86, 19)
        Me.Label24.TabIndex = 314
        Me.Label24.Text = "H2A (高度)"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(151, 25)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(86, 19)
        Me.Label23.TabIndex = 314
        Me.Label23.Text = "H1A (高度)"
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(443, 2)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 19)
        Me.Label22.TabIndex = 314
        Me.Label22.Text = "R1A (半径)"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(298, 2)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(84, 19)
        Me.Label21.TabIndex = 314
        Me.Label21.Text = "B3A (宽度)"
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(153, 2)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 19)
        Me.Label20.TabIndex = 313
        Me.Label20.Text = "B1A (上宽)"
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(43, 25)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(49, 19)
        Me.Label19.TabIndex = 314
        Me.Label19.Text = "X1(宽度)"
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(8, 2)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 19)
        Me.Label18.TabIndex = 313
        Me.Label18.Text = "H0A (高度)"
        '
        'TextBoxH0A
        '
        Me.TextBoxH0A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxH0A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxH0A.Location = New System.Drawing.Point(96, 24)
        Me.TextBoxH0A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxH0A.Name = "TextBoxH0A"
        Me.TextBoxH0A.Size = New System.Drawing.Size(49, 21)
        Me.TextBoxH0A.TabIndex = 312
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.TableCharmfer0)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(3, 76)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(586, 92)
        Me.GroupBox5.TabIndex = 301
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "截面参数"
        '
        'TableCharmfer0
        '
        Me.TableCharmfer0.ColumnCount = 1
        Me.TableCharmfer0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableCharmfer0.Controls.Add(Me.TableLayoutPanel6, 0, 0)
        Me.TableCharmfer0.Controls.Add(Me.TableCharmfer1, 0, 1)
        Me.TableCharmfer0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableCharmfer0.Location = New System.Drawing.Point(3, 17)
        Me.TableCharmfer0.Name = "TableCharmfer0"
        Me.TableCharmfer0.RowCount = 2
        Me.TableCharmfer0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableCharmfer0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableCharmfer0.Size = New System.Drawing.Size(580, 72)
        Me.TableCharmfer0.TabIndex = 0
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.26673!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.36663!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.36663!))
        Me.TableLayoutPanel6.Controls.Add(Me.RadioButton0, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.RadioButton1, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.RadioButton2, 2, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(574, 30)
        Me.TableLayoutPanel6.TabIndex = 312
        '
        'RadioButton0
        '
        Me.RadioButton0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButton0.AutoSize = True
        Me.RadioButton0.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton0.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton0.Location = New System.Drawing.Point(60, 3)
        Me.RadioButton0.Name = "RadioButton0"
        Me.RadioButton0.Size = New System.Drawing.Size(69, 24)
        Me.RadioButton0.TabIndex = 240
        Me.RadioButton0.TabStop = True
        Me.RadioButton0.Text = "三角形"
        Me.RadioButton0.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton1.Location = New System.Drawing.Point(244, 3)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(83, 24)
        Me.RadioButton1.TabIndex = 233
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "台阶式"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton2.Location = New System.Drawing.Point(436, 3)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(83, 24)
        Me.RadioButton2.TabIndex = 232
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "八边形"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'TableCharmfer1
        '
        Me.TableCharmfer1.ColumnCount = 8
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableCharmfer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableCharmfer1.Controls.Add(Me.LabelDZ1, 2, 0)
        Me.TableCharmfer1.Controls.Add(Me.Label8, 0, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDY1, 3, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDX1, 1, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDX2, 5, 0)
        Me.TableCharmfer1.Controls.Add(Me.Label7, 4, 0)
        Me.TableCharmfer1.Controls.Add(Me.LabelDZ2, 6, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDY2, 7, 0)
        Me.TableCharmfer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableCharmfer1.Location = New System.Drawing.Point(3, 39)
        Me.TableCharmfer1.Name = "TableCharmfer1"
        Me.TableCharmfer1.RowCount = 1
        Me.TableCharmfer1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableCharmfer1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableCharmfer1.Size = New System.Drawing.Size(574, 30)
        Me.TableCharmfer1.TabIndex = 312
        '
        'LabelDZ1
        '
        Me.LabelDZ1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDZ1.AutoSize = True
        Me.LabelDZ1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelDZ1.ForeColor = System.Drawing.Color.Blue
        Me.LabelDZ1.Location = New System.Drawing.Point(147, 5)
        Me.LabelDZ1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDZ1.Name = "LabelDZ1"
        Me.LabelDZ1.Size = New System.Drawing.Size(82, 19)
        Me.LabelDZ1.TabIndex = 311
        Me.LabelDZ1.Text = "台阶1 长度"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(4, 5)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 19)
        Me.Label8.TabIndex = 311
        Me.Label8.Text = "台阶3宽 度"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(290, 5)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 19)
        Me.Label7.TabIndex = 311
        Me.Label7.Text = "台阶4宽 度"
        '
        'LabelDZ2
        '
        Me.LabelDZ2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDZ2.AutoSize = True
        Me.LabelDZ2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelDZ2.ForeColor = System.Drawing.Color.Blue
        Me.LabelDZ2.Location = New System.Drawing.Point(433, 5)
        Me.LabelDZ2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDZ2.Name = "LabelDZ2"
        Me.LabelDZ2.Size = New System.Drawing.Size(82, 19)
        Me.LabelDZ2.TabIndex = 311
        Me.LabelDZ2.Text = "台阶2 长度"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxNum, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxSpace, 3, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(586, 27)
        Me.TableLayoutPanel3.TabIndex = 310
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(300, 4)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 19)
        Me.Label3.TabIndex = 311
        Me.Label3.Text = "柱间距(m)"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(21, 4)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 19)
        Me.Label1.TabIndex = 311
        Me.Label1.Text = "柱子数量"
        '
        'TextBoxNum
        '
        Me.TextBoxNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNum.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxNum.Location = New System.Drawing.Point(90, 3)
        Me.TextBoxNum.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxNum.Name = "TextBoxNum"
        Me.TextBoxNum.Size = New System.Drawing.Size(203, 21)
        Me.TextBoxNum.TabIndex = 304
        '
        'TextBoxSpace
        '
        Me.TextBoxSpace.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSpace.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxSpace.Location = New System.Drawing.Point(383, 3)
        Me.TextBoxSpace.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSpace.Name = "TextBoxSpace"
        Me.TextBoxSpace.Size = New System.Drawing.Size(203, 21)
        Me.TextBoxSpace.TabIndex = 306
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Gold
        Me.TableLayoutPanel2.ColumnCount = 6
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxID, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonCancel, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonDel, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonSave, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonAuto, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(586, 34)
        Me.TableLayoutPanel2.TabIndex = 308
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonCancel.ForeColor = System.Drawing.Color.Blue
        Me.ButtonCancel.Location = New System.Drawing.Point(516, 3)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(61, 28)
        Me.ButtonCancel.TabIndex = 293
        Me.ButtonCancel.Text = "取消"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(4, 7)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 19)
        Me.Label9.TabIndex = 292
        Me.Label9.Text = "墩身型号"
        '
        'ButtonDel
        '
        Me.ButtonDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonDel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonDel.ForeColor = System.Drawing.Color.Blue
        Me.ButtonDel.Location = New System.Drawing.Point(441, 3)
        Me.ButtonDel.Name = "ButtonDel"
        Me.ButtonDel.Size = New System.Drawing.Size(57, 28)
        Me.ButtonDel.TabIndex = 283
        Me.ButtonDel.Text = "删除"
        Me.ButtonDel.UseVisualStyleBackColor = False
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonSave.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSave.Location = New System.Drawing.Point(238, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(57, 28)
        Me.ButtonSave.TabIndex = 288
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'ButtonAuto
        '
        Me.ButtonAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonAuto.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonAuto.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonAuto.ForeColor = System.Drawing.Color.Blue
        Me.ButtonAuto.Location = New System.Drawing.Point(328, 3)
        Me.ButtonAuto.Name = "ButtonAuto"
        Me.ButtonAuto.Size = New System.Drawing.Size(81, 28)
        Me.ButtonAuto.TabIndex = 282
        Me.ButtonAuto.Text = "效果图"
        Me.ButtonAuto.UseVisualStyleBackColor = False
        '
        'EditForm
        '
        Me.AcceptButton = Me.ButtonAuto
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(592, 628)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "EditForm"
        Me.Text = "墩身模板"
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.TableCharmfer0.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableCharmfer1.ResumeLayout(False)
        Me.TableCharmfer1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboBoxID As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxH1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxH2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxH0 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxR2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxR1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxR2A As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxR1A As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxH2A As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB3A As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB1A As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB2A As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDX1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDY2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDX2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDY1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxH1A As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TableCharmfer0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButton0 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TableCharmfer1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelDZ2 As System.Windows.Forms.Label
    Friend WithEvents LabelDZ1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNum As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSpace As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ButtonDel As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBoxH0A As System.Windows.Forms.TextBox
End Class
