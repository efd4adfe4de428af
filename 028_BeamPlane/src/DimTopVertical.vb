Imports Entity, BeamData, Maths.Array

''' <summary>
''' Builds the plan-view dimension lines along the top edges of one beam side over one drawing
''' range, with deck edges by default. It places an outer line of span points and an inner line
''' of grid and detail points, on the left edge, the right edge or both.
''' </summary>
Public Class DimTopVertical
    ''' <summary>
    ''' Taken from Range.Exchange; it maps beam-plan coordinates into drawing coordinates before
    ''' any dimension is built.
    ''' </summary>
    Public Exchange As PlaneExchange
    Public Edge As PlaneSide
    ''' <summary>
    ''' Beam and SystemSettings both come from Edge.Datas in the constructor, so they always
    ''' describe the same beam as Edge.
    ''' </summary>
    Public Beam As Datas
    Public Range As DrawingRangeP
    Public SystemSettings As SystemData.Datas

    Sub New(ByVal Edge As PlaneSide, ByVal Range As DrawingRangeP)
        Me.Edge = Edge
        Me.Range = Range
        Me.SystemSettings = Edge.Datas.MySys
        Me.Exchange = Range.Exchange
        Me.Beam = Edge.Datas
    End Sub

    ''' <summary>
    ''' The left side is dimensioned for every range part except DrawingPlanePart.绘右侧一半.
    ''' </summary>
    Public Overridable ReadOnly Property DimLeft() As Boolean
        Get
            If Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
                DimLeft = False
                Exit Property
            End If
            DimLeft = True
        End Get
    End Property
    Public Overridable ReadOnly Property DimRight() As Boolean
        Get
            ' VB's And binds tighter than Or, so the first test is (Start and curved) or End.
            ' The second test adds Start on a straight beam whose start or end slope is not
            ' vertical. All other cases stay False.
            DimRight = False
            If Me.Range.DwgPRange = DrawingPlanePart.全绘 And Me.Edge.CurveBeam Or
                    Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
                DimRight = True
            End If
            If Me.Range.DwgPRange = DrawingPlanePart.全绘 And Me.Edge.CurveBeam = False And
                    (Me.Edge.StartSideSlope <> DataIO.BeamStartEndID.正交 Or Me.Edge.EndSideSlope <> DataIO.BeamStartEndID.正交) Then
                DimRight = True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only DimExtendPart reads this. True places extension dimensions on the right base line
    ''' with a positive text distance, False on the left one with a negative distance.
    ''' </summary>
    Public Property VerticalTrim As Boolean
    ''' <summary>
    ''' Samples the mid section at both range ends and returns the larger LeftL + LeftD0. For
    ''' example, 2.1 at StartX and 2.4 at EndX give 2.4.
    ''' </summary>
    Public Overridable Function GetLeftHalfWideth() As Double
        Dim LSOutSec0 As DataIO.DataOutSec
        Dim LSOutSec1 As DataIO.DataOutSec
        LSOutSec0 = OutSec.GetMidOutSecData(Me.Range.StartX, Me.Edge)
        LSOutSec1 = OutSec.GetMidOutSecData(Me.Range.EndX, Me.Edge)
        GetLeftHalfWideth = Math.Max(LSOutSec0.LeftL + LSOutSec0.LeftD0, LSOutSec1.LeftL + LSOutSec1.LeftD0)
    End Function
    Public Overridable Function GetRightHalfWideth() As Double
        Dim LSOutSec0 As DataIO.DataOutSec
        Dim LSOutSec1 As DataIO.DataOutSec
        LSOutSec0 = OutSec.GetMidOutSecData(Me.Range.StartX, Me.Edge)
        LSOutSec1 = OutSec.GetMidOutSecData(Me.Range.EndX, Me.Edge)
        GetRightHalfWideth = Math.Max(LSOutSec0.RightL + LSOutSec0.RightD0, LSOutSec1.RightL + LSOutSec1.RightD0)
    End Function
    ''' <summary>
    ''' When a last side edge exists, it is trimmed between the start and end Z sides. Each Z
    ''' side is first lengthened by 10 at both ends so that it crosses the edge. Otherwise the
    ''' base line is the first side edge.
    ''' </summary>
    Public Overridable ReadOnly Property LeftDimBaseLine() As Pline
        Get
            If Me.Edge.LeftSide.LastSideEdge IsNot Nothing Then
                LeftDimBaseLine = GetTrim.Trim(Me.Edge.LeftSide.LastSideEdge,
                                               Me.Edge.StartEndSide.StartZSide.Extend(10, 10),
                                               Me.Edge.StartEndSide.EndZSide.Extend(10, 10))
            Else
                LeftDimBaseLine = Me.Edge.LeftSide.SideEdge0
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property LeftEdge0() As Pline
        Get
            LeftEdge0 = Me.Edge.LeftSide.SideEdge0
        End Get
    End Property
    ''' <summary>
    ''' CType requires RightSide to be a SideLeftLine at run time; any other type makes the cast
    ''' throw.
    ''' </summary>
    Public Overridable ReadOnly Property RightEdge0() As Pline
        Get
            RightEdge0 = CType(Me.Edge.RightSide, SideLeftLine).SideEdge0
        End Get
    End Property
    Public Overridable ReadOnly Property RightDimBaseLine() As Pline
        Get
            If CType(Me.Edge.RightSide, SideLeftLine).LastSideEdge IsNot Nothing Then
                RightDimBaseLine = GetTrim.Trim(CType(Me.Edge.RightSide, SideLeftLine).LastSideEdge,
                                                Me.Edge.StartEndSide.StartZSide.Extend(10, 10),
                                                Me.Edge.StartEndSide.EndZSide.Extend(10, 10))
            Else
                RightDimBaseLine = CType(Me.Edge.RightSide, SideLeftLine).SideEdge0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Set by GetDim. The *DimH and DimExtendPart methods add their results to it, so it must
    ''' be assigned before any of them is called directly.
    ''' </summary>
    Public List As Entity.List
    ''' <summary>
    ''' DimOffset0 places the outer span line and DimOffset1 the inner grid line. Each side
    ''' computes outer data, draws it, then recomputes the inner data, reusing the same ByRef
    ''' arrays.
    ''' </summary>
    Sub GetDim(ByVal DimOffset0 As Double, ByVal DimOffset1 As Double, ByVal List As Entity.List, ByVal AlignGrid As Boolean)
        Me.List = List
        Dim OuterX() As Double = Nothing, InnerX() As Double = Nothing
        Dim DimText() As String = Nothing
        Dim StartSpace, EndSpace As Double
        StartSpace = 0
        EndSpace = 0
        ' A curved start or end side forces the inner line to align with the grid, whatever
        ' the caller passed.
        If Me.Edge.BeamSite.StartSideID = DataIO.BeamStartEndID.梁端折线 Or Me.Edge.BeamSite.EndSideID = DataIO.BeamStartEndID.梁端折线 Then
            AlignGrid = True
        End If
        ' Curved beams go through DimCurveGroup, and the outer line there is always
        ' grid-aligned. Straight beams use horizontal dimensions whose stations are first
        ' projected onto the sloped edge by ReplaceSlopeDim.
        If Me.Edge.BeamSite.LineBeam = False Then
            If DimLeft Then
                GetOuterDimData(LeftEdge0, OuterX, StartSpace, EndSpace, DimText, False)
                LeftCurveDimH(OuterX, DimText, DimOffset0, True)

                GetInnerDimData(LeftEdge0, InnerX, StartSpace, EndSpace, DimText, True, False)
                LeftCurveDimH(InnerX, DimText, DimOffset1, AlignGrid)
            End If
            If DimRight Then
                GetOuterDimData(RightEdge0, OuterX, StartSpace, EndSpace, DimText, False)
                RightCurveDimH(OuterX, DimText, DimOffset0, True)

                GetInnerDimData(RightEdge0, InnerX, StartSpace, EndSpace, DimText, False, False)
                RightCurveDimH(InnerX, DimText, DimOffset1, AlignGrid)
            End If
        Else
            If DimLeft Then
                GetOuterDimData(LeftEdge0, OuterX, StartSpace, EndSpace, DimText, True)

                LeftLineDimH(OuterX, DimOffset0, DimText)

                GetInnerDimData(LeftEdge0, InnerX, StartSpace, EndSpace, DimText, True, True)

                LeftLineDimH(InnerX, DimOffset1, DimText)
            End If
            If DimRight Then

                GetOuterDimData(RightEdge0, OuterX, StartSpace, EndSpace, DimText, True)

                RightLineDimH(OuterX, DimOffset0, DimText)

                GetInnerDimData(RightEdge0, InnerX, StartSpace, EndSpace, DimText, False, True)

                RightLineDimH(InnerX, DimOffset1, DimText)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Collects the outer stations: the range ends, the cumulative span ends strictly inside
    ''' the range, and the gap points at the beam ends. The stations are shifted to the beam's
    ''' drawing start, and a text is made for each interval. The fixed 1001-slot buffer bounds
    ''' how many stations can be collected.
    ''' </summary>
    Private Sub GetOuterDimData(ByVal TopVerticalPline As Pline, ByRef DimX() As Double, ByRef StartSpace As Double, ByRef EndSpace As Double, ByRef DimText() As String, ByVal ReplaceTooth As Boolean)
        Dim StartX As Double = Me.Range.StartX
        Dim EndX As Double = Me.Range.EndX
        Dim DimBaseLine As Pline = TopVerticalPline

        DimX = New Double(1000) {}
        Dim Count As Integer = 0

        ' A range starting at zero (within 0.001) also measures the left gap before the beam
        ' start.
        If Me.Range.StartX < 0.001 Then
            DimX(Count) = -Me.Edge.Datas.SizeData.LeftGap
            Count += 1
        End If
        DimX(Count) = Me.Range.StartX
        Count += 1
        Dim SpanX As Double = 0
        ' Span ends equal to StartX or EndX are skipped by the strict comparisons because the
        ' range ends are added separately. For example, with spans 30, 40, 30, range 0–100 and
        ' gaps of 0.5, the stations are -0.5, 0, 30, 70, 100, 100.5.
        For i = 0 To Me.Beam.SizeData.SpanNum - 1
            SpanX += Me.Beam.SizeData.SpansL(i)
            If SpanX > StartX And SpanX < EndX Then
                DimX(Count) = SpanX
                Count += 1
            End If
        Next
        DimX(Count) = Me.Range.EndX
        Count += 1
        ' The right gap is measured only when the range ends at the beam's total length SumL,
        ' within 0.001.
        If Math.Abs(Me.Range.EndX - Me.Edge.Datas.SizeData.SumL) < 0.001 Then
            DimX(Count) = Me.Edge.Datas.SizeData.SumL + Me.Edge.Datas.SizeData.RightGap
            Count += 1
        End If

        ReDim Preserve DimX(Count - 1), DimText(Count - 1)

        ' The stations pass through RejectSame with a 0.001 tolerance and then MintoMax. The
        ' text loop below reads consecutive pairs in this order.
        DimX = RejectSame(DimX, 0.001)
        MintoMax(DimX)

        ' Up to here the stations are measured from the beam start; adding BeamStartSideX
        ' moves them to the plan's x axis.
        For i = 0 To UBound(DimX)
            DimX(i) = DimX(i) + Me.Edge.Datas.BeamStartSideX
        Next
        ' Interval i runs from DimX(i) to DimX(i+1). In the example above this gives 0.5, 30,
        ' 40, 30, 0.5, each formatted by DimTextReplace.
        For i = 0 To UBound(DimX) - 1
            DimText(i) = SystemSettings.DimTextReplace(DimX(i + 1) - DimX(i))
        Next
        ' For straight beams the stations are replaced by their intersections with the edge,
        ' and the texts are dropped.
        If ReplaceTooth Then ReplaceSlopeDim(DimX, DimText, TopVerticalPline)

    End Sub

    ''' <summary>
    ''' The DimLeft parameter hides the property of the same name. True requests deck points
    ''' through GetLeftDimX, and False requests web points through GetRightDimX. The result is
    ''' the range ends, the detail points of each grid bay and the grid lines strictly inside
    ''' the range, shifted to plan x. TXT returns with empty entries.
    ''' </summary>
    Public Overridable Sub GetInnerDimData(ByVal SidePline As Pline, ByRef Ki() As Double, ByRef StartSpace As Double, ByRef EndSpace As Double, ByRef TXT() As String, ByVal DimLeft As Boolean, ByVal ChangeSlopeDim As Boolean)
        Dim StartX As Double = Me.Range.StartX
        Dim EndX As Double = Me.Range.EndX
        ' Starts as Grids.Count zeros before any points are appended. The strict range test at
        ' the end of the merge keeps them only when StartX is negative.
        Dim GridDims() As Double = New Double(Me.Beam.Grids.Count - 1) {}

        Dim LeftX As Double
        Dim RightX As Double
        Dim GridX0 As Double
        Dim GridX1 As Double
        Dim DimX() As Double = Nothing

        Ki = New Double(1000) {}

        Dim Count As Integer = 0

        Ki(Count) = StartX
        Count += 1
        For i = 0 To Me.Beam.Grids.Count - 2
            GridX0 = Me.Beam.Grids(i).X0
            GridX1 = Me.Beam.Grids(i + 1).X0
            ' For each bay between adjacent grids that Range.InRange accepts, the bay is
            ' clipped to the range before its detail points are requested.
            If Me.Range.InRange(GridX0, GridX1) Then

                LeftX = Math.Max(GridX0, StartX)
                RightX = Math.Min(GridX1, EndX)
                If DimLeft Then
                    DimX = GetLeftDimX(LeftX, RightX)
                Else
                    DimX = GetRightDimX(LeftX, RightX)
                End If
                ' The midpoint built here when no detail points exist is not added to
                ' GridDims, so such a bay adds nothing.
                If DimX Is Nothing Then

                    DimX = New Double(0) {}
                    DimX(0) = (LeftX + RightX) / 2
                Else

                    GridDims = AddArray(GridDims, DimX)
                End If

            End If
        Next
        For i = 0 To UBound(GridDims)
            If GridDims(i) > StartX And GridDims(i) < EndX Then
                Ki(Count) = GridDims(i)
                Count += 1
            End If
        Next

        For i = 0 To Me.Beam.Grids.Count - 1
            GridX0 = Me.Beam.Grids(i).X0
            If GridX0 > StartX And GridX0 < EndX Then

                Ki(Count) = GridX0
                Count += 1
            End If
        Next
        Ki(Count) = EndX
        Count += 1

        ReDim Preserve Ki(Count - 1)

        ' The merge uses a looser 0.01 tolerance than the outer line, so a grid line and a
        ' detail point closer than that count as one station.
        Ki = RejectSame(Ki, 0.01)

        MintoMax(Ki)
        Dim NewKi() As Double = New Double(UBound(Ki)) {}

        Count = 0
        ' Stations within 0.001 of the range are kept, so ends that drift slightly outside it
        ' through arithmetic still survive.
        For i = 0 To UBound(Ki)
            If Ki(i) + 0.001 >= StartX And Ki(i) - 0.001 <= EndX Then
                NewKi(Count) = Ki(i) + Me.Edge.Datas.BeamStartSideX
                Count += 1
            End If
        Next

        ReDim Preserve NewKi(Count - 1)
        TXT = New String(Count - 1) {}

        Ki = CType(NewKi.Clone(), Double())
        ' Only the straight-beam path asks for projection. The curved path keeps beam stations
        ' for DimCurveGroup.
        If ChangeSlopeDim Then ReplaceSlopeDim(Ki, TXT, SidePline)

    End Sub
    ''' <summary>
    ''' Turns plan stations into x positions on the given edge. Each station is taken back to
    ''' beam coordinates, and a grid-aligned cross line is built there. The cross line is
    ''' intersected with the edge, which is lengthened by 100 at both ends so stations at the
    ''' ends still hit it. TXT always comes back Nothing.
    ''' </summary>
    Private Sub ReplaceSlopeDim(ByRef X() As Double, ByRef TXT() As String, ByVal SidePline As Pline)
        Dim CrossLine As Pline
        Dim CrossX(1000) As Double
        Dim Count As Integer
        Count = 0
        For i = 0 To UBound(X)
            CrossLine = Me.Edge.GetCrossLineAlignGrid(X(i) - Me.Edge.Datas.BeamStartSideX, 0)
            Dim P() As Double
            P = Cross.GetIntersection(SidePline.Extend(100, 100), CrossLine)

            If P IsNot Nothing Then
                CrossX(Count) = P(0)
                Count += 1
            End If
        Next
        ' Stations whose cross line misses the edge are dropped. If none hit, X becomes
        ' Nothing and the *LineDimH methods exit early.
        If Count > 0 Then
            ReDim Preserve CrossX(Count - 1)
            CrossX = RejectSame(CrossX, 0.001)
            MintoMax(CrossX)
            X = CrossX
            TXT = Nothing
        Else
            X = Nothing
            TXT = Nothing
        End If
    End Sub
    ''' <summary>
    ''' In the base class the left edge is measured at deck detail points and the right edge at
    ''' web detail points.
    ''' </summary>
    Public Overridable Function GetLeftDimX(ByVal Xa As Double, ByVal Xb As Double) As Double()
        Return GetDimXi.GetTopDeckDimX(Me.Edge.Datas, Xa, Xb)
    End Function
    Public Overridable Function GetRightDimX(ByVal Xa As Double, ByVal Xb As Double) As Double()
        Return GetDimXi.GetTopWebDimX(Me.Edge.Datas, Xa, Xb)
    End Function
    ''' <summary>
    ''' Needs at least three points. When the first two gaps match within 0.001, the gap is
    ''' returned in CDstance and the first point is removed. For example, 0, 5, 10, 18 becomes
    ''' 5, 10, 18 with CDstance 5.
    ''' </summary>
    Private Sub TrimStartEqualSpace(ByRef DimXi() As Double, ByRef CDstance As Double)
        CDstance = 0
        If DimXi Is Nothing Then Exit Sub
        If UBound(DimXi) < 2 Then Exit Sub
        If Math.Abs(DimXi(2) - DimXi(1) - (DimXi(1) - DimXi(0))) < 0.001 Then
            CDstance = DimXi(1) - DimXi(0)
            Dim dimxci(UBound(DimXi) - 1) As Double
            For i = 1 To UBound(DimXi)
                dimxci(i - 1) = DimXi(i)
            Next
            DimXi = Nothing
            DimXi = dimxci
        End If
    End Sub
    ''' <summary>
    ''' This is the mirror of TrimStartEqualSpace for the last two gaps. For example, 0, 8, 13,
    ''' 18 becomes 0, 8, 13 with CDstance 5. The last point is cut by ReDim Preserve.
    ''' </summary>
    Private Sub TrimEndEqualSpace(ByRef DimXi() As Double, ByRef CDstance As Double)
        CDstance = 0
        If DimXi Is Nothing Then Exit Sub
        If UBound(DimXi) < 2 Then Exit Sub
        If Math.Abs(DimXi(UBound(DimXi) - 1) - DimXi(UBound(DimXi) - 2) - (DimXi(UBound(DimXi)) - DimXi(UBound(DimXi) - 1))) < 0.001 Then
            CDstance = DimXi(UBound(DimXi)) - DimXi(UBound(DimXi) - 1)

            ReDim Preserve DimXi(UBound(DimXi) - 1)
        End If
    End Sub
    ''' <summary>
    ''' The offset is negated for the left side and divided by ScaleK; a DimDistance of 10 with
    ''' a ScaleK of 2 gives -5. The right side uses the positive value, so the two lines fall on
    ''' opposite sides of the beam.
    ''' </summary>
    Public Overridable Sub LeftCurveDimH(ByVal Ki() As Double, ByVal TXT() As String, ByVal DimDistance As Double, ByVal AlignGrid As Boolean)
        Dim Distance As Double
        Dim CurveGroup As DimCurveGroup

        Distance = -DimDistance / SystemSettings.ScaleK
        CurveGroup = New DimCurveGroup(SystemSettings, TXT, Ki, Distance)
        CurveGroup.CenterCurve = Me.Edge.PlaneCenter.CenterCurve
        ' The base line is transformed into drawing coordinates first and then lengthened by
        ' 10 at each end beyond the transformed edge.
        CurveGroup.BaseLine = Me.Exchange.CoodinatesExchange(LeftDimBaseLine)
        CurveGroup.BaseLine = CurveGroup.BaseLine.Extend(10, 10)

        ' DimCurveGroup also reads Edge and Exchange. Its resulting curves, when there are
        ' any, are moved into List.Cdims.
        CurveGroup.GetDim(Edge, Exchange, AlignGrid)

        If CurveGroup.AllDimCurve IsNot Nothing Then
            Dim jw As Integer
            For jw = 0 To UBound(CurveGroup.AllDimCurve)
                Me.List.Cdims.Add(CurveGroup.AllDimCurve(jw))
            Next
        End If

    End Sub

    Public Overridable Sub RightCurveDimH(ByVal Ki() As Double, ByVal TXT() As String, ByVal DimDistance As Double, ByVal AlignGrid As Boolean)
        Dim Distance As Double
        Dim CurveGroup As DimCurveGroup

        ' A positive distance puts the right-hand curved line on the opposite side from the
        ' left one.
        Distance = DimDistance / SystemSettings.ScaleK
        CurveGroup = New DimCurveGroup(SystemSettings, TXT, Ki, Distance)
        CurveGroup.CenterCurve = Me.Edge.PlaneCenter.CenterCurve
        CurveGroup.BaseLine = Me.Exchange.CoodinatesExchange(RightDimBaseLine)
        CurveGroup.BaseLine = CurveGroup.BaseLine.Extend(10, 10)

        CurveGroup.GetDim(Edge, Exchange, AlignGrid)
        If CurveGroup.AllDimCurve IsNot Nothing Then
            Dim jw As Integer
            For jw = 0 To UBound(CurveGroup.AllDimCurve)
                Me.List.Cdims.Add(CurveGroup.AllDimCurve(jw))
            Next
        End If

    End Sub
    ''' <summary>
    ''' The horizontal line starts at the first station. It sits at the y of the left edge's
    ''' first point, transformed into drawing coordinates, and is offset by the negated
    ''' distance.
    ''' </summary>
    Public Overridable Sub LeftLineDimH(ByVal Ki() As Double, ByVal DimDistance As Double, ByVal Txt() As String)
        If Ki Is Nothing Then Exit Sub
        Dim Dims() As DimHV, BasePt(2) As Double, k As Integer
        BasePt(0) = Ki(0)
        BasePt(1) = Me.LeftEdge0.Pt1(1)
        BasePt = Me.Exchange.CoodinatesExchange(BasePt)
        ' The texts are mostly Nothing here, because ReplaceSlopeDim clears them on the
        ' straight-beam path.
        Dims = DimHVGroup.GetDimH(Ki, BasePt(0), BasePt(1), -DimDistance, SystemSettings, Txt, False)

        If Dims IsNot Nothing Then
            For k = 0 To UBound(Dims)
                Me.List.HVdims.Add(Dims(k))
            Next
        End If

    End Sub
    ''' <summary>
    ''' This matches LeftLineDimH but uses the right edge's first point and a positive offset.
    ''' </summary>
    Public Overridable Sub RightLineDimH(ByVal Ki() As Double, ByVal DimDistance As Double, ByVal Txt() As String)
        If Ki Is Nothing Then Exit Sub
        Dim Dims() As DimHV, BasePt(2) As Double, k As Integer
        BasePt(0) = Ki(0)
        BasePt(1) = Me.RightEdge0.Pt1(1)
        BasePt = Me.Exchange.CoodinatesExchange(BasePt)

        Dims = DimHVGroup.GetDimH(Ki, BasePt(0), BasePt(1), DimDistance, SystemSettings, Txt, False)
        If Dims IsNot Nothing Then
            For k = 0 To UBound(Dims)
                Me.List.HVdims.Add(Dims(k))
            Next
        End If

    End Sub
    ''' <summary>
    ''' Extension dimensions are made only for extension lengths above 0.01.
    ''' </summary>
    Private Sub DimExtend(ByVal DimDistance As Double)

        If Me.Range.LeftExtendLengthA > 0.01 Then
            DimExtendPart(Me.Range.StartX - Me.Range.LeftExtendLengthA, Me.Range.StartX, DimDistance)
        End If
        If Me.Range.RightExtendLengthA > 0.01 Then
            DimExtendPart(Me.Range.EndX, Me.Range.StartX + Me.Range.RightExtendLengthA, DimDistance)
        End If
    End Sub
    ''' <summary>
    ''' The aligned base line runs from the point on the chosen base line at x = Xi1 to that
    ''' line's end point, taking a copy of the end point. It is mapped by Exchange and then
    ''' scaled by ScaleK about BasePt before the dimension is added to List.Adims.
    ''' </summary>
    Private Sub DimExtendPart(ByVal Xi1 As Double, ByVal Xi2 As Double, ByVal CD As Double)
        Dim BaseLine As Line, TextDistance As Double
        BaseLine = New Line
        If VerticalTrim Then
            BaseLine.Pt1 = Me.RightDimBaseLine.GetMidPointFromX(Xi1)
            BaseLine.Pt2 = CType(Me.RightDimBaseLine.Pt2.Clone, Double())
            TextDistance = CD

        Else
            BaseLine.Pt1 = Me.LeftDimBaseLine.GetMidPointFromX(Xi1)
            BaseLine.Pt2 = CType(Me.LeftDimBaseLine.Pt2.Clone, Double())

            TextDistance = -CD

        End If

        BaseLine = Me.Exchange.CoodinatesExchange(BaseLine)
        Dim AlignedDim As New DimAligned(SystemSettings)
        CType(AlignedDim, DimHV).BaseLine = Line.ChangeCoordinates(BaseLine, SystemSettings.ScaleK, SystemSettings.BasePt)

        CType(AlignedDim, DimHV).TextDistance = TextDistance
        List.Adims.Add(AlignedDim)
    End Sub
End Class


''' <summary>
''' This variant measures the top web edges instead of the deck edges. The web edge serves as
''' both the measured line and the base line, with no trimming to the end sides.
''' </summary>
Public Class DimWebTopVertical
    Inherits DimTopVertical
    Sub New(ByVal Edge As PlaneSide, ByVal Range As DrawingRangeP)
        MyBase.New(Edge, Range)
    End Sub
    ''' <summary>
    ''' Takes the larger absolute x of the left web-top point at the two range ends as the half
    ''' width.
    ''' </summary>
    Public Overrides Function GetLeftHalfWideth() As Double
        Dim LSOutSec0 As DataIO.DataOutSec
        Dim LSOutSec1 As DataIO.DataOutSec
        Dim d0, d1 As Double
        LSOutSec0 = OutSec.GetMidOutSecData(Me.Range.StartX, Me.Edge)
        LSOutSec1 = OutSec.GetMidOutSecData(Me.Range.EndX, Me.Edge)
        d0 = Math.Abs(LSOutSec0.GetLeftWebTopPt()(0))
        d1 = Math.Abs(LSOutSec1.GetLeftWebTopPt()(0))
        Return Math.Max(d0, d1)
    End Function
    Public Overrides Function GetRightHalfWideth() As Double
        Dim LSOutSec0 As DataIO.DataOutSec
        Dim LSOutSec1 As DataIO.DataOutSec
        Dim d0, d1 As Double
        LSOutSec0 = OutSec.GetMidOutSecData(Me.Range.StartX, Me.Edge)
        LSOutSec1 = OutSec.GetMidOutSecData(Me.Range.EndX, Me.Edge)
        d0 = Math.Abs(LSOutSec0.GetRightWebTopPt()(0))
        d1 = Math.Abs(LSOutSec1.GetRightWebTopPt()(0))
        Return Math.Max(d0, d1)
    End Function

    Public Overrides ReadOnly Property LeftEdge0() As Pline
        Get
            LeftEdge0 = Me.Edge.LeftSide.TopWebSide0
        End Get
    End Property
    Public Overrides ReadOnly Property RightEdge0() As Pline
        Get
            RightEdge0 = (CType(Me.Edge.RightSide, SideLeftLine).TopWebSide0)
        End Get
    End Property
    ''' <summary>
    ''' The web variant does not trim to the start and end Z sides, unlike the base class.
    ''' </summary>
    Public Overrides ReadOnly Property LeftDimBaseLine() As Pline
        Get
            LeftDimBaseLine = Me.Edge.LeftSide.TopWebSide0
        End Get
    End Property
    Public Overrides ReadOnly Property RightDimBaseLine() As Pline
        Get
            RightDimBaseLine = CType(Me.Edge.RightSide, SideLeftLine).TopWebSide0
        End Get
    End Property
    ''' <summary>
    ''' Me.Beam is the same Edge.Datas object the base class passes, so the deck and web detail
    ''' points come from the same data.
    ''' </summary>
    Public Overrides Function GetLeftDimX(ByVal Xa As Double, ByVal Xb As Double) As Double()
        Return GetDimXi.GetTopDeckDimX(Me.Beam, Xa, Xb)
    End Function
    Public Overrides Function GetRightDimX(ByVal Xa As Double, ByVal Xb As Double) As Double()
        Return GetDimXi.GetTopWebDimX(Me.Beam, Xa, Xb)
    End Function
End Class
