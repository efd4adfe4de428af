Imports Entity

''' <summary>
''' Adds the side-width and web-spacing dimensions for the start and end sections of a top-plane
''' view. The constructor fills Range, Plane, Edge, Beam and MySys, and every dimensioning method
''' reads them. GetDim must be called first, because it sets List, the collection that receives
''' every dimension.
''' </summary>
Public Class DimTopSide
    Public Range As BeamData.DrawingRangeP
    Public Plane As PlaneTop
    Public Edge As BeamData.PlaneSide
    Public Beam As BeamData.Datas
    Public MySys As SystemData.Datas
    ''' <summary>
    ''' If Plane is Nothing, Edge, Beam and MySys stay Nothing, and every method that dimensions
    ''' through them needs a non-null Plane.
    ''' </summary>
    Public Sub New(Range As BeamData.DrawingRangeP, Plane As PlaneTop)
        Me.Range = Range
        Me.Plane = Plane
        If Plane IsNot Nothing Then
            Me.Edge = Plane.Edge
            Me.Beam = Edge.Datas
            Me.MySys = Edge.Datas.MySys
        End If
    End Sub
    ''' <summary>
    ''' Assigned only by GetDim. GetOneSideDim0 and GetTwoSideDim add to List.Adims, and
    ''' GetSideMidDim adds through AddDimAlignGroup.
    ''' </summary>
    Public List As Entity.List
    ''' <summary>
    ''' Returns False only for the Left range part. Together with DimRight this gives three cases: a
    ''' Left part dimensions only the right half, a Right part dimensions both halves, and any other
    ''' part dimensions only the left half.
    ''' </summary>
    Public Overridable ReadOnly Property DimLeft As Boolean
        Get
            If Range.DwgPRange = BeamData.DrawingPlanePart.绘左侧一半 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Because DimLeft is False only when DimRight is True, at least one of the two is always True
    ''' in this base class.
    ''' </summary>
    Public Overridable ReadOnly Property DimRight As Boolean
        Get
            If Range.DwgPRange = BeamData.DrawingPlanePart.绘右侧一半 Or Range.DwgPRange = BeamData.DrawingPlanePart.绘左侧一半 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Outer left edge of the side outline, used by GetOutSideX to find where a section meets the
    ''' outer contour.
    ''' </summary>
    Public Overridable ReadOnly Property LeftEdge0 As Pline
        Get
            Return Edge.LeftSide.SideEdge0
        End Get
    End Property
    ''' <summary>
    ''' RightSide is cast to SideLeftLine to reach SideEdge0, so at runtime it must be that type or
    ''' the cast throws.
    ''' </summary>
    Public Overridable ReadOnly Property RightEdge0 As Pline
        Get
            Return CType(Edge.RightSide, BeamData.SideLeftLine).SideEdge0
        End Get
    End Property
    Default Public Overridable ReadOnly Property LeftHalfWideth(OutSec As DataIO.DataOutSec, BeamH As Double) As Double
        Get
            Return OutSec.LeftL
        End Get
    End Property
    Public Overridable ReadOnly Property RightHalfWideth(OutSec As DataIO.DataOutSec, BeamH As Double) As Double
        Get
            Return OutSec.RightL
        End Get
    End Property
    ''' <summary>
    ''' Shifts an already scaled base line so the text clears the extended drawing area. A negative
    ''' TextDistance (the start side, from GetDim) shifts it left when LeftExtendLengthA exceeds
    ''' 0.1, and a positive one shifts it right when RightExtendLengthA exceeds 0.1. For example,
    ''' with ExtendLengthX 20, ExtendLengthDx 5 and ScaleK 2, the shift is 50.
    ''' </summary>
    Public Overridable Function BaseLineOffset(BaseLine As Line, TextDistance As Double)
        ' The Select Case 0 / Case Else block always runs its single branch and only scopes the
        ' local variables.
        Select Case 0
            Case Else
                Dim BaseLine1 As Line = BaseLine
                ' Range is cast to DrawingRangeV here, so this method requires the runtime range
                ' to be that type.
                If TextDistance < 0 And CType(Range, BeamData.DrawingRangeV).LeftExtendLengthA > 0.1 Then
                    Dim L As Double = (MySys.SetBar.ExtendLengthX + MySys.SetBar.ExtendLengthDx) * MySys.ScaleK
                    BaseLine1 = OffSet.OffsetAtLeft(BaseLine1, L)
                ElseIf TextDistance > 0 And CType(Range, BeamData.DrawingRangeV).RightExtendLengthA > 0.1 Then
                    Dim L As Double = (MySys.SetBar.ExtendLengthX + MySys.SetBar.ExtendLengthDx) * MySys.ScaleK
                    BaseLine1 = OffSet.OffsetAtRight(BaseLine1, L)
                End If
                Return BaseLine1
        End Select
    End Function
    ''' <summary>
    ''' Returns the horizontal lines to dimension at station Xk. Below 0.0001 it uses the start Z
    ''' side, and within 0.0001 of SumL it uses the end Z side; each of these may split into several
    ''' lines. Any other station gives one cross line, or none when it trims away. Each line is
    ''' extended, trimmed to the range, then cut between the left and right side edges.
    ''' </summary>
    Public Overridable Function GetSideDimBaseLine(Xk As Double) As List(Of Entity.Line)
        Select Case 0
            Case Else
                Dim CrossLine As List(Of Entity.Line) = New List(Of Entity.Line)
                ' Extending both side edges by 10 lets the trim still find intersections where the
                ' section line meets an edge near its end.
                Dim LeftEdge As Entity.Pline = Edge.LeftSide.SideEdge.To2D.Extend(10, 10)
                Dim RightEdge As Entity.Pline = CType(Edge.RightSide, BeamData.SideLeftLine).SideEdge.To2D.Extend(10, 10)
                If Xk < 0.0001 Then
                    Dim HSide As Pline = Edge.StartEndSide.StartZSide.Extend(10, 10)
                    HSide = Range.GetHTrim(HSide)
                    ' Trimming between LeftEdge and RightEdge keeps only the part of the side line
                    ' inside the beam outline.
                    HSide = Entity.GetTrim.Trim(HSide, LeftEdge, RightEdge)
                    CrossLine = HSide.GetLines
                ElseIf Xk + 0.0001 >= Beam.SizeData.SumL Then
                    Dim HSide As Pline = Edge.StartEndSide.EndZSide.Extend(10, 10)
                    HSide = Range.GetHTrim(HSide)
                    HSide = Entity.GetTrim.Trim(HSide, LeftEdge, RightEdge)
                    CrossLine = HSide.GetLines
                Else
                    Dim CenterLine As Entity.Line = New Entity.Line
                    CenterLine = Edge.GetCrossLine(Xk, False).GetStartToEndLine
                    CenterLine = CenterLine.Extend(10, 10)
                    CenterLine = Range.GetHTrim(CenterLine)
                    CenterLine = Entity.GetTrim.Trim(CenterLine, LeftEdge, RightEdge)
                    If CenterLine IsNot Nothing Then CrossLine.Add(CenterLine)
                End If
                Return CrossLine
        End Select
    End Function
    ''' <summary>
    ''' Dim Side Width And Middle Interval Dim
    ''' </summary>
    Sub GetDim(StartSideD As Double, EndSideD As Double, ByVal List As Entity.List)
        Me.List = List
        Dim TextDistance1 As Double = -StartSideD
        Dim TextDistance2 As Double = -(StartSideD - 1.5 * MySys.DimSpace)
        GetSideDim(CType(Range, BeamData.DrawingRangeV).StartX, TextDistance1, TextDistance2, True)
        TextDistance1 = EndSideD
        TextDistance2 = EndSideD - 1.5 * MySys.DimSpace
        GetSideDim(CType(Range, BeamData.DrawingRangeV).EndX, TextDistance1, TextDistance2, False)
    End Sub
    ''' <summary>
    ''' Get Outside Side Dim And Middle Interval Dim
    ''' </summary>
    Sub GetSideDim(XK As Double, TextDistance1 As Double, TextDistance2 As Double, StartSide As Boolean)
        Select Case 0
            Case Else
                Dim SideDimLine As List(Of Entity.Line) = GetSideDimBaseLine(XK)
                If SideDimLine.Count > 1 Then
                    GetTwoSideDim(XK, SideDimLine, TextDistance1, TextDistance2, StartSide)
                Else
                    If SideDimLine IsNot Nothing AndAlso SideDimLine.Count > 0 AndAlso SideDimLine(0) IsNot Nothing Then
                        GetOneSideDim0(XK, TextDistance1, StartSide)
                        GetOneSideDim1(XK, TextDistance2, StartSide)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Builds one chained dimension across the outer contour: right overhang, right half-width,
    ''' left half-width, left overhang. Each part is included only if its side is enabled and its
    ''' overhang exceeds 0.001. The line runs from the right outer point (Pt1) to the left one
    ''' (Pt2). Both ends are projected onto the cross line at the outermost station Xi.
    ''' </summary>
    Public Overridable Sub GetOneSideDim0(X0 As Double, TextDistance As Double, DimStartSide As Boolean)
        Select Case 0
            Case Else
                Dim LeftPt As Double()
                Dim RightPt As Double()
                Dim Xi As Double = GetOutSideX(X0, Edge, LeftEdge0, RightEdge0, DimStartSide, LeftPt, RightPt)         '获取外侧轮廓线位置
                Dim CrossLine As Pline = Edge.GetCrossLine(Xi, False)
                Dim LLine As New Line
                LLine.Pt1 = CrossLine.GetNearestPt(RightPt)
                LLine.Pt2 = CrossLine.GetNearestPt(LeftPt)
                ' RightD and LeftD are the scaled gaps between the outer contour points and the
                ' cross line. They later lengthen the extension lines of the end dimensions so
                ' these reach the contour.
                Dim RightD = (Maths.Geometry.Distance(RightPt, LLine.Pt1)) * MySys.ScaleK
                Dim LeftD = (Maths.Geometry.Distance(LeftPt, LLine.Pt2)) * MySys.ScaleK
                ' Four slots cover the largest case: two overhangs and two half-widths.
                Dim Di(3) As Double
                Dim Ki(3) As String
                Dim OutData As DataIO.DataOutSec = BeamData.OutSec.GetMidOutSecData(Xi, Edge)
                Dim MidPt As Double() = Edge.RouteData.GetCenterPoint(Edge.PlaneCenter.CenterOffset, Xi + Edge.Datas.BeamStartSideX)
                Dim Dis1 As Double = Maths.Geometry.Distance(LLine.Pt1, MidPt)
                Dim Dis2 As Double = Maths.Geometry.Distance(LLine.Pt2, MidPt)
                Dim Unit As String = ""
                ' When both halves match within 0.001, the half-width labels are built from twice
                ' Dis2 plus the unit text; otherwise the labels are empty.
                If Math.Abs(Dis2 - Dis1) < 1 / 1000 Then
                    Unit = 2 * MySys.DimTextReplace(Dis2) & MySys.StrDimTextUnitS
                End If
                Dim m As Integer
                ' Right entries are written before left ones to follow the line direction from Pt1
                ' (right) to Pt2 (left).
                If DimRight Then
                    If OutData.RightD0 > 1 / 1000 Then
                        Di(m) = OutData.RightD0
                        m = m + 1
                    End If
                    Di(m) = Dis1
                    Ki(m) = Unit
                    m = m + 1

                End If
                If DimLeft Then
                    Di(m) = Dis2
                    Ki(m) = Unit
                    m = m + 1
                    If OutData.LeftD0 > 1 / 1000 Then
                        Di(m) = OutData.LeftD0
                        m = m + 1
                    End If

                End If
                ' Shrinks the arrays to the entries actually used. With the base properties m is
                ' always at least 1.
                If m > 0 Then
                    ReDim Preserve Di(m - 1)
                    ReDim Preserve Ki(m - 1)
                End If
                ' Lengthens the line at each end by the overhangs so its length matches the sum of
                ' Di.
                LLine = LLine.Extend(OutData.RightD0, OutData.LeftD0)
                LLine = Range.GetHTrim(LLine)
                ' Order matters: trim in plane coordinates, exchange axes, scale by ScaleK about
                ' BasePt, then offset. The offset length is already multiplied by ScaleK, so it is
                ' applied to the scaled line.
                LLine = Me.Range.Exchange.CoodinatesExchange(LLine)
                LLine = Entity.Line.ChangeCoordinates(LLine, MySys.ScaleK, MySys.BasePt)
                LLine = BaseLineOffset(LLine, TextDistance)
                Dim DimAligned As Entity.DimAlignedGroup = New Entity.DimAlignedGroup(MySys, Di, Ki)
                DimAligned.SpaceScaled = True
                DimAligned.BaseLine = LLine
                DimAligned.SpaceScaled = False
                DimAligned.TextDistance = TextDistance
                DimAligned.GetDim()

                ' Only the first dimension's left extension and the last dimension's right
                ' extension are lengthened. They span the contour gap plus the text offset, and
                ' the casts require these entries to be DimHV.
                CType(DimAligned.AllDim(0), Entity.DimHV).LeftLineLength = RightD + Math.Abs(TextDistance)
                CType(DimAligned.AllDim((UBound(DimAligned.AllDim))), Entity.DimHV).RightLineLength = LeftD + Math.Abs(TextDistance)
                Dim i As Integer
                For i = 0 To UBound(DimAligned.AllDim)
                    List.Adims.Add(DimAligned.AllDim(i))
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same outer section as GetOneSideDim0, but the line stays in plane coordinates
    ''' because GetSideMidDim converts it. The web points are taken at X0, not at the outer station
    ''' Xi.
    ''' </summary>
    Public Overridable Sub GetOneSideDim1(X0 As Double, TextDistance As Double, DimStartSide As Boolean)
        Select Case 0
            Case Else
                Dim LeftPt As Double()
                Dim RightPt As Double()
                Dim Xi As Double = GetOutSideX(X0, Edge, LeftEdge0, RightEdge0, DimStartSide, LeftPt, RightPt)         '获取外侧轮廓线位置
                Dim CrossLine As Pline = Edge.GetCrossLine(Xi, False)
                Dim LLine As New Line
                LLine.Pt1 = CrossLine.GetNearestPt(RightPt)
                LLine.Pt2 = CrossLine.GetNearestPt(LeftPt)
                LLine = Range.GetHTrim(LLine)
                Dim Pts As List(Of Entity.Point) = Me.GetCorssPts(X0)
                Me.GetSideMidDim(Pts, LLine, TextDistance)
        End Select
    End Sub
    ''' <summary>
    ''' Only the first two lines are used. Each gets a single aligned width dimension at
    ''' TextDistance1, with its axes exchanged and its coordinates scaled. Both then receive
    ''' web-spacing dimensions at TextDistance2, passed unconverted because GetSideMidDim does the
    ''' conversion.
    ''' </summary>
    Private Sub GetTwoSideDim(ByVal XK As Double, ByVal BaseLine As List(Of Entity.Line), ByVal TextDistance1 As Double, ByVal TextDistance2 As Double, ByVal StartSide As Boolean)
        Select Case 0
            Case Else
                Dim Ln As Line = Range.Exchange.CoodinatesExchange(BaseLine(0))
                Dim Rn As Line = Range.Exchange.CoodinatesExchange(BaseLine(1))
                Dim TextDistance As Double = TextDistance1
                Dim DimAligned As DimAligned = New DimAligned(MySys)
                DimAligned.BaseLine = Entity.Line.ChangeCoordinates(Ln, MySys.ScaleK, MySys.BasePt)
                DimAligned.TextDistance = TextDistance
                DimAligned.BaseLineChanged = False
                List.Adims.Add(DimAligned)
                DimAligned = New DimAligned(MySys)
                DimAligned.BaseLine = Entity.Line.ChangeCoordinates(Rn, MySys.ScaleK, MySys.BasePt)
                DimAligned.TextDistance = TextDistance
                DimAligned.BaseLineChanged = False
                List.Adims.Add(DimAligned)

                Dim Pts As List(Of Entity.Point) = Me.GetCorssPts(XK)
                Dim Y0 As Double = TextDistance2
                Call Me.GetSideMidDim(Pts, BaseLine(1), Y0)
                Call Me.GetSideMidDim(Pts, BaseLine(0), Y0)
        End Select
    End Sub
    ''' <summary>
    ''' Collects positions along the base line: 0, the line length, and for each point, its distance
    ''' from Pt2. A point counts only when its projection lies on the segment, that is, when the
    ''' distances to both ends add up to the length within 0.001. For example, with length 10 and
    ''' webs projecting 3 and 7 from Pt1, the positions after de-duplication and sorting are 0, 3,
    ''' 7, 10.
    ''' </summary>
    Public Overridable Sub GetSideMidDim(Pts As List(Of Entity.Point), BaseLine As Entity.Line, TextDistance As Double)
        Select Case 0
            Case Else
                Dim Base As Line = BaseLine
                ' The fixed array holds 1001 positions: the two ends plus at most 999 points.
                Dim Xi(1000) As Double
                Dim BaseL As Double = Base.Length
                Dim m As Integer
                Xi(m) = 0
                m = m + 1
                Dim Dis1, Dis2 As Double
                Dim i As Integer
                Dim Pt0, Pt1 As Double()
                For i = 0 To Pts.Count - 1
                    Pt0 = Pts(i).Pt
                    Pt1 = BaseLine.GetNearestPt(Pt0)
                    Dis1 = Maths.Geometry.Distance(Pt1, BaseLine.Pt1)
                    Dis2 = Maths.Geometry.Distance(Pt1, BaseLine.Pt2)
                    If Math.Abs(Dis1 + Dis2 - BaseL) < (1 / 1000) Then
                        Xi(m) = Dis2
                        m = m + 1
                    End If
                Next
                Xi(m) = BaseL
                m = m + 1
                ReDim Preserve Xi(m - 1)
                Xi = Maths.Array.RejectSame(Xi, 0.001)
                Maths.Array.MintoMax(Xi)
                Dim XiD As Double() = Entity.GetSpread.GetSpaceFromXi(Xi)
                ' When no spacing results, nothing is added.
                If XiD Is Nothing Then Exit Sub
                XiD = Maths.Array.Inverse(XiD)
                ' One label slot per spacing, left unset.
                Dim Ki(UBound(XiD)) As String

                Base = Me.Range.Exchange.CoodinatesExchange(Base)
                Base = Entity.Line.ChangeCoordinates(Base, Me.MySys.ScaleK, Me.MySys.BasePt)
                Base = BaseLineOffset(Base, TextDistance)
                Me.List.AddDimAlignGroup(Me.MySys, Base, TextDistance, XiD, Ki, True, False)
        End Select
    End Sub
    ''' <summary>
    ''' Returns where the section line at Xk crosses the webs, in order: the left top web side, each
    ''' mid web whose StartX..EndX span contains Xk (within 0.0001), then the right top web side.
    ''' Web lines are extended by 100 so the crossing is found even past their ends, and crossings
    ''' that return Nothing are skipped.
    ''' </summary>
    Public Overridable Function GetCorssPts(Xk As Double) As List(Of Entity.Point)
        Select Case 0
            Case Else
                Dim CenterLine As Pline = CType(Edge, BeamData.PlaneSide).GetCrossLineAlignGrid(Xk, 0)
                Dim Pts As New List(Of Point)
                Dim VLine As Entity.Pline = CType(Edge.LeftSide, BeamData.SideLeftLine).TopWebSide.Extend(100, 100)
                Dim Pt1 As New Point
                Pt1.Pt = Cross.GetIntersection(CenterLine, VLine)
                If Pt1.Pt IsNot Nothing Then Pts.Add(Pt1)
                If Plane.MidWebLine IsNot Nothing AndAlso Plane.MidWebLine.Length > 0 Then
                    Dim i As Integer
                    For i = 0 To UBound(Plane.MidWebLine)
                        If Xk >= Plane.MidWebLine(i).StartX - 1 / 10000 And Xk <= Plane.MidWebLine(i).EndX + 1 / 10000 Then
                            VLine = Plane.MidWebLine(i).WebCenterLine.Extend(100, 100)
                        Else
                            Continue For
                        End If
                        Pt1 = New Point
                        Pt1.Pt = Cross.GetIntersection(CenterLine, VLine)
                        If Pt1.Pt IsNot Nothing Then Pts.Add(Pt1)
                    Next
                End If
                VLine = CType(CType(Edge, BeamData.PlaneSide).RightSide, BeamData.SideLeftLine).TopWebSide.Extend(100, 100)
                Pt1 = New Point
                Pt1.Pt = Cross.GetIntersection(CenterLine, VLine)
                If Pt1.Pt IsNot Nothing Then Pts.Add(Pt1)
                Return Pts
        End Select
    End Function

    ''' <summary>
    ''' Finds where the grid-aligned section at Xk meets the outer left and right edges, then
    ''' converts both points to stations along the center curve relative to BeamStartSideX. The
    ''' start side takes the smaller station and the end side the larger, so the outermost section
    ''' is used. For example, X1 0.2 and X2 -0.3 give -0.3 at the start. The ByRef LeftPt and
    ''' RightPt return the intersection points for the caller's line.
    ''' </summary>
    Public Shared Function GetOutSideX(Xk As Double, Edge As BeamData.PlaneSide, LeftEdge0 As Entity.Pline, RightEdge0 As Entity.Pline, DimStartSide As Boolean, ByRef LeftPt As Double(), ByRef RightPt As Double()) As Double
        Select Case 0
            Case Else
                Dim VLine As Entity.Pline = Edge.GetCrossLineAlignGrid(Xk, 0)         '取得该截面的轮廓线
                LeftPt = Entity.Cross.GetIntersection(VLine, LeftEdge0.Extend(100, 100))
                RightPt = Entity.Cross.GetIntersection(VLine, RightEdge0.Extend(100, 100))
                Dim X1 As Double = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(LeftPt, True) - Edge.Datas.BeamStartSideX
                Dim X2 As Double = Edge.PlaneCenter.CenterCurve.GetMileageFormPoint(RightPt, True) - Edge.Datas.BeamStartSideX
                Dim Xi As Double
                If DimStartSide Then
                    Xi = Math.Min(X1, X2)
                Else
                    Xi = Math.Max(X1, X2)
                End If
                Return Xi
        End Select
    End Function
End Class
