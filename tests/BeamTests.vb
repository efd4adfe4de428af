' Mono's WinForms runs on one X connection and crashes (SIGSEGV in libX11) when two test classes build forms on
' two threads at once: the classes of this assembly run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>上部 (002_Beam): the beam module opened as the main window opens it, its pages driven by their controls.</summary>
Public Class BeamTests

    ''' <summary>A user folder with two beam groups, so the module starts without the first-run download.</summary>
    Shared Function NewUserPath() As String
        Dim UP As String = SysFormTests.NewUserPath()
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "钢梁", "G1", "B1"))
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "钢梁", "G2", "B2"))
        Return UP
    End Function

    ''' <summary>Opens Beam.Main in a shown form the way MainForm's 上部 menu does, into a left and a right pane.</summary>
    Shared Function OpenModule(Host As Form, UP As String) As Panel
        Dim Split As New SplitContainer With {.Dock = DockStyle.Fill, .Parent = Host}
        Host.Size = New Size(1200, 800)
        Host.Show()
        Dim M As New Beam.Main(UP, Split.Panel1, Split.Panel2)
        M.LoadForm(1, 1)
        ' A beam must be current for the pages; a first start has none.
        Dim Beam = SysFormTests.Find(Of ComboBox)(Host, "ComboBox2")
        If Beam.SelectedIndex < 0 Then Beam.SelectedIndex = 0
        Return Split.Panel2
    End Function

    Shared Sub ShowTab(Host As Form, Name As String)
        Dim Page = SysFormTests.Find(Of TabPage)(Host, Name)
        CType(Page.Parent, TabControl).SelectedTab = Page
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a node of a page tree as the mouse does (the pages check the click point with GetNodeAt).</summary>
    Shared Sub ClickNode(Host As Form, Text As String, Button As MouseButtons)
        For Each Tree In AllControls(Host).OfType(Of TreeView)()
            For Each Node As TreeNode In Tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(r) {r}.Concat(r.Nodes.Cast(Of TreeNode)()))
                If Node.Text <> Text Then Continue For
                Dim Args As New TreeNodeMouseClickEventArgs(Node, Button, 1, Node.Bounds.X + 2, Node.Bounds.Y + 2)
                GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Tree, {Args})
                Return
            Next
        Next
        Throw New ArgumentException(Text)
    End Sub

    Shared Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>What the Excel pages hand to their workbook: user folder, group, beam and mode.</summary>
    Shared Function Selection(Host As Form, Separator As String) As String
        Return String.Join(Separator, {CStr(Host.Tag), SysFormTests.Find(Of ComboBox)(Host, "ComboBox1").Text, SysFormTests.Find(Of ComboBox)(Host, "ComboBox2").Text, "False"})
    End Function

    ''' <summary>Picking a group and beam in the combos makes it the user's current beam (DataIO.UserData).</summary>
    <Fact>
    Public Sub PickedBeamIsSavedInUserRecord()
        Dim UP As String = NewUserPath()
        Dim Picked As String
        Using Host As New Form
            OpenModule(Host, UP)
            Dim Folder = SysFormTests.Find(Of ComboBox)(Host, "ComboBox1")
            Picked = If(Folder.Text = "G1", "G2", "G1")
            Folder.SelectedIndex = Folder.FindStringExact(Picked)
        End Using
        Dim Back As New DataIO.UserData(UP)
        Back.Input()
        Assert.Equal({Picked, "B" & Picked.Substring(1)}, {Back.BeamDir, Back.BeamID})
    End Sub

    ''' <summary>The 钢筋表 node opens the rebar workbook with the current beam on the clipboard.</summary>
    <Fact>
    Public Sub RebarTableNodeHandsBeamToWorkbook()
        Using Host As New Form With {.Tag = NewUserPath()}
            OpenModule(Host, CStr(Host.Tag))
            ShowTab(Host, "TabPage2")
            Clipboard.SetText("-")
            ClickNode(Host, "钢筋表", MouseButtons.Left)
            Assert.Equal(Selection(Host, ";"), Clipboard.GetText())
        End Using
    End Sub

    ''' <summary>The prestress elongation node opens its workbook with the current beam on the clipboard.</summary>
    <Fact>
    Public Sub PrestressNodeHandsBeamToWorkbook()
        Using Host As New Form With {.Tag = NewUserPath()}
            OpenModule(Host, CStr(Host.Tag))
            ShowTab(Host, "TabPage3")
            Clipboard.SetText("-")
            ClickNode(Host, "预应力筋编号及理论伸长量", MouseButtons.Left)
            Assert.Equal(Selection(Host, ";"), Clipboard.GetText())
        End Using
    End Sub

    ''' <summary>Right-clicking a traction node opens the traction workbook for the current beam.</summary>
    <Fact>
    Public Sub TractionNodeHandsBeamToWorkbook()
        Using Host As New Form With {.Tag = NewUserPath()}
            OpenModule(Host, CStr(Host.Tag))
            ShowTab(Host, "TabPage4")
            Clipboard.SetText("-")
            ClickNode(Host, "工况", MouseButtons.Right)
            Assert.Equal(Selection(Host, "     "), Clipboard.GetText())
        End Using
    End Sub

    ''' <summary>模板图 on a constant-height beam, then 确定, writes the bottom-slab tendon the form describes.</summary>
    <Fact>
    Public Sub TemplateOkWritesBottomSlabTendon()
        Dim UP As String = NewUserPath()
        Dim Dir, ID As String
        ' The beam has no site yet, so opening the template warns in a message box: close it.
        Dim Closer As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler Closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        Using Host As New Form
            Dim Right As Panel = OpenModule(Host, UP)
            Dir = SysFormTests.Find(Of ComboBox)(Host, "ComboBox1").Text
            ID = SysFormTests.Find(Of ComboBox)(Host, "ComboBox2").Text
            ShowTab(Host, "TabPage4")
            SysFormTests.Find(Of Button)(Host, "模板图").PerformClick()
            For Each Box In {"Mu=D5", "TextBox13=M1", "Label119=0.5", "Label128=0.5"}
                SysFormTests.Find(Of Control)(Right, Box.Split("="c)(0)).Text = Box.Split("="c)(1)
            Next
            SysFormTests.Find(Of Button)(Right, "Button8").PerformClick()
        End Using
        Closer.Dispose()
        Dim Back As New DataIO.PreShape(UP, Dir, ID, False) With {.DataID = "D5"}
        Back.Input()
        Assert.Equal({"M1", DataIO.PreLocation.底板纵向束.ToString()}, {Back.MaterialIndex, Back.Location.ToString()})
    End Sub

    ''' <summary>Support centres (beam drawing, segments): the ends sit in from the beam ends, the inner ones at the span joints.</summary>
    <Fact>
    Public Sub SupportCentresFollowSpans()
        Dim Size As New DataIO.BeamSize With {.SpanNum = 2, .SpansL = {30.0, 40.0}, .SumL = 70.0, .LeftSupportToSide = 0.6, .RightSupportToSide = 0.6}
        Assert.Equal({0.6, 30.0, 69.4}, Size.GetSupportCenterX())
    End Sub

    ''' <summary>Variable-height beam: the haunch leaving a level run starts at that run's depth, not a circle's diameter above it.</summary>
    <Fact>
    Public Sub HaunchStartsAtLevelRunDepth()
        Dim Size As New DataIO.BeamSize With {.SpanNum = 1, .SumL = 20.0, .LowCurve = {New DataIO.BeamLowCurve With {.A2 = 2, .A3 = 10, .A4 = 8, .H1 = 3, .H2 = 3, .H3 = 2, .CurveType = 1}}}
        Dim Haunch As Shape.CurveUnit = BeamData.BeamLowLine.GetSpaneLowCurve(Size, 0)(1)
        Assert.Equal(-3.0, Haunch.GetMidPt(2.0)(1), 6)
    End Sub

    ''' <summary>The top chamfers of a mid web (BeamData.MidWebLine) run from each web face out into its cell.</summary>
    <Fact>
    Public Sub TopChamfersRunAwayFromTheWeb()
        Dim Out As New BeamData.OutLine(Nothing, 2) With {.TopLine = New Entity.Pline, .BottomLine = New Entity.Pline}
        For Each X In {-10.0, 10.0}
            Out.TopLine.Pts.Add(New Entity.Point With {.Pt = {X, 0.0, 0.0}})
            Out.BottomLine.Pts.Add(New Entity.Point With {.Pt = {X, -2.0, 0.0}})
        Next
        Dim Deck As New DataIO.DeckSecData With {.H = 0.25, .MidDX = 0.5, .MidDY = 0.1}
        Dim Web As New BeamData.WebSec With {.ToBeamCenterD = 3, .WebH = 0.4}
        Assert.Equal(2.3, BeamData.MidWebLine.GetWebTopLeftCharmferLine(Out, Deck, Deck, Web).Pt2(0), 6)
        Assert.Equal(3.7, BeamData.MidWebLine.GetWebTopRightCharmferLine(Out, Deck, Deck, Web).Pt2(0), 6)
    End Sub

    ''' <summary>A tension-end flat anchor B1 (BeamData.Anchor) draws its flat pipe from its own row: 60 by 19 for 3 strands.</summary>
    <Fact>
    Public Sub FlatAnchorB1DrawsItsOwnPipe()
        Dim A As New BeamData.Anchor With {.Type = "张拉端扁锚B1", .Count = 3}
        A.GetData()
        A.GetSection(DataIO.PreLocation.顶板纵向束)
        Assert.Equal(0.038, A.PipeCrossLX, 6)
        Assert.Equal(0.12, A.PipeCrossHY, 6)
    End Sub

    ''' <summary>Flat anchors E, C1 and C2 draw the flat pipe of the fixed-end flat table: 130 by 92 for 12 strands.</summary>
    <Fact>
    Public Sub FlatAnchorsEAndCDrawTheirOwnPipe()
        For Each T In {"张拉端扁锚E", "张拉端扁锚C1", "张拉端扁锚C2"}
            Dim A As New BeamData.Anchor With {.Type = T, .Count = 12}
            A.GetData()
            A.GetSection(DataIO.PreLocation.底板纵向束)
            Assert.Equal(0.26, A.PipeCrossLX, 6)
            Assert.Equal(0.184, A.PipeCrossHY, 6)
        Next
    End Sub

    ''' <summary>Fixed-end flat anchors B1 and C1 draw a plate as wide as their own row's sleeve: 190 for 7 strands.</summary>
    <Fact>
    Public Sub FixedFlatAnchorPlateIsItsSleeveWide()
        For Each T In {"固定端扁锚B1", "固定端扁锚C1"}
            Dim A As New BeamData.Anchor With {.Type = T, .Count = 7}
            A.GetData()
            A.GetSection(DataIO.PreLocation.顶板纵向束)
            Assert.Equal(0.285, A.AnchorCrossLX, 6)
            Assert.Equal(0.285, A.AnchorCrossHY, 6)
        Next
    End Sub

    ''' <summary>An InGLM1 anchor draws the round pipe of the GLY1 row for its count: 77 across for 7 strands.</summary>
    <Fact>
    Public Sub InGLM1AnchorDrawsItsOwnPipe()
        Dim A As New BeamData.Anchor With {.Type = "张拉端扎花型锚InGLM1", .Count = 7}
        A.GetData()
        A.GetSection(DataIO.PreLocation.顶板纵向束)
        Assert.Equal(0.0385, A.PipeCircle.Radius, 6)
        Assert.Equal(0.077, A.PipeCrossLX, 6)
    End Sub

    ''' <summary>A diaphragm hole with rounded top corners (DataIO.DataGrid) loses only the two corner fillets.</summary>
    <Fact>
    Public Sub RoundedHoleCornersTakeTheirFilletArea()
        Dim Grid As New DataIO.DataGrid With {.Holes = {New DataIO.GridHole With {.HoleWidth = 400, .HoleHeight = 600, .HoleTopDy = 50}}}
        ' 400 x 600, less two corners of 50 x 50 outside a quarter circle of radius 50.
        Assert.Equal(238926.991, Grid.GetHoleArea(), 3)
    End Sub

    ''' <summary>A copied diaphragm hole keeps the centre positions it was typed with.</summary>
    <Fact>
    Public Sub CopiedHoleKeepsItsCentres()
        Assert.Equal("1,2", New DataIO.GridHole With {.HoleCenterSTR = "1,2"}.copy().HoleCenterSTR)
    End Sub

    ''' <summary>Bottom-slab model rows (DataIO.ModelLowDeck) sit L0 in from each end axis, the edge rows L0 + A0 in.</summary>
    <Fact>
    Public Sub LowDeckRowsSitInFromTheEndAxes()
        Dim Deck As New DataIO.ModelLowDeck With {.L0 = 2, .A0 = 3}
        Dim Rows = Deck.GetLowDeckData(New DataIO.BeamSize With {.SpanNum = 1, .SumL = 30.0})
        Assert.Equal({"2", "5", "-5", "-2"}, Rows.Select(Function(r) r(1)))
    End Sub

    ''' <summary>The beam's construction segments (DataIO.DivideData) read back as they were saved.</summary>
    <Fact>
    Public Sub SegmentsReadBackAsSaved()
        Dim UP As String = NewUserPath()
        Dim Saved As New DataIO.DivideData(UP, "G1", "B1", False) With {.Num = 2, .Length = {10.0, 20.0}, .Dates = {7, 14}, .Order = {1, 2}}
        Saved.Write()
        Dim Back As New DataIO.DivideData(UP, "G1", "B1", False)
        Back.Input()
        Assert.Equal({10.0, 20.0}, Back.Length)
    End Sub

    ''' <summary>A tendon the templates align to the web (AlignWeb -1) is still aligned when read back.</summary>
    <Fact>
    Public Sub WebAlignedTendonReadsBackAligned()
        Dim UP As String = NewUserPath()
        Dim Tendon As New DataIO.PreShape(UP, "G1", "B1", False) With {.DataID = "D1", .AlignWeb = -1}
        Tendon.Writedata()
        Dim Back As New DataIO.PreShape(UP, "G1", "B1", False) With {.DataID = "D1"}
        Back.Input()
        Assert.Equal(-1, Back.AlignWeb)
    End Sub

End Class

''' <summary>普通钢筋数量表 uploads the beam and asks the server (stand-in) for the force analysis.</summary>
<Collection("Server")>
Public Class BeamServerTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
    End Sub

    <Fact>
    Public Sub AnalysisButtonUploadsBeamAndShowsReply()
        Dim Key As String = Http.HttpTool.keyname
        Http.HttpTool.keyname = "beamtest"
        Try
            Using Host As New Form With {.Tag = BeamTests.NewUserPath()}
                Dim Right As Panel = BeamTests.OpenModule(Host, CStr(Host.Tag))
                Dim ID As String = SysFormTests.Find(Of ComboBox)(Host, "ComboBox2").Text
                BeamTests.ShowTab(Host, "TabPage3")
                SysFormTests.Find(Of Button)(Host, "普通钢筋数量表").PerformClick()
                Dim Until As Date = Now.AddSeconds(20)
                Do Until Right.Controls.OfType(Of RichTextBox)().Any(Function(t) t.Text.Contains("计算失败")) OrElse Now > Until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
                ' The stand-in answers "err", which the module reports as a failed calculation.
                Assert.Contains("计算失败", Right.Controls.OfType(Of RichTextBox)().Single().Text)
                Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(Server.Root, "beamtest"), ID & ".zip", IO.SearchOption.AllDirectories))
            End Using
        Finally
            Http.HttpTool.keyname = Key
        End Try
    End Sub

End Class
