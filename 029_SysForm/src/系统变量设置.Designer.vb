<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 系统变量设置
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.HatchColor = New System.Windows.Forms.Panel()
        Me.ThinestLineColor = New System.Windows.Forms.Panel()
        Me.CenterLineColor = New System.Windows.Forms.Panel()
        Me.TextColor = New System.Windows.Forms.Panel()
        Me.WideLineColor = New System.Windows.Forms.Panel()
        Me.DimColor = New System.Windows.Forms.Panel()
        Me.TextBoxTextGap = New System.Windows.Forms.TextBox()
        Me.DashedLineColor = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TitleHeight = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBoxExtendOut = New System.Windows.Forms.TextBox()
        Me.FaiHeight = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.HZTextHeight = New System.Windows.Forms.ComboBox()
        Me.HZStyle = New System.Windows.Forms.ComboBox()
        Me.AngleUnit = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.FontStyle = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextWidth = New System.Windows.Forms.ComboBox()
        Me.SymbolHeight = New System.Windows.Forms.ComboBox()
        Me.DimOffset = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DimExtend = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ArrowSize = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ArrowStyle = New System.Windows.Forms.ComboBox()
        Me.ThinLineColor = New System.Windows.Forms.Panel()
        Me.TableLayoutA = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelA = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutA.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColorDialog1
        '
        Me.ColorDialog1.Color = System.Drawing.Color.White
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(580, 398)
        Me.TableLayoutPanel2.TabIndex = 62
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonSave, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button2, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(574, 44)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.BackColor = System.Drawing.Color.Gold
        Me.ButtonSave.Font = New System.Drawing.Font("楷体", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSave.Location = New System.Drawing.Point(98, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(90, 38)
        Me.ButtonSave.TabIndex = 59
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("楷体", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Location = New System.Drawing.Point(385, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 38)
        Me.Button2.TabIndex = 60
        Me.Button2.Text = "关闭"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Beige
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.HatchColor, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ThinestLineColor, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CenterLineColor, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextColor, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.WideLineColor, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DimColor, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxTextGap, 3, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.DashedLineColor, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label27, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TitleHeight, 3, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label25, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxExtendOut, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.FaiHeight, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label23, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label21, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.HZTextHeight, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.HZStyle, 3, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.AngleUnit, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label17, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.FontStyle, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextWidth, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.SymbolHeight, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.DimOffset, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.DimExtend, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label14, 2, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.ArrowSize, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 2, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.ArrowStyle, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.ThinLineColor, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 53)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 11
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.09!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 9.1!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(574, 342)
        Me.TableLayoutPanel1.TabIndex = 61
        '
        'HatchColor
        '
        Me.HatchColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HatchColor.Location = New System.Drawing.Point(440, 96)
        Me.HatchColor.Name = "HatchColor"
        Me.HatchColor.Size = New System.Drawing.Size(131, 25)
        Me.HatchColor.TabIndex = 66
        '
        'ThinestLineColor
        '
        Me.ThinestLineColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThinestLineColor.Location = New System.Drawing.Point(153, 96)
        Me.ThinestLineColor.Name = "ThinestLineColor"
        Me.ThinestLineColor.Size = New System.Drawing.Size(131, 25)
        Me.ThinestLineColor.TabIndex = 67
        '
        'CenterLineColor
        '
        Me.CenterLineColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CenterLineColor.Location = New System.Drawing.Point(153, 34)
        Me.CenterLineColor.Name = "CenterLineColor"
        Me.CenterLineColor.Size = New System.Drawing.Size(131, 25)
        Me.CenterLineColor.TabIndex = 63
        '
        'TextColor
        '
        Me.TextColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextColor.Location = New System.Drawing.Point(440, 65)
        Me.TextColor.Name = "TextColor"
        Me.TextColor.Size = New System.Drawing.Size(131, 25)
        Me.TextColor.TabIndex = 65
        '
        'WideLineColor
        '
        Me.WideLineColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WideLineColor.Location = New System.Drawing.Point(153, 3)
        Me.WideLineColor.Name = "WideLineColor"
        Me.WideLineColor.Size = New System.Drawing.Size(131, 25)
        Me.WideLineColor.TabIndex = 63
        '
        'DimColor
        '
        Me.DimColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DimColor.Location = New System.Drawing.Point(153, 65)
        Me.DimColor.Name = "DimColor"
        Me.DimColor.Size = New System.Drawing.Size(131, 25)
        Me.DimColor.TabIndex = 64
        '
        'TextBoxTextGap
        '
        Me.TextBoxTextGap.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxTextGap.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxTextGap.Location = New System.Drawing.Point(440, 191)
        Me.TextBoxTextGap.Name = "TextBoxTextGap"
        Me.TextBoxTextGap.Size = New System.Drawing.Size(131, 21)
        Me.TextBoxTextGap.TabIndex = 65
        '
        'DashedLineColor
        '
        Me.DashedLineColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DashedLineColor.Location = New System.Drawing.Point(440, 34)
        Me.DashedLineColor.Name = "DashedLineColor"
        Me.DashedLineColor.Size = New System.Drawing.Size(131, 25)
        Me.DashedLineColor.TabIndex = 63
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(313, 192)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(121, 19)
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "文字高度："
        '
        'TitleHeight
        '
        Me.TitleHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleHeight.BackColor = System.Drawing.Color.LightCyan
        Me.TitleHeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TitleHeight.FormattingEnabled = True
        Me.TitleHeight.Location = New System.Drawing.Point(437, 284)
        Me.TitleHeight.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleHeight.Name = "TitleHeight"
        Me.TitleHeight.Size = New System.Drawing.Size(137, 20)
        Me.TitleHeight.TabIndex = 61
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(40, 192)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(107, 19)
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "汉字文字高度："
        '
        'TextBoxExtendOut
        '
        Me.TextBoxExtendOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExtendOut.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxExtendOut.Location = New System.Drawing.Point(153, 191)
        Me.TextBoxExtendOut.Name = "TextBoxExtendOut"
        Me.TextBoxExtendOut.Size = New System.Drawing.Size(131, 21)
        Me.TextBoxExtendOut.TabIndex = 63
        '
        'FaiHeight
        '
        Me.FaiHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FaiHeight.BackColor = System.Drawing.Color.LightCyan
        Me.FaiHeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FaiHeight.FormattingEnabled = True
        Me.FaiHeight.Location = New System.Drawing.Point(150, 284)
        Me.FaiHeight.Margin = New System.Windows.Forms.Padding(0)
        Me.FaiHeight.Name = "FaiHeight"
        Me.FaiHeight.Size = New System.Drawing.Size(137, 20)
        Me.FaiHeight.TabIndex = 59
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(313, 161)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(121, 19)
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "字体形状："
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(12, 161)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(135, 19)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "汉字字体文件："
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(369, 130)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(65, 19)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "区宽："
        '
        'HZTextHeight
        '
        Me.HZTextHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HZTextHeight.BackColor = System.Drawing.Color.LightCyan
        Me.HZTextHeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.HZTextHeight.FormattingEnabled = True
        Me.HZTextHeight.Location = New System.Drawing.Point(437, 253)
        Me.HZTextHeight.Margin = New System.Windows.Forms.Padding(0)
        Me.HZTextHeight.Name = "HZTextHeight"
        Me.HZTextHeight.Size = New System.Drawing.Size(137, 20)
        Me.HZTextHeight.TabIndex = 55
        '
        'HZStyle
        '
        Me.HZStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HZStyle.BackColor = System.Drawing.Color.LightCyan
        Me.HZStyle.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.HZStyle.FormattingEnabled = True
        Me.HZStyle.Location = New System.Drawing.Point(437, 316)
        Me.HZStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.HZStyle.Name = "HZStyle"
        Me.HZStyle.Size = New System.Drawing.Size(137, 20)
        Me.HZStyle.TabIndex = 29
        '
        'AngleUnit
        '
        Me.AngleUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AngleUnit.BackColor = System.Drawing.Color.LightCyan
        Me.AngleUnit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AngleUnit.FormattingEnabled = True
        Me.AngleUnit.Location = New System.Drawing.Point(150, 222)
        Me.AngleUnit.Margin = New System.Windows.Forms.Padding(0)
        Me.AngleUnit.Name = "AngleUnit"
        Me.AngleUnit.Size = New System.Drawing.Size(137, 20)
        Me.AngleUnit.TabIndex = 56
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(82, 130)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 19)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "轴线："
        '
        'FontStyle
        '
        Me.FontStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FontStyle.BackColor = System.Drawing.Color.LightCyan
        Me.FontStyle.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FontStyle.FormattingEnabled = True
        Me.FontStyle.Location = New System.Drawing.Point(150, 316)
        Me.FontStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.FontStyle.Name = "FontStyle"
        Me.FontStyle.Size = New System.Drawing.Size(137, 20)
        Me.FontStyle.TabIndex = 27
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(369, 99)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 19)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "文字宽："
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(68, 99)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 19)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "符号高度："
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(369, 68)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 19)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "偏移："
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(82, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 19)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "字高："
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(369, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "色度："
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(82, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 19)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "标注："
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(369, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "延伸："
        '
        'TextWidth
        '
        Me.TextWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextWidth.BackColor = System.Drawing.Color.LightCyan
        Me.TextWidth.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TextWidth.FormattingEnabled = True
        Me.TextWidth.Location = New System.Drawing.Point(437, 222)
        Me.TextWidth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextWidth.Name = "TextWidth"
        Me.TextWidth.Size = New System.Drawing.Size(137, 20)
        Me.TextWidth.TabIndex = 25
        '
        'SymbolHeight
        '
        Me.SymbolHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SymbolHeight.BackColor = System.Drawing.Color.LightCyan
        Me.SymbolHeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SymbolHeight.FormattingEnabled = True
        Me.SymbolHeight.Location = New System.Drawing.Point(150, 253)
        Me.SymbolHeight.Margin = New System.Windows.Forms.Padding(0)
        Me.SymbolHeight.Name = "SymbolHeight"
        Me.SymbolHeight.Size = New System.Drawing.Size(137, 20)
        Me.SymbolHeight.TabIndex = 23
        '
        'DimOffset
        '
        Me.DimOffset.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DimOffset.BackColor = System.Drawing.Color.LightCyan
        Me.DimOffset.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DimOffset.FormattingEnabled = True
        Me.DimOffset.Location = New System.Drawing.Point(437, 160)
        Me.DimOffset.Margin = New System.Windows.Forms.Padding(0)
        Me.DimOffset.Name = "DimOffset"
        Me.DimOffset.Size = New System.Drawing.Size(137, 20)
        Me.DimOffset.TabIndex = 46
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(82, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "宽线："
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(54, 223)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "尺寸界线："
        '
        'DimExtend
        '
        Me.DimExtend.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DimExtend.BackColor = System.Drawing.Color.LightCyan
        Me.DimExtend.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DimExtend.FormattingEnabled = True
        Me.DimExtend.Location = New System.Drawing.Point(150, 160)
        Me.DimExtend.Margin = New System.Windows.Forms.Padding(0)
        Me.DimExtend.Name = "DimExtend"
        Me.DimExtend.Size = New System.Drawing.Size(137, 20)
        Me.DimExtend.TabIndex = 44
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(54, 254)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 19)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "尺寸线："
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(26, 285)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 19)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "箭头大小/比例："
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(54, 316)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 19)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "箭头样式："
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(341, 223)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 19)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "箭头样式："
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(341, 254)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 19)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = ""
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(313, 285)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(121, 19)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = ""
        '
        'ArrowSize
        '
        Me.ArrowSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ArrowSize.BackColor = System.Drawing.Color.LightCyan
        Me.ArrowSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ArrowSize.FormattingEnabled = True
        Me.ArrowSize.Location = New System.Drawing.Point(437, 129)
        Me.ArrowSize.Margin = New System.Windows.Forms.Padding(0)
        Me.ArrowSize.Name = "ArrowSize"
        Me.ArrowSize.Size = New System.Drawing.Size(137, 20)
        Me.ArrowSize.TabIndex = 21
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("楷体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(341, 316)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 19)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = ""
        '
        'ArrowStyle
        '
        Me.ArrowStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ArrowStyle.BackColor = System.Drawing.Color.LightCyan
        Me.ArrowStyle.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ArrowStyle.FormattingEnabled = True
        Me.ArrowStyle.Location = New System.Drawing.Point(150, 129)
        Me.ArrowStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.ArrowStyle.Name = "ArrowStyle"
        Me.ArrowStyle.Size = New System.Drawing.Size(137, 20)
        Me.ArrowStyle.TabIndex = 19
        '
        'ThinLineColor
        '
        Me.ThinLineColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThinLineColor.Location = New System.Drawing.Point(440, 3)
        Me.ThinLineColor.Name = "ThinLineColor"
        Me.ThinLineColor.Size = New System.Drawing.Size(131, 25)
        Me.ThinLineColor.TabIndex = 66
        '
        'TableLayoutA
        '
        Me.TableLayoutA.BackColor = System.Drawing.Color.AliceBlue
        Me.TableLayoutA.ColumnCount = 2
        Me.TableLayoutA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutA.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutA.Controls.Add(Me.PanelA, 1, 0)
        Me.TableLayoutA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutA.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutA.Name = "TableLayoutA"
        Me.TableLayoutA.RowCount = 1
        Me.TableLayoutA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutA.Size = New System.Drawing.Size(978, 404)
        Me.TableLayoutA.TabIndex = 63
        '
        'PanelA
        '
        Me.PanelA.BackColor = System.Drawing.Color.Beige
        Me.PanelA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelA.Location = New System.Drawing.Point(589, 3)
        Me.PanelA.Name = "PanelA"
        Me.PanelA.Size = New System.Drawing.Size(386, 398)
        Me.PanelA.TabIndex = 63
        '
        '系统变量设置
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(978, 404)
        Me.Controls.Add(Me.TableLayoutA)
        Me.Name = "系统变量设置"
        Me.Text = "系统变量设置"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutA.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBoxTextGap As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TitleHeight As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBoxExtendOut As System.Windows.Forms.TextBox
    Friend WithEvents FaiHeight As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents HZTextHeight As System.Windows.Forms.ComboBox
    Friend WithEvents HZStyle As System.Windows.Forms.ComboBox
    Friend WithEvents AngleUnit As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents FontStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextWidth As System.Windows.Forms.ComboBox
    Friend WithEvents SymbolHeight As System.Windows.Forms.ComboBox
    Friend WithEvents DimOffset As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DimExtend As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ArrowSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ArrowStyle As System.Windows.Forms.ComboBox
    Friend WithEvents WideLineColor As System.Windows.Forms.Panel
    Friend WithEvents ThinLineColor As System.Windows.Forms.Panel
    Friend WithEvents CenterLineColor As System.Windows.Forms.Panel
    Friend WithEvents DashedLineColor As System.Windows.Forms.Panel
    Friend WithEvents DimColor As System.Windows.Forms.Panel
    Friend WithEvents TextColor As System.Windows.Forms.Panel
    Friend WithEvents HatchColor As System.Windows.Forms.Panel
    Friend WithEvents ThinestLineColor As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutA As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelA As System.Windows.Forms.Panel

End Class
