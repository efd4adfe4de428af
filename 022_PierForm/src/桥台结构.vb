Public Class 桥台结构

    ''' <summary>
    ''' Project record shared by every step: 输出钢筋 fills the grids from it, and CondB3 and WriteC
    ''' write the grids back into it before anything is drawn.
    ''' </summary>
    Dim Data As DataIO.PierMain
    ''' <summary>
    ''' Host panel: the constructor embeds this form in it, and both drawing handlers render into
    ''' it.
    ''' </summary>
    Dim DwgPanel As Panel
    Dim TB As RichTextBox
    Dim DT As DataTable
    ''' <summary>
    ''' Turns the form into a borderless child docked to the left of the host panel and shows it at
    ''' once, so the Load handler runs during construction, as soon as Show is called.
    ''' </summary>
    Sub New(ByVal DataMain As DataIO.PierMain, ByVal DwgPanel As Panel)
        '此调用是设计器所必需的。
        InitializeComponent()

        Data = DataMain
        Me.DwgPanel = DwgPanel
        TopLevel = False
        TopMost = False
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        DwgPanel.Controls.Add(Me)
        Show()
        '在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    ''' <summary>
    ''' The combo boxes are filled first and the data is loaded last, because 输出钢筋 selects combo
    ''' indexes from saved values, and an index with no matching item fails silently.
    ''' </summary>
    Private Sub 桥台结构_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Dim DG As SystemData.EditDataGridView

        SystemData.Properties.AddConcreteID(SectionComboBox)
        ' A starting choice only; when the saved section loads, ShowAbutmentC replaces it with the
        ' stored ConcreteID.
        SectionComboBox.SelectedIndex = 2

        ShapeTypeComboBox.Items.Clear()
        ' Only one shape item is added, so index 0 is the only valid ShapeID; any other saved
        ' value leaves this selection unchanged.
        ShapeTypeComboBox.Items.Add(AppResources.FeatureGate.Language(21474))
        ShapeTypeComboBox.SelectedIndex = 0
        TB = New RichTextBox
        TB.Visible = False
        DT = New DataTable(AppResources.FeatureGate.Language(21488))
        DT.Columns.Add(AppResources.FeatureGate.Language(21502), System.Type.GetType(AppResources.FeatureGate.Language(21516)))
        DT.Columns.Add(AppResources.FeatureGate.Language(21546), System.Type.GetType(AppResources.FeatureGate.Language(21558)))
        DT.Columns.Add(AppResources.FeatureGate.Language(21588), System.Type.GetType(AppResources.FeatureGate.Language(21600)))
        FrontMirrorCheckBox.Checked = False
        ' Disabling the box blocks only user clicks; 输出钢筋 still sets Checked from
        ' Data.FrontMirror, which can hide the right front grid.
        FrontMirrorCheckBox.Enabled = False
        ' Setting Checked raises CheckedChanged, so DisplayLSide runs here and hides the right
        ' lateral groups when the saved flag is true.
        LateralMirrorCheckBox.Checked = Data.LateralMirror
        FrontLeftGrid.ContextMenuStrip = GridContextMenu
        FrontRightGrid.ContextMenuStrip = GridContextMenu
        LateralUpperLeftGrid.ContextMenuStrip = GridContextMenu
        LateralUpperRightGrid.ContextMenuStrip = GridContextMenu
        LateralLowerLeftGrid.ContextMenuStrip = GridContextMenu
        LateralLowerRightGrid.ContextMenuStrip = GridContextMenu
        SectionGrid.ContextMenuStrip = GridContextMenu
        ' The grid editor receives the shared context menu and the hidden rich text box created
        ' above.
        DG = New SystemData.EditDataGridView(GridContextMenu, TB)

        输出钢筋()

    End Sub


    ''' <summary>
    ''' Empties all seven grids so that a load or a template never leaves rows from earlier data
    ''' behind.
    ''' </summary>
    Private Sub Clear()
        SystemData.EditDataGridView.Clear(FrontLeftGrid, Nothing)
        SystemData.EditDataGridView.Clear(FrontRightGrid, Nothing)
        SystemData.EditDataGridView.Clear(LateralUpperLeftGrid, Nothing)
        SystemData.EditDataGridView.Clear(LateralUpperRightGrid, Nothing)
        SystemData.EditDataGridView.Clear(LateralLowerLeftGrid, Nothing)
        SystemData.EditDataGridView.Clear(LateralLowerRightGrid, Nothing)
        SystemData.EditDataGridView.Clear(SectionGrid, Nothing)
    End Sub
    ''' <summary>
    ''' Load path, the mirror image of CondB3: flags and shape index first, then front outlines into
    ''' the left and right front grids, lateral LeftData/RightData into the upper grids and
    ''' LeftDataA/RightDataA into the lower grids, then section areas.
    ''' </summary>
    Private Sub 输出钢筋()
        Clear()
        ' Each failing statement is skipped and the rest still run, so a project with missing
        ' parts shows whatever did load.
        On Error Resume Next
        FrontMirrorCheckBox.Checked = Data.FrontMirror
        LateralMirrorCheckBox.Checked = Data.LateralMirror
        ShapeTypeComboBox.SelectedIndex = Data.ShapeID
        Dim facePier As DataIO.PierFront
        facePier = New DataIO.PierFront(Data)
        facePier.GetGeometry()
        ShowDataGridView(facePier.LeftData, FrontLeftGrid)
        ShowDataGridView(facePier.RightData, FrontRightGrid)

        Dim laterPier As DataIO.AbutmentLateral
        laterPier = New DataIO.AbutmentLateral(Data)
        laterPier.GetGeometry()
        ShowDataGridView(laterPier.LeftData, LateralUpperLeftGrid)
        ShowDataGridView(laterPier.RightData, LateralUpperRightGrid)
        ShowDataGridView(laterPier.LeftDataA, LateralLowerLeftGrid)
        ShowDataGridView(laterPier.RightDataA, LateralLowerRightGrid)
        Dim Section As New DataIO.AbutmentPlane(Data)
        Section.InputSize()
        ShowAbutmentC(Section)
    End Sub
    ''' <summary>
    ''' Selects the concrete grade, then sizes the section grid to DataCount and writes Zn,
    ''' MidWidthN, LeftWallWidthN0 and RightWallWidthN0 into columns 0 to 3; DataCount 3 gives rows
    ''' 0, 1 and 2. With DataCount 0 the grid keeps its current rows.
    ''' </summary>
    Private Sub ShowAbutmentC(ByVal CS As DataIO.AbutmentPlane)
        On Error Resume Next
        SectionComboBox.SelectedIndex = CS.ConcreteID
        If CS.DataCount > 0 Then
            Me.SectionGrid.RowCount = CS.DataCount
            Dim i As Integer
            Dim R As DataIO.RegionU
            For i = 0 To CS.DataCount - 1
                R = CS.Datas(i)
                Me.SectionGrid.Rows(i).Cells(0).Value = R.Zn
                Me.SectionGrid.Rows(i).Cells(1).Value = R.MidWidthN
                Me.SectionGrid.Rows(i).Cells(2).Value = R.LeftWallWidthN0
                Me.SectionGrid.Rows(i).Cells(3).Value = R.RightWallWidthN0
            Next
        End If
    End Sub
    Private Sub ArrangeGroups()
        DisplayL()
        DisplayLSide()
        LateralUpperRightGroupBox.Height = 260
        LateralUpperLeftGrid.Height = 230
        LateralUpperRightGrid.Height = 230
        SectionGroupBox.Visible = True
        SectionGroupBox.Height = 350
        SectionGroupBox.Parent = SectionTabPage
        SectionGroupBox.Left = 120
        SectionGroupBox.Top = 10
        SectionGrid.Height = 300

    End Sub
    ''' <summary>
    ''' Saves only and draws nothing.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        CondB3()
    End Sub
    ''' <summary>
    ''' Save path: stores the flags and shape index and calls Data.Write, then rebuilds the front
    ''' and lateral geometry from the grids, writes it, and finishes with WriteC. Both drawing
    ''' buttons call this first, so each drawing reflects the current grid edits.
    ''' </summary>
    Private Sub CondB3()
        On Error GoTo SaveFailed
        Data.FrontMirror = FrontMirrorCheckBox.Checked
        Data.LateralMirror = LateralMirrorCheckBox.Checked
        Data.ShapeID = ShapeTypeComboBox.SelectedIndex
        Data.Write()
        Dim Line0 As Entity.Line
        ' The line from GetVLine(0) is the axis for every Mirror call below.
        Line0 = Entity.Line.GetVLine(0)

        Dim facePier As DataIO.PierFront
        facePier = New DataIO.PierFront(Data)
        facePier.LeftData = GetDataFromGridView(FrontLeftGrid)
        ' While mirrored, any rows left in the right front grid are ignored, and the right side is
        ' regenerated from the left grid.
        If FrontMirrorCheckBox.Checked Then
            facePier.RightData = facePier.LeftData.Mirror(Line0, False)
        Else
            facePier.RightData = GetDataFromGridView(FrontRightGrid)
        End If
        facePier.WriteGeometry()


        Dim laterPier As DataIO.AbutmentLateral
        laterPier = New DataIO.AbutmentLateral(Data)
        laterPier.LeftData = GetDataFromGridView(LateralUpperLeftGrid)
        laterPier.LeftDataA = GetDataFromGridView(LateralLowerLeftGrid)
        ' Both right lateral sets, upper and lower, are rebuilt from their left counterparts, so
        ' the hidden right grids never reach the data.
        If LateralMirrorCheckBox.Checked Then
            laterPier.RightData = laterPier.LeftData.Mirror(Line0, False)
            laterPier.RightDataA = laterPier.LeftDataA.Mirror(Line0, False)
        Else
            laterPier.RightData = GetDataFromGridView(LateralUpperRightGrid)
            laterPier.RightDataA = GetDataFromGridView(LateralLowerRightGrid)
        End If
        laterPier.WriteGeometry()
        WriteC()
        Exit Sub
SaveFailed:
        MessageBox.Show(Err.Description)
    End Sub
    ''' <summary>
    ''' Counts the filled section rows with GetDataRowCount on column 0 and copies rows 0 to count−1
    ''' into RegionU items. WriteSize runs even when the count is 0; in that case Datas is not
    ''' replaced.
    ''' </summary>
    Private Sub WriteC()
        On Error Resume Next
        Dim Region0 As DataIO.RegionU
        Dim i As Integer
        Dim Section As New DataIO.AbutmentPlane(Data)
        Section.DataCount = SystemData.EditDataGridView.GetDataRowCount(SectionGrid, 0)
        Section.ConcreteID = SectionComboBox.SelectedIndex
        If Section.DataCount > 0 Then
            Section.Datas = New List(Of DataIO.RegionU)
            For i = 0 To Section.DataCount - 1
                Region0 = New DataIO.RegionU
                Region0.Zn = SectionGrid.Rows(i).Cells(0).Value
                Region0.MidWidthN = SectionGrid.Rows(i).Cells(1).Value
                Region0.LeftWallWidthN0 = SectionGrid.Rows(i).Cells(2).Value
                Region0.RightWallWidthN0 = SectionGrid.Rows(i).Cells(3).Value
                ' The grid holds one width per wall, so each N1 width copies its N0 value.
                Region0.LeftWallWidthN1 = Region0.LeftWallWidthN0
                Region0.RightWallWidthN1 = Region0.RightWallWidthN0
                Section.Datas.Add(Region0)
            Next
        End If
        Section.WriteSize()
    End Sub

    Private Sub CheckBoxMF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrontMirrorCheckBox.CheckedChanged
        DisplayL()
    End Sub

    Private Sub CheckBoxML_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LateralMirrorCheckBox.CheckedChanged
        DisplayLSide()
    End Sub
    ''' <summary>
    ''' The right front group is hidden while mirrored because CondB3 derives its values from the
    ''' left grid.
    ''' </summary>
    Private Sub DisplayL()
        If FrontMirrorCheckBox.Checked Then
            FrontRightGroupBox.Visible = False
        Else
            FrontRightGroupBox.Visible = True
        End If
    End Sub
    Private Sub DisplayLSide()
        If LateralMirrorCheckBox.Checked Then
            LateralUpperRightGroupBox.Visible = False
            LateralLowerRightGroupBox.Visible = False
        Else
            LateralUpperRightGroupBox.Visible = True
            LateralLowerRightGroupBox.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The template dialog opens only when the shape combo text equals one particular item text;
    ''' otherwise the click does nothing.
    ''' </summary>
    Private Sub ButtonBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemplateButton.Click
        If ShapeTypeComboBox.Text = AppResources.FeatureGate.Language(21632) Then
            选择桥台类型()
        End If
    End Sub
    Private Sub 选择桥台类型()
        Dim TF As 桥台模板
        TF = New 桥台模板(Data)
        TF.TopMost = True
        ' Nothing is saved here; the template values sit only in the grids until CondB3 runs.
        If TF.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Clear()
            Dim M As DataIO.ModelAbutment
            M = TF.FGSE226ufV
            FrontMirrorCheckBox.Checked = False
            ' Lateral mirroring is switched on because DisplayModelData fills only the left
            ' lateral grids; the right sides are hidden and get rebuilt by mirroring on save.
            LateralMirrorCheckBox.Checked = True
            DisplayModelData(M)
        End If
        TF.Dispose()

    End Sub
    ''' <summary>
    ''' Front outlines go to both front grids, side-wall data to the upper left lateral grid and
    ''' front-wall data to the lower left lateral grid.
    ''' </summary>
    Private Sub DisplayModelData(ByVal M As DataIO.ModelAbutment)
        Dim C As Shape.Curve
        C = DataIO.ModelAbutment.GetFrontLeftOutLine(M)
        ShowDataGridView(C, FrontLeftGrid)

        C = DataIO.ModelAbutment.GetFrontRightOutLine(M)
        ShowDataGridView(C, FrontRightGrid)

        C = DataIO.ModelAbutment.GetSideWallData(M)
        ShowDataGridView(C, LateralUpperLeftGrid)


        C = DataIO.ModelAbutment.GetFrontWallData(M)
        ShowDataGridView(C, LateralLowerLeftGrid)

        Dim CS As DataIO.AbutmentPlane
        CS = DataIO.ModelAbutment.GetAbutmentSec(M)
        ' Copying the current combo index into ConcreteID makes ShowAbutmentC keep the user's
        ' concrete choice instead of taking one from the template.
        CS.ConcreteID = SectionComboBox.SelectedIndex
        ShowAbutmentC(CS)

    End Sub
    Private Sub ButtonDwg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrontDwgButton.Click
        CondB3()
        Dim Drawing0 As Entity.Drawing
        Dim pCF As DataIO.PierFront
        pCF = New DataIO.PierFront(Data)
        ' The outline is read back from Data after CondB3 has written it, not taken directly from
        ' the grids.
        pCF.GetGeometry()
        Dim LineL As New Entity.List
        Dim P As Entity.Pline
        P = pCF.GetOutLine
        LineL.PLines.Add(P)
        Drawing0 = New Entity.Drawing(Data.UserID, DwgPanel, True, True)
        Drawing0.DrawingEntity(LineL)
    End Sub

    Private Sub ButtonDwg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LateralDwgButton.Click
        CondB3()
        Dim Drawing0 As Entity.Drawing
        Dim LineL As New Entity.List
        Dim pC As DataIO.AbutmentLateral
        pC = New DataIO.AbutmentLateral(Data)
        pC.GetGeometry()
        Dim P As Entity.Pline
        P = pC.GetOutLine()
        LineL.PLines.Add(P)

        ' The lateral drawing holds two polylines, one from each stored outline set.
        P = pC.GetOutLineA()
        LineL.PLines.Add(P)

        Drawing0 = New Entity.Drawing(Data.UserID, DwgPanel, True, True)
        Drawing0.DrawingEntity(LineL)
    End Sub

    Private Sub ButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles CancelButton.Click

        ' Closes without saving, so grid edits made since the last CondB3 are lost.
        Close()
    End Sub
End Class
