<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 绘桩基钢筋图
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
        Me.GroupBoxA = New System.Windows.Forms.GroupBox
        Me.TextBoxLength = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBoxScaleK = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.ButtonDrawing = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.GroupBoxA.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxA
        '
        Me.GroupBoxA.Controls.Add(Me.TextBoxLength)
        Me.GroupBoxA.Controls.Add(Me.TextBox3)
        Me.GroupBoxA.Controls.Add(Me.TextBoxScaleK)
        Me.GroupBoxA.Controls.Add(Me.TextBox11)
        Me.GroupBoxA.Location = New System.Drawing.Point(72, 93)
        Me.GroupBoxA.Name = "GroupBoxA"
        Me.GroupBoxA.Size = New System.Drawing.Size(324, 74)
        Me.GroupBoxA.TabIndex = 264
        Me.GroupBoxA.TabStop = False
        Me.GroupBoxA.Text = "图例设置"
        '
        'TextBoxLength
        '
        Me.TextBoxLength.Location = New System.Drawing.Point(122, 17)
        Me.TextBoxLength.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxLength.Name = "TextBoxLength"
        Me.TextBoxLength.Size = New System.Drawing.Size(59, 21)
        Me.TextBoxLength.TabIndex = 209
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox3.Location = New System.Drawing.Point(54, 17)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(68, 21)
        Me.TextBox3.TabIndex = 210
        Me.TextBox3.Text = "引出线长"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxScaleK
        '
        Me.TextBoxScaleK.Location = New System.Drawing.Point(249, 16)
        Me.TextBoxScaleK.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxScaleK.Name = "TextBoxScaleK"
        Me.TextBoxScaleK.Size = New System.Drawing.Size(54, 21)
        Me.TextBoxScaleK.TabIndex = 43
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox11.Location = New System.Drawing.Point(181, 16)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(68, 21)
        Me.TextBox11.TabIndex = 44
        Me.TextBox11.Text = "图纸比例"
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonDrawing
        '
        Me.ButtonDrawing.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonDrawing.Location = New System.Drawing.Point(106, 27)
        Me.ButtonDrawing.Name = "ButtonDrawing"
        Me.ButtonDrawing.Size = New System.Drawing.Size(58, 30)
        Me.ButtonDrawing.TabIndex = 263
        Me.ButtonDrawing.Text = "绘图"
        Me.ButtonDrawing.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonClose.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.Location = New System.Drawing.Point(233, 27)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(65, 30)
        Me.ButtonClose.TabIndex = 262
        Me.ButtonClose.Text = "关闭"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        '绘桩基钢筋图
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 208)
        Me.Controls.Add(Me.GroupBoxA)
        Me.Controls.Add(Me.ButtonDrawing)
        Me.Controls.Add(Me.ButtonClose)
        Me.Name = "绘桩基钢筋图"
        Me.Text = "绘桩基础钢筋图"
        Me.GroupBoxA.ResumeLayout(False)
        Me.GroupBoxA.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxLength As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxScaleK As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDrawing As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
