<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("系统变量设置")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("图框设置")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("系统默认值设置")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("钢筋编号设置")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("钢筋表设置")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("预应力设置")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("结构设计参数")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("有效宽度")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("车辆")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("普通钢筋")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("混凝土材料")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("预应力材料")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("竖向预应力材料")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("支座数据材料")
        Me.TableLayoutPanel0 = New System.Windows.Forms.TableLayoutPanel
        Me.SplitContainerA = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutRow2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TableLayoutRow1 = New System.Windows.Forms.TableLayoutPanel
        Me.RadioButtonR = New System.Windows.Forms.RadioButton
        Me.RadioButtonH = New System.Windows.Forms.RadioButton
        Me.ComboBoxTypeR = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TreeViewA = New System.Windows.Forms.TreeView
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TreeViewB = New System.Windows.Forms.TreeView
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TreeViewC = New System.Windows.Forms.TreeView
        Me.TableLayoutPanel0.SuspendLayout()
        CType(Me.SplitContainerA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerA.Panel1.SuspendLayout()
        Me.SplitContainerA.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutRow2.SuspendLayout()
        Me.TableLayoutRow1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel0
        '
        Me.TableLayoutPanel0.BackColor = System.Drawing.Color.PowderBlue
        Me.TableLayoutPanel0.ColumnCount = 1
        Me.TableLayoutPanel0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel0.Controls.Add(Me.SplitContainerA, 0, 2)
        Me.TableLayoutPanel0.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel0.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel0.Name = "TableLayoutPanel0"
        Me.TableLayoutPanel0.RowCount = 3
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel0.Size = New System.Drawing.Size(391, 493)
        Me.TableLayoutPanel0.TabIndex = 9
        '
        'SplitContainerA
        '
        Me.SplitContainerA.BackColor = System.Drawing.Color.PowderBlue
        Me.SplitContainerA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerA.Location = New System.Drawing.Point(3, 97)
        Me.SplitContainerA.Name = "SplitContainerA"
        Me.SplitContainerA.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerA.Panel1
        '
        Me.SplitContainerA.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainerA.Panel2
        '
        Me.SplitContainerA.Panel2.BackColor = System.Drawing.Color.PowderBlue
        Me.SplitContainerA.Size = New System.Drawing.Size(385, 393)
        Me.SplitContainerA.SplitterDistance = 231
        Me.SplitContainerA.TabIndex = 6
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.PowderBlue
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutRow2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutRow1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(385, 76)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TableLayoutRow2
        '
        Me.TableLayoutRow2.BackColor = System.Drawing.Color.PowderBlue
        Me.TableLayoutRow2.ColumnCount = 3
        Me.TableLayoutRow2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutRow2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRow2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.TableLayoutRow2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutRow2.Controls.Add(Me.ComboBox1, 1, 0)
        Me.TableLayoutRow2.Controls.Add(Me.Button1, 2, 0)
        Me.TableLayoutRow2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRow2.Location = New System.Drawing.Point(3, 41)
        Me.TableLayoutRow2.Name = "TableLayoutRow2"
        Me.TableLayoutRow2.RowCount = 1
        Me.TableLayoutRow2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRow2.Size = New System.Drawing.Size(379, 32)
        Me.TableLayoutRow2.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(11, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "工程名称"
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox1.BackColor = System.Drawing.Color.White
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(73, 6)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(211, 20)
        Me.ComboBox1.TabIndex = 2
        '
        'TableLayoutRow1
        '
        Me.TableLayoutRow1.BackColor = System.Drawing.Color.PowderBlue
        Me.TableLayoutRow1.ColumnCount = 2
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRow1.Controls.Add(Me.RadioButtonR, 1, 0)
        Me.TableLayoutRow1.Controls.Add(Me.RadioButtonH, 0, 0)
        Me.TableLayoutRow1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRow1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutRow1.Name = "TableLayoutRow1"
        Me.TableLayoutRow1.RowCount = 1
        Me.TableLayoutRow1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRow1.Size = New System.Drawing.Size(379, 32)
        Me.TableLayoutRow1.TabIndex = 8
        '
        'RadioButtonR
        '
        Me.RadioButtonR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonR.AutoSize = True
        Me.RadioButtonR.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonR.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButtonR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RadioButtonR.Location = New System.Drawing.Point(247, 3)
        Me.RadioButtonR.Name = "RadioButtonR"
        Me.RadioButtonR.Size = New System.Drawing.Size(74, 26)
        Me.RadioButtonR.TabIndex = 1
        Me.RadioButtonR.TabStop = True
        Me.RadioButtonR.Text = "铁路规范"
        Me.RadioButtonR.UseVisualStyleBackColor = False
        '
        'RadioButtonH
        '
        Me.RadioButtonH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonH.AutoSize = True
        Me.RadioButtonH.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonH.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioButtonH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RadioButtonH.Location = New System.Drawing.Point(57, 3)
        Me.RadioButtonH.Name = "RadioButtonH"
        Me.RadioButtonH.Size = New System.Drawing.Size(74, 26)
        Me.RadioButtonH.TabIndex = 0
        Me.RadioButtonH.TabStop = True
        Me.RadioButtonH.Text = "高速规范"
        Me.RadioButtonH.UseVisualStyleBackColor = False
        '
        'ComboBoxTypeR
        '
        Me.ComboBoxTypeR.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTypeR.BackColor = System.Drawing.Color.Honeydew
        Me.ComboBoxTypeR.FormattingEnabled = True
        Me.ComboBoxTypeR.Location = New System.Drawing.Point(528, 3)
        Me.ComboBoxTypeR.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxTypeR.Name = "ComboBoxTypeR"
        Me.ComboBoxTypeR.Size = New System.Drawing.Size(177, 20)
        Me.ComboBoxTypeR.TabIndex = 187
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(290, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "发送意见"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(385, 231)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TreeViewA)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(377, 205)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "系统设置"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TreeViewA
        '
        Me.TreeViewA.BackColor = System.Drawing.Color.PowderBlue
        Me.TreeViewA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewA.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeViewA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TreeViewA.LineColor = System.Drawing.Color.Red
        Me.TreeViewA.Location = New System.Drawing.Point(3, 3)
        Me.TreeViewA.Name = "TreeViewA"
        TreeNode1.ForeColor = System.Drawing.Color.Blue
        TreeNode1.Name = "系统变量设置"
        TreeNode1.Text = "系统变量设置"
        TreeNode2.Name = "图框设置"
        TreeNode2.Text = "图框设置"
        TreeNode3.Name = "系统默认值设置"
        TreeNode3.Text = "系统默认值设置"
        TreeNode4.Name = "钢筋编号设置"
        TreeNode4.Text = "钢筋编号设置"
        TreeNode5.Name = "钢筋表设置"
        TreeNode5.Text = "钢筋表设置"
        TreeNode6.Name = "预应力设置"
        TreeNode6.Text = "预应力设置"
        Me.TreeViewA.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6})
        Me.TreeViewA.Size = New System.Drawing.Size(371, 199)
        Me.TreeViewA.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TreeViewB)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(377, 205)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "设计基本数据设置"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TreeViewB
        '
        Me.TreeViewB.BackColor = System.Drawing.Color.PowderBlue
        Me.TreeViewB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewB.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeViewB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TreeViewB.LineColor = System.Drawing.Color.Red
        Me.TreeViewB.Location = New System.Drawing.Point(3, 3)
        Me.TreeViewB.Name = "TreeViewB"
        TreeNode7.ForeColor = System.Drawing.Color.Blue
        TreeNode7.Name = "结构设计参数"
        TreeNode7.Text = "结构设计参数"
        TreeNode8.Name = "有效宽度"
        TreeNode8.Text = "有效宽度"
        TreeNode9.Name = "车辆"
        TreeNode9.Text = "车辆"
        Me.TreeViewB.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8, TreeNode9})
        Me.TreeViewB.Size = New System.Drawing.Size(371, 199)
        Me.TreeViewB.TabIndex = 3
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TreeViewC)
        Me.TabPage3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(377, 205)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "材料库"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TreeViewC
        '
        Me.TreeViewC.BackColor = System.Drawing.Color.PowderBlue
        Me.TreeViewC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewC.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeViewC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TreeViewC.LineColor = System.Drawing.Color.Red
        Me.TreeViewC.Location = New System.Drawing.Point(3, 3)
        Me.TreeViewC.Name = "TreeViewC"
        TreeNode10.ForeColor = System.Drawing.Color.Blue
        TreeNode10.Name = "普通钢筋"
        TreeNode10.Text = "普通钢筋"
        TreeNode11.Name = "混凝土材料"
        TreeNode11.Text = "混凝土材料"
        TreeNode12.Name = "预应力材料"
        TreeNode12.Text = "预应力材料"
        TreeNode13.Name = "竖向预应力材料"
        TreeNode13.Text = "竖向预应力材料"
        TreeNode14.Name = "支座数据材料"
        TreeNode14.Text = "支座数据材料"
        Me.TreeViewC.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode10, TreeNode11, TreeNode12, TreeNode13, TreeNode14})
        Me.TreeViewC.Size = New System.Drawing.Size(371, 199)
        Me.TreeViewC.TabIndex = 3
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(391, 493)
        Me.Controls.Add(Me.TableLayoutPanel0)
        Me.Name = "MainForm"
        Me.Text = "桥梁通用设计数据"
        Me.TableLayoutPanel0.ResumeLayout(False)
        Me.SplitContainerA.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerA.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutRow2.ResumeLayout(False)
        Me.TableLayoutRow2.PerformLayout()
        Me.TableLayoutRow1.ResumeLayout(False)
        Me.TableLayoutRow1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxTypeR As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SplitContainerA As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutRow2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutRow1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonR As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonH As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TreeViewA As System.Windows.Forms.TreeView
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TreeViewB As System.Windows.Forms.TreeView
    Friend WithEvents TreeViewC As System.Windows.Forms.TreeView
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
