''' <summary>Effective-width curves.</summary>
Public Class DataCentreTests

    ''' <summary>有效宽度 → 绘制 shows the right window and draws both curves into AutoCAD (stand-in).</summary>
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

End Class

''' <summary>What the server stand-in serves: the data centre's records, uploads, the system package's drawing frame.</summary>
<Collection("Server")>
Public Class DataCentreServerTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
    End Sub

    ''' <summary>数据中心 opens with the library's records under their categories, and a category lists its own.</summary>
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

    ''' <summary>Selecting a 墩身 record of the library or a 三维展示 record of the account in the tree leaves the browser working.</summary>
    <Fact>
    Public Sub SelectingPierBodyOrDisplayRecordRaisesNothing()
        IO.Directory.CreateDirectory(IO.Path.Combine(Server.Root, Http.HttpTool.datacenteruser, "桥C墩身"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Server.Root, "demo", "桥D三维展示"))
        Http.HttpTool.keyname = "demo"
        Using Browser As New UserAction.文件管理(SysFormTests.NewUserPath(), Http.HttpTool.datacenteruser, False)
            Browser.Show()
            For Each Leaf In {Browser.TreeView1.Nodes(0).Nodes("墩身").Nodes(0), Browser.TreeView1.Nodes(1).Nodes("三维展示").Nodes(0)}
                Assert.Null(Record.Exception(Sub() Browser.TreeView1.SelectedNode = Leaf))
            Next
        End Using
    End Sub

    ''' <summary>Opening 数据中心 asks for the tree's records with the railway flag in a field of its own.</summary>
    <Fact>
    Public Sub TreeQuerySendsRailwayFlagAsItsOwnField()
        ' A listener of this test records the bodies, as the stand-in does not read this field.
        Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        L.Start()
        Dim Url As String = "http://127.0.0.1:" & CType(L.LocalEndpoint, Net.IPEndPoint).Port & "/"
        L.Stop()
        Dim Bodies As New Concurrent.ConcurrentQueue(Of String)
        Using Listener As New Net.HttpListener
            Listener.Prefixes.Add(Url)
            Listener.Start()
            Dim Answer As New Threading.Thread(Sub()
                                                   Try
                                                       Do
                                                           Dim C = Listener.GetContext()
                                                           Bodies.Enqueue(New IO.StreamReader(C.Request.InputStream, Text.Encoding.UTF8).ReadToEnd())
                                                           Dim B As Byte() = Text.Encoding.UTF8.GetBytes("[]")
                                                           C.Response.OutputStream.Write(B, 0, B.Length)
                                                           C.Response.Close()
                                                       Loop
                                                   Catch
                                                   End Try
                                               End Sub) With {.IsBackground = True}
            Answer.Start()
            Http.HttpTool.ServerUrl = Url
            Using Browser As New UserAction.文件管理(SysFormTests.NewUserPath(), Http.HttpTool.datacenteruser, False)
                Browser.Show()
            End Using
            Http.HttpTool.ServerUrl = Server.Url
        End Using
        Assert.Equal(2, Bodies.Count)
        Assert.All(Bodies, Sub(Body) Assert.Contains("RailWay=False", Body.Split("&"c)))
    End Sub

    ''' <summary>The force job's upload (ForceForm.CheckSerFile) of a beam folder, given with "\", lands under the beam's own name.</summary>
    <Fact>
    Public Sub UploadedBeamFolderLandsUnderItsName()
        Dim UP As String = SessionTests.TempDir(), Cwd As String = Environment.CurrentDirectory
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "钢梁", "D", "B", "sub"))
        IO.File.WriteAllText(IO.Path.Combine(UP, "钢梁", "D", "B", "sub", "a.txt"), "pier")
        Http.HttpTool.keyname = "demo"
        ' The server key is built by the same path function, which makes its folders in the working folder.
        Environment.CurrentDirectory = SessionTests.TempDir()
        Dim Sender As New ForceForm.CheckSerFile(New DataIO.BeamSize(UP, "D", "B", False), New FormSet.ShowMsg(New Panel), "")
        Sender.CheckFile(False)
        Environment.CurrentDirectory = Cwd
        Assert.Equal("pier", IO.File.ReadAllText(IO.Path.Combine(Server.Root, "demo", "钢梁", "D", "B", "sub", "a.txt")))
    End Sub

    ''' <summary>The frame of the system package is listed on 图框设置, stored again, and 出图 draws it.</summary>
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
        ' The stored 180 x 56 title block, drawn in the inner border's lower right corner (410, 10).
        Assert.Contains(Back.Lines, Function(L) Math.Abs(Maths.Geometry.Distance(L.Pt1, L.Pt2) - 180) < 0.001 AndAlso Math.Max(L.Pt1(0), L.Pt2(0)) = 410)
    End Sub

End Class
