''' <summary>CadDxf: the DXF writer that every drawing job ends in.</summary>
Public Class DxfTests

    ''' <summary>A line, a polyline, a circle and a text give one entity record each, in that order.</summary>
    <Fact>
    Public Sub WriteFileWritesOneRecordPerEntity()
        Dim Ents As New Entity.List
        Ents.Lines.Add(New Entity.Line With {.Pt1 = {0.0, 0.0, 0.0}, .Pt2 = {3.0, 4.0, 0.0}})
        Dim PL As New Entity.Pline
        PL.Pts.Add(New Entity.Point With {.Pt = {0.0, 0.0, 0.0}})
        PL.Pts.Add(New Entity.Point With {.Pt = {5.0, 0.0, 0.0}})
        Ents.PLines.Add(PL)
        Ents.Circles.Add(New Entity.Circle With {.Center = {1.0, 1.0, 0.0}, .Radius = 2})
        Ents.Texts.Add(New Entity.Text With {.InsertPt = {0.0, 6.0, 0.0}, .TextString = "A1"})
        Dim Sys As New SystemData.Datas(SysFormTests.NewUserPath())
        Sys.GetData()
        Dim Dxf As New CadDxf.AddDxf(Sys, Nothing, Nothing)
        Dxf.AddList(Ents)
        Dim File As String = IO.Path.GetTempFileName()
        Dxf.WriteFile(File)
        ' The entity section follows its opening lines (their last is placeholder S52); the text
        ' record's kind is a hidden string too, so its placeholder stands there.
        Dim Lines As String() = IO.File.ReadAllLines(File)
        Dim Kinds As String() = {"LINE", "LWPOLYLINE", "CIRCLE", "S7450"}
        Assert.Equal(Kinds, Lines.Skip(System.Array.IndexOf(Lines, "S52")).Where(Function(L) Kinds.Contains(L)))
    End Sub
    ''' <summary>On a machine whose regional settings use a decimal comma, the file still writes its numbers with a point.</summary>
    <Fact>
    Public Sub WriteFileWritesDecimalPointUnderCommaCulture()
        Dim Before = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Lines As String()
        Try
            Dim Ents As New Entity.List
            Ents.Lines.Add(New Entity.Line With {.Pt1 = {0.5, 0.0, 0.0}, .Pt2 = {3.5, 4.0, 0.0}})
            Dim Sys As New SystemData.Datas(SysFormTests.NewUserPath())
            Sys.GetData()
            Dim Dxf As New CadDxf.AddDxf(Sys, Nothing, Nothing)
            Dxf.AddList(Ents)
            Dim File As String = IO.Path.GetTempFileName()
            Dxf.WriteFile(File)
            Lines = IO.File.ReadAllLines(File)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Before
        End Try
        Assert.Contains("3.5", Lines)
        Assert.DoesNotContain(Lines, Function(L) Text.RegularExpressions.Regex.IsMatch(L.Trim(), "^-?[0-9]+,[0-9]+$"))
    End Sub

    ''' <summary>下部, tab 4 导出混凝土数量图 draws the footing, writes its DXF and opens it in AutoCAD (the stand-in).</summary>
    <Fact>
    Public Sub FootingDrawingWritesDxfAndOpensIt()
        Dim UP As String = Nothing
        Dim Pier As DataIO.PierMain = PierTests.NewPier(UP)
        Dim Footing As New DataIO.DataBase(Pier)
        Footing.LengthX1 = 6 : Footing.WidthY1 = 6 : Footing.HeightZ1 = 2 : Footing.PileNum = 4
        Footing.PileCenter = New Double(3, 3) {{-1.5, -1.5, 1.5, 1.5}, {-1.5, 1.5, -1.5, 1.5}, {0, 0, 0, 0}, {0, 0, 0, 0}}
        Footing.WriteSize()
        Dim Pile As New DataIO.DataPile(Pier)
        Pile.Diameter = 1.2
        Pile.Write()
        Using Host As New Form
            Dim Bars As New PierForm.承台钢筋(Pier, SysFormTests.Pane(Host))
            SysFormTests.Find(Of Button)(Bars, "ButtonAuto").PerformClick()
            SysFormTests.Find(Of Button)(Bars, "ButtonSave").PerformClick()
            Dim PierModule = PierTests.OpenModule(UP, Host)
            Dim Tabs = PierTests.All(Of TabControl)(PierModule)(0)
            Tabs.Focus()
            Tabs.SelectedIndex = 2
            SysFormTests.Find(Of Button)(Host, "Read3drebar").PerformClick()
            Dim Page = Application.OpenForms.OfType(Of BaseDrawing.绘承台钢筋图)().Single()
            SysFormTests.Find(Of TextBox)(Page, "TextBoxScaleK").Text = "1"
            SysFormTests.Find(Of Button)(Page, "ButtonDrawing").PerformClick()
        End Using
        ' The file is named as DataIO.Method.GetDxfFileName names it; the stand-in records each drawing it opens.
        Dim Dxf As String = UP & "\DXF\1.dxf"
        Dim Lines As String() = IO.File.ReadAllLines(Dxf)
        Dim Entities = Lines.Skip(System.Array.IndexOf(Lines, "S52"))
        Assert.Contains("LINE", Entities)
        Assert.Contains("LWPOLYLINE", Entities)
        Assert.Contains("CIRCLE", Entities)
        Dim Record As String = If(Environment.GetEnvironmentVariable("BRM_ACAD_DUMP"), IO.Path.Combine(Environment.CurrentDirectory, "acad-drawing.txt"))
        Assert.Equal("document" & vbTab & Dxf, IO.File.ReadLines(Record).Last(Function(L) L.StartsWith("document")))
    End Sub

End Class
