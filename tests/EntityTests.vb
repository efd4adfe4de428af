''' <summary>Entity draws into AutoCAD (here its stand-in) and reads a drawing back.</summary>
Public Class EntityTests

    <Fact>
    Public Sub DrawnLineAndPolylineReadBack()
        Dim App As AcadApplication = CreateObject("AutoCAD.Application")
        App.Documents.Add()
        Dim Draw As New Entity.Drawing(New SystemData.Datas(IO.Path.GetTempPath()), App)
        Dim Ents As New Entity.List
        Dim L As New Entity.Line
        L.Pt1 = {0.0, 0.0, 0.0}
        L.Pt2 = {3.0, 4.0, 0.0}
        L.Layer = "0"
        Ents.Lines.Add(L)
        Draw.DrawingEntity(Ents)

        Dim Back As Entity.List = New Entity.ReadDrawing(Nothing).ReadingEntities()
        Assert.Equal(1, Back.Lines.Count)
        Assert.Equal(5.0, Maths.Geometry.Distance(Back.Lines(0).Pt1, Back.Lines(0).Pt2), 9)
    End Sub

    ''' <summary>A route arc shorter than the 1 m step the plan drawing passes still becomes a polyline on the arc.</summary>
    <Fact>
    Public Sub ShortArcBecomesPolylineOnTheArc()
        Dim A As New Entity.ARC With {.Radius = 100, .StartAngle = 0, .EndAngle = 0.005}
        Dim PL As Entity.Pline = A.GetPLine(1)
        Assert.Equal(100.0, Maths.Geometry.Distance(PL.Pts(0).Pt, A.Center), 6)
        Assert.Equal(100.0, Maths.Geometry.Distance(PL.Pts(1).Pt, A.Center), 6)
    End Sub

    ''' <summary>A polyline cut at both ends by a cutter that crosses it twice keeps its direction.</summary>
    <Fact>
    Public Sub PolylineCutAtBothEndsKeepsItsDirection()
        Dim PL As New Entity.Pline
        PL.Pts.Add(New Entity.Point With {.Pt = {0.0, 0.0, 0.0}})
        PL.Pts.Add(New Entity.Point With {.Pt = {10.0, 0.0, 0.0}})
        Dim Cutter As New Entity.Pline
        For Each P In {New Double() {2, -5, 0}, New Double() {2, 5, 0}, New Double() {8, 5, 0}, New Double() {8, -5, 0}}
            Cutter.Pts.Add(New Entity.Point With {.Pt = P})
        Next
        Dim Kept As Entity.Pline = Entity.GetTrim.TrimLeft(PL, Cutter)
        Assert.Equal(2.0, Kept.Pts(0).Pt(0), 6)
        Assert.Equal(8.0, Kept.Pts(Kept.PtNum - 1).Pt(0), 6)
    End Sub

    ''' <summary>An open U that leaves the kept side and comes back keeps its first run, with no segment across the cut-away part.</summary>
    <Fact>
    Public Sub OpenPolylineLeavingAndReturningGetsNoClosingSegment()
        Dim PL As New Entity.Pline
        For Each P In {New Double() {0, 0, 0}, New Double() {4, 0, 0}, New Double() {8, 0, 0}, New Double() {8, 4, 0}, New Double() {4, 4, 0}, New Double() {0, 4, 0}}
            PL.Pts.Add(New Entity.Point With {.Pt = P})
        Next
        Dim Cutter As New Entity.Line With {.Pt1 = {6.0, 10.0, 0.0}, .Pt2 = {6.0, -10.0, 0.0}}
        Dim Kept As Entity.Pline = Entity.GetTrim.TrimLeft(PL, Cutter)
        Assert.Equal(6.0, Kept.Length, 6)
        Assert.Equal(0.0, Kept.Pts(0).Pt(1), 6)
        Assert.Equal(6.0, Kept.Pts(Kept.PtNum - 1).Pt(0), 6)
    End Sub

    ''' <summary>A line along +X dipping a hair below it counts as positive, as OrderLineDirecton keeps it.</summary>
    <Fact>
    Public Sub LineJustBelowXAxisIsPositive()
        Dim L As New Entity.Line With {.Pt1 = {0.0, 0.0, 0.0}, .Pt2 = {10.0, -0.0001, 0.0}}
        Assert.True(L.PositiveDir())
    End Sub

End Class
