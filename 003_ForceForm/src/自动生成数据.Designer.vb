<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 自动生成数据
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(自动生成数据))
        Me.生成数据 = New System.Windows.Forms.GroupBox
        Me.ButtonAuto = New System.Windows.Forms.Button
        Me.CheckBoxAddBar = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBoxPre2 = New System.Windows.Forms.CheckBox
        Me.TextBoxForceX = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBoxForce = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBoxWk = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxRH = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ComboBoxC = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBoxD = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBoxL = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBoxB = New System.Windows.Forms.ComboBox
        Me.生成数据.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        '生成数据
        '
        Me.生成数据.Controls.Add(Me.ButtonAuto)
        Me.生成数据.Location = New System.Drawing.Point(28, 273)
        Me.生成数据.Name = "生成数据"
        Me.生成数据.Size = New System.Drawing.Size(337, 63)
        Me.生成数据.TabIndex = 219
        Me.生成数据.TabStop = False
        Me.生成数据.Text = "生成数据"
        '
        'ButtonAuto
        '
        Me.ButtonAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonAuto.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonAuto.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonAuto.Location = New System.Drawing.Point(103, 20)
        Me.ButtonAuto.Name = "ButtonAuto"
        Me.ButtonAuto.Size = New System.Drawing.Size(134, 30)
        Me.ButtonAuto.TabIndex = 214
        Me.ButtonAuto.Text = "一键生成"
        Me.ButtonAuto.UseVisualStyleBackColor = False
        '
        'CheckBoxAddBar
        '
        Me.CheckBoxAddBar.AutoSize = True
        Me.CheckBoxAddBar.Location = New System.Drawing.Point(31, 212)
        Me.CheckBoxAddBar.Name = "CheckBoxAddBar"
        Me.CheckBoxAddBar.Size = New System.Drawing.Size(96, 16)
        Me.CheckBoxAddBar.TabIndex = 216
        Me.CheckBoxAddBar.Text = "加入整体节点"
        Me.CheckBoxAddBar.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxPre2)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAddBar)
        Me.GroupBox2.Controls.Add(Me.TextBoxForceX)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TextBoxForce)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBoxWk)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TextBoxRH)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.ComboBoxC)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TextBoxD)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.TextBoxL)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ComboBoxB)
        Me.GroupBox2.Location = New System.Drawing.Point(28, 23)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(337, 244)
        Me.GroupBox2.TabIndex = 218
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "基本设置数据"
        '
        'CheckBoxPre2
        '
        Me.CheckBoxPre2.AutoSize = True
        Me.CheckBoxPre2.Location = New System.Drawing.Point(133, 212)
        Me.CheckBoxPre2.Name = "CheckBoxPre2"
        Me.CheckBoxPre2.Size = New System.Drawing.Size(180, 16)
        Me.CheckBoxPre2.TabIndex = 217
        Me.CheckBoxPre2.Text = "加入二次预应力的自应力"
        Me.CheckBoxPre2.UseVisualStyleBackColor = True
        '
        'TextBoxForceX
        '
        Me.TextBoxForceX.Location = New System.Drawing.Point(148, 174)
        Me.TextBoxForceX.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxForceX.Name = "TextBoxForceX"
        Me.TextBoxForceX.Size = New System.Drawing.Size(161, 21)
        Me.TextBoxForceX.TabIndex = 198
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(53, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 12)
        Me.Label4.TabIndex = 197
        Me.Label4.Text = "偏心预应力系数"
        '
        'TextBoxForce
        '
        Me.TextBoxForce.Location = New System.Drawing.Point(148, 153)
        Me.TextBoxForce.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxForce.Name = "TextBoxForce"
        Me.TextBoxForce.Size = New System.Drawing.Size(161, 21)
        Me.TextBoxForce.TabIndex = 196
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 12)
        Me.Label6.TabIndex = 195
        Me.Label6.Text = "偏心预应力中心[cm]"
        '
        'TextBoxWk
        '
        Me.TextBoxWk.Location = New System.Drawing.Point(148, 132)
        Me.TextBoxWk.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxWk.Name = "TextBoxWk"
        Me.TextBoxWk.Size = New System.Drawing.Size(161, 21)
        Me.TextBoxWk.TabIndex = 194
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 12)
        Me.Label1.TabIndex = 189
        Me.Label1.Text = "湿度系数/腐蚀系数"
        '
        'TextBoxRH
        '
        Me.TextBoxRH.Location = New System.Drawing.Point(148, 68)
        Me.TextBoxRH.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxRH.Name = "TextBoxRH"
        Me.TextBoxRH.Size = New System.Drawing.Size(161, 21)
        Me.TextBoxRH.TabIndex = 188
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(89, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 186
        Me.Label10.Text = "安全等级"
        '
        'ComboBoxC
        '
        Me.ComboBoxC.FormattingEnabled = True
        Me.ComboBoxC.Location = New System.Drawing.Point(148, 47)
        Me.ComboBoxC.Name = "ComboBoxC"
        Me.ComboBoxC.Size = New System.Drawing.Size(161, 20)
        Me.ComboBoxC.TabIndex = 187
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(53, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 12)
        Me.Label8.TabIndex = 185
        Me.Label8.Text = "风荷载h/4~2h"
        '
        'TextBoxD
        '
        Me.TextBoxD.Location = New System.Drawing.Point(148, 111)
        Me.TextBoxD.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxD.Name = "TextBoxD"
        Me.TextBoxD.Size = New System.Drawing.Size(161, 21)
        Me.TextBoxD.TabIndex = 184
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(47, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 12)
        Me.Label11.TabIndex = 183
        Me.Label11.Text = "最大单元长度(m)"
        '
        'TextBoxL
        '
        Me.TextBoxL.Location = New System.Drawing.Point(148, 90)
        Me.TextBoxL.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxL.Name = "TextBoxL"
        Me.TextBoxL.Size = New System.Drawing.Size(161, 21)
        Me.TextBoxL.TabIndex = 182
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(65, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "风压h/l(m~t)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(89, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "计算模型"
        '
        'ComboBoxB
        '
        Me.ComboBoxB.FormattingEnabled = True
        Me.ComboBoxB.Location = New System.Drawing.Point(148, 26)
        Me.ComboBoxB.Name = "ComboBoxB"
        Me.ComboBoxB.Size = New System.Drawing.Size(161, 20)
        Me.ComboBoxB.TabIndex = 22
        '
        '自动生成数据
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(402, 369)
        Me.Controls.Add(Me.生成数据)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "自动生成数据"
        Me.Text = "生成数据"
        Me.生成数据.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents 生成数据 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxAddBar As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxForceX As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxForce As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxWk As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRH As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxC As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxD As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxL As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxB As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxPre2 As System.Windows.Forms.CheckBox
End Class
