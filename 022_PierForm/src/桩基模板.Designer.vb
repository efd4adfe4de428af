<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 桩基模板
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
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.上边宽度 = New System.Windows.Forms.TextBox
        Me.底边宽度 = New System.Windows.Forms.TextBox
        Me.TextBoxNum = New System.Windows.Forms.TextBox
        Me.TextBoxBarD = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBoxPileD = New System.Windows.Forms.TextBox
        Me.T_PileType = New System.Windows.Forms.ComboBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(201, 12)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(65, 28)
        Me.ButtonCancel.TabIndex = 284
        Me.ButtonCancel.Text = "取消"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(86, 12)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(65, 28)
        Me.ButtonOK.TabIndex = 283
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox16)
        Me.GroupBox1.Controls.Add(Me.T_PileType)
        Me.GroupBox1.Controls.Add(Me.上边宽度)
        Me.GroupBox1.Controls.Add(Me.底边宽度)
        Me.GroupBox1.Controls.Add(Me.TextBoxNum)
        Me.GroupBox1.Controls.Add(Me.TextBoxBarD)
        Me.GroupBox1.Controls.Add(Me.TextBox17)
        Me.GroupBox1.Controls.Add(Me.TextBoxPileD)
        Me.GroupBox1.Location = New System.Drawing.Point(32, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(268, 129)
        Me.GroupBox1.TabIndex = 286
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "桩"
        '
        'TextBox16
        '
        Me.TextBox16.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TextBox16.Location = New System.Drawing.Point(54, 51)
        Me.TextBox16.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.Size = New System.Drawing.Size(82, 21)
        Me.TextBox16.TabIndex = 221
        Me.TextBox16.Text = "桩长"
        Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '上边宽度
        '
        Me.上边宽度.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.上边宽度.Location = New System.Drawing.Point(54, 30)
        Me.上边宽度.Margin = New System.Windows.Forms.Padding(0)
        Me.上边宽度.Name = "上边宽度"
        Me.上边宽度.ReadOnly = True
        Me.上边宽度.Size = New System.Drawing.Size(82, 21)
        Me.上边宽度.TabIndex = 219
        Me.上边宽度.Text = "桩编号"
        Me.上边宽度.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '底边宽度
        '
        Me.底边宽度.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.底边宽度.Location = New System.Drawing.Point(54, 93)
        Me.底边宽度.Margin = New System.Windows.Forms.Padding(0)
        Me.底边宽度.Name = "底边宽度"
        Me.底边宽度.ReadOnly = True
        Me.底边宽度.Size = New System.Drawing.Size(82, 21)
        Me.底边宽度.TabIndex = 217
        Me.底边宽度.Text = "箍筋直径"
        Me.底边宽度.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxNum
        '
        Me.TextBoxNum.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.TextBoxNum.Location = New System.Drawing.Point(136, 72)
        Me.TextBoxNum.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxNum.Name = "TextBoxNum"
        Me.TextBoxNum.Size = New System.Drawing.Size(81, 21)
        Me.TextBoxNum.TabIndex = 222
        '
        'TextBoxBarD
        '
        Me.TextBoxBarD.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.TextBoxBarD.Location = New System.Drawing.Point(136, 93)
        Me.TextBoxBarD.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxBarD.Name = "TextBoxBarD"
        Me.TextBoxBarD.Size = New System.Drawing.Size(81, 21)
        Me.TextBoxBarD.TabIndex = 216
        '
        'TextBox17
        '
        Me.TextBox17.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TextBox17.Location = New System.Drawing.Point(54, 72)
        Me.TextBox17.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.Size = New System.Drawing.Size(82, 21)
        Me.TextBox17.TabIndex = 223
        Me.TextBox17.Text = "主筋数量"
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxPileD
        '
        Me.TextBoxPileD.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.TextBoxPileD.Location = New System.Drawing.Point(136, 51)
        Me.TextBoxPileD.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxPileD.Name = "TextBoxPileD"
        Me.TextBoxPileD.Size = New System.Drawing.Size(81, 21)
        Me.TextBoxPileD.TabIndex = 220
        '
        'T_PileType
        '
        Me.T_PileType.FormattingEnabled = True
        Me.T_PileType.Location = New System.Drawing.Point(136, 31)
        Me.T_PileType.Margin = New System.Windows.Forms.Padding(0)
        Me.T_PileType.Name = "T_PileType"
        Me.T_PileType.Size = New System.Drawing.Size(81, 20)
        Me.T_PileType.TabIndex = 288
        '
        '桩基模板
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(346, 229)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Name = "桩基模板"
        Me.Text = "桩基模板窗体"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents 上边宽度 As System.Windows.Forms.TextBox
    Friend WithEvents 底边宽度 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNum As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBarD As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPileD As System.Windows.Forms.TextBox
    Friend WithEvents T_PileType As System.Windows.Forms.ComboBox
End Class
