''' <summary>上部 pages: the page buttons, the folder-tree menu, templates and the force-data form.</summary>
Public Class BeamPageTests

    ''' <summary>Closes every modal box (warnings, confirmations) while a test clicks through the module.</summary>
    Shared Function ModalCloser() As Timer
        Dim Closer As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler Closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        Return Closer
    End Function

    ''' <summary>Clicks a tree the way the mouse does (the folder trees read the point on MouseDown).</summary>
    Shared Sub MouseDown(Tree As TreeView, At As Point)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tree, {New MouseEventArgs(MouseButtons.Left, 1, At.X, At.Y, 0)})
    End Sub

    ''' <summary>Picks the folder-tree node Node under Parent, then the item of its right-click menu that carries Label.</summary>
    Shared Function MenuOnNode(Parent As Control, Node As String, Label As String) As TreeView
        Dim Picked = BeamTests.AllControls(Parent).OfType(Of TreeView)().SelectMany(Function(t) t.Nodes.Cast(Of TreeNode)()).First(Function(n) n.Text = Node)
        Dim Tree As TreeView = Picked.TreeView
        MouseDown(Tree, Picked.Bounds.Location + New Size(2, 2))
        Dim Item = Tree.ContextMenuStrip.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = Label)
        Item.Select()
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tree.ContextMenuStrip, {New ToolStripItemClickedEventArgs(Item)})
        Return Tree
    End Function

    ''' <summary>Types a name into the tree's edit box and commits it by clicking below the nodes.</summary>
    Shared Sub TypeName(Tree As TreeView, Name As String)
        Dim Box = Tree.Controls.OfType(Of TextBox)().Single()
        Assert.True(Box.Visible)
        Box.Text = Name
        MouseDown(Tree, New Point(5, Tree.Height - 5))
    End Sub

    ''' <summary>Page 2 Button2 布筋出图 opens the rebar drawing settings.</summary>
    <Fact>
    Public Sub RebarOutputButtonOpensSettings()
        Using Host As New Form
            Dim Right As Panel = BeamTests.OpenModule(Host, BeamTests.NewUserPath())
            BeamTests.ShowTab(Host, "TabPage2")
            SysFormTests.Find(Of Button)(Host, "布筋出图").PerformClick()
            Assert.Single(Right.Controls.OfType(Of SysForm.钢筋图设置)())
        End Using
    End Sub

    ''' <summary>Page 5 Button1 构造图 opens the structure drawing page.</summary>
    <Fact>
    Public Sub StructureButtonOpensDrawingPage()
        Using Host As New Form
            BeamTests.OpenModule(Host, BeamTests.NewUserPath())
            BeamTests.ShowTab(Host, "TabPage5")
            SysFormTests.Find(Of Button)(Host, "构造图").PerformClick()
            Assert.Single(BeamTests.AllControls(Host).OfType(Of Beam.绘箱梁构造图)())
        End Using
    End Sub

    ''' <summary>布筋图配置's group tree: the menu item 新建根节点 makes a new group folder.</summary>
    <Fact>
    Public Sub NewRootMenuItemCreatesGroup()
        Dim UP As String = BeamTests.NewUserPath()
        Using Host As New Form
            Dim Right As Panel = BeamTests.OpenModule(Host, UP)
            BeamTests.ShowTab(Host, "TabPage2")
            SysFormTests.Find(Of Button)(Host, "布筋图配置").PerformClick()
            TypeName(MenuOnNode(Right, "G1", "新建根节点"), "G9")
        End Using
        Assert.True(IO.Directory.Exists(IO.Path.Combine(UP, "钢梁", "G9")))
    End Sub

    ''' <summary>模板图 on a variable-height beam (DataID 1 in its size record) places 变高度梁模板 on the right pane.</summary>
    <Fact>
    Public Sub VariableHeightBeamOpensItsTemplate()
        Dim UP As String = BeamTests.NewUserPath()
        Dim Size As New DataIO.BeamSize(UP, "G1", "B1", False) With {.DataID = "1", .SpanNum = 1, .LowCurve = {New DataIO.BeamLowCurve}}
        Size.Write()
        Using Host As New Form
            Dim Right As Panel = BeamTests.OpenModule(Host, UP)
            Dim Folder = SysFormTests.Find(Of ComboBox)(Host, "ComboBox1")
            Folder.SelectedIndex = Folder.FindStringExact("G1")
            BeamTests.ShowTab(Host, "TabPage4")
            Dim Added As New List(Of Type)
            AddHandler Right.ControlAdded, Sub(s, e) Added.Add(e.Control.GetType())
            ' The constant-height form warns in a message box when the beam has no site yet.
            Using ModalCloser()
                SysFormTests.Find(Of Button)(Host, "模板图").PerformClick()
            End Using
            Assert.Contains(GetType(Beam.变高度梁模板), Added)
        End Using
    End Sub

    ''' <summary>确定 on the template form replaces the beam's templates: a second save removes the first.</summary>
    <Fact>
    Public Sub SecondTemplateReplacesFirst()
        Dim UP As String = BeamTests.NewUserPath()
        Dim Dir, ID As String
        Using Host As New Form, Closer As Timer = ModalCloser()
            Dim Right As Panel = BeamTests.OpenModule(Host, UP)
            Dir = SysFormTests.Find(Of ComboBox)(Host, "ComboBox1").Text
            ID = SysFormTests.Find(Of ComboBox)(Host, "ComboBox2").Text
            BeamTests.ShowTab(Host, "TabPage4")
            SysFormTests.Find(Of Button)(Host, "模板图").PerformClick()
            For Each Name In {"D5", "D6"}
                For Each Box In {"Mu=" & Name, "TextBox13=M1", "Label119=0.5", "Label128=0.5"}
                    SysFormTests.Find(Of Control)(Right, Box.Split("="c)(0)).Text = Box.Split("="c)(1)
                Next
                SysFormTests.Find(Of Button)(Right, "Button8").PerformClick()
            Next
        End Using
        Dim First As New DataIO.PreShape(UP, Dir, ID, False) With {.DataID = "D5"}
        Dim Second As New DataIO.PreShape(UP, Dir, ID, False) With {.DataID = "D6"}
        Assert.Equal({False, True}, {IO.File.Exists(First.FileName), IO.File.Exists(Second.FileName)})
    End Sub

    ''' <summary>计算书's form 自动生成数据 opens (its designer reads the form's resources).</summary>
    <Fact>
    Public Sub AutoForceDataFormOpens()
        Using Host As New Form
            Dim Size As New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False)
            Using Page As New ForceForm.自动生成数据(Size, New FormSet.ShowMsg(SysFormTests.Pane(Host), False, 11))
                Page.Show()
                Assert.True(Page.Visible)
            End Using
        End Using
    End Sub

End Class

''' <summary>The page jobs that go through the server stand-in.</summary>
<Collection("Server")>
Public Class BeamPageServerTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
        Http.HttpTool.keyname = "sliptest"
    End Sub

    Function OnServer(ParamArray Parts() As String) As String
        Return IO.Path.Combine({Server.Root}.Concat(Parts).ToArray())
    End Function

    ''' <summary>Page 3 Button1 预应力钢筋 sends the beam folder to the data centre.</summary>
    <Fact>
    Public Sub PrestressButtonSendsBeamToDataCentre()
        Using Host As New Form, Closer As Timer = BeamPageTests.ModalCloser()
            BeamTests.OpenModule(Host, BeamTests.NewUserPath())
            Dim Dir As String = SysFormTests.Find(Of ComboBox)(Host, "ComboBox1").Text
            Dim ID As String = SysFormTests.Find(Of ComboBox)(Host, "ComboBox2").Text
            BeamTests.ShowTab(Host, "TabPage3")
            SysFormTests.Find(Of Button)(Host, "预应力钢筋").PerformClick()
            Assert.True(IO.File.Exists(OnServer("sliptestdatacenter", "钢梁", Dir, ID, FormSet.FormDns.datacenterUpFile)))
        End Using
    End Sub

    ''' <summary>A beam group renamed on 布筋图配置's tree is renamed on the server too.</summary>
    <Fact>
    Public Sub BeamGroupRenameReachesServer()
        IO.Directory.CreateDirectory(OnServer("sliptest", "钢梁", "G1"))
        Using Host As New Form
            Dim Right As Panel = BeamTests.OpenModule(Host, BeamTests.NewUserPath())
            BeamTests.ShowTab(Host, "TabPage2")
            SysFormTests.Find(Of Button)(Host, "布筋图配置").PerformClick()
            BeamPageTests.TypeName(BeamPageTests.MenuOnNode(Right, "G1", "重命名节点"), "G7")
        End Using
        Assert.True(IO.Directory.Exists(OnServer("sliptest", "钢梁", "G7")))
    End Sub

    ''' <summary>A pier group renamed on the pier module's folder tree is renamed on the server too.</summary>
    <Fact>
    Public Sub PierGroupRenameReachesServer()
        Dim UP As String = Nothing
        PierTests.NewPier(UP)
        IO.Directory.CreateDirectory(OnServer("sliptest_Pier", "P1"))
        Using Host As New Form
            Dim Pane As Panel = SysFormTests.Pane(Host)
            Dim Trees As New PierForm.SetDirTree(UP, False, Pane, New ComboBox, New ComboBox)
            BeamPageTests.TypeName(BeamPageTests.MenuOnNode(Pane, "P1", "重命名节点"), "P7")
        End Using
        Assert.True(IO.Directory.Exists(OnServer("sliptest_Pier", "P7")))
    End Sub

    ''' <summary>A first start (no beam group yet) downloads the starter package into a group the combos list.</summary>
    <Fact>
    Public Sub FirstStartShowsStarterGroup()
        IO.Directory.CreateDirectory(OnServer(Http.HttpTool.datacenteruser, "gonglu", "downdata1", "S1"))
        IO.File.WriteAllText(OnServer(Http.HttpTool.datacenteruser, "gonglu", "downdata1", "S1", "xy寸"), "")
        Using Host As New Form
            BeamTests.OpenModule(Host, SysFormTests.NewUserPath())
            Assert.Equal("data1", SysFormTests.Find(Of ComboBox)(Host, "ComboBox1").Text)
            Assert.Contains("S1", SysFormTests.Find(Of ComboBox)(Host, "ComboBox2").Items.Cast(Of String)())
        End Using
    End Sub

End Class
