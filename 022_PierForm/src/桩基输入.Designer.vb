<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 桩基输入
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
        Me.UltrasonicPipeThicknessBox = New System.Windows.Forms.TextBox()
        Me.HoopToPileTopBox = New System.Windows.Forms.TextBox()
        Me.MainBarDoubleBox = New System.Windows.Forms.TextBox()
        Me.UltrasonicPipeTypeBox = New System.Windows.Forms.ComboBox()
        Me.UltrasonicPipeDiameterBox = New System.Windows.Forms.TextBox()
        Me.MainBarLowDyBox = New System.Windows.Forms.TextBox()
        Me.MainBarLowDxBox = New System.Windows.Forms.TextBox()
        Me.NetCoverSetBox = New System.Windows.Forms.ComboBox()
        Me.SecondBarSiteBox = New System.Windows.Forms.ComboBox()
        Me.ScrewBarDenseSpaceBox = New System.Windows.Forms.TextBox()
        Me.ScrewBarDenseRangeBox = New System.Windows.Forms.TextBox()
        Me.SecondBarHookLengthBox = New System.Windows.Forms.TextBox()
        Me.ScrewBarSpaceBox = New System.Windows.Forms.TextBox()
        Me.SecondBarLengthBox = New System.Windows.Forms.TextBox()
        Me.ScrewBarDiameterBox = New System.Windows.Forms.TextBox()
        Me.SecondBarCountBox = New System.Windows.Forms.TextBox()
        Me.MainBarHeadAngleBox = New System.Windows.Forms.TextBox()
        Me.SecondBarDiameterBox = New System.Windows.Forms.TextBox()
        Me.MainBarToPileTopBox = New System.Windows.Forms.TextBox()
        Me.MainBarHookLengthBox = New System.Windows.Forms.TextBox()
        Me.HoopHeadLengthBox = New System.Windows.Forms.TextBox()
        Me.MainBarLengthBox = New System.Windows.Forms.TextBox()
        Me.HoopSpaceBox = New System.Windows.Forms.TextBox()
        Me.MainBarCountBox = New System.Windows.Forms.TextBox()
        Me.HoopDiameterBox = New System.Windows.Forms.TextBox()
        Me.MainBarDiameterBox = New System.Windows.Forms.TextBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PileParametersGroupBox = New System.Windows.Forms.GroupBox()
        Me.ParameterLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FieldLabel9 = New System.Windows.Forms.Label()
        Me.FieldLabel8 = New System.Windows.Forms.Label()
        Me.FieldLabel6 = New System.Windows.Forms.Label()
        Me.FieldLabel5 = New System.Windows.Forms.Label()
        Me.FieldLabel4 = New System.Windows.Forms.Label()
        Me.FieldLabel3 = New System.Windows.Forms.Label()
        Me.FieldLabel2 = New System.Windows.Forms.Label()
        Me.FieldLabel1 = New System.Windows.Forms.Label()
        Me.ConcreteTypeBox = New System.Windows.Forms.ComboBox()
        Me.PileTypeBox = New System.Windows.Forms.ComboBox()
        Me.CutTopHBox = New System.Windows.Forms.TextBox()
        Me.LayerHeightBox = New System.Windows.Forms.TextBox()
        Me.DiameterBox = New System.Windows.Forms.TextBox()
        Me.PierConstructionBox = New System.Windows.Forms.ComboBox()
        Me.HoleDiameterBox = New System.Windows.Forms.TextBox()
        Me.HeadInBox = New System.Windows.Forms.TextBox()
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FillDefaultsButton = New System.Windows.Forms.Button()
        Me.DimensionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.DimensionsLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FieldLabel35 = New System.Windows.Forms.Label()
        Me.FieldLabel34 = New System.Windows.Forms.Label()
        Me.FieldLabel33 = New System.Windows.Forms.Label()
        Me.FieldLabel32 = New System.Windows.Forms.Label()
        Me.FieldLabel31 = New System.Windows.Forms.Label()
        Me.FieldLabel30 = New System.Windows.Forms.Label()
        Me.FieldLabel29 = New System.Windows.Forms.Label()
        Me.FieldLabel28 = New System.Windows.Forms.Label()
        Me.FieldLabel27 = New System.Windows.Forms.Label()
        Me.FieldLabel26 = New System.Windows.Forms.Label()
        Me.FieldLabel25 = New System.Windows.Forms.Label()
        Me.FieldLabel24 = New System.Windows.Forms.Label()
        Me.FieldLabel23 = New System.Windows.Forms.Label()
        Me.FieldLabel22 = New System.Windows.Forms.Label()
        Me.FieldLabel21 = New System.Windows.Forms.Label()
        Me.FieldLabel20 = New System.Windows.Forms.Label()
        Me.FieldLabel19 = New System.Windows.Forms.Label()
        Me.FieldLabel18 = New System.Windows.Forms.Label()
        Me.FieldLabel17 = New System.Windows.Forms.Label()
        Me.FieldLabel16 = New System.Windows.Forms.Label()
        Me.FieldLabel15 = New System.Windows.Forms.Label()
        Me.FieldLabel14 = New System.Windows.Forms.Label()
        Me.FieldLabel13 = New System.Windows.Forms.Label()
        Me.FieldLabel12 = New System.Windows.Forms.Label()
        Me.FieldLabel11 = New System.Windows.Forms.Label()
        Me.FieldLabel10 = New System.Windows.Forms.Label()
        Me.PileParametersGroupBox.SuspendLayout()
        Me.ParameterLayoutPanel.SuspendLayout()
        Me.MainLayoutPanel.SuspendLayout()
        Me.ButtonLayoutPanel.SuspendLayout()
        Me.DimensionsGroupBox.SuspendLayout()
        Me.DimensionsLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltrasonicPipeThicknessBox
        '
        Me.UltrasonicPipeThicknessBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltrasonicPipeThicknessBox.BackColor = System.Drawing.Color.LightCyan
        Me.UltrasonicPipeThicknessBox.Location = New System.Drawing.Point(398, 340)
        Me.UltrasonicPipeThicknessBox.Margin = New System.Windows.Forms.Padding(0)
        Me.UltrasonicPipeThicknessBox.Name = "TxtUltrasonicDd"
        Me.UltrasonicPipeThicknessBox.Size = New System.Drawing.Size(98, 21)
        Me.UltrasonicPipeThicknessBox.TabIndex = 175
        '
        'HoopToPileTopBox
        '
        Me.HoopToPileTopBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HoopToPileTopBox.BackColor = System.Drawing.Color.LightCyan
        Me.HoopToPileTopBox.Location = New System.Drawing.Point(398, 115)
        Me.HoopToPileTopBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HoopToPileTopBox.Name = "TextHoopToPileTop"
        Me.HoopToPileTopBox.Size = New System.Drawing.Size(98, 21)
        Me.HoopToPileTopBox.TabIndex = 173
        '
        'MainBarDoubleBox
        '
        Me.MainBarDoubleBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarDoubleBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarDoubleBox.Location = New System.Drawing.Point(150, 31)
        Me.MainBarDoubleBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarDoubleBox.Name = "TextBoxBarDouble"
        Me.MainBarDoubleBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarDoubleBox.TabIndex = 172
        '
        'UltrasonicPipeTypeBox
        '
        Me.UltrasonicPipeTypeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltrasonicPipeTypeBox.BackColor = System.Drawing.Color.LightCyan
        Me.UltrasonicPipeTypeBox.FormattingEnabled = True
        Me.UltrasonicPipeTypeBox.Location = New System.Drawing.Point(398, 284)
        Me.UltrasonicPipeTypeBox.Margin = New System.Windows.Forms.Padding(0)
        Me.UltrasonicPipeTypeBox.Name = "CobUltrasonic"
        Me.UltrasonicPipeTypeBox.Size = New System.Drawing.Size(98, 20)
        Me.UltrasonicPipeTypeBox.TabIndex = 170
        '
        'UltrasonicPipeDiameterBox
        '
        Me.UltrasonicPipeDiameterBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltrasonicPipeDiameterBox.BackColor = System.Drawing.Color.LightCyan
        Me.UltrasonicPipeDiameterBox.Location = New System.Drawing.Point(398, 311)
        Me.UltrasonicPipeDiameterBox.Margin = New System.Windows.Forms.Padding(0)
        Me.UltrasonicPipeDiameterBox.Name = "TxtUltrasonicD"
        Me.UltrasonicPipeDiameterBox.Size = New System.Drawing.Size(98, 21)
        Me.UltrasonicPipeDiameterBox.TabIndex = 167
        '
        'MainBarLowDyBox
        '
        Me.MainBarLowDyBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarLowDyBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarLowDyBox.Location = New System.Drawing.Point(398, 31)
        Me.MainBarLowDyBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarLowDyBox.Name = "TMainBarLowDy"
        Me.MainBarLowDyBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarLowDyBox.TabIndex = 165
        '
        'MainBarLowDxBox
        '
        Me.MainBarLowDxBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarLowDxBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarLowDxBox.Location = New System.Drawing.Point(398, 3)
        Me.MainBarLowDxBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarLowDxBox.Name = "TMainBarLowDx"
        Me.MainBarLowDxBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarLowDxBox.TabIndex = 163
        '
        'NetCoverSetBox
        '
        Me.NetCoverSetBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NetCoverSetBox.BackColor = System.Drawing.Color.LightCyan
        Me.NetCoverSetBox.FormattingEnabled = True
        Me.NetCoverSetBox.Location = New System.Drawing.Point(150, 340)
        Me.NetCoverSetBox.Margin = New System.Windows.Forms.Padding(0)
        Me.NetCoverSetBox.Name = "T_NetDistanceSet"
        Me.NetCoverSetBox.Size = New System.Drawing.Size(98, 20)
        Me.NetCoverSetBox.TabIndex = 162
        '
        'SecondBarSiteBox
        '
        Me.SecondBarSiteBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondBarSiteBox.BackColor = System.Drawing.Color.LightCyan
        Me.SecondBarSiteBox.FormattingEnabled = True
        Me.SecondBarSiteBox.Location = New System.Drawing.Point(150, 256)
        Me.SecondBarSiteBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondBarSiteBox.Name = "T_SecondBarSite"
        Me.SecondBarSiteBox.Size = New System.Drawing.Size(98, 20)
        Me.SecondBarSiteBox.TabIndex = 161
        '
        'ScrewBarDenseSpaceBox
        '
        Me.ScrewBarDenseSpaceBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScrewBarDenseSpaceBox.BackColor = System.Drawing.Color.LightCyan
        Me.ScrewBarDenseSpaceBox.Location = New System.Drawing.Point(398, 255)
        Me.ScrewBarDenseSpaceBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ScrewBarDenseSpaceBox.Name = "T_ScrewBarDenseSpace"
        Me.ScrewBarDenseSpaceBox.Size = New System.Drawing.Size(98, 21)
        Me.ScrewBarDenseSpaceBox.TabIndex = 153
        '
        'ScrewBarDenseRangeBox
        '
        Me.ScrewBarDenseRangeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScrewBarDenseRangeBox.BackColor = System.Drawing.Color.LightCyan
        Me.ScrewBarDenseRangeBox.Location = New System.Drawing.Point(398, 227)
        Me.ScrewBarDenseRangeBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ScrewBarDenseRangeBox.Name = "T_ScrewBarDenseRange"
        Me.ScrewBarDenseRangeBox.Size = New System.Drawing.Size(98, 21)
        Me.ScrewBarDenseRangeBox.TabIndex = 149
        '
        'SecondBarHookLengthBox
        '
        Me.SecondBarHookLengthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondBarHookLengthBox.BackColor = System.Drawing.Color.LightCyan
        Me.SecondBarHookLengthBox.Location = New System.Drawing.Point(150, 227)
        Me.SecondBarHookLengthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondBarHookLengthBox.Name = "T_SecondbarHeadLength"
        Me.SecondBarHookLengthBox.Size = New System.Drawing.Size(98, 21)
        Me.SecondBarHookLengthBox.TabIndex = 147
        '
        'ScrewBarSpaceBox
        '
        Me.ScrewBarSpaceBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScrewBarSpaceBox.BackColor = System.Drawing.Color.LightCyan
        Me.ScrewBarSpaceBox.Location = New System.Drawing.Point(398, 199)
        Me.ScrewBarSpaceBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ScrewBarSpaceBox.Name = "T_ScrewBarSpace"
        Me.ScrewBarSpaceBox.Size = New System.Drawing.Size(98, 21)
        Me.ScrewBarSpaceBox.TabIndex = 145
        '
        'SecondBarLengthBox
        '
        Me.SecondBarLengthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondBarLengthBox.BackColor = System.Drawing.Color.LightCyan
        Me.SecondBarLengthBox.Location = New System.Drawing.Point(150, 199)
        Me.SecondBarLengthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondBarLengthBox.Name = "T_SecondBarLength"
        Me.SecondBarLengthBox.Size = New System.Drawing.Size(98, 21)
        Me.SecondBarLengthBox.TabIndex = 143
        '
        'ScrewBarDiameterBox
        '
        Me.ScrewBarDiameterBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScrewBarDiameterBox.BackColor = System.Drawing.Color.LightCyan
        Me.ScrewBarDiameterBox.Location = New System.Drawing.Point(398, 171)
        Me.ScrewBarDiameterBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ScrewBarDiameterBox.Name = "T_ScrewBarDiameter"
        Me.ScrewBarDiameterBox.Size = New System.Drawing.Size(98, 21)
        Me.ScrewBarDiameterBox.TabIndex = 141
        '
        'SecondBarCountBox
        '
        Me.SecondBarCountBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondBarCountBox.BackColor = System.Drawing.Color.LightCyan
        Me.SecondBarCountBox.Location = New System.Drawing.Point(150, 171)
        Me.SecondBarCountBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondBarCountBox.Name = "T_SecondBarCount"
        Me.SecondBarCountBox.Size = New System.Drawing.Size(98, 21)
        Me.SecondBarCountBox.TabIndex = 139
        '
        'MainBarHeadAngleBox
        '
        Me.MainBarHeadAngleBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarHeadAngleBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarHeadAngleBox.Location = New System.Drawing.Point(150, 311)
        Me.MainBarHeadAngleBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarHeadAngleBox.Name = "T_MainBarHeadAngle"
        Me.MainBarHeadAngleBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarHeadAngleBox.TabIndex = 137
        '
        'SecondBarDiameterBox
        '
        Me.SecondBarDiameterBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondBarDiameterBox.BackColor = System.Drawing.Color.LightCyan
        Me.SecondBarDiameterBox.Location = New System.Drawing.Point(150, 143)
        Me.SecondBarDiameterBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondBarDiameterBox.Name = "T_SecondBarDiameter"
        Me.SecondBarDiameterBox.Size = New System.Drawing.Size(98, 21)
        Me.SecondBarDiameterBox.TabIndex = 135
        '
        'MainBarToPileTopBox
        '
        Me.MainBarToPileTopBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarToPileTopBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarToPileTopBox.Location = New System.Drawing.Point(150, 283)
        Me.MainBarToPileTopBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarToPileTopBox.Name = "T_MainBarToPileTop"
        Me.MainBarToPileTopBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarToPileTopBox.TabIndex = 133
        '
        'MainBarHookLengthBox
        '
        Me.MainBarHookLengthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarHookLengthBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarHookLengthBox.Location = New System.Drawing.Point(150, 115)
        Me.MainBarHookLengthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarHookLengthBox.Name = "T_MainBarHeadLength"
        Me.MainBarHookLengthBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarHookLengthBox.TabIndex = 131
        '
        'HoopHeadLengthBox
        '
        Me.HoopHeadLengthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HoopHeadLengthBox.BackColor = System.Drawing.Color.LightCyan
        Me.HoopHeadLengthBox.Location = New System.Drawing.Point(398, 143)
        Me.HoopHeadLengthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HoopHeadLengthBox.Name = "T_HoopHeadLength"
        Me.HoopHeadLengthBox.Size = New System.Drawing.Size(98, 21)
        Me.HoopHeadLengthBox.TabIndex = 129
        '
        'MainBarLengthBox
        '
        Me.MainBarLengthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarLengthBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarLengthBox.Location = New System.Drawing.Point(150, 87)
        Me.MainBarLengthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarLengthBox.Name = "T_mainBarLength"
        Me.MainBarLengthBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarLengthBox.TabIndex = 127
        '
        'HoopSpaceBox
        '
        Me.HoopSpaceBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HoopSpaceBox.BackColor = System.Drawing.Color.LightCyan
        Me.HoopSpaceBox.Location = New System.Drawing.Point(398, 87)
        Me.HoopSpaceBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HoopSpaceBox.Name = "T_HoopSpace"
        Me.HoopSpaceBox.Size = New System.Drawing.Size(98, 21)
        Me.HoopSpaceBox.TabIndex = 125
        '
        'MainBarCountBox
        '
        Me.MainBarCountBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarCountBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarCountBox.Location = New System.Drawing.Point(150, 59)
        Me.MainBarCountBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarCountBox.Name = "T_MainBarCount"
        Me.MainBarCountBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarCountBox.TabIndex = 123
        '
        'HoopDiameterBox
        '
        Me.HoopDiameterBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HoopDiameterBox.BackColor = System.Drawing.Color.LightCyan
        Me.HoopDiameterBox.Location = New System.Drawing.Point(398, 59)
        Me.HoopDiameterBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HoopDiameterBox.Name = "T_HoopDiameter"
        Me.HoopDiameterBox.Size = New System.Drawing.Size(98, 21)
        Me.HoopDiameterBox.TabIndex = 121
        '
        'MainBarDiameterBox
        '
        Me.MainBarDiameterBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainBarDiameterBox.BackColor = System.Drawing.Color.LightCyan
        Me.MainBarDiameterBox.Location = New System.Drawing.Point(150, 3)
        Me.MainBarDiameterBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MainBarDiameterBox.Name = "T_MainBarDiameter"
        Me.MainBarDiameterBox.Size = New System.Drawing.Size(98, 21)
        Me.MainBarDiameterBox.TabIndex = 119
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.BackColor = System.Drawing.Color.Gold
        Me.SaveButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SaveButton.Location = New System.Drawing.Point(37, 3)
        Me.SaveButton.Name = "ButtonSave"
        Me.SaveButton.Size = New System.Drawing.Size(92, 28)
        Me.SaveButton.TabIndex = 255
        Me.SaveButton.Text = "保存(&S)"
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.BackColor = System.Drawing.Color.Gold
        Me.CloseButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CloseButton.Location = New System.Drawing.Point(372, 3)
        Me.CloseButton.Name = "ButtonClose"
        Me.CloseButton.Size = New System.Drawing.Size(92, 28)
        Me.CloseButton.TabIndex = 256
        Me.CloseButton.Text = "确定(&D)"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'PileParametersGroupBox
        '
        Me.PileParametersGroupBox.Controls.Add(Me.ParameterLayoutPanel)
        Me.PileParametersGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PileParametersGroupBox.Location = New System.Drawing.Point(3, 46)
        Me.PileParametersGroupBox.Name = "GroupBox2"
        Me.PileParametersGroupBox.Size = New System.Drawing.Size(502, 144)
        Me.PileParametersGroupBox.TabIndex = 252
        Me.PileParametersGroupBox.TabStop = False
        Me.PileParametersGroupBox.Text = "吊车基础尺寸"
        '
        'ParameterLayoutPanel
        '
        Me.ParameterLayoutPanel.ColumnCount = 4
        Me.ParameterLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.ParameterLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ParameterLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.ParameterLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel9, 0, 0)
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel8, 0, 1)
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel6, 0, 2)
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel5, 0, 3)
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel4, 2, 3)
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel3, 2, 2)
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel2, 2, 1)
        Me.ParameterLayoutPanel.Controls.Add(Me.FieldLabel1, 2, 0)
        Me.ParameterLayoutPanel.Controls.Add(Me.ConcreteTypeBox, 1, 0)
        Me.ParameterLayoutPanel.Controls.Add(Me.PileTypeBox, 1, 1)
        Me.ParameterLayoutPanel.Controls.Add(Me.CutTopHBox, 3, 3)
        Me.ParameterLayoutPanel.Controls.Add(Me.LayerHeightBox, 1, 3)
        Me.ParameterLayoutPanel.Controls.Add(Me.DiameterBox, 1, 2)
        Me.ParameterLayoutPanel.Controls.Add(Me.PierConstructionBox, 3, 0)
        Me.ParameterLayoutPanel.Controls.Add(Me.HoleDiameterBox, 3, 2)
        Me.ParameterLayoutPanel.Controls.Add(Me.HeadInBox, 3, 1)
        Me.ParameterLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ParameterLayoutPanel.Location = New System.Drawing.Point(3, 17)
        Me.ParameterLayoutPanel.Name = "TableLayoutPanel3"
        Me.ParameterLayoutPanel.RowCount = 4
        Me.ParameterLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ParameterLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ParameterLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ParameterLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ParameterLayoutPanel.Size = New System.Drawing.Size(496, 124)
        Me.ParameterLayoutPanel.TabIndex = 0
        '
        'FieldLabel9
        '
        Me.FieldLabel9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel9.AutoSize = True
        Me.FieldLabel9.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel9.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel9.Location = New System.Drawing.Point(93, 6)
        Me.FieldLabel9.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel9.Name = "Label9"
        Me.FieldLabel9.Size = New System.Drawing.Size(51, 19)
        Me.FieldLabel9.TabIndex = 292
        Me.FieldLabel9.Text = "施工性质:"
        '
        'FieldLabel8
        '
        Me.FieldLabel8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel8.AutoSize = True
        Me.FieldLabel8.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel8.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel8.Location = New System.Drawing.Point(93, 37)
        Me.FieldLabel8.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel8.Name = "Label8"
        Me.FieldLabel8.Size = New System.Drawing.Size(51, 19)
        Me.FieldLabel8.TabIndex = 292
        Me.FieldLabel8.Text = "桩类型:"
        '
        'FieldLabel6
        '
        Me.FieldLabel6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel6.AutoSize = True
        Me.FieldLabel6.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel6.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel6.Location = New System.Drawing.Point(107, 68)
        Me.FieldLabel6.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel6.Name = "Label6"
        Me.FieldLabel6.Size = New System.Drawing.Size(37, 19)
        Me.FieldLabel6.TabIndex = 292
        Me.FieldLabel6.Text = "桩径:"
        '
        'FieldLabel5
        '
        Me.FieldLabel5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel5.AutoSize = True
        Me.FieldLabel5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel5.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel5.Location = New System.Drawing.Point(65, 99)
        Me.FieldLabel5.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel5.Name = "Label5"
        Me.FieldLabel5.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel5.TabIndex = 292
        Me.FieldLabel5.Text = "嵌固层厚度:"
        '
        'FieldLabel4
        '
        Me.FieldLabel4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel4.AutoSize = True
        Me.FieldLabel4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel4.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel4.Location = New System.Drawing.Point(313, 99)
        Me.FieldLabel4.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel4.Name = "Label4"
        Me.FieldLabel4.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel4.TabIndex = 292
        Me.FieldLabel4.Text = "桩顶标高:"
        '
        'FieldLabel3
        '
        Me.FieldLabel3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel3.AutoSize = True
        Me.FieldLabel3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel3.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel3.Location = New System.Drawing.Point(327, 68)
        Me.FieldLabel3.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel3.Name = "Label3"
        Me.FieldLabel3.Size = New System.Drawing.Size(65, 19)
        Me.FieldLabel3.TabIndex = 292
        Me.FieldLabel3.Text = "桩嵌入:"
        '
        'FieldLabel2
        '
        Me.FieldLabel2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel2.AutoSize = True
        Me.FieldLabel2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel2.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel2.Location = New System.Drawing.Point(313, 37)
        Me.FieldLabel2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel2.Name = "Label2"
        Me.FieldLabel2.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel2.TabIndex = 292
        Me.FieldLabel2.Text = "造孔直径:"
        '
        'FieldLabel1
        '
        Me.FieldLabel1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel1.AutoSize = True
        Me.FieldLabel1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel1.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel1.Location = New System.Drawing.Point(327, 6)
        Me.FieldLabel1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel1.Name = "Label1"
        Me.FieldLabel1.Size = New System.Drawing.Size(65, 19)
        Me.FieldLabel1.TabIndex = 292
        Me.FieldLabel1.Text = "混凝土:"
        '
        'ConcreteTypeBox
        '
        Me.ConcreteTypeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConcreteTypeBox.BackColor = System.Drawing.Color.LightCyan
        Me.ConcreteTypeBox.FormattingEnabled = True
        Me.ConcreteTypeBox.Location = New System.Drawing.Point(150, 5)
        Me.ConcreteTypeBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ConcreteTypeBox.Name = "ComboBoxC"
        Me.ConcreteTypeBox.Size = New System.Drawing.Size(98, 20)
        Me.ConcreteTypeBox.TabIndex = 275
        '
        'PileTypeBox
        '
        Me.PileTypeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PileTypeBox.BackColor = System.Drawing.Color.LightCyan
        Me.PileTypeBox.FormattingEnabled = True
        Me.PileTypeBox.Location = New System.Drawing.Point(150, 36)
        Me.PileTypeBox.Margin = New System.Windows.Forms.Padding(0)
        Me.PileTypeBox.Name = "T_PileType"
        Me.PileTypeBox.Size = New System.Drawing.Size(98, 20)
        Me.PileTypeBox.TabIndex = 209
        '
        'CutTopHBox
        '
        Me.CutTopHBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CutTopHBox.BackColor = System.Drawing.Color.LightCyan
        Me.CutTopHBox.Location = New System.Drawing.Point(398, 98)
        Me.CutTopHBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CutTopHBox.Name = "TextBoxTopH"
        Me.CutTopHBox.Size = New System.Drawing.Size(98, 21)
        Me.CutTopHBox.TabIndex = 233
        '
        'LayerHeightBox
        '
        Me.LayerHeightBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayerHeightBox.BackColor = System.Drawing.Color.LightCyan
        Me.LayerHeightBox.Location = New System.Drawing.Point(150, 98)
        Me.LayerHeightBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LayerHeightBox.Name = "TextBoxLayerH"
        Me.LayerHeightBox.Size = New System.Drawing.Size(98, 21)
        Me.LayerHeightBox.TabIndex = 234
        '
        'DiameterBox
        '
        Me.DiameterBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DiameterBox.BackColor = System.Drawing.Color.LightCyan
        Me.DiameterBox.Location = New System.Drawing.Point(150, 67)
        Me.DiameterBox.Margin = New System.Windows.Forms.Padding(0)
        Me.DiameterBox.Name = "T_Diameter"
        Me.DiameterBox.Size = New System.Drawing.Size(98, 21)
        Me.DiameterBox.TabIndex = 207
        '
        'PierConstructionBox
        '
        Me.PierConstructionBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PierConstructionBox.BackColor = System.Drawing.Color.LightCyan
        Me.PierConstructionBox.FormattingEnabled = True
        Me.PierConstructionBox.Location = New System.Drawing.Point(398, 5)
        Me.PierConstructionBox.Margin = New System.Windows.Forms.Padding(0)
        Me.PierConstructionBox.Name = "T_PierConstruction"
        Me.PierConstructionBox.Size = New System.Drawing.Size(98, 20)
        Me.PierConstructionBox.TabIndex = 221
        '
        'HoleDiameterBox
        '
        Me.HoleDiameterBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HoleDiameterBox.BackColor = System.Drawing.Color.LightCyan
        Me.HoleDiameterBox.Location = New System.Drawing.Point(398, 67)
        Me.HoleDiameterBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HoleDiameterBox.Name = "T_HoleDiameter"
        Me.HoleDiameterBox.Size = New System.Drawing.Size(98, 21)
        Me.HoleDiameterBox.TabIndex = 222
        '
        'HeadInBox
        '
        Me.HeadInBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeadInBox.BackColor = System.Drawing.Color.LightCyan
        Me.HeadInBox.Location = New System.Drawing.Point(398, 36)
        Me.HeadInBox.Margin = New System.Windows.Forms.Padding(0)
        Me.HeadInBox.Name = "T_HeadIn"
        Me.HeadInBox.Size = New System.Drawing.Size(98, 21)
        Me.HeadInBox.TabIndex = 213
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.ColumnCount = 1
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayoutPanel.Controls.Add(Me.ButtonLayoutPanel, 0, 0)
        Me.MainLayoutPanel.Controls.Add(Me.PileParametersGroupBox, 0, 2)
        Me.MainLayoutPanel.Controls.Add(Me.DimensionsGroupBox, 0, 3)
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainLayoutPanel.Name = "TableLayoutPanel1"
        Me.MainLayoutPanel.RowCount = 4
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(508, 584)
        Me.MainLayoutPanel.TabIndex = 263
        '
        'ButtonLayoutPanel
        '
        Me.ButtonLayoutPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ButtonLayoutPanel.ColumnCount = 3
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ButtonLayoutPanel.Controls.Add(Me.SaveButton, 0, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.CloseButton, 2, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.FillDefaultsButton, 1, 0)
        Me.ButtonLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.ButtonLayoutPanel.Name = "TableLayoutPanel2"
        Me.ButtonLayoutPanel.RowCount = 1
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayoutPanel.Size = New System.Drawing.Size(502, 34)
        Me.ButtonLayoutPanel.TabIndex = 265
        '
        'FillDefaultsButton
        '
        Me.FillDefaultsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.FillDefaultsButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FillDefaultsButton.ForeColor = System.Drawing.Color.Blue
        Me.FillDefaultsButton.Location = New System.Drawing.Point(210, 3)
        Me.FillDefaultsButton.Name = "ButtonAuto"
        Me.FillDefaultsButton.Size = New System.Drawing.Size(80, 28)
        Me.FillDefaultsButton.TabIndex = 251
        Me.FillDefaultsButton.Text = "自动计算"
        Me.FillDefaultsButton.UseVisualStyleBackColor = True
        '
        'DimensionsGroupBox
        '
        Me.DimensionsGroupBox.Controls.Add(Me.DimensionsLayoutPanel)
        Me.DimensionsGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DimensionsGroupBox.Location = New System.Drawing.Point(3, 196)
        Me.DimensionsGroupBox.Name = "GroupBox3"
        Me.DimensionsGroupBox.Size = New System.Drawing.Size(502, 385)
        Me.DimensionsGroupBox.TabIndex = 266
        Me.DimensionsGroupBox.TabStop = False
        Me.DimensionsGroupBox.Text = "桩基数据"
        '
        'DimensionsLayoutPanel
        '
        Me.DimensionsLayoutPanel.ColumnCount = 4
        Me.DimensionsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.DimensionsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DimensionsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.DimensionsLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel35, 2, 12)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel34, 2, 11)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel33, 2, 10)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel32, 2, 9)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel31, 2, 8)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel30, 2, 7)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel29, 2, 6)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel28, 2, 5)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel27, 2, 4)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel26, 2, 3)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel25, 2, 2)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel24, 2, 1)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel23, 2, 0)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel22, 0, 12)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel21, 0, 11)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel20, 0, 10)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel19, 0, 9)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel18, 0, 8)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel17, 0, 7)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel16, 0, 6)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel15, 0, 5)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel14, 0, 4)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel13, 0, 3)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel12, 0, 2)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel11, 0, 1)
        Me.DimensionsLayoutPanel.Controls.Add(Me.FieldLabel10, 0, 0)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarLowDxBox, 3, 0)
        Me.DimensionsLayoutPanel.Controls.Add(Me.UltrasonicPipeThicknessBox, 3, 12)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarLowDyBox, 3, 1)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarDoubleBox, 1, 1)
        Me.DimensionsLayoutPanel.Controls.Add(Me.HoopDiameterBox, 3, 2)
        Me.DimensionsLayoutPanel.Controls.Add(Me.HoopToPileTopBox, 3, 4)
        Me.DimensionsLayoutPanel.Controls.Add(Me.HoopSpaceBox, 3, 3)
        Me.DimensionsLayoutPanel.Controls.Add(Me.NetCoverSetBox, 1, 12)
        Me.DimensionsLayoutPanel.Controls.Add(Me.UltrasonicPipeTypeBox, 3, 10)
        Me.DimensionsLayoutPanel.Controls.Add(Me.SecondBarSiteBox, 1, 9)
        Me.DimensionsLayoutPanel.Controls.Add(Me.HoopHeadLengthBox, 3, 5)
        Me.DimensionsLayoutPanel.Controls.Add(Me.UltrasonicPipeDiameterBox, 3, 11)
        Me.DimensionsLayoutPanel.Controls.Add(Me.ScrewBarDiameterBox, 3, 6)
        Me.DimensionsLayoutPanel.Controls.Add(Me.ScrewBarSpaceBox, 3, 7)
        Me.DimensionsLayoutPanel.Controls.Add(Me.ScrewBarDenseRangeBox, 3, 8)
        Me.DimensionsLayoutPanel.Controls.Add(Me.ScrewBarDenseSpaceBox, 3, 9)
        Me.DimensionsLayoutPanel.Controls.Add(Me.SecondBarHookLengthBox, 1, 8)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarDiameterBox, 1, 0)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarCountBox, 1, 2)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarHeadAngleBox, 1, 11)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarLengthBox, 1, 3)
        Me.DimensionsLayoutPanel.Controls.Add(Me.SecondBarLengthBox, 1, 7)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarHookLengthBox, 1, 4)
        Me.DimensionsLayoutPanel.Controls.Add(Me.SecondBarDiameterBox, 1, 5)
        Me.DimensionsLayoutPanel.Controls.Add(Me.SecondBarCountBox, 1, 6)
        Me.DimensionsLayoutPanel.Controls.Add(Me.MainBarToPileTopBox, 1, 10)
        Me.DimensionsLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DimensionsLayoutPanel.Location = New System.Drawing.Point(3, 17)
        Me.DimensionsLayoutPanel.Name = "TableLayoutPanel5"
        Me.DimensionsLayoutPanel.RowCount = 13
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.692307!))
        Me.DimensionsLayoutPanel.Size = New System.Drawing.Size(496, 365)
        Me.DimensionsLayoutPanel.TabIndex = 266
        '
        'FieldLabel35
        '
        Me.FieldLabel35.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel35.AutoSize = True
        Me.FieldLabel35.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel35.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel35.Location = New System.Drawing.Point(275, 341)
        Me.FieldLabel35.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel35.Name = "Label35"
        Me.FieldLabel35.Size = New System.Drawing.Size(117, 19)
        Me.FieldLabel35.TabIndex = 292
        Me.FieldLabel35.Text = "超声测试管直径:"
        '
        'FieldLabel34
        '
        Me.FieldLabel34.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel34.AutoSize = True
        Me.FieldLabel34.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel34.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel34.Location = New System.Drawing.Point(275, 312)
        Me.FieldLabel34.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel34.Name = "Label34"
        Me.FieldLabel34.Size = New System.Drawing.Size(117, 19)
        Me.FieldLabel34.TabIndex = 292
        Me.FieldLabel34.Text = "超声测试管直径:"
        '
        'FieldLabel33
        '
        Me.FieldLabel33.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel33.AutoSize = True
        Me.FieldLabel33.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel33.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel33.Location = New System.Drawing.Point(313, 284)
        Me.FieldLabel33.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel33.Name = "Label33"
        Me.FieldLabel33.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel33.TabIndex = 292
        Me.FieldLabel33.Text = "净距设置:"
        '
        'FieldLabel32
        '
        Me.FieldLabel32.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel32.AutoSize = True
        Me.FieldLabel32.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel32.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel32.Location = New System.Drawing.Point(285, 256)
        Me.FieldLabel32.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel32.Name = "Label32"
        Me.FieldLabel32.Size = New System.Drawing.Size(107, 19)
        Me.FieldLabel32.TabIndex = 292
        Me.FieldLabel32.Text = "第二排钢筋位置:"
        '
        'FieldLabel31
        '
        Me.FieldLabel31.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel31.AutoSize = True
        Me.FieldLabel31.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel31.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel31.Location = New System.Drawing.Point(257, 228)
        Me.FieldLabel31.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel31.Name = "Label31"
        Me.FieldLabel31.Size = New System.Drawing.Size(135, 19)
        Me.FieldLabel31.TabIndex = 292
        Me.FieldLabel31.Text = "螺纹钢筋加密范围:"
        '
        'FieldLabel30
        '
        Me.FieldLabel30.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel30.AutoSize = True
        Me.FieldLabel30.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel30.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel30.Location = New System.Drawing.Point(313, 200)
        Me.FieldLabel30.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel30.Name = "Label30"
        Me.FieldLabel30.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel30.TabIndex = 292
        Me.FieldLabel30.Text = "螺纹位置:"
        '
        'FieldLabel29
        '
        Me.FieldLabel29.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel29.AutoSize = True
        Me.FieldLabel29.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel29.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel29.Location = New System.Drawing.Point(313, 172)
        Me.FieldLabel29.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel29.Name = "Label29"
        Me.FieldLabel29.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel29.TabIndex = 292
        Me.FieldLabel29.Text = "螺纹直径:"
        '
        'FieldLabel28
        '
        Me.FieldLabel28.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel28.AutoSize = True
        Me.FieldLabel28.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel28.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel28.Location = New System.Drawing.Point(285, 144)
        Me.FieldLabel28.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel28.Name = "Label28"
        Me.FieldLabel28.Size = New System.Drawing.Size(107, 19)
        Me.FieldLabel28.TabIndex = 292
        Me.FieldLabel28.Text = "主筋倒角距离:"
        '
        'FieldLabel27
        '
        Me.FieldLabel27.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel27.AutoSize = True
        Me.FieldLabel27.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel27.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel27.Location = New System.Drawing.Point(271, 116)
        Me.FieldLabel27.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel27.Name = "Label27"
        Me.FieldLabel27.Size = New System.Drawing.Size(121, 19)
        Me.FieldLabel27.TabIndex = 292
        Me.FieldLabel27.Text = "螺旋箍径:"
        '
        'FieldLabel26
        '
        Me.FieldLabel26.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel26.AutoSize = True
        Me.FieldLabel26.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel26.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel26.Location = New System.Drawing.Point(313, 88)
        Me.FieldLabel26.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel26.Name = "Label26"
        Me.FieldLabel26.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel26.TabIndex = 292
        Me.FieldLabel26.Text = "螺旋箍间距:"
        '
        'FieldLabel25
        '
        Me.FieldLabel25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel25.AutoSize = True
        Me.FieldLabel25.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel25.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel25.Location = New System.Drawing.Point(313, 60)
        Me.FieldLabel25.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel25.Name = "Label25"
        Me.FieldLabel25.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel25.TabIndex = 292
        Me.FieldLabel25.Text = "主筋底部高度Y:"
        '
        'FieldLabel24
        '
        Me.FieldLabel24.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel24.AutoSize = True
        Me.FieldLabel24.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel24.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel24.Location = New System.Drawing.Point(279, 32)
        Me.FieldLabel24.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel24.Name = "Label24"
        Me.FieldLabel24.Size = New System.Drawing.Size(113, 19)
        Me.FieldLabel24.TabIndex = 292
        Me.FieldLabel24.Text = "主筋底部高度X:"
        '
        'FieldLabel23
        '
        Me.FieldLabel23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel23.AutoSize = True
        Me.FieldLabel23.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel23.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel23.Location = New System.Drawing.Point(278, 4)
        Me.FieldLabel23.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel23.Name = "Label23"
        Me.FieldLabel23.Size = New System.Drawing.Size(114, 19)
        Me.FieldLabel23.TabIndex = 292
        Me.FieldLabel23.Text = "螺纹加密空间:"
        '
        'FieldLabel22
        '
        Me.FieldLabel22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel22.AutoSize = True
        Me.FieldLabel22.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel22.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel22.Location = New System.Drawing.Point(37, 341)
        Me.FieldLabel22.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel22.Name = "Label22"
        Me.FieldLabel22.Size = New System.Drawing.Size(107, 19)
        Me.FieldLabel22.TabIndex = 292
        Me.FieldLabel22.Text = "螺纹加密范围:"
        '
        'FieldLabel21
        '
        Me.FieldLabel21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel21.AutoSize = True
        Me.FieldLabel21.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel21.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel21.Location = New System.Drawing.Point(51, 312)
        Me.FieldLabel21.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel21.Name = "Label21"
        Me.FieldLabel21.Size = New System.Drawing.Size(93, 19)
        Me.FieldLabel21.TabIndex = 292
        Me.FieldLabel21.Text = "螺纹进入桩距:"
        '
        'FieldLabel20
        '
        Me.FieldLabel20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel20.AutoSize = True
        Me.FieldLabel20.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel20.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel20.Location = New System.Drawing.Point(37, 284)
        Me.FieldLabel20.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel20.Name = "Label20"
        Me.FieldLabel20.Size = New System.Drawing.Size(107, 19)
        Me.FieldLabel20.TabIndex = 292
        Me.FieldLabel20.Text = "螺纹钢筋厚度:"
        '
        'FieldLabel19
        '
        Me.FieldLabel19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel19.AutoSize = True
        Me.FieldLabel19.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel19.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel19.Location = New System.Drawing.Point(37, 256)
        Me.FieldLabel19.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel19.Name = "Label19"
        Me.FieldLabel19.Size = New System.Drawing.Size(107, 19)
        Me.FieldLabel19.TabIndex = 292
        Me.FieldLabel19.Text = "螺纹钢筋直径:"
        '
        'FieldLabel18
        '
        Me.FieldLabel18.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel18.AutoSize = True
        Me.FieldLabel18.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel18.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel18.Location = New System.Drawing.Point(37, 228)
        Me.FieldLabel18.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel18.Name = "Label18"
        Me.FieldLabel18.Size = New System.Drawing.Size(107, 19)
        Me.FieldLabel18.TabIndex = 292
        Me.FieldLabel18.Text = "第二排钢筋根数:"
        '
        'FieldLabel17
        '
        Me.FieldLabel17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel17.AutoSize = True
        Me.FieldLabel17.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel17.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel17.Location = New System.Drawing.Point(65, 200)
        Me.FieldLabel17.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel17.Name = "Label17"
        Me.FieldLabel17.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel17.TabIndex = 292
        Me.FieldLabel17.Text = "第二排钢筋直径:"
        '
        'FieldLabel16
        '
        Me.FieldLabel16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel16.AutoSize = True
        Me.FieldLabel16.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel16.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel16.Location = New System.Drawing.Point(65, 172)
        Me.FieldLabel16.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel16.Name = "Label16"
        Me.FieldLabel16.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel16.TabIndex = 292
        Me.FieldLabel16.Text = "主筋顶部X:"
        '
        'FieldLabel15
        '
        Me.FieldLabel15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel15.AutoSize = True
        Me.FieldLabel15.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel15.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel15.Location = New System.Drawing.Point(65, 144)
        Me.FieldLabel15.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel15.Name = "Label15"
        Me.FieldLabel15.Size = New System.Drawing.Size(79, 19)
        Me.FieldLabel15.TabIndex = 292
        Me.FieldLabel15.Text = "主筋顶部Y:"
        '
        'FieldLabel14
        '
        Me.FieldLabel14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel14.AutoSize = True
        Me.FieldLabel14.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel14.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel14.Location = New System.Drawing.Point(51, 116)
        Me.FieldLabel14.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel14.Name = "Label14"
        Me.FieldLabel14.Size = New System.Drawing.Size(93, 19)
        Me.FieldLabel14.TabIndex = 292
        Me.FieldLabel14.Text = "进入桩顶距离:"
        '
        'FieldLabel13
        '
        Me.FieldLabel13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel13.AutoSize = True
        Me.FieldLabel13.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel13.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel13.Location = New System.Drawing.Point(51, 88)
        Me.FieldLabel13.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel13.Name = "Label13"
        Me.FieldLabel13.Size = New System.Drawing.Size(93, 19)
        Me.FieldLabel13.TabIndex = 292
        Me.FieldLabel13.Text = "主筋直径设置:"
        '
        'FieldLabel12
        '
        Me.FieldLabel12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel12.AutoSize = True
        Me.FieldLabel12.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel12.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel12.Location = New System.Drawing.Point(79, 60)
        Me.FieldLabel12.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel12.Name = "Label12"
        Me.FieldLabel12.Size = New System.Drawing.Size(65, 19)
        Me.FieldLabel12.TabIndex = 292
        Me.FieldLabel12.Text = "主筋根数:"
        '
        'FieldLabel11
        '
        Me.FieldLabel11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel11.AutoSize = True
        Me.FieldLabel11.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel11.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel11.Location = New System.Drawing.Point(79, 32)
        Me.FieldLabel11.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel11.Name = "Label11"
        Me.FieldLabel11.Size = New System.Drawing.Size(65, 19)
        Me.FieldLabel11.TabIndex = 292
        Me.FieldLabel11.Text = "主筋倒角:"
        '
        'FieldLabel10
        '
        Me.FieldLabel10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FieldLabel10.AutoSize = True
        Me.FieldLabel10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FieldLabel10.ForeColor = System.Drawing.Color.Blue
        Me.FieldLabel10.Location = New System.Drawing.Point(79, 4)
        Me.FieldLabel10.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.FieldLabel10.Name = "Label10"
        Me.FieldLabel10.Size = New System.Drawing.Size(65, 19)
        Me.FieldLabel10.TabIndex = 292
        Me.FieldLabel10.Text = "主筋数目:"
        '
        '桩基输入
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 584)
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.Name = "TabulationLayoutPanel"
        Me.Text = "墩台身输入"
        Me.PileParametersGroupBox.ResumeLayout(False)
        Me.ParameterLayoutPanel.ResumeLayout(False)
        Me.ParameterLayoutPanel.PerformLayout()
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.ButtonLayoutPanel.ResumeLayout(False)
        Me.DimensionsGroupBox.ResumeLayout(False)
        Me.DimensionsLayoutPanel.ResumeLayout(False)
        Me.DimensionsLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltrasonicPipeThicknessBox As System.Windows.Forms.TextBox
    Friend WithEvents HoopToPileTopBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarDoubleBox As System.Windows.Forms.TextBox
    Friend WithEvents UltrasonicPipeTypeBox As System.Windows.Forms.ComboBox
    Friend WithEvents UltrasonicPipeDiameterBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarLowDyBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarLowDxBox As System.Windows.Forms.TextBox
    Friend WithEvents NetCoverSetBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecondBarSiteBox As System.Windows.Forms.ComboBox
    Friend WithEvents ScrewBarDenseSpaceBox As System.Windows.Forms.TextBox
    Friend WithEvents ScrewBarDenseRangeBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondBarHookLengthBox As System.Windows.Forms.TextBox
    Friend WithEvents ScrewBarSpaceBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondBarLengthBox As System.Windows.Forms.TextBox
    Friend WithEvents ScrewBarDiameterBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondBarCountBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarHeadAngleBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondBarDiameterBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarToPileTopBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarHookLengthBox As System.Windows.Forms.TextBox
    Friend WithEvents HoopHeadLengthBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarLengthBox As System.Windows.Forms.TextBox
    Friend WithEvents HoopSpaceBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarCountBox As System.Windows.Forms.TextBox
    Friend WithEvents HoopDiameterBox As System.Windows.Forms.TextBox
    Friend WithEvents MainBarDiameterBox As System.Windows.Forms.TextBox
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents PileParametersGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LayerHeightBox As System.Windows.Forms.TextBox
    Friend WithEvents CutTopHBox As System.Windows.Forms.TextBox
    Friend WithEvents DiameterBox As System.Windows.Forms.TextBox
    Friend WithEvents PileTypeBox As System.Windows.Forms.ComboBox
    Friend WithEvents HeadInBox As System.Windows.Forms.TextBox
    Friend WithEvents PierConstructionBox As System.Windows.Forms.ComboBox
    Friend WithEvents HoleDiameterBox As System.Windows.Forms.TextBox
    Friend WithEvents ConcreteTypeBox As System.Windows.Forms.ComboBox
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ParameterLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FieldLabel9 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel8 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel6 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel5 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel4 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel3 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel2 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel1 As System.Windows.Forms.Label
    Friend WithEvents FillDefaultsButton As System.Windows.Forms.Button
    Friend WithEvents ButtonLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DimensionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DimensionsLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FieldLabel35 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel34 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel33 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel32 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel31 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel30 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel29 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel28 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel27 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel26 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel25 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel24 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel23 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel22 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel21 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel20 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel19 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel18 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel17 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel16 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel15 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel14 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel13 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel12 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel11 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel10 As System.Windows.Forms.Label
End Class
