<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 设置图框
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonDrawing = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonM = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCM = New System.Windows.Forms.RadioButton()
        Me.RadioButtonMM = New System.Windows.Forms.RadioButton()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.ButtonEdit = New System.Windows.Forms.Button()
        Me.ButtonDEL = New System.Windows.Forms.Button()
        Me.ComboBoxBlock = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ButtonRead = New System.Windows.Forms.Button()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TopSide = New System.Windows.Forms.TextBox()
        Me.OutHeight = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LeftSide = New System.Windows.Forms.TextBox()
        Me.OutLength = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(338, 221)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(70, 30)
        Me.ButtonCancel.TabIndex = 108
        Me.ButtonCancel.Text = "取消"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonClose.Location = New System.Drawing.Point(237, 221)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(70, 30)
        Me.ButtonClose.TabIndex = 107
        Me.ButtonClose.Text = "关闭"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonDrawing
        '
        Me.ButtonDrawing.Location = New System.Drawing.Point(140, 221)
        Me.ButtonDrawing.Name = "ButtonDrawing"
        Me.ButtonDrawing.Size = New System.Drawing.Size(70, 30)
        Me.ButtonDrawing.TabIndex = 106
        Me.ButtonDrawing.Text = "绘制"
        Me.ButtonDrawing.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(41, 221)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(70, 30)
        Me.ButtonSave.TabIndex = 105
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonM)
        Me.GroupBox1.Controls.Add(Me.RadioButtonCM)
        Me.GroupBox1.Controls.Add(Me.RadioButtonMM)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.ButtonEdit)
        Me.GroupBox1.Controls.Add(Me.ButtonDEL)
        Me.GroupBox1.Controls.Add(Me.ComboBoxBlock)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.ButtonRead)
        Me.GroupBox1.Controls.Add(Me.TextBox10)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.TopSide)
        Me.GroupBox1.Controls.Add(Me.OutHeight)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.LeftSide)
        Me.GroupBox1.Controls.Add(Me.OutLength)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 181)
        Me.GroupBox1.TabIndex = 104
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "绘图设置"
        '
        'RadioButtonM
        '
        Me.RadioButtonM.AutoSize = True
        Me.RadioButtonM.Location = New System.Drawing.Point(257, 134)
        Me.RadioButtonM.Name = "RadioButtonM"
        Me.RadioButtonM.Size = New System.Drawing.Size(29, 16)
        Me.RadioButtonM.TabIndex = 103
        Me.RadioButtonM.TabStop = True
        Me.RadioButtonM.Text = "米"
        Me.RadioButtonM.UseVisualStyleBackColor = True
        '
        'RadioButtonCM
        '
        Me.RadioButtonCM.AutoSize = True
        Me.RadioButtonCM.Location = New System.Drawing.Point(206, 134)
        Me.RadioButtonCM.Name = "RadioButtonCM"
        Me.RadioButtonCM.Size = New System.Drawing.Size(35, 16)
        Me.RadioButtonCM.TabIndex = 102
        Me.RadioButtonCM.TabStop = True
        Me.RadioButtonCM.Text = "厘米"
        Me.RadioButtonCM.UseVisualStyleBackColor = True
        '
        'RadioButtonMM
        '
        Me.RadioButtonMM.AutoSize = True
        Me.RadioButtonMM.Location = New System.Drawing.Point(162, 134)
        Me.RadioButtonMM.Name = "RadioButtonMM"
        Me.RadioButtonMM.Size = New System.Drawing.Size(35, 16)
        Me.RadioButtonMM.TabIndex = 101
        Me.RadioButtonMM.TabStop = True
        Me.RadioButtonMM.Text = "毫米"
        Me.RadioButtonMM.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox3.Location = New System.Drawing.Point(41, 129)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(74, 21)
        Me.TextBox3.TabIndex = 100
        Me.TextBox3.Text = "单位："
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonEdit
        '
        Me.ButtonEdit.Location = New System.Drawing.Point(162, 20)
        Me.ButtonEdit.Name = "ButtonEdit"
        Me.ButtonEdit.Size = New System.Drawing.Size(70, 30)
        Me.ButtonEdit.TabIndex = 99
        Me.ButtonEdit.Text = "编辑"
        Me.ButtonEdit.UseVisualStyleBackColor = True
        '
        'ButtonDEL
        '
        Me.ButtonDEL.Location = New System.Drawing.Point(266, 20)
        Me.ButtonDEL.Name = "ButtonDEL"
        Me.ButtonDEL.Size = New System.Drawing.Size(70, 30)
        Me.ButtonDEL.TabIndex = 96
        Me.ButtonDEL.Text = "删除"
        Me.ButtonDEL.UseVisualStyleBackColor = True
        '
        'ComboBoxBlock
        '
        Me.ComboBoxBlock.FormattingEnabled = True
        Me.ComboBoxBlock.Location = New System.Drawing.Point(115, 66)
        Me.ComboBoxBlock.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxBlock.Name = "ComboBoxBlock"
        Me.ComboBoxBlock.Size = New System.Drawing.Size(221, 20)
        Me.ComboBoxBlock.TabIndex = 95
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox2.Location = New System.Drawing.Point(41, 66)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(74, 21)
        Me.TextBox2.TabIndex = 48
        Me.TextBox2.Text = "豁免××子项图"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonRead
        '
        Me.ButtonRead.Location = New System.Drawing.Point(49, 20)
        Me.ButtonRead.Name = "ButtonRead"
        Me.ButtonRead.Size = New System.Drawing.Size(70, 30)
        Me.ButtonRead.TabIndex = 47
        Me.ButtonRead.Text = "读取"
        Me.ButtonRead.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox10.Location = New System.Drawing.Point(192, 108)
        Me.TextBox10.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(80, 21)
        Me.TextBox10.TabIndex = 9
        Me.TextBox10.Text = "上侧边距："
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox6.Location = New System.Drawing.Point(41, 108)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(74, 21)
        Me.TextBox6.TabIndex = 5
        Me.TextBox6.Text = "图框长："
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TopSide
        '
        Me.TopSide.Location = New System.Drawing.Point(272, 108)
        Me.TopSide.Margin = New System.Windows.Forms.Padding(0)
        Me.TopSide.Name = "TopSide"
        Me.TopSide.Size = New System.Drawing.Size(64, 21)
        Me.TopSide.TabIndex = 7
        '
        'OutHeight
        '
        Me.OutHeight.Location = New System.Drawing.Point(272, 87)
        Me.OutHeight.Margin = New System.Windows.Forms.Padding(0)
        Me.OutHeight.Name = "OutHeight"
        Me.OutHeight.Size = New System.Drawing.Size(64, 21)
        Me.OutHeight.TabIndex = 6
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox4.Location = New System.Drawing.Point(192, 87)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(80, 21)
        Me.TextBox4.TabIndex = 4
        Me.TextBox4.Text = "外框宽："
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox1.Location = New System.Drawing.Point(41, 87)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(74, 21)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "外边×长："
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LeftSide
        '
        Me.LeftSide.Location = New System.Drawing.Point(115, 108)
        Me.LeftSide.Margin = New System.Windows.Forms.Padding(0)
        Me.LeftSide.Name = "LeftSide"
        Me.LeftSide.Size = New System.Drawing.Size(77, 21)
        Me.LeftSide.TabIndex = 3
        '
        'OutLength
        '
        Me.OutLength.Location = New System.Drawing.Point(115, 87)
        Me.OutLength.Margin = New System.Windows.Forms.Padding(0)
        Me.OutLength.Name = "OutLength"
        Me.OutLength.Size = New System.Drawing.Size(77, 21)
        Me.OutLength.TabIndex = 1
        '
        '设置图框
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 282)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonDrawing)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "设置图框"
        Me.Text = "设置图框"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonDrawing As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonMM As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonEdit As System.Windows.Forms.Button
    Friend WithEvents ButtonDEL As System.Windows.Forms.Button
    Friend WithEvents ComboBoxBlock As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonRead As System.Windows.Forms.Button
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TopSide As System.Windows.Forms.TextBox
    Friend WithEvents OutHeight As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LeftSide As System.Windows.Forms.TextBox
    Friend WithEvents OutLength As System.Windows.Forms.TextBox
End Class
