Partial Public Class 桥墩结构
    Inherits System.Windows.Forms.Form

#Region "Dim/初始化"

    '*******************************************************************************
    Public Sub New(ByVal DataMain As DataIO.PierMain, ByVal DwgPanel As Panel)
        InitializeComponent()

        ' Every loader in this form builds its data objects from this one pier record, so each
        ' grid shows the same pier.
        Me._pierData = DataMain
        Me._drawingPanel = DwgPanel

        ' A form must stop being top-level before it can be added to another control's Controls
        ' collection, or Windows Forms throws an exception; the border is removed so it fits
        ' inside the drawing panel as an embedded pane.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        Me._drawingPanel.Controls.Add(Me)
        ' The Load event fires on the first Show, so OnFormLoad and the whole data load run here,
        ' before the constructor returns.
        Me.Show()

    End Sub

#End Region

    '*******************************************************************************
    Private Sub OnFormLoad(ByVal e As Object, ByVal o As System.EventArgs) Handles MyBase.Load

        ' When this gate returns False, no combo, table or grid is set up, and the form stays
        ' empty.
        If AppResources.FeatureGate.ChooseForms(204) = False Then Exit Sub
        '--------------------------------------------------------------------------
        SystemData.Properties.AddConcreteID(ConcreteGradeCombo)
        ' This default needs AddConcreteID to have added at least three items. ShowPierSec later
        ' replaces it with the pier's ConcreteID.
        Me.ConcreteGradeCombo.SelectedIndex = 2

        ' These five entries are the list that LoadPierData indexes with _pierData.ShapeID, so
        ' ShapeID values 0 to 4 select an item.
        SteelGradeCombo.Items.Clear()
        SteelGradeCombo.Items.Add(AppResources.FeatureGate.Language(26884))
        SteelGradeCombo.Items.Add(AppResources.FeatureGate.Language(26894))
        SteelGradeCombo.Items.Add(AppResources.FeatureGate.Language(26904))
        SteelGradeCombo.Items.Add(AppResources.FeatureGate.Language(26914))
        SteelGradeCombo.Items.Add(AppResources.FeatureGate.Language(26924))

        ' The notes box is never added to the form. It exists only to be handed to
        ' EditDataGridView below.
        _notesBox = New RichTextBox : _notesBox.Visible = False
        ' This three-column table is the data source for ReinforcementGrid. ShowPierSec fills it
        ' by column name with resources 27078, 27092 and 27104, so those names must resolve to the
        ' same names as the columns added here.
        _resultTable = New DataTable(AppResources.FeatureGate.Language(26934))
        _resultTable.Columns.Add(AppResources.FeatureGate.Language(26948), Type.GetType(AppResources.FeatureGate.Language(26962)))
        _resultTable.Columns.Add(AppResources.FeatureGate.Language(26992), Type.GetType(AppResources.FeatureGate.Language(27004)))
        _resultTable.Columns.Add(AppResources.FeatureGate.Language(27034), Type.GetType(AppResources.FeatureGate.Language(27046)))
        ' The grid creates its columns only when the DataSource is bound, so the width and sort
        ' settings below must come after this line. Indexes 0 to 2 are the three table columns.
        ReinforcementGrid.DataSource = _resultTable
        ReinforcementGrid.AllowUserToAddRows = True
        ReinforcementGrid.Columns(0).Width = 50
        ReinforcementGrid.Columns(1).Width = 50
        ReinforcementGrid.Columns(2).Width = 40
        ReinforcementGrid.ColumnHeadersHeight = 32

        ' Only the first two columns are made unsortable; the third keeps the grid's default sort
        ' mode.
        ReinforcementGrid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        ReinforcementGrid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

        ' This is a default only: ShowPierSec checks the radio that matches the section's
        ' AlignAxis.
        RoundPierRadio.Checked = True
        AutoCalcCheckBox.Checked = _pierData.FrontMirror
        ShowLoadsCheck.Checked = _pierData.LateralMirror

        ' One shared, initially empty menu serves all eight grids. EditDataGridView is then given
        ' that menu and the hidden notes box.
        Dim CMenu As New ContextMenuStrip
        SpanGrid.ContextMenuStrip = CMenu
        LoadGrid.ContextMenuStrip = CMenu
        MaterialGrid.ContextMenuStrip = CMenu
        ForceGrid.ContextMenuStrip = CMenu
        ResultsGrid.ContextMenuStrip = CMenu
        ReinforcementGrid.ContextMenuStrip = CMenu
        GetMainGrid.ContextMenuStrip = CMenu
        GetResultGrid.ContextMenuStrip = CMenu
        Dim Edzz As New SystemData.EditDataGridView(CMenu, _notesBox)

        ' The data is loaded last, after the combos have their items, so the SelectedIndex
        ' assignments during loading have entries to select.
        LoadPierData()

    End Sub

    '***************************************************************
    Private Sub ClearAllGrids()
        ' These are the grids that LoadPierData refills. ReinforcementGrid is bound to
        ' _resultTable and is not cleared here; ShowPierSec clears that table only when CountZ is
        ' positive.
        SystemData.EditDataGridView.Clear(SpanGrid, Nothing)
        SystemData.EditDataGridView.Clear(LoadGrid, Nothing)
        SystemData.EditDataGridView.Clear(MaterialGrid, Nothing)
        SystemData.EditDataGridView.Clear(ForceGrid, Nothing)
        SystemData.EditDataGridView.Clear(ResultsGrid, Nothing)
        SystemData.EditDataGridView.Clear(GetMainGrid, Nothing)
        SystemData.EditDataGridView.Clear(GetResultGrid, Nothing)
        SystemData.EditDataGridView.Clear(GetMidBeamGrid, Nothing)

    End Sub

    '***************************************************************
    Private Sub LoadPierData()
        ' This gate comes before the clear, so when it fails, whatever the grids already show
        ' stays on screen.
        If AppResources.FeatureGate.ChooseForms(208) = False Then Exit Sub
        ClearAllGrids()

        ' From here on, any failing statement is skipped and loading continues, so a partial load
        ' shows without an error message.
        On Error Resume Next

        AutoCalcCheckBox.Checked = _pierData.FrontMirror
        ShowLoadsCheck.Checked = _pierData.LateralMirror

        ' ShapeID is used directly as an index into the five SteelGradeCombo entries added in
        ' OnFormLoad.
        SteelGradeCombo.SelectedIndex = _pierData.ShapeID
        ApplyDefaultLayout()

        ' GetGeometry must run before LeftData and RightData are read. The left profile goes to
        ' SpanGrid and the right profile to LoadGrid.
        Dim MyFrontData As New DataIO.PierFront(_pierData)
        MyFrontData.GetGeometry()

        PierForm.ShowDataGridView(MyFrontData.LeftData, SpanGrid)
        PierForm.ShowDataGridView(MyFrontData.RightData, LoadGrid)

        ' The lateral profile follows the same build-then-read order, with left data going to
        ' MaterialGrid and right data to ForceGrid.
        Dim MyLatData As New DataIO.PierLateral(_pierData)
        MyLatData.GetGeometry()

        PierForm.ShowDataGridView(MyLatData.LeftData, MaterialGrid)
        PierForm.ShowDataGridView(MyLatData.RightData, ForceGrid)

        Dim MyPlaneSectionData As New DataIO.PierPlane(_pierData)
        ' Input fills the plane-section object from the pier record before ShowPierSec reads its
        ' lists.
        MyPlaneSectionData.Input()
        ShowPierSec(MyPlaneSectionData)
        ShowMidBeamData()

    End Sub

    '*******************************************************************************
    Public Sub ShowPierSec(ByVal MyData As DataIO.PierPlane)
        ' This method is public so a caller can redisplay a plane section without reloading the
        ' whole pier.
        If AppResources.FeatureGate.ChooseForms(212) = False Then Exit Sub
        '--------------------------------------------------------------------------
        On Error Resume Next
        If MyData Is Nothing Then Exit Sub

        ' AlignAxis 0, 1 and 2 select the hollow, rectangular and round radios. Any other value
        ' leaves the current selection unchanged.
        If MyData.AlignAxis = 0 Then HollowPierRadio.Checked = True
        If MyData.AlignAxis = 1 Then RectPierRadio.Checked = True
        If MyData.AlignAxis = 2 Then RoundPierRadio.Checked = True

        Me.SpanGrid.Columns(0).DefaultCellStyle.BackColor = Color.LightCyan
        Me.SpanGrid.Columns(1).DefaultCellStyle.BackColor = Color.LightCyan
        Me.SpanGrid.Columns(2).DefaultCellStyle.BackColor = Color.LightCyan
        ' ConcreteID is used directly as an index into the concrete list that AddConcreteID
        ' filled.
        Me.ConcreteGradeCombo.SelectedIndex = MyData.ConcreteID
        Dim Irow As Integer
        Dim SecCount As Integer

        ' RowCount is set before the loop so that Rows(Irow) exists. For example, three SecY
        ' entries give rows 0 to 2, holding Yn, DXn, DZn and SlopeN. When the list is Nothing or
        ' empty, the grid keeps its current rows.
        If MyData.SecY IsNot Nothing Then
            SecCount = MyData.SecY.Count
            If SecCount > 0 Then
                Me.ResultsGrid.RowCount = SecCount
                For Irow = 0 To SecCount - 1
                    Me.ResultsGrid.Rows(Irow).Cells(0).Value = MyData.SecY(Irow).Yn
                    Me.ResultsGrid.Rows(Irow).Cells(1).Value = MyData.SecY(Irow).DXn
                    Me.ResultsGrid.Rows(Irow).Cells(2).Value = MyData.SecY(Irow).DZn
                    Me.ResultsGrid.Rows(Irow).Cells(3).Value = MyData.SecY(Irow).SlopeN
                Next
            End If
        End If

        ' Each front unit becomes one row of eight values. Lateral units below use the same column
        ' layout in GetResultGrid.
        If MyData.FrontU IsNot Nothing Then
            SecCount = MyData.FrontU.Count
            If SecCount > 0 Then
                Me.GetMainGrid.RowCount = SecCount
                For Irow = 0 To SecCount - 1
                    With MyData.FrontU(Irow)
                        Me.GetMainGrid.Rows(Irow).Cells(0).Value = .StrXZ
                        Me.GetMainGrid.Rows(Irow).Cells(1).Value = .Yi
                        Me.GetMainGrid.Rows(Irow).Cells(2).Value = .Width
                        Me.GetMainGrid.Rows(Irow).Cells(3).Value = .Height
                        Me.GetMainGrid.Rows(Irow).Cells(4).Value = .OutDX
                        Me.GetMainGrid.Rows(Irow).Cells(5).Value = .OutDY
                        Me.GetMainGrid.Rows(Irow).Cells(6).Value = .InDX
                        Me.GetMainGrid.Rows(Irow).Cells(7).Value = .InDY
                    End With
                Next
            End If
        End If
        If MyData.LateralU IsNot Nothing Then

            SecCount = MyData.LateralU.Count
            If SecCount > 0 Then
                Me.GetResultGrid.RowCount = SecCount
                For Irow = 0 To SecCount - 1
                    With MyData.LateralU(Irow)
                        Me.GetResultGrid.Rows(Irow).Cells(0).Value = .StrXZ
                        Me.GetResultGrid.Rows(Irow).Cells(1).Value = .Yi
                        Me.GetResultGrid.Rows(Irow).Cells(2).Value = .Width
                        Me.GetResultGrid.Rows(Irow).Cells(3).Value = .Height
                        Me.GetResultGrid.Rows(Irow).Cells(4).Value = .OutDX
                        Me.GetResultGrid.Rows(Irow).Cells(5).Value = .OutDY
                        Me.GetResultGrid.Rows(Irow).Cells(6).Value = .InDX
                        Me.GetResultGrid.Rows(Irow).Cells(7).Value = .InDY
                    End With
                Next
            End If

        End If
        ' The table is rebuilt from scratch, one row per Z station. For example, CountZ = 2 adds
        ' the rows (Zi(0), DY(0), Mirror(0)) and (Zi(1), DY(1), Mirror(1)). Zi, DY and Mirror must
        ' each hold at least CountZ entries.
        If MyData.CountZ > 0 Then
            _resultTable.Clear()
            Dim ZNewRow As DataRow = _resultTable.NewRow
            For Irow = 0 To MyData.CountZ - 1
                ZNewRow = _resultTable.NewRow
                ZNewRow.Item(AppResources.FeatureGate.Language(27078)) = MyData.Zi(Irow)
                ZNewRow.Item(AppResources.FeatureGate.Language(27092)) = MyData.DY(Irow)
                ZNewRow.Item(AppResources.FeatureGate.Language(27104)) = MyData.Mirror(Irow)
                _resultTable.Rows.Add(ZNewRow)
            Next
        End If

    End Sub

    '*******************************************************************************
    Private Sub ShowMidBeamData()
        If AppResources.FeatureGate.ChooseForms(216) Then Exit Sub
        '--------------------------------------------------------------------------
        On Error Resume Next
        ' The mid-beam data comes from the same pier record. Input must run before Datas is read.
        Dim MyMidBeam As New DataIO.DataMidBeam(_pierData)
        Dim Irow As Integer

        MyMidBeam.Input()
        If MyMidBeam.Datas IsNot Nothing Then
            If MyMidBeam.Datas.Count > 0 Then
                ' Rows are sized by Datas.Count but filled up to BeamCount - 1, so BeamCount must
                ' not exceed Datas.Count for every row to be written.
                Me.GetMidBeamGrid.RowCount = MyMidBeam.Datas.Count
                For Irow = 0 To MyMidBeam.BeamCount - 1
                    With MyMidBeam.Datas(Irow)
                        GetMidBeamGrid.Rows(Irow).Cells(0).Value = .Yi
                        GetMidBeamGrid.Rows(Irow).Cells(1).Value = .WidthX
                        GetMidBeamGrid.Rows(Irow).Cells(2).Value = .Height
                        GetMidBeamGrid.Rows(Irow).Cells(3).Value = .TopDz
                        GetMidBeamGrid.Rows(Irow).Cells(4).Value = .TopDy
                        GetMidBeamGrid.Rows(Irow).Cells(5).Value = .LowDz
                        GetMidBeamGrid.Rows(Irow).Cells(6).Value = .LowDy
                        GetMidBeamGrid.Rows(Irow).Cells(7).Value = .EndSideDz
                        GetMidBeamGrid.Rows(Irow).Cells(8).Value = .EndSideDx
                    End With
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' Sets the mirrored-side groups to match the current checkbox states, then sizes the lateral
    ''' groups and grids and shows the result groups. Checking RoundPierRadio selects alignment 2
    ''' when SavePlaneData next runs.
    ''' </summary>
    Private Sub ApplyDefaultLayout()
        UpdateFrontMirrorVisibility()
        UpdateLateralMirrorVisibility()
        Me.MaterialGroup.Height = 450
        Me.ForceGroup.Height = 450
        Me.MaterialGrid.Height = 420
        Me.ForceGrid.Height = 420
        Me.ResultsGroup.Visible = True
        Me.ReinforcementGroup.Visible = True

        Me.GetInputGroup.Visible = True
        Me.GetOutputGroup.Visible = True
        Me.GetSummaryGroup.Visible = True
        Me.RoundPierRadio.Checked = True
    End Sub


    ''' <summary>
    ''' Any checkbox change runs a full save, so the stored pier always follows the latest toggle.
    ''' </summary>
    Private Sub AllControls_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        Me.SavePierData()
    End Sub

    ''' <summary>
    ''' Saves in a fixed order: the main record with the mirror flags and ShapeID, then the front
    ''' and lateral profiles, then the section, then the cross beams. Because of On Error Resume
    ''' Next, a statement that fails is skipped and the remaining steps still run.
    ''' </summary>
    Private Sub SavePierData()
        On Error Resume Next

        ' The two mirror flags are copied straight from the checkboxes, so the stored record
        ' matches what the form uses to build the right-hand profiles below.
        If Me.AutoCalcCheckBox.Checked = True Then Me._pierData.FrontMirror = True Else Me._pierData.FrontMirror = False
        If Me.ShowLoadsCheck.Checked = True Then Me._pierData.LateralMirror = True Else Me._pierData.LateralMirror = False
        Me._pierData.ShapeID = Me.SteelGradeCombo.SelectedIndex
        Me._pierData.Write()


        ' A vertical line at 0 is the mirror axis for both the front and the lateral profiles.
        Dim SecX As Entity.Line = Entity.Line.GetVLine(0)

        '-------------------------------------正面设计----------------------------------------------

        Dim PierFront As New DataIO.PierFront(Me._pierData) '正面数据

        PierFront.LeftData = GetDataFromGridView(Me.SpanGrid)

        ' When front mirroring is on, the right profile is the left one reflected across SecX and
        ' LoadGrid is ignored. That grid's group is hidden in this state.
        If Me.AutoCalcCheckBox.Checked = True Then
            PierFront.RightData = PierFront.LeftData.Mirror(SecX, False)  '镜像
        Else
            PierFront.RightData = GetDataFromGridView(Me.LoadGrid)
        End If

        PierFront.WriteGeometry()

        Dim PierLateral As New DataIO.PierLateral(Me._pierData) '侧面数据
        PierLateral.LeftData = GetDataFromGridView(Me.MaterialGrid)
        ' Works the same way as the front profile: with mirroring on, ForceGrid is not read.
        If Me.ShowLoadsCheck.Checked = True Then
            PierLateral.RightData = PierLateral.LeftData.Mirror(SecX, False) '镜像
        Else
            PierLateral.RightData = GetDataFromGridView(Me.ForceGrid)
        End If

        PierLateral.WriteGeometry()

        '墩柱截面设计

        Call Me.SavePlaneData()

        '中横梁设计

        Call Me.SaveMidBeamData()

    End Sub

    ''' <summary>
    ''' Builds a fresh PierPlane from the grids on every save. New lists replace the old ones, so
    ''' rows that have been deleted from a grid do not remain in the stored section.
    ''' </summary>
    Private Sub SavePlaneData()
        On Error Resume Next
        '墩柱结构截面设计
        Dim PierSec As New DataIO.PierPlane(Me._pierData)

        PierSec.SecY = New Generic.List(Of DataIO.SecCorner)    '设计墩身截面顶点轮廓
        PierSec.FrontU = New Generic.List(Of Shape.ShapeU)     '墩身立面凹凸
        PierSec.LateralU = New Generic.List(Of Shape.ShapeU)     '墩身立面凹凸
        PierSec.ConcreteID = Me.ConcreteGradeCombo.SelectedIndex

        ' Each radio sets AlignAxis to 0, 1 or 2. If none is checked, AlignAxis keeps the value
        ' PierPlane starts with.
        If Me.HollowPierRadio.Checked Then PierSec.AlignAxis = 0
        If Me.RectPierRadio.Checked Then PierSec.AlignAxis = 1
        If Me.RoundPierRadio.Checked Then PierSec.AlignAxis = 2

        Dim n As Integer
        Dim num As Integer
        ' Only rows 0 to num-1 are read. For example, a count of 3 reads rows 0, 1 and 2, which
        ' give Yn, DXn, DZn and SlopeN from columns 0 to 3.
        num = SystemData.EditDataGridView.GetDataRowCount(Me.ResultsGrid, 0)

        If num > 0 Then
            For n = 0 To num - 1
                Dim SecCorner As New DataIO.SecCorner
                SecCorner.Yn = Me.ResultsGrid.Rows(n).Cells(0).Value
                SecCorner.DXn = Me.ResultsGrid.Rows(n).Cells(1).Value
                SecCorner.DZn = Me.ResultsGrid.Rows(n).Cells(2).Value
                SecCorner.SlopeN = Me.ResultsGrid.Rows(n).Cells(3).Value
                PierSec.SecY.Add(SecCorner)
            Next
        End If

        ' Each front recess row maps eight columns to one ShapeU, in the order StrXZ, Yi, Width,
        ' Height, OutDX, OutDY, InDX, InDY. FrontU_Count is set only when at least one row exists.
        num = SystemData.EditDataGridView.GetDataRowCount(Me.GetMainGrid(), 0)
        If num > 0 Then
            For n = 0 To num - 1
                Dim su As New Shape.ShapeU
                su.StrXZ = Me.GetMainGrid().Rows(n).Cells(0).Value
                su.Yi = Me.GetMainGrid().Rows(n).Cells(1).Value
                su.Width = Me.GetMainGrid().Rows(n).Cells(2).Value
                su.Height = Me.GetMainGrid().Rows(n).Cells(3).Value
                su.OutDX = Me.GetMainGrid().Rows(n).Cells(4).Value
                su.OutDY = Me.GetMainGrid().Rows(n).Cells(5).Value
                su.InDX = Me.GetMainGrid().Rows(n).Cells(6).Value
                su.InDY = Me.GetMainGrid().Rows(n).Cells(7).Value
                PierSec.FrontU.Add(su)
            Next
            PierSec.FrontU_Count = num
        End If

        ' Lateral recesses use the same eight-column layout as the front recesses.
        num = SystemData.EditDataGridView.GetDataRowCount(Me.GetResultGrid(), 0)
        If num > 0 Then
            For n = 0 To num - 1
                Dim su As New Shape.ShapeU
                su.StrXZ = Me.GetResultGrid().Rows(n).Cells(0).Value
                su.Yi = Me.GetResultGrid().Rows(n).Cells(1).Value
                su.Width = Me.GetResultGrid().Rows(n).Cells(2).Value
                su.Height = Me.GetResultGrid().Rows(n).Cells(3).Value
                su.OutDX = Me.GetResultGrid().Rows(n).Cells(4).Value
                su.OutDY = Me.GetResultGrid().Rows(n).Cells(5).Value
                su.InDX = Me.GetResultGrid().Rows(n).Cells(6).Value
                su.InDY = Me.GetResultGrid().Rows(n).Cells(7).Value
                PierSec.LateralU.Add(su)
            Next
            PierSec.LateralU_Count = num
        End If


        ' Section rows fill three parallel arrays of equal length. For example, num = 2 gives
        ' ReDim to index 1, so Zi, DY and Mirror each hold indexes 0 and 1. With no rows, CountZ
        ' and the arrays keep their starting values.
        num = SystemData.EditDataGridView.GetDataRowCount(Me.ReinforcementGrid, 0)

        If num > 0 Then
            PierSec.CountZ = num
            ReDim PierSec.Zi(num - 1)
            ReDim PierSec.DY(num - 1)
            ReDim PierSec.Mirror(num - 1)
            For n = 0 To num - 1
                PierSec.Zi(n) = Me.ReinforcementGrid.Rows(n).Cells(0).Value
                PierSec.DY(n) = Me.ReinforcementGrid.Rows(n).Cells(1).Value
                PierSec.Mirror(n) = Me.ReinforcementGrid.Rows(n).Cells(2).Value
            Next
        End If

        PierSec.Write()
    End Sub

    ''' <summary>
    ''' BeamCount comes from the grid's row count. Datas is created only when there are beams, but
    ''' Write runs in every case.
    ''' </summary>
    Private Sub SaveMidBeamData()
        '中横梁
        On Error Resume Next
        Dim MidBeam As New DataIO.DataMidBeam(Me._pierData)

        '中横梁
        MidBeam.BeamCount = SystemData.EditDataGridView.GetDataRowCount(Me.GetMidBeamGrid(), 0)

        If MidBeam.BeamCount > 0 Then
            MidBeam.Datas = New Generic.List(Of DataIO.MidBeamData)
            Dim n As Integer
            For n = 0 To MidBeam.BeamCount - 1
                Dim Data As New DataIO.MidBeamData
                Data.Yi = Me.GetMidBeamGrid().Rows(n).Cells(0).Value
                Data.WidthX = Me.GetMidBeamGrid().Rows(n).Cells(1).Value
                Data.Height = Me.GetMidBeamGrid().Rows(n).Cells(2).Value
                Data.TopDz = Me.GetMidBeamGrid().Rows(n).Cells(3).Value
                Data.TopDy = Me.GetMidBeamGrid().Rows(n).Cells(4).Value
                Data.LowDz = Me.GetMidBeamGrid().Rows(n).Cells(5).Value
                Data.LowDy = Me.GetMidBeamGrid().Rows(n).Cells(6).Value
                Data.EndSideDz = Me.GetMidBeamGrid().Rows(n).Cells(7).Value
                Data.EndSideDx = Me.GetMidBeamGrid().Rows(n).Cells(8).Value
                MidBeam.Datas.Add(Data)
            Next
        End If

        MidBeam.Write()

    End Sub

    ''' <summary>
    ''' Runs when the front mirror option changes and refreshes whether the right-side front inputs
    ''' are shown.
    ''' </summary>
    Private Sub HandleFrontMirrorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AutoCalcCheckBox.CheckedChanged
        Call Me.UpdateFrontMirrorVisibility()
    End Sub

    ''' <summary>
    ''' Runs when the lateral mirror option changes and refreshes whether the right-side lateral
    ''' inputs are shown.
    ''' </summary>
    Private Sub HandleLateralMirrorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ShowLoadsCheck.CheckedChanged
        Call Me.UpdateLateralMirrorVisibility()
    End Sub


    ''' <summary>
    ''' The right-side front inputs are shown only when they are actually read, which is when
    ''' mirroring is off.
    ''' </summary>
    Private Sub UpdateFrontMirrorVisibility()
        If Me.AutoCalcCheckBox.Checked = True Then
            Me.LoadingGroup.Visible = False
        Else
            Me.LoadingGroup.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shows ForceGrid's group only when lateral mirroring is off, matching the check in
    ''' SavePierData.
    ''' </summary>
    Private Sub UpdateLateralMirrorVisibility()

        If Me.ShowLoadsCheck.Checked = True Then
            Me.ForceGroup.Visible = False
        Else
            Me.ForceGroup.Visible = True
        End If

    End Sub


    ''' <summary>
    ''' Selection index 0 or 1 opens the column template; any other index opens the pier template.
    ''' On OK, the grids are cleared and both mirror options are switched on, because a template
    ''' fills only the left profiles.
    ''' </summary>
    Private Sub OpenTemplateDialog(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        If Me.SteelGradeCombo.SelectedIndex <= 1 Then
            Dim Sub_Form As New 柱墩模板(Me._pierData, Me.SteelGradeCombo.SelectedIndex)
            Sub_Form.TopMost = True
            If Sub_Form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call Me.ClearAllGrids()
                Dim model As DataIO.ModelColumn = Sub_Form.BuildColumnModel()
                Me.AutoCalcCheckBox.Checked = True
                Me.ShowLoadsCheck.Checked = True
                Call Me.ApplyModel(model)
            End If
            Sub_Form.Dispose()
        Else
            Dim Sub_Form As New 墩身模板(Me._pierData, Me.SteelGradeCombo.SelectedIndex)
            Sub_Form.TopMost = True
            If Sub_Form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call Me.ClearAllGrids()
                Dim model As DataIO.ModelPier = Sub_Form.GetModelPier()
                Me.AutoCalcCheckBox.Checked = True
                Me.ShowLoadsCheck.Checked = True
                Call Me.ApplyModel(model)
            End If
            Sub_Form.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Takes Object and calls GetFrontCurve, GetLateralCurve and GetPlane through late binding, so
    ''' ModelColumn and ModelPier can both be passed in. Only the left profile grids are filled. The
    ''' current concrete selection replaces the template's ConcreteID before the section is shown.
    ''' </summary>
    Private Sub ApplyModel(e As Object)
        Dim FrontCurve As Shape.Curve = e.GetFrontCurve()
        Dim LateralCurve As Shape.Curve = e.GetLateralCurve()
        Dim Plane As DataIO.PierPlane = e.GetPlane()

        ShowDataGridView(FrontCurve, SpanGrid)
        ShowDataGridView(LateralCurve, MaterialGrid)


        Plane.ConcreteID = Me.ConcreteGradeCombo.SelectedIndex
        ShowPierSec(Plane)

    End Sub

    ''' <summary>
    ''' Saves first so the front drawing reflects the current grid contents, not the last stored
    ''' data.
    ''' </summary>
    Private Sub HandleFrontDrawRequest(ByVal sender As Object, ByVal e As EventArgs) Handles CalculateButton.Click

        Call Me.SavePierData()

        Call Drawing.DrawingPierFront(Me._pierData, Me.PierPictureBox)
    End Sub

    ''' <summary>
    ''' Saves first, as the front preview does, then draws the side view into the preview box.
    ''' </summary>
    Private Sub HandleLateralDrawRequest(ByVal sender As Object, ByVal e As EventArgs) Handles ExportButton.Click


        Call Me.SavePierData()

        Call Drawing.DrawingPierLateral(Me._pierData, Me.GetPreviewBox)


    End Sub

    ''' <summary>
    ''' Disposing the form closes it and releases its controls.
    ''' </summary>
    Private Sub OnCloseClicked(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton.Click
        Me.Dispose()
    End Sub


End Class
