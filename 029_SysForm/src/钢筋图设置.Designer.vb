<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 钢筋图设置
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
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBoxD6 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ComboBoxVerticalDoubleHoop = New System.Windows.Forms.ComboBox()
        Me.NetSpace = New System.Windows.Forms.ComboBox()
        Me.TopLowInWebXDivide = New System.Windows.Forms.ComboBox()
        Me.BarAlign = New System.Windows.Forms.ComboBox()
        Me.ComboBoxRightArmBar = New System.Windows.Forms.ComboBox()
        Me.BarGuide = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.WebXBar = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxD2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxD4 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.BarSymbol = New System.Windows.Forms.ComboBox()
        Me.OverlapType = New System.Windows.Forms.ComboBox()
        Me.GuideArrow = New System.Windows.Forms.ComboBox()
        Me.DrawingHook = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.InWebXDivide = New System.Windows.Forms.ComboBox()
        Me.ComboBoxLeftArmBar = New System.Windows.Forms.ComboBox()
        Me.TextBoxD3 = New System.Windows.Forms.TextBox()
        Me.TextBoxD1 = New System.Windows.Forms.TextBox()
        Me.zBarAtGrid = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.WebBarAtGrid = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxDL = New System.Windows.Forms.TextBox()
        Me.ComboBoxDoubleHoop = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboBoxDwgStyle = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CheckBoxDwgOverlap = New System.Windows.Forms.CheckBox()
        Me.ComboBoxBeamNetCover = New System.Windows.Forms.ComboBox()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBoxPileNetCover = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxBaseNetCover = New System.Windows.Forms.ComboBox()
        Me.ComboBoxPierNetCover = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox5.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.BackColor = System.Drawing.Color.Gold
        Me.ButtonSave.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSave.Location = New System.Drawing.Point(119, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(70, 28)
        Me.ButtonSave.TabIndex = 70
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox5.Location = New System.Drawing.Point(3, 142)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(616, 471)
        Me.GroupBox5.TabIndex = 69
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "绘图设置"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxD6, 1, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.Label28, 0, 10)
        Me.TableLayoutPanel4.Controls.Add(Me.Label21, 0, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.Label24, 2, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxVerticalDoubleHoop, 3, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.NetSpace, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TopLowInWebXDivide, 3, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.BarAlign, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxRightArmBar, 3, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.BarGuide, 3, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label20, 2, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.WebXBar, 3, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label18, 2, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxD2, 3, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label16, 2, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label11, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxD4, 3, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.Label14, 2, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label13, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label12, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label15, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label10, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label17, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label19, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.Label8, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.BarSymbol, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.OverlapType, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GuideArrow, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.DrawingHook, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.InWebXDivide, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxLeftArmBar, 1, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxD3, 1, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxD1, 1, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.zBarAtGrid, 3, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.Label26, 2, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.WebBarAtGrid, 1, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.Label25, 0, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.Label22, 2, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxDL, 3, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxDoubleHoop, 1, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.Label23, 0, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxDwgStyle, 3, 10)
        Me.TableLayoutPanel4.Controls.Add(Me.Label27, 2, 10)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxDwgOverlap, 1, 10)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 22)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 12
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(610, 362)
        Me.TableLayoutPanel4.TabIndex = 96
        '
        'TextBoxD6
        '
        Me.TextBoxD6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxD6.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxD6.Location = New System.Drawing.Point(155, 273)
        Me.TextBoxD6.Name = "TextBoxD6"
        Me.TextBoxD6.Size = New System.Drawing.Size(146, 26)
        Me.TextBoxD6.TabIndex = 74
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(28, 305)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(121, 19)
        Me.Label28.TabIndex = 97
        Me.Label28.Text = "梁保护层厚度"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(4, 275)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(145, 19)
        Me.Label21.TabIndex = 100
        Me.Label21.Text = "斜抛范例最大长度"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(332, 245)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(121, 19)
        Me.Label24.TabIndex = 51
        Me.Label24.Text = "梁保护层厚度"
        '
        'ComboBoxVerticalDoubleHoop
        '
        Me.ComboBoxVerticalDoubleHoop.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxVerticalDoubleHoop.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxVerticalDoubleHoop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxVerticalDoubleHoop.FormattingEnabled = True
        Me.ComboBoxVerticalDoubleHoop.Location = New System.Drawing.Point(456, 241)
        Me.ComboBoxVerticalDoubleHoop.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxVerticalDoubleHoop.Name = "ComboBoxVerticalDoubleHoop"
        Me.ComboBoxVerticalDoubleHoop.Size = New System.Drawing.Size(154, 27)
        Me.ComboBoxVerticalDoubleHoop.TabIndex = 92
        '
        'NetSpace
        '
        Me.NetSpace.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NetSpace.BackColor = System.Drawing.Color.LightCyan
        Me.NetSpace.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NetSpace.FormattingEnabled = True
        Me.NetSpace.Location = New System.Drawing.Point(456, 1)
        Me.NetSpace.Margin = New System.Windows.Forms.Padding(0)
        Me.NetSpace.Name = "NetSpace"
        Me.NetSpace.Size = New System.Drawing.Size(154, 27)
        Me.NetSpace.TabIndex = 47
        '
        'TopLowInWebXDivide
        '
        Me.TopLowInWebXDivide.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopLowInWebXDivide.BackColor = System.Drawing.Color.LightCyan
        Me.TopLowInWebXDivide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TopLowInWebXDivide.FormattingEnabled = True
        Me.TopLowInWebXDivide.Location = New System.Drawing.Point(456, 121)
        Me.TopLowInWebXDivide.Margin = New System.Windows.Forms.Padding(0)
        Me.TopLowInWebXDivide.Name = "TopLowInWebXDivide"
        Me.TopLowInWebXDivide.Size = New System.Drawing.Size(154, 27)
        Me.TopLowInWebXDivide.TabIndex = 85
        '
        'BarAlign
        '
        Me.BarAlign.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BarAlign.BackColor = System.Drawing.Color.LightCyan
        Me.BarAlign.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BarAlign.FormattingEnabled = True
        Me.BarAlign.Location = New System.Drawing.Point(456, 31)
        Me.BarAlign.Margin = New System.Windows.Forms.Padding(0)
        Me.BarAlign.Name = "BarAlign"
        Me.BarAlign.Size = New System.Drawing.Size(154, 27)
        Me.BarAlign.TabIndex = 15
        '
        'ComboBoxRightArmBar
        '
        Me.ComboBoxRightArmBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxRightArmBar.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxRightArmBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxRightArmBar.FormattingEnabled = True
        Me.ComboBoxRightArmBar.Location = New System.Drawing.Point(456, 151)
        Me.ComboBoxRightArmBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxRightArmBar.Name = "ComboBoxRightArmBar"
        Me.ComboBoxRightArmBar.Size = New System.Drawing.Size(154, 27)
        Me.ComboBoxRightArmBar.TabIndex = 89
        '
        'BarGuide
        '
        Me.BarGuide.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BarGuide.BackColor = System.Drawing.Color.LightCyan
        Me.BarGuide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BarGuide.FormattingEnabled = True
        Me.BarGuide.Location = New System.Drawing.Point(456, 61)
        Me.BarGuide.Margin = New System.Windows.Forms.Padding(0)
        Me.BarGuide.Name = "BarGuide"
        Me.BarGuide.Size = New System.Drawing.Size(154, 27)
        Me.BarGuide.TabIndex = 73
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(346, 215)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(107, 19)
        Me.Label20.TabIndex = 99
        Me.Label20.Text = "构件Z向尺寸"
        '
        'WebXBar
        '
        Me.WebXBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebXBar.BackColor = System.Drawing.Color.LightCyan
        Me.WebXBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.WebXBar.FormattingEnabled = True
        Me.WebXBar.Location = New System.Drawing.Point(456, 91)
        Me.WebXBar.Margin = New System.Windows.Forms.Padding(0)
        Me.WebXBar.Name = "WebXBar"
        Me.WebXBar.Size = New System.Drawing.Size(154, 27)
        Me.WebXBar.TabIndex = 53
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(360, 185)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 19)
        Me.Label18.TabIndex = 97
        Me.Label18.Text = "网格上是否布置"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(56, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "防弯曲筋数%"
        '
        'TextBoxD2
        '
        Me.TextBoxD2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxD2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxD2.Location = New System.Drawing.Point(459, 183)
        Me.TextBoxD2.Name = "TextBoxD2"
        Me.TextBoxD2.Size = New System.Drawing.Size(148, 26)
        Me.TextBoxD2.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(28, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 19)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "梁支座输出方式"
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(332, 155)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(121, 19)
        Me.Label16.TabIndex = 95
        Me.Label16.Text = "右悬臂合并筋"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(56, 65)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 19)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "上下支座筋型式"
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(56, 95)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 19)
        Me.Label11.TabIndex = 95
        Me.Label11.Text = "构件选筋面积"
        '
        'TextBoxD4
        '
        Me.TextBoxD4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxD4.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxD4.Location = New System.Drawing.Point(459, 213)
        Me.TextBoxD4.Name = "TextBoxD4"
        Me.TextBoxD4.Size = New System.Drawing.Size(148, 26)
        Me.TextBoxD4.TabIndex = 25
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(332, 125)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(121, 19)
        Me.Label14.TabIndex = 97
        Me.Label14.Text = "左悬臂合并筋"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(28, 125)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(121, 19)
        Me.Label13.TabIndex = 96
        Me.Label13.Text = "顶底板筋型式"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(332, 95)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(121, 19)
        Me.Label12.TabIndex = 95
        Me.Label12.Text = "梯子筋复杂度"
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(28, 155)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(121, 19)
        Me.Label15.TabIndex = 98
        Me.Label15.Text = "构件出图方向"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(332, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(121, 19)
        Me.Label10.TabIndex = 95
        Me.Label10.Text = "桩伸入承台数"
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(56, 185)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(93, 19)
        Me.Label17.TabIndex = 96
        Me.Label17.Text = "基础伸入支座数"
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(42, 215)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(107, 19)
        Me.Label19.TabIndex = 98
        Me.Label19.Text = "核心区定尺筋"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(332, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(121, 19)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "节点输出方式"
        '
        'BarSymbol
        '
        Me.BarSymbol.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BarSymbol.BackColor = System.Drawing.Color.LightCyan
        Me.BarSymbol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BarSymbol.FormattingEnabled = True
        Me.BarSymbol.Location = New System.Drawing.Point(152, 1)
        Me.BarSymbol.Margin = New System.Windows.Forms.Padding(0)
        Me.BarSymbol.Name = "BarSymbol"
        Me.BarSymbol.Size = New System.Drawing.Size(152, 27)
        Me.BarSymbol.TabIndex = 13
        '
        'OverlapType
        '
        Me.OverlapType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OverlapType.BackColor = System.Drawing.Color.LightCyan
        Me.OverlapType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OverlapType.FormattingEnabled = True
        Me.OverlapType.Location = New System.Drawing.Point(152, 31)
        Me.OverlapType.Margin = New System.Windows.Forms.Padding(0)
        Me.OverlapType.Name = "OverlapType"
        Me.OverlapType.Size = New System.Drawing.Size(152, 27)
        Me.OverlapType.TabIndex = 67
        '
        'GuideArrow
        '
        Me.GuideArrow.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GuideArrow.BackColor = System.Drawing.Color.LightCyan
        Me.GuideArrow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GuideArrow.FormattingEnabled = True
        Me.GuideArrow.Location = New System.Drawing.Point(152, 61)
        Me.GuideArrow.Margin = New System.Windows.Forms.Padding(0)
        Me.GuideArrow.Name = "GuideArrow"
        Me.GuideArrow.Size = New System.Drawing.Size(152, 27)
        Me.GuideArrow.TabIndex = 61
        '
        'DrawingHook
        '
        Me.DrawingHook.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DrawingHook.BackColor = System.Drawing.Color.LightCyan
        Me.DrawingHook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DrawingHook.FormattingEnabled = True
        Me.DrawingHook.Location = New System.Drawing.Point(152, 91)
        Me.DrawingHook.Margin = New System.Windows.Forms.Padding(0)
        Me.DrawingHook.Name = "DrawingHook"
        Me.DrawingHook.Size = New System.Drawing.Size(152, 27)
        Me.DrawingHook.TabIndex = 52
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(336, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 19)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "腋角钢筋型式"
        '
        'InWebXDivide
        '
        Me.InWebXDivide.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InWebXDivide.BackColor = System.Drawing.Color.LightCyan
        Me.InWebXDivide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InWebXDivide.FormattingEnabled = True
        Me.InWebXDivide.Location = New System.Drawing.Point(152, 121)
        Me.InWebXDivide.Margin = New System.Windows.Forms.Padding(0)
        Me.InWebXDivide.Name = "InWebXDivide"
        Me.InWebXDivide.Size = New System.Drawing.Size(152, 27)
        Me.InWebXDivide.TabIndex = 83
        '
        'ComboBoxLeftArmBar
        '
        Me.ComboBoxLeftArmBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxLeftArmBar.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxLeftArmBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxLeftArmBar.FormattingEnabled = True
        Me.ComboBoxLeftArmBar.Location = New System.Drawing.Point(152, 151)
        Me.ComboBoxLeftArmBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxLeftArmBar.Name = "ComboBoxLeftArmBar"
        Me.ComboBoxLeftArmBar.Size = New System.Drawing.Size(152, 27)
        Me.ComboBoxLeftArmBar.TabIndex = 87
        '
        'TextBoxD3
        '
        Me.TextBoxD3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxD3.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxD3.Location = New System.Drawing.Point(155, 213)
        Me.TextBoxD3.Name = "TextBoxD3"
        Me.TextBoxD3.Size = New System.Drawing.Size(146, 26)
        Me.TextBoxD3.TabIndex = 23
        '
        'TextBoxD1
        '
        Me.TextBoxD1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxD1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxD1.Location = New System.Drawing.Point(155, 183)
        Me.TextBoxD1.Name = "TextBoxD1"
        Me.TextBoxD1.Size = New System.Drawing.Size(146, 26)
        Me.TextBoxD1.TabIndex = 19
        '
        'zBarAtGrid
        '
        Me.zBarAtGrid.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.zBarAtGrid.AutoSize = True
        Me.zBarAtGrid.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.zBarAtGrid.Font = New System.Drawing.Font("宋体", 10.5!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.zBarAtGrid.ForeColor = System.Drawing.Color.Red
        Me.zBarAtGrid.Location = New System.Drawing.Point(459, 334)
        Me.zBarAtGrid.Name = "zBarAtGrid"
        Me.zBarAtGrid.Size = New System.Drawing.Size(140, 23)
        Me.zBarAtGrid.TabIndex = 48
        Me.zBarAtGrid.Text = "计量时亦出Z筋"
        Me.zBarAtGrid.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(332, 336)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(121, 19)
        Me.Label26.TabIndex = 103
        Me.Label26.Text = "按MARK自动计算排数"
        '
        'WebBarAtGrid
        '
        Me.WebBarAtGrid.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.WebBarAtGrid.AutoSize = True
        Me.WebBarAtGrid.Font = New System.Drawing.Font("宋体", 10.5!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.WebBarAtGrid.ForeColor = System.Drawing.Color.Red
        Me.WebBarAtGrid.Location = New System.Drawing.Point(155, 334)
        Me.WebBarAtGrid.Name = "WebBarAtGrid"
        Me.WebBarAtGrid.Size = New System.Drawing.Size(140, 23)
        Me.WebBarAtGrid.TabIndex = 49
        Me.WebBarAtGrid.Text = "腹筋布置在网格上"
        Me.WebBarAtGrid.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(28, 336)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(121, 19)
        Me.Label25.TabIndex = 102
        Me.Label25.Text = "承台截面形式"
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(308, 275)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(145, 19)
        Me.Label22.TabIndex = 101
        Me.Label22.Text = "承台净保护层厚度"
        '
        'TextBoxDL
        '
        Me.TextBoxDL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDL.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDL.Location = New System.Drawing.Point(459, 273)
        Me.TextBoxDL.Name = "TextBoxDL"
        Me.TextBoxDL.Size = New System.Drawing.Size(148, 26)
        Me.TextBoxDL.TabIndex = 93
        '
        'ComboBoxDoubleHoop
        '
        Me.ComboBoxDoubleHoop.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxDoubleHoop.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxDoubleHoop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxDoubleHoop.FormattingEnabled = True
        Me.ComboBoxDoubleHoop.Location = New System.Drawing.Point(152, 241)
        Me.ComboBoxDoubleHoop.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxDoubleHoop.Name = "ComboBoxDoubleHoop"
        Me.ComboBoxDoubleHoop.Size = New System.Drawing.Size(152, 27)
        Me.ComboBoxDoubleHoop.TabIndex = 90
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(28, 245)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(121, 19)
        Me.Label23.TabIndex = 50
        Me.Label23.Text = "柱分割最大高度"
        '
        'ComboBoxDwgStyle
        '
        Me.ComboBoxDwgStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxDwgStyle.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxDwgStyle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxDwgStyle.FormattingEnabled = True
        Me.ComboBoxDwgStyle.Location = New System.Drawing.Point(456, 301)
        Me.ComboBoxDwgStyle.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxDwgStyle.Name = "ComboBoxDwgStyle"
        Me.ComboBoxDwgStyle.Size = New System.Drawing.Size(154, 27)
        Me.ComboBoxDwgStyle.TabIndex = 97
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(332, 305)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(121, 19)
        Me.Label27.TabIndex = 97
        Me.Label27.Text = "断面出图型式"
        '
        'CheckBoxDwgOverlap
        '
        Me.CheckBoxDwgOverlap.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxDwgOverlap.AutoSize = True
        Me.CheckBoxDwgOverlap.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBoxDwgOverlap.Font = New System.Drawing.Font("宋体", 10.5!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckBoxDwgOverlap.ForeColor = System.Drawing.Color.Red
        Me.CheckBoxDwgOverlap.Location = New System.Drawing.Point(155, 303)
        Me.CheckBoxDwgOverlap.Name = "CheckBoxDwgOverlap"
        Me.CheckBoxDwgOverlap.Size = New System.Drawing.Size(112, 23)
        Me.CheckBoxDwgOverlap.TabIndex = 97
        Me.CheckBoxDwgOverlap.Text = "断面图有重叠"
        Me.CheckBoxDwgOverlap.UseVisualStyleBackColor = True
        '
        'ComboBoxBeamNetCover
        '
        Me.ComboBoxBeamNetCover.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxBeamNetCover.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxBeamNetCover.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxBeamNetCover.FormattingEnabled = True
        Me.ComboBoxBeamNetCover.Location = New System.Drawing.Point(151, 3)
        Me.ComboBoxBeamNetCover.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxBeamNetCover.Name = "ComboBoxBeamNetCover"
        Me.ComboBoxBeamNetCover.Size = New System.Drawing.Size(149, 27)
        Me.ComboBoxBeamNetCover.TabIndex = 45
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonClose.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.ForeColor = System.Drawing.Color.Blue
        Me.ButtonClose.Location = New System.Drawing.Point(427, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(70, 28)
        Me.ButtonClose.TabIndex = 68
        Me.ButtonClose.Text = "取消"
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(3, 43)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(616, 93)
        Me.GroupBox2.TabIndex = 72
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "主断面信息"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.66216!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.33784!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.33784!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxPileNetCover, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxBaseNetCover, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxPierNetCover, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxBeamNetCover, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 22)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(610, 68)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(306, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(145, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "墩台被盖型式"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(145, 19)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "桩单元被盖型式"
        '
        'ComboBoxPileNetCover
        '
        Me.ComboBoxPileNetCover.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxPileNetCover.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxPileNetCover.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxPileNetCover.FormattingEnabled = True
        Me.ComboBoxPileNetCover.Location = New System.Drawing.Point(454, 37)
        Me.ComboBoxPileNetCover.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxPileNetCover.Name = "ComboBoxPileNetCover"
        Me.ComboBoxPileNetCover.Size = New System.Drawing.Size(156, 27)
        Me.ComboBoxPileNetCover.TabIndex = 51
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "台帽连续型式"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(306, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "网格板被盖型式"
        '
        'ComboBoxBaseNetCover
        '
        Me.ComboBoxBaseNetCover.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxBaseNetCover.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxBaseNetCover.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxBaseNetCover.FormattingEnabled = True
        Me.ComboBoxBaseNetCover.Location = New System.Drawing.Point(151, 37)
        Me.ComboBoxBaseNetCover.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxBaseNetCover.Name = "ComboBoxBaseNetCover"
        Me.ComboBoxBaseNetCover.Size = New System.Drawing.Size(149, 27)
        Me.ComboBoxBaseNetCover.TabIndex = 49
        '
        'ComboBoxPierNetCover
        '
        Me.ComboBoxPierNetCover.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxPierNetCover.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxPierNetCover.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBoxPierNetCover.FormattingEnabled = True
        Me.ComboBoxPierNetCover.Location = New System.Drawing.Point(454, 3)
        Me.ComboBoxPierNetCover.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxPierNetCover.Name = "ComboBoxPierNetCover"
        Me.ComboBoxPierNetCover.Size = New System.Drawing.Size(156, 27)
        Me.ComboBoxPierNetCover.TabIndex = 47
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox5, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(622, 616)
        Me.TableLayoutPanel1.TabIndex = 94
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonSave, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonClose, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(616, 34)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1056, 616)
        Me.SplitContainer1.SplitterDistance = 622
        Me.SplitContainer1.TabIndex = 95
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.MintCream
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(430, 616)
        Me.Panel1.TabIndex = 0
        '
        '钢筋图设置
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1056, 616)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "钢筋图设置"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "钢筋图设置"
        Me.GroupBox5.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxDL As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxRightArmBar As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxLeftArmBar As System.Windows.Forms.ComboBox
    Friend WithEvents TopLowInWebXDivide As System.Windows.Forms.ComboBox
    Friend WithEvents InWebXDivide As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxD4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxD2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxD6 As System.Windows.Forms.TextBox
    Friend WithEvents BarGuide As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxBeamNetCover As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxD3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxD1 As System.Windows.Forms.TextBox
    Friend WithEvents OverlapType As System.Windows.Forms.ComboBox
    Friend WithEvents WebXBar As System.Windows.Forms.ComboBox
    Friend WithEvents GuideArrow As System.Windows.Forms.ComboBox
    Friend WithEvents DrawingHook As System.Windows.Forms.ComboBox
    Friend WithEvents WebBarAtGrid As System.Windows.Forms.CheckBox
    Friend WithEvents zBarAtGrid As System.Windows.Forms.CheckBox
    Friend WithEvents NetSpace As System.Windows.Forms.ComboBox
    Friend WithEvents BarAlign As System.Windows.Forms.ComboBox
    Friend WithEvents BarSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxPileNetCover As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxBaseNetCover As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxPierNetCover As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxDoubleHoop As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxVerticalDoubleHoop As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDwgStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxDwgOverlap As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
