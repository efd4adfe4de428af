<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 承台钢筋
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ButtonQuit = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.InputLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.FieldLabel6 = New System.Windows.Forms.Label()
        Me.FieldLabel5 = New System.Windows.Forms.Label()
        Me.FieldLabel4 = New System.Windows.Forms.Label()
        Me.FieldLabel3 = New System.Windows.Forms.Label()
        Me.FieldLabel2 = New System.Windows.Forms.Label()
        Me.FieldLabel1 = New System.Windows.Forms.Label()
        Me.ComboBoxYWd = New System.Windows.Forms.ComboBox()
        Me.TextBoxYD = New System.Windows.Forms.TextBox()
        Me.TextBoxSX = New System.Windows.Forms.TextBox()
        Me.TextBoxHL = New System.Windows.Forms.TextBox()
        Me.TextBoxYW = New System.Windows.Forms.TextBox()
        Me.TextBoxSZ = New System.Windows.Forms.TextBox()
        Me.RebarGrid = New System.Windows.Forms.DataGridView()
        Me.GradeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiameterColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CountColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpacingColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LengthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CoverColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.GridLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonAuto = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.InputLayout.SuspendLayout()
        CType(Me.RebarGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        Me.ButtonLayout.SuspendLayout()
        Me.GridLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonQuit
        '
        Me.ButtonQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonQuit.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonQuit.ForeColor = System.Drawing.Color.Blue
        Me.ButtonQuit.Location = New System.Drawing.Point(459, 3)
        Me.ButtonQuit.Name = "ButtonQuit"
        Me.ButtonQuit.Size = New System.Drawing.Size(64, 28)
        Me.ButtonQuit.TabIndex = 261
        Me.ButtonQuit.Text = "退出"
        Me.ButtonQuit.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.ForeColor = System.Drawing.Color.Blue
        Me.ButtonSave.Location = New System.Drawing.Point(66, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(64, 28)
        Me.ButtonSave.TabIndex = 260
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.InputLayout)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 43)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(590, 74)
        Me.GroupBox2.TabIndex = 122
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "钢筋分布"
        '
        'InputLayout
        '
        Me.InputLayout.ColumnCount = 6
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.InputLayout.Controls.Add(Me.FieldLabel6, 4, 1)
        Me.InputLayout.Controls.Add(Me.FieldLabel5, 4, 0)
        Me.InputLayout.Controls.Add(Me.FieldLabel4, 2, 1)
        Me.InputLayout.Controls.Add(Me.FieldLabel3, 2, 0)
        Me.InputLayout.Controls.Add(Me.FieldLabel2, 0, 1)
        Me.InputLayout.Controls.Add(Me.FieldLabel1, 0, 0)
        Me.InputLayout.Controls.Add(Me.ComboBoxYWd, 5, 0)
        Me.InputLayout.Controls.Add(Me.TextBoxYD, 1, 0)
        Me.InputLayout.Controls.Add(Me.TextBoxSX, 1, 1)
        Me.InputLayout.Controls.Add(Me.TextBoxHL, 5, 1)
        Me.InputLayout.Controls.Add(Me.TextBoxYW, 3, 0)
        Me.InputLayout.Controls.Add(Me.TextBoxSZ, 3, 1)
        Me.InputLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InputLayout.Location = New System.Drawing.Point(3, 17)
        Me.InputLayout.Name = "InputLayout"
        Me.InputLayout.RowCount = 2
        Me.InputLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.InputLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.InputLayout.Size = New System.Drawing.Size(584, 54)
        Me.InputLayout.TabIndex = 0
        '
        'FieldLabel6
        '
        Me.FieldLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLabel6.AutoSize = True
        Me.FieldLabel6.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel6.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel6.Location = New System.Drawing.Point(394, 31)
        Me.FieldLabel6.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel6.Name = "FieldLabel6"
        Me.FieldLabel6.Size = New System.Drawing.Size(68, 19)
        Me.FieldLabel6.TabIndex = 290
        Me.FieldLabel6.Text = "净保护层"
        '
        'FieldLabel5
        '
        Me.FieldLabel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLabel5.AutoSize = True
        Me.FieldLabel5.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel5.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel5.Location = New System.Drawing.Point(394, 4)
        Me.FieldLabel5.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel5.Name = "FieldLabel5"
        Me.FieldLabel5.Size = New System.Drawing.Size(68, 19)
        Me.FieldLabel5.TabIndex = 290
        Me.FieldLabel5.Text = "竖向钢筋"
        '
        'FieldLabel4
        '
        Me.FieldLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLabel4.AutoSize = True
        Me.FieldLabel4.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel4.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel4.Location = New System.Drawing.Point(200, 31)
        Me.FieldLabel4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel4.Name = "FieldLabel4"
        Me.FieldLabel4.Size = New System.Drawing.Size(68, 19)
        Me.FieldLabel4.TabIndex = 290
        Me.FieldLabel4.Text = "箍筋纵向"
        '
        'FieldLabel3
        '
        Me.FieldLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLabel3.AutoSize = True
        Me.FieldLabel3.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel3.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel3.Location = New System.Drawing.Point(200, 4)
        Me.FieldLabel3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel3.Name = "FieldLabel3"
        Me.FieldLabel3.Size = New System.Drawing.Size(68, 19)
        Me.FieldLabel3.TabIndex = 290
        Me.FieldLabel3.Text = "箍筋横向"
        '
        'FieldLabel2
        '
        Me.FieldLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLabel2.AutoSize = True
        Me.FieldLabel2.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel2.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel2.Location = New System.Drawing.Point(6, 31)
        Me.FieldLabel2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel2.Name = "FieldLabel2"
        Me.FieldLabel2.Size = New System.Drawing.Size(68, 19)
        Me.FieldLabel2.TabIndex = 290
        Me.FieldLabel2.Text = "保护层"
        '
        'FieldLabel1
        '
        Me.FieldLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldLabel1.AutoSize = True
        Me.FieldLabel1.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel1.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel1.Location = New System.Drawing.Point(6, 4)
        Me.FieldLabel1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel1.Name = "FieldLabel1"
        Me.FieldLabel1.Size = New System.Drawing.Size(68, 19)
        Me.FieldLabel1.TabIndex = 291
        Me.FieldLabel1.Text = "钢筋种类"
        '
        'ComboBoxYWd
        '
        Me.ComboBoxYWd.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxYWd.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxYWd.FormattingEnabled = True
        Me.ComboBoxYWd.Location = New System.Drawing.Point(471, 3)
        Me.ComboBoxYWd.Name = "ComboBoxYWd"
        Me.ComboBoxYWd.Size = New System.Drawing.Size(110, 20)
        Me.ComboBoxYWd.TabIndex = 130
        '
        'TextBoxYD
        '
        Me.TextBoxYD.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxYD.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxYD.Location = New System.Drawing.Point(80, 3)
        Me.TextBoxYD.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxYD.Name = "TextBoxYD"
        Me.TextBoxYD.Size = New System.Drawing.Size(114, 21)
        Me.TextBoxYD.TabIndex = 119
        Me.TextBoxYD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxSX
        '
        Me.TextBoxSX.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSX.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxSX.Location = New System.Drawing.Point(80, 30)
        Me.TextBoxSX.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSX.Name = "TextBoxSX"
        Me.TextBoxSX.Size = New System.Drawing.Size(114, 21)
        Me.TextBoxSX.TabIndex = 123
        Me.TextBoxSX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxHL
        '
        Me.TextBoxHL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxHL.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxHL.Location = New System.Drawing.Point(468, 30)
        Me.TextBoxHL.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxHL.Name = "TextBoxHL"
        Me.TextBoxHL.Size = New System.Drawing.Size(116, 21)
        Me.TextBoxHL.TabIndex = 129
        Me.TextBoxHL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxYW
        '
        Me.TextBoxYW.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxYW.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxYW.Location = New System.Drawing.Point(274, 3)
        Me.TextBoxYW.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxYW.Name = "TextBoxYW"
        Me.TextBoxYW.Size = New System.Drawing.Size(114, 21)
        Me.TextBoxYW.TabIndex = 121
        Me.TextBoxYW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxSZ
        '
        Me.TextBoxSZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSZ.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxSZ.Location = New System.Drawing.Point(274, 30)
        Me.TextBoxSZ.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSZ.Name = "TextBoxSZ"
        Me.TextBoxSZ.Size = New System.Drawing.Size(114, 21)
        Me.TextBoxSZ.TabIndex = 125
        Me.TextBoxSZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RebarGrid
        '
        Me.RebarGrid.AllowUserToAddRows = False
        Me.RebarGrid.AllowUserToDeleteRows = False
        Me.RebarGrid.AllowUserToResizeColumns = False
        Me.RebarGrid.AllowUserToResizeRows = False
        Me.RebarGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RebarGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.RebarGrid.ColumnHeadersHeight = 35
        Me.RebarGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GradeColumn, Me.DiameterColumn, Me.CountColumn, Me.SpacingColumn, Me.LengthColumn, Me.CoverColumn})
        Me.RebarGrid.Location = New System.Drawing.Point(104, 3)
        Me.RebarGrid.Name = "RebarGrid"
        Me.RebarGrid.RowHeadersVisible = False
        Me.RebarGrid.RowTemplate.Height = 23
        Me.RebarGrid.Size = New System.Drawing.Size(381, 326)
        Me.RebarGrid.TabIndex = 1
        '
        'GradeColumn
        '
        Me.GradeColumn.HeaderText = "钢筋编号"
        Me.GradeColumn.Name = "GradeColumn"
        Me.GradeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GradeColumn.Width = 120
        '
        'DiameterColumn
        '
        Me.DiameterColumn.HeaderText = "n (根)"
        Me.DiameterColumn.Name = "DiameterColumn"
        Me.DiameterColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DiameterColumn.Width = 40
        '
        'CountColumn
        '
        Me.CountColumn.HeaderText = "D (米)"
        Me.CountColumn.Name = "CountColumn"
        Me.CountColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CountColumn.Width = 40
        '
        'SpacingColumn
        '
        Me.SpacingColumn.HeaderText = "布置间距"
        Me.SpacingColumn.Name = "SpacingColumn"
        Me.SpacingColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SpacingColumn.Width = 60
        '
        'LengthColumn
        '
        Me.LengthColumn.HeaderText = "抗震等级"
        Me.LengthColumn.Name = "LengthColumn"
        Me.LengthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LengthColumn.Width = 40
        '
        'CoverColumn
        '
        Me.CoverColumn.HeaderText = "保护层厚度"
        Me.CoverColumn.Name = "CoverColumn"
        Me.CoverColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CoverColumn.Width = 60
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Name = "GridContextMenu"
        Me.GridContextMenu.Size = New System.Drawing.Size(61, 4)
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Controls.Add(Me.ButtonLayout, 0, 0)
        Me.MainLayout.Controls.Add(Me.GridLayout, 0, 2)
        Me.MainLayout.Controls.Add(Me.GroupBox2, 0, 1)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = "MainLayout"
        Me.MainLayout.RowCount = 3
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Size = New System.Drawing.Size(596, 472)
        Me.MainLayout.TabIndex = 262
        '
        'ButtonLayout
        '
        Me.ButtonLayout.ColumnCount = 3
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ButtonLayout.Controls.Add(Me.ButtonAuto, 0, 0)
        Me.ButtonLayout.Controls.Add(Me.ButtonSave, 0, 0)
        Me.ButtonLayout.Controls.Add(Me.ButtonQuit, 2, 0)
        Me.ButtonLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLayout.Location = New System.Drawing.Point(3, 3)
        Me.ButtonLayout.Name = "ButtonLayout"
        Me.ButtonLayout.RowCount = 1
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayout.Size = New System.Drawing.Size(590, 34)
        Me.ButtonLayout.TabIndex = 0
        '
        'GridLayout
        '
        Me.GridLayout.ColumnCount = 1
        Me.GridLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GridLayout.Controls.Add(Me.RebarGrid, 0, 0)
        Me.GridLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridLayout.Location = New System.Drawing.Point(3, 123)
        Me.GridLayout.Name = "GridLayout"
        Me.GridLayout.RowCount = 2
        Me.GridLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 332.0!))
        Me.GridLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GridLayout.Size = New System.Drawing.Size(590, 346)
        Me.GridLayout.TabIndex = 1
        '
        'ButtonAuto
        '
        Me.ButtonAuto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonAuto.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonAuto.ForeColor = System.Drawing.Color.Blue
        Me.ButtonAuto.Location = New System.Drawing.Point(250, 3)
        Me.ButtonAuto.Name = "ButtonAuto"
        Me.ButtonAuto.Size = New System.Drawing.Size(89, 28)
        Me.ButtonAuto.TabIndex = 262
        Me.ButtonAuto.Text = "自动求参"
        Me.ButtonAuto.UseVisualStyleBackColor = True
        '
        '承台钢筋
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 472)
        Me.Controls.Add(Me.MainLayout)
        Me.Name = "承台钢筋"
        Me.Text = "承台钢筋"
        Me.GroupBox2.ResumeLayout(False)
        Me.InputLayout.ResumeLayout(False)
        Me.InputLayout.PerformLayout()
        CType(Me.RebarGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        Me.ButtonLayout.ResumeLayout(False)
        Me.GridLayout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonQuit As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxYWd As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxHL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSZ As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSX As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYW As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYD As System.Windows.Forms.TextBox
    Friend WithEvents RebarGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GradeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiameterColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SpacingColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LengthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CoverColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GridLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FieldLabel6 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel5 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel4 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel3 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel2 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel1 As System.Windows.Forms.Label
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
End Class
