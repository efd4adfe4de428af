<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(AppResources.FeatureGate.Language(33206))
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(AppResources.FeatureGate.Language(33218))
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(AppResources.FeatureGate.Language(33230))
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(AppResources.FeatureGate.Language(33242))
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(AppResources.FeatureGate.Language(33254))
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(AppResources.FeatureGate.Language(33266))
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.MainSplit = New System.Windows.Forms.SplitContainer()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.TreeOneTabPage = New System.Windows.Forms.TabPage()
        Me.TreeOneView = New System.Windows.Forms.TreeView()
        Me.TreeThreeTabPage = New System.Windows.Forms.TabPage()
        Me.TreeThreeView = New System.Windows.Forms.TreeView()
        Me.TreeFourTabPage = New System.Windows.Forms.TabPage()
        Me.TreeFourView = New System.Windows.Forms.TreeView()
        Me.TreeFiveTabPage = New System.Windows.Forms.TabPage()
        Me.TreeFiveView = New System.Windows.Forms.TreeView()
        Me.TopLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.FilterLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.FileIdLabel = New System.Windows.Forms.Label()
        Me.FileIdComboBox = New System.Windows.Forms.ComboBox()
        Me.DirLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.DirLabel = New System.Windows.Forms.Label()
        Me.DirComboBox = New System.Windows.Forms.ComboBox()
        Me.TypeLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.RailWayRadio = New System.Windows.Forms.RadioButton()
        Me.HighwayRadio = New System.Windows.Forms.RadioButton()
        Me.PierTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.PierTypeLabel = New System.Windows.Forms.Label()
        Me.CommandPanel = New System.Windows.Forms.Panel()
        Me.MainLayout.SuspendLayout()
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.TreeOneTabPage.SuspendLayout()
        Me.TreeThreeTabPage.SuspendLayout()
        Me.TreeFourTabPage.SuspendLayout()
        Me.TreeFiveTabPage.SuspendLayout()
        Me.TopLayout.SuspendLayout()
        Me.FilterLayout.SuspendLayout()
        Me.DirLayout.SuspendLayout()
        Me.TypeLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.BackColor = System.Drawing.Color.PowderBlue
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Controls.Add(Me.MainSplit, 0, 2)
        Me.MainLayout.Controls.Add(Me.TopLayout, 0, 0)
        Me.MainLayout.Controls.Add(Me.CommandPanel, 0, 1)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = AppResources.FeatureGate.Language(33278)
        Me.MainLayout.RowCount = 3
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Size = New System.Drawing.Size(385, 486)
        Me.MainLayout.TabIndex = 9
        '
        'MainSplit
        '
        Me.MainSplit.BackColor = System.Drawing.Color.PowderBlue
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.Location = New System.Drawing.Point(3, 143)
        Me.MainSplit.Name = AppResources.FeatureGate.Language(33316)
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.MainTabControl)
        Me.MainSplit.Size = New System.Drawing.Size(379, 340)
        Me.MainSplit.SplitterDistance = 199
        Me.MainSplit.TabIndex = 6
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.TreeOneTabPage)
        Me.MainTabControl.Controls.Add(Me.TreeThreeTabPage)
        Me.MainTabControl.Controls.Add(Me.TreeFourTabPage)
        Me.MainTabControl.Controls.Add(Me.TreeFiveTabPage)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(0, 0)
        Me.MainTabControl.Name = AppResources.FeatureGate.Language(33350)
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(379, 199)
        Me.MainTabControl.TabIndex = 0
        '
        'TreeOneTabPage
        '
        Me.TreeOneTabPage.BackColor = System.Drawing.Color.Silver
        Me.TreeOneTabPage.Controls.Add(Me.TreeOneView)
        Me.TreeOneTabPage.Location = New System.Drawing.Point(4, 22)
        Me.TreeOneTabPage.Name = AppResources.FeatureGate.Language(33376)
        Me.TreeOneTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.TreeOneTabPage.Size = New System.Drawing.Size(371, 173)
        Me.TreeOneTabPage.TabIndex = 0
        Me.TreeOneTabPage.Text = AppResources.FeatureGate.Language(33396)
        '
        'TreeOneView
        '
        Me.TreeOneView.BackColor = System.Drawing.Color.PowderBlue
        Me.TreeOneView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeOneView.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(33410), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeOneView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TreeOneView.Location = New System.Drawing.Point(3, 3)
        Me.TreeOneView.Name = AppResources.FeatureGate.Language(33422)
        TreeNode1.Name = AppResources.FeatureGate.Language(33444)
        TreeNode1.Text = AppResources.FeatureGate.Language(33456)
        TreeNode2.Name = AppResources.FeatureGate.Language(33468)
        TreeNode2.Text = AppResources.FeatureGate.Language(33480)
        Me.TreeOneView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Me.TreeOneView.Size = New System.Drawing.Size(365, 167)
        Me.TreeOneView.TabIndex = 20
        '
        'TreeThreeTabPage
        '
        Me.TreeThreeTabPage.Controls.Add(Me.TreeThreeView)
        Me.TreeThreeTabPage.Location = New System.Drawing.Point(4, 22)
        Me.TreeThreeTabPage.Name = AppResources.FeatureGate.Language(33492)
        Me.TreeThreeTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.TreeThreeTabPage.Size = New System.Drawing.Size(371, 173)
        Me.TreeThreeTabPage.TabIndex = 3
        Me.TreeThreeTabPage.Text = AppResources.FeatureGate.Language(33512)
        Me.TreeThreeTabPage.UseVisualStyleBackColor = True
        '
        'TreeThreeView
        '
        Me.TreeThreeView.BackColor = System.Drawing.Color.PowderBlue
        Me.TreeThreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeThreeView.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(33522), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeThreeView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TreeThreeView.Location = New System.Drawing.Point(3, 3)
        Me.TreeThreeView.Name = AppResources.FeatureGate.Language(33534)
        TreeNode3.Name = AppResources.FeatureGate.Language(33556)
        TreeNode3.Text = AppResources.FeatureGate.Language(33568)
        Me.TreeThreeView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode3})
        Me.TreeThreeView.Size = New System.Drawing.Size(365, 167)
        Me.TreeThreeView.TabIndex = 22
        '
        'TreeFourTabPage
        '
        Me.TreeFourTabPage.Controls.Add(Me.TreeFourView)
        Me.TreeFourTabPage.Location = New System.Drawing.Point(4, 22)
        Me.TreeFourTabPage.Name = AppResources.FeatureGate.Language(33580)
        Me.TreeFourTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.TreeFourTabPage.Size = New System.Drawing.Size(371, 173)
        Me.TreeFourTabPage.TabIndex = 4
        Me.TreeFourTabPage.Text = AppResources.FeatureGate.Language(33600)
        Me.TreeFourTabPage.UseVisualStyleBackColor = True
        '
        'TreeFourView
        '
        Me.TreeFourView.BackColor = System.Drawing.Color.PowderBlue
        Me.TreeFourView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeFourView.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(33608), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeFourView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TreeFourView.Location = New System.Drawing.Point(3, 3)
        Me.TreeFourView.Name = AppResources.FeatureGate.Language(33620)
        TreeNode4.Name = AppResources.FeatureGate.Language(33642)
        TreeNode4.Text = AppResources.FeatureGate.Language(33654)
        TreeNode5.Name = AppResources.FeatureGate.Language(33666)
        TreeNode5.Text = AppResources.FeatureGate.Language(33678)
        Me.TreeFourView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode5})
        Me.TreeFourView.Size = New System.Drawing.Size(365, 167)
        Me.TreeFourView.TabIndex = 23
        '
        'TreeFiveTabPage
        '
        Me.TreeFiveTabPage.Controls.Add(Me.TreeFiveView)
        Me.TreeFiveTabPage.Location = New System.Drawing.Point(4, 22)
        Me.TreeFiveTabPage.Name = AppResources.FeatureGate.Language(33690)
        Me.TreeFiveTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.TreeFiveTabPage.Size = New System.Drawing.Size(371, 173)
        Me.TreeFiveTabPage.TabIndex = 5
        Me.TreeFiveTabPage.Text = AppResources.FeatureGate.Language(33710)
        Me.TreeFiveTabPage.UseVisualStyleBackColor = True
        '
        'TreeFiveView
        '
        Me.TreeFiveView.BackColor = System.Drawing.Color.PowderBlue
        Me.TreeFiveView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeFiveView.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(33718), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeFiveView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TreeFiveView.Location = New System.Drawing.Point(3, 3)
        Me.TreeFiveView.Name = AppResources.FeatureGate.Language(33730)
        TreeNode6.Name = AppResources.FeatureGate.Language(33752)
        TreeNode6.Text = AppResources.FeatureGate.Language(33764)
        Me.TreeFiveView.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode6})
        Me.TreeFiveView.Size = New System.Drawing.Size(365, 167)
        Me.TreeFiveView.TabIndex = 24
        '
        'TopLayout
        '
        Me.TopLayout.BackColor = System.Drawing.Color.PowderBlue
        Me.TopLayout.ColumnCount = 1
        Me.TopLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TopLayout.Controls.Add(Me.FilterLayout, 0, 2)
        Me.TopLayout.Controls.Add(Me.DirLayout, 0, 1)
        Me.TopLayout.Controls.Add(Me.TypeLayout, 0, 0)
        Me.TopLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopLayout.Location = New System.Drawing.Point(3, 3)
        Me.TopLayout.Name = AppResources.FeatureGate.Language(33776)
        Me.TopLayout.RowCount = 3
        Me.TopLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TopLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TopLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TopLayout.Size = New System.Drawing.Size(379, 94)
        Me.TopLayout.TabIndex = 0
        '
        'FilterLayout
        '
        Me.FilterLayout.BackColor = System.Drawing.Color.Transparent
        Me.FilterLayout.ColumnCount = 2
        Me.FilterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.FilterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FilterLayout.Controls.Add(Me.FileIdLabel, 0, 0)
        Me.FilterLayout.Controls.Add(Me.FileIdComboBox, 1, 0)
        Me.FilterLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterLayout.Location = New System.Drawing.Point(3, 65)
        Me.FilterLayout.Name = AppResources.FeatureGate.Language(33814)
        Me.FilterLayout.RowCount = 1
        Me.FilterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FilterLayout.Size = New System.Drawing.Size(373, 26)
        Me.FilterLayout.TabIndex = 9
        '
        'FileIdLabel
        '
        Me.FileIdLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FileIdLabel.AutoSize = True
        Me.FileIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileIdLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(33852), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FileIdLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FileIdLabel.Location = New System.Drawing.Point(11, 4)
        Me.FileIdLabel.Name = AppResources.FeatureGate.Language(33864)
        Me.FileIdLabel.Size = New System.Drawing.Size(56, 17)
        Me.FileIdLabel.TabIndex = 1
        Me.FileIdLabel.Text = AppResources.FeatureGate.Language(33880)
        '
        'FileIdComboBox
        '
        Me.FileIdComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileIdComboBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.FileIdComboBox.FormattingEnabled = True
        Me.FileIdComboBox.Location = New System.Drawing.Point(73, 3)
        Me.FileIdComboBox.Name = AppResources.FeatureGate.Language(33892)
        Me.FileIdComboBox.Size = New System.Drawing.Size(297, 20)
        Me.FileIdComboBox.TabIndex = 3
        '
        'DirLayout
        '
        Me.DirLayout.BackColor = System.Drawing.Color.Transparent
        Me.DirLayout.ColumnCount = 2
        Me.DirLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.DirLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DirLayout.Controls.Add(Me.DirLabel, 0, 0)
        Me.DirLayout.Controls.Add(Me.DirComboBox, 1, 0)
        Me.DirLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirLayout.Location = New System.Drawing.Point(3, 34)
        Me.DirLayout.Name = AppResources.FeatureGate.Language(33914)
        Me.DirLayout.RowCount = 1
        Me.DirLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DirLayout.Size = New System.Drawing.Size(373, 25)
        Me.DirLayout.TabIndex = 10
        '
        'DirLabel
        '
        Me.DirLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DirLabel.AutoSize = True
        Me.DirLabel.BackColor = System.Drawing.Color.Transparent
        Me.DirLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(33948), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DirLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DirLabel.Location = New System.Drawing.Point(11, 4)
        Me.DirLabel.Name = AppResources.FeatureGate.Language(33960)
        Me.DirLabel.Size = New System.Drawing.Size(56, 17)
        Me.DirLabel.TabIndex = 0
        Me.DirLabel.Text = AppResources.FeatureGate.Language(33976)
        '
        'DirComboBox
        '
        Me.DirComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DirComboBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DirComboBox.FormattingEnabled = True
        Me.DirComboBox.Location = New System.Drawing.Point(73, 3)
        Me.DirComboBox.Name = AppResources.FeatureGate.Language(33988)
        Me.DirComboBox.Size = New System.Drawing.Size(297, 20)
        Me.DirComboBox.TabIndex = 2
        '
        'TypeLayout
        '
        Me.TypeLayout.BackColor = System.Drawing.Color.Transparent
        Me.TypeLayout.ColumnCount = 4
        Me.TypeLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.27346!))
        Me.TypeLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.88204!))
        Me.TypeLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.64343!))
        Me.TypeLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.93298!))
        Me.TypeLayout.Controls.Add(Me.RailWayRadio, 1, 0)
        Me.TypeLayout.Controls.Add(Me.HighwayRadio, 0, 0)
        Me.TypeLayout.Controls.Add(Me.PierTypeComboBox, 3, 0)
        Me.TypeLayout.Controls.Add(Me.PierTypeLabel, 2, 0)
        Me.TypeLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TypeLayout.Location = New System.Drawing.Point(3, 3)
        Me.TypeLayout.Name = AppResources.FeatureGate.Language(34010)
        Me.TypeLayout.RowCount = 1
        Me.TypeLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TypeLayout.Size = New System.Drawing.Size(373, 25)
        Me.TypeLayout.TabIndex = 8
        '
        'RailWayRadio
        '
        Me.RailWayRadio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.RailWayRadio.AutoSize = True
        Me.RailWayRadio.BackColor = System.Drawing.Color.Transparent
        Me.RailWayRadio.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(34044), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RailWayRadio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RailWayRadio.Location = New System.Drawing.Point(113, 3)
        Me.RailWayRadio.Name = AppResources.FeatureGate.Language(34056)
        Me.RailWayRadio.Size = New System.Drawing.Size(74, 19)
        Me.RailWayRadio.TabIndex = 1
        Me.RailWayRadio.TabStop = True
        Me.RailWayRadio.Text = AppResources.FeatureGate.Language(34084)
        Me.RailWayRadio.UseVisualStyleBackColor = False
        '
        'HighwayRadio
        '
        Me.HighwayRadio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.HighwayRadio.AutoSize = True
        Me.HighwayRadio.BackColor = System.Drawing.Color.Transparent
        Me.HighwayRadio.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(34096), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.HighwayRadio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HighwayRadio.Location = New System.Drawing.Point(12, 3)
        Me.HighwayRadio.Name = AppResources.FeatureGate.Language(34108)
        Me.HighwayRadio.Size = New System.Drawing.Size(74, 19)
        Me.HighwayRadio.TabIndex = 0
        Me.HighwayRadio.TabStop = True
        Me.HighwayRadio.Text = AppResources.FeatureGate.Language(34136)
        Me.HighwayRadio.UseVisualStyleBackColor = False
        '
        'PierTypeComboBox
        '
        Me.PierTypeComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PierTypeComboBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PierTypeComboBox.FormattingEnabled = True
        Me.PierTypeComboBox.Items.AddRange(New Object() {"桥台", "桥墩"})
        Me.PierTypeComboBox.Location = New System.Drawing.Point(282, 3)
        Me.PierTypeComboBox.Name = AppResources.FeatureGate.Language(34148)
        Me.PierTypeComboBox.Size = New System.Drawing.Size(88, 20)
        Me.PierTypeComboBox.TabIndex = 3
        '
        'PierTypeLabel
        '
        Me.PierTypeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PierTypeLabel.AutoSize = True
        Me.PierTypeLabel.BackColor = System.Drawing.Color.Transparent
        Me.PierTypeLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(34184), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PierTypeLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PierTypeLabel.Location = New System.Drawing.Point(205, 4)
        Me.PierTypeLabel.Name = AppResources.FeatureGate.Language(34196)
        Me.PierTypeLabel.Size = New System.Drawing.Size(71, 17)
        Me.PierTypeLabel.TabIndex = 4
        Me.PierTypeLabel.Text = AppResources.FeatureGate.Language(34212)
        Me.PierTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CommandPanel
        '
        Me.CommandPanel.BackColor = System.Drawing.Color.PowderBlue
        Me.CommandPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CommandPanel.Location = New System.Drawing.Point(3, 103)
        Me.CommandPanel.Name = AppResources.FeatureGate.Language(34224)
        Me.CommandPanel.Size = New System.Drawing.Size(379, 34)
        Me.CommandPanel.TabIndex = 7
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 486)
        Me.Controls.Add(Me.MainLayout)
        Me.Name = AppResources.FeatureGate.Language(34252)
        Me.Text = AppResources.FeatureGate.Language(34272)
        Me.MainLayout.ResumeLayout(False)
        Me.MainSplit.Panel1.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        Me.TreeOneTabPage.ResumeLayout(False)
        Me.TreeThreeTabPage.ResumeLayout(False)
        Me.TreeFourTabPage.ResumeLayout(False)
        Me.TreeFiveTabPage.ResumeLayout(False)
        Me.TopLayout.ResumeLayout(False)
        Me.FilterLayout.ResumeLayout(False)
        Me.FilterLayout.PerformLayout()
        Me.DirLayout.ResumeLayout(False)
        Me.DirLayout.PerformLayout()
        Me.TypeLayout.ResumeLayout(False)
        Me.TypeLayout.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents TopLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FilterLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FileIdLabel As System.Windows.Forms.Label
    Friend WithEvents FileIdComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DirLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DirLabel As System.Windows.Forms.Label
    Friend WithEvents DirComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TypeLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RailWayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents HighwayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CommandPanel As System.Windows.Forms.Panel
    Friend WithEvents PierTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PierTypeLabel As System.Windows.Forms.Label
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TreeOneTabPage As System.Windows.Forms.TabPage
    Friend WithEvents TreeOneView As System.Windows.Forms.TreeView
    Friend WithEvents TreeThreeTabPage As System.Windows.Forms.TabPage
    Friend WithEvents TreeThreeView As System.Windows.Forms.TreeView
    Friend WithEvents TreeFourTabPage As System.Windows.Forms.TabPage
    Friend WithEvents TreeFourView As System.Windows.Forms.TreeView
    Friend WithEvents TreeFiveTabPage As System.Windows.Forms.TabPage
    Friend WithEvents TreeFiveView As System.Windows.Forms.TreeView

End Class
