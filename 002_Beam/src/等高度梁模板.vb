Imports Maths
Imports SystemData
Imports BeamData
Imports DataIO
Partial Public Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collects prestress settings for a constant-height beam. LoadForm builds CurrentPlaneSide
    ''' from the current beam size and fills the material and model-file lists. Picking a material
    ''' fills the anchor combos through PublicClass.GetAnchor. Picking a model file redraws the
    ''' preview, and the auto button lays out tendons from CurrentPlaneSide. Save and delete work on
    ''' the file named by the combo text plus suffix, then refresh the list. LoadForm must run
    ''' first, because ModeName and CurrentPlaneSide are set only there.
    ''' </summary>

    Public Sub LoadForm()

        ModeName = CurrentBeamSize.UserID
        _FileID = _FileID
        Dim mDatas As New BeamData.Datas(CurrentBeamSize)
        ' The auto-layout handler reuses this plane side, so it holds the web data from the moment
        ' the form loads.
        CurrentPlaneSide = New BeamData.PlaneSide(mDatas, frmMsg)

        LoadMaterialFiles()
        LoadModelFiles(True)
        ' When Webs is Nothing or has any upper bound other than 1, the method returns and the
        ' boxes below stay as they are. With exactly two webs (indices 0 and 1), those inputs are
        ' cleared and disabled.
        If mDatas.Webs Is Nothing OrElse UBound(mDatas.Webs) <> 1 Then Return
        TextBoxSecond.Text = ""
        TextBoxSecond.Enabled = False
        TextBoxFirst.Text = ""
        TextBoxFirst.Enabled = False
        GetSpanLengthBox.Text = ""
        GetSpanLengthBox.Enabled = False
        TextBox11.Text = ""
        TextBox11.Enabled = False
        GetRatioBox.Text = ""
        GetRatioBox.Enabled = False
        GetMomentBox.Text = ""
        GetMomentBox.Enabled = False

    End Sub
    '默认文件名后缀名
    Public Overridable ReadOnly Property suffix As String
        Get
            Return ".PreBeamA"
        End Get
    End Property
    '文件名称
    Public ReadOnly Property FileID() As String
        Get
            ' Takes the combo's text rather than its selected item, so a name typed by hand is
            ' what save and delete act on.
            Return FileCombo.Text
        End Get
    End Property
    '加载模型预应力文件
    Private Sub LoadModelFiles(Optional ByVal AllowNew As Boolean = True)
        ' The list is cleared before refilling so that entries never pile up across reloads. When
        ' no file matches, the text is blanked as well, which leaves FileID empty.
        FileCombo.Items.Clear()
        Dim m_Path As String = BeamMain.GetModelPath(ModeName, CurrentBeamSize.RailWay)
        Dim mFileType As String = "*" & suffix
        ' Saving passes False here, while loading and deleting use the default True.
        DataIO.Method.GetFiles(m_Path, mFileType, FileCombo, AllowNew)
        If FileCombo.Items.Count = 0 Then FileCombo.Text = ""
    End Sub

    Private Sub OnFileComboChanged(sender As System.Object, e As System.EventArgs) Handles FileCombo.SelectedIndexChanged
        ShowPreview()
    End Sub

    '文件名称
    Public ReadOnly Property MatID() As String
        Get
            Return Me.ComboBoxMain.Text
        End Get
    End Property
    '加载材料文件
    Private Sub LoadMaterialFiles()
        Dim mPath As String = SystemData.Main.DataPath(ModeName)
        ' Both material extensions are searched in one call, with the patterns separated by a
        ' semicolon.
        DataIO.Method.GetFiles(mPath, "*.SaHt;*.SaSt", ComboBoxMain, True)
    End Sub

    '计算锚具数量
    Private Sub OnAddAnchorClick(sender As System.Object, e As System.EventArgs) Handles ComboBoxThird.SelectedIndexChanged
        ' Reads prestress data for this user ID and material, then hands its Count to an anchor of
        ' the type chosen in ComboBoxThird before GetData runs.
        Dim m_tensile As New Prestress(CurrentBeamSize.UserID, Me.ComboBoxMain.Text)
        m_tensile.Input()
        Dim m_Anchor As New Anchor
        m_Anchor.Type = Me.ComboBoxThird.Text
        m_Anchor.Count = m_tensile.Count
        m_Anchor.GetData()
    End Sub
    Private Sub OnEditAnchorClick(sender As System.Object, e As System.EventArgs) Handles ComboBoxSecond.SelectedIndexChanged
        Dim m_tensile As New Prestress(CurrentBeamSize.UserID, Me.ComboBoxMain.Text)
        m_tensile.Input()
        Dim m_Anchor As New Anchor
        m_Anchor.Type = Me.ComboBoxThird.Text
        m_Anchor.Count = m_tensile.Count
        m_Anchor.GetData()
    End Sub
    '加载锚具信息
    Private Sub OnGetAnchorClick(sender As System.Object, e As System.EventArgs) Handles ComboBoxMain.SelectedIndexChanged
        ' Each of these handlers pairs one material combo with the two combos that receive its
        ' anchor choices.
        PublicClass.GetAnchor(ModeName, ComboBoxMain.Text, ComboBoxSecond, ComboBoxThird)
    End Sub
    Private Sub OnGetNameAnchorClick(sender As System.Object, e As System.EventArgs) Handles MaterialCombo.SelectedIndexChanged
        PublicClass.GetAnchor(ModeName, GetMaterialCombo.Text, GetSupportTypeCombo, GetUnitCombo)
    End Sub

    Private Sub OnTypeComboChanged(sender As System.Object, e As System.EventArgs) Handles TypeCombo.SelectedIndexChanged
        PublicClass.GetAnchor(ModeName, TypeCombo.Text, SectionCombo, GetProfileCombo)
    End Sub
    ''' <summary>
    ''' s counts webs. A value of 0 returns with visibility unchanged. The values 1, 2 and 3 set
    ''' fixed captions. Any other value appends the number, so s = 4 gives "腹板4" on all three
    ''' labels.
    ''' </summary>
    Private Sub ApplyStepCaptions(ByVal s As Integer)
        If s = 0 Then Return
        LabelSixteenth.Visible = True
        TextBoxTwelfth.Visible = True
        LabelFourteenth.Visible = True
        TextBox4.Visible = True
        LabelSecond.Visible = True
        TextBoxEighth.Visible = True
        If s = 1 Then
            LabelSixteenth.Text = "腹板"
            LabelFourteenth.Text = "腹板"
            LabelSecond.Text = "腹板"
        ElseIf s = 2 Then
            LabelSixteenth.Text = "内腹板"
            LabelFourteenth.Text = "内腹板"
            LabelSecond.Text = "内腹板"
        ElseIf s = 3 Then
            LabelSixteenth.Text = "外腹板左"
            LabelFourteenth.Text = "外腹板"
            LabelSecond.Text = "外腹板右"
        Else
            LabelSixteenth.Text = "腹板" & s
            LabelFourteenth.Text = "腹板" & s
            LabelSecond.Text = "腹板" & s
        End If
    End Sub

    '腹板选择预应力束
    Private Sub ShowPreview()
        GetPreDataA.ShowPreWebSameHData(Me)
    End Sub
    Private Sub OnPreviewClick(sender As System.Object, e As System.EventArgs) Handles PreviewButton.Click
        GetPreDataA.AutoPreWebSameHData(Me, CurrentPlaneSide)
    End Sub

    Private Sub OnWriteClick(sender As System.Object, e As System.EventArgs) Handles WriteButton.Click
        ' The whole form is read into one PreModelA, written out, and the file list is refreshed
        ' so a new name appears.
        Dim aPreModel As PreModelA = GetPreDataA.GetFormData(Me)
        aPreModel.Write()
        LoadModelFiles(False)
    End Sub

    Private Sub OnDeleteClick(sender As System.Object, e As System.EventArgs) Handles DeleteButton.Click
        Dim mPath As String = BeamMain.GetModelPath(ModeName, CurrentBeamSize.RailWay)
        ' The path is rebuilt from ModeName and RailWay, the same way LoadModelFiles builds it, so
        ' the file deleted is one the list could show.
        Files.DeleteFile(mPath, FileID, suffix, "", "", True)
        LoadModelFiles()
    End Sub
End Class
