Imports DataIO
Imports Entity
Imports Maths
''' <summary>
''' Holds the plan-view lines of one cross grid on the beam's top face. The calls must run in order:
''' set the three chamfer properties, then GetTrimLine, then GetLeftLine and GetRightLine, which
''' read the trimmers that GetTrimLine builds. GetXLine is independent of the side lines and needs
''' only a centre line.
''' </summary>
Public Class VGridLinePlaneTop
    Public XLineNum As Integer

    ''' <summary>
    ''' Per-hole cut lines, one entry per item of Grid.Holes, filled by GetXLine. The 0 arrays are
    ''' the hole's outer edges and the 1 arrays are those edges moved inward by HoleTopDx or
    ''' HoleLowDx.
    ''' </summary>
    Public TopXLine0() As Entity.Line
    Public TopXLine1() As Entity.Line
    Public LowXLine0() As Entity.Line
    Public LowXLine1() As Entity.Line

    ''' <summary>
    ''' The same four hole edges as the Line arrays, kept as plain HoleCenterX-based coordinates
    ''' rather than plan geometry.
    ''' </summary>
    Public TopXLineZ0() As Double
    Public TopXLineZ1() As Double
    Public LowXLineZ0() As Double
    Public LowXLineZ1() As Double

    Public CenterPt() As Double

    ''' <summary>
    ''' The plane side this grid was built from. GetXLine reads its RouteData and BeamStartSideX.
    ''' </summary>
    Private m_Edge As PlaneSide
    ''' <summary>
    '''网格线X坐标位置
    ''' </summary>
    Public X0 As Double

    ''' <summary>
    ''' Cross line through X0, rotated by Grid.Angle. Every trimmer and side line is an offset of
    ''' it, so it must be set before any other geometry is built.
    ''' </summary>
    Public CenterLine As Pline

    ''' <summary>
    ''' Centre line offset to the chamfer-width position (the 1 lines) or the corner position (the 0
    ''' lines), then cut between the beam's top and low edges.
    ''' </summary>
    Public LeftTrimer0 As Pline
    Public RightTrimer0 As Pline
    Public LeftTrimer1 As Pline
    Public RightTrimer1 As Pline

    ''' <summary>
    ''' LeftLine0 and RightLine0 lie on the grid faces and end in chamfer corners. LeftLine1 and
    ''' RightLine1 are the matching trimmers cut to the second pair of edges.
    ''' </summary>
    Public LeftLine0 As Pline
    Public RightLine0 As Pline
    Public LeftLine1 As Pline
    Public RightLine1 As Pline

    ''' <summary>
    ''' Three-point chamfer outlines at each end of a side line. They stay Nothing when any chamfer
    ''' value is below 0.002.
    ''' </summary>
    Public LeftTopCornerLine As Pline
    Public LeftLowCornerLine As Pline
    Public RightTopCornerLine As Pline
    Public RightLowCornerLine As Pline

    Public XLine() As Line

    Public Datas As BeamData.Datas
    Public Grid As DataGrid

    Public Sub New(ByVal Edge As PlaneSide, ByVal MyGridOne As DataGrid)
        Me.m_Edge = Edge
        Me.Datas = Edge.Datas
        Me.Grid = MyGridOne
        ' Clamps the grid position so the grid's thickness stays inside the beam length. For
        ' example, with Thickness 20 and Grid.X0 = 5, X0 becomes 10. The Min step runs last, so it
        ' wins when SumL is less than Thickness.
        Me.X0 = Math.Max(Grid.Thickness / 2.0, Grid.X0)
        Me.X0 = Math.Min(Me.X0, Me.Datas.SizeData.SumL - Grid.Thickness / 2.0)
        Me.CenterLine = GetVLine(Edge, Grid)
    End Sub
    ''' <summary>
    '''设置或获取网格与梁相交，梁在此侧的倒角宽度
    ''' </summary>
    Public Property CharmferWidth As Double
    ''' <summary>
    '''设置或获取左右倒角顶点X方向的偏移量
    ''' </summary>
    Public Property CharmferDX As Double
    ''' <summary>
    '''设置或获取上下倒角顶点Y方向的偏移量
    ''' </summary>
    Public Property CharmferDY As Double
    ''' <summary>
    ''' Outer limit of the chamfer width on the left, clamped at the beam start. For example, X0
    ''' 1000, Thickness 20 and CharmferWidth 50 give 940.
    ''' </summary>
    Public ReadOnly Property LeftSideX1 As Double
        Get
            Return Math.Max(0.0, Me.X0 - Me.Grid.Thickness / 2.0 - Me.CharmferWidth)
        End Get
    End Property
    Public ReadOnly Property RightSideX1 As Double
        Get
            Return Math.Min(Me.Datas.SizeData.SumL, Me.X0 + Me.Grid.Thickness / 2.0 + Me.CharmferWidth)
        End Get
    End Property
    Public Overridable ReadOnly Property LeftCornerX0 As Double
        Get
            Return Math.Max(0.0, Me.X0 - Me.Grid.Thickness / 2.0 - Me.CharmferDX)
        End Get
    End Property
    Public Overridable ReadOnly Property RightCornerX0 As Double
        Get
            Return Math.Min(Me.Datas.SizeData.SumL, Me.X0 + Me.Grid.Thickness / 2.0 + Me.CharmferDX)
        End Get
    End Property

    Public Shared Function GetVLine(ByVal Edge As PlaneSide, ByVal Grid As DataGrid) As Pline
        Dim SizeData As BeamSize = Edge.Datas.SizeData
        Dim MyX As Double = Grid.X0
        Dim Thickness As Double = Grid.Thickness
        If MyX < Thickness / 2.0 Then
            MyX = Thickness / 2.0
        End If
        If MyX > SizeData.SumL - Thickness / 2.0 Then
            MyX = SizeData.SumL - Thickness / 2.0
        End If
        Dim MyPline As Pline
        ' Uses the True form of GetCrossLine when the clamped X lies within a quarter of the first
        ' span from the start, or a quarter of the last span from the end. For example, with
        ' SpansL(0) = 8000, MyX = 1500 falls below 2000 and takes True.
        If MyX < SizeData.SpansL(0) / 4.0 Or SizeData.SumL - MyX < SizeData.SpansL(UBound(SizeData.SpansL)) / 4.0 Then
            MyPline = Edge.GetCrossLine(MyX, True)
        Else
            MyPline = Edge.GetCrossLine(MyX, False)
        End If
        Dim CenterPt() As Double = Cross.GetIntersection(Edge.CenterLine, MyPline)
        ' 4*Atan(1) is pi, so this converts Grid.Angle from degrees to radians. The line is then
        ' rotated about its crossing with the edge's centre line.
        Dim Alpha As Double = Grid.Angle * (4 * Math.Atan(1)) / 180
        MyPline = MyPline.Rotate(CenterPt, Alpha)
        Return MyPline
    End Function

    ''' <summary>
    ''' Builds the four trimmers by offsetting CenterLine by the distance from X0 to each chamfer or
    ''' corner limit. The top and low edges are extended first, so an offset line near the beam ends
    ''' still finds both edges to trim against.
    ''' </summary>
    Public Sub GetTrimLine(ByVal TopEdge As Pline, ByVal LowEdge As Pline)
        Dim ExtendTop As Pline = TopEdge.Extend(100, 100)
        Dim ExtendLow As Pline = LowEdge.Extend(100, 100)

        Dim ReguestDistance As Double = Math.Abs(Me.LeftSideX1 - Me.X0)
        Dim Line0 As Pline = OffSet.OffsetAtLeft(Me.CenterLine, ReguestDistance)
        Me.LeftTrimer1 = GetTrim.Trim(Line0, ExtendTop, ExtendLow)
        Me.LeftTrimer1 = LeftTrimer1.Extend(100, 100)

        ReguestDistance = Math.Abs(Me.RightSideX1 - Me.X0)
        Line0 = OffSet.OffsetAtRight(Me.CenterLine, ReguestDistance)
        Me.RightTrimer1 = GetTrim.Trim(Line0, ExtendTop, ExtendLow)
        Me.RightTrimer1 = Me.RightTrimer1.Extend(10, 10)

        ReguestDistance = Math.Abs(Me.LeftCornerX0 - Me.X0)
        Line0 = OffSet.OffsetAtLeft(Me.CenterLine, ReguestDistance)
        Me.LeftTrimer0 = GetTrim.Trim(Line0, ExtendTop, ExtendLow)
        Me.LeftTrimer0 = Me.LeftTrimer0.Extend(10, 10)

        ReguestDistance = Math.Abs(Me.RightCornerX0 - Me.X0)
        Line0 = OffSet.OffsetAtRight(Me.CenterLine, ReguestDistance)
        Me.RightTrimer0 = GetTrim.Trim(Line0, ExtendTop, ExtendLow)
        Me.RightTrimer0 = Me.RightTrimer0.Extend(10, 10)
    End Sub

    ''' <summary>
    ''' Builds the left side line from the first edge pair. Only when a chamfer width is set does it
    ''' also build the left trimmer line and the corner outlines, using the second edge pair.
    ''' Nothing is done if either first edge is missing.
    ''' </summary>
    Public Sub GetLeftLine(ByVal TopLine0 As Pline, ByVal LowLine0 As Pline, ByVal TopLine1 As Pline, ByVal LowLine1 As Pline)
        If TopLine0 Is Nothing Or LowLine0 Is Nothing Then
            Exit Sub
        End If
        Me.LeftLine0 = Me.GetSideLine(TopLine0, LowLine0, -1)

        If Me.CharmferWidth > 0 And Me.LeftLine0 IsNot Nothing Then
            Me.LeftLine1 = GetTrim.Trim(Me.LeftTrimer1, TopLine1, LowLine1)
            Me.LeftTopCornerLine = Me.GetTopTrimLine(Me.LeftLine0, Me.LeftTrimer1, TopLine1)
            Me.LeftLowCornerLine = Me.GetLowTrimLine(Me.LeftLine0, Me.LeftTrimer1, LowLine1)
        End If
    End Sub
    ''' <summary>
    ''' Same as GetLeftLine, mirrored to the right side through the positive sign passed to
    ''' GetSideLine.
    ''' </summary>
    Public Sub GetRightLine(ByVal TopLine0 As Pline, ByVal LowLine0 As Pline, ByVal TopLine1 As Pline, ByVal LowLine1 As Pline)
        If TopLine0 Is Nothing Or LowLine0 Is Nothing Then
            Exit Sub
        End If
        Me.RightLine0 = Me.GetSideLine(TopLine0, LowLine0, 1)

        If Me.CharmferWidth > 0 And Me.RightLine0 IsNot Nothing Then
            Me.RightLine1 = GetTrim.Trim(Me.RightTrimer1, TopLine1, LowLine1)
            Me.RightTopCornerLine = Me.GetTopTrimLine(Me.RightLine0, Me.RightTrimer1, TopLine1)
            Me.RightLowCornerLine = Me.GetLowTrimLine(Me.RightLine0, Me.RightTrimer1, LowLine1)
        End If
    End Sub
    ''' <summary>
    ''' Joins the last two points of a side line through the point where the trimmer meets the top
    ''' line. This gives a chamfer outline at the top end of the side line.
    ''' </summary>
    Private Function GetTopTrimLine(ByVal OldLine As Pline, ByVal HorLine As Pline, ByVal TopLine As Pline) As Pline
        If (Me.CharmferWidth < 0.002 Or Me.CharmferDX < 0.002 Or Me.CharmferDY < 0.002) _
Or (OldLine.Pts Is Nothing OrElse OldLine.Pts.Count < 2) Then
            Return Nothing
        End If
        Dim MyLine As New Pline
        Dim MyPt As New Point
        MyPt.Pt = OldLine.Pts(OldLine.Pts.Count - 2).Pt
        MyLine.Pts.Add(MyPt)
        MyPt = New Point
        MyPt.Pt = Cross.GetIntersection(HorLine, TopLine)
        MyLine.Pts.Add(MyPt)
        MyPt = New Point
        MyPt.Pt = OldLine.Pts(OldLine.Pts.Count - 1).Pt
        MyLine.Pts.Add(MyPt)
        Return MyLine
    End Function
    ''' <summary>
    ''' Counterpart of GetTopTrimLine for the low end. It uses the first two points of the side
    ''' line, which GetSideLine places at its start.
    ''' </summary>
    Private Function GetLowTrimLine(ByVal OldLine As Pline, ByVal HorLine As Pline, ByVal LowLine As Pline) As Pline
        If (Me.CharmferWidth < 0.002 Or Me.CharmferDX < 0.002 Or Me.CharmferDY < 0.002) _
Or (OldLine.Pts Is Nothing OrElse OldLine.Pts.Count < 2) Then
            Return Nothing
        End If
        Dim MyLine As New Pline
        Dim MyPt As New Point
        MyPt.Pt = OldLine.Pts(0).Pt
        MyLine.Pts.Add(MyPt)
        MyPt = New Point
        MyPt.Pt = Cross.GetIntersection(HorLine, LowLine)
        MyLine.Pts.Add(MyPt)
        MyPt = New Point
        MyPt.Pt = OldLine.Pts(1).Pt
        MyLine.Pts.Add(MyPt)
        Return MyLine
    End Function
    ''' <summary>
    ''' LeftRight picks the side by sign. Line0 lies on the grid face at X0 ± Thickness/2, and Line1
    ''' lies further out by CharmferDX. For example, X0 1000, Thickness 20 and CharmferDX 30 give
    ''' offsets of ±10 and ±40.
    ''' </summary>
    Private Function GetSideLine(ByVal TopLine As Pline, ByVal LowLine As Pline, ByVal LeftRight As Short) As Pline
        If TopLine Is Nothing Or LowLine Is Nothing Then
            Return Nothing
        End If
        Dim MyX As Double
        If LeftRight > 0 Then
            MyX = Math.Min(Me.Datas.SizeData.SumL, Me.X0 + Me.Grid.Thickness / 2.0)
        Else
            MyX = Math.Max(0.0, Me.X0 - Me.Grid.Thickness / 2.0)
        End If
        Dim Line0 As Pline = OffSet.Offset(Me.CenterLine, MyX - Me.X0)


        If LeftRight > 0 Then
            MyX = Math.Min(Me.Datas.SizeData.SumL, Me.X0 + Me.Grid.Thickness / 2.0 + Me.CharmferDX)
        Else
            MyX = Math.Max(0.0, Me.X0 - Me.Grid.Thickness / 2.0 - Me.CharmferDX)
        End If

        ' No side line is made when the corner reaches the beam end. For example, on the left, X0
        ' - Thickness/2 - CharmferDX ≤ 0 clamps MyX to 0 and returns Nothing.
        If (LeftRight < 0 And MyX < 0.001) Or (LeftRight > 0 And Me.Datas.SizeData.SumL - MyX < 0.001) Then
            Return Nothing
        End If

        Dim Line1 As Pline = OffSet.Offset(Me.CenterLine, MyX - Me.X0)

        Dim ExtendVLine As Pline = TopLine.Extend(10, 10)
        Dim ExtendHorLine As Pline = LowLine.Extend(10, 10)
        ' The face line is cut CharmferDY short of each edge, leaving room for the chamfer corners
        ' that are added next.
        Dim BaseCrossLowerLine As Pline = OffSet.Offset(ExtendVLine, Me.CharmferDY)
        Dim BaseCrossHighLine As Pline = OffSet.Offset(ExtendHorLine, -Me.CharmferDY)

        Dim MyLine As Pline = GetTrim.Trim(Line0, BaseCrossLowerLine, BaseCrossHighLine)
        If MyLine Is Nothing Then
            MyLine = New Pline
        End If
        Dim InersectionPoint As New Point

        InersectionPoint.Pt = Cross.GetIntersection(Line1, ExtendVLine)

        Dim TopDistance As Double
        Dim LowDistance As Double
        If InersectionPoint.Pt IsNot Nothing Then
            TopDistance = Geometry.Distance(InersectionPoint.Pt, MyLine.Pt1)
            LowDistance = Geometry.Distance(InersectionPoint.Pt, MyLine.Pt2)

            ' Appends where Line1 meets the top line, so the last two points form the top chamfer.
            ' When there is no intersection, the end point is repeated so the point layout
            ' expected by GetTopTrimLine still holds.
            MyLine.Pts.Add(InersectionPoint)
        ElseIf MyLine IsNot Nothing AndAlso MyLine.Pts IsNot Nothing AndAlso MyLine.Pts.Count > 0 Then
            MyLine.Pts.Add(MyLine.Pts(MyLine.Pts.Count - 1))
        End If

        Dim InersectionPoint2 As New Point
        InersectionPoint2.Pt = Cross.GetIntersection(Line1, ExtendHorLine)
        If InersectionPoint2.Pt IsNot Nothing Then
            TopDistance = Geometry.Distance(InersectionPoint2.Pt, MyLine.Pt1)
            LowDistance = Geometry.Distance(InersectionPoint2.Pt, MyLine.Pt2)

            ' Prepends where Line1 meets the low line, so the first two points form the low
            ' chamfer. When there is no intersection, the first point is repeated instead.
            MyLine.Pts.Insert(0, InersectionPoint2)
        ElseIf MyLine IsNot Nothing AndAlso MyLine.Pts IsNot Nothing AndAlso MyLine.Pts.Count > 0 Then
            MyLine.Pts.Insert(0, MyLine.Pts(0))
        End If
        Return MyLine
    End Function

    ''' <summary>
    ''' For each hole, finds the hole centre on the route at this grid's beam position. It projects
    ''' that point onto both grid faces to get a crossing segment, then offsets the segment to the
    ''' hole edges.
    ''' </summary>
    Public Sub GetXLine(ByVal CenterLine As Pline)
        If Me.Grid.Holes Is Nothing OrElse Me.Grid.Holes.Length = 0 Then
            Exit Sub
        End If
        Dim TopEdgeLine As Pline
        Dim LowEdgeLine As Pline
        ' The grid faces lie half a thickness to each side of the given centre line.
        TopEdgeLine = OffSet.OffsetAtLeft(CenterLine, Me.Grid.Thickness / 2.0)
        LowEdgeLine = OffSet.OffsetAtRight(CenterLine, Me.Grid.Thickness / 2.0)
        ' Arrays are sized to the hole count. With no holes the method exits early, and any
        ' earlier arrays are left as they were.
        ReDim TopXLine0(UBound(Me.Grid.Holes))
        ReDim TopXLine1(UBound(Me.Grid.Holes))
        ReDim LowXLine0(UBound(Me.Grid.Holes))
        ReDim LowXLine1(UBound(Me.Grid.Holes))

        ReDim TopXLineZ0(UBound(Me.Grid.Holes))
        ReDim TopXLineZ1(UBound(Me.Grid.Holes))
        ReDim LowXLineZ0(UBound(Me.Grid.Holes))
        ReDim LowXLineZ1(UBound(Me.Grid.Holes))

        For I As Integer = 0 To UBound(Me.Grid.Holes)
            Dim GirderData As DataIO.Datas = Me.m_Edge.RouteData

            Dim CenterPt() As Double = GirderData.GetSidePoint(Me.X0 + Me.m_Edge.Datas.BeamStartSideX, Me.Grid.Holes(I).HoleCenterX, Nothing)
            Dim CenterXline As New Line
            CenterXline.Pt1 = TopEdgeLine.GetNearestPt(CenterPt)
            CenterXline.Pt2 = LowEdgeLine.GetNearestPt(CenterPt)
            TopXLine0(I) = OffSet.Offset(CenterXline, -Me.Grid.Holes(I).HoleWidth / 2.0)
            LowXLine0(I) = OffSet.Offset(CenterXline, Me.Grid.Holes(I).HoleWidth / 2.0)
            TopXLine1(I) = OffSet.Offset(CenterXline, -Me.Grid.Holes(I).HoleWidth / 2.0 + Me.Grid.Holes(I).HoleTopDx)
            LowXLine1(I) = OffSet.Offset(CenterXline, Me.Grid.Holes(I).HoleWidth / 2.0 - Me.Grid.Holes(I).HoleLowDx)

            ' For example, HoleCenterX 500, HoleWidth 200, HoleTopDx 20 and HoleLowDx 30 give 400,
            ' 600, 420 and 570.
            TopXLineZ0(I) = Me.Grid.Holes(I).HoleCenterX - Me.Grid.Holes(I).HoleWidth / 2.0
            LowXLineZ0(I) = Me.Grid.Holes(I).HoleCenterX + Me.Grid.Holes(I).HoleWidth / 2.0
            TopXLineZ1(I) = Me.Grid.Holes(I).HoleCenterX - Me.Grid.Holes(I).HoleWidth / 2.0 + Me.Grid.Holes(I).HoleTopDx
            LowXLineZ1(I) = Me.Grid.Holes(I).HoleCenterX + Me.Grid.Holes(I).HoleWidth / 2.0 - Me.Grid.Holes(I).HoleLowDx
        Next

    End Sub
    ''' <summary>
    ''' Clips a hole line to the span between two side lines by intersecting it with each of them.
    ''' </summary>
    Private Function GetXBladeLine(ByVal LeftLine As Pline, ByVal RightLine As Pline, ByVal MyXLine As Line) As Line
        Dim MyLine As New Line
        MyLine.Pt1 = Cross.GetIntersection(LeftLine, MyXLine)
        MyLine.Pt2 = Cross.GetIntersection(RightLine, MyXLine)
        Return MyLine
    End Function
End Class
