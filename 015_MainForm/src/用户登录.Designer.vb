<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 用户登录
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(用户登录))
        Me.UsernameTextBox = New System.Windows.Forms.TextBox()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ServerLabel = New System.Windows.Forms.Label()
        Me.LoginButton = New System.Windows.Forms.Button()
        Me.ServerComboBox = New System.Windows.Forms.ComboBox()
        Me.RememberCheckBox = New System.Windows.Forms.CheckBox()
        Me.ClearLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.RegisterLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.HelpLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UsernameTextBox
        '
        Me.UsernameTextBox.Location = New System.Drawing.Point(116, 88)
        Me.UsernameTextBox.Name = "tbx_username"
        Me.UsernameTextBox.Size = New System.Drawing.Size(198, 21)
        Me.UsernameTextBox.TabIndex = 0
        '
        'UsernameLabel
        '
        Me.UsernameLabel.AutoSize = True
        Me.UsernameLabel.BackColor = System.Drawing.Color.Transparent
        Me.UsernameLabel.ForeColor = System.Drawing.Color.Black
        Me.UsernameLabel.Location = New System.Drawing.Point(69, 91)
        Me.UsernameLabel.Name = "Label1"
        Me.UsernameLabel.Size = New System.Drawing.Size(41, 12)
        Me.UsernameLabel.TabIndex = 1
        Me.UsernameLabel.Text = "用户名"
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.BackColor = System.Drawing.Color.Transparent
        Me.PasswordLabel.ForeColor = System.Drawing.Color.Black
        Me.PasswordLabel.Location = New System.Drawing.Point(69, 135)
        Me.PasswordLabel.Name = "Label2"
        Me.PasswordLabel.Size = New System.Drawing.Size(41, 12)
        Me.PasswordLabel.TabIndex = 2
        Me.PasswordLabel.Text = "密码："
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(116, 131)
        Me.PasswordTextBox.Name = "tbx_pwd"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(198, 21)
        Me.PasswordTextBox.TabIndex = 3
        '
        'ServerLabel
        '
        Me.ServerLabel.AutoSize = True
        Me.ServerLabel.BackColor = System.Drawing.Color.Transparent
        Me.ServerLabel.ForeColor = System.Drawing.Color.Black
        Me.ServerLabel.Location = New System.Drawing.Point(69, 180)
        Me.ServerLabel.Name = "Label3"
        Me.ServerLabel.Size = New System.Drawing.Size(41, 12)
        Me.ServerLabel.TabIndex = 4
        Me.ServerLabel.Text = "线路："
        '
        'LoginButton
        '
        Me.LoginButton.BackColor = System.Drawing.Color.Transparent
        Me.LoginButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LoginButton.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LoginButton.Location = New System.Drawing.Point(83, 240)
        Me.LoginButton.Name = "btn_login"
        Me.LoginButton.Size = New System.Drawing.Size(74, 26)
        Me.LoginButton.TabIndex = 6
        Me.LoginButton.Text = "登录"
        Me.LoginButton.UseVisualStyleBackColor = False
        '
        'ServerComboBox
        '
        Me.ServerComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ServerComboBox.FormattingEnabled = True
        Me.ServerComboBox.Items.AddRange(New Object() {"1线路", "2线路", "3线路"})
        Me.ServerComboBox.Location = New System.Drawing.Point(116, 177)
        Me.ServerComboBox.Name = "cbx_net"
        Me.ServerComboBox.Size = New System.Drawing.Size(198, 20)
        Me.ServerComboBox.TabIndex = 8
        '
        'RememberCheckBox
        '
        Me.RememberCheckBox.AutoSize = True
        Me.RememberCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.RememberCheckBox.ForeColor = System.Drawing.Color.Black
        Me.RememberCheckBox.Location = New System.Drawing.Point(116, 212)
        Me.RememberCheckBox.Name = "Remember"
        Me.RememberCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.RememberCheckBox.TabIndex = 9
        Me.RememberCheckBox.Text = "记住密码"
        Me.RememberCheckBox.UseVisualStyleBackColor = False
        '
        'ClearLinkLabel
        '
        Me.ClearLinkLabel.AutoSize = True
        Me.ClearLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClearLinkLabel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ClearLinkLabel.ForeColor = System.Drawing.Color.Black
        Me.ClearLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.ClearLinkLabel.LinkColor = System.Drawing.Color.Black
        Me.ClearLinkLabel.Location = New System.Drawing.Point(224, 213)
        Me.ClearLinkLabel.Name = "LinkLabel2"
        Me.ClearLinkLabel.Size = New System.Drawing.Size(53, 12)
        Me.ClearLinkLabel.TabIndex = 13
        Me.ClearLinkLabel.TabStop = True
        Me.ClearLinkLabel.Text = "清除缓存"
        '
        'CancelButton
        '
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelButton.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CancelButton.Location = New System.Drawing.Point(269, 240)
        Me.CancelButton.Name = "Button1"
        Me.CancelButton.Size = New System.Drawing.Size(75, 26)
        Me.CancelButton.TabIndex = 15
        Me.CancelButton.Text = "取      消"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.HintLabel.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.HintLabel.Location = New System.Drawing.Point(53, 307)
        Me.HintLabel.Name = "Label4"
        Me.HintLabel.Size = New System.Drawing.Size(31, 15)
        Me.HintLabel.TabIndex = 17
        Me.HintLabel.Text = "文本"
        '
        'RegisterLinkLabel
        '
        Me.RegisterLinkLabel.AutoSize = True
        Me.RegisterLinkLabel.Location = New System.Drawing.Point(320, 95)
        Me.RegisterLinkLabel.Name = "LinkLabel1"
        Me.RegisterLinkLabel.Size = New System.Drawing.Size(53, 12)
        Me.RegisterLinkLabel.TabIndex = 18
        Me.RegisterLinkLabel.TabStop = True
        Me.RegisterLinkLabel.Text = "快速注册"
        '
        'HelpLinkLabel
        '
        Me.HelpLinkLabel.AutoSize = True
        Me.HelpLinkLabel.Location = New System.Drawing.Point(320, 138)
        Me.HelpLinkLabel.Name = "LinkLabel3"
        Me.HelpLinkLabel.Size = New System.Drawing.Size(53, 12)
        Me.HelpLinkLabel.TabIndex = 19
        Me.HelpLinkLabel.TabStop = True
        Me.HelpLinkLabel.Text = "密码找回"
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.Size = New System.Drawing.Size(424, 82)
        Me.LogoPictureBox.TabIndex = 20
        Me.LogoPictureBox.TabStop = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(69, 280)
        Me.StatusLabel.Name = "Label5"
        Me.StatusLabel.Size = New System.Drawing.Size(29, 12)
        Me.StatusLabel.TabIndex = 21
        Me.StatusLabel.Text = "br：0"
        Me.StatusLabel.Visible = False
        '
        'RefreshTimer
        '
        '
        '用户登录
        '
        Me.AcceptButton = Me.LoginButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightBlue
        Me.ClientSize = New System.Drawing.Size(423, 304)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.HelpLinkLabel)
        Me.Controls.Add(Me.RegisterLinkLabel)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ClearLinkLabel)
        Me.Controls.Add(Me.RememberCheckBox)
        Me.Controls.Add(Me.ServerComboBox)
        Me.Controls.Add(Me.LoginButton)
        Me.Controls.Add(Me.ServerLabel)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.UsernameTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "用户登录"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "文本"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents LoginButton As System.Windows.Forms.Button
    Friend WithEvents ServerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RememberCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ClearLinkLabel As System.Windows.Forms.LinkLabel
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents RegisterLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents HelpLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer

End Class
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 项目路径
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(项目路径))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "选择:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(53, 25)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(304, 21)
        Me.TextBox1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(375, 25)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "浏览"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(125, 81)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "确定"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(275, 81)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "关闭"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(14, 117)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(371, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "如果修改路径代码可能无法自动更新，请及时复制源码，并更新路径!"
        '
        '项目路径
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 136)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "项目路径"
        Me.Text = "项目路径"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
