<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 柱墩模板
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBoxID = New System.Windows.Forms.ComboBox()
        Me.GroupBoxChrm = New System.Windows.Forms.GroupBox()
        Me.TableCharmfer0 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.RadioButton0 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.TableCharmfer1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelDZ1 = New System.Windows.Forms.Label()
        Me.LabelDX1 = New System.Windows.Forms.Label()
        Me.TextBoxDX1 = New System.Windows.Forms.TextBox()
        Me.TextBoxDY1 = New System.Windows.Forms.TextBox()
        Me.LabelDZ2 = New System.Windows.Forms.Label()
        Me.TextBoxDY2 = New System.Windows.Forms.TextBox()
        Me.LabelDX2 = New System.Windows.Forms.Label()
        Me.TextBoxDX2 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ButtonDel = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonAuto = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelB1a = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelB1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxNum = New System.Windows.Forms.TextBox()
        Me.TextBoxSpace = New System.Windows.Forms.TextBox()
        Me.TextBoxB1 = New System.Windows.Forms.TextBox()
        Me.TextBoxB1A = New System.Windows.Forms.TextBox()
        Me.GroupBoxChrm.SuspendLayout()
        Me.TableCharmfer0.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableCharmfer1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBoxID
        '
        Me.ComboBoxID.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxID.FormattingEnabled = True
        Me.ComboBoxID.Location = New System.Drawing.Point(76, 7)
        Me.ComboBoxID.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxID.Name = "ComboBoxID"
        Me.ComboBoxID.Size = New System.Drawing.Size(132, 20)
        Me.ComboBoxID.TabIndex = 184
        '
        'GroupBoxChrm
        '
        Me.GroupBoxChrm.Controls.Add(Me.TableCharmfer0)
        Me.GroupBoxChrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxChrm.Location = New System.Drawing.Point(3, 113)
        Me.GroupBoxChrm.Name = "GroupBoxChrm"
        Me.GroupBoxChrm.Size = New System.Drawing.Size(516, 91)
        Me.GroupBoxChrm.TabIndex = 301
        Me.GroupBoxChrm.TabStop = False
        Me.GroupBoxChrm.Text = "倒角参数"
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
        Me.TableCharmfer0.Size = New System.Drawing.Size(510, 71)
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
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(504, 29)
        Me.TableLayoutPanel6.TabIndex = 312
        '
        'RadioButton0
        '
        Me.RadioButton0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButton0.AutoSize = True
        Me.RadioButton0.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton0.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton0.Location = New System.Drawing.Point(49, 3)
        Me.RadioButton0.Name = "RadioButton0"
        Me.RadioButton0.Size = New System.Drawing.Size(69, 23)
        Me.RadioButton0.TabIndex = 240
        Me.RadioButton0.TabStop = True
        Me.RadioButton0.Text = "不设置"
        Me.RadioButton0.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton1.Location = New System.Drawing.Point(209, 3)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(83, 23)
        Me.RadioButton1.TabIndex = 233
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "倒角直线"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton2.Location = New System.Drawing.Point(378, 3)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(83, 23)
        Me.RadioButton2.TabIndex = 232
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "倒角圆弧"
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
        Me.TableCharmfer1.Controls.Add(Me.LabelDX1, 0, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDX1, 1, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDY1, 3, 0)
        Me.TableCharmfer1.Controls.Add(Me.LabelDZ2, 6, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDY2, 7, 0)
        Me.TableCharmfer1.Controls.Add(Me.LabelDX2, 4, 0)
        Me.TableCharmfer1.Controls.Add(Me.TextBoxDX2, 5, 0)
        Me.TableCharmfer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableCharmfer1.Location = New System.Drawing.Point(3, 38)
        Me.TableCharmfer1.Name = "TableCharmfer1"
        Me.TableCharmfer1.RowCount = 1
        Me.TableCharmfer1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableCharmfer1.Size = New System.Drawing.Size(504, 30)
        Me.TableCharmfer1.TabIndex = 312
        '
        'LabelDZ1
        '
        Me.LabelDZ1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDZ1.AutoSize = True
        Me.LabelDZ1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelDZ1.ForeColor = System.Drawing.Color.Blue
        Me.LabelDZ1.Location = New System.Drawing.Point(130, 5)
        Me.LabelDZ1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDZ1.Name = "LabelDZ1"
        Me.LabelDZ1.Size = New System.Drawing.Size(82, 19)
        Me.LabelDZ1.TabIndex = 311
        Me.LabelDZ1.Text = "Y 偏 移 1"
        '
        'LabelDX1
        '
        Me.LabelDX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDX1.AutoSize = True
        Me.LabelDX1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelDX1.ForeColor = System.Drawing.Color.Blue
        Me.LabelDX1.Location = New System.Drawing.Point(4, 5)
        Me.LabelDX1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDX1.Name = "LabelDX1"
        Me.LabelDX1.Size = New System.Drawing.Size(82, 19)
        Me.LabelDX1.TabIndex = 311
        Me.LabelDX1.Text = "X 偏 移 1"
        '
        'TextBoxDX1
        '
        Me.TextBoxDX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDX1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDX1.Location = New System.Drawing.Point(90, 4)
        Me.TextBoxDX1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDX1.Name = "TextBoxDX1"
        Me.TextBoxDX1.Size = New System.Drawing.Size(36, 21)
        Me.TextBoxDX1.TabIndex = 228
        '
        'TextBoxDY1
        '
        Me.TextBoxDY1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDY1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDY1.Location = New System.Drawing.Point(216, 4)
        Me.TextBoxDY1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDY1.Name = "TextBoxDY1"
        Me.TextBoxDY1.Size = New System.Drawing.Size(36, 21)
        Me.TextBoxDY1.TabIndex = 234
        '
        'LabelDZ2
        '
        Me.LabelDZ2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDZ2.AutoSize = True
        Me.LabelDZ2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelDZ2.ForeColor = System.Drawing.Color.Blue
        Me.LabelDZ2.Location = New System.Drawing.Point(382, 5)
        Me.LabelDZ2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDZ2.Name = "LabelDZ2"
        Me.LabelDZ2.Size = New System.Drawing.Size(82, 19)
        Me.LabelDZ2.TabIndex = 311
        Me.LabelDZ2.Text = "Y 偏 移 2"
        '
        'TextBoxDY2
        '
        Me.TextBoxDY2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDY2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDY2.Location = New System.Drawing.Point(468, 4)
        Me.TextBoxDY2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDY2.Name = "TextBoxDY2"
        Me.TextBoxDY2.Size = New System.Drawing.Size(36, 21)
        Me.TextBoxDY2.TabIndex = 238
        '
        'LabelDX2
        '
        Me.LabelDX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDX2.AutoSize = True
        Me.LabelDX2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelDX2.ForeColor = System.Drawing.Color.Blue
        Me.LabelDX2.Location = New System.Drawing.Point(256, 5)
        Me.LabelDX2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDX2.Name = "LabelDX2"
        Me.LabelDX2.Size = New System.Drawing.Size(82, 19)
        Me.LabelDX2.TabIndex = 311
        Me.LabelDX2.Text = "X 偏 移 2"
        '
        'TextBoxDX2
        '
        Me.TextBoxDX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDX2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDX2.Location = New System.Drawing.Point(342, 4)
        Me.TextBoxDX2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDX2.Name = "TextBoxDX2"
        Me.TextBoxDX2.Size = New System.Drawing.Size(36, 21)
        Me.TextBoxDX2.TabIndex = 236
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
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(516, 34)
        Me.TableLayoutPanel2.TabIndex = 308
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonCancel.ForeColor = System.Drawing.Color.Blue
        Me.ButtonCancel.Location = New System.Drawing.Point(453, 3)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(60, 28)
        Me.ButtonCancel.TabIndex = 293
        Me.ButtonCancel.Text = "返回"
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
        Me.Label9.Text = "模板 ID"
        '
        'ButtonDel
        '
        Me.ButtonDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonDel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonDel.ForeColor = System.Drawing.Color.Blue
        Me.ButtonDel.Location = New System.Drawing.Point(388, 3)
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
        Me.ButtonSave.Location = New System.Drawing.Point(212, 3)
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
        Me.ButtonAuto.Location = New System.Drawing.Point(288, 3)
        Me.ButtonAuto.Name = "ButtonAuto"
        Me.ButtonAuto.Size = New System.Drawing.Size(81, 28)
        Me.ButtonAuto.TabIndex = 282
        Me.ButtonAuto.Text = "新建模板"
        Me.ButtonAuto.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBoxChrm, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(522, 207)
        Me.TableLayoutPanel1.TabIndex = 309
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.LabelB1a, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.LabelB1, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxNum, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxSpace, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxB1, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxB1A, 3, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(516, 64)
        Me.TableLayoutPanel3.TabIndex = 310
        '
        'LabelB1a
        '
        Me.LabelB1a.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelB1a.AutoSize = True
        Me.LabelB1a.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelB1a.ForeColor = System.Drawing.Color.Blue
        Me.LabelB1a.Location = New System.Drawing.Point(279, 38)
        Me.LabelB1a.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelB1a.Name = "LabelB1a"
        Me.LabelB1a.Size = New System.Drawing.Size(65, 19)
        Me.LabelB1a.TabIndex = 311
        Me.LabelB1a.Text = "B1 (m)"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(265, 6)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 19)
        Me.Label3.TabIndex = 311
        Me.Label3.Text = "Z 偏 距(m)"
        '
        'LabelB1
        '
        Me.LabelB1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelB1.AutoSize = True
        Me.LabelB1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelB1.ForeColor = System.Drawing.Color.Blue
        Me.LabelB1.Location = New System.Drawing.Point(21, 38)
        Me.LabelB1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelB1.Name = "LabelB1"
        Me.LabelB1.Size = New System.Drawing.Size(65, 19)
        Me.LabelB1.TabIndex = 311
        Me.LabelB1.Text = "列数(个)"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(21, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 19)
        Me.Label1.TabIndex = 311
        Me.Label1.Text = "跨度(m)"
        '
        'TextBoxNum
        '
        Me.TextBoxNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNum.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxNum.Location = New System.Drawing.Point(90, 5)
        Me.TextBoxNum.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxNum.Name = "TextBoxNum"
        Me.TextBoxNum.Size = New System.Drawing.Size(168, 21)
        Me.TextBoxNum.TabIndex = 304
        '
        'TextBoxSpace
        '
        Me.TextBoxSpace.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSpace.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxSpace.Location = New System.Drawing.Point(348, 5)
        Me.TextBoxSpace.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSpace.Name = "TextBoxSpace"
        Me.TextBoxSpace.Size = New System.Drawing.Size(168, 21)
        Me.TextBoxSpace.TabIndex = 306
        '
        'TextBoxB1
        '
        Me.TextBoxB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB1.Location = New System.Drawing.Point(90, 37)
        Me.TextBoxB1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB1.Name = "TextBoxB1"
        Me.TextBoxB1.Size = New System.Drawing.Size(168, 21)
        Me.TextBoxB1.TabIndex = 228
        '
        'TextBoxB1A
        '
        Me.TextBoxB1A.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxB1A.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxB1A.Location = New System.Drawing.Point(348, 37)
        Me.TextBoxB1A.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxB1A.Name = "TextBoxB1A"
        Me.TextBoxB1A.Size = New System.Drawing.Size(168, 21)
        Me.TextBoxB1A.TabIndex = 228
        '
        '柱墩模板
        '
        Me.AcceptButton = Me.ButtonAuto
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(522, 207)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "柱墩模板"
        Me.Text = "模板设置"
        Me.GroupBoxChrm.ResumeLayout(False)
        Me.TableCharmfer0.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableCharmfer1.ResumeLayout(False)
        Me.TableCharmfer1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ComboBoxID As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxChrm As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ButtonDel As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelB1a As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelB1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNum As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSpace As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxB1A As System.Windows.Forms.TextBox
    Friend WithEvents TableCharmfer0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButton0 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TableCharmfer1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelDZ1 As System.Windows.Forms.Label
    Friend WithEvents LabelDX1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDX1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDY1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelDZ2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDY2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelDX2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDX2 As System.Windows.Forms.TextBox
End Class
