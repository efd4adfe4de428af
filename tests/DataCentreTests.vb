''' <summary>Jobs of issue 23: effective-width curves, drawing frames, packing of mixed-separator paths.</summary>
Public Class DataCentreTests

    ''' <summary>J17: 有效宽度 → 绘制 shows the right window and draws both curves into AutoCAD (stand-in).</summary>
    <Fact>
    Public Sub EffectiveWidthPageDrawsCurves()
        Dim App As AcadApplication = CreateObject("AutoCAD.Application")
        App.Documents.Add()
        Using Host As New Form
            Dim Page As New SysForm.有效宽度曲线(SysFormTests.NewUserPath(), False, SysFormTests.Pane(Host))
            SysFormTests.Find(Of Button)(Page, "ButtonDwg").PerformClick()
        End Using
        Dim Back As Entity.List = New Entity.ReadDrawing(Nothing).ReadingEntities()
        Assert.Equal(2, Back.PLines.Count)
    End Sub

    ''' <summary>A folder given with "\" under Mono is packed with part names relative to it, as on Windows.</summary>
    <Fact>
    Public Sub PackageOfMixedPathKeepsRelativeNames()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "src", "sub"))
        IO.File.WriteAllText(IO.Path.Combine(Dir, "src", "sub", "a.txt"), "pier")

        Assert.True(Http.DataDeCompress.PackageFolder(Dir & "\src", IO.Path.Combine(Dir, "p.zip"), True))
        Http.DataDeCompress.UncompressFile(IO.Path.Combine(Dir, "out"), IO.Path.Combine(Dir, "p.zip"), True)

        Assert.Equal("pier", IO.File.ReadAllText(IO.Path.Combine(Dir, "out", "sub", "a.txt")))
    End Sub

End Class

''' <summary>Jobs of issue 23 that the server stand-in serves: the data centre's records, the system package's drawing frame.</summary>
<Collection("Server")>
Public Class DataCentreServerTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
    End Sub

    ''' <summary>J09: 数据中心 opens with the library's records under their categories, and a category lists its own.</summary>
    <Fact>
    Public Sub DataCentreListsRecordsPerCategory()
        For Each Record In {"桥A主墩", "桥B台帽"}
            IO.Directory.CreateDirectory(IO.Path.Combine(Server.Root, Http.HttpTool.datacenteruser, Record))
        Next
        Using Browser As New UserAction.文件管理(SysFormTests.NewUserPath(), Http.HttpTool.datacenteruser, False)
            Browser.Show()
            Dim Pier As TreeNode = Browser.TreeView1.Nodes(0).Nodes("主墩")
            Assert.Equal({"桥A主墩"}, Pier.Nodes.Cast(Of TreeNode)().Select(Function(N) N.Text))
            Browser.TreeView1.SelectedNode = Browser.TreeView1.Nodes(0).Nodes("台帽")
            Dim Rows = SysFormTests.Find(Of ListView)(Browser, "ListViewA").Items.Cast(Of ListViewItem)()
            Assert.Equal({"桥B台帽"}, Rows.Select(Function(R) R.Text))
        End Using
    End Sub

    ''' <summary>J11: the frame of the system package is listed on 图框设置, stored again, and 出图 draws it.</summary>
    <Fact>
    Public Sub SystemFrameIsListedStoredAndDrawn()
        Http.InitUserPath.UserPath = SessionTests.TempDir()
        Http.InitUserPath.InitPath()
        Dim App As AcadApplication = CreateObject("AutoCAD.Application")
        App.Documents.Add()
        Using Host As New Form
            Dim Page As New SysForm.设置图框(Http.InitUserPath.UserPath, False, SysFormTests.Pane(Host))
            Assert.Equal("A3", SysFormTests.Find(Of ComboBox)(Page, "ComboBoxBlock").Text)
            SysFormTests.Find(Of Button)(Page, "ButtonSave").PerformClick()
            SysFormTests.Find(Of Button)(Page, "ButtonDrawing").PerformClick()
        End Using
        Dim Back As Entity.List = New Entity.ReadDrawing(Nothing).ReadingEntities()
        ' The stored 180 x 56 title block, drawn beside the sheet's borders.
        Assert.Contains(Back.PLines, Function(P) P.PtNum >= 4 AndAlso Math.Abs(Maths.Geometry.Distance(P.Pts(0).Pt, P.Pts(2).Pt) - Math.Sqrt(180 ^ 2 + 56 ^ 2)) < 0.001)
    End Sub

End Class
