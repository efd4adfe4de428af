<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 单元特性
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonDWG = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBoxYj = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxXj = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxYi = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxXi = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBoxSj = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBoxSi = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.ComboBoxWj = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBoxNj = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.ComboBoxWi = New System.Windows.Forms.ComboBox()
        Me.TextBoxWeight = New System.Windows.Forms.TextBox()
        Me.ComboBoxType = New System.Windows.Forms.ComboBox()
        Me.ComboBoxAj = New System.Windows.Forms.ComboBox()
        Me.ComboBoxAi = New System.Windows.Forms.ComboBox()
        Me.TextBoxNi = New System.Windows.Forms.TextBox()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBoxA = New System.Windows.Forms.GroupBox()
        Me.RadioButtonI = New System.Windows.Forms.RadioButton()
        Me.RadioButtonJ = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.截面钢筋ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.纵向普通钢筋ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.腹板箍筋ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.纵向预应力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.竖向预应力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.截面几何特性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.毛截面ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.净截面ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.换算截面ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBoxB = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "单元id"
        '
        'ButtonDWG
        '
        Me.ButtonDWG.Location = New System.Drawing.Point(729, 84)
        Me.ButtonDWG.Name = "ButtonDWG"
        Me.ButtonDWG.Size = New System.Drawing.Size(60, 30)
        Me.ButtonDWG.TabIndex = 6
        Me.ButtonDWG.Text = "钢筋作图"
        Me.ButtonDWG.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.TextBox7)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.TextBox14)
        Me.GroupBox1.Controls.Add(Me.TextBoxSj)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.TextBoxSi)
        Me.GroupBox1.Controls.Add(Me.TextBox13)
        Me.GroupBox1.Controls.Add(Me.TextBox12)
        Me.GroupBox1.Controls.Add(Me.ComboBoxWj)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBoxNj)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.ComboBoxWi)
        Me.GroupBox1.Controls.Add(Me.TextBoxWeight)
        Me.GroupBox1.Controls.Add(Me.ComboBoxType)
        Me.GroupBox1.Controls.Add(Me.ComboBoxAj)
        Me.GroupBox1.Controls.Add(Me.ComboBoxAi)
        Me.GroupBox1.Controls.Add(Me.TextBoxNi)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 67)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(690, 73)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "截面数据区"
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox6.Location = New System.Drawing.Point(305, 17)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(72, 21)
        Me.TextBox6.TabIndex = 50
        Me.TextBox6.Text = "4"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox7.Location = New System.Drawing.Point(233, 17)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(72, 21)
        Me.TextBox7.TabIndex = 49
        Me.TextBox7.Text = "Wi"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox4.Location = New System.Drawing.Point(163, 17)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(70, 21)
        Me.TextBox4.TabIndex = 48
        Me.TextBox4.Text = "Wj"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox1.Location = New System.Drawing.Point(93, 17)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(70, 21)
        Me.TextBox1.TabIndex = 47
        Me.TextBox1.Text = "Wi"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxYj
        '
        Me.TextBoxYj.Location = New System.Drawing.Point(647, 43)
        Me.TextBoxYj.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxYj.Name = "TextBoxYj"
        Me.TextBoxYj.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxYj.TabIndex = 46
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(591, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "ymin(mm)"
        '
        'TextBoxXj
        '
        Me.TextBoxXj.Location = New System.Drawing.Point(538, 45)
        Me.TextBoxXj.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxXj.Name = "TextBoxXj"
        Me.TextBoxXj.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxXj.TabIndex = 44
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(485, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "ymin(mm)"
        '
        'TextBoxYi
        '
        Me.TextBoxYi.Location = New System.Drawing.Point(432, 43)
        Me.TextBoxYi.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxYi.Name = "TextBoxYi"
        Me.TextBoxYi.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxYi.TabIndex = 42
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(376, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "xmin(mm)"
        '
        'TextBoxXi
        '
        Me.TextBoxXi.Location = New System.Drawing.Point(322, 43)
        Me.TextBoxXi.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxXi.Name = "TextBoxXi"
        Me.TextBoxXi.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxXi.TabIndex = 40
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(266, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "xmin(mm)"
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox14.Location = New System.Drawing.Point(608, 17)
        Me.TextBox14.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(72, 21)
        Me.TextBox14.TabIndex = 35
        Me.TextBox14.Text = "Sj"
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxSj
        '
        Me.TextBoxSj.Location = New System.Drawing.Point(608, 38)
        Me.TextBoxSj.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSj.Name = "TextBoxSj"
        Me.TextBoxSj.Size = New System.Drawing.Size(72, 21)
        Me.TextBoxSj.TabIndex = 34
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox3.Location = New System.Drawing.Point(536, 17)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(72, 21)
        Me.TextBox3.TabIndex = 33
        Me.TextBox3.Text = "Si"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxSi
        '
        Me.TextBoxSi.Location = New System.Drawing.Point(536, 38)
        Me.TextBoxSi.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSi.Name = "TextBoxSi"
        Me.TextBoxSi.Size = New System.Drawing.Size(72, 21)
        Me.TextBoxSi.TabIndex = 32
        '
        'TextBox13
        '
        Me.TextBox13.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox13.Location = New System.Drawing.Point(466, 17)
        Me.TextBox13.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(70, 21)
        Me.TextBox13.TabIndex = 31
        Me.TextBox13.Text = "Weight"
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox12.Location = New System.Drawing.Point(377, 17)
        Me.TextBox12.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(89, 21)
        Me.TextBox12.TabIndex = 30
        Me.TextBox12.Text = "Type"
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxWj
        '
        Me.ComboBoxWj.FormattingEnabled = True
        Me.ComboBoxWj.Location = New System.Drawing.Point(305, 38)
        Me.ComboBoxWj.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxWj.Name = "ComboBoxWj"
        Me.ComboBoxWj.Size = New System.Drawing.Size(72, 20)
        Me.ComboBoxWj.TabIndex = 28
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox2.Location = New System.Drawing.Point(53, 17)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(40, 21)
        Me.TextBox2.TabIndex = 24
        Me.TextBox2.Text = "WDY"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxNj
        '
        Me.TextBoxNj.Location = New System.Drawing.Point(53, 38)
        Me.TextBoxNj.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxNj.Name = "TextBoxNj"
        Me.TextBoxNj.Size = New System.Drawing.Size(40, 21)
        Me.TextBoxNj.TabIndex = 23
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBox5.Location = New System.Drawing.Point(13, 17)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(40, 21)
        Me.TextBox5.TabIndex = 22
        Me.TextBox5.Text = "i"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxWi
        '
        Me.ComboBoxWi.FormattingEnabled = True
        Me.ComboBoxWi.Location = New System.Drawing.Point(233, 38)
        Me.ComboBoxWi.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxWi.Name = "ComboBoxWi"
        Me.ComboBoxWi.Size = New System.Drawing.Size(72, 20)
        Me.ComboBoxWi.TabIndex = 19
        '
        'TextBoxWeight
        '
        Me.TextBoxWeight.Location = New System.Drawing.Point(466, 38)
        Me.TextBoxWeight.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxWeight.Name = "TextBoxWeight"
        Me.TextBoxWeight.Size = New System.Drawing.Size(70, 21)
        Me.TextBoxWeight.TabIndex = 17
        '
        'ComboBoxType
        '
        Me.ComboBoxType.FormattingEnabled = True
        Me.ComboBoxType.Location = New System.Drawing.Point(377, 38)
        Me.ComboBoxType.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxType.Name = "ComboBoxType"
        Me.ComboBoxType.Size = New System.Drawing.Size(89, 20)
        Me.ComboBoxType.TabIndex = 16
        '
        'ComboBoxAj
        '
        Me.ComboBoxAj.FormattingEnabled = True
        Me.ComboBoxAj.Location = New System.Drawing.Point(163, 38)
        Me.ComboBoxAj.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxAj.Name = "ComboBoxAj"
        Me.ComboBoxAj.Size = New System.Drawing.Size(70, 20)
        Me.ComboBoxAj.TabIndex = 13
        '
        'ComboBoxAi
        '
        Me.ComboBoxAi.FormattingEnabled = True
        Me.ComboBoxAi.Location = New System.Drawing.Point(93, 38)
        Me.ComboBoxAi.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxAi.Name = "ComboBoxAi"
        Me.ComboBoxAi.Size = New System.Drawing.Size(70, 20)
        Me.ComboBoxAi.TabIndex = 11
        '
        'TextBoxNi
        '
        Me.TextBoxNi.Location = New System.Drawing.Point(13, 38)
        Me.TextBoxNi.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxNi.Name = "TextBoxNi"
        Me.TextBoxNi.Size = New System.Drawing.Size(40, 21)
        Me.TextBoxNi.TabIndex = 5
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(728, 40)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(60, 30)
        Me.ButtonSave.TabIndex = 8
        Me.ButtonSave.Text = "修改"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(70, 38)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(49, 21)
        Me.NumericUpDown1.TabIndex = 10
        '
        'GroupBoxA
        '
        Me.GroupBoxA.Location = New System.Drawing.Point(25, 146)
        Me.GroupBoxA.Name = "GroupBoxA"
        Me.GroupBoxA.Size = New System.Drawing.Size(750, 210)
        Me.GroupBoxA.TabIndex = 11
        Me.GroupBoxA.TabStop = False
        Me.GroupBoxA.Text = "钢筋信息"
        '
        'RadioButtonI
        '
        Me.RadioButtonI.AutoSize = True
        Me.RadioButtonI.Location = New System.Drawing.Point(15, 17)
        Me.RadioButtonI.Name = "RadioButtonI"
        Me.RadioButtonI.Size = New System.Drawing.Size(53, 16)
        Me.RadioButtonI.TabIndex = 0
        Me.RadioButtonI.TabStop = True
        Me.RadioButtonI.Text = "截面"
        Me.RadioButtonI.UseVisualStyleBackColor = True
        '
        'RadioButtonJ
        '
        Me.RadioButtonJ.AutoSize = True
        Me.RadioButtonJ.Location = New System.Drawing.Point(74, 16)
        Me.RadioButtonJ.Name = "RadioButtonJ"
        Me.RadioButtonJ.Size = New System.Drawing.Size(53, 16)
        Me.RadioButtonJ.TabIndex = 1
        Me.RadioButtonJ.TabStop = True
        Me.RadioButtonJ.Text = "截面"
        Me.RadioButtonJ.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.截面钢筋ToolStripMenuItem, Me.截面几何特性ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(801, 25)
        Me.MenuStrip1.TabIndex = 68
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '截面钢筋ToolStripMenuItem
        '
        Me.截面钢筋ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.纵向普通钢筋ToolStripMenuItem, Me.腹板箍筋ToolStripMenuItem, Me.纵向预应力ToolStripMenuItem, Me.竖向预应力ToolStripMenuItem})
        Me.截面钢筋ToolStripMenuItem.Name = "截面钢筋ToolStripMenuItem"
        Me.截面钢筋ToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.截面钢筋ToolStripMenuItem.Text = "截面钢筋"
        '
        '纵向普通钢筋ToolStripMenuItem
        '
        Me.纵向普通钢筋ToolStripMenuItem.Name = "纵向普通钢筋ToolStripMenuItem"
        Me.纵向普通钢筋ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.纵向普通钢筋ToolStripMenuItem.Text = "纵向普通钢筋"
        '
        '腹板箍筋ToolStripMenuItem
        '
        Me.腹板箍筋ToolStripMenuItem.Name = "腹板箍筋ToolStripMenuItem"
        Me.腹板箍筋ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.腹板箍筋ToolStripMenuItem.Text = "腹板箍筋"
        '
        '纵向预应力ToolStripMenuItem
        '
        Me.纵向预应力ToolStripMenuItem.Name = "纵向预应力ToolStripMenuItem"
        Me.纵向预应力ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.纵向预应力ToolStripMenuItem.Text = "纵向预应力"
        '
        '竖向预应力ToolStripMenuItem
        '
        Me.竖向预应力ToolStripMenuItem.Name = "竖向预应力ToolStripMenuItem"
        Me.竖向预应力ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.竖向预应力ToolStripMenuItem.Text = "竖向预应力"
        '
        '截面几何特性ToolStripMenuItem
        '
        Me.截面几何特性ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.毛截面ToolStripMenuItem, Me.净截面ToolStripMenuItem, Me.换算截面ToolStripMenuItem})
        Me.截面几何特性ToolStripMenuItem.Name = "截面几何特性ToolStripMenuItem"
        Me.截面几何特性ToolStripMenuItem.Size = New System.Drawing.Size(92, 21)
        Me.截面几何特性ToolStripMenuItem.Text = "截面几何特性"
        '
        '毛截面ToolStripMenuItem
        '
        Me.毛截面ToolStripMenuItem.Name = "毛截面ToolStripMenuItem"
        Me.毛截面ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.毛截面ToolStripMenuItem.Text = "毛截面"
        '
        '净截面ToolStripMenuItem
        '
        Me.净截面ToolStripMenuItem.Name = "净截面ToolStripMenuItem"
        Me.净截面ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.净截面ToolStripMenuItem.Text = "净截面"
        '
        '换算截面ToolStripMenuItem
        '
        Me.换算截面ToolStripMenuItem.Name = "换算截面ToolStripMenuItem"
        Me.换算截面ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.换算截面ToolStripMenuItem.Text = "换算截面"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButtonI)
        Me.GroupBox3.Controls.Add(Me.RadioButtonJ)
        Me.GroupBox3.Location = New System.Drawing.Point(125, 28)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(135, 39)
        Me.GroupBox3.TabIndex = 69
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "截面类型"
        '
        'GroupBoxB
        '
        Me.GroupBoxB.Location = New System.Drawing.Point(25, 362)
        Me.GroupBoxB.Name = "GroupBoxB"
        Me.GroupBoxB.Size = New System.Drawing.Size(750, 210)
        Me.GroupBoxB.TabIndex = 70
        Me.GroupBoxB.TabStop = False
        Me.GroupBoxB.Text = "钢筋换算信息"
        '
        '单元特性
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 596)
        Me.Controls.Add(Me.GroupBoxB)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBoxA)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.TextBoxYj)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TextBoxXj)
        Me.Controls.Add(Me.ButtonDWG)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxYi)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxXi)
        Me.Name = "单元特性"
        Me.Text = "单元设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonDWG As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxNi As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxAj As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxAi As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxWi As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxWeight As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxWj As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNj As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxType As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSj As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSi As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxYi As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxXi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYj As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxXj As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonJ As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonI As System.Windows.Forms.RadioButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 截面钢筋ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 纵向普通钢筋ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 腹板箍筋ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 纵向预应力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 竖向预应力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 截面几何特性ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 毛截面ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 净截面ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 换算截面ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxB As System.Windows.Forms.GroupBox
End Class
