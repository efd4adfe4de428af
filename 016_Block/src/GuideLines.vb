Imports Entity
Imports Maths
''' <summary>
''' Collects the points where bar lines cross a leader, draws one short tick at each point, and
''' rebuilds the leader as a polyline through those points. Every GetGuides overload ends in
''' BuildGuides, or sets NotFound when nothing crosses. AddList later converts the stored
''' geometry and hands it to the drawing list.
''' </summary>
Public Class GuideLines
    Inherits Block.Guide

    ''' <summary>
    ''' The leader as the caller passed it, or as converted by ToPline. Its first vertex is the
    ''' base point for sorting and for the tick directions.
    ''' </summary>
    Private GuideLine As Entity.Pline
    ''' <summary>
    ''' One short tick line per crossing point, in sorted order. It is recreated on each
    ''' successful BuildGuides call and is transformed in place by AddList.
    ''' </summary>
    Private GuideLineList As List(Of Entity.Line)
    ''' <summary>
    ''' The rebuilt leader: the start vertex followed by the sorted crossing points.
    ''' GetAddGuideLinePoint may replace it with a polyline that includes bends of the original
    ''' leader.
    ''' </summary>
    Private NewGuideLine As Entity.Pline

    Sub New(ByVal BarSet As SystemData.SetBar, ByVal IndexLine As Entity.Line)
        MyBase.New(BarSet, IndexLine)
    End Sub
    ''' <summary>
    ''' When this is set, BuildGuides takes the other branch and builds no ticks or leader.
    ''' CreateGuideLine would then measure from its Mid argument instead of the leader start.
    ''' </summary>
    Public Property Spliter As Entity.Line
    ''' <summary>
    ''' 获取引出线的所有引线，同时更新引出线位置
    ''' </summary>
    ''' <param name="Lines">所有引线</param>
    ''' <param name="CrossLine">引出线</param>
    ''' <param name="ScaleK">放大系数</param>
    Public Sub GetGuides(ByVal Lines() As Entity.Line, ByVal CrossLine As Entity.Line, ByVal ScaleK As Double)
        ' Both null checks return silently without setting NotFound, so AddList later finds no
        ' tick or leader from this call.
        If CrossLine Is Nothing Or Lines Is Nothing Then Exit Sub

        '得到引出线
        GuideLine = CrossLine.ToPline()
        '引线与引出线的交点
        Dim P1 As Entity.Point() = Nothing
        Dim IntersectPt() As Double = New Double(2) {}
        '记录有效交点的个数
        Dim Num As Integer
        ' Each bar line yields at most one point, so the number of lines is an upper bound on
        ' the number of hits. The unused tail is trimmed after the loop.
        ReDim P1(UBound(Lines))
        Num = 0
        For i = 0 To UBound(Lines)
            If Lines(i) Is Nothing Then
                Continue For
            End If
            ' The test uses the result of CrossLine.Extend(1, 1), not the bare leader. Null
            ' entries in Lines were skipped above.
            IntersectPt = Entity.Cross.GetIntersection(CrossLine.Extend(1, 1), Lines(i))
            If IntersectPt IsNot Nothing Then
                P1(Num) = New Entity.Point
                ' The coordinate array is cloned, so later swaps in SortPt never touch the
                ' array returned by GetIntersection.
                P1(Num).Pt = IntersectPt.Clone()
                Num = Num + 1
            End If
        Next
        ' With no crossings, nothing is built and earlier GuideLineList and NewGuideLine
        ' values stay as they were.
        If Num = 0 Then
            Me.NotFound = True
            Exit Sub
        End If
        ' Shrinks the array to the filled entries, because SortPt and CreateGuideLine take
        ' UBound(n) as the last real point.
        ReDim Preserve P1(Num - 1)
        ' Passing Nothing as the vertex list makes GetAddGuideLinePoint return at once, so the
        ' leader is only the start point plus the crossings.
        BuildGuides(P1, Nothing, ScaleK)
    End Sub


    ''' <summary>
    ''' 获取引出线的所有引线，同时更新引出线的位置
    ''' </summary>
    Public Sub GetGuides(ByVal Plines() As Entity.Pline, ByVal CrossLine As Entity.Line, ByVal ScaleK As Double)
        '将线转换成多段线
        Dim L As Entity.Pline
        ' Converts the line and delegates to the overload that takes a Pline array and a Pline
        ' leader.
        L = CrossLine.ToPline()
        '提取
        GetGuides(Plines, L, ScaleK)
    End Sub

    Public Sub GetGuides(ByVal Plines As List(Of Entity.Pline), ByVal CrossLine As Entity.Line, ByVal ScaleK As Double)
        ' An empty list gives a zero-length array. The delegate then finds no crossings and
        ' sets NotFound.
        Dim PL(0 To Plines.Count - 1) As Entity.Pline
        For i = 0 To Plines.Count - 1
            PL(i) = Plines.Item(i)
        Next
        GetGuides(PL, CrossLine.ToPline(), ScaleK)
    End Sub
    ''' <summary>
    ''' 获取引出线的所有引线，并更新引出线的位置
    ''' </summary>
    Public Sub GetGuides(ByVal Lines() As Entity.Line, ByVal CrossLine As Entity.Pline, ByVal ScaleK As Double)
        If Lines Is Nothing Then Exit Sub
        If CrossLine Is Nothing Then Exit Sub

        ' Keeps a reference to the caller's polyline rather than a converted copy.
        Me.GuideLine = CrossLine
        '引线与引出线的交点
        Dim P1 As Entity.Point() = Nothing
        Dim IntersectPt() As Double = New Double(2) {}
        '记录有效交点的个数
        Dim Num As Integer
        ReDim P1(UBound(Lines))
        Num = 0
        For i = 0 To UBound(Lines)
            If Lines(i) Is Nothing Then
                Continue For
            End If
            IntersectPt = Entity.Cross.GetIntersection(Lines(i), CrossLine.Extend(1, 1))
            If IntersectPt IsNot Nothing Then
                P1(Num) = New Entity.Point
                P1(Num).Pt = IntersectPt.Clone()
                Num = Num + 1
            End If
        Next
        If Num = 0 Then
            Me.NotFound = True
            Exit Sub
        End If
        ReDim Preserve P1(Num - 1)
        BuildGuides(P1, Nothing, ScaleK)

    End Sub


    ''' <summary>
    ''' 获取引出线的所有引线，并更新引出线的位置
    ''' </summary>
    Public Sub GetGuides(ByVal Plines As List(Of Entity.Pline), ByVal CrossLine As Entity.Pline, ByVal ScaleK As Double)
        Dim PL(0 To Plines.Count - 1) As Entity.Pline
        For i = 0 To Plines.Count - 1
            PL(i) = Plines.Item(i)
        Next
        Me.GetGuides(PL, CrossLine, ScaleK)
    End Sub
    ''' <summary>
    ''' 获取引出线的所有引线，并且更新引出线的位置
    ''' </summary>
    Public Sub GetGuides(ByVal Lines() As Entity.Pline, ByVal CrossLine As Entity.Pline, ByVal ScaleK As Double)
        If CrossLine Is Nothing Or Lines Is Nothing Then Exit Sub

        If CrossLine Is Nothing Then Exit Sub

        Me.GuideLine = CrossLine

        '引线与引出线的交点
        Dim P1 As Entity.Point() = Nothing
        Dim IntersectPt() As Double = New Double(2) {}
        '记录有效交点的个数
        Dim Num As Integer
        ReDim P1(UBound(Lines))
        Num = 0
        '在一条多段线上添加多个交点，导致交点分布不均匀
        Dim NewCrossLine As Entity.Point() = New Entity.Point(CrossLine.PtNum - 1) {}
        '复制引出线的各个顶点
        For i = 0 To CrossLine.PtNum - 1
            NewCrossLine(i) = New Entity.Point
            NewCrossLine(i).Pt = CrossLine.Pts.Item(i).Pt.Clone()
        Next

        For i = 0 To UBound(Lines)
            If Lines(i) Is Nothing Then
                Continue For
            End If
            IntersectPt = Entity.Cross.GetIntersection(Lines(i), CrossLine.Extend(1, 1))
            If IntersectPt IsNot Nothing Then
                P1(Num) = New Entity.Point
                P1(Num).Pt = IntersectPt.Clone()
                Num = Num + 1
            End If
        Next
        If Num = 0 Then
            Me.NotFound = True
            Exit Sub
        End If
        ReDim Preserve P1(Num - 1)
        BuildGuides(P1, NewCrossLine, ScaleK)
    End Sub

    ''' <summary>
    ''' n holds the crossings, o holds the original leader vertices or Nothing, and p is the
    ''' scale factor that divides every drawn length. The order matters. SortPt must run before
    ''' CreateGuideLine and UPGuideLine, because both read neighbours and vertex order.
    ''' UPGuideLine must create NewGuideLine before GetAddGuideLinePoint reads it.
    ''' </summary>
    Friend Sub BuildGuides(ByVal n() As Entity.Point, ByVal o() As Entity.Point, ByVal p As Double)
        If Spliter Is Nothing Then
            BasePt = GuideLine.Pt1.Clone()
            ' An index line given to the constructor is kept. Only a missing one is created
            ' from the leader.
            If IndexLine Is Nothing Then
                CreateIndexLine(p)
            End If
            SortPt(n)
            CreateGuideLine(n, p)
            '更新引出线坐标，在原有的所有交点的基础上添加引出线与引线的交点
            UPGuideLine(n)
            '在计算引出线与每个线段的交点时最好能计算引出线与被分割线段的角度关系，以此来进行判断并简化计算量
            GetAddGuideLinePoint(o)
        Else
            Dim MidPt() As Double = GetMidPt()

        End If
    End Sub


    Private Function GetMidPt() As Double()
        ' Returns Nothing unless both the splitter and the leader exist. Otherwise it returns
        ' their intersection.
        If Spliter Is Nothing Or GuideLine Is Nothing Then Return Nothing
        '得到引出线与辅线的中点
        Dim MidPt() As Double = Entity.Cross.GetIntersection(Spliter, GuideLine)
        Return MidPt
    End Function
    ''' <summary>
    ''' 按照距离远近进行排序,将距离原点最近的放到第一个
    ''' </summary>
    Private Sub SortPt(ByRef n() As Entity.Point)
        ' A single point needs no sorting. An empty array has UBound -1, so its loops never
        ' run.
        If UBound(n) = 0 Then Exit Sub
        Dim D1 As Double, D2 As Double
        Dim Temp() As Double = New Double(2) {}
        Dim Temp2() As Double = New Double(2) {}
        Dim P1() As Double = New Double(2) {}
        Dim P2() As Double = New Double(2) {}
        Dim Base() As Double = GuideLine.Pt1.Clone()
        For i = 0 To UBound(n) - 1
            P1 = n(i).Pt.Clone()
            D1 = Maths.Geometry.Distance(P1, Base)
            For j = i + 1 To UBound(n)
                P2 = n(j).Pt.Clone()
                D2 = Maths.Geometry.Distance(P2, Base)
                If D2 < D1 Then
                    Temp = n(i).Pt.Clone()
                    Temp2 = n(j).Pt.Clone()
                    n(j).Pt = Temp.Clone()
                    n(i).Pt = Temp2.Clone()
                    ' D1 follows the new occupant of slot i, so the remaining j values are
                    ' compared against the current minimum.
                    D1 = Maths.Geometry.Distance(Temp2, Base)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' 创建序号标注线
    ''' </summary>
    Private Sub CreateGuideLine(ByVal n() As Entity.Point, ByVal p As Double, Optional ByVal Mid() As Double = Nothing)
        Dim Num As Integer = UBound(n) + 1
        Dim S() As Double
        GuideLineList = New List(Of Entity.Line)()
        Dim Exlt As Double, ExMid As Double
        Dim TempL As Entity.Line
        Dim TempPt() As Double
        If Spliter Is Nothing Then
            BasePt = GuideLine.Pt1.Clone()
        Else
            BasePt = Mid.Clone()
        End If
        For i = 0 To UBound(n)
            TempPt = n(i).Pt.Clone()
            TempL = New Entity.Line()
            TempL.Pt1 = TempPt.Clone()
            If UBound(n) > 0 Then
                Exlt = Maths.Geometry.Distance(TempPt, BasePt)
                ' Because n is sorted, the first point is never farther from the base than the
                ' next one. So it always takes the else branch: S is found at a negative
                ' offset from the point, measured along its direction towards the next point.
                If i = 0 Then
                    ExMid = Maths.Geometry.Distance(n(i + 1).Pt, BasePt)
                    If Exlt > ExMid Then
                        S = n(i + 1).Pt.Clone()
                    Else
                        S = Maths.Geometry.PointAtLine(-1.2 / p, TempPt, n(i + 1).Pt)
                    End If
                Else
                    ' For later points, S is the previous point. The only exception is a point
                    ' exactly as far from the base as the previous one, which falls to the
                    ' negative-offset branch.
                    ExMid = Maths.Geometry.Distance(n(i - 1).Pt, BasePt)
                    If Exlt > ExMid Then
                        S = n(i - 1).Pt.Clone()
                    Else
                        S = Maths.Geometry.PointAtLine(-1.2 / p, TempPt, n(i - 1).Pt)
                    End If
                End If
            Else
                ' With a single crossing, the tick is aimed at the leader start.
                S = BasePt.Clone()
            End If
            TempL.Pt2 = Maths.Geometry.PointAtLine(1.2 / p, TempL.Pt1, S)
            GuideLineList.Add(TempL)
        Next
    End Sub
    ''' <summary>
    ''' 创建引出线
    ''' </summary>
    Private Sub UPGuideLine(ByVal n() As Entity.Point)
        '和创建序号标注线没有太大区别
        NewGuideLine = New Entity.Pline()
        Dim P As Entity.Point = New Entity.Point()
        P.Pt = Me.GuideLine.Pt1.Clone()
        NewGuideLine.Pts.Add(P)
        For i = 0 To UBound(n)
            P = New Entity.Point()
            P.Pt = n(i).Pt.Clone()
            NewGuideLine.Pts.Add(P)
        Next
        NewGuideLine = NewGuideLine.ClearPt()
    End Sub
    ''' <summary>
    ''' 获取添加引出线的交点，引出线就得以分割成多个线段，从而保证了多段线性质不变
    ''' </summary>
    Public Sub GetAddGuideLinePoint(ByVal MidPt() As Entity.Point)
        If MidPt Is Nothing Then Exit Sub
        Dim K As Double, M As Double, S As Double
        Dim Seg As Integer
        Dim P1() As Double = New Double(2) {}
        Dim P2() As Double = New Double(2) {}
        Dim P As Entity.Point
        Dim MidP() As Double = Nothing
        Dim PLn As Entity.Pline = New Entity.Pline()
        P = New Entity.Point()
        P.Pt = NewGuideLine.Pts.Item(0).Pt.Clone()
        PLn.Pts.Add(P)
        Seg = Seg + 1
        '判断前提假设:1.引出线是有效的(引出线的起点在所有的线段的内部),2.交点分布均匀
        For i = 1 To Me.NewGuideLine.PtNum - 2
            P1 = NewGuideLine.Pts.Item(i).Pt.Clone()
            P2 = NewGuideLine.Pts.Item(i + 1).Pt.Clone
            ' The 1e-20 terms keep the slope finite for vertical segments. A horizontal
            ' segment (K = 0) gives a perpendicular slope M of about -1e20.
            K = (P2(1) - P1(1)) / (P2(0) - P1(0) + 1.0E-20)
            M = -1 / (K + 1.0E-20)
            For j = 0 To UBound(MidPt)
                ' MidP is the foot of the perpendicular from the vertex onto the segment's
                ' line. It is the intersection of the segment's line through P1 with the
                ' perpendicular through the vertex.
                MidP = Entity.Cross.GetIntersection(P1, K, MidPt(j).Pt, M)
                S = Maths.Geometry.Distance(P1, P2)
                ' A vertex is accepted when three conditions all hold: the segment is longer
                ' than 0.05, the vertex lies closer to the line than the segment length, and
                ' the distances P1 to foot and foot to P2 add up to S within 0.002. Example:
                ' for P1 = (0,0) and P2 = (10,0), the vertex (4,0.5) has its foot at (4,0),
                ' and 4 + 6 = 10, so it is accepted. The vertex (12,0) gives 12 + 2, which is
                ' 4 too long, so it is rejected.
                If S > 0.05 And Maths.Geometry.Distance(MidP, MidPt(j).Pt) < S And _
                   Math.Abs(S - Maths.Geometry.Distance(P1, MidP) - Maths.Geometry.Distance(P2, MidP)) < 0.002 Then
                    '将引出线与所有线段的交点更新到引出线上，以使引出线能够转换为多段线
                    P = New Entity.Point()
                    ' The vertex is added at its own position, not at the foot MidP.
                    P.Pt = MidPt(j).Pt.Clone()
                    PLn.Pts.Add(P)
                End If
            Next
        Next
        P = New Entity.Point()
        P.Pt = NewGuideLine.Pts.Item(Me.NewGuideLine.PtNum - 1).Pt.Clone()
        PLn.Pts.Add(P)
        NewGuideLine = Nothing
        NewGuideLine = PLn

    End Sub
    ''' <summary>
    ''' First applies the plan exchange, then the scale and base-point change from MySys. Both
    ''' results overwrite the stored fields, so each further call transforms the already
    ''' transformed geometry again.
    ''' </summary>
    Public Overrides Sub AddList(ByVal List As Entity.List, ByVal Exchange As BeamData.PlaneExchange, ByVal MySys As SystemData.Datas)
        Dim i As Integer
        If Exchange IsNot Nothing Then
            If Me.NewGuideLine IsNot Nothing Then
                Me.NewGuideLine = Exchange.CoodinatesExchange(Me.NewGuideLine)
            End If
            If Me.GuideLineList IsNot Nothing Then
                For i = 0 To Me.GuideLineList.Count - 1
                    Me.GuideLineList(i) = Exchange.CoodinatesExchange(Me.GuideLineList(i))
                Next
            End If

        End If
        If MySys IsNot Nothing Then
            If Me.NewGuideLine IsNot Nothing Then
                Me.NewGuideLine = Entity.Pline.ChangeCoordinates(Me.NewGuideLine, MySys.ScaleK, MySys.BasePt)
            End If
            If Me.GuideLineList IsNot Nothing Then
                For i = 0 To Me.GuideLineList.Count - 1
                    Me.GuideLineList(i) = Entity.Line.ChangeCoordinates(Me.GuideLineList(i), MySys.ScaleK, MySys.BasePt)
                Next
            End If
        End If
        ' Layers are assigned and arrows drawn only after both coordinate changes. So the
        ' fixed 0.2 and 0.4 sizes in AddGuideLine are in output units, not divided by the
        ' scale.
        If Me.GuideLineList IsNot Nothing Then
            For i = 0 To Me.GuideLineList.Count - 1
                Me.GuideLineList(i).Layer = Me.BarSettings.TextLayer
                AddGuideLine(Me.GuideLineList(i), List)
            Next
        End If
        '将箭头由底层升级至主层
        If Me.NewGuideLine IsNot Nothing Then
            Me.NewGuideLine.Layer = Me.BarSettings.MainReinLyr
            List.PLines.Add(Me.NewGuideLine)
        End If
        ' The base class adds its own parts of the label after the ticks and the leader.
        MyBase.AddList(List, Exchange, MySys)
    End Sub

    ''' <summary>
    ''' Needs a leader with at least two vertices, because Pts(1) gives the direction. In the
    ''' inline style, the index line runs from the leader start to an offset of -CircleRadius/p
    ''' from it, measured along the direction to the second vertex. In the other style, it runs
    ''' from the leader start to a point ComputeCircleRadius()/p along that direction.
    ''' </summary>
    Private Sub CreateIndexLine(ByVal p As Double)
        IndexLine = New Entity.Line()

        Dim P2 As Double
        If Me.BarSettings.IndexStyle = SystemData.BarIndexStyle.N字头 Then
            P2 = 5 / p
        Else
            P2 = ComputeCircleRadius() / p
        End If

        If Me.BarSettings.IndexStyle = SystemData.BarIndexStyle.N字头 Then
            IndexLine.Pt1 = GuideLine.Pts(0).Pt.Clone()
            IndexLine.Pt2 = Maths.Geometry.PointAtLine(-1 * Me.CircleRadius / p, GuideLine.Pts(0).Pt, GuideLine.Pts(1).Pt)
        Else
            IndexLine.Pt1 = GuideLine.Pts(1).Pt.Clone()
            IndexLine.Pt2 = GuideLine.Pts(0).Pt.Clone()
            IndexLine.Pt1 = Maths.Geometry.PointAtLine(P2, IndexLine.Pt2, IndexLine.Pt1)
        End If
        BasePt = GuideLine.Pts(0).Pt.Clone()
        ' The index line built here stands in for the text line, so the base class is told not
        ' to add one.
        Me.AddTextLine = False
    End Sub

    ''' <summary>
    ''' Draws only a marker for the tick. L itself is never added to List, and styles other than
    ''' these three add nothing.
    ''' </summary>
    Private Sub AddGuideLine(ByVal L As Entity.Line, ByVal List As Entity.List)
        If Me.BarSettings.GuideArrow = SystemData.ArrowStyle.空心箭头 Then
            Dim PL As Entity.Pline = New Entity.Pline()
            Dim P As Entity.Point = New Entity.Point()
            P.Pt = L.Pt1.Clone()
            PL.Pts.Add(P)
            P = New Entity.Point()
            P.Pt = Maths.Geometry.LeftPoint(L.Pt1, L.Pt2, 0.2)
            PL.Pts.Add(P)
            P = New Entity.Point()
            P.Pt = Maths.Geometry.RightPoint(L.Pt1, L.Pt2, 0.2)
            PL.Pts.Add(P)
            ' Adding the same first Point object again closes the triangle formed by the tip
            ' and the two side points at 0.2.
            PL.Pts.Add(PL.Pts.Item(0))
            List.PLines.Add(PL)
        ElseIf Me.BarSettings.GuideArrow = SystemData.ArrowStyle.实心箭头 Then
            ' A solid arrow with its vertex at the crossing and its end at the tick end, 0.4
            ' wide at the end.
            Dim arr As Entity.Arrow = New Entity.Arrow()
            arr.VertexPt = L.Pt1.Clone()
            arr.ArrowEndPt = L.Pt2.Clone()
            arr.ArrowEndWidth = 0.4
            arr.AddLine = False
            List.Arrows.Add(arr)
        ElseIf Me.BarSettings.GuideArrow = SystemData.ArrowStyle.斜线 Then
            Dim PL As Entity.Pline = New Entity.Pline()
            Dim P As Entity.Point = New Entity.Point()
            P.Pt = L.Pt1.Clone()
            PL.Pts.Add(P)
            P = New Entity.Point()
            ' A negative ArrowDir puts the single barb on the left. Zero or positive puts it
            ' on the right.
            If Me.ArrowDir < 0 Then
                P.Pt = Maths.Geometry.LeftPoint(L.Pt1, L.Pt2, 0.4)
            Else
                P.Pt = Maths.Geometry.RightPoint(L.Pt1, L.Pt2, 0.4)
            End If
            PL.Pts.Add(P)
            List.PLines.Add(PL)
        End If
    End Sub
End Class
