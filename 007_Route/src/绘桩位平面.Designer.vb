<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 绘桩位平面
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
        Me.TextBoxScale = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ButtonPlane = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.ButtonTable = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TextBoxScale
        '
        Me.TextBoxScale.Location = New System.Drawing.Point(191, 52)
        Me.TextBoxScale.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxScale.Name = "TextBoxScale"
        Me.TextBoxScale.Size = New System.Drawing.Size(115, 21)
        Me.TextBoxScale.TabIndex = 134
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(96, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 19)
        Me.Label4.TabIndex = 135
        Me.Label4.Text = "横向比例尺1："
        '
        'ButtonPlane
        '
        Me.ButtonPlane.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonPlane.Location = New System.Drawing.Point(68, 118)
        Me.ButtonPlane.Name = "ButtonPlane"
        Me.ButtonPlane.Size = New System.Drawing.Size(79, 30)
        Me.ButtonPlane.TabIndex = 137
        Me.ButtonPlane.Text = "生成"
        Me.ButtonPlane.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.Location = New System.Drawing.Point(303, 118)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(79, 30)
        Me.ButtonClose.TabIndex = 136
        Me.ButtonClose.Text = "关闭"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonTable
        '
        Me.ButtonTable.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonTable.Location = New System.Drawing.Point(175, 118)
        Me.ButtonTable.Name = "ButtonTable"
        Me.ButtonTable.Size = New System.Drawing.Size(99, 30)
        Me.ButtonTable.TabIndex = 138
        Me.ButtonTable.Text = "桩号计算表"
        Me.ButtonTable.UseVisualStyleBackColor = True
        '
        '绘桩位平面
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(421, 199)
        Me.Controls.Add(Me.ButtonTable)
        Me.Controls.Add(Me.ButtonPlane)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBoxScale)
        Me.Name = "绘桩位平面"
        Me.Text = "绘桩位平面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxScale As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonPlane As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonTable As System.Windows.Forms.Button
End Class
