<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 钢筋表设置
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
        Me.ComboBoxC = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxAdd = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ComboOrder = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxT10 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBoxT13 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBoxT2 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxT14 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBoxT8 = New System.Windows.Forms.TextBox()
        Me.TextBoxT9 = New System.Windows.Forms.TextBox()
        Me.TextBoxT7 = New System.Windows.Forms.TextBox()
        Me.TextBoxT11 = New System.Windows.Forms.TextBox()
        Me.TextBoxT3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxT6 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxT12 = New System.Windows.Forms.TextBox()
        Me.TextBoxT4 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxT1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxT5 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.BackColor = System.Drawing.Color.Gold
        Me.ButtonSave.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSave.Location = New System.Drawing.Point(92, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(79, 28)
        Me.ButtonSave.TabIndex = 73
        Me.ButtonSave.Text = "保存设置"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'ComboBoxC
        '
        Me.ComboBoxC.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxC.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxC.FormattingEnabled = True
        Me.ComboBoxC.Location = New System.Drawing.Point(376, 359)
        Me.ComboBoxC.Name = "ComboBoxC"
        Me.ComboBoxC.Size = New System.Drawing.Size(147, 20)
        Me.ComboBoxC.TabIndex = 73
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(263, 359)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 19)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "砼工程量分类"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(264, 313)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 19)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "长度扣减百分比"
        '
        'TextBoxAdd
        '
        Me.TextBoxAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAdd.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxAdd.Location = New System.Drawing.Point(376, 312)
        Me.TextBoxAdd.Name = "TextBoxAdd"
        Me.TextBoxAdd.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxAdd.TabIndex = 69
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("黑体", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Red
        Me.CheckBox1.Location = New System.Drawing.Point(393, 261)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 37)
        Me.CheckBox1.TabIndex = 68
        Me.CheckBox1.Text = "自动计算钢筋" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "计算长度"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ComboOrder
        '
        Me.ComboOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboOrder.BackColor = System.Drawing.Color.LightCyan
        Me.ComboOrder.FormattingEnabled = True
        Me.ComboOrder.Location = New System.Drawing.Point(376, 226)
        Me.ComboOrder.Name = "ComboOrder"
        Me.ComboOrder.Size = New System.Drawing.Size(147, 20)
        Me.ComboOrder.TabIndex = 43
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(305, 227)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 19)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "定子顺序"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(291, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 19)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "序号列宽"
        '
        'TextBoxT10
        '
        Me.TextBoxT10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT10.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT10.Location = New System.Drawing.Point(376, 11)
        Me.TextBoxT10.Name = "TextBoxT10"
        Me.TextBoxT10.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT10.TabIndex = 38
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(277, 270)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(93, 19)
        Me.Label21.TabIndex = 35
        Me.Label21.Text = "总重量列宽"
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(277, 141)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(93, 19)
        Me.Label25.TabIndex = 33
        Me.Label25.Text = "图样总高度"
        '
        'TextBoxT13
        '
        Me.TextBoxT13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT13.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT13.Location = New System.Drawing.Point(376, 140)
        Me.TextBoxT13.Name = "TextBoxT13"
        Me.TextBoxT13.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT13.TabIndex = 34
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(4, 55)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(93, 19)
        Me.Label23.TabIndex = 31
        Me.Label23.Text = "样本起始宽度"
        '
        'TextBoxT2
        '
        Me.TextBoxT2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT2.Location = New System.Drawing.Point(103, 54)
        Me.TextBoxT2.Name = "TextBoxT2"
        Me.TextBoxT2.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT2.TabIndex = 32
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(291, 184)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(79, 19)
        Me.Label22.TabIndex = 30
        Me.Label22.Text = "文字高度"
        '
        'TextBoxT14
        '
        Me.TextBoxT14.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT14.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT14.Location = New System.Drawing.Point(376, 183)
        Me.TextBoxT14.Name = "TextBoxT14"
        Me.TextBoxT14.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT14.TabIndex = 29
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(291, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 19)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "每页扩展数"
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(18, 359)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 19)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "松楞值"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(18, 313)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 19)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "加工备量"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(18, 270)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 19)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "单根调整值"
        '
        'TextBoxT8
        '
        Me.TextBoxT8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT8.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT8.Location = New System.Drawing.Point(100, 312)
        Me.TextBoxT8.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxT8.Name = "TextBoxT8"
        Me.TextBoxT8.Size = New System.Drawing.Size(153, 21)
        Me.TextBoxT8.TabIndex = 15
        '
        'TextBoxT9
        '
        Me.TextBoxT9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT9.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT9.Location = New System.Drawing.Point(100, 358)
        Me.TextBoxT9.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxT9.Name = "TextBoxT9"
        Me.TextBoxT9.Size = New System.Drawing.Size(153, 21)
        Me.TextBoxT9.TabIndex = 12
        '
        'TextBoxT7
        '
        Me.TextBoxT7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT7.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT7.Location = New System.Drawing.Point(100, 269)
        Me.TextBoxT7.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxT7.Name = "TextBoxT7"
        Me.TextBoxT7.Size = New System.Drawing.Size(153, 21)
        Me.TextBoxT7.TabIndex = 13
        '
        'TextBoxT11
        '
        Me.TextBoxT11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxT11.Enabled = False
        Me.TextBoxT11.Location = New System.Drawing.Point(376, 54)
        Me.TextBoxT11.Name = "TextBoxT11"
        Me.TextBoxT11.ReadOnly = True
        Me.TextBoxT11.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT11.TabIndex = 14
        '
        'TextBoxT3
        '
        Me.TextBoxT3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT3.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT3.Location = New System.Drawing.Point(103, 97)
        Me.TextBoxT3.Name = "TextBoxT3"
        Me.TextBoxT3.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT3.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(18, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 19)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "钢筋总数"
        '
        'TextBoxT6
        '
        Me.TextBoxT6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT6.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT6.Location = New System.Drawing.Point(103, 226)
        Me.TextBoxT6.Name = "TextBoxT6"
        Me.TextBoxT6.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT6.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(18, 227)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 19)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "砼总方量"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(291, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 19)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "行高列宽"
        '
        'TextBoxT12
        '
        Me.TextBoxT12.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT12.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT12.Location = New System.Drawing.Point(376, 97)
        Me.TextBoxT12.Name = "TextBoxT12"
        Me.TextBoxT12.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT12.TabIndex = 0
        '
        'TextBoxT4
        '
        Me.TextBoxT4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT4.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT4.Location = New System.Drawing.Point(103, 140)
        Me.TextBoxT4.Name = "TextBoxT4"
        Me.TextBoxT4.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT4.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(18, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 19)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "起始行序"
        '
        'TextBoxT1
        '
        Me.TextBoxT1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT1.Location = New System.Drawing.Point(103, 11)
        Me.TextBoxT1.Name = "TextBoxT1"
        Me.TextBoxT1.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT1.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(4, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 19)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "样本起始高度"
        '
        'TextBoxT5
        '
        Me.TextBoxT5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT5.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxT5.Location = New System.Drawing.Point(103, 183)
        Me.TextBoxT5.Name = "TextBoxT5"
        Me.TextBoxT5.Size = New System.Drawing.Size(147, 21)
        Me.TextBoxT5.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("黑体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(18, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 19)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "直径列宽"
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonClose.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.ForeColor = System.Drawing.Color.Blue
        Me.ButtonClose.Location = New System.Drawing.Point(359, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(70, 28)
        Me.ButtonClose.TabIndex = 71
        Me.ButtonClose.Text = "关闭窗口"
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonClose, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonSave, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(526, 34)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(532, 440)
        Me.TableLayoutPanel1.TabIndex = 73
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBoxC, 3, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT1, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxAdd, 3, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 2, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.CheckBox1, 3, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label23, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboOrder, 3, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 2, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT2, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT10, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT14, 3, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT13, 3, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT3, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT12, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT11, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label11, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 2, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT4, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label21, 2, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT5, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label25, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label22, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT6, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label13, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT7, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label14, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.Label16, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT8, 1, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.Label15, 0, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT9, 1, 8)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 9
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(526, 394)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        '钢筋表设置
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 440)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "钢筋表设置"
        Me.Text = "钢筋表设置"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ComboBoxC As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAdd As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboOrder As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT10 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT13 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT2 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT14 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxT9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxT7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxT11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxT3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxT4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT5 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel

End Class
