''' <summary>下部 (022_PierForm): the pier module saves what the user typed, for DataIO to read back.</summary>
Public Class PierTests

    ''' <summary>A user folder with the pier P1\ID1, and the pier record of it.</summary>
    Shared Function NewPier(ByRef UP As String) As DataIO.PierMain
        UP = SysFormTests.NewUserPath()
        IO.Directory.CreateDirectory(UP & "_Pier\P1\ID1")
        Return New DataIO.PierMain(UP, "P1", "ID1", False)
    End Function

    ''' <summary>The module opened as Main's 下部 menu does.</summary>
    Shared Function OpenModule(UP As String, Host As Form) As PierForm.FormMain
        Return New PierForm.FormMain(UP, SysFormTests.Pane(Host), SysFormTests.Pane(Host))
    End Function

    Shared Function All(Of T As Control)(Parent As Control) As List(Of T)
        Dim Found As New List(Of T)(Parent.Controls.OfType(Of T)())
        For Each C As Control In Parent.Controls
            Found.AddRange(All(Of T)(C))
        Next
        Return Found
    End Function

    ''' <summary>Picking 桥墩 in the type combo is saved in the pier record.</summary>
    <Fact>
    Public Sub TypeComboSavesSupportType()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Using Host As New Form
            Dim PierModule = OpenModule(UP, Host)
            SysFormTests.Find(Of ComboBox)(PierModule, "S34148").SelectedIndex = DataIO.PierSupportIndex.桥墩
        End Using
        Pier.Input()
        Assert.Equal(DataIO.PierSupportIndex.桥墩, Pier.PierSupportType)
    End Sub

    ''' <summary>The cap-beam page (tab-1 node 盖梁结构) saves its sections through DataBeam.</summary>
    <Fact>
    Public Sub CapBeamPageSavesSection()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Using Host As New Form
            Dim Page As New PierForm.盖梁结构(Pier, SysFormTests.Pane(Host))
            All(Of DataGridView)(Page)(0).Rows.Add(1, 0, 0, 2.2, 1.6, 0, 0, 0)
            All(Of Button)(Page).First(Function(B) B.Text = "保存").PerformClick()
        End Using
        Dim Back As New DataIO.DataBeam(Pier)
        Back.Input()
        Assert.Equal(2.2, Back.InputSec(0).Width0, 9)
    End Sub

    ''' <summary>Tab 3's 【配置】 button builds the pier solid in AutoCAD (the stand-in).</summary>
    <Fact>
    Public Sub SolidButtonBuildsPierSolid()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Pier.PierSupportType = DataIO.PierSupportIndex.桥墩
        Pier.Write()
        For Each Side As DataIO.PierFront In {New DataIO.PierFront(Pier), New DataIO.PierLateral(Pier)}
            Side.LeftData = New Shape.Curve
            Side.LeftData.Corner.Add(New Shape.CornerPt With {.Pt = {-1.0, 0.0, 0.0}})
            Side.LeftData.Corner.Add(New Shape.CornerPt With {.Pt = {-1.5, -10.0, 0.0}})
            Side.RightData = Side.LeftData.Mirror(Entity.Line.GetVLine(0), False)
            Side.WriteGeometry()
        Next
        Dim App As AcadApplication = CreateObject("AutoCAD.Application")
        App.Documents.Add()
        Using Host As New Form
            Dim PierModule = OpenModule(UP, Host)
            Dim Tabs = All(Of TabControl)(PierModule)(0)
            Tabs.Focus()
            Tabs.SelectedIndex = 1
            ' The closing MsgBox "三维立体模型已生成！" is answered as a user would.
            Using Answer As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler Answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(F) F.Modal).ToList().ForEach(Sub(F) F.Close())
                SysFormTests.Find(Of Button)(Host, "Read3d").PerformClick()
            End Using
        End Using
        Dim Picked = App.ActiveDocument.SelectionSets.Add("PierSolid")
        Picked.SelectOnScreen()
        Assert.NotEmpty(Picked.OfType(Of Common.Acad3DSolid)())
    End Sub

    ''' <summary>The footing rebar page (tab-4 node 承台钢筋) saves its bars through DataBase.</summary>
    <Fact>
    Public Sub FootingRebarPageSavesBars()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Using Host As New Form
            Dim Page As New PierForm.承台钢筋(Pier, SysFormTests.Pane(Host))
            SysFormTests.Find(Of TextBox)(Page, "TextBoxHL").Text = "12.5"
            SysFormTests.Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New DataIO.DataBase(Pier)
        Back.InputBar()
        Assert.Equal("12.5", CStr(Back.Bar(10, 5)))
    End Sub

    ''' <summary>In the footing's side view the side dots are spread up to the top Y bars, which here lie deepest: the top dot stands one dot spacing below them.</summary>
    <Fact>
    Public Sub FootingSideViewDotsStopAtTopYBars()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Dim Footing As New DataIO.DataBase(Pier)
        Footing.LengthX1 = 6 : Footing.WidthY1 = 6 : Footing.HeightZ1 = 2 : Footing.PileNum = 0
        Footing.WriteSize()
        Using Host As New Form
            Dim Page As New PierForm.承台钢筋(Pier, SysFormTests.Pane(Host))
            SysFormTests.Find(Of Button)(Page, "ButtonAuto").PerformClick()
            Dim Grid = SysFormTests.Find(Of DataGridView)(Page, "RebarGrid")
            ' Top X 28 over top Y 25, bottom bars 16, all single and 0.05 from the face.
            For Each Row In {0, 1, 2, 3}
                Grid.Rows(Row).Cells(1).Value = {28, 25, 16, 16}(Row)
                Grid.Rows(Row).Cells(2).Value = 0
                Grid.Rows(Row).Cells(5).Value = 0.05
            Next
            SysFormTests.Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Sys As New SystemData.Datas(Pier.UserID)
        Sys.GetData()
        Sys.ScaleK = 10
        Dim Bars As New BaseDrawing.Reinforce(Footing, Sys.SetBar)
        GetType(BaseDrawing.Reinforce).GetMethod("GetBaseBar", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Bars, Nothing)
        Dim REC As New Shape.Rectangle With {.Width = 60, .Height = 20}
        Dim List As New Entity.List
        Dim Side As New BaseDrawing.DrawingLateral(REC, Bars, Sys)
        GetType(BaseDrawing.DrawingLateral).GetMethod("GetDrawing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Side, {List})
        Dim DotX As Double = 30 - (Bars.BaseSideXBar.NetCover + Bars.BaseSideXBar.OutDiameter / 2000) * 10
        Dim DotY = List.Donuts.Where(Function(D) Math.Abs(D.Points(0).Pt(0) - DotX) < 0.0001).Select(Function(D) D.Points(0).Pt(1)).OrderByDescending(Function(Y) Y).ToList()
        Dim TopYBarLine As Double = 10 - Bars.BaseTopYBar.LineCenterToPlane * 10
        Assert.True(DotY.Count > 1)
        Assert.Equal(DotY(0) - DotY(1), TopYBarLine - DotY(0), 6)
    End Sub

    ''' <summary>The pile page (tab-5 node 桩基输入) saves the pile through DataPile.</summary>
    <Fact>
    Public Sub PilePageSavesDiameter()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Using Host As New Form
            Dim Page As New PierForm.桩基输入(Pier, SysFormTests.Pane(Host))
            SysFormTests.Find(Of TextBox)(Page, "T_Diameter").Text = "1.5"
            SysFormTests.Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New DataIO.DataPile(Pier)
        Back.Input()
        Assert.Equal(1.5, CDbl(Back.Diameter), 9)
    End Sub

    ''' <summary>The pile rebar form asks for the length when its box is left blank.</summary>
    <Fact>
    Public Sub PileRebarFormAsksForBlankLength()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Dim Asked As Boolean = False
        Using Host As New Form, Page As New PileDrawing.绘桩基钢筋图(Pier, SysFormTests.Pane(Host))
            Page.Show()
            SysFormTests.Find(Of TextBox)(Page, "TextBoxScaleK").Text = "100"
            SysFormTests.Find(Of TextBox)(Page, "TextBoxLength").Text = ""
            ' The message "请输入长度" is answered as a user would.
            Using Answer As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler Answer.Tick, Sub()
                                            For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(M) M.Modal).ToList()
                                                Asked = True
                                                F.Close()
                                            Next
                                        End Sub
                SysFormTests.Find(Of Button)(Page, "ButtonDrawing").PerformClick()
            End Using
        End Using
        Assert.True(Asked)
    End Sub

    ''' <summary>The column and pier templates space four columns one SpaceZ apart.</summary>
    <Fact>
    Public Sub TemplatesSpaceFourColumnsEvenly()
        Dim Column As New DataIO.ModelColumn("U", "F", False) With {.ColumnNum = 4, .SpaceZ = 2}
        Dim Pier As New DataIO.ModelPier("U", "F", False) With {.ColumnNum = 4, .SpaceZ = 2}
        Assert.Equal({-3.0, -1.0, 1.0, 3.0}, Column.GetPierSec().Zi)
        Assert.Equal({-3.0, -1.0, 1.0, 3.0}, Pier.GetPierSec().Zi)
    End Sub

    ''' <summary>The footing size page rebuilds its pile grid while a spacing is being typed (".8").</summary>
    <Fact>
    Public Sub PileGridFollowsTypedSpacing()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Using Host As New Form
            Dim Page As New PierForm.承台尺寸(Pier, SysFormTests.Pane(Host))
            ' The row of pile counts and spacings (another box on the page is also named txtL2).
            Dim Boxes As Control = SysFormTests.Find(Of TextBox)(Page, "txtWYl").Parent
            Boxes.Controls("txtL2").Text = "2"
            Boxes.Controls("txtWYl").Text = "2"
            Boxes.Controls("txtZyl").Text = "3"
            Boxes.Controls("txtWxl").Text = "."
            Boxes.Controls("txtWxl").Text = ".8"
            Assert.Equal(0.4, CDbl(SysFormTests.Find(Of DataGridView)(Page, "DataGridView2").Rows(1).Cells(2).Value), 9)
        End Using
    End Sub

    ''' <summary>A diameter typed with its unit ("1.8m") is refused on save, so the stored 1.5 stays.</summary>
    <Fact>
    Public Sub PilePageRefusesTextInNumberBox()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Using Host As New Form
            Dim Page As New PierForm.桩基输入(Pier, SysFormTests.Pane(Host))
            SysFormTests.Find(Of TextBox)(Page, "T_Diameter").Text = "1.5"
            SysFormTests.Find(Of Button)(Page, "ButtonSave").PerformClick()
            SysFormTests.Find(Of TextBox)(Page, "T_Diameter").Text = "1.8m"
            ' The message is answered as a user would.
            Using Answer As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler Answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(F) F.Modal).ToList().ForEach(Sub(F) F.Close())
                SysFormTests.Find(Of Button)(Page, "ButtonSave").PerformClick()
            End Using
        End Using
        Dim Back As New DataIO.DataPile(Pier)
        Back.Input()
        Assert.Equal(1.5, CDbl(Back.Diameter), 9)
    End Sub

    ''' <summary>A pile coordinate typed with its unit ("2.5m") on the footing size page is reported on save.</summary>
    <Fact>
    Public Sub FootingSizePageReportsTextInPileCell()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Dim Asked As Boolean = False
        Using Host As New Form
            Dim Page As New PierForm.承台尺寸(Pier, SysFormTests.Pane(Host))
            Dim Grid = SysFormTests.Find(Of DataGridView)(Page, "DataGridView2")
            Grid.Rows(0).SetValues(1, "2.5m", 0, 0, 0)
            ' The message is answered as a user would.
            Using Answer As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler Answer.Tick, Sub()
                                            For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(M) M.Modal).ToList()
                                                Asked = True
                                                F.Close()
                                            Next
                                        End Sub
                SysFormTests.Find(Of Button)(Page, "Button3").PerformClick()
            End Using
        End Using
        Assert.True(Asked)
    End Sub

    ''' <summary>Saving the footing size page keeps the footing bars saved on the rebar page.</summary>
    <Fact>
    Public Sub FootingSizePageKeepsBars()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = NewPier(UP)
        Using Host As New Form
            Dim Page As New PierForm.承台钢筋(Pier, SysFormTests.Pane(Host))
            SysFormTests.Find(Of TextBox)(Page, "TextBoxHL").Text = "12.5"
            SysFormTests.Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Using Host As New Form
            SysFormTests.Find(Of Button)(New PierForm.承台尺寸(Pier, SysFormTests.Pane(Host)), "Button3").PerformClick()
        End Using
        Dim Back As New DataIO.DataBase(Pier)
        Back.InputBar()
        Assert.Equal("12.5", CStr(Back.Bar(10, 5)))
    End Sub

End Class
