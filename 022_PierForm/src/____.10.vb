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

End Class
