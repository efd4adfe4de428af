<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 绘承台钢筋图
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
    Me.GroupBoxA = New System.Windows.Forms.GroupBox()
    Me.TextBoxScaleK = New System.Windows.Forms.TextBox()
    Me.TextBox11 = New System.Windows.Forms.TextBox()
    Me.ButtonDrawing = New System.Windows.Forms.Button()
    Me.ButtonClose = New System.Windows.Forms.Button()
    Me.GroupBoxA.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBoxA
    '
    Me.GroupBoxA.Controls.Add(Me.TextBoxScaleK)
    Me.GroupBoxA.Controls.Add(Me.TextBox11)
    Me.GroupBoxA.Location = New System.Drawing.Point(77, 57)
    Me.GroupBoxA.Name = "GroupBoxA"
    Me.GroupBoxA.Size = New System.Drawing.Size(315, 87)
    Me.GroupBoxA.TabIndex = 263
    Me.GroupBoxA.TabStop = False
    Me.GroupBoxA.Text = "钢筋比例S:100*K"
    '
    'TextBoxScaleK
    '
    Me.TextBoxScaleK.Location = New System.Drawing.Point(133, 29)
    Me.TextBoxScaleK.Margin = New System.Windows.Forms.Padding(0)
    Me.TextBoxScaleK.Name = "TextBoxScaleK"
    Me.TextBoxScaleK.Size = New System.Drawing.Size(88, 21)
    Me.TextBoxScaleK.TabIndex = 43
    '
    'TextBox11
    '
    Me.TextBox11.BackColor = System.Drawing.SystemColors.InactiveBorder
    Me.TextBox11.Location = New System.Drawing.Point(65, 29)
    Me.TextBox11.Margin = New System.Windows.Forms.Padding(0)
    Me.TextBox11.Name = "TextBox11"
    Me.TextBox11.Size = New System.Drawing.Size(68, 21)
    Me.TextBox11.TabIndex = 44
    Me.TextBox11.Text = "钢筋比例K"
    Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'ButtonDrawing
    '
    Me.ButtonDrawing.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.ButtonDrawing.Location = New System.Drawing.Point(129, 21)
    Me.ButtonDrawing.Name = "ButtonDrawing"
    Me.ButtonDrawing.Size = New System.Drawing.Size(58, 30)
    Me.ButtonDrawing.TabIndex = 262
    Me.ButtonDrawing.Text = "绘图"
    Me.ButtonDrawing.UseVisualStyleBackColor = True
    '
    'ButtonClose
    '
    Me.ButtonClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.ButtonClose.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.ButtonClose.Location = New System.Drawing.Point(256, 21)
    Me.ButtonClose.Name = "ButtonClose"
    Me.ButtonClose.Size = New System.Drawing.Size(65, 30)
    Me.ButtonClose.TabIndex = 261
    Me.ButtonClose.Text = "退出绘图"
    Me.ButtonClose.UseVisualStyleBackColor = True
    '
    '绘承台钢筋图
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(476, 172)
    Me.Controls.Add(Me.GroupBoxA)
    Me.Controls.Add(Me.ButtonDrawing)
    Me.Controls.Add(Me.ButtonClose)
    Me.Name = "绘承台钢筋图"
    Me.Text = "绘承台钢筋图"
    Me.GroupBoxA.ResumeLayout(False)
    Me.GroupBoxA.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
    Friend WithEvents GroupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxScaleK As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDrawing As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
