''' <summary>上部 girder cross-section bars (001_BeamSectionBar) and the spreads under them (014_Bar).</summary>
Public Class BeamSectionBarTests

    ''' <summary>A guide over a single bar keeps the given mid point.</summary>
    <Fact>
    Public Sub MidPointOfOneBarIsTheGivenPoint()
        Dim Pts As New List(Of Entity.Point) From {New Entity.Point With {.Pt = {1.0, 2.0, 0.0}}}
        Assert.Equal({5.0, 6.0, 0.0}, BeamSectionBar.Method.GetMidPoint(Pts, {5.0, 6.0, 0.0}))
    End Sub

    ''' <summary>Bars spread from 6 back to 0 at spacing 2 stay on the span.</summary>
    <Fact>
    Public Sub SpanRunningBackwardKeepsItsBarsOnIt()
        Dim Spread As New Bar.GetSpread(6, 0, Entity.Alignment.Left) With {.SpreadSpace = 2}
        Assert.Equal({6.0, 4.0, 2.0, 0.0}, Spread.GetSpreadXi(True, True, 0, 0))
    End Sub

    ''' <summary>Left or right spacing with a minimum space over a span of whole spaces ends its bars at the span's end.</summary>
    <Fact>
    Public Sub MinimumSpaceOnWholeSpacesStaysOnSpan()
        Dim Left As New Bar.GetSpread(0, 900, Entity.Alignment.Left) With {.SpreadSpace = 300}
        Dim Right As New Bar.GetSpread(0, 900, Entity.Alignment.Right) With {.SpreadSpace = 300}
        Assert.Equal({0.0, 300.0, 600.0, 900.0}, Left.GetSpreadXi(True, True, 0, 100))
        Assert.Equal({0.0, 300.0, 600.0, 900.0}, Right.GetSpreadXi(True, True, 0, 100))
    End Sub

    ''' <summary>A bar label with a diameter and no top text still gets its diameter symbol.</summary>
    <Fact>
    Public Sub LabelWithoutTopTextKeepsDiameter()
        Dim Label As New Block.IndexAtLine(Nothing, {0.0, 0.0, 0.0}, {10.0, 0.0, 0.0}) With {.BarDiameter = 12}
        Dim List As New Entity.List
        Label.AddList(List)
        Assert.Equal(12, List.FAIs.Single().Diameter)
    End Sub

    ''' <summary>A circle-style label on a slanted leader turns its diameter symbol with the leader.</summary>
    <Fact>
    Public Sub CircleLabelSymbolFollowsSlantedLeader()
        Dim Label As New Block.IndexInCircle(Nothing, {0.0, 0.0, 0.0}, {10.0, 10.0, 0.0}) With {.BarDiameter = 12, .Radius = 1.5, .TopTextString = "1"}
        Dim List As New Entity.List
        Label.AddList(List)
        Assert.Equal(Math.PI / 4, List.FAIs.Single().Angle, 6)
    End Sub

    ''' <summary>Hole boxes of two webs far from the axis each get their web's holes.</summary>
    <Fact>
    Public Sub HolesOfOuterWebFarFromAxisAreKept()
        Dim Base As New Entity.Pline
        Base.Pts.Add(New Entity.Point With {.Pt = {0.0, 0.0, 0.0}})
        Base.Pts.Add(New Entity.Point With {.Pt = {4000.0, 0.0, 0.0}})
        Dim Holes As New List(Of Entity.Point) From {New Entity.Point With {.Pt = {1500.0, -1.0, 0.0}, .ID = "1"}, New Entity.Point With {.Pt = {2800.0, -1.0, 0.0}, .ID = "2"}}
        Dim Boxes As New Block.RectangleID({1200.0, 3000.0}, Holes, Base) With {.RectangleSize = 0.2, .MaxHoleDiameter = 0.5}
        Assert.Equal(2, Boxes.GetRectangle(0).Count)
    End Sub

    ''' <summary>Splitting two differently named stirrups keeps each piece's own name.</summary>
    <Fact>
    Public Sub SplitStirrupsKeepTheirOwnNames()
        Dim N1 As New Bar.DataHoop With {.Index = "N1", .StartXi = 0, .EndXi = 10, .MinSpace = 0.1, .MaxSpace = 0.1}
        Dim N2 As New Bar.DataHoop With {.Index = "N2", .StartXi = 10, .EndXi = 20, .MinSpace = 0.1, .MaxSpace = 0.1}
        Dim Pieces = Bar.DataHoop.GetDivideXBar({N1, N2}, {0.0, 10.0, 20.0}, {1, 2})
        Assert.Equal({"N1a", "N2b"}, Pieces.Select(Function(P) P.Index).ToArray())
    End Sub

    ''' <summary>With no hoop bars the hoop spread lays out nothing instead of throwing.</summary>
    <Fact>
    Public Sub HoopSpreadWithoutHoopBarsIsEmpty()
        Dim Spread = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Bar.HoopSpread)), Bar.HoopSpread)
        Dim Mid = GetType(Bar.HoopSpread).GetMethod("GetMidSpace", BindingFlags.Instance Or BindingFlags.NonPublic)
        Assert.Empty(CType(Mid.Invoke(Spread, {Nothing, 1.0}), List(Of Bar.SpreadData)()))
    End Sub

End Class
