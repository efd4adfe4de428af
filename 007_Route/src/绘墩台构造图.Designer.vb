<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 绘墩台构造图
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboBoxP = New System.Windows.Forms.ComboBox()
        Me.TextBoxScaleK = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.ButtonDrawing = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.TextBoxP = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox1.Location = New System.Drawing.Point(40, 128)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(78, 21)
        Me.TextBox1.TabIndex = 208
        Me.TextBox1.Text = "线形构造图"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxP
        '
        Me.ComboBoxP.FormattingEnabled = True
        Me.ComboBoxP.Location = New System.Drawing.Point(118, 129)
        Me.ComboBoxP.Name = "ComboBoxP"
        Me.ComboBoxP.Size = New System.Drawing.Size(239, 20)
        Me.ComboBoxP.TabIndex = 169
        '
        'TextBoxScaleK
        '
        Me.TextBoxScaleK.Location = New System.Drawing.Point(118, 107)
        Me.TextBoxScaleK.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxScaleK.Name = "TextBoxScaleK"
        Me.TextBoxScaleK.Size = New System.Drawing.Size(239, 21)
        Me.TextBoxScaleK.TabIndex = 43
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TextBox11.Location = New System.Drawing.Point(40, 107)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(78, 21)
        Me.TextBox11.TabIndex = 44
        Me.TextBox11.Text = "缩放系数："
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ButtonDrawing
        '
        Me.ButtonDrawing.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonDrawing.ForeColor = System.Drawing.Color.Blue
        Me.ButtonDrawing.Location = New System.Drawing.Point(100, 28)
        Me.ButtonDrawing.Name = "ButtonDrawing"
        Me.ButtonDrawing.Size = New System.Drawing.Size(66, 30)
        Me.ButtonDrawing.TabIndex = 213
        Me.ButtonDrawing.Text = "绘图"
        Me.ButtonDrawing.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonClose.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.ForeColor = System.Drawing.Color.Blue
        Me.ButtonClose.Location = New System.Drawing.Point(232, 28)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(65, 30)
        Me.ButtonClose.TabIndex = 212
        Me.ButtonClose.Text = "退出"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'TextBoxP
        '
        Me.TextBoxP.Location = New System.Drawing.Point(118, 86)
        Me.TextBoxP.Name = "TextBoxP"
        Me.TextBoxP.Size = New System.Drawing.Size(239, 21)
        Me.TextBoxP.TabIndex = 215
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TextBox2.Location = New System.Drawing.Point(40, 86)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(78, 21)
        Me.TextBox2.TabIndex = 214
        Me.TextBox2.Text = "指定墩号："
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '绘墩台构造图
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 190)
        Me.Controls.Add(Me.TextBoxP)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ComboBoxP)
        Me.Controls.Add(Me.ButtonDrawing)
        Me.Controls.Add(Me.TextBoxScaleK)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.TextBox11)
        Me.Name = "绘墩台构造图"
        Me.Text = "绘墩台构造图"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxP As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxScaleK As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDrawing As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents TextBoxP As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
End Class
