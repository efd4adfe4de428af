<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 箱梁定位
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutRow1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonSV As System.Windows.Forms.Button
    Friend WithEvents ButtonDwgSide As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonDWG As System.Windows.Forms.Button
    Friend WithEvents TableLayout0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TStartPierID As System.Windows.Forms.TextBox
    Friend WithEvents TStartPierK As System.Windows.Forms.TextBox
    Friend WithEvents LabelK As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBoxRouteID As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxItemDir As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBoxCenterLine As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBoxOffset As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxCenterOffset As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridC As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBoxSideLine As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonPickSideR As System.Windows.Forms.Button
    Friend WithEvents RadioButtonA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonB As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonPickSideL As System.Windows.Forms.Button
    Friend WithEvents GroupBoxArmSet As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonArmB As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonArmA As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonSide As System.Windows.Forms.Button
    Friend WithEvents ComboBoxBeam As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxA4 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutRightSide As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents bLabelAngleR As System.Windows.Forms.Label
    Friend WithEvents bLabelCenterR As System.Windows.Forms.Label
    Friend WithEvents TEndLeftK As System.Windows.Forms.TextBox
    Friend WithEvents TEndLeftAngle As System.Windows.Forms.TextBox
    Friend WithEvents TEndRightK As System.Windows.Forms.TextBox
    Friend WithEvents bLabelAngleL As System.Windows.Forms.Label
    Friend WithEvents TEndRightAngle As System.Windows.Forms.TextBox
    Friend WithEvents bLabelCenterL As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonRC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRB As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutRightPick As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonPickEndLeft As System.Windows.Forms.Button
    Friend WithEvents ButtonPickEndRight As System.Windows.Forms.Button
    Friend WithEvents Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutLeftSide As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents aLabelAngleL As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents aLabelCenterL As System.Windows.Forms.Label
    Friend WithEvents TStartLeftK As System.Windows.Forms.TextBox
    Friend WithEvents TStartLeftAngle As System.Windows.Forms.TextBox
    Friend WithEvents TStartRightAngle As System.Windows.Forms.TextBox
    Friend WithEvents TStartRightK As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonLA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLB As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutLeftPick As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonPickStartLeft As System.Windows.Forms.Button
    Friend WithEvents ButtonPickStartRight As System.Windows.Forms.Button
    Private _beamSettings As DataIO.BeamSize
    Private _sizeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FormPanel As System.Windows.Forms.Panel
    Friend _contentPanel As System.Windows.Forms.Panel


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TableLayout0 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutRow1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonSV = New System.Windows.Forms.Button()
        Me.ButtonDWG = New System.Windows.Forms.Button()
        Me.ButtonDwgSide = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TStartPierID = New System.Windows.Forms.TextBox()
        Me.LabelK = New System.Windows.Forms.Label()
        Me.TStartPierK = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBoxBeam = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxItemDir = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxRouteID = New System.Windows.Forms.ComboBox()
        Me.GroupBoxCenterLine = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckBoxCenterOffset = New System.Windows.Forms.CheckBox()
        Me.TextBoxOffset = New System.Windows.Forms.TextBox()
        Me.DataGridC = New System.Windows.Forms.DataGridView()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonSide = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBoxSideLine = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.RadioButtonA = New System.Windows.Forms.RadioButton()
        Me.RadioButtonB = New System.Windows.Forms.RadioButton()
        Me.ButtonPickSideL = New System.Windows.Forms.Button()
        Me.ButtonPickSideR = New System.Windows.Forms.Button()
        Me.GroupBoxArmSet = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.RadioButtonArmA = New System.Windows.Forms.RadioButton()
        Me.RadioButtonArmB = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel()
        Me.RadioButtonLA = New System.Windows.Forms.RadioButton()
        Me.RadioButtonLB = New System.Windows.Forms.RadioButton()
        Me.RadioButtonLC = New System.Windows.Forms.RadioButton()
        Me.TableLayoutLeftSide = New System.Windows.Forms.TableLayoutPanel()
        Me.aLabelCenterL = New System.Windows.Forms.Label()
        Me.aLabelAngleL = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TStartLeftK = New System.Windows.Forms.TextBox()
        Me.TStartLeftAngle = New System.Windows.Forms.TextBox()
        Me.TStartRightK = New System.Windows.Forms.TextBox()
        Me.TStartRightAngle = New System.Windows.Forms.TextBox()
        Me.TableLayoutLeftPick = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonPickStartLeft = New System.Windows.Forms.Button()
        Me.ButtonPickStartRight = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBoxA4 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel()
        Me.RadioButtonRA = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRB = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRC = New System.Windows.Forms.RadioButton()
        Me.TableLayoutRightSide = New System.Windows.Forms.TableLayoutPanel()
        Me.bLabelCenterL = New System.Windows.Forms.Label()
        Me.bLabelAngleL = New System.Windows.Forms.Label()
        Me.bLabelCenterR = New System.Windows.Forms.Label()
        Me.bLabelAngleR = New System.Windows.Forms.Label()
        Me.TEndLeftK = New System.Windows.Forms.TextBox()
        Me.TEndLeftAngle = New System.Windows.Forms.TextBox()
        Me.TEndRightK = New System.Windows.Forms.TextBox()
        Me.TEndRightAngle = New System.Windows.Forms.TextBox()
        Me.TableLayoutRightPick = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonPickEndLeft = New System.Windows.Forms.Button()
        Me.ButtonPickEndRight = New System.Windows.Forms.Button()
        Me.TableLayout0.SuspendLayout()
        Me.TableLayoutRow1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.GroupBoxCenterLine.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBoxSideLine.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.GroupBoxArmSet.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.TableLayoutLeftSide.SuspendLayout()
        Me.TableLayoutLeftPick.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBoxA4.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.TableLayoutRightSide.SuspendLayout()
        Me.TableLayoutRightPick.SuspendLayout()
        Me.SuspendLayout()
        Me.TableLayout0.Name = "TableLayout0"
        Me.TableLayout0.ColumnCount = 1
        Me.TableLayout0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayout0.RowCount = 3
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayout0.Controls.Add(Me.TableLayoutRow1, 0, 0)
        Me.TableLayout0.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.TableLayout0.Controls.Add(Me.TabControl1, 0, 2)
        Me.TableLayout0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRow1.Name = "TableLayoutRow1"
        Me.TableLayoutRow1.ColumnCount = 4
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRow1.RowCount = 1
        Me.TableLayoutRow1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRow1.Controls.Add(Me.ButtonSV, 0, 0)
        Me.TableLayoutRow1.Controls.Add(Me.ButtonDWG, 1, 0)
        Me.TableLayoutRow1.Controls.Add(Me.ButtonDwgSide, 2, 0)
        Me.TableLayoutRow1.Controls.Add(Me.ButtonClose, 3, 0)
        Me.TableLayoutRow1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonSV.Name = "ButtonSV"
        Me.ButtonSV.Text = "保存"
        Me.ButtonSV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonDWG.Name = "ButtonDWG"
        Me.ButtonDWG.Text = "绘制箱梁"
        Me.ButtonDWG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonDwgSide.Name = "ButtonDwgSide"
        Me.ButtonDwgSide.Text = "绘制侧边线"
        Me.ButtonDwgSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Text = "退出"
        Me.ButtonClose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label23, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TStartPierID, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelK, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TStartPierK, 3, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "起点墩台"
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TStartPierID.Name = "TStartPierID"
        Me.TStartPierID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelK.Name = "LabelK"
        Me.LabelK.Text = "中线里程"
        Me.LabelK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TStartPierK.Name = "TStartPierK"
        Me.TStartPierK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "定位"
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel9, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxBeam, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxItemDir, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxRouteID, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBoxCenterLine, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonSide, 1, 3)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.ColumnCount = 1
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxBeam.Name = "ComboBoxBeam"
        Me.ComboBoxBeam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "项目"
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ComboBoxItemDir.Name = "ComboBoxItemDir"
        Me.ComboBoxItemDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "线路"
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ComboBoxRouteID.Name = "ComboBoxRouteID"
        Me.ComboBoxRouteID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxCenterLine.Name = "GroupBoxCenterLine"
        Me.GroupBoxCenterLine.Text = "几何中线偏移"
        Me.GroupBoxCenterLine.Controls.Add(Me.TableLayoutPanel6)
        Me.GroupBoxCenterLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.TableLayoutPanel7, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.DataGridC, 0, 1)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.CheckBoxCenterOffset, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxOffset, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxCenterOffset.Name = "CheckBoxCenterOffset"
        Me.CheckBoxCenterOffset.Text = "偏移同一个值"
        Me.CheckBoxCenterOffset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxOffset.Name = "TextBoxOffset"
        Me.TextBoxOffset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridC.Name = "DataGridC"
        Me.DataGridC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column25, Me.Column26, Me.Column27, Me.Column28})
        Me.DataGridC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Column25.Name = "Column25"
        Me.Column25.HeaderText = "序号"
        Me.Column26.Name = "Column26"
        Me.Column26.HeaderText = "里程"
        Me.Column27.Name = "Column27"
        Me.Column27.HeaderText = "偏移"
        Me.Column28.Name = "Column28"
        Me.Column28.HeaderText = "线型"
        Me.ButtonSide.Name = "ButtonSide"
        Me.ButtonSide.Text = "手动建立道路"
        Me.ButtonSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "边线"
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBoxSideLine, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBoxArmSet, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxSideLine.Name = "GroupBoxSideLine"
        Me.GroupBoxSideLine.Text = "侧边线"
        Me.GroupBoxSideLine.Controls.Add(Me.TableLayoutPanel8)
        Me.GroupBoxSideLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.RowCount = 2
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.RadioButtonA, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.RadioButtonB, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.ButtonPickSideL, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.ButtonPickSideR, 1, 1)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonA.Name = "RadioButtonA"
        Me.RadioButtonA.Text = "道路中线确定"
        Me.RadioButtonA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonB.Name = "RadioButtonB"
        Me.RadioButtonB.Text = "箱梁中线偏移"
        Me.RadioButtonB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPickSideL.Name = "ButtonPickSideL"
        Me.ButtonPickSideL.Text = "左侧边线"
        Me.ButtonPickSideL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPickSideR.Name = "ButtonPickSideR"
        Me.ButtonPickSideR.Text = "右侧边线"
        Me.ButtonPickSideR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxArmSet.Name = "GroupBoxArmSet"
        Me.GroupBoxArmSet.Text = "横断面定位依据"
        Me.GroupBoxArmSet.Controls.Add(Me.TableLayoutPanel10)
        Me.GroupBoxArmSet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.ColumnCount = 2
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.RowCount = 1
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.RadioButtonArmA, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.RadioButtonArmB, 1, 0)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonArmA.Name = "RadioButtonArmA"
        Me.RadioButtonArmA.Text = "按翼板边定位"
        Me.RadioButtonArmA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonArmB.Name = "RadioButtonArmB"
        Me.RadioButtonArmB.Text = "按中线定位"
        Me.RadioButtonArmB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "起点"
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "起点处"
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel13, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutLeftSide, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutLeftPick, 0, 2)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.ColumnCount = 3
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel13.RowCount = 1
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel13.Controls.Add(Me.RadioButtonLA, 0, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.RadioButtonLB, 1, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.RadioButtonLC, 2, 0)
        Me.TableLayoutPanel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonLA.Name = "RadioButtonLA"
        Me.RadioButtonLA.Text = "横断面指定"
        Me.RadioButtonLA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonLB.Name = "RadioButtonLB"
        Me.RadioButtonLB.Text = "桩号同时变化"
        Me.RadioButtonLB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonLC.Name = "RadioButtonLC"
        Me.RadioButtonLC.Text = "桩号分别变化"
        Me.RadioButtonLC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutLeftSide.Name = "TableLayoutLeftSide"
        Me.TableLayoutLeftSide.ColumnCount = 4
        Me.TableLayoutLeftSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLeftSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLeftSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLeftSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLeftSide.RowCount = 2
        Me.TableLayoutLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutLeftSide.Controls.Add(Me.aLabelCenterL, 0, 0)
        Me.TableLayoutLeftSide.Controls.Add(Me.aLabelAngleL, 1, 0)
        Me.TableLayoutLeftSide.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutLeftSide.Controls.Add(Me.Label3, 3, 0)
        Me.TableLayoutLeftSide.Controls.Add(Me.TStartLeftK, 0, 1)
        Me.TableLayoutLeftSide.Controls.Add(Me.TStartLeftAngle, 1, 1)
        Me.TableLayoutLeftSide.Controls.Add(Me.TStartRightK, 2, 1)
        Me.TableLayoutLeftSide.Controls.Add(Me.TStartRightAngle, 3, 1)
        Me.TableLayoutLeftSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.aLabelCenterL.Name = "aLabelCenterL"
        Me.aLabelCenterL.Text = "左幅起点K"
        Me.aLabelCenterL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.aLabelCenterL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.aLabelAngleL.Name = "aLabelAngleL"
        Me.aLabelAngleL.Text = "夹角"
        Me.aLabelAngleL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.aLabelAngleL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "右幅起点K"
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "夹角"
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TStartLeftK.Name = "TStartLeftK"
        Me.TStartLeftK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TStartLeftAngle.Name = "TStartLeftAngle"
        Me.TStartLeftAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TStartRightK.Name = "TStartRightK"
        Me.TStartRightK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TStartRightAngle.Name = "TStartRightAngle"
        Me.TStartRightAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutLeftPick.Name = "TableLayoutLeftPick"
        Me.TableLayoutLeftPick.ColumnCount = 2
        Me.TableLayoutLeftPick.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutLeftPick.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutLeftPick.RowCount = 1
        Me.TableLayoutLeftPick.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutLeftPick.Controls.Add(Me.ButtonPickStartLeft, 0, 0)
        Me.TableLayoutLeftPick.Controls.Add(Me.ButtonPickStartRight, 1, 0)
        Me.TableLayoutLeftPick.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPickStartLeft.Name = "ButtonPickStartLeft"
        Me.ButtonPickStartLeft.Text = "指定起点里程和夹角"
        Me.ButtonPickStartLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPickStartRight.Name = "ButtonPickStartRight"
        Me.ButtonPickStartRight.Text = "指定右幅起点里程和夹角"
        Me.ButtonPickStartRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "终点"
        Me.TabPage4.Controls.Add(Me.GroupBoxA4)
        Me.GroupBoxA4.Name = "GroupBoxA4"
        Me.GroupBoxA4.Text = "终点处"
        Me.GroupBoxA4.Controls.Add(Me.TableLayoutPanel11)
        Me.GroupBoxA4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.ColumnCount = 1
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel11.RowCount = 3
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel11.Controls.Add(Me.TableLayoutPanel12, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.TableLayoutRightSide, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.TableLayoutRightPick, 0, 2)
        Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.ColumnCount = 3
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.TableLayoutPanel12.RowCount = 1
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel12.Controls.Add(Me.RadioButtonRA, 0, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.RadioButtonRB, 1, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.RadioButtonRC, 2, 0)
        Me.TableLayoutPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonRA.Name = "RadioButtonRA"
        Me.RadioButtonRA.Text = "横断面指定"
        Me.RadioButtonRA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonRB.Name = "RadioButtonRB"
        Me.RadioButtonRB.Text = "桩号同时变化"
        Me.RadioButtonRB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioButtonRC.Name = "RadioButtonRC"
        Me.RadioButtonRC.Text = "桩号分别变化"
        Me.RadioButtonRC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRightSide.Name = "TableLayoutRightSide"
        Me.TableLayoutRightSide.ColumnCount = 4
        Me.TableLayoutRightSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRightSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRightSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRightSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRightSide.RowCount = 2
        Me.TableLayoutRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRightSide.Controls.Add(Me.bLabelCenterL, 0, 0)
        Me.TableLayoutRightSide.Controls.Add(Me.bLabelAngleL, 1, 0)
        Me.TableLayoutRightSide.Controls.Add(Me.bLabelCenterR, 2, 0)
        Me.TableLayoutRightSide.Controls.Add(Me.bLabelAngleR, 3, 0)
        Me.TableLayoutRightSide.Controls.Add(Me.TEndLeftK, 0, 1)
        Me.TableLayoutRightSide.Controls.Add(Me.TEndLeftAngle, 1, 1)
        Me.TableLayoutRightSide.Controls.Add(Me.TEndRightK, 2, 1)
        Me.TableLayoutRightSide.Controls.Add(Me.TEndRightAngle, 3, 1)
        Me.TableLayoutRightSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bLabelCenterL.Name = "bLabelCenterL"
        Me.bLabelCenterL.Text = "起点："
        Me.bLabelCenterL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bLabelCenterL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bLabelAngleL.Name = "bLabelAngleL"
        Me.bLabelAngleL.Text = "距标里程："
        Me.bLabelAngleL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bLabelAngleL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bLabelCenterR.Name = "bLabelCenterR"
        Me.bLabelCenterR.Text = "右幅终点K"
        Me.bLabelCenterR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bLabelCenterR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.bLabelAngleR.Name = "bLabelAngleR"
        Me.bLabelAngleR.Text = "夹角"
        Me.bLabelAngleR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bLabelAngleR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TEndLeftK.Name = "TEndLeftK"
        Me.TEndLeftK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TEndLeftAngle.Name = "TEndLeftAngle"
        Me.TEndLeftAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TEndRightK.Name = "TEndRightK"
        Me.TEndRightK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TEndRightAngle.Name = "TEndRightAngle"
        Me.TEndRightAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRightPick.Name = "TableLayoutRightPick"
        Me.TableLayoutRightPick.ColumnCount = 2
        Me.TableLayoutRightPick.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRightPick.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRightPick.RowCount = 1
        Me.TableLayoutRightPick.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRightPick.Controls.Add(Me.ButtonPickEndLeft, 0, 0)
        Me.TableLayoutRightPick.Controls.Add(Me.ButtonPickEndRight, 1, 0)
        Me.TableLayoutRightPick.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPickEndLeft.Name = "ButtonPickEndLeft"
        Me.ButtonPickEndLeft.Text = "指定终点里程和夹角"
        Me.ButtonPickEndLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPickEndRight.Name = "ButtonPickEndRight"
        Me.ButtonPickEndRight.Text = "指定右幅终点里程和夹角"
        Me.ButtonPickEndRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 620)
        Me.Controls.Add(Me.TableLayout0)
        Me.TableLayoutRightPick.ResumeLayout(False)
        Me.TableLayoutRightSide.ResumeLayout(False)
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.GroupBoxA4.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TableLayoutLeftPick.ResumeLayout(False)
        Me.TableLayoutLeftSide.ResumeLayout(False)
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.GroupBoxArmSet.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.GroupBoxSideLine.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.GroupBoxCenterLine.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutRow1.ResumeLayout(False)
        Me.TableLayout0.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub


End Class
