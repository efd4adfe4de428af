Imports BaseDrawing
Imports FormSet
Imports FormSet.FormMethod
Imports PierForm.PierDeaultFile

''' <summary>
''' Main window state lives here: the data root folder, the pier type and ID remembered from the
''' defaults file, four tree helpers that all get the same loaded pier record, and TabPageID.
''' TabPageID records which tab's buttons are on the shared button panel, so clicks can be routed by
''' button name.
''' </summary>
Public Class FormMain
    ''' <summary>
    ''' Root folder passed to the constructor. The defaults file and every DataIO lookup are
    ''' resolved against it, so it must be set before the form loads.
    ''' </summary>
    Dim myFileDir As String '数据库所在文件夹

    ''' <summary>
    ''' 右边的面板
    ''' </summary>
    Dim BsRightPanel As Panel
    Dim RightPanel As Panel
    Dim TreePanel As Panel
    ''' <summary>
    ''' Shared command bar whose buttons are relabelled and renamed for each tab. The click
    ''' dispatchers switch on each button's Name, not its text.
    ''' </summary>
    Dim SetButtonPanels As FormSet.SetButtonPanel
    Dim PierMainData As DataIO.PierMain
    ''' <summary>
    ''' One helper per tab tree. Helper numbering differs from TabPageID numbering: TreeU2 serves
    ''' tab 3, TreeU3 tab 4 and TreeU4 tab 5.
    ''' </summary>
    Dim TreeU1 As Tree1
    Dim TreeU2 As Tree3
    Dim TreeU3 As Tree4
    Dim TreeU4 As Tree5
    ''' <summary>
    ''' Read from the defaults file at load. After each list rebuild they are used to reselect the
    ''' matching folder and file ID; Nothing means no preselection.
    ''' </summary>
    Public myPierType As String, myPierID As String

    ''' <summary>
    ''' Holds 1, 3, 4 or 5 once a tab's buttons are loaded, and 0 before the first ReadSetButton
    ''' call.
    ''' </summary>
    Dim myTabPageID As Integer
    ''' <summary>
    ''' 通过对话框获得指定文件夹的目录
    ''' </summary>
    Dim SetDirTrees As SetDirTree
    ''' <summary>
    ''' InitializeComponent runs first so the controls exist; the folder is stored before
    ''' FormMain_Load reads the defaults file from it.
    ''' </summary>
    Public Sub New(ByVal myFileDir As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.myFileDir = myFileDir
    End Sub

    ''' <summary>
    ''' Opened from the main window's 下部 menu: the module fills FormPanel (the left pane), its
    ''' command buttons go into CommandPanel, the area under the tabs takes the hints and RightPanel
    ''' the input forms. Show raises FormMain_Load, so the panels are set before it.
    ''' </summary>
    Public Sub New(ByVal UserPath As String, ByVal FormPanel As Panel, ByVal RightPanel As Panel)
        Me.New(UserPath)
        Me.RightPanel = RightPanel
        TreePanel = MainSplit.Panel2
        SetButtonPanels = New FormSet.SetButtonPanel(CommandPanel)
        SetButtonPanels.SetControl()
        Me.TopLevel = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ClearPanel(FormPanel)
        ClearPanel(RightPanel)
        FormPanel.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        Me.Show()
    End Sub

    ''' <summary>
    ''' Builds the tree helpers, restores the last highway/railway choice, loads tab 1's buttons and
    ''' wires the buttons to dispatchers. With On Error Resume Next, a failing step is skipped and
    ''' the remaining steps still run.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ''初始化各Tree
        TreeU1 = New Tree1(TreeOneView, SetButtonPanels, TreePanel, RightPanel)
        TreeU2 = New Tree3(TreeThreeView, SetButtonPanels, TreePanel, RightPanel)
        TreeU3 = New Tree4(TreeFourView, SetButtonPanels, TreePanel, RightPanel)
        TreeU4 = New Tree5(TreeFiveView, SetButtonPanels, TreePanel, RightPanel)
        ''获取默认的数据从
        Dim PierDeault = New PierDeaultFile(myFileDir)
        PierDeault.Input()
        myPierType = PierDeault.PierType
        myPierID = PierDeault.PierID
        ''初始化命令按钮
        HighwayRadio.Checked = True
        If Not PierDeault.RailWay Is Nothing Then
            If PierDeault.RailWay = CStr(False) Then
                HighwayRadio.Checked = True
            Else
                RailWayRadio.Checked = True
            End If
        End If
        Call ReadSetButton()
        AddHandler SetButtonPanels.Button1.Click, AddressOf MakeDwgCurrentNode
        AddHandler SetButtonPanels.Button2.Click, AddressOf MakeDwg3dPile
        AddHandler SetButtonPanels.Button3.Click, AddressOf MakeDwg3dBlock
        AddHandler SetButtonPanels.Button4.Click, AddressOf MakeDwg3dBridge
        AddHandler SetButtonPanels.PictureBox.Click, AddressOf RefreshCurrentMainNode

        ShowAllMsg(RightPanel)
    End Sub
    ''' <summary>
    ''' Shared, so it needs no form instance; it writes four fixed introduction lines into the given
    ''' panel through ShowMsg.
    ''' </summary>
    Shared Sub ShowAllMsg(ByVal PanelA As Panel)
        Dim MsgShow = New ShowMsg(PanelA, False, 11)
        MsgShow.AddMsg(New String() {"可以使用三维平台和建模师进行设计", "三维平台是采用全参数化设计构建,方便且容易修改", "建模师是将三维模型作为二维图形设计的投影,方便出图，正在开发中", "三维平台1.0功能包括自动生成钢筋及图纸"})

    End Sub
    ''' <summary>
    ''' True only while the railway radio is checked. It is passed with the folder and ID to every
    ''' DataIO.PierMain call.
    ''' </summary>
    ReadOnly Property RailWay() As Boolean
        Get
            Return RailWayRadio.Checked
        End Get
    End Property

    ''' <summary>
    ''' 获取设置默认从引入时的默认文件名
    ''' </summary>
    ReadOnly Property FileDir As String
        Get
            ' Text currently shown in DirComboBox, passed together with myFileDir to the DataIO
            ' calls.
            Return DirComboBox.Text
        End Get
    End Property

    ''' <summary>
    ''' 获取设置默认从引入时的默认文件ID
    ''' </summary>
    ReadOnly Property FileID As String
        Get
            Return FileIdComboBox.Text
        End Get
    End Property

    Public Property TabPageID As Integer
        Get
            Return myTabPageID
        End Get
        Set(ByVal value As Integer)
            myTabPageID = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads the button set of the tab recorded in TabPageID. Any other value, such as 0 before
    ''' the first load, does nothing.
    ''' </summary>
    Private Sub RefreshCurrentMainNode(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case TabPageID
            Case 1
                ReadSetButton()
            Case 3
                ReadSetButton3()
            Case 4
                ReadSetButton4()
            Case 5
                ReadSetButton5()
        End Select
    End Sub

    ''' <summary>
    ''' Enter fires each time the page gains focus. The TabPageID check stops a return to the same
    ''' tab from resetting the splitter and buttons; going from tab 3 to tab 1 sets the splitter to
    ''' 220 and reloads tab 1's buttons.
    ''' </summary>
    Private Sub ReadSetButtonFromTab1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeOneTabPage.Enter
        If TabPageID <> 1 Then
            MainSplit.SplitterDistance = 220
            ReadSetButton()
        End If
    End Sub
    Private Sub ReadSetButtonFromTab3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeThreeTabPage.Enter
        If TabPageID <> 3 Then
            MainSplit.SplitterDistance = 180
            ReadSetButton3()
        End If
    End Sub

    ''' <summary>
    ''' The 180 set here is overridden by ReadSetButton4, so tab 4 ends with a splitter distance of
    ''' 160.
    ''' </summary>
    Private Sub ReadSetButtonFromTab4(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeFourTabPage.Enter
        If TabPageID <> 4 Then
            MainSplit.SplitterDistance = 180
            ReadSetButton4()
        End If
    End Sub

    ''' <summary>
    ''' The names Load2 and UpLoad2 are the keys MakeCurrentNode and MakeBearPile branch on, so any
    ''' rename here must be matched there. DirTreeAct is cleared on every tab switch.
    ''' </summary>
    Private Sub ReadSetButton()
        SetButtonPanels.Get2Button("【默认经纬坐标】", "【配置】", False)
        SetButtonPanels.Button1.Name = "Load2"
        SetButtonPanels.Button2.Name = "UpLoad2"
        DirTreeAct = False
        TabPageID = 1
    End Sub

    ''' <summary>
    ''' In MakeBearPile, the name Read3d routes Button2 to TreeU2.Dwg3dSolid.
    ''' </summary>
    Private Sub ReadSetButton3()
        SetButtonPanels.Get2Button("导出二维图形", "【配置】", False)
        SetButtonPanels.Button1.Name = "cad2d"
        SetButtonPanels.Button2.Name = "Read3d"

        DirTreeAct = False
        TabPageID = 3
    End Sub
    Private Sub ReadSetButton4()
        SetButtonPanels.Get2Button("导出钢筋图", "导出混凝土数量图", False)
        SetButtonPanels.Button1.Name = "back2"
        SetButtonPanels.Button2.Name = "Read3drebar"
        MainSplit.SplitterDistance = 160
        DirTreeAct = False
        TabPageID = 4
    End Sub
    ''' <summary>
    ''' Unlike the other tabs, the single button is set up on every Enter, before the TabPageID
    ''' check. ReadSetButton5 only records the tab.
    ''' </summary>
    Private Sub ReadSetButtonFromTab5(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeFiveTabPage.Enter
        SetButtonPanels.Get1Button("导入", False)
        SetButtonPanels.Button1.Name = "kk22"
        If TabPageID <> 5 Then
            MainSplit.SplitterDistance = 180
            ReadSetButton5()
        End If
    End Sub
    Private Sub ReadSetButton5()
        DirTreeAct = False
        TabPageID = 5
    End Sub

#Region ""
    ''' <summary>
    ''' Refills DirComboBox for the current highway/railway choice, then selects the item equal to
    ''' myPierType by linear scan. If nothing matches, the selection is left as GetFileDir set it.
    ''' </summary>
    Friend Sub RefreshDirCombo(ByVal FromDefault As Boolean)
        Call DataIO.PierMain.GetFileDir(myFileDir, RailWay, True, DirComboBox)

        ''如果是默认文件
        If Not myPierType Is Nothing Then
            For I = 0 To DirComboBox.Items.Count - 1
                If myPierType = DirComboBox.Items(I) Then
                    DirComboBox.SelectedIndex = I
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The file ID list is rebuilt for the new folder and myPierID is reselected if present. That
    ''' selection fires FileIdComboBox_SelectedIndexChanged, which reloads the data.
    ''' </summary>
    Private Sub DirComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DirComboBox.SelectedIndexChanged
        Call DataIO.PierMain.GetFileID(myFileDir, FileDir, RailWay, True, FileIdComboBox)

        If Not myPierID Is Nothing Then
            For i = 0 To FileIdComboBox.Items.Count - 1
                If myPierID = FileIdComboBox.Items(i) Then
                    FileIdComboBox.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub FileIdComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FileIdComboBox.SelectedIndexChanged
        Call RefreshData()
    End Sub
    ''' <summary>
    ''' RailWay already reflects the new choice here, while FileDir and FileID still hold the
    ''' previous list's selection. Those are the values saved as defaults before the folder list is
    ''' rebuilt.
    ''' </summary>
    Private Sub HighwayRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighwayRadio.CheckedChanged

        Dim p As PierDeaultFile = New PierDeaultFile(myFileDir, FileDir, FileID, RailWay)
        p.Write()
        RefreshDirCombo(RailWay)
    End Sub

    ''' <summary>
    ''' 桩拱类型改变时，重新显示文件夹
    ''' </summary>
    Private Sub RailWayRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RailWayRadio.CheckedChanged
        RefreshDirCombo(RailWay)

    End Sub

#End Region


    ''' <summary>
    ''' Saves the chosen support type index into the pier record, then reloads; it exits when no
    ''' folder or ID is chosen.
    ''' </summary>
    Private Sub LoadData(ByVal sender As Object, ByVal e As EventArgs) Handles PierTypeComboBox.SelectedIndexChanged

        If FileDir = "" Or FileID = "" Then Exit Sub
        PierMainData = New DataIO.PierMain(myFileDir, FileDir, FileID, RailWay)
        PierMainData.Input()
        PierMainData.PierSupportType = PierTypeComboBox.SelectedIndex
        PierMainData.Write()
        RefreshData()
    End Sub
    ''' <summary>
    ''' Every tab works on one shared record: the pier record for the current folder and ID is
    ''' reloaded and the same object is handed to all four tree helpers. With On Error Resume Next,
    ''' a failed read still passes the new object on.
    ''' </summary>
    Private Sub RefreshData()
        On Error Resume Next
        PierMainData = New DataIO.PierMain(myFileDir, FileDir, FileID, RailWay)
        PierMainData.Input()
        ' Support types above 1 are clamped in memory. Example: a stored 2 shows as index 1, which
        ' raises LoadData once to write 1; the second refresh sets the same index, so no further
        ' event fires.
        If PierMainData.PierSupportType > 1 Then
            PierMainData.PierSupportType = 1
        End If

        PierTypeComboBox.SelectedIndex = PierMainData.PierSupportType

        TreeU1.DataMain = PierMainData
        TreeU2.DataMain = PierMainData
        TreeU3.DataMain = PierMainData
        TreeU4.DataMain = PierMainData


    End Sub


    ''' <summary>
    ''' 设置命令
    ''' </summary>
    Private Sub MakeDwgCurrentNode(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MakeCurrentNode()
    End Sub
    Private Sub MakeDwg3dPile(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MakeBearPile()
    End Sub
    Private Sub MakeDwg3dBlock(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Make3dBlock()
    End Sub
    Private Sub MakeDwg3dBridge(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Make3dBridge()
    End Sub

    Public Property DirTreeAct As Boolean

    ''' <summary>
    ''' Button1's action depends on the name the last ReadSetButton call gave it; names matching no
    ''' case do nothing. Load2 clears the right panel and builds a folder tree that is given both
    ''' combo boxes, then sets DirTreeAct.
    ''' </summary>
    Private Sub MakeCurrentNode()

        Select Case SetButtonPanels.Button1.Name
            Case "Load2"
                SetPanel(RightPanel)
                SetDirTrees = New SetDirTree(myFileDir, RailWay, RightPanel, DirComboBox, FileIdComboBox)
                DirTreeAct = True
            Case "UpLoad2"

                TreeU1.DrawSolidModel()
            Case "Read2"
                TreeU2.Dwg3dOutline()
            Case "Read2dataInput"
                TreeU3.DrawFootingSolid()
            Case "Read2dataOuput"
                SetPanel(RightPanel)
                FormMethod.Clear(TreePanel)
                ' The rebar form is built from the shared PierMainData, so a folder and ID must
                ' already have been loaded.
                Dim FromU = New PileDrawing.绘桩基钢筋图(PierMainData, RightPanel)
                FromU.Show()

        End Select
    End Sub

    Private Sub MakeBearPile()

        Select Case SetButtonPanels.Button2.Name
            Case AppResources.FeatureGate.Language(35036)
                ' Packs the data folder into an archive beside it and posts the archive to a URL
                ' built from the same folder and ID. The archive is deleted whatever the reply;
                ' the button stays disabled during the upload and Finally re-enables it, and
                ' exceptions end the upload without a message.
                Try
                    SetButtonPanels.Button2.Enabled = False
                    Dim dataPath As String = DataIO.PierMain.GetDataPath(myFileDir, FileDir, FileID, RailWay)
                    Dim postUrl As String = DataIO.PierMain.GetDataPath(Http.HttpTool.keyname & AppResources.FeatureGate.Language(35048), FileDir, FileID, RailWay) & AppResources.FeatureGate.Language(35066)
                    Dim zipPath As String = dataPath & AppResources.FeatureGate.Language(35078)
                    Http.DataDeCompress.PackageFolder(dataPath, zipPath, True)
                    Dim result As String = Http.HttpTool.PostFile(zipPath, postUrl)
                    If result.StartsWith(AppResources.FeatureGate.Language(35090)) Then
                        MsgBox(AppResources.FeatureGate.Language(35102), MsgBoxStyle.OkOnly, AppResources.FeatureGate.Language(35116))
                    End If
                    If System.IO.File.Exists(zipPath) Then
                        System.IO.File.Delete(zipPath)
                    End If
                Catch ex As Exception
                Finally
                    SetButtonPanels.Button2.Enabled = True
                End Try
            Case "Read3d"
                TreeU2.Dwg3dSolid()
            Case "Read3drebar"
                SetPanel(RightPanel)
                FormMethod.Clear(TreePanel)
                Dim FromU = New BaseDrawing.绘承台钢筋图(PierMainData, RightPanel)
                FromU.Show()

        End Select
    End Sub

    Private Sub Make3dBlock()
        Select Case SetButtonPanels.Button3.Name
            Case "cad2d"

        End Select
    End Sub

    Private Sub Make3dBridge()
        Select Case SetButtonPanels.Button4.Name
            Case "cad2d"

        End Select
    End Sub


    ''' <summary>
    ''' 清理右边菜单
    ''' </summary>
    ''' <param name="RightPanel"></param>
    Public Shared Sub SetPanel(ByRef RightPanel As Panel)
        ' Shared helper that empties the given panel before a new form or tree is placed in it.
        FormMethod.Clear(RightPanel)
    End Sub
End Class
