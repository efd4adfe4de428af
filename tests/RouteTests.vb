''' <summary>总体 (007_Route): Route.MainForm as the main window opens it, on a project P1 with route R1.</summary>
Public Class RouteTests

    Shared Function NewUserPath() As String
        Dim UP As String = IO.Path.Combine(IO.Path.GetTempPath(), "brmroute" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(UP & "\线路\P1\R1")
        Return UP
    End Function

    ''' <summary>Shows the host, opens the module in its left pane and picks route R1 of the first project.</summary>
    Shared Function Open(Host As Form, UP As String) As Route.MainForm
        Dim S As New SplitContainer With {.Dock = DockStyle.Fill, .Parent = Host}
        Host.Show()
        Dim M As New Route.MainForm(UP, S.Panel1, S.Panel2)
        SysFormTests.Find(Of ComboBox)(M, "ComboBoxRoute").Text = "R1"
        Return M
    End Function

    Shared Sub Raise(C As Control, Name As String, e As EventArgs)
        C.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {e})
    End Sub

    ''' <summary>Clicks the node of the 出图 tree that carries Text, and returns the dialog it opens.</summary>
    Shared Function OpenDrawingNode(M As Route.MainForm, Text As String) As Form
        Dim Tree As TreeView = SysFormTests.Find(Of Panel)(M, "Panel_Tree").Controls(0)
        Dim Node As TreeNode = Tree.Nodes.Find(Text, True)(0)
        Node.EnsureVisible()
        Raise(Tree, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(Node, MouseButtons.Left, 1, Node.Bounds.X + 2, Node.Bounds.Y + 2))
        Return Application.OpenForms(Text)
    End Function

    ''' <summary>Leaving a filled route box and a filled project box saves RouteMain and DataItem.</summary>
    <Fact>
    Public Sub PropertiesSaveRouteAndProject()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim M = Open(Host, UP)
            For Each Box In {"ItemDrawingNo", "Company"}
                Dim T = SysFormTests.Find(Of TextBox)(M, Box)
                T.Text = "X" & Box
                Raise(T, "OnLeave", EventArgs.Empty)
            Next
        End Using
        Dim RM As New DataIO.RouteMain(UP, "P1", "R1", False)
        RM.Input()
        Dim DI As New DataIO.DataItem(UP, "P1", False)
        DI.Input()
        Assert.Equal("XItemDrawingNo", RM.Prefix)
        Assert.Equal("XCompany", DI.Company)
    End Sub

    ''' <summary>绘桥型图's 保存 writes the drawing settings through General.SetDwg.</summary>
    <Fact>
    Public Sub BridgeDrawingSavesSettings()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Dialog = OpenDrawingNode(Open(Host, UP), "绘桥型图")
            SysFormTests.Find(Of TextBox)(Dialog, "TextBoxScale").Text = "250"
            SysFormTests.Find(Of Button)(Dialog, "ButtonSave").PerformClick()
            Dialog.Dispose()
        End Using
        Dim Back As New General.SetDwg(New DataIO.RouteMain(UP, "P1", "R1", False))
        Back.Input()
        Assert.Equal(250.0, CDbl(Back.ScaleK), 9)
    End Sub

    ''' <summary>A four-column cross-section file keeps each row's right bottom width and slope in their own cells.</summary>
    <Fact>
    Public Sub SectionImportKeepsRightBottomWidthAndSlope()
        Dim File As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(File, {"N", "1", "0,1,2,3", "100,1,2,3,4,5,6,7,8,9,0.02"})
        Dim Rows = Route.EicadSection.GetData(File)
        Assert.Equal({"9", "0.02"}, {Rows(0)(15), Rows(0)(16)})
    End Sub

    ''' <summary>A cross-section file whose point row holds a field that is no number comes back as no data, not as rows with that value lost; a row without its slope is kept.</summary>
    <Fact>
    Public Sub SectionImportWithBadPointIsNoData()
        Dim File As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(File, {"N", "1", "0,1,x,3", "100,1,2,3,4,5,6,7,8,9,0.02"})
        Assert.Null(Route.EicadSection.GetData(File))
        ' A row that leaves out its slope is still read.
        IO.File.WriteAllLines(File, {"N", "1", "0,1,2,3", "100,1,2,3,4,5,6,7,8,9"})
        Assert.Equal("100", Route.EicadSection.GetData(File)(0)(0))
    End Sub

    ''' <summary>The other section format keeps a row whose station ends in 1 as data, not as a side marker.</summary>
    <Fact>
    Public Sub SectionImportKeepsStationEndingInOne()
        Dim File As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(File, {"'", "100,1,2,3,4,5", "101,1,2,3,4,5"})
        Dim Rows As List(Of String)() = GetType(Route.WeiDiSection).GetMethod("GetSection", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Route.WeiDiSection(File), Nothing)
        Assert.Equal({"100", "101"}, Rows.Select(Function(R) R(0)))
    End Sub

    ''' <summary>With the setting's end mileage between the piers, the elevation runs 10 past that end, not 10 short of it.</summary>
    <Fact>
    Public Sub ElevationRunsPastSettingEnd()
        Dim RM As New DataIO.RouteMain(NewUserPath(), "P1", "R1", False)
        Dim Piers = {"K0+100", "K0+200"}.Select(Function(K) New General.PierAltitude(New General.PiersSite(RM, "1") With {.CenterK = K})).ToArray()
        Dim Sys As New SystemData.Datas(SysFormTests.NewUserPath())
        Sys.GetData()
        Dim Draw As New General.DrawVertical(Piers, Sys, New General.SetDwg(RM) With {.StartMileK = "0", .EndMileK = "150"})
        Assert.Equal(160.0, CDbl(GetType(General.DrawVertical).GetField("EndX", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Draw)), 6)
    End Sub

    ''' <summary>A bearing line rising across the pier leaves one pad height under its lower end, not two.</summary>
    <Fact>
    Public Sub PierTopLineSitsOnePadHeightUnderLowerBearing()
        Dim Site As New General.PiersSite(New DataIO.RouteMain(NewUserPath(), "P1", "R1", False), "1") With {.CenterK = "K0+100", .Pad = New DataIO.Pad(Nothing)}
        Dim Bearings As New Entity.Pline
        Bearings.Pts.Add(New Entity.Point With {.Pt = {-2.0, 100.0, 0.0}})
        Bearings.Pts.Add(New Entity.Point With {.Pt = {2.0, 100.1, 0.0}})
        Dim Top As Entity.Line = GetType(General.PierAltitude).GetMethod("GetOutLine", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New General.PierAltitude(Site), {Bearings, 0.2, 0.0})
        Assert.Equal({99.8, 99.8}, {Math.Round(Top.Pt1(1), 6), Math.Round(Top.Pt2(1), 6)})
    End Sub

    ''' <summary>A pier row whose level cells are blank imports with zeros and is stored.</summary>
    <Fact>
    Public Sub SiteImportTakesBlankLevelsAsZero()
        Dim RM As New DataIO.RouteMain(NewUserPath(), "P1", "R1", False)
        IO.Directory.CreateDirectory(RM.GetDataPath())
        Dim Sites = New General.PiersSite(RM, "").GetSiteData({New List(Of String) From {"1", "K0+100", "", "", "", "", ""}})
        Assert.Equal(0.0, Sites(0).SiteElevation)
        Assert.True(IO.File.Exists(Sites(0).FileName))
    End Sub

    ''' <summary>A span naming a beam that has no span lengths no longer hangs BeamsSite.GetPlusData.</summary>
    <Fact>
    Public Sub SpanWithoutBeamLengthsLetsPierDataFinish()
        Dim Site As New General.BeamsSite(New DataIO.RouteMain(NewUserPath(), "P1", "R1", False))
        Site.Datas = {New General.SpanData With {.LeftPierID = "0"}, New General.SpanData With {.LeftPierID = "1", .BeamDirFile = "D\B"}}
        Site.Count = 2
        Dim Run As New Threading.Thread(AddressOf Site.GetPlusData) With {.IsBackground = True}
        Run.Start()
        Assert.True(Run.Join(10000))
    End Sub
    ''' <summary>A pier drawn with no real height but a known pile length: the pier span carries the placeholder, the pile length its own figure.</summary>
    <Fact>
    Public Sub PierWithoutRealHeightMarksPierSpanNotPile()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = PierTests.NewPier(UP)
        Dim Site As New General.PierAltitude(New General.PiersSite(New DataIO.RouteMain(NewUserPath(), "P1", "R1", False), "1") With {.CenterK = "K0+100", .Pad = New DataIO.Pad(Nothing)})
        Site.TopBeamSolid = New DataIO.TopBeamSolid(Pier)
        Site.BaseSolid = New DataIO.BaseSolid(New DataIO.DataBase(Pier))
        Dim Sys As New SystemData.Datas(SysFormTests.NewUserPath())
        Sys.GetData()
        Dim Front As New General.FrontPier(Sys, Site, New Entity.List) With {.RealPierHeight = 0, .DwgPierHeight = 8, .RealPileLength = 30, .DwgPileLength = 30}
        Dim Side As New General.LaterialPier(Sys, Site) With {.RealPierHeight = 0, .DwgPierHeight = 8, .RealPileLength = 30, .DwgPileLength = 30}
        For Each Dims As List(Of Entity.DimAligned) In {Front.GetDimV(), Side.GetDimV()}
            ' Pile length first, then the cap, then the pier span.
            Assert.True(String.IsNullOrEmpty(Dims(0).TextReplace))
            Assert.False(String.IsNullOrEmpty(Dims(2).TextReplace))
        Next
    End Sub
    ''' <summary>In the side view a pad 2 m off the pier center stands at Zi, as its center line and the pier's columns do.</summary>
    <Fact>
    Public Sub SideViewPadStandsOnItsCenterLine()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = PierTests.NewPier(UP)
        Dim Site As New General.PierAltitude(New General.PiersSite(New DataIO.RouteMain(NewUserPath(), "P1", "R1", False), "1") With {.CenterK = "K0+100", .Pad = New DataIO.Pad(Nothing)})
        Site.Pad.Pads = New List(Of DataIO.PadData) From {New DataIO.PadData With {.Zi = 2, .LengthZ = 0.6, .WidthX = 0.6, .HeightY = 0.2,
            .SupportData = New SystemData.SpData With {.LengthZ = 400, .WidthX = 400, .HeightY = 100}}}
        Site.TopBeamSolid = New DataIO.TopBeamSolid(Pier)
        Site.BaseSolid = New DataIO.BaseSolid(New DataIO.DataBase(Pier))
        Dim Sys As New SystemData.Datas(SysFormTests.NewUserPath())
        Sys.GetData()
        Dim Side As New General.LaterialPier(Sys, Site)
        Dim Lis As List(Of Entity.Line) = Nothing, PLs As List(Of Entity.Pline) = Nothing
        Side.GetPadPLine(Site, Lis, PLs)
        Dim CenterLines As List(Of Entity.Line) = GetType(General.LaterialPier).GetMethod("GetPadCenterLines", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Side, Nothing)
        Assert.Equal(2.0, CenterLines(0).Pt1(0), 6)
        For Each PL In PLs
            Assert.Equal(2.0, (PL.Pts(0).Pt(0) + PL.Pts(2).Pt(0)) / 2, 6)
        Next
    End Sub
    ''' <summary>A site that ends inside the spans of its last beam stops AutoMile with the error instead of leaving half-worked chainages to be saved.</summary>
    <Fact>
    Public Sub AutoMileRaisesWhenBeamRunsPastSite()
        Dim UP As String = BeamTests.NewUserPath()
        IO.Directory.CreateDirectory(UP & "\线路\P1\R1")
        Call New DataIO.BeamSize(UP, "G1", "B1", False) With {.DataID = "0", .BeamLength = "20,30"}.Write()
        Dim Site As New General.BeamsSite(New DataIO.RouteMain(UP, "P1", "R1", False)) With {.ControlID = "0", .ControlK = "K0+100", .Count = 2}
        Site.Datas = {New General.SpanData With {.LeftPierID = "0"}, New General.SpanData With {.LeftPierID = "1", .BeamDirFile = "G1\B1"}}
        Assert.ThrowsAny(Of IndexOutOfRangeException)(Sub() General.AutoBeams.AutoMile(Site))
    End Sub
    ''' <summary>Saving the route's segments while another program holds Route.mdb reports the failure to the caller.</summary>
    <Fact>
    Public Sub RouteSaveToLockedFileRaises()
        Dim UP As String = NewUserPath()
        Dim D As New DataIO.Datas(New DataIO.RouteMain(UP, "P1", "R1", False))
        D.GetDatas()
        D.Write()
        Using Lock As New IO.FileStream(D.RouteFileName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            Assert.ThrowsAny(Of IO.IOException)(Sub() D.Write())
        End Using
        ' The file is closed again, so the next save goes through.
        D.Write()
    End Sub
End Class
