''' <summary>设计资料 (029_SysForm): the settings pages save what the user typed, for SystemData to read back.</summary>
Public Class SysFormTests

    Shared Function NewUserPath() As String
        Dim UP As String = IO.Path.Combine(IO.Path.GetTempPath(), "brmuser" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "System", "Params"))
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "System", "Data", "Prestresstypes"))
        Return UP
    End Function

    Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>The CAD style page writes CADStyle.txt through SetDWG, and SetDWG reads the typed value back.</summary>
    <Fact>
    Public Sub CadStylePageSavesArrowSize()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Host.Show()
            Dim Page As New SysForm.系统变量设置(UP, False, New Panel With {.Parent = Host})
            Find(Of ComboBox)(Page, "ArrowSize").Text = "2.5"
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New SystemData.SetDWG(UP)
        Back.Input()
        Assert.Equal(2.5, Back.ArrowSize, 9)
    End Sub

    ''' <summary>Pasting a folder under a name whose folder already holds the same file is reported, not thrown, and leaves that file.</summary>
    <Fact>
    Public Sub PastedFolderOntoTakenNameIsReported()
        Dim UP As String = NewUserPath()
        For Each Name In {"A", "B"}
            IO.Directory.CreateDirectory(IO.Path.Combine(UP, Name))
            IO.File.WriteAllText(IO.Path.Combine(UP, Name, "a.txt"), Name)
        Next
        Using Host As New Form
            Dim Tree As New TreeView With {.Parent = Pane(Host)}
            Dim Edit As New FormSet.FolderEdit(New GroupBox, Tree, UP, New ComboBox) With {.CopyDir = "A", .LastDir = ""}
            Edit.CurrentNode = Tree.Nodes.Add("")
            Edit.TextBox.Text = "B"
            ' The failure MsgBox is answered as a user would.
            Using Answer As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler Answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(F) F.Modal).ToList().ForEach(Sub(F) F.Close())
                Edit.SetDir()
            End Using
        End Using
        Assert.Equal("B", IO.File.ReadAllText(IO.Path.Combine(UP, "B", "a.txt")))
    End Sub

    ''' <summary>The right panel of a shown host form, which MainForm hands to each page it opens.</summary>
    Shared Function Pane(Host As Form) As Panel
        Host.Show()
        Return New Panel With {.Parent = Host}
    End Function

    ''' <summary>Saving with no angle unit picked must not store a unit that keeps the page from opening again.</summary>
    <Fact>
    Public Sub CadStylePageReopensAfterSaveWithNoAngleUnit()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Page As New SysForm.系统变量设置(UP, False, Pane(Host))
            Find(Of ComboBox)(Page, "AngleUnit").SelectedIndex = -1
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Using Host As New Form
            Dim Page As New SysForm.系统变量设置(UP, False, Pane(Host))
            Assert.Equal(0, Find(Of ComboBox)(Page, "AngleUnit").SelectedIndex)
        End Using
    End Sub

    ''' <summary>The default-values page writes DivideParams.txt through SetDivide.</summary>
    <Fact>
    Public Sub DefaultsPageSavesPierDivide()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Page As New SysForm.系统默认值(UP, False, Pane(Host))
            Find(Of TextBox)(Page, "TextBoxPier").Text = "0.25"
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New SystemData.SetDivide(UP)
        Back.Input()
        Assert.Equal(0.25, Back.PierHDivide, 9)
    End Sub

    ''' <summary>The rebar drawing page writes its settings through SetBar.</summary>
    <Fact>
    Public Sub RebarDrawingPageSavesSampleLength()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Page As New SysForm.钢筋图设置(UP, False, Pane(Host))
            Find(Of TextBox)(Page, "TextBoxD1").Text = "66"
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New SystemData.SetBar(UP)
        Back.Input()
        Assert.Equal(66.0, Back.SampleMaxLength, 9)
    End Sub

    ''' <summary>The rebar schedule page writes its layout through SetBarTable.</summary>
    <Fact>
    Public Sub RebarTablePageSavesRowHeight()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Page As New SysForm.钢筋表设置(UP, False, Pane(Host))
            Find(Of TextBox)(Page, "TextBoxT12").Text = "8.5"
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New SystemData.SetBarTable(UP)
        Back.Input()
        Assert.Equal(8.5, Back.RowHeight, 9)
    End Sub

    ''' <summary>The prestress drawing page writes PrestressParams.txt through SetPrestress.</summary>
    <Fact>
    Public Sub PrestressDrawingPageSavesTensionEnd()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Page As New SysForm.预应力图设置(UP, False, Pane(Host))
            Find(Of TextBox)(Page, "TextBoxTL").Text = "0.9"
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New SystemData.SetPrestress(UP)
        Back.Input()
        Assert.Equal(0.9, Back.TenssionEndLength, 9)
    End Sub

    ''' <summary>The highway branch (the default) lists every action of LoadIDHeightWay.</summary>
    <Fact>
    Public Sub HighwayLoadPageListsActions()
        Dim Hw As New SystemData.LoadIDHeightWay()
        Hw.GetData()
        Using Host As New Form
            Dim Page As New SysForm.公路荷载效应(NewUserPath(), False, Pane(Host))
            Dim Grid = Page.Controls.OfType(Of DataGridView)().First()
            Assert.Equal(Hw.LoadType.Length, Grid.RowCount)
            Assert.Equal(Hw.LoadType(0).ToString(), Grid.Rows(0).Cells(2).Value)
        End Using
    End Sub

    ''' <summary>Picking the railway ZK live load lists its axle positions and loads.</summary>
    <Fact>
    Public Sub VehiclePageListsPickedLoad()
        Using Host As New Form
            Dim Page As New SysForm.车辆荷载(NewUserPath(), True, Pane(Host))
            Find(Of ComboBox)(Page, "ComboBoxID").SelectedIndex = 1
            Dim Row = Find(Of DataGridView)(Page, "DataGridView1").Rows(0)
            Assert.Equal({-2.4, 200.0}, {CDbl(Row.Cells(1).Value), CDbl(Row.Cells(2).Value)})
        End Using
    End Sub

    ''' <summary>A road vehicle load typed into the grid is saved under the picked type.</summary>
    <Fact>
    Public Sub VehiclePageSavesRoadLoad()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Page As New SysForm.车辆荷载(UP, False, Pane(Host))
            Dim Grid = Find(Of DataGridView)(Page, "DataGridView1")
            Grid.RowCount = 2
            Grid.Rows(0).Cells(0).Value = 1 : Grid.Rows(0).Cells(1).Value = 3.5 : Grid.Rows(0).Cells(2).Value = 140
            Find(Of Button)(Page, "ButtonOK").PerformClick()
        End Using
        Dim Back As New SystemData.LoadData(UP)
        Back.Input("公路车辆荷载")
        Assert.Equal(1, Back.NumP)
        Assert.Equal({3.5, 140.0}, {Back.XP(0), Back.P(0)})
    End Sub

    ''' <summary>A frame read from the drawing is what Save stores, also when 出图 was pressed in between.</summary>
    <Fact>
    Public Sub FrameReadFromDrawingIsSavedAfterDrawing()
        Dim UP As String = NewUserPath()
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "System", "BlocksLibrary", "Border"))
        IO.File.WriteAllText(IO.Path.Combine(UP, "System", "A3.dxf"), "0" & vbLf & "EOF" & vbLf)
        Dim Stored As New Entity.List
        Stored.Lines.Add(New Entity.Line With {.Pt1 = {0.0, 0.0, 0.0}, .Pt2 = {180.0, 0.0, 0.0}})
        Call New Entity.Border(UP, "A3").WriteEntity(Stored)
        Dim App As AcadApplication = CreateObject("AutoCAD.Application")
        App.Documents.Add()
        App.ActiveDocument.ModelSpace.AddLine(New Double() {0, 0, 0}, New Double() {50, 0, 0})
        Using Host As New Form
            Dim Page As New SysForm.设置图框(UP, False, Pane(Host))
            Find(Of Button)(Page, "ButtonRead").PerformClick()
            Find(Of Button)(Page, "ButtonDrawing").PerformClick()
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As Entity.List = Nothing
        Call New Entity.Border(UP, "A3").Input(Back)
        Assert.Equal({50.0}, Back.Lines.Select(Function(L) L.Pt2(0)))
    End Sub

    ''' <summary>A column pasted into a load grid (PasteToColumnClick) gives one row per line.</summary>
    <Fact>
    Public Sub PastedColumnFillsOneRowPerLine()
        Dim Arr(10, 3) As String, Rows, Cols As Integer
        SystemData.EditDataGridView.PasteData("1.5" & vbLf & "2.5" & vbLf & "3", Rows, Cols, Arr)
        Assert.Equal({"1.5", "2.5", "3"}, {Arr(0, 0), Arr(1, 0), Arr(2, 0)})
    End Sub

    ''' <summary>The prestress material page saves the record through SystemData.Prestress.</summary>
    <Fact>
    Public Sub PrestressMaterialPageSavesFpk()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Dim Page As New SysForm.预应力材料(UP, False, Pane(Host))
            Find(Of TextBox)(Page, "TextBoxFpk").Text = "1770"
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New SystemData.Prestress(UP, "5-7-12.7")
        Back.Input()
        Assert.Equal(1770.0, Back.fpk, 9)
    End Sub

    ''' <summary>Picking a class in the prestress material page fills its strand defaults, on the road and on the railway.</summary>
    <Fact>
    Public Sub PrestressMaterialPageClassFillsDefaults()
        For Each Rail In {False, True}
            Using Host As New Form
                Dim Page As New SysForm.预应力材料(NewUserPath(), Rail, Pane(Host))
                Find(Of TextBox)(Page, "TextBoxFpk").Text = "1770"
                Find(Of ComboBox)(Page, "ComBoBoxClassify").SelectedIndex = 1
                Assert.Equal("1860", Find(Of TextBox)(Page, "TextBoxFpk").Text)
            End Using
        Next
    End Sub

    ''' <summary>Saving the prestress record with a blank box warns and keeps the stored record.</summary>
    <Fact>
    Public Sub PrestressMaterialPageKeepsRecordOnBlankBox()
        Dim UP As String = NewUserPath()
        Dim Warned As String = Nothing
        Using Answer As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler Answer.Tick, Sub()
                                        For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                            Warned = F.Text
                                            F.Close()
                                        Next
                                    End Sub
            Using Host As New Form
                Dim Page As New SysForm.预应力材料(UP, False, Pane(Host))
                Find(Of TextBox)(Page, "TextBoxFpk").Text = ""
                Find(Of Button)(Page, "ButtonSave").PerformClick()
            End Using
        End Using
        Dim Back As New SystemData.Prestress(UP, "5-7-12.7")
        Back.Input()
        Assert.Equal(1860.0, Back.fpk, 9)
        Assert.Equal("警告!!!", Warned)
    End Sub

End Class

''' <summary>设计资料's feedback button packs the user's system folder, posts it to the server (stand-in) and confirms.</summary>
<Collection("Server")>
Public Class SysFormFeedbackTests
    Implements IClassFixture(Of ServerFixture)

    ReadOnly Server As ServerFixture

    Public Sub New(Server As ServerFixture)
        Me.Server = Server
        Http.HttpTool.ServerUrl = Server.Url
    End Sub

    <Fact>
    Public Sub FeedbackButtonPostsSystemFolder()
        Dim UP As String = SysFormTests.NewUserPath()
        IO.File.WriteAllText(IO.Path.Combine(UP, "System", "Params", "CADStyle.txt"), "x")
        ' The confirmation "信息已发送给服务器…" is answered as a user would, and its caption kept.
        Dim Confirmed As String = Nothing
        Using Answer As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler Answer.Tick, Sub()
                                        For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                            Confirmed = F.Text
                                            F.Close()
                                        Next
                                    End Sub
            Using Host As New Form
                Dim SysModule As New SysForm.MainForm(UP, SysFormTests.Pane(Host), SysFormTests.Pane(Host))
                SysFormTests.Find(Of Button)(SysModule, "Button1").PerformClick()
            End Using
        End Using
        Dim Sent As String = IO.Directory.GetFiles(Server.Root, "*.res", IO.SearchOption.AllDirectories).Single()
        Assert.Contains("CADStyle.txt", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(Sent)))
        Assert.Equal("发送信息", Confirmed)
    End Sub

End Class

