<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 混凝土材料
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
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxC1 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelB4 = New System.Windows.Forms.Label()
        Me.TextBoxT4 = New System.Windows.Forms.TextBox()
        Me.LabelB3 = New System.Windows.Forms.Label()
        Me.LabelB2 = New System.Windows.Forms.Label()
        Me.TextBoxT3 = New System.Windows.Forms.TextBox()
        Me.LabelB1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxAlf = New System.Windows.Forms.TextBox()
        Me.TextBoxPosong = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxT2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxEc = New System.Windows.Forms.TextBox()
        Me.TextBoxT1 = New System.Windows.Forms.TextBox()
        Me.TextBoxGama = New System.Windows.Forms.TextBox()
        Me.TextBoxGc = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.ForeColor = System.Drawing.Color.Blue
        Me.ButtonClose.Location = New System.Drawing.Point(173, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(98, 34)
        Me.ButtonClose.TabIndex = 146
        Me.ButtonClose.Text = "退出属性定义"
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(137, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 19)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "材料编号："
        '
        'ComboBoxC1
        '
        Me.ComboBoxC1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxC1.FormattingEnabled = True
        Me.ComboBoxC1.Location = New System.Drawing.Point(222, 3)
        Me.ComboBoxC1.Name = "ComboBoxC1"
        Me.ComboBoxC1.Size = New System.Drawing.Size(214, 20)
        Me.ComboBoxC1.TabIndex = 143
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonClose, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(445, 373)
        Me.TableLayoutPanel1.TabIndex = 147
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxC1, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(439, 24)
        Me.TableLayoutPanel2.TabIndex = 148
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 260.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.LabelB4, 0, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT4, 1, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.LabelB3, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.LabelB2, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT3, 1, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.LabelB1, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxAlf, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxPosong, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT2, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxEc, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxT1, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxGama, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxGc, 1, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 73)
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
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(439, 297)
        Me.TableLayoutPanel3.TabIndex = 149
        '
        'LabelB4
        '
        Me.LabelB4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelB4.AutoSize = True
        Me.LabelB4.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelB4.ForeColor = System.Drawing.Color.Blue
        Me.LabelB4.Location = New System.Drawing.Point(88, 271)
        Me.LabelB4.Name = "LabelB4"
        Me.LabelB4.Size = New System.Drawing.Size(169, 19)
        Me.LabelB4.TabIndex = 148
        Me.LabelB4.Text = "软化系数（截面计算）"
        '
        'TextBoxT4
        '
        Me.TextBoxT4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxT4.Enabled = False
        Me.TextBoxT4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxT4.Location = New System.Drawing.Point(260, 269)
        Me.TextBoxT4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxT4.Name = "TextBoxT4"
        Me.TextBoxT4.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxT4.TabIndex = 127
        '
        'LabelB3
        '
        Me.LabelB3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelB3.AutoSize = True
        Me.LabelB3.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelB3.ForeColor = System.Drawing.Color.Blue
        Me.LabelB3.Location = New System.Drawing.Point(87, 238)
        Me.LabelB3.Name = "LabelB3"
        Me.LabelB3.Size = New System.Drawing.Size(170, 19)
        Me.LabelB3.TabIndex = 148
        Me.LabelB3.Text = "疲劳设计抗压强度B：    "
        '
        'LabelB2
        '
        Me.LabelB2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelB2.AutoSize = True
        Me.LabelB2.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelB2.ForeColor = System.Drawing.Color.Blue
        Me.LabelB2.Location = New System.Drawing.Point(89, 205)
        Me.LabelB2.Name = "LabelB2"
        Me.LabelB2.Size = New System.Drawing.Size(168, 19)
        Me.LabelB2.TabIndex = 148
        Me.LabelB2.Text = "抗拉设计强度T2:            "
        '
        'TextBoxT3
        '
        Me.TextBoxT3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxT3.Enabled = False
        Me.TextBoxT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxT3.Location = New System.Drawing.Point(260, 236)
        Me.TextBoxT3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxT3.Name = "TextBoxT3"
        Me.TextBoxT3.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxT3.TabIndex = 125
        '
        'LabelB1
        '
        Me.LabelB1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelB1.AutoSize = True
        Me.LabelB1.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelB1.ForeColor = System.Drawing.Color.Blue
        Me.LabelB1.Location = New System.Drawing.Point(88, 172)
        Me.LabelB1.Name = "LabelB1"
        Me.LabelB1.Size = New System.Drawing.Size(169, 19)
        Me.LabelB1.TabIndex = 148
        Me.LabelB1.Text = "抗压设计强度T1:            "
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(206, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 19)
        Me.Label6.TabIndex = 148
        Me.Label6.Text = "Possion"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(178, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 19)
        Me.Label5.TabIndex = 148
        Me.Label5.Text = "Alfa_Tmp:"
        '
        'TextBoxAlf
        '
        Me.TextBoxAlf.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAlf.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxAlf.Enabled = False
        Me.TextBoxAlf.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxAlf.Location = New System.Drawing.Point(260, 104)
        Me.TextBoxAlf.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxAlf.Name = "TextBoxAlf"
        Me.TextBoxAlf.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxAlf.TabIndex = 99
        '
        'TextBoxPosong
        '
        Me.TextBoxPosong.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxPosong.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxPosong.Enabled = False
        Me.TextBoxPosong.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxPosong.Location = New System.Drawing.Point(260, 137)
        Me.TextBoxPosong.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxPosong.Name = "TextBoxPosong"
        Me.TextBoxPosong.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxPosong.TabIndex = 97
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(179, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 19)
        Me.Label4.TabIndex = 148
        Me.Label4.Text = "重度Gama:"
        '
        'TextBoxT2
        '
        Me.TextBoxT2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxT2.Enabled = False
        Me.TextBoxT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxT2.Location = New System.Drawing.Point(260, 203)
        Me.TextBoxT2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxT2.Name = "TextBoxT2"
        Me.TextBoxT2.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxT2.TabIndex = 91
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(133, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 19)
        Me.Label3.TabIndex = 148
        Me.Label3.Text = "弯曲剪切强度："
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("方正舒体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(136, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 19)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "弹性模量（Ec)："
        '
        'TextBoxEc
        '
        Me.TextBoxEc.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxEc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxEc.Enabled = False
        Me.TextBoxEc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxEc.Location = New System.Drawing.Point(260, 5)
        Me.TextBoxEc.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxEc.Name = "TextBoxEc"
        Me.TextBoxEc.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxEc.TabIndex = 93
        '
        'TextBoxT1
        '
        Me.TextBoxT1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxT1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxT1.Enabled = False
        Me.TextBoxT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxT1.Location = New System.Drawing.Point(260, 170)
        Me.TextBoxT1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxT1.Name = "TextBoxT1"
        Me.TextBoxT1.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxT1.TabIndex = 87
        '
        'TextBoxGama
        '
        Me.TextBoxGama.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGama.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxGama.Enabled = False
        Me.TextBoxGama.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxGama.Location = New System.Drawing.Point(260, 71)
        Me.TextBoxGama.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxGama.Name = "TextBoxGama"
        Me.TextBoxGama.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxGama.TabIndex = 95
        '
        'TextBoxGc
        '
        Me.TextBoxGc.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGc.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBoxGc.Enabled = False
        Me.TextBoxGc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxGc.Location = New System.Drawing.Point(260, 38)
        Me.TextBoxGc.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxGc.Name = "TextBoxGc"
        Me.TextBoxGc.Size = New System.Drawing.Size(179, 23)
        Me.TextBoxGc.TabIndex = 85
        '
        '混凝土材料
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(445, 373)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "混凝土材料"
        Me.Text = "混凝土材料"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxC1 As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelB4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT4 As System.Windows.Forms.TextBox
    Friend WithEvents LabelB3 As System.Windows.Forms.Label
    Friend WithEvents LabelB2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT3 As System.Windows.Forms.TextBox
    Friend WithEvents LabelB1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAlf As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPosong As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxT2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEc As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxT1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGama As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGc As System.Windows.Forms.TextBox
End Class
