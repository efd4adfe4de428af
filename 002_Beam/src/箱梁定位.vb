Option Strict Off

Imports System.Math
Imports FormSet.Section
Imports DataIO
Imports SystemData
Imports ACAD
Imports System.Windows.Forms.DataGridViewComboBoxColumn

Partial Public Class 箱梁定位
    Inherits System.Windows.Forms.Form

    '定位页面
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        ' When Check(120) returns True the handler exits at once, so none of the defaults below
        ' are applied and no data is loaded.
        If ResourceLookup.Store.Check(120) Then Exit Sub
        '道路方向
        GetComboBoxOne().Items.Clear()
        ' Index 0 is the left-of-route entry and index 1 the right-of-route entry; LoadBeamData
        ' and SaveBeamData map LineBeam True to index 0 and False to index 1.
        GetComboBoxOne().Items.Add("线路左侧")
        GetComboBoxOne().Items.Add("线路右侧")
        GetComboBoxOne().SelectedIndex = 0
        GetShearRadio().Checked = True
        '起点处
        Me.RadioButtonLA.Checked = True
        '终点处
        GetRadioButtonTwo().Checked = True
        '横断面定位依据
        GetRadioButtonFour().Checked = True
        ' Layout is refreshed after the defaults are set and before loading, because
        ' ApplyBeamTypeState can overwrite AutoPositionCheck and ShearRadio; LoadBeamData then
        ' runs last, so the stored values win over those defaults.
        RefreshAllStates()
        '读取数据
        Call LoadBeamData()
    End Sub

#Region " 数据的导入和导出 "

    ''' <summary>
    ''' CDbl on the start pier centre text throws if the box is empty or not numeric, so callers get
    ''' an exception rather than zero.
    ''' </summary>
    Public ReadOnly Property StartPileCenterK() As Double
        Get
            Return CDbl(GetStartPierCenterKBox().Text)     '起点桩中线里程
        End Get
    End Property

    ''' <summary>
    ''' Builds a BeamSite from _beamSettings, fills it through Input, then copies each property into
    ''' the matching control, choosing radio buttons from the stored enum and flag values.
    ''' </summary>
    Private Sub LoadBeamData()
        '根据给定的查询条件将数据读入画面
        If ResourceLookup.Store.Check(124) Then Exit Sub
        Dim idx As Integer
        Dim p As New BeamSite(_beamSettings)
        p.Input()
        '小截面地址
        If p.LineBeam = False Then
            GetComboBoxOne().SelectedIndex = 1
        Else
            GetComboBoxOne().SelectedIndex = 0
        End If
        GetAutoPositionCheck().Checked = p.CenterOffsetEqual
        If p.BeamSideFromRouteSide Then
            GetStraightRadio().Checked = True
            GetShearRadio().Checked = False
        Else
            GetStraightRadio().Checked = False
            GetShearRadio().Checked = True
        End If
        '几何中线偏移量
        GetLengthTextBox().Text = CStr(p.CenterOffsetD)
        '定位桩号
        GetSpanCombo().Text = p.ItemDir
        GetBeamTypeCombo().Text = p.RouteID
        '轴线
        GetPathTextBox().Text = p.StartPierID
        '定位墩台中线里程
        GetStartPierCenterKBox().Text = p.StartPierCenterK

        '几何中线偏移
        If p.CenterOffsetCount > 0 Then
            ' The grid is sized to exactly the stored count; with a count of zero the grid is left
            ' as it was.
            GetOffsetsGrid().RowCount = p.CenterOffsetCount
            For idx = 0 To p.CenterOffsetCount - 1
                ' Column 0 holds a 1-based row number, columns 1 to 3 hold Ki, OffsetD and the
                ' line type.
                GetOffsetsGrid().Rows(idx).Cells(0).Value = idx + 1
                GetOffsetsGrid().Rows(idx).Cells(1).Value = p.CenterOffset(idx).Ki
                GetOffsetsGrid().Rows(idx).Cells(2).Value = p.CenterOffset(idx).OffsetD
                ' The line type enum is written as its integer value, and SaveBeamData reads that
                ' value back from column 3.
                GetOffsetsGrid().Rows(idx).Cells(3).Value = Int(CInt(p.CenterOffset(idx).LineType))
            Next
        End If

        '起点处
        If p.StartSideID = BeamStartEndID.Center Then
            RadioButtonLA.Checked = True
        ElseIf p.StartSideID = BeamStartEndID.SameK Then
            RadioButtonLB.Checked = True
            GetTextBoxFive().Text = p.StartPierCenterK
            TStartRightK.Text = p.StartPierCenterK
            TStartLeftAngle.Text = CStr(p.StartLeftSideAngle)
            TStartRightAngle.Text = CStr(p.StartLeftSideAngle)
        ElseIf p.StartSideID = BeamStartEndID.DeferentK Then
            RadioButtonLC.Checked = True
            GetTextBoxFive().Text = p.StartLeftSideK
            TStartRightK.Text = p.StartRightSideK
            TStartLeftAngle.Text = CStr(p.StartLeftSideAngle)
            TStartRightAngle.Text = CStr(p.StartRightSideAngle)
        End If

        '终点处
        If p.EndSideID = BeamStartEndID.Center Then
            GetRadioButtonTwo().Checked = True
        ElseIf p.EndSideID = BeamStartEndID.SameK Then
            GetRadioButtonThree().Checked = True
            GetTextBoxOne().Text = p.EndLeftSideK
            GetTextBoxThree().Text = p.EndLeftSideK
            GetTextBoxTwo().Text = CStr(p.EndLeftSideAngle)
            GetTextBoxFour().Text = CStr(p.EndLeftSideAngle)
        ElseIf p.EndSideID = BeamStartEndID.DeferentK Then
            GetRadioButtonOne().Checked = True
            GetTextBoxOne().Text = p.EndLeftSideK
            GetTextBoxThree().Text = p.EndRightSideK
            GetTextBoxTwo().Text = CStr(p.EndLeftSideAngle)
            GetTextBoxFour().Text = CStr(p.EndRightSideAngle)
        End If

        '横断面定位依据
        If p.ArmAlignSide Then
            GetRadioButtonFour().Checked = True
            GetCurvedRadio().Checked = False
        Else
            GetRadioButtonFour().Checked = False
            GetCurvedRadio().Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Collects the control values into a new BeamSite built on _beamSettings and writes it back
    ''' with Write; the mode-dependent chainages and angles are derived here, not read from hidden
    ''' boxes.
    ''' </summary>
    Private Sub SaveBeamData()
        '在“替换”时，刷新数据
        If ResourceLookup.Store.Check(128) Then
            ' Any failing conversion, for example CDbl on an empty box, jumps to BadInput, which
            ' reports the error and returns without calling p.Write.
            On Error GoTo BadInput
            Dim p As New BeamSite(_beamSettings)
            Dim idx As Integer
            Dim t As OffsetData
            '小截面
            With p
                ' Only index 0 sets LineBeam; for index 1 the property keeps whatever value the
                ' new BeamSite already had.
                If GetComboBoxOne().SelectedIndex = 0 Then
                    .LineBeam = True
                End If
                .CenterOffsetEqual = GetAutoPositionCheck().Checked
                .BeamSideFromRouteSide = GetStraightRadio().Checked
                .CenterOffsetD = CDbl(GetLengthTextBox().Text)
                .ItemDir = GetSpanCombo().Text
                .RouteID = GetBeamTypeCombo().Text
                .StartPierID = GetPathTextBox().Text
                .StartPierCenterK = GetStartPierCenterKBox().Text

                ' The offset count comes from the grid, and the list is rebuilt only when that
                ' count is above zero.
                .CenterOffsetCount = EditDataGridView.GetDataRowCount(GetOffsetsGrid(), 0)
                If .CenterOffsetCount > 0 Then
                    .CenterOffset = New System.Collections.Generic.List(Of OffsetData)
                    For idx = 0 To .CenterOffsetCount - 1
                        t = New OffsetData
                        t.Ki = GetOffsetsGrid().Rows(idx).Cells(1).Value
                        t.OffsetD = GetOffsetsGrid().Rows(idx).Cells(2).Value
                        ' Cell values are assigned without explicit conversion; Option Strict Off
                        ' lets them convert implicitly to the OffsetData field types.
                        t.LineType = GetOffsetsGrid().Rows(idx).Cells(3).Value
                        .CenterOffset.Add(t)
                    Next
                End If

                '起点处
                If RadioButtonLA.Checked Then     '横断面指定
                    ' In Center mode the left and right start chainages both equal the pier centre
                    ' chainage and both angles are zero, so the typed boxes are ignored.
                    .StartSideID = BeamStartEndID.Center
                    .StartLeftSideK = .StartPierCenterK        '左幅桩号
                    .StartRightSideK = .StartPierCenterK        '右幅桩号
                    .StartLeftSideAngle = 0                     '左向箱梁轴线的夹角
                    .StartRightSideAngle = 0                    '右向箱梁轴线的夹角
                ElseIf RadioButtonLB.Checked Then            '起点、终点桩号同时变化 
                    .StartSideID = BeamStartEndID.SameK
                    .StartLeftSideK = .StartPierCenterK        '左幅桩号
                    .StartRightSideK = .StartPierCenterK        '右幅桩号
                    .StartLeftSideAngle = TStartLeftAngle.Text                     '左向箱梁轴线的夹角
                    ' SameK keeps one angle for both sides by copying the left angle after it has
                    ' been converted from the text box.
                    .StartRightSideAngle = .StartLeftSideAngle                     '右向箱梁轴线的夹角
                ElseIf RadioButtonLC.Checked Then            '起点、终点桩号分别变化 
                    .StartSideID = BeamStartEndID.DeferentK
                    .StartLeftSideK = GetTextBoxFive().Text        '左幅桩号
                    .StartRightSideK = TStartRightK.Text        '右幅桩号
                    .StartLeftSideAngle = TStartLeftAngle.Text                     '左向箱梁轴线的夹角
                    .StartRightSideAngle = TStartRightAngle.Text
                End If

                '终点处
                If GetRadioButtonTwo().Checked Then     '横断面指定
                    .EndSideID = BeamStartEndID.Center
                    ' The end chainage is derived from the start: pier centre K plus LeftGap, SumL
                    ' and RightGap; for example 1000 + 0.5 + 30 + 0.5 gives "1031", stored as
                    ' text.
                    .EndLeftSideK = CStr(CDbl(.StartPierCenterK) + _beamSettings.LeftGap + _beamSettings.SumL + _beamSettings.RightGap)        '左幅桩号
                    .EndRightSideK = .EndLeftSideK      '右幅桩号
                    .EndLeftSideAngle = 0                     '左向箱梁轴线的夹角
                    .EndRightSideAngle = 0                    '右向箱梁轴线的夹角
                ElseIf GetRadioButtonThree().Checked Then            '起点、终点桩号同时变化
                    .EndSideID = BeamStartEndID.SameK
                    ' Only the left end boxes are read in SameK mode; the right chainage and angle
                    ' are copies of the left ones.
                    .EndLeftSideK = GetTextBoxOne().Text        '左幅桩号
                    .EndRightSideK = .EndLeftSideK      '右幅桩号
                    .EndLeftSideAngle = CDbl(GetTextBoxTwo().Text)                     '左向箱梁轴线的夹角
                    .EndRightSideAngle = .EndLeftSideAngle                   '右向箱梁轴线的夹角
                ElseIf GetRadioButtonOne().Checked Then            '起点、终点桩号分别变化 
                    .EndSideID = BeamStartEndID.DeferentK
                    .EndLeftSideK = GetTextBoxOne().Text        '左幅桩号
                    .EndRightSideK = GetTextBoxThree().Text        '右幅桩号
                    .EndLeftSideAngle = CDbl(GetTextBoxTwo().Text)                     '左向箱梁轴线的夹角
                    .EndRightSideAngle = CDbl(GetTextBoxFour().Text)                     '右向箱梁轴线的夹角
                End If

                '横断面定位依据
                If GetRadioButtonFour().Checked Then
                    ' ArmAlignSide is only ever set to True here; when CurvedRadio is chosen the
                    ' property keeps the BeamSite's existing value.
                    .ArmAlignSide = True                    '按翼板边定位
                End If

            End With
            p.Write()
        End If
        Exit Sub
BadInput:
        System.Windows.Forms.MessageBox.Show("输入数据有误，未保存：" & Err.Description)
    End Sub

#End Region

#Region "按钮、图形、标签等的操作事件"

    ''' <summary>
    ''' The form is disposed without calling SaveBeamData, so unsaved edits are discarded.
    ''' </summary>
    Private Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '退出
        Me.Dispose()
    End Sub

    Private Sub OnBeamTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplyBeamTypeState()
    End Sub

    ''' <summary>
    ''' ApplyBeamTypeState runs first because it can change AutoPositionCheck and ShearRadio, which
    ''' the later visibility updates read.
    ''' </summary>
    Private Sub RefreshAllStates()
        '画面设定
        ApplyBeamTypeState()
        UpdateCenterOffsetVisibility()
        UpdateBeamSideVisibility()
        UpdateStartSideLayout()
        ApplyModeVisibility()
    End Sub

    Private Sub ApplyBeamTypeState()
        ' All changes below only happen when Check(132) returns True, and On Error Resume Next
        ' lets one failing control update be skipped without stopping the rest.
        If ResourceLookup.Store.Check(132) Then
            On Error Resume Next
            '左幅设定、右幅设定
            If GetComboBoxOne().SelectedIndex = 1 Then    '小截面
                GetButtonOne().Text = "点击建立道路"
                GetButtonOne().Enabled = True
                GetDimensionsGroup().Visible = True
                GetLoadGroup().Visible = True
                GetOptionsGroup().Visible = True
                GetAutoPositionCheck().Enabled = True
                ' Unchecking AutoPositionCheck means UpdateCenterOffsetVisibility then shows the
                ' offset grid instead of the single offset box.
                GetAutoPositionCheck().Checked = False
                GetSpanCombo().Enabled = True
                GetBeamTypeCombo().Enabled = True
                GetShearRadio().Enabled = True
                GetStraightRadio().Enabled = True
                GetShearRadio().Checked = True
                GetLengthTextBox().Enabled = True
                GetOffsetsGrid().Enabled = True
                LoadRouteList()
            Else
                ' For index 0 the route inputs are disabled and the span and beam type combo texts
                ' are cleared, so a later save stores empty ItemDir and RouteID.
                GetButtonOne().Text = "手动建立道路"
                GetButtonOne().Enabled = False
                GetDimensionsGroup().Visible = False
                GetLoadGroup().Visible = False
                GetOptionsGroup().Visible = False
                GetSpanCombo().Enabled = False
                GetBeamTypeCombo().Enabled = False
                GetShearRadio().Enabled = False
                GetStraightRadio().Enabled = False
                GetLengthTextBox().Enabled = False
                GetSpanCombo().Text = ""
                GetBeamTypeCombo().Text = ""
                GetOffsetsGrid().Enabled = False
            End If
        End If
    End Sub

    Private Sub OnAutoPositionCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateCenterOffsetVisibility()
    End Sub

    ''' <summary>
    ''' Exactly one of the single-offset box and the offset grid is visible at a time: checked shows
    ''' the box, unchecked shows the grid.
    ''' </summary>
    Private Sub UpdateCenterOffsetVisibility()
        If GetAutoPositionCheck().Checked Then  '道路中线偏移同一个值
            GetLengthTextBox().Visible = True
            GetOffsetsGrid().Visible = False
        Else    '为不同的偏移
            GetLengthTextBox().Visible = False
            GetOffsetsGrid().Visible = True
            ' Showing the grid also enables it, even when ApplyBeamTypeState disabled it for combo
            ' index 0.
            GetOffsetsGrid().Enabled = True
        End If
    End Sub

    Private Sub UpdateBeamSideVisibility()

        ' The reset and apply buttons are shown only while StraightRadio is checked, that is, when
        ' BeamSideFromRouteSide will be saved as True.
        If GetStraightRadio().Checked Then '道路中线确定
            GetResetButton().Visible = True
            GetApplyButton().Visible = True
        Else        '箱梁中线确定偏移
            GetResetButton().Visible = False
            GetApplyButton().Visible = False
        End If
    End Sub

    Private Sub UpdateStartSideLayout()
        ' The start-side layout is only changed when Check(136) returns True; otherwise the
        ' controls keep their current visibility.
        If ResourceLookup.Store.Check(136) Then
            '起点处
            If RadioButtonLA.Checked Then   '横断面指定左右幅的起点
                GetTableLayoutPanelSix().Visible = False
                GetTextBoxFive().Visible = False
                Me.TStartRightK.Visible = False
                Me.TStartLeftAngle.Visible = False
                Me.TStartRightAngle.Visible = False
                Me.ButtonPickStartLeft.Visible = False
                Me.ButtonPickStartRight.Visible = False
                ' Under Option Strict Off the integer 0 becomes the text "0", so the hidden angle
                ' boxes hold zero while Center mode is active.
                Me.TStartLeftAngle.Text = 0
                Me.TStartRightAngle.Text = 0

            ElseIf RadioButtonLB.Checked Then
                GetTableLayoutPanelSix().Visible = True
                GetLabelEight().Text = "左幅起点K"
                GetLabelSix().Text = "右幅起点K"
                ' Columns 2 and 3 get zero width so only the left chainage and left angle columns
                ' take space, giving two visible columns.
                GetTableLayoutPanelSix().ColumnStyles(0).Width = 100   '显示2列
                GetTableLayoutPanelSix().ColumnStyles(1).Width = 100
                GetTableLayoutPanelSix().ColumnStyles(2).Width = 0
                GetTableLayoutPanelSix().ColumnStyles(3).Width = 0
                GetTextBoxFive().Visible = True    '显示左起点K
                Me.TStartRightK.Visible = False    '隐藏右起点K
                Me.TStartLeftAngle.Visible = True
                Me.TStartRightAngle.Visible = False
                Me.ButtonPickStartLeft.Visible = True
                Me.ButtonPickStartRight.Visible = False
                ' The pick table gives its whole first column to the left pick button and
                ' collapses the right one.
                Me.TableLayoutLeftPick.ColumnStyles(0).Width = 100
                Me.TableLayoutLeftPick.ColumnStyles(1).Width = 0
                Me.ButtonPickStartLeft.Text = "指定起点里程和夹角"
            ElseIf RadioButtonLC.Checked Then        '左右幅分别指定起点里程
                GetTableLayoutPanelSix().Visible = True
                GetLabelEight().Text = "左幅起点K"
                GetLabelSix().Text = "右幅起点K"
                ' All four columns are shown, with widths 76 and 50 for each side's chainage and
                ' angle, so left and right values can be entered separately.
                GetTableLayoutPanelSix().ColumnStyles(0).Width = 76   '显示4列 
                GetTableLayoutPanelSix().ColumnStyles(1).Width = 50   '显示4列
                GetTableLayoutPanelSix().ColumnStyles(2).Width = 76   '显示4列
                GetTableLayoutPanelSix().ColumnStyles(3).Width = 50   '显示4列
                GetTextBoxFive().Visible = True    '显示左起点K
                Me.TStartRightK.Visible = True    '显示右起点K
                Me.TStartLeftAngle.Visible = True
                Me.TStartRightAngle.Visible = True
                Me.ButtonPickStartLeft.Visible = True
                Me.ButtonPickStartRight.Visible = True
                ' Both pick buttons share the pick table equally, one for each side.
                Me.TableLayoutLeftPick.ColumnStyles(0).Width = 50
                Me.TableLayoutLeftPick.ColumnStyles(1).Width = 50
                Me.ButtonPickStartLeft.Text = "指定左幅起点里程和夹角"
            End If
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Embeds the siting form in FormPanel; drawings go to MainPanel (as 绘箱梁构造图 does). Show
    ''' raises Load, which reads _beamSettings.
    ''' </summary>
    Public Sub New(ByVal BeamSize As DataIO.BeamSize, ByVal FormPanel As Panel, ByVal MainPanel As Panel)
        InitializeComponent()
        _beamSettings = BeamSize
        _contentPanel = MainPanel
        Me.FormPanel = FormPanel
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        FormPanel.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        AddHandler Me.Load, AddressOf OnFormLoad
        AddHandler ButtonClose.Click, AddressOf OnExitClick
        AddHandler ComboBoxBeam.SelectedIndexChanged, AddressOf OnBeamTypeChanged
        AddHandler CheckBoxCenterOffset.CheckedChanged, AddressOf OnAutoPositionCheckChanged
        AddHandler ButtonPickStartLeft.Click, AddressOf OnLeftPairChanged
        AddHandler ButtonPickStartRight.Click, AddressOf OnRightPairChanged
        AddHandler ButtonPickEndLeft.Click, AddressOf OnStartPairChanged
        AddHandler ButtonPickEndRight.Click, AddressOf OnEndPairChanged
        AddHandler ButtonSV.Click, AddressOf OnRefreshClick
        AddHandler RadioButtonA.CheckedChanged, AddressOf OnRouteNameChanged
        AddHandler RadioButtonB.CheckedChanged, AddressOf OnRouteIdChanged
        AddHandler RadioButtonLA.CheckedChanged, AddressOf OnDisplayModeAChecked
        AddHandler RadioButtonLB.CheckedChanged, AddressOf OnDisplayModeBChecked
        AddHandler RadioButtonLC.CheckedChanged, AddressOf OnDisplayModeCChecked
        AddHandler RadioButtonRA.CheckedChanged, AddressOf OnModeAVisibilityChanged
        AddHandler RadioButtonRB.CheckedChanged, AddressOf OnModeBVisibilityChanged
        AddHandler RadioButtonRC.CheckedChanged, AddressOf OnModeCVisibilityChanged
        AddHandler ButtonPickSideL.Click, AddressOf OnLeftSideExportClick
        AddHandler ButtonPickSideR.Click, AddressOf OnRightSideExportClick
        AddHandler ComboBoxItemDir.SelectedIndexChanged, AddressOf LoadFileIds
        AddHandler ButtonDWG.Click, AddressOf DrawBeamOutline
        AddHandler ButtonDwgSide.Click, AddressOf DrawSideLines
        AddHandler ButtonSide.Click, AddressOf OpenDrawing
        AddHandler TEndLeftK.Enter, AddressOf FillEndMile
        AddHandler TEndRightK.Enter, AddressOf FillStartMile
        AddHandler TStartLeftK.Enter, AddressOf FillDefaultStart
        AddHandler TStartRightK.Enter, AddressOf FillDefaultRightStart
        Me.Show()
    End Sub

    ' The controls the siting code reaches through accessors.
    Private Function GetComboBoxOne() As ComboBox
        Return ComboBoxBeam
    End Function
    Private Function GetShearRadio() As RadioButton
        Return RadioButtonB
    End Function
    Private Function GetStraightRadio() As RadioButton
        Return RadioButtonA
    End Function
    Private Function GetRadioButtonOne() As RadioButton
        Return RadioButtonRC
    End Function
    Private Function GetRadioButtonTwo() As RadioButton
        Return RadioButtonRA
    End Function
    Private Function GetRadioButtonThree() As RadioButton
        Return RadioButtonRB
    End Function
    Private Function GetRadioButtonFour() As RadioButton
        Return RadioButtonArmA
    End Function
    Private Function GetCurvedRadio() As RadioButton
        Return RadioButtonArmB
    End Function
    Private Function GetAutoPositionCheck() As CheckBox
        Return CheckBoxCenterOffset
    End Function
    Private Function GetLengthTextBox() As TextBox
        Return TextBoxOffset
    End Function
    Private Function GetSpanCombo() As ComboBox
        Return ComboBoxItemDir
    End Function
    Private Function GetBeamTypeCombo() As ComboBox
        Return ComboBoxRouteID
    End Function
    Private Function GetPathTextBox() As TextBox
        Return TStartPierID
    End Function
    Private Function GetStartPierCenterKBox() As TextBox
        Return TStartPierK
    End Function
    Private Function GetMilepostBox() As TextBox
        Return TStartPierK
    End Function
    Private Function GetOffsetsGrid() As DataGridView
        Return DataGridC
    End Function
    Private Function GetTextBoxOne() As TextBox
        Return TEndLeftK
    End Function
    Private Function GetTextBoxTwo() As TextBox
        Return TEndLeftAngle
    End Function
    Private Function GetTextBoxThree() As TextBox
        Return TEndRightK
    End Function
    Private Function GetTextBoxFour() As TextBox
        Return TEndRightAngle
    End Function
    Private Function GetTextBoxFive() As TextBox
        Return TStartLeftK
    End Function
    Private Function GetStartLeftAngle() As TextBox
        Return TStartLeftAngle
    End Function
    Private Function GetStartRightK() As TextBox
        Return TStartRightK
    End Function
    Private Function GetStartRightAngle() As TextBox
        Return TStartRightAngle
    End Function
    Private Function GetTableLayoutPanelSix() As TableLayoutPanel
        Return TableLayoutLeftSide
    End Function
    Private Function GetLabelEight() As Label
        Return aLabelCenterL
    End Function
    Private Function GetLabelSix() As Label
        Return Label5
    End Function
    Private Function GetTableLayoutPanelTwo() As TableLayoutPanel
        Return TableLayoutRightSide
    End Function
    Private Function GetTableLayoutPanelThree() As TableLayoutPanel
        Return TableLayoutRightPick
    End Function
    Private Function GetLabelFour() As Label
        Return bLabelCenterL
    End Function
    Private Function GetLabelThree() As Label
        Return bLabelAngleL
    End Function
    Private Function GetButtonOne() As Button
        Return ButtonSide
    End Function
    Private Function GetButtonTwo() As Button
        Return ButtonPickEndLeft
    End Function
    Private Function GetButtonThree() As Button
        Return ButtonPickEndRight
    End Function
    Private Function GetDimensionsGroup() As GroupBox
        Return GroupBoxCenterLine
    End Function
    Private Function GetLoadGroup() As GroupBox
        Return GroupBoxSideLine
    End Function
    Private Function GetOptionsGroup() As GroupBox
        Return GroupBoxArmSet
    End Function
    Private Function GetResetButton() As Button
        Return ButtonPickSideL
    End Function
    Private Function GetApplyButton() As Button
        Return ButtonPickSideR
    End Function
    Private Sub SetStartLeftAngle(ByVal Value As TextBox)
        TStartLeftAngle = Value
    End Sub
    Private Sub SetStartLeftK(ByVal Value As TextBox)
        TStartLeftK = Value
    End Sub
    Private Sub SetStartRightAngle(ByVal Value As TextBox)
        TStartRightAngle = Value
    End Sub
    Private Sub SetStartRightK(ByVal Value As TextBox)
        TStartRightK = Value
    End Sub
    Private Sub SetTextBoxOne(ByVal Value As TextBox)
        TEndLeftK = Value
    End Sub
    Private Sub SetTextBoxTwo(ByVal Value As TextBox)
        TEndLeftAngle = Value
    End Sub
    Private Sub SetTextBoxThree(ByVal Value As TextBox)
        TEndRightK = Value
    End Sub
    Private Sub SetTextBoxFour(ByVal Value As TextBox)
        TEndRightAngle = Value
    End Sub
    Private Sub SetSpanCombo(ByVal Value As ComboBox)
        ComboBoxItemDir = Value
    End Sub
    Private Sub SetBeamTypeCombo(ByVal Value As ComboBox)
        ComboBoxRouteID = Value
    End Sub
End Class
