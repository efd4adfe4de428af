Partial Public Class 变高度梁模板
    Inherits System.Windows.Forms.Form

#Region "窗体加载"

    ''' <summary>
    ''' Puts the form inside MyPanel as a borderless child filling the panel. _beamSize and _showMsg
    ''' must be assigned before Show, because Show raises Load and OnFormLoad reads both.
    ''' </summary>
    Public Sub New(MySize As DataIO.BeamSize, ByVal MyPanel As Panel, ByVal Msg As FormSet.ShowMsg)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _beamSize = MySize
        _showMsg = Msg
        ' A form must stop being top level before it can be added to another control's Controls
        ' collection; otherwise Controls.Add throws.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        MyPanel.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        Me.Show()
    End Sub


    ''' <summary>
    ''' Runs once, from Show in the constructor. It exits before doing anything when lookup flag 52
    ''' is set. Otherwise it loads the five pictures, builds the beam data, and fills the file
    ''' lists.
    ''' </summary>
    Private Sub OnFormLoad(ByVal e As Object, ByVal o As EventArgs) Handles MyBase.Load
        If ResourceLookup.Table.IsSet(52) Then
            Exit Sub
        End If
        ' The image paths come from the lookup table and are appended to the start-up folder, so
        ' that folder decides which files are read.
        PictureBox墩梁数值.Image = Image.FromFile(Application.StartupPath + ResourceLookup.Table.GetString(10948))
        PictureBox墩梁数值.SizeMode = PictureBoxSizeMode.Zoom

        PictureBox支座数值.Image = Image.FromFile(Application.StartupPath + ResourceLookup.Table.GetString(11000))
        PictureBox支座数值.SizeMode = PictureBoxSizeMode.Zoom

        PictureBox1.Image = Image.FromFile(Application.StartupPath + ResourceLookup.Table.GetString(11052))
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom

        DiagramPictureBox.Image = Image.FromFile(Application.StartupPath + ResourceLookup.Table.GetString(11104))
        DiagramPictureBox.SizeMode = PictureBoxSizeMode.Zoom

        PreviewPictureBox.Image = Image.FromFile(Application.StartupPath + ResourceLookup.Table.GetString(11156))
        PreviewPictureBox.SizeMode = PictureBoxSizeMode.Zoom

        PictureBox墩梁数值.BackColor = Color.White
        PictureBox支座数值.BackColor = Color.White
        PictureBox1.BackColor = Color.White
        DiagramPictureBox.BackColor = Color.White
        PreviewPictureBox.BackColor = Color.White

        ' _planeSide is built from the beam size and keeps the message sink. Its arm array is
        ' cached in _armData, which OnAutoClick needs later.
        Dim D As New BeamData.Datas(_beamSize)
        _planeSide = New BeamData.PlaneSide(D, _showMsg)
        _armData = _planeSide.Datas.Arm
        UserID = _beamSize.UserID
        ' IsLoaded takes the RailWay value of the beam size. Together with UserID it picks the
        ' model folder that every pre-model and file list uses.
        IsLoaded = _beamSize.RailWay

        ' Only the first arm entry is read, so a non-null array must have at least one element.
        ' The labels show Num minus one, so a Num of 6 displays 5.
        If _armData IsNot Nothing Then
            MomentLabel.Text = ResourceLookup.Table.GetString(11208) + CStr(_armData(0).Num - 1)
            ShearLabel.Text = ResourceLookup.Table.GetString(11220) + CStr(_armData(0).Num - 1)
            SupportLabel.Text = ResourceLookup.Table.GetString(11232) + CStr(_armData(0).Num - 1)
        End If

        ' Runs last, after UserID and IsLoaded are set, because both list loaders build their
        ' folder paths from them.
        LoadFileLists()
        ReloadFileList(True)
    End Sub

    ''' <summary>
    ''' Template file extension, used both for listing and for deleting templates. It is
    ''' Overridable, so a derived form can change which files appear in ComboBoxId.
    ''' </summary>
    Public Overridable ReadOnly Property suffix As String
        Get
            Return ResourceLookup.Table.GetString(11244)
        End Get
    End Property

    ''' <summary>
    ''' The selected template ID is simply the combo text. It becomes empty when ReloadFileList
    ''' finds no files.
    ''' </summary>
    Public ReadOnly Property FileID As String
        Get
            Return ComboBoxId.Text
        End Get
    End Property

    Public ReadOnly Property MatID As String
        Get
            Return HeightSelector.Text
        End Get
    End Property

    ''' <summary>
    ''' Fills the five source selectors from the user's data folder, each with its own file pattern.
    ''' The anchor handlers below then read these selections.
    ''' </summary>
    Private Sub LoadFileLists()
        Dim DirPath As String = SystemData.Main.DataPath(UserID)
        DataIO.Method.GetFiles(DirPath, ResourceLookup.Table.GetString(11264), HeightSelector, True)
        DataIO.Method.GetFiles(DirPath, ResourceLookup.Table.GetString(11286), ComboBox01, True)

        DataIO.Method.GetFiles(DirPath, ResourceLookup.Table.GetString(11308), ComboBox1, True)
        DataIO.Method.GetFiles(DirPath, ResourceLookup.Table.GetString(11330), ComboBox4, True)
        DataIO.Method.GetFiles(DirPath, ResourceLookup.Table.GetString(11352), SectionSelector, True)
    End Sub

    ''' <summary>
    ''' Each anchor handler runs when its combo box's selection changes, and passes the chosen file
    ''' and its target combo boxes to PublicClass.GetAnchor, with Nothing where there is only one target.
    ''' </summary>
    Private Sub GetAnchor1(ByVal e As Object, ByVal o As EventArgs) Handles HeightSelector.SelectedIndexChanged
        PublicClass.GetAnchor(UserID, HeightSelector.Text, UnitSelector, Nothing)
    End Sub

    Private Sub GetAnchor2(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox01.SelectedIndexChanged
        PublicClass.GetAnchor(UserID, ComboBox01.Text, ComboBox02, Nothing)
    End Sub

    Private Sub GetAnchor3(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox1.SelectedIndexChanged
        PublicClass.GetAnchor(UserID, ComboBox1.Text, ComboBox2, ComboBox3)
    End Sub

    Private Sub GetAnchor4(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox4.SelectedIndexChanged
        PublicClass.GetAnchor(UserID, ComboBox4.Text, ComboBox6, ComboBox5)
    End Sub

    Private Sub GetAnchor5(ByVal e As Object, ByVal o As EventArgs) Handles SectionSelector.SelectedIndexChanged
        PublicClass.GetAnchor(UserID, SectionSelector.Text, TypeSelector, Nothing)
    End Sub
#End Region
#Region "文件保存和数据加载"
    ''' <summary>
    ''' Unlike most handlers, this one acts only when lookup flag 56 is set. After the delete calls
    ''' it rebuilds the ID list, so removed templates disappear from the combo.
    ''' </summary>
    Private Sub OnDeleteClick(ByVal e As Object, ByVal o As EventArgs) Handles ButtonDel.Click
        If ResourceLookup.Table.IsSet(56) Then
            Dim tPath As String
            Dim tFile As String
            tPath = UserID + ResourceLookup.Table.GetString(11374)
            tFile = ResourceLookup.Table.GetString(11402)
            Maths.Files.DeleteFile(tPath, Me.FileID, Me.suffix, tFile, "", True)
            tFile = ResourceLookup.Table.GetString(11422)
            Maths.Files.DeleteFile(tPath, Me.FileID, Me.suffix, tFile, "", True)
            tFile = ResourceLookup.Table.GetString(11442)
            Maths.Files.DeleteFile(tPath, Me.FileID, Me.suffix, tFile, "", True)
            tFile = ResourceLookup.Table.GetString(11462)
            Maths.Files.DeleteFile(tPath, Me.FileID, Me.suffix, tFile, "", True)
            tFile = ResourceLookup.Table.GetString(11482)
            Maths.Files.DeleteFile(tPath, Me.FileID, Me.suffix, tFile, "", True)
            Call ReloadFileList(True)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBoxId from the model folder, matching the lookup prefix followed by suffix.
    ''' The flag e is passed straight to GetFiles: load and delete pass True, save passes False.
    ''' </summary>
    Private Sub ReloadFileList(ByVal e As Boolean)
        ComboBoxId.Items.Clear()
        Dim Dir As String
        Dim Pv_Files As String
        Dir = CStr(DataIO.BeamMain.GetModelPath(UserID, IsLoaded))
        Pv_Files = ResourceLookup.Table.GetString(11502) + suffix
        DataIO.Method.GetFiles(Dir, Pv_Files, ComboBoxId, e)
        ' With no matching files the text is cleared, so FileID returns an empty string rather
        ' than a stale ID.
        If (ComboBoxId.Items.Count = 0) Then
            ComboBoxId.Text = ""
        End If
    End Sub
    Private Sub OnCancelClick(ByVal e As Object, ByVal o As EventArgs) Handles ButtonCancel.Click
        ReleaseImage(PictureBox墩梁数值)
        ReleaseImage(PictureBox支座数值)
        ReleaseImage(PictureBox1)
        ReleaseImage(DiagramPictureBox)
        ReleaseImage(PreviewPictureBox)
        ' Disposing the embedded form closes it without saving anything.
        Me.Dispose()
    End Sub
    Private Shared Sub ReleaseImage(ByVal Box As PictureBox)
        Dim Img As Image = Box.Image
        Box.Image = Nothing
        If Img IsNot Nothing Then Img.Dispose()
    End Sub
    ''' <summary>
    ''' Recomputes the three labels from the typed count. Text that CInt cannot convert becomes 0
    ''' and leaves the labels unchanged. For example, "12" shows 11.
    ''' </summary>
    Private Sub OnAutoLengthChanged(ByVal e As Object, ByVal o As EventArgs) Handles ValueTextBox.TextChanged
        If ResourceLookup.Table.IsSet(60) Then
            Exit Sub
        End If
        Dim Num As Integer
        Try
            Num = CInt(ValueTextBox.Text)
        Catch ex As Exception
            Num = 0
        End Try
        If (Num > 0) Then
            MomentLabel.Text = ResourceLookup.Table.GetString(11508) + CStr(Num - 1)
            ShearLabel.Text = ResourceLookup.Table.GetString(11520) + CStr(Num - 1)
            SupportLabel.Text = ResourceLookup.Table.GetString(11532) + CStr(Num - 1)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as OnAutoLengthChanged, for seven labels driven by TextBox04; a value of 0 or
    ''' less changes nothing.
    ''' </summary>
    Private Sub OnSectionTextChanged(ByVal e As Object, ByVal o As EventArgs) Handles TextBox04.TextChanged
        If ResourceLookup.Table.IsSet(64) Then
            Exit Sub
        End If
        Dim Num As Integer
        Try
            Num = CInt(TextBox04.Text)
        Catch ex As Exception
            Num = 0
        End Try
        If (Num > 0) Then
            Label12.Text = ResourceLookup.Table.GetString(11544) + CStr(Num - 1)
            Label112.Text = ResourceLookup.Table.GetString(11556) + CStr(Num - 1)
            Label02.Text = ResourceLookup.Table.GetString(11568) + CStr(Num - 1)
            Label13.Text = ResourceLookup.Table.GetString(11580) + CStr(Num - 1)
            Label10.Text = ResourceLookup.Table.GetString(11596) + CStr(Num - 1)
            Label142.Text = ResourceLookup.Table.GetString(11612) + CStr(Num - 1)
            Label09.Text = ResourceLookup.Table.GetString(11628) + CStr(Num - 1)
        End If
    End Sub
    Private Sub OnComboSelectionChanged(ByVal e As Object, ByVal o As EventArgs) Handles ComboBoxId.SelectedIndexChanged
        LoadPreModels()
    End Sub
    ''' <summary>
    ''' Runs on each selection change but acts only when lookup flag 68 is set. Each model reads the
    ''' chosen template with Input and then writes its values onto the form, B1 through B5 in order.
    ''' </summary>
    Private Sub LoadPreModels()
        If ResourceLookup.Table.IsSet(68) Then
            Dim B1 As New PreModelB1(UserID, IsLoaded, FileID)
            B1.Input()
            PreModelB1.ShowPreData(Me, B1)

            Dim B2 As New PreModelB2(UserID, IsLoaded, FileID)
            B2.Input()
            PreModelB2.ShowPreData(Me, B2)

            Dim B3 As New PreModelB3(UserID, IsLoaded, FileID)
            B3.Input()
            PreModelB3.ShowPreData(Me, B3)

            Dim B4 As New PreModelB4(UserID, IsLoaded, FileID)
            B4.Input()
            PreModelB4.ShowPreData(Me, B4)

            Dim B5 As New PreModelB5(UserID, IsLoaded, FileID)
            B5.Input()
            PreModelB5.ShowPreData(Me, B5)
        End If
    End Sub


    ''' <summary>
    ''' Each model is filled from the form and then written under FileID. B1 goes first because B2
    ''' needs B1.PointCount. The list is then reloaded so a newly saved ID appears.
    ''' </summary>
    Private Sub OnSaveClick(ByVal e As Object, ByVal o As EventArgs) Handles ButtonSave.Click
        If ResourceLookup.Table.IsSet(72) Then
            Dim B1 As New PreModelB1(UserID, IsLoaded, FileID)
            PreModelB1.GetFormData(Me, B1)
            B1.Write()

            Dim B2 As New PreModelB2(UserID, IsLoaded, FileID)
            PreModelB2.GetFormData(Me, B2, B1.PointCount)
            B2.Write()

            Dim B3 As New PreModelB3(UserID, IsLoaded, FileID)
            PreModelB3.GetFormData(Me, B3)
            B3.Write()

            Dim B4 As New PreModelB4(UserID, IsLoaded, FileID)
            PreModelB4.GetFormData(Me, B4)
            B4.Write()

            Dim B5 As New PreModelB5(UserID, IsLoaded, FileID)
            PreModelB5.GetFormData(Me, B5)
            B5.Write()

            ReloadFileList(False)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the flag is set or the beam has no arm data.
    ''' </summary>
    Private Sub OnAutoClick(ByVal e As Object, ByVal o As EventArgs) Handles ButtonAuto.Click
        If ResourceLookup.Table.IsSet(76) Then
            Exit Sub
        End If
        If (_armData Is Nothing) Then Exit Sub
        PreModelB1.AutoPreData(Me, _planeSide, _armData)
        PreModelB2.AutoPreData(Me, _planeSide, _armData)
        PreModelB3.AutoPreData(Me, _planeSide, _armData)

        ' After B1 to B3 have auto-filled the form, B1 is read back from the form. That way B4 and
        ' B5 are derived from the freshly filled values and not from a saved file.
        Dim B1 As New PreModelB1(UserID, IsLoaded, FileID)
        PreModelB1.GetFormData(Me, B1)
        PreModelB4.AutoPreData(Me, _planeSide, B1, _armData)
        PreModelB5.AutoPreData(Me, _planeSide, B1, _armData)
    End Sub

    ''' <summary>
    ''' Rebuilds the beam's pre-shapes from the current form values, sending a progress message
    ''' before each stage and one at the end.
    ''' </summary>
    Private Sub OnOkClick(ByVal e As Object, ByVal o As EventArgs) Handles ButtonOk.Click
        If ResourceLookup.Table.IsSet(80) Then
            Exit Sub
        End If
        Dim BeamDir As DataIO.BeamMain = New DataIO.BeamMain(UserID, _beamSize.BeamDir, _beamSize.BeamID, _beamSize.RailWay)
        Dim tFiles() As String
        tFiles = BeamDir.GetPreShapeFiles
        _showMsg.Clear()
        _showMsg.AddMsg(ResourceLookup.Table.GetString(11644), False)
        ' Every existing pre-shape file is deleted first, so shapes from an earlier run cannot
        ' survive alongside the new ones.
        If (tFiles IsNot Nothing) Then
            For i As Integer = 0 To UBound(tFiles)
                BeamDir.DeletePreShape(tFiles(i), False)
            Next
        End If

        _showMsg.AddMsg(ResourceLookup.Table.GetString(11660), False)
        ' This local hides the FileID property, so every model below is built with an empty ID
        ' instead of the selected template's.
        Dim FileID As String = ""
        Dim B1 As New PreModelB1(UserID, IsLoaded, FileID)
        PreModelB1.GetFormData(Me, B1)
        GetPreDataB1.SavePreShape(_planeSide, B1)

        _showMsg.AddMsg(ResourceLookup.Table.GetString(11678), False)
        Dim B2 As New PreModelB2(UserID, IsLoaded, FileID)
        ' B2 is sized from B1.PointCount, and B3's four shape saves all take B1, B2 and B3. This
        ' stage order must therefore stay B1, then B2, then B3.
        PreModelB2.GetFormData(Me, B2, B1.PointCount)
        GetPreDataB2.SavePreShape(_planeSide, B1, B2)

        _showMsg.AddMsg(ResourceLookup.Table.GetString(11696), False)
        Dim B3 As New PreModelB3(UserID, IsLoaded, FileID)
        PreModelB3.GetFormData(Me, B3)
        GetPreDataB3.SavePreShape1(_planeSide, B1, B2, B3)
        GetPreDataB3.SavePreShape2(_planeSide, B1, B2, B3)
        GetPreDataB3.SavePreShape2A(_planeSide, B1, B2, B3)
        GetPreDataB3.SavePreShape3(_planeSide, B1, B2, B3)

        _showMsg.AddMsg(ResourceLookup.Table.GetString(11714), False)
        Dim B4 As New PreModelB4(UserID, IsLoaded, FileID)
        PreModelB4.GetFormData(Me, B4)
        GetPreDataB4.SavePreShape(_planeSide, B4)

        _showMsg.AddMsg(ResourceLookup.Table.GetString(11732), False)
        Dim B5 As New PreModelB5(UserID, IsLoaded, FileID)
        PreModelB5.GetFormData(Me, B5)
        ' Both B5 saves also take B4, so B4 has to be read from the form first.
        GetPreDataB5.SavePreShape(_planeSide, B4, B5)
        GetPreDataB5.SavePreShapeA(_planeSide, B4, B5)

        _showMsg.AddMsg(ResourceLookup.Table.GetString(11750), False)

    End Sub
#End Region


    ' Controls the template models (PreModelB1..B5) reach through accessors.
    Friend Function GetBeamGrid() As DataGridView
        Return DataGridView1
    End Function
    Friend Function GetComboBox01() As ComboBox
        Return ComboBox01
    End Function
    Friend Function GetComboBox02() As ComboBox
        Return ComboBox02
    End Function
    Friend Function GetComboBox1() As ComboBox
        Return ComboBox1
    End Function
    Friend Function GetComboBox2() As ComboBox
        Return ComboBox2
    End Function
    Friend Function GetComboBox3() As ComboBox
        Return ComboBox3
    End Function
    Friend Function GetComboBox4() As ComboBox
        Return ComboBox4
    End Function
    Friend Function GetComboBox5() As ComboBox
        Return ComboBox5
    End Function
    Friend Function GetComboBox6() As ComboBox
        Return ComboBox6
    End Function
    Friend Function GetDataGridView1() As DataGridView
        Return DataGridView2
    End Function
    Friend Function GetEndCoefficientTextBox() As TextBox
        Return EndCoefficientTextBox
    End Function
    Friend Function GetExtent3YTextBox() As TextBox
        Return Extent3YTextBox
    End Function
    Friend Function GetHeightSelector() As ComboBox
        Return HeightSelector
    End Function
    Friend Function GetHeightTextBox() As TextBox
        Return HeightTextBox
    End Function
    Friend Function GetHeightTextBox2() As TextBox
        Return HeightTextBox2
    End Function
    Friend Function GetInputTextBox() As TextBox
        Return InputTextBox
    End Function
    Friend Function GetLengthTextBox() As TextBox
        Return LengthTextBox
    End Function
    Friend Function GetLoadTextBox() As TextBox
        Return LoadTextBox
    End Function
    Friend Function GetMidPreCountTextBox() As TextBox
        Return MidPreCountTextBox
    End Function
    Friend Function GetMomentTextBox() As TextBox
        Return MomentTextBox
    End Function
    Friend Function GetNotesTextBox() As TextBox
        Return NotesTextBox
    End Function
    Friend Function GetSectionSelector() As ComboBox
        Return SectionSelector
    End Function
    Friend Function GetShearTextBox() As TextBox
        Return ShearTextBox
    End Function
    Friend Function GetSpanTextBox() As TextBox
        Return SpanTextBox
    End Function
    Friend Function GetSupportTextBox() As TextBox
        Return SupportTextBox
    End Function
    Friend Function GetTextBox01() As TextBox
        Return TextBox01
    End Function
    Friend Function GetTextBox012() As TextBox
        Return TextBox012
    End Function
    Friend Function GetTextBox02() As TextBox
        Return TextBox02
    End Function
    Friend Function GetTextBox03() As TextBox
        Return TextBox03
    End Function
    Friend Function GetTextBox032() As TextBox
        Return TextBox032
    End Function
    Friend Function GetTextBox04() As TextBox
        Return TextBox04
    End Function
    Friend Function GetTextBox042() As TextBox
        Return TextBox042
    End Function
    Friend Function GetTextBox05() As TextBox
        Return TextBox05
    End Function
    Friend Function GetTextBox052() As TextBox
        Return TextBox052
    End Function
    Friend Function GetTextBox06() As TextBox
        Return TextBox06
    End Function
    Friend Function GetTextBox062() As TextBox
        Return TextBox062
    End Function
    Friend Function GetTextBox07() As TextBox
        Return TextBox07
    End Function
    Friend Function GetTextBox072() As TextBox
        Return TextBox072
    End Function
    Friend Function GetTextBox08() As TextBox
        Return TextBox08
    End Function
    Friend Function GetTextBox082() As TextBox
        Return TextBox082
    End Function
    Friend Function GetTextBox09() As TextBox
        Return TextBox09
    End Function
    Friend Function GetTextBox092() As TextBox
        Return TextBox092
    End Function
    Friend Function GetTextBox1() As TextBox
        Return TextBox1
    End Function
    Friend Function GetTextBox10() As TextBox
        Return TextBox10
    End Function
    Friend Function GetTextBox102() As TextBox
        Return TextBox102
    End Function
    Friend Function GetTextBox103() As TextBox
        Return TextBox103
    End Function
    Friend Function GetTextBox11() As TextBox
        Return TextBox11
    End Function
    Friend Function GetTextBox112() As TextBox
        Return TextBox112
    End Function
    Friend Function GetTextBox12() As TextBox
        Return TextBox12
    End Function
    Friend Function GetTextBox122() As TextBox
        Return TextBox122
    End Function
    Friend Function GetTextBox13() As TextBox
        Return TextBox13
    End Function
    Friend Function GetTextBox14() As TextBox
        Return TextBox14
    End Function
    Friend Function GetTextBox2() As TextBox
        Return TextBox2
    End Function
    Friend Function GetTextBox3() As TextBox
        Return TextBox3
    End Function
    Friend Function GetTextBox4() As TextBox
        Return TextBox4
    End Function
    Friend Function GetTextBox5() As TextBox
        Return TextBox5
    End Function
    Friend Function GetTextBox6() As TextBox
        Return TextBox6
    End Function
    Friend Function GetTextBox7() As TextBox
        Return TextBox7
    End Function
    Friend Function GetTextBox8() As TextBox
        Return TextBox8
    End Function
    Friend Function GetTextBox9() As TextBox
        Return TextBox9
    End Function
    Friend Function GetThicknessStepTextBox() As TextBox
        Return ThicknessStepTextBox
    End Function
    Friend Function GetTypeSelector() As ComboBox
        Return TypeSelector
    End Function
    Friend Function GetUnitSelector() As ComboBox
        Return UnitSelector
    End Function
    Friend Function GetValueTextBox() As TextBox
        Return ValueTextBox
    End Function
    Friend Function GetWidthTextBox() As TextBox
        Return WidthTextBox
    End Function
    Friend Function GetWidthTextBox2() As TextBox
        Return WidthTextBox2
    End Function
End Class
