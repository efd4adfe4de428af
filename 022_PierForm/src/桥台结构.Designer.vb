<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 桥台结构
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DetailTabControl = New System.Windows.Forms.TabControl()
        Me.FrontTabPage = New System.Windows.Forms.TabPage()
        Me.FrontLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FrontMirrorCheckBox = New System.Windows.Forms.CheckBox()
        Me.FrontRightGroupBox = New System.Windows.Forms.GroupBox()
        Me.FrontRightGrid = New System.Windows.Forms.DataGridView()
        Me.FrontRightGridColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrontRightGridColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrontRightGridColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrontRightGridColumnFour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrontDwgButton = New System.Windows.Forms.Button()
        Me.FrontLeftGroupBox = New System.Windows.Forms.GroupBox()
        Me.FrontLeftGrid = New System.Windows.Forms.DataGridView()
        Me.LeftFrontColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftFrontXColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftFrontElevationColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftFrontColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateralTabPage = New System.Windows.Forms.TabPage()
        Me.LateralLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.LateralLowerRightGroupBox = New System.Windows.Forms.GroupBox()
        Me.LateralLowerRightGrid = New System.Windows.Forms.DataGridView()
        Me.RightWallColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RightWallColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RightWallColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RightWallColumnFour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateralLowerLeftGroupBox = New System.Windows.Forms.GroupBox()
        Me.LateralLowerLeftGrid = New System.Windows.Forms.DataGridView()
        Me.LeftWallColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftWallColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftWallColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftWallColumnFour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateralUpperRightGroupBox = New System.Windows.Forms.GroupBox()
        Me.LateralUpperRightGrid = New System.Windows.Forms.DataGridView()
        Me.RightSideWallColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RightSideWallColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RightSideWallColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RightSideWallColumnFour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateralUpperLeftGroupBox = New System.Windows.Forms.GroupBox()
        Me.LateralUpperLeftGrid = New System.Windows.Forms.DataGridView()
        Me.LeftSideWallColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftSideWallYColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftSideWallColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftSideWallColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateralDwgButton = New System.Windows.Forms.Button()
        Me.LateralMirrorCheckBox = New System.Windows.Forms.CheckBox()
        Me.SectionTabPage = New System.Windows.Forms.TabPage()
        Me.SectionGroupBox = New System.Windows.Forms.GroupBox()
        Me.SectionGrid = New System.Windows.Forms.DataGridView()
        Me.SectionColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionColumnFour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionComboBox = New System.Windows.Forms.ComboBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.TemplateButton = New System.Windows.Forms.Button()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShapeTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.TopBarLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DetailTabControl.SuspendLayout()
        Me.FrontTabPage.SuspendLayout()
        Me.FrontLayoutPanel.SuspendLayout()
        Me.FrontRightGroupBox.SuspendLayout()
        CType(Me.FrontRightGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrontLeftGroupBox.SuspendLayout()
        CType(Me.FrontLeftGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LateralTabPage.SuspendLayout()
        Me.LateralLayoutPanel.SuspendLayout()
        Me.LateralLowerRightGroupBox.SuspendLayout()
        CType(Me.LateralLowerRightGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LateralLowerLeftGroupBox.SuspendLayout()
        CType(Me.LateralLowerLeftGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LateralUpperRightGroupBox.SuspendLayout()
        CType(Me.LateralUpperRightGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LateralUpperLeftGroupBox.SuspendLayout()
        CType(Me.LateralUpperLeftGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SectionTabPage.SuspendLayout()
        Me.SectionGroupBox.SuspendLayout()
        CType(Me.SectionGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopBarLayoutPanel.SuspendLayout()
        Me.MainLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailTabControl
        '
        Me.DetailTabControl.Controls.Add(Me.FrontTabPage)
        Me.DetailTabControl.Controls.Add(Me.LateralTabPage)
        Me.DetailTabControl.Controls.Add(Me.SectionTabPage)
        Me.DetailTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailTabControl.Location = New System.Drawing.Point(3, 45)
        Me.DetailTabControl.Name = "TabControl1"
        Me.DetailTabControl.SelectedIndex = 0
        Me.DetailTabControl.Size = New System.Drawing.Size(646, 474)
        Me.DetailTabControl.TabIndex = 273
        '
        'FrontTabPage
        '
        Me.FrontTabPage.BackColor = System.Drawing.Color.Bisque
        Me.FrontTabPage.Controls.Add(Me.FrontLayoutPanel)
        Me.FrontTabPage.Location = New System.Drawing.Point(4, 22)
        Me.FrontTabPage.Name = "TabPage1"
        Me.FrontTabPage.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.FrontTabPage.Size = New System.Drawing.Size(638, 448)
        Me.FrontTabPage.TabIndex = 0
        Me.FrontTabPage.Text = "桥台正面图"
        '
        'FrontLayoutPanel
        '
        Me.FrontLayoutPanel.ColumnCount = 2
        Me.FrontLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrontLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FrontLayoutPanel.Controls.Add(Me.FrontMirrorCheckBox, 0, 0)
        Me.FrontLayoutPanel.Controls.Add(Me.FrontRightGroupBox, 1, 1)
        Me.FrontLayoutPanel.Controls.Add(Me.FrontDwgButton, 1, 0)
        Me.FrontLayoutPanel.Controls.Add(Me.FrontLeftGroupBox, 0, 1)
        Me.FrontLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrontLayoutPanel.ForeColor = System.Drawing.Color.Black
        Me.FrontLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.FrontLayoutPanel.Name = "TableLayoutPanel4"
        Me.FrontLayoutPanel.RowCount = 2
        Me.FrontLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.FrontLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrontLayoutPanel.Size = New System.Drawing.Size(632, 442)
        Me.FrontLayoutPanel.TabIndex = 246
        '
        'FrontMirrorCheckBox
        '
        Me.FrontMirrorCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.FrontMirrorCheckBox.AutoSize = True
        Me.FrontMirrorCheckBox.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(18266), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FrontMirrorCheckBox.ForeColor = System.Drawing.Color.Blue
        Me.FrontMirrorCheckBox.Location = New System.Drawing.Point(116, 3)
        Me.FrontMirrorCheckBox.Name = "CheckBoxMF"
        Me.FrontMirrorCheckBox.Size = New System.Drawing.Size(84, 30)
        Me.FrontMirrorCheckBox.TabIndex = 183
        Me.FrontMirrorCheckBox.Text = "正面对称"
        Me.FrontMirrorCheckBox.UseVisualStyleBackColor = True
        '
        'FrontRightGroupBox
        '
        Me.FrontRightGroupBox.Controls.Add(Me.FrontRightGrid)
        Me.FrontRightGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrontRightGroupBox.Location = New System.Drawing.Point(319, 39)
        Me.FrontRightGroupBox.Name = "GroupBoxFR"
        Me.FrontRightGroupBox.Size = New System.Drawing.Size(310, 400)
        Me.FrontRightGroupBox.TabIndex = 182
        Me.FrontRightGroupBox.TabStop = False
        Me.FrontRightGroupBox.Text = "右侧"
        '
        'FrontRightGrid
        '
        Me.FrontRightGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.FrontRightGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(18372), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FrontRightGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FrontRightGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FrontRightGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FrontRightGridColumnOne, Me.FrontRightGridColumnTwo, Me.FrontRightGridColumnThree, Me.FrontRightGridColumnFour})
        Me.FrontRightGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrontRightGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.FrontRightGrid.Location = New System.Drawing.Point(3, 17)
        Me.FrontRightGrid.Name = "DataGridViewAR"
        Me.FrontRightGrid.RowHeadersVisible = False
        Me.FrontRightGrid.RowTemplate.Height = 23
        Me.FrontRightGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FrontRightGrid.Size = New System.Drawing.Size(304, 380)
        Me.FrontRightGrid.TabIndex = 9
        '
        'FrontRightGridColumnOne
        '
        Me.FrontRightGridColumnOne.HeaderText = "点号"
        Me.FrontRightGridColumnOne.Name = "DataGridViewTextBoxColumn1"
        Me.FrontRightGridColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FrontRightGridColumnOne.Width = 60
        '
        'FrontRightGridColumnTwo
        '
        Me.FrontRightGridColumnTwo.HeaderText = "X坐标"
        Me.FrontRightGridColumnTwo.Name = "DataGridViewTextBoxColumn2"
        Me.FrontRightGridColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FrontRightGridColumnTwo.Width = 80
        '
        'FrontRightGridColumnThree
        '
        Me.FrontRightGridColumnThree.HeaderText = "高度"
        Me.FrontRightGridColumnThree.Name = "DataGridViewTextBoxColumn3"
        Me.FrontRightGridColumnThree.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FrontRightGridColumnThree.Width = 80
        '
        'FrontRightGridColumnFour
        '
        Me.FrontRightGridColumnFour.HeaderText = "圆弧半径"
        Me.FrontRightGridColumnFour.Name = "DataGridViewTextBoxColumn4"
        Me.FrontRightGridColumnFour.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FrontRightGridColumnFour.Width = 60
        '
        'FrontDwgButton
        '
        Me.FrontDwgButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.FrontDwgButton.BackColor = System.Drawing.Color.Gold
        Me.FrontDwgButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(18682), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FrontDwgButton.ForeColor = System.Drawing.Color.Blue
        Me.FrontDwgButton.Location = New System.Drawing.Point(430, 3)
        Me.FrontDwgButton.Name = "ButtonDwg1"
        Me.FrontDwgButton.Size = New System.Drawing.Size(88, 30)
        Me.FrontDwgButton.TabIndex = 245
        Me.FrontDwgButton.Text = "绘制正面"
        Me.FrontDwgButton.UseVisualStyleBackColor = False
        '
        'FrontLeftGroupBox
        '
        Me.FrontLeftGroupBox.Controls.Add(Me.FrontLeftGrid)
        Me.FrontLeftGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrontLeftGroupBox.Location = New System.Drawing.Point(3, 39)
        Me.FrontLeftGroupBox.Name = "GroupBoxFL"
        Me.FrontLeftGroupBox.Size = New System.Drawing.Size(310, 400)
        Me.FrontLeftGroupBox.TabIndex = 181
        Me.FrontLeftGroupBox.TabStop = False
        Me.FrontLeftGroupBox.Text = "左侧"
        '
        'FrontLeftGrid
        '
        Me.FrontLeftGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.FrontLeftGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(18790), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FrontLeftGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FrontLeftGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FrontLeftGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LeftFrontColumnOne, Me.LeftFrontXColumn, Me.LeftFrontElevationColumn, Me.LeftFrontColumnTwo})
        Me.FrontLeftGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrontLeftGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.FrontLeftGrid.Location = New System.Drawing.Point(3, 17)
        Me.FrontLeftGrid.Name = "DataGridViewAL"
        Me.FrontLeftGrid.RowHeadersVisible = False
        Me.FrontLeftGrid.RowTemplate.Height = 23
        Me.FrontLeftGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FrontLeftGrid.Size = New System.Drawing.Size(304, 380)
        Me.FrontLeftGrid.TabIndex = 9
        '
        'LeftFrontColumnOne
        '
        Me.LeftFrontColumnOne.HeaderText = "点号"
        Me.LeftFrontColumnOne.Name = "Column1"
        Me.LeftFrontColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftFrontColumnOne.Width = 60
        '
        'LeftFrontXColumn
        '
        Me.LeftFrontXColumn.HeaderText = "X坐标"
        Me.LeftFrontXColumn.Name = "X坐标"
        Me.LeftFrontXColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftFrontXColumn.Width = 80
        '
        'LeftFrontElevationColumn
        '
        Me.LeftFrontElevationColumn.HeaderText = "路面高程"
        Me.LeftFrontElevationColumn.Name = "路面高程"
        Me.LeftFrontElevationColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftFrontElevationColumn.Width = 80
        '
        'LeftFrontColumnTwo
        '
        Me.LeftFrontColumnTwo.HeaderText = "圆弧半径"
        Me.LeftFrontColumnTwo.Name = "Column2"
        Me.LeftFrontColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftFrontColumnTwo.Width = 60
        '
        'LateralTabPage
        '
        Me.LateralTabPage.Controls.Add(Me.LateralLayoutPanel)
        Me.LateralTabPage.Location = New System.Drawing.Point(4, 22)
        Me.LateralTabPage.Name = "TabPage2"
        Me.LateralTabPage.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.LateralTabPage.Size = New System.Drawing.Size(638, 448)
        Me.LateralTabPage.TabIndex = 1
        Me.LateralTabPage.Text = "桥台侧面图"
        Me.LateralTabPage.UseVisualStyleBackColor = True
        '
        'LateralLayoutPanel
        '
        Me.LateralLayoutPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LateralLayoutPanel.ColumnCount = 2
        Me.LateralLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LateralLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LateralLayoutPanel.Controls.Add(Me.LateralLowerRightGroupBox, 1, 2)
        Me.LateralLayoutPanel.Controls.Add(Me.LateralLowerLeftGroupBox, 0, 2)
        Me.LateralLayoutPanel.Controls.Add(Me.LateralUpperRightGroupBox, 1, 1)
        Me.LateralLayoutPanel.Controls.Add(Me.LateralUpperLeftGroupBox, 0, 1)
        Me.LateralLayoutPanel.Controls.Add(Me.LateralDwgButton, 1, 0)
        Me.LateralLayoutPanel.Controls.Add(Me.LateralMirrorCheckBox, 0, 0)
        Me.LateralLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.LateralLayoutPanel.Name = "TableLayoutPanel5"
        Me.LateralLayoutPanel.RowCount = 3
        Me.LateralLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.LateralLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LateralLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LateralLayoutPanel.Size = New System.Drawing.Size(632, 442)
        Me.LateralLayoutPanel.TabIndex = 249
        '
        'LateralLowerRightGroupBox
        '
        Me.LateralLowerRightGroupBox.Controls.Add(Me.LateralLowerRightGrid)
        Me.LateralLowerRightGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralLowerRightGroupBox.Location = New System.Drawing.Point(319, 242)
        Me.LateralLowerRightGroupBox.Name = "GroupBoxBR2"
        Me.LateralLowerRightGroupBox.Size = New System.Drawing.Size(310, 197)
        Me.LateralLowerRightGroupBox.TabIndex = 190
        Me.LateralLowerRightGroupBox.TabStop = False
        Me.LateralLowerRightGroupBox.Text = "尾部台帽构件"
        '
        'LateralLowerRightGrid
        '
        Me.LateralLowerRightGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.LateralLowerRightGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(19046), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LateralLowerRightGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.LateralLowerRightGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LateralLowerRightGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RightWallColumnOne, Me.RightWallColumnTwo, Me.RightWallColumnThree, Me.RightWallColumnFour})
        Me.LateralLowerRightGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralLowerRightGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.LateralLowerRightGrid.Location = New System.Drawing.Point(3, 17)
        Me.LateralLowerRightGrid.Name = "DataGridViewTR"
        Me.LateralLowerRightGrid.RowHeadersVisible = False
        Me.LateralLowerRightGrid.RowTemplate.Height = 23
        Me.LateralLowerRightGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LateralLowerRightGrid.Size = New System.Drawing.Size(304, 177)
        Me.LateralLowerRightGrid.TabIndex = 9
        '
        'RightWallColumnOne
        '
        Me.RightWallColumnOne.HeaderText = "点号"
        Me.RightWallColumnOne.Name = "DataGridViewTextBoxColumn9"
        Me.RightWallColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightWallColumnOne.Width = 60
        '
        'RightWallColumnTwo
        '
        Me.RightWallColumnTwo.HeaderText = "Y坐标"
        Me.RightWallColumnTwo.Name = "DataGridViewTextBoxColumn10"
        Me.RightWallColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightWallColumnTwo.Width = 80
        '
        'RightWallColumnThree
        '
        Me.RightWallColumnThree.HeaderText = "Z坐标"
        Me.RightWallColumnThree.Name = "DataGridViewTextBoxColumn11"
        Me.RightWallColumnThree.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightWallColumnThree.Width = 80
        '
        'RightWallColumnFour
        '
        Me.RightWallColumnFour.HeaderText = "圆弧半径"
        Me.RightWallColumnFour.Name = "DataGridViewTextBoxColumn12"
        Me.RightWallColumnFour.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightWallColumnFour.Width = 60
        '
        'LateralLowerLeftGroupBox
        '
        Me.LateralLowerLeftGroupBox.Controls.Add(Me.LateralLowerLeftGrid)
        Me.LateralLowerLeftGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralLowerLeftGroupBox.Location = New System.Drawing.Point(3, 242)
        Me.LateralLowerLeftGroupBox.Name = "GroupBoxBL2"
        Me.LateralLowerLeftGroupBox.Size = New System.Drawing.Size(310, 197)
        Me.LateralLowerLeftGroupBox.TabIndex = 183
        Me.LateralLowerLeftGroupBox.TabStop = False
        Me.LateralLowerLeftGroupBox.Text = "头部台帽构件"
        '
        'LateralLowerLeftGrid
        '
        Me.LateralLowerLeftGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.LateralLowerLeftGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(19404), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LateralLowerLeftGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.LateralLowerLeftGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LateralLowerLeftGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LeftWallColumnOne, Me.LeftWallColumnTwo, Me.LeftWallColumnThree, Me.LeftWallColumnFour})
        Me.LateralLowerLeftGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralLowerLeftGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.LateralLowerLeftGrid.Location = New System.Drawing.Point(3, 17)
        Me.LateralLowerLeftGrid.Name = "DataGridViewTL"
        Me.LateralLowerLeftGrid.RowHeadersVisible = False
        Me.LateralLowerLeftGrid.RowTemplate.Height = 23
        Me.LateralLowerLeftGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LateralLowerLeftGrid.Size = New System.Drawing.Size(304, 177)
        Me.LateralLowerLeftGrid.TabIndex = 9
        '
        'LeftWallColumnOne
        '
        Me.LeftWallColumnOne.HeaderText = "点号"
        Me.LeftWallColumnOne.Name = "DataGridViewTextBoxColumn5"
        Me.LeftWallColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftWallColumnOne.Width = 60
        '
        'LeftWallColumnTwo
        '
        Me.LeftWallColumnTwo.HeaderText = "Y坐标"
        Me.LeftWallColumnTwo.Name = "DataGridViewTextBoxColumn6"
        Me.LeftWallColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftWallColumnTwo.Width = 80
        '
        'LeftWallColumnThree
        '
        Me.LeftWallColumnThree.HeaderText = "Z坐标"
        Me.LeftWallColumnThree.Name = "DataGridViewTextBoxColumn7"
        Me.LeftWallColumnThree.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftWallColumnThree.Width = 80
        '
        'LeftWallColumnFour
        '
        Me.LeftWallColumnFour.HeaderText = "圆弧半径"
        Me.LeftWallColumnFour.Name = "DataGridViewTextBoxColumn8"
        Me.LeftWallColumnFour.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftWallColumnFour.Width = 60
        '
        'LateralUpperRightGroupBox
        '
        Me.LateralUpperRightGroupBox.Controls.Add(Me.LateralUpperRightGrid)
        Me.LateralUpperRightGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralUpperRightGroupBox.Location = New System.Drawing.Point(319, 39)
        Me.LateralUpperRightGroupBox.Name = "GroupBoxBR1"
        Me.LateralUpperRightGroupBox.Size = New System.Drawing.Size(310, 197)
        Me.LateralUpperRightGroupBox.TabIndex = 190
        Me.LateralUpperRightGroupBox.TabStop = False
        Me.LateralUpperRightGroupBox.Text = "尾部台身构件"
        '
        'LateralUpperRightGrid
        '
        Me.LateralUpperRightGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.LateralUpperRightGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(19762), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LateralUpperRightGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.LateralUpperRightGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LateralUpperRightGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RightSideWallColumnOne, Me.RightSideWallColumnTwo, Me.RightSideWallColumnThree, Me.RightSideWallColumnFour})
        Me.LateralUpperRightGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralUpperRightGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.LateralUpperRightGrid.Location = New System.Drawing.Point(3, 17)
        Me.LateralUpperRightGrid.Name = "DataGridViewCR"
        Me.LateralUpperRightGrid.RowHeadersVisible = False
        Me.LateralUpperRightGrid.RowTemplate.Height = 23
        Me.LateralUpperRightGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LateralUpperRightGrid.Size = New System.Drawing.Size(304, 177)
        Me.LateralUpperRightGrid.TabIndex = 9
        '
        'RightSideWallColumnOne
        '
        Me.RightSideWallColumnOne.HeaderText = "点号"
        Me.RightSideWallColumnOne.Name = "DataGridViewTextBoxColumn16"
        Me.RightSideWallColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightSideWallColumnOne.Width = 60
        '
        'RightSideWallColumnTwo
        '
        Me.RightSideWallColumnTwo.HeaderText = "Y坐标"
        Me.RightSideWallColumnTwo.Name = "DataGridViewTextBoxColumn17"
        Me.RightSideWallColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightSideWallColumnTwo.Width = 80
        '
        'RightSideWallColumnThree
        '
        Me.RightSideWallColumnThree.HeaderText = "Z坐标"
        Me.RightSideWallColumnThree.Name = "DataGridViewTextBoxColumn18"
        Me.RightSideWallColumnThree.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightSideWallColumnThree.Width = 80
        '
        'RightSideWallColumnFour
        '
        Me.RightSideWallColumnFour.HeaderText = "圆弧半径"
        Me.RightSideWallColumnFour.Name = "DataGridViewTextBoxColumn19"
        Me.RightSideWallColumnFour.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RightSideWallColumnFour.Width = 60
        '
        'LateralUpperLeftGroupBox
        '
        Me.LateralUpperLeftGroupBox.Controls.Add(Me.LateralUpperLeftGrid)
        Me.LateralUpperLeftGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralUpperLeftGroupBox.Location = New System.Drawing.Point(3, 39)
        Me.LateralUpperLeftGroupBox.Name = "GroupBoxBL1"
        Me.LateralUpperLeftGroupBox.Size = New System.Drawing.Size(310, 197)
        Me.LateralUpperLeftGroupBox.TabIndex = 183
        Me.LateralUpperLeftGroupBox.TabStop = False
        Me.LateralUpperLeftGroupBox.Text = "头部台身构件"
        '
        'LateralUpperLeftGrid
        '
        Me.LateralUpperLeftGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.LateralUpperLeftGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(20128), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LateralUpperLeftGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.LateralUpperLeftGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LateralUpperLeftGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LeftSideWallColumnOne, Me.LeftSideWallYColumn, Me.LeftSideWallColumnTwo, Me.LeftSideWallColumnThree})
        Me.LateralUpperLeftGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LateralUpperLeftGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.LateralUpperLeftGrid.Location = New System.Drawing.Point(3, 17)
        Me.LateralUpperLeftGrid.Name = "DataGridViewCL"
        Me.LateralUpperLeftGrid.RowHeadersVisible = False
        Me.LateralUpperLeftGrid.RowTemplate.Height = 23
        Me.LateralUpperLeftGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LateralUpperLeftGrid.Size = New System.Drawing.Size(304, 177)
        Me.LateralUpperLeftGrid.TabIndex = 9
        '
        'LeftSideWallColumnOne
        '
        Me.LeftSideWallColumnOne.HeaderText = "点号"
        Me.LeftSideWallColumnOne.Name = "DataGridViewTextBoxColumn13"
        Me.LeftSideWallColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftSideWallColumnOne.Width = 60
        '
        'LeftSideWallYColumn
        '
        Me.LeftSideWallYColumn.HeaderText = "Y坐标"
        Me.LeftSideWallYColumn.Name = "Y坐标"
        Me.LeftSideWallYColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftSideWallYColumn.Width = 80
        '
        'LeftSideWallColumnTwo
        '
        Me.LeftSideWallColumnTwo.HeaderText = "Z坐标"
        Me.LeftSideWallColumnTwo.Name = "DataGridViewTextBoxColumn14"
        Me.LeftSideWallColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftSideWallColumnTwo.Width = 80
        '
        'LeftSideWallColumnThree
        '
        Me.LeftSideWallColumnThree.HeaderText = "圆弧半径"
        Me.LeftSideWallColumnThree.Name = "DataGridViewTextBoxColumn15"
        Me.LeftSideWallColumnThree.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftSideWallColumnThree.Width = 60
        '
        'LateralDwgButton
        '
        Me.LateralDwgButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.LateralDwgButton.BackColor = System.Drawing.Color.Gold
        Me.LateralDwgButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(20398), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LateralDwgButton.Location = New System.Drawing.Point(428, 3)
        Me.LateralDwgButton.Name = "ButtonDwg2"
        Me.LateralDwgButton.Size = New System.Drawing.Size(91, 30)
        Me.LateralDwgButton.TabIndex = 248
        Me.LateralDwgButton.Text = "绘制侧面"
        Me.LateralDwgButton.UseVisualStyleBackColor = False
        '
        'LateralMirrorCheckBox
        '
        Me.LateralMirrorCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.LateralMirrorCheckBox.AutoSize = True
        Me.LateralMirrorCheckBox.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(20470), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LateralMirrorCheckBox.Location = New System.Drawing.Point(116, 3)
        Me.LateralMirrorCheckBox.Name = "CheckBoxML"
        Me.LateralMirrorCheckBox.Size = New System.Drawing.Size(84, 30)
        Me.LateralMirrorCheckBox.TabIndex = 246
        Me.LateralMirrorCheckBox.Text = "侧面对称"
        Me.LateralMirrorCheckBox.UseVisualStyleBackColor = True
        '
        'SectionTabPage
        '
        Me.SectionTabPage.Controls.Add(Me.SectionGroupBox)
        Me.SectionTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SectionTabPage.Name = "TabPage3"
        Me.SectionTabPage.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.SectionTabPage.Size = New System.Drawing.Size(638, 448)
        Me.SectionTabPage.TabIndex = 2
        Me.SectionTabPage.Text = "桥台截面"
        Me.SectionTabPage.UseVisualStyleBackColor = True
        '
        'SectionGroupBox
        '
        Me.SectionGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SectionGroupBox.Controls.Add(Me.SectionGrid)
        Me.SectionGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SectionGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.SectionGroupBox.Name = "GroupBoxC0"
        Me.SectionGroupBox.Size = New System.Drawing.Size(632, 442)
        Me.SectionGroupBox.TabIndex = 255
        Me.SectionGroupBox.TabStop = False
        Me.SectionGroupBox.Text = "桥台分段面积(m^2)"
        '
        'SectionGrid
        '
        Me.SectionGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(20612), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SectionGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.SectionGrid.ColumnHeadersHeight = 42
        Me.SectionGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SectionColumnOne, Me.SectionColumnTwo, Me.SectionColumnThree, Me.SectionColumnFour})
        Me.SectionGrid.Location = New System.Drawing.Point(83, 18)
        Me.SectionGrid.Name = "DataGridViewC0"
        Me.SectionGrid.RowHeadersVisible = False
        Me.SectionGrid.RowTemplate.Height = 23
        Me.SectionGrid.Size = New System.Drawing.Size(445, 418)
        Me.SectionGrid.TabIndex = 1
        '
        'SectionColumnOne
        '
        Me.SectionColumnOne.HeaderText = "段号"
        Me.SectionColumnOne.Name = "DataGridViewTextBoxColumn20"
        Me.SectionColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionColumnOne.Width = 80
        '
        'SectionColumnTwo
        '
        Me.SectionColumnTwo.HeaderText = "顶面面积"
        Me.SectionColumnTwo.Name = "DataGridViewTextBoxColumn21"
        Me.SectionColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SectionColumnThree
        '
        Me.SectionColumnThree.HeaderText = "底面面积"
        Me.SectionColumnThree.Name = "DataGridViewTextBoxColumn22"
        Me.SectionColumnThree.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionColumnThree.Width = 120
        '
        'SectionColumnFour
        '
        Me.SectionColumnFour.HeaderText = "分块高度"
        Me.SectionColumnFour.Name = "DataGridViewTextBoxColumn24"
        Me.SectionColumnFour.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionColumnFour.Width = 120
        '
        'SectionComboBox
        '
        Me.SectionComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SectionComboBox.FormattingEnabled = True
        Me.SectionComboBox.Location = New System.Drawing.Point(319, 8)
        Me.SectionComboBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SectionComboBox.Name = "ComboBoxC"
        Me.SectionComboBox.Size = New System.Drawing.Size(60, 20)
        Me.SectionComboBox.TabIndex = 277
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.OkButton.BackColor = System.Drawing.Color.Gold
        Me.OkButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(20984), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.OkButton.ForeColor = System.Drawing.Color.Blue
        Me.OkButton.Location = New System.Drawing.Point(472, 3)
        Me.OkButton.Name = "ButtonOK"
        Me.OkButton.Size = New System.Drawing.Size(77, 30)
        Me.OkButton.TabIndex = 275
        Me.OkButton.Text = "底面尺寸"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'TemplateButton
        '
        Me.TemplateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.TemplateButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TemplateButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(21048), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TemplateButton.ForeColor = System.Drawing.Color.Blue
        Me.TemplateButton.Location = New System.Drawing.Point(382, 3)
        Me.TemplateButton.Name = "ButtonM1"
        Me.TemplateButton.Size = New System.Drawing.Size(82, 30)
        Me.TemplateButton.TabIndex = 276
        Me.TemplateButton.Text = "放样数据"
        Me.TemplateButton.UseVisualStyleBackColor = False
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Name = AppResources.FeatureGate.Language(21114)
        Me.GridContextMenu.Size = New System.Drawing.Size(61, 4)
        '
        'ShapeTypeComboBox
        '
        Me.ShapeTypeComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShapeTypeComboBox.FormattingEnabled = True
        Me.ShapeTypeComboBox.Location = New System.Drawing.Point(76, 8)
        Me.ShapeTypeComboBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeTypeComboBox.Name = "ComboBoxType"
        Me.ShapeTypeComboBox.Size = New System.Drawing.Size(177, 20)
        Me.ShapeTypeComboBox.TabIndex = 281
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.Color.DarkOrange
        Me.CancelButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(21180), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CancelButton.ForeColor = System.Drawing.Color.Blue
        Me.CancelButton.Location = New System.Drawing.Point(564, 3)
        Me.CancelButton.Name = "ButtonCancel"
        Me.CancelButton.Size = New System.Drawing.Size(72, 30)
        Me.CancelButton.TabIndex = 282
        Me.CancelButton.Text = "绘制截面"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'TopBarLayoutPanel
        '
        Me.TopBarLayoutPanel.BackColor = System.Drawing.Color.LightGreen
        Me.TopBarLayoutPanel.ColumnCount = 7
        Me.TopBarLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.TopBarLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TopBarLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TopBarLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TopBarLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TopBarLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TopBarLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TopBarLayoutPanel.Controls.Add(Me.OkButton, 5, 0)
        Me.TopBarLayoutPanel.Controls.Add(Me.SecondLabel, 2, 0)
        Me.TopBarLayoutPanel.Controls.Add(Me.CancelButton, 6, 0)
        Me.TopBarLayoutPanel.Controls.Add(Me.FirstLabel, 0, 0)
        Me.TopBarLayoutPanel.Controls.Add(Me.SectionComboBox, 3, 0)
        Me.TopBarLayoutPanel.Controls.Add(Me.TemplateButton, 4, 0)
        Me.TopBarLayoutPanel.Controls.Add(Me.ShapeTypeComboBox, 1, 0)
        Me.TopBarLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopBarLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.TopBarLayoutPanel.Name = "TableLayoutPanel3"
        Me.TopBarLayoutPanel.RowCount = 1
        Me.TopBarLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TopBarLayoutPanel.Size = New System.Drawing.Size(646, 36)
        Me.TopBarLayoutPanel.TabIndex = 286
        '
        'SecondLabel
        '
        Me.SecondLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(21290), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SecondLabel.ForeColor = System.Drawing.Color.Blue
        Me.SecondLabel.Location = New System.Drawing.Point(257, 8)
        Me.SecondLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SecondLabel.Name = "Label2"
        Me.SecondLabel.Size = New System.Drawing.Size(58, 19)
        Me.SecondLabel.TabIndex = 289
        Me.SecondLabel.Text = "砼标号"
        '
        'FirstLabel
        '
        Me.FirstLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(21350), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FirstLabel.ForeColor = System.Drawing.Color.Blue
        Me.FirstLabel.Location = New System.Drawing.Point(4, 8)
        Me.FirstLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FirstLabel.Name = "Label1"
        Me.FirstLabel.Size = New System.Drawing.Size(68, 19)
        Me.FirstLabel.TabIndex = 288
        Me.FirstLabel.Text = "桥台类型"
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.ColumnCount = 1
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayoutPanel.Controls.Add(Me.DetailTabControl, 0, 1)
        Me.MainLayoutPanel.Controls.Add(Me.TopBarLayoutPanel, 0, 0)
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Name = "TableLayoutPanel2"
        Me.MainLayoutPanel.RowCount = 2
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.237548!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 91.76245!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(652, 522)
        Me.MainLayoutPanel.TabIndex = 286
        '
        '桥台结构
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 522)
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.ForeColor = System.Drawing.Color.Blue
        Me.Name = AppResources.FeatureGate.Language(21450)
        Me.Text = "桥台正面与侧面"
        Me.DetailTabControl.ResumeLayout(False)
        Me.FrontTabPage.ResumeLayout(False)
        Me.FrontLayoutPanel.ResumeLayout(False)
        Me.FrontLayoutPanel.PerformLayout()
        Me.FrontRightGroupBox.ResumeLayout(False)
        CType(Me.FrontRightGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrontLeftGroupBox.ResumeLayout(False)
        CType(Me.FrontLeftGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LateralTabPage.ResumeLayout(False)
        Me.LateralLayoutPanel.ResumeLayout(False)
        Me.LateralLayoutPanel.PerformLayout()
        Me.LateralLowerRightGroupBox.ResumeLayout(False)
        CType(Me.LateralLowerRightGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LateralLowerLeftGroupBox.ResumeLayout(False)
        CType(Me.LateralLowerLeftGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LateralUpperRightGroupBox.ResumeLayout(False)
        CType(Me.LateralUpperRightGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LateralUpperLeftGroupBox.ResumeLayout(False)
        CType(Me.LateralUpperLeftGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SectionTabPage.ResumeLayout(False)
        Me.SectionGroupBox.ResumeLayout(False)
        CType(Me.SectionGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopBarLayoutPanel.ResumeLayout(False)
        Me.TopBarLayoutPanel.PerformLayout()
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailTabControl As System.Windows.Forms.TabControl
    Friend WithEvents FrontTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FrontDwgButton As System.Windows.Forms.Button
    Friend WithEvents FrontMirrorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FrontRightGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FrontRightGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FrontLeftGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FrontLeftGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LateralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LateralDwgButton As System.Windows.Forms.Button
    Friend WithEvents LateralMirrorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LateralLowerLeftGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LateralLowerLeftGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LateralLowerRightGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LateralLowerRightGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LateralUpperLeftGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LateralUpperLeftGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LateralUpperRightGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LateralUpperRightGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SectionTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SectionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SectionGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SectionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents TemplateButton As System.Windows.Forms.Button
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShapeTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents TopBarLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FrontLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FrontRightGridColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrontRightGridColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrontRightGridColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrontRightGridColumnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftFrontColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftFrontXColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftFrontElevationColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftFrontColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LateralLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RightWallColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightWallColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightWallColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightWallColumnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftWallColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftWallColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftWallColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftWallColumnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightSideWallColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightSideWallColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightSideWallColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightSideWallColumnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftSideWallColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftSideWallYColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftSideWallColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftSideWallColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionColumnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
End Class
