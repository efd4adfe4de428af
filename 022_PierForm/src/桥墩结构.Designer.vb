<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 桥墩结构
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' _pierData is not WithEvents and has no initializer, so it is Nothing until some code assigns
    ''' it. Any member that reads it must allow for that.
    ''' </summary>
    Private _pierData As DataIO.PierMain
    ''' <summary>
    ''' _drawingPanel and _notesBox are not registered with _components. They are released by the
    ''' form's own disposal only if they have been added to a Controls collection under the form. If
    ''' they are never added, this Dispose never reaches them.
    ''' </summary>
    Private _drawingPanel As Panel
    Private _notesBox As RichTextBox
    ''' <summary>
    ''' _resultTable is a DataTable rather than a control, so neither _components nor the control
    ''' tree disposes it. Its rows stay in memory for as long as the form object is referenced.
    ''' </summary>
    Private _resultTable As DataTable

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call. On the finalizer path it is
        ' False, and other managed objects must not be touched. _components can be Nothing when no
        ' component needed a container, so the check prevents a NullReferenceException.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs on both paths and always comes last. It disposes the child controls
        ' and releases the window handle, so skipping it or putting it earlier would leak handles
        ' or dispose children before _components.
        MyBase.Dispose(disposing)
    End Sub


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.PierTab = New System.Windows.Forms.TabPage()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.InputLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ContentLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.AutoCalcCheckBox = New System.Windows.Forms.CheckBox()
        Me.CalculateButton = New System.Windows.Forms.Button()
        Me.LoadLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.SpanGroup = New System.Windows.Forms.GroupBox()
        Me.SpanGrid = New System.Windows.Forms.DataGridView()
        Me.PathColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DepthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WidthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoadingGroup = New System.Windows.Forms.GroupBox()
        Me.LoadGrid = New System.Windows.Forms.DataGridView()
        Me.HeightColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoadColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StressColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpanColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PierPictureBox = New System.Windows.Forms.PictureBox()
        Me.DataTab2 = New System.Windows.Forms.TabPage()
        Me.SectionSplitter = New System.Windows.Forms.SplitContainer()
        Me.ResultLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ShowLoadsCheck = New System.Windows.Forms.CheckBox()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.RootLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.MaterialGroup = New System.Windows.Forms.GroupBox()
        Me.MaterialGrid = New System.Windows.Forms.DataGridView()
        Me.SupportColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnitColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RemarkColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ForceGroup = New System.Windows.Forms.GroupBox()
        Me.ForceGrid = New System.Windows.Forms.DataGridView()
        Me.GradeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaterialColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantityColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GetPreviewBox = New System.Windows.Forms.PictureBox()
        Me.DimensionsTab = New System.Windows.Forms.TabPage()
        Me.LowerSplitter = New System.Windows.Forms.SplitContainer()
        Me.FootingLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.DeckLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ResultsGroup = New System.Windows.Forms.GroupBox()
        Me.ColumnLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.BeamLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.RoundPierRadio = New System.Windows.Forms.RadioButton()
        Me.HollowPierRadio = New System.Windows.Forms.RadioButton()
        Me.RectPierRadio = New System.Windows.Forms.RadioButton()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.ZDataColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MirrorColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DyDataColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LeftDataColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RightDataColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReinforcementGroup = New System.Windows.Forms.GroupBox()
        Me.ReinforcementGrid = New System.Windows.Forms.DataGridView()
        Me.ButtonLayout2 = New System.Windows.Forms.TableLayoutPanel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.SelectorCombo = New System.Windows.Forms.ComboBox()
        Me.ConfirmButton2 = New System.Windows.Forms.Button()
        Me.DiagramBox = New System.Windows.Forms.PictureBox()
        Me.ReportTab = New System.Windows.Forms.TabPage()
        Me.GetInputGroup = New System.Windows.Forms.GroupBox()
        Me.GetMainGrid = New System.Windows.Forms.DataGridView()
        Me.IndexColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LengthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AreaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VolumeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PressureColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CapacityColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WeightColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DensityColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GetOutputGroup = New System.Windows.Forms.GroupBox()
        Me.GetResultGrid = New System.Windows.Forms.DataGridView()
        Me.RatioColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OffsetColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SlopeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HeadColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TailColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BearingColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TensionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataTab = New System.Windows.Forms.TabPage()
        Me.GetSummaryGroup = New System.Windows.Forms.GroupBox()
        Me.GetMidBeamGrid = New System.Windows.Forms.DataGridView()
        Me.SectionYColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionDxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionDzColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectionSlopeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrontShapeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrontWidthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateralShapeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LateralWidthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MidBeamColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.ConcreteGradeCombo = New System.Windows.Forms.ComboBox()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SteelGradeCombo = New System.Windows.Forms.ComboBox()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.BearingLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.MainTabs.SuspendLayout()
        Me.PierTab.SuspendLayout()
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.InputLayout.SuspendLayout()
        Me.ContentLayout.SuspendLayout()
        Me.LoadLayout.SuspendLayout()
        Me.SpanGroup.SuspendLayout()
        CType(Me.SpanGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LoadingGroup.SuspendLayout()
        CType(Me.LoadGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PierPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataTab2.SuspendLayout()
        Me.SectionSplitter.Panel1.SuspendLayout()
        Me.SectionSplitter.Panel2.SuspendLayout()
        Me.SectionSplitter.SuspendLayout()
        Me.ResultLayout.SuspendLayout()
        Me.ButtonLayout.SuspendLayout()
        Me.RootLayout.SuspendLayout()
        Me.MaterialGroup.SuspendLayout()
        CType(Me.MaterialGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ForceGroup.SuspendLayout()
        CType(Me.ForceGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GetPreviewBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DimensionsTab.SuspendLayout()
        Me.LowerSplitter.Panel1.SuspendLayout()
        Me.LowerSplitter.Panel2.SuspendLayout()
        Me.LowerSplitter.SuspendLayout()
        Me.FootingLayout.SuspendLayout()
        Me.DeckLayout.SuspendLayout()
        Me.ResultsGroup.SuspendLayout()
        Me.ColumnLayout.SuspendLayout()
        Me.BeamLayout.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReinforcementGroup.SuspendLayout()
        CType(Me.ReinforcementGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonLayout2.SuspendLayout()
        CType(Me.DiagramBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReportTab.SuspendLayout()
        Me.GetInputGroup.SuspendLayout()
        CType(Me.GetMainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetOutputGroup.SuspendLayout()
        CType(Me.GetResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataTab.SuspendLayout()
        Me.GetSummaryGroup.SuspendLayout()
        CType(Me.GetMidBeamGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        Me.BearingLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.PierTab)
        Me.MainTabs.Controls.Add(Me.DataTab2)
        Me.MainTabs.Controls.Add(Me.DimensionsTab)
        Me.MainTabs.Controls.Add(Me.ReportTab)
        Me.MainTabs.Controls.Add(Me.DataTab)
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabs.Location = New System.Drawing.Point(3, 43)
        Me.MainTabs.Name = AppResources.FeatureGate.Language(21646)
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(723, 568)
        Me.MainTabs.TabIndex = 0
        '
        'PierTab
        '
        Me.PierTab.Controls.Add(Me.MainSplitter)
        Me.PierTab.Location = New System.Drawing.Point(4, 22)
        Me.PierTab.Name = AppResources.FeatureGate.Language(21672)
        Me.PierTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PierTab.Size = New System.Drawing.Size(715, 542)
        Me.PierTab.TabIndex = 0
        Me.PierTab.Text = AppResources.FeatureGate.Language(21692)
        Me.PierTab.UseVisualStyleBackColor = True
        '
        'MainSplitter
        '
        Me.MainSplitter.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.Location = New System.Drawing.Point(3, 3)
        Me.MainSplitter.Name = AppResources.FeatureGate.Language(21704)
        '
        'MainSplitter.Panel1
        '
        Me.MainSplitter.Panel1.Controls.Add(Me.InputLayout)
        '
        'MainSplitter.Panel2
        '
        Me.MainSplitter.Panel2.Controls.Add(Me.PierPictureBox)
        Me.MainSplitter.Size = New System.Drawing.Size(709, 536)
        Me.MainSplitter.SplitterDistance = 273
        Me.MainSplitter.TabIndex = 0
        '
        'InputLayout
        '
        Me.InputLayout.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.InputLayout.ColumnCount = 1
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InputLayout.Controls.Add(Me.ContentLayout, 0, 0)
        Me.InputLayout.Controls.Add(Me.LoadLayout, 0, 1)
        Me.InputLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InputLayout.Location = New System.Drawing.Point(0, 0)
        Me.InputLayout.Name = AppResources.FeatureGate.Language(21738)
        Me.InputLayout.RowCount = 2
        Me.InputLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.InputLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InputLayout.Size = New System.Drawing.Size(273, 536)
        Me.InputLayout.TabIndex = 246
        '
        'ContentLayout
        '
        Me.ContentLayout.ColumnCount = 2
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ContentLayout.Controls.Add(Me.AutoCalcCheckBox, 0, 0)
        Me.ContentLayout.Controls.Add(Me.CalculateButton, 1, 0)
        Me.ContentLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentLayout.Location = New System.Drawing.Point(3, 3)
        Me.ContentLayout.Name = AppResources.FeatureGate.Language(21776)
        Me.ContentLayout.RowCount = 1
        Me.ContentLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ContentLayout.Size = New System.Drawing.Size(267, 34)
        Me.ContentLayout.TabIndex = 290
        '
        'AutoCalcCheckBox
        '
        Me.AutoCalcCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.AutoCalcCheckBox.AutoSize = True
        Me.AutoCalcCheckBox.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(21816), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AutoCalcCheckBox.ForeColor = System.Drawing.Color.Blue
        Me.AutoCalcCheckBox.Location = New System.Drawing.Point(24, 3)
        Me.AutoCalcCheckBox.Name = AppResources.FeatureGate.Language(21850)
        Me.AutoCalcCheckBox.Size = New System.Drawing.Size(84, 28)
        Me.AutoCalcCheckBox.TabIndex = 183
        Me.AutoCalcCheckBox.Text = AppResources.FeatureGate.Language(21874)
        Me.AutoCalcCheckBox.UseVisualStyleBackColor = True
        '
        'CalculateButton
        '
        Me.CalculateButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.CalculateButton.BackColor = System.Drawing.Color.Gold
        Me.CalculateButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(21886), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CalculateButton.ForeColor = System.Drawing.Color.Blue
        Me.CalculateButton.Location = New System.Drawing.Point(154, 3)
        Me.CalculateButton.Name = AppResources.FeatureGate.Language(21904)
        Me.CalculateButton.Size = New System.Drawing.Size(92, 28)
        Me.CalculateButton.TabIndex = 245
        Me.CalculateButton.Text = AppResources.FeatureGate.Language(21936)
        Me.CalculateButton.UseVisualStyleBackColor = False
        '
        'LoadLayout
        '
        Me.LoadLayout.ColumnCount = 1
        Me.LoadLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LoadLayout.Controls.Add(Me.SpanGroup, 0, 0)
        Me.LoadLayout.Controls.Add(Me.LoadingGroup, 0, 1)
        Me.LoadLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LoadLayout.Location = New System.Drawing.Point(3, 43)
        Me.LoadLayout.Name = AppResources.FeatureGate.Language(21948)
        Me.LoadLayout.RowCount = 2
        Me.LoadLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LoadLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LoadLayout.Size = New System.Drawing.Size(267, 490)
        Me.LoadLayout.TabIndex = 288
        '
        'SpanGroup
        '
        Me.SpanGroup.Controls.Add(Me.SpanGrid)
        Me.SpanGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpanGroup.Location = New System.Drawing.Point(3, 3)
        Me.SpanGroup.Name = AppResources.FeatureGate.Language(21986)
        Me.SpanGroup.Size = New System.Drawing.Size(261, 239)
        Me.SpanGroup.TabIndex = 181
        Me.SpanGroup.TabStop = False
        Me.SpanGroup.Text = AppResources.FeatureGate.Language(22010)
        '
        'SpanGrid
        '
        Me.SpanGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.SpanGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(22022), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SpanGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.SpanGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SpanGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PathColumn, Me.NameColumn, Me.DepthColumn, Me.WidthColumn})
        Me.SpanGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpanGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.SpanGrid.Location = New System.Drawing.Point(3, 17)
        Me.SpanGrid.Name = AppResources.FeatureGate.Language(22038)
        Me.SpanGrid.RowHeadersVisible = False
        Me.SpanGrid.RowTemplate.Height = 23
        Me.SpanGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SpanGrid.Size = New System.Drawing.Size(255, 219)
        Me.SpanGrid.TabIndex = 9
        '
        'PathColumn
        '
        Me.PathColumn.HeaderText = AppResources.FeatureGate.Language(22070)
        Me.PathColumn.Name = AppResources.FeatureGate.Language(22078)
        Me.PathColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PathColumn.Width = 40
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = AppResources.FeatureGate.Language(22096)
        Me.NameColumn.Name = AppResources.FeatureGate.Language(22106)
        Me.NameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.NameColumn.Width = 75
        '
        'DepthColumn
        '
        Me.DepthColumn.HeaderText = AppResources.FeatureGate.Language(22116)
        Me.DepthColumn.Name = AppResources.FeatureGate.Language(22126)
        Me.DepthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DepthColumn.Width = 75
        '
        'WidthColumn
        '
        Me.WidthColumn.HeaderText = AppResources.FeatureGate.Language(22138)
        Me.WidthColumn.Name = AppResources.FeatureGate.Language(22148)
        Me.WidthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.WidthColumn.Width = 60
        '
        'LoadingGroup
        '
        Me.LoadingGroup.Controls.Add(Me.LoadGrid)
        Me.LoadingGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LoadingGroup.Location = New System.Drawing.Point(3, 248)
        Me.LoadingGroup.Name = AppResources.FeatureGate.Language(22166)
        Me.LoadingGroup.Size = New System.Drawing.Size(261, 239)
        Me.LoadingGroup.TabIndex = 182
        Me.LoadingGroup.TabStop = False
        Me.LoadingGroup.Text = AppResources.FeatureGate.Language(22190)
        '
        'LoadGrid
        '
        Me.LoadGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.LoadGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(22202), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LoadGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.LoadGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LoadGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HeightColumn, Me.LoadColumn, Me.StressColumn, Me.SpanColumn})
        Me.LoadGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LoadGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.LoadGrid.Location = New System.Drawing.Point(3, 17)
        Me.LoadGrid.Name = AppResources.FeatureGate.Language(22218)
        Me.LoadGrid.RowHeadersVisible = False
        Me.LoadGrid.RowTemplate.Height = 23
        Me.LoadGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LoadGrid.Size = New System.Drawing.Size(255, 219)
        Me.LoadGrid.TabIndex = 9
        '
        'HeightColumn
        '
        Me.HeightColumn.HeaderText = AppResources.FeatureGate.Language(22250)
        Me.HeightColumn.Name = AppResources.FeatureGate.Language(22258)
        Me.HeightColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.HeightColumn.Width = 40
        '
        'LoadColumn
        '
        Me.LoadColumn.HeaderText = AppResources.FeatureGate.Language(22314)
        Me.LoadColumn.Name = AppResources.FeatureGate.Language(22324)
        Me.LoadColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LoadColumn.Width = 75
        '
        'StressColumn
        '
        Me.StressColumn.HeaderText = AppResources.FeatureGate.Language(22380)
        Me.StressColumn.Name = AppResources.FeatureGate.Language(22390)
        Me.StressColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.StressColumn.Width = 75
        '
        'SpanColumn
        '
        Me.SpanColumn.HeaderText = AppResources.FeatureGate.Language(22446)
        Me.SpanColumn.Name = AppResources.FeatureGate.Language(22456)
        Me.SpanColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SpanColumn.Width = 60
        '
        'PierPictureBox
        '
        Me.PierPictureBox.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.PierPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PierPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PierPictureBox.Name = AppResources.FeatureGate.Language(22512)
        Me.PierPictureBox.Size = New System.Drawing.Size(432, 536)
        Me.PierPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PierPictureBox.TabIndex = 289
        Me.PierPictureBox.TabStop = False
        '
        'DataTab2
        '
        Me.DataTab2.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.DataTab2.Controls.Add(Me.SectionSplitter)
        Me.DataTab2.Location = New System.Drawing.Point(4, 22)
        Me.DataTab2.Name = AppResources.FeatureGate.Language(22546)
        Me.DataTab2.Padding = New System.Windows.Forms.Padding(3)
        Me.DataTab2.Size = New System.Drawing.Size(766, 542)
        Me.DataTab2.TabIndex = 1
        Me.DataTab2.Text = AppResources.FeatureGate.Language(22566)
        '
        'SectionSplitter
        '
        Me.SectionSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SectionSplitter.Location = New System.Drawing.Point(3, 3)
        Me.SectionSplitter.Name = AppResources.FeatureGate.Language(22578)
        '
        'SectionSplitter.Panel1
        '
        Me.SectionSplitter.Panel1.Controls.Add(Me.ResultLayout)
        '
        'SectionSplitter.Panel2
        '
        Me.SectionSplitter.Panel2.Controls.Add(Me.GetPreviewBox)
        Me.SectionSplitter.Size = New System.Drawing.Size(760, 536)
        Me.SectionSplitter.SplitterDistance = 291
        Me.SectionSplitter.TabIndex = 0
        '
        'ResultLayout
        '
        Me.ResultLayout.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ResultLayout.ColumnCount = 1
        Me.ResultLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ResultLayout.Controls.Add(Me.ButtonLayout, 0, 0)
        Me.ResultLayout.Controls.Add(Me.RootLayout, 0, 1)
        Me.ResultLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultLayout.Location = New System.Drawing.Point(0, 0)
        Me.ResultLayout.Name = AppResources.FeatureGate.Language(22612)
        Me.ResultLayout.RowCount = 2
        Me.ResultLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.ResultLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ResultLayout.Size = New System.Drawing.Size(291, 536)
        Me.ResultLayout.TabIndex = 249
        '
        'ButtonLayout
        '
        Me.ButtonLayout.ColumnCount = 2
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayout.Controls.Add(Me.ShowLoadsCheck, 0, 0)
        Me.ButtonLayout.Controls.Add(Me.ExportButton, 1, 0)
        Me.ButtonLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLayout.Location = New System.Drawing.Point(3, 3)
        Me.ButtonLayout.Name = AppResources.FeatureGate.Language(22650)
        Me.ButtonLayout.RowCount = 1
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayout.Size = New System.Drawing.Size(285, 34)
        Me.ButtonLayout.TabIndex = 288
        '
        'ShowLoadsCheck
        '
        Me.ShowLoadsCheck.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.ShowLoadsCheck.AutoSize = True
        Me.ShowLoadsCheck.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(22690), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ShowLoadsCheck.ForeColor = System.Drawing.Color.Blue
        Me.ShowLoadsCheck.Location = New System.Drawing.Point(29, 3)
        Me.ShowLoadsCheck.Name = AppResources.FeatureGate.Language(22724)
        Me.ShowLoadsCheck.Size = New System.Drawing.Size(84, 28)
        Me.ShowLoadsCheck.TabIndex = 246
        Me.ShowLoadsCheck.Text = AppResources.FeatureGate.Language(22748)
        Me.ShowLoadsCheck.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.ExportButton.BackColor = System.Drawing.Color.Gold
        Me.ExportButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(22760), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ExportButton.ForeColor = System.Drawing.Color.Blue
        Me.ExportButton.Location = New System.Drawing.Point(167, 3)
        Me.ExportButton.Name = AppResources.FeatureGate.Language(22778)
        Me.ExportButton.Size = New System.Drawing.Size(92, 28)
        Me.ExportButton.TabIndex = 248
        Me.ExportButton.Text = AppResources.FeatureGate.Language(22814)
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'RootLayout
        '
        Me.RootLayout.ColumnCount = 1
        Me.RootLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RootLayout.Controls.Add(Me.MaterialGroup, 0, 0)
        Me.RootLayout.Controls.Add(Me.ForceGroup, 0, 1)
        Me.RootLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RootLayout.Location = New System.Drawing.Point(3, 43)
        Me.RootLayout.Name = AppResources.FeatureGate.Language(22826)
        Me.RootLayout.RowCount = 2
        Me.RootLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RootLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.RootLayout.Size = New System.Drawing.Size(285, 490)
        Me.RootLayout.TabIndex = 288
        '
        'MaterialGroup
        '
        Me.MaterialGroup.Controls.Add(Me.MaterialGrid)
        Me.MaterialGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MaterialGroup.Location = New System.Drawing.Point(3, 3)
        Me.MaterialGroup.Name = AppResources.FeatureGate.Language(22866)
        Me.MaterialGroup.Size = New System.Drawing.Size(279, 239)
        Me.MaterialGroup.TabIndex = 183
        Me.MaterialGroup.TabStop = False
        Me.MaterialGroup.Text = AppResources.FeatureGate.Language(22892)
        '
        'MaterialGrid
        '
        Me.MaterialGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.MaterialGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(22904), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MaterialGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.MaterialGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MaterialGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SupportColumn, Me.UnitColumn, Me.RemarkColumn, Me.CodeColumn})
        Me.MaterialGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MaterialGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.MaterialGrid.Location = New System.Drawing.Point(3, 17)
        Me.MaterialGrid.Name = AppResources.FeatureGate.Language(22920)
        Me.MaterialGrid.RowHeadersVisible = False
        Me.MaterialGrid.RowTemplate.Height = 23
        Me.MaterialGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MaterialGrid.Size = New System.Drawing.Size(273, 219)
        Me.MaterialGrid.TabIndex = 9
        '
        'SupportColumn
        '
        Me.SupportColumn.HeaderText = AppResources.FeatureGate.Language(22952)
        Me.SupportColumn.Name = AppResources.FeatureGate.Language(22960)
        Me.SupportColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SupportColumn.Width = 40
        '
        'UnitColumn
        '
        Me.UnitColumn.HeaderText = AppResources.FeatureGate.Language(23018)
        Me.UnitColumn.Name = AppResources.FeatureGate.Language(23028)
        Me.UnitColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.UnitColumn.Width = 75
        '
        'RemarkColumn
        '
        Me.RemarkColumn.HeaderText = AppResources.FeatureGate.Language(23038)
        Me.RemarkColumn.Name = AppResources.FeatureGate.Language(23048)
        Me.RemarkColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RemarkColumn.Width = 75
        '
        'CodeColumn
        '
        Me.CodeColumn.HeaderText = AppResources.FeatureGate.Language(23106)
        Me.CodeColumn.Name = AppResources.FeatureGate.Language(23116)
        Me.CodeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CodeColumn.Width = 60
        '
        'ForceGroup
        '
        Me.ForceGroup.Controls.Add(Me.ForceGrid)
        Me.ForceGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ForceGroup.Location = New System.Drawing.Point(3, 248)
        Me.ForceGroup.Name = AppResources.FeatureGate.Language(23174)
        Me.ForceGroup.Size = New System.Drawing.Size(279, 239)
        Me.ForceGroup.TabIndex = 190
        Me.ForceGroup.TabStop = False
        Me.ForceGroup.Text = AppResources.FeatureGate.Language(23200)
        '
        'ForceGrid
        '
        Me.ForceGrid.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.ForceGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(23212), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ForceGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.ForceGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ForceGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GradeColumn, Me.MaterialColumn, Me.QuantityColumn, Me.TotalColumn})
        Me.ForceGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ForceGrid.GridColor = System.Drawing.SystemColors.HighlightText
        Me.ForceGrid.Location = New System.Drawing.Point(3, 17)
        Me.ForceGrid.Name = AppResources.FeatureGate.Language(23228)
        Me.ForceGrid.RowHeadersVisible = False
        Me.ForceGrid.RowTemplate.Height = 23
        Me.ForceGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ForceGrid.Size = New System.Drawing.Size(273, 219)
        Me.ForceGrid.TabIndex = 9
        '
        'GradeColumn
        '
        Me.GradeColumn.HeaderText = AppResources.FeatureGate.Language(23260)
        Me.GradeColumn.Name = AppResources.FeatureGate.Language(23268)
        Me.GradeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GradeColumn.Width = 40
        '
        'MaterialColumn
        '
        Me.MaterialColumn.HeaderText = AppResources.FeatureGate.Language(23326)
        Me.MaterialColumn.Name = AppResources.FeatureGate.Language(23336)
        Me.MaterialColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MaterialColumn.Width = 75
        '
        'QuantityColumn
        '
        Me.QuantityColumn.HeaderText = AppResources.FeatureGate.Language(23394)
        Me.QuantityColumn.Name = AppResources.FeatureGate.Language(23404)
        Me.QuantityColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.QuantityColumn.Width = 75
        '
        'TotalColumn
        '
        Me.TotalColumn.HeaderText = AppResources.FeatureGate.Language(23462)
        Me.TotalColumn.Name = AppResources.FeatureGate.Language(23472)
        Me.TotalColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TotalColumn.Width = 60
        '
        'GetPreviewBox
        '
        Me.GetPreviewBox.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.GetPreviewBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPreviewBox.Location = New System.Drawing.Point(0, 0)
        Me.GetPreviewBox.Name = AppResources.FeatureGate.Language(23530)
        Me.GetPreviewBox.Size = New System.Drawing.Size(465, 536)
        Me.GetPreviewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.GetPreviewBox.TabIndex = 289
        Me.GetPreviewBox.TabStop = False
        '
        'DimensionsTab
        '
        Me.DimensionsTab.Controls.Add(Me.LowerSplitter)
        Me.DimensionsTab.Location = New System.Drawing.Point(4, 22)
        Me.DimensionsTab.Name = AppResources.FeatureGate.Language(23568)
        Me.DimensionsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DimensionsTab.Size = New System.Drawing.Size(586, 542)
        Me.DimensionsTab.TabIndex = 2
        Me.DimensionsTab.Text = AppResources.FeatureGate.Language(23588)
        Me.DimensionsTab.UseVisualStyleBackColor = True
        '
        'LowerSplitter
        '
        Me.LowerSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LowerSplitter.Location = New System.Drawing.Point(3, 3)
        Me.LowerSplitter.Name = AppResources.FeatureGate.Language(23600)
        Me.LowerSplitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'LowerSplitter.Panel1
        '
        Me.LowerSplitter.Panel1.Controls.Add(Me.FootingLayout)
        '
        'LowerSplitter.Panel2
        '
        Me.LowerSplitter.Panel2.Controls.Add(Me.DiagramBox)
        Me.LowerSplitter.Size = New System.Drawing.Size(580, 536)
        Me.LowerSplitter.SplitterDistance = 297
        Me.LowerSplitter.TabIndex = 0
        '
        'FootingLayout
        '
        Me.FootingLayout.ColumnCount = 1
        Me.FootingLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FootingLayout.Controls.Add(Me.DeckLayout, 0, 0)
        Me.FootingLayout.Controls.Add(Me.ButtonLayout2, 0, 1)
        Me.FootingLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FootingLayout.Location = New System.Drawing.Point(0, 0)
        Me.FootingLayout.Name = AppResources.FeatureGate.Language(23634)
        Me.FootingLayout.RowCount = 2
        Me.FootingLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FootingLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.FootingLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FootingLayout.Size = New System.Drawing.Size(580, 297)
        Me.FootingLayout.TabIndex = 255
        '
        'DeckLayout
        '
        Me.DeckLayout.ColumnCount = 2
        Me.DeckLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.45993!))
        Me.DeckLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.54007!))
        Me.DeckLayout.Controls.Add(Me.ResultsGroup, 0, 0)
        Me.DeckLayout.Controls.Add(Me.ReinforcementGroup, 1, 0)
        Me.DeckLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeckLayout.Location = New System.Drawing.Point(3, 3)
        Me.DeckLayout.Name = AppResources.FeatureGate.Language(23672)
        Me.DeckLayout.RowCount = 1
        Me.DeckLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DeckLayout.Size = New System.Drawing.Size(574, 251)
        Me.DeckLayout.TabIndex = 254
        '
        'ResultsGroup
        '
        Me.ResultsGroup.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ResultsGroup.Controls.Add(Me.ColumnLayout)
        Me.ResultsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGroup.Location = New System.Drawing.Point(3, 3)
        Me.ResultsGroup.Name = AppResources.FeatureGate.Language(23710)
        Me.ResultsGroup.Size = New System.Drawing.Size(364, 245)
        Me.ResultsGroup.TabIndex = 252
        Me.ResultsGroup.TabStop = False
        Me.ResultsGroup.Text = AppResources.FeatureGate.Language(23734)
        '
        'ColumnLayout
        '
        Me.ColumnLayout.ColumnCount = 1
        Me.ColumnLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ColumnLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ColumnLayout.Controls.Add(Me.BeamLayout, 0, 0)
        Me.ColumnLayout.Controls.Add(Me.ResultsGrid, 0, 1)
        Me.ColumnLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColumnLayout.Location = New System.Drawing.Point(3, 17)
        Me.ColumnLayout.Name = AppResources.FeatureGate.Language(23750)
        Me.ColumnLayout.RowCount = 2
        Me.ColumnLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.02715!))
        Me.ColumnLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 85.97285!))
        Me.ColumnLayout.Size = New System.Drawing.Size(358, 225)
        Me.ColumnLayout.TabIndex = 0
        '
        'BeamLayout
        '
        Me.BeamLayout.ColumnCount = 3
        Me.BeamLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.BeamLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.BeamLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.BeamLayout.Controls.Add(Me.RoundPierRadio, 2, 0)
        Me.BeamLayout.Controls.Add(Me.HollowPierRadio, 0, 0)
        Me.BeamLayout.Controls.Add(Me.RectPierRadio, 1, 0)
        Me.BeamLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BeamLayout.Location = New System.Drawing.Point(3, 3)
        Me.BeamLayout.Name = AppResources.FeatureGate.Language(23788)
        Me.BeamLayout.RowCount = 1
        Me.BeamLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BeamLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.BeamLayout.Size = New System.Drawing.Size(352, 25)
        Me.BeamLayout.TabIndex = 1
        '
        'RoundPierRadio
        '
        Me.RoundPierRadio.AutoSize = True
        Me.RoundPierRadio.Location = New System.Drawing.Point(237, 3)
        Me.RoundPierRadio.Name = AppResources.FeatureGate.Language(23826)
        Me.RoundPierRadio.Size = New System.Drawing.Size(89, 16)
        Me.RoundPierRadio.TabIndex = 2
        Me.RoundPierRadio.TabStop = True
        Me.RoundPierRadio.Text = AppResources.FeatureGate.Language(23854)
        Me.RoundPierRadio.UseVisualStyleBackColor = True
        '
        'HollowPierRadio
        '
        Me.HollowPierRadio.AutoSize = True
        Me.HollowPierRadio.Location = New System.Drawing.Point(3, 3)
        Me.HollowPierRadio.Name = AppResources.FeatureGate.Language(23870)
        Me.HollowPierRadio.Size = New System.Drawing.Size(89, 16)
        Me.HollowPierRadio.TabIndex = 0
        Me.HollowPierRadio.TabStop = True
        Me.HollowPierRadio.Text = AppResources.FeatureGate.Language(23898)
        Me.HollowPierRadio.UseVisualStyleBackColor = True
        '
        'RectPierRadio
        '
        Me.RectPierRadio.AutoSize = True
        Me.RectPierRadio.Location = New System.Drawing.Point(120, 3)
        Me.RectPierRadio.Name = AppResources.FeatureGate.Language(23914)
        Me.RectPierRadio.Size = New System.Drawing.Size(89, 16)
        Me.RectPierRadio.TabIndex = 1
        Me.RectPierRadio.TabStop = True
        Me.RectPierRadio.Text = AppResources.FeatureGate.Language(23942)
        Me.RectPierRadio.UseVisualStyleBackColor = True
        '
        'ResultsGrid
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(23958), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.ResultsGrid.ColumnHeadersHeight = 30
        Me.ResultsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ZDataColumn, Me.MirrorColumn, Me.DyDataColumn, Me.LeftDataColumn, Me.RightDataColumn})
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.Location = New System.Drawing.Point(3, 34)
        Me.ResultsGrid.Name = AppResources.FeatureGate.Language(23974)
        Me.ResultsGrid.RowHeadersVisible = False
        Me.ResultsGrid.RowTemplate.Height = 23
        Me.ResultsGrid.Size = New System.Drawing.Size(352, 188)
        Me.ResultsGrid.TabIndex = 0
        '
        'ZDataColumn
        '
        Me.ZDataColumn.HeaderText = AppResources.FeatureGate.Language(24006)
        Me.ZDataColumn.Name = AppResources.FeatureGate.Language(24018)
        Me.ZDataColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ZDataColumn.Width = 60
        '
        'MirrorColumn
        '
        Me.MirrorColumn.HeaderText = AppResources.FeatureGate.Language(24038)
        Me.MirrorColumn.Name = AppResources.FeatureGate.Language(24054)
        Me.MirrorColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MirrorColumn.Width = 70
        '
        'DyDataColumn
        '
        Me.DyDataColumn.HeaderText = AppResources.FeatureGate.Language(24112)
        Me.DyDataColumn.Name = AppResources.FeatureGate.Language(24130)
        Me.DyDataColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DyDataColumn.Width = 70
        '
        'LeftDataColumn
        '
        Me.LeftDataColumn.HeaderText = AppResources.FeatureGate.Language(24148)
        Me.LeftDataColumn.Name = AppResources.FeatureGate.Language(24174)
        Me.LeftDataColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LeftDataColumn.Width = 70
        '
        'RightDataColumn
        '
        Me.RightDataColumn.HeaderText = AppResources.FeatureGate.Language(24192)
        Me.RightDataColumn.Name = AppResources.FeatureGate.Language(24204)
        Me.RightDataColumn.Width = 60
        '
        'ReinforcementGroup
        '
        Me.ReinforcementGroup.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.ReinforcementGroup.Controls.Add(Me.ReinforcementGrid)
        Me.ReinforcementGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReinforcementGroup.Location = New System.Drawing.Point(373, 3)
        Me.ReinforcementGroup.Name = AppResources.FeatureGate.Language(24262)
        Me.ReinforcementGroup.Size = New System.Drawing.Size(198, 245)
        Me.ReinforcementGroup.TabIndex = 254
        Me.ReinforcementGroup.TabStop = False
        Me.ReinforcementGroup.Text = AppResources.FeatureGate.Language(24286)
        '
        'ReinforcementGrid
        '
        Me.ReinforcementGrid.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(24300), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ReinforcementGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.ReinforcementGrid.ColumnHeadersHeight = 48
        Me.ReinforcementGrid.Location = New System.Drawing.Point(9, 17)
        Me.ReinforcementGrid.Name = AppResources.FeatureGate.Language(24316)
        Me.ReinforcementGrid.RowHeadersVisible = False
        Me.ReinforcementGrid.RowTemplate.Height = 23
        Me.ReinforcementGrid.Size = New System.Drawing.Size(179, 222)
        Me.ReinforcementGrid.TabIndex = 0
        '
        'ButtonLayout2
        '
        Me.ButtonLayout2.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.ButtonLayout2.ColumnCount = 3
        Me.ButtonLayout2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayout2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayout2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 292.0!))
        Me.ButtonLayout2.Controls.Add(Me.StatusLabel, 0, 0)
        Me.ButtonLayout2.Controls.Add(Me.SelectorCombo, 1, 0)
        Me.ButtonLayout2.Controls.Add(Me.ConfirmButton2, 2, 0)
        Me.ButtonLayout2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLayout2.Location = New System.Drawing.Point(3, 260)
        Me.ButtonLayout2.Name = AppResources.FeatureGate.Language(24348)
        Me.ButtonLayout2.RowCount = 1
        Me.ButtonLayout2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayout2.Size = New System.Drawing.Size(574, 34)
        Me.ButtonLayout2.TabIndex = 257
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(24388), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusLabel.Location = New System.Drawing.Point(72, 7)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = AppResources.FeatureGate.Language(24422)
        Me.StatusLabel.Size = New System.Drawing.Size(65, 19)
        Me.StatusLabel.TabIndex = 288
        Me.StatusLabel.Text = AppResources.FeatureGate.Language(24438)
        '
        'SelectorCombo
        '
        Me.SelectorCombo.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.SelectorCombo.FormattingEnabled = True
        Me.SelectorCombo.Location = New System.Drawing.Point(144, 7)
        Me.SelectorCombo.Name = AppResources.FeatureGate.Language(24450)
        Me.SelectorCombo.Size = New System.Drawing.Size(135, 20)
        Me.SelectorCombo.TabIndex = 1
        '
        'ConfirmButton2
        '
        Me.ConfirmButton2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.ConfirmButton2.BackColor = System.Drawing.Color.Gold
        Me.ConfirmButton2.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(24472), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ConfirmButton2.ForeColor = System.Drawing.Color.Blue
        Me.ConfirmButton2.Location = New System.Drawing.Point(382, 3)
        Me.ConfirmButton2.Name = AppResources.FeatureGate.Language(24490)
        Me.ConfirmButton2.Size = New System.Drawing.Size(92, 28)
        Me.ConfirmButton2.TabIndex = 246
        Me.ConfirmButton2.Text = AppResources.FeatureGate.Language(24522)
        Me.ConfirmButton2.UseVisualStyleBackColor = False
        '
        'DiagramBox
        '
        Me.DiagramBox.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.DiagramBox.Location = New System.Drawing.Point(3, 3)
        Me.DiagramBox.Name = AppResources.FeatureGate.Language(24534)
        Me.DiagramBox.Size = New System.Drawing.Size(571, 229)
        Me.DiagramBox.TabIndex = 256
        Me.DiagramBox.TabStop = False
        '
        'ReportTab
        '
        Me.ReportTab.Controls.Add(Me.GetInputGroup)
        Me.ReportTab.Controls.Add(Me.GetOutputGroup)
        Me.ReportTab.Location = New System.Drawing.Point(4, 22)
        Me.ReportTab.Name = AppResources.FeatureGate.Language(24568)
        Me.ReportTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ReportTab.Size = New System.Drawing.Size(586, 542)
        Me.ReportTab.TabIndex = 3
        Me.ReportTab.Text = AppResources.FeatureGate.Language(24588)
        Me.ReportTab.UseVisualStyleBackColor = True
        '
        'GetInputGroup
        '
        Me.GetInputGroup.Controls.Add(Me.GetMainGrid)
        Me.GetInputGroup.Location = New System.Drawing.Point(26, 232)
        Me.GetInputGroup.Name = AppResources.FeatureGate.Language(24600)
        Me.GetInputGroup.Size = New System.Drawing.Size(512, 180)
        Me.GetInputGroup.TabIndex = 255
        Me.GetInputGroup.TabStop = False
        Me.GetInputGroup.Text = AppResources.FeatureGate.Language(24624)
        '
        'GetMainGrid
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(24646), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GetMainGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.GetMainGrid.ColumnHeadersHeight = 32
        Me.GetMainGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IndexColumn, Me.LengthColumn, Me.AreaColumn, Me.VolumeColumn, Me.PressureColumn, Me.CapacityColumn, Me.WeightColumn, Me.DensityColumn})
        Me.GetMainGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetMainGrid.Location = New System.Drawing.Point(3, 17)
        Me.GetMainGrid.Name = AppResources.FeatureGate.Language(24662)
        Me.GetMainGrid.RowHeadersVisible = False
        Me.GetMainGrid.RowTemplate.Height = 23
        Me.GetMainGrid.Size = New System.Drawing.Size(506, 160)
        Me.GetMainGrid.TabIndex = 1
        '
        'IndexColumn
        '
        Me.IndexColumn.HeaderText = AppResources.FeatureGate.Language(24694)
        Me.IndexColumn.Name = AppResources.FeatureGate.Language(24706)
        Me.IndexColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.IndexColumn.Width = 60
        '
        'LengthColumn
        '
        Me.LengthColumn.HeaderText = AppResources.FeatureGate.Language(24764)
        Me.LengthColumn.Name = AppResources.FeatureGate.Language(24776)
        Me.LengthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LengthColumn.Width = 60
        '
        'AreaColumn
        '
        Me.AreaColumn.HeaderText = AppResources.FeatureGate.Language(24834)
        Me.AreaColumn.Name = AppResources.FeatureGate.Language(24844)
        Me.AreaColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AreaColumn.Width = 60
        '
        'VolumeColumn
        '
        Me.VolumeColumn.HeaderText = AppResources.FeatureGate.Language(24902)
        Me.VolumeColumn.Name = AppResources.FeatureGate.Language(24912)
        Me.VolumeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.VolumeColumn.Width = 60
        '
        'PressureColumn
        '
        Me.PressureColumn.HeaderText = AppResources.FeatureGate.Language(24970)
        Me.PressureColumn.Name = AppResources.FeatureGate.Language(24984)
        Me.PressureColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PressureColumn.Width = 60
        '
        'CapacityColumn
        '
        Me.CapacityColumn.HeaderText = AppResources.FeatureGate.Language(25002)
        Me.CapacityColumn.Name = AppResources.FeatureGate.Language(25022)
        Me.CapacityColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CapacityColumn.Width = 60
        '
        'WeightColumn
        '
        Me.WeightColumn.HeaderText = AppResources.FeatureGate.Language(25040)
        Me.WeightColumn.Name = AppResources.FeatureGate.Language(25054)
        Me.WeightColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.WeightColumn.Width = 60
        '
        'DensityColumn
        '
        Me.DensityColumn.HeaderText = AppResources.FeatureGate.Language(25072)
        Me.DensityColumn.Name = AppResources.FeatureGate.Language(25092)
        Me.DensityColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DensityColumn.Width = 60
        '
        'GetOutputGroup
        '
        Me.GetOutputGroup.Controls.Add(Me.GetResultGrid)
        Me.GetOutputGroup.Location = New System.Drawing.Point(26, 30)
        Me.GetOutputGroup.Name = AppResources.FeatureGate.Language(25110)
        Me.GetOutputGroup.Size = New System.Drawing.Size(512, 182)
        Me.GetOutputGroup.TabIndex = 254
        Me.GetOutputGroup.TabStop = False
        Me.GetOutputGroup.Text = AppResources.FeatureGate.Language(25134)
        '
        'GetResultGrid
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(25156), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GetResultGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.GetResultGrid.ColumnHeadersHeight = 32
        Me.GetResultGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RatioColumn, Me.OffsetColumn, Me.SlopeColumn, Me.HeadColumn, Me.TailColumn, Me.BearingColumn, Me.TensionColumn, Me.SectionColumn})
        Me.GetResultGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetResultGrid.Location = New System.Drawing.Point(3, 17)
        Me.GetResultGrid.Name = AppResources.FeatureGate.Language(25172)
        Me.GetResultGrid.RowHeadersVisible = False
        Me.GetResultGrid.RowTemplate.Height = 23
        Me.GetResultGrid.Size = New System.Drawing.Size(506, 162)
        Me.GetResultGrid.TabIndex = 2
        '
        'RatioColumn
        '
        Me.RatioColumn.HeaderText = AppResources.FeatureGate.Language(25204)
        Me.RatioColumn.Name = AppResources.FeatureGate.Language(25216)
        Me.RatioColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RatioColumn.Width = 60
        '
        'OffsetColumn
        '
        Me.OffsetColumn.HeaderText = AppResources.FeatureGate.Language(25274)
        Me.OffsetColumn.Name = AppResources.FeatureGate.Language(25286)
        Me.OffsetColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.OffsetColumn.Width = 60
        '
        'SlopeColumn
        '
        Me.SlopeColumn.HeaderText = AppResources.FeatureGate.Language(25344)
        Me.SlopeColumn.Name = AppResources.FeatureGate.Language(25354)
        Me.SlopeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SlopeColumn.Width = 60
        '
        'HeadColumn
        '
        Me.HeadColumn.HeaderText = AppResources.FeatureGate.Language(25412)
        Me.HeadColumn.Name = AppResources.FeatureGate.Language(25422)
        Me.HeadColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.HeadColumn.Width = 60
        '
        'TailColumn
        '
        Me.TailColumn.HeaderText = AppResources.FeatureGate.Language(25480)
        Me.TailColumn.Name = AppResources.FeatureGate.Language(25494)
        Me.TailColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TailColumn.Width = 60
        '
        'BearingColumn
        '
        Me.BearingColumn.HeaderText = AppResources.FeatureGate.Language(25552)
        Me.BearingColumn.Name = AppResources.FeatureGate.Language(25572)
        Me.BearingColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.BearingColumn.Width = 60
        '
        'TensionColumn
        '
        Me.TensionColumn.HeaderText = AppResources.FeatureGate.Language(25630)
        Me.TensionColumn.Name = AppResources.FeatureGate.Language(25644)
        Me.TensionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TensionColumn.Width = 60
        '
        'SectionColumn
        '
        Me.SectionColumn.HeaderText = AppResources.FeatureGate.Language(25702)
        Me.SectionColumn.Name = AppResources.FeatureGate.Language(25722)
        Me.SectionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionColumn.Width = 60
        '
        'DataTab
        '
        Me.DataTab.Controls.Add(Me.GetSummaryGroup)
        Me.DataTab.Location = New System.Drawing.Point(4, 22)
        Me.DataTab.Name = AppResources.FeatureGate.Language(25780)
        Me.DataTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DataTab.Size = New System.Drawing.Size(586, 542)
        Me.DataTab.TabIndex = 4
        Me.DataTab.Text = AppResources.FeatureGate.Language(25800)
        Me.DataTab.UseVisualStyleBackColor = True
        '
        'GetSummaryGroup
        '
        Me.GetSummaryGroup.Controls.Add(Me.GetMidBeamGrid)
        Me.GetSummaryGroup.Location = New System.Drawing.Point(25, 17)
        Me.GetSummaryGroup.Name = AppResources.FeatureGate.Language(25812)
        Me.GetSummaryGroup.Size = New System.Drawing.Size(543, 253)
        Me.GetSummaryGroup.TabIndex = 230
        Me.GetSummaryGroup.TabStop = False
        Me.GetSummaryGroup.Text = AppResources.FeatureGate.Language(25836)
        '
        'GetMidBeamGrid
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(25848), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GetMidBeamGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.GetMidBeamGrid.ColumnHeadersHeight = 48
        Me.GetMidBeamGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SectionYColumn, Me.SectionDxColumn, Me.SectionDzColumn, Me.SectionSlopeColumn, Me.FrontShapeColumn, Me.FrontWidthColumn, Me.LateralShapeColumn, Me.LateralWidthColumn, Me.MidBeamColumn})
        Me.GetMidBeamGrid.Location = New System.Drawing.Point(8, 20)
        Me.GetMidBeamGrid.Name = AppResources.FeatureGate.Language(25864)
        Me.GetMidBeamGrid.RowHeadersVisible = False
        Me.GetMidBeamGrid.RowTemplate.Height = 23
        Me.GetMidBeamGrid.Size = New System.Drawing.Size(512, 222)
        Me.GetMidBeamGrid.TabIndex = 2
        '
        'SectionYColumn
        '
        Me.SectionYColumn.HeaderText = AppResources.FeatureGate.Language(25896)
        Me.SectionYColumn.Name = AppResources.FeatureGate.Language(25908)
        Me.SectionYColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionYColumn.Width = 50
        '
        'SectionDxColumn
        '
        Me.SectionDxColumn.HeaderText = AppResources.FeatureGate.Language(25966)
        Me.SectionDxColumn.Name = AppResources.FeatureGate.Language(25980)
        Me.SectionDxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionDxColumn.Width = 50
        '
        'SectionDzColumn
        '
        Me.SectionDzColumn.HeaderText = AppResources.FeatureGate.Language(26038)
        Me.SectionDzColumn.Name = AppResources.FeatureGate.Language(26052)
        Me.SectionDzColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionDzColumn.Width = 50
        '
        'SectionSlopeColumn
        '
        Me.SectionSlopeColumn.HeaderText = AppResources.FeatureGate.Language(26110)
        Me.SectionSlopeColumn.Name = AppResources.FeatureGate.Language(26132)
        Me.SectionSlopeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionSlopeColumn.Width = 55
        '
        'FrontShapeColumn
        '
        Me.FrontShapeColumn.HeaderText = AppResources.FeatureGate.Language(26190)
        Me.FrontShapeColumn.Name = AppResources.FeatureGate.Language(26218)
        Me.FrontShapeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FrontShapeColumn.Width = 55
        '
        'FrontWidthColumn
        '
        Me.FrontWidthColumn.HeaderText = AppResources.FeatureGate.Language(26236)
        Me.FrontWidthColumn.Name = AppResources.FeatureGate.Language(26258)
        Me.FrontWidthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FrontWidthColumn.Width = 55
        '
        'LateralShapeColumn
        '
        Me.LateralShapeColumn.HeaderText = AppResources.FeatureGate.Language(26278)
        Me.LateralShapeColumn.Name = AppResources.FeatureGate.Language(26306)
        Me.LateralShapeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LateralShapeColumn.Width = 55
        '
        'LateralWidthColumn
        '
        Me.LateralWidthColumn.HeaderText = AppResources.FeatureGate.Language(26326)
        Me.LateralWidthColumn.Name = AppResources.FeatureGate.Language(26348)
        Me.LateralWidthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LateralWidthColumn.Width = 55
        '
        'MidBeamColumn
        '
        Me.MidBeamColumn.HeaderText = AppResources.FeatureGate.Language(26368)
        Me.MidBeamColumn.Name = AppResources.FeatureGate.Language(26396)
        Me.MidBeamColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MidBeamColumn.Width = 55
        '
        'AddButton
        '
        Me.AddButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.AddButton.BackColor = System.Drawing.Color.Orange
        Me.AddButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(26416), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddButton.Location = New System.Drawing.Point(365, 3)
        Me.AddButton.Name = AppResources.FeatureGate.Language(26450)
        Me.AddButton.Size = New System.Drawing.Size(74, 28)
        Me.AddButton.TabIndex = 244
        Me.AddButton.Text = AppResources.FeatureGate.Language(26470)
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'ConcreteGradeCombo
        '
        Me.ConcreteGradeCombo.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ConcreteGradeCombo.BackColor = System.Drawing.Color.LightCyan
        Me.ConcreteGradeCombo.FormattingEnabled = True
        Me.ConcreteGradeCombo.Location = New System.Drawing.Point(268, 7)
        Me.ConcreteGradeCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.ConcreteGradeCombo.Name = AppResources.FeatureGate.Language(26482)
        Me.ConcreteGradeCombo.Size = New System.Drawing.Size(70, 20)
        Me.ConcreteGradeCombo.TabIndex = 271
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.ConfirmButton.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.ConfirmButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(26504), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ConfirmButton.ForeColor = System.Drawing.Color.Blue
        Me.ConfirmButton.Location = New System.Drawing.Point(493, 3)
        Me.ConfirmButton.Name = AppResources.FeatureGate.Language(26538)
        Me.ConfirmButton.Size = New System.Drawing.Size(74, 28)
        Me.ConfirmButton.TabIndex = 240
        Me.ConfirmButton.Text = AppResources.FeatureGate.Language(26558)
        Me.ConfirmButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.CancelButton.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(26568), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CancelButton.ForeColor = System.Drawing.Color.Blue
        Me.CancelButton.Location = New System.Drawing.Point(620, 3)
        Me.CancelButton.Name = AppResources.FeatureGate.Language(26602)
        Me.CancelButton.Size = New System.Drawing.Size(76, 28)
        Me.CancelButton.TabIndex = 241
        Me.CancelButton.Text = AppResources.FeatureGate.Language(26630)
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'SteelGradeCombo
        '
        Me.SteelGradeCombo.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.SteelGradeCombo.BackColor = System.Drawing.Color.LightCyan
        Me.SteelGradeCombo.FormattingEnabled = True
        Me.SteelGradeCombo.Location = New System.Drawing.Point(80, 7)
        Me.SteelGradeCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.SteelGradeCombo.Name = AppResources.FeatureGate.Language(26640)
        Me.SteelGradeCombo.Size = New System.Drawing.Size(128, 20)
        Me.SteelGradeCombo.TabIndex = 285
        '
        'MainLayout
        '
        Me.MainLayout.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.MainLayout.ColumnCount = 7
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayout.Controls.Add(Me.ConfirmButton, 5, 0)
        Me.MainLayout.Controls.Add(Me.TitleLabel, 2, 0)
        Me.MainLayout.Controls.Add(Me.CancelButton, 6, 0)
        Me.MainLayout.Controls.Add(Me.UnitLabel, 0, 0)
        Me.MainLayout.Controls.Add(Me.AddButton, 4, 0)
        Me.MainLayout.Controls.Add(Me.ConcreteGradeCombo, 3, 0)
        Me.MainLayout.Controls.Add(Me.SteelGradeCombo, 1, 0)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(3, 3)
        Me.MainLayout.Name = AppResources.FeatureGate.Language(26668)
        Me.MainLayout.RowCount = 1
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Size = New System.Drawing.Size(723, 34)
        Me.MainLayout.TabIndex = 287
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(26706), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleLabel.Location = New System.Drawing.Point(213, 7)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = AppResources.FeatureGate.Language(26740)
        Me.TitleLabel.Size = New System.Drawing.Size(51, 19)
        Me.TitleLabel.TabIndex = 287
        Me.TitleLabel.Text = AppResources.FeatureGate.Language(26756)
        '
        'UnitLabel
        '
        Me.UnitLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Font = New System.Drawing.Font(AppResources.FeatureGate.Language(26766), 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UnitLabel.ForeColor = System.Drawing.Color.Blue
        Me.UnitLabel.Location = New System.Drawing.Point(11, 7)
        Me.UnitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.UnitLabel.Name = AppResources.FeatureGate.Language(26800)
        Me.UnitLabel.Size = New System.Drawing.Size(65, 19)
        Me.UnitLabel.TabIndex = 287
        Me.UnitLabel.Text = AppResources.FeatureGate.Language(26816)
        '
        'BearingLayout
        '
        Me.BearingLayout.ColumnCount = 1
        Me.BearingLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.BearingLayout.Controls.Add(Me.MainTabs, 0, 1)
        Me.BearingLayout.Controls.Add(Me.MainLayout, 0, 0)
        Me.BearingLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BearingLayout.Location = New System.Drawing.Point(0, 0)
        Me.BearingLayout.Name = AppResources.FeatureGate.Language(26828)
        Me.BearingLayout.RowCount = 2
        Me.BearingLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.514658!))
        Me.BearingLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 93.48534!))
        Me.BearingLayout.Size = New System.Drawing.Size(729, 614)
        Me.BearingLayout.TabIndex = 287
        '
        '桥墩结构
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(729, 614)
        Me.Controls.Add(Me.BearingLayout)
        Me.Name = AppResources.FeatureGate.Language(26866)
        Me.Text = AppResources.FeatureGate.Language(26878)
        Me.MainTabs.ResumeLayout(False)
        Me.PierTab.ResumeLayout(False)
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        Me.MainSplitter.ResumeLayout(False)
        Me.InputLayout.ResumeLayout(False)
        Me.ContentLayout.ResumeLayout(False)
        Me.ContentLayout.PerformLayout()
        Me.LoadLayout.ResumeLayout(False)
        Me.SpanGroup.ResumeLayout(False)
        CType(Me.SpanGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LoadingGroup.ResumeLayout(False)
        CType(Me.LoadGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PierPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataTab2.ResumeLayout(False)
        Me.SectionSplitter.Panel1.ResumeLayout(False)
        Me.SectionSplitter.Panel2.ResumeLayout(False)
        Me.SectionSplitter.ResumeLayout(False)
        Me.ResultLayout.ResumeLayout(False)
        Me.ButtonLayout.ResumeLayout(False)
        Me.ButtonLayout.PerformLayout()
        Me.RootLayout.ResumeLayout(False)
        Me.MaterialGroup.ResumeLayout(False)
        CType(Me.MaterialGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ForceGroup.ResumeLayout(False)
        CType(Me.ForceGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GetPreviewBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DimensionsTab.ResumeLayout(False)
        Me.LowerSplitter.Panel1.ResumeLayout(False)
        Me.LowerSplitter.Panel2.ResumeLayout(False)
        Me.LowerSplitter.ResumeLayout(False)
        Me.FootingLayout.ResumeLayout(False)
        Me.DeckLayout.ResumeLayout(False)
        Me.ResultsGroup.ResumeLayout(False)
        Me.ColumnLayout.ResumeLayout(False)
        Me.BeamLayout.ResumeLayout(False)
        Me.BeamLayout.PerformLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReinforcementGroup.ResumeLayout(False)
        CType(Me.ReinforcementGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonLayout2.ResumeLayout(False)
        Me.ButtonLayout2.PerformLayout()
        CType(Me.DiagramBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReportTab.ResumeLayout(False)
        Me.GetInputGroup.ResumeLayout(False)
        CType(Me.GetMainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetOutputGroup.ResumeLayout(False)
        CType(Me.GetResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataTab.ResumeLayout(False)
        Me.GetSummaryGroup.ResumeLayout(False)
        CType(Me.GetMidBeamGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        Me.MainLayout.PerformLayout()
        Me.BearingLayout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents PierTab As System.Windows.Forms.TabPage
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents InputLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContentLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AutoCalcCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CalculateButton As System.Windows.Forms.Button
    Friend WithEvents LoadLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SpanGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SpanGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PathColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DepthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WidthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoadingGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LoadGrid As System.Windows.Forms.DataGridView
    Friend WithEvents HeightColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoadColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StressColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SpanColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PierPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DataTab2 As System.Windows.Forms.TabPage
    Friend WithEvents SectionSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents ResultLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ShowLoadsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents RootLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MaterialGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MaterialGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SupportColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UnitColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RemarkColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ForceGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ForceGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GradeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MaterialColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QuantityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GetPreviewBox As System.Windows.Forms.PictureBox
    Friend WithEvents DimensionsTab As System.Windows.Forms.TabPage
    Friend WithEvents LowerSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents FootingLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DeckLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ResultsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BeamLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RoundPierRadio As System.Windows.Forms.RadioButton
    Friend WithEvents HollowPierRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RectPierRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ZDataColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MirrorColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DyDataColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LeftDataColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RightDataColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReinforcementGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ReinforcementGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonLayout2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SelectorCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ConfirmButton2 As System.Windows.Forms.Button
    Friend WithEvents DiagramBox As System.Windows.Forms.PictureBox
    Friend WithEvents ReportTab As System.Windows.Forms.TabPage
    Friend WithEvents GetInputGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GetMainGrid As System.Windows.Forms.DataGridView
    Friend WithEvents IndexColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LengthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AreaColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VolumeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PressureColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CapacityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WeightColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DensityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GetOutputGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GetResultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents RatioColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OffsetColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SlopeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HeadColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TailColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BearingColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TensionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataTab As System.Windows.Forms.TabPage
    Friend WithEvents GetSummaryGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GetMidBeamGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SectionYColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionDxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionDzColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectionSlopeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrontShapeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrontWidthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LateralShapeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LateralWidthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MidBeamColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ConcreteGradeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents SteelGradeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents BearingLayout As System.Windows.Forms.TableLayoutPanel
End Class
