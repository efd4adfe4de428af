Imports Entity
Imports FormSet
Imports Block
Imports System.Math
Imports BeamData
Imports Maths
Imports DataIO
Imports SystemData

''' <summary>
''' Top-view plan drawing built on the web-side edges instead of the outer deck edges. It
''' supplies the edges and trim lines the base drawing uses, outlines the web area between the
''' start and end skew lines, and then adds outer, side and inner dimensions to the same output
''' list.
''' </summary>
Public Class DrawingWebTop
    Inherits DrawingTop

    Public Sub New(Plane As PlaneTop, Range As DrawingRangeP)
        MyBase.New(Nothing, Nothing, Plane, Range)


    End Sub

    ''' <summary>
    ''' Horizontal trimming applies to every drawing part except Left and LeftAssist.
    ''' </summary>
    Public Overrides ReadOnly Property hTrimLeft() As Boolean
        Get
            If Range.DwgPRange = DrawingPlanePart.绘左侧一半 Or Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property LeftEdge() As Pline
        Get
            Return Plane.Edge.LeftSide.TopWebSide.To2D()
        End Get
    End Property
    Public Overrides ReadOnly Property RightEdge() As Pline
        Get
            Return DirectCast(Plane.Edge.RightSide, SideLeftLine).TopWebSide.To2D()
        End Get
    End Property

    ''' <summary>
    ''' Fills the ByRef trims only when the feature flag is set; otherwise the caller's lines
    ''' come back unchanged. Each trim is lengthened 100 units at both ends so it fully crosses
    ''' the geometry being cut.
    ''' </summary>
    Public Overrides Sub GetPierCenterTrimLine(ByRef LeftTrim As Pline, ByRef RightTrim As Pline)
        If FeatureRoot.FeatureFlags.GetFlag(224) = False Then
            Return
        End If

        Dim LeftEdge As Pline = Plane.Edge.LeftSide.TopWebSide.To2D()
        Dim RightEdge As Pline = DirectCast(Plane.Edge.RightSide, SideLeftLine).TopWebSide.To2D()

        ' Left part runs from the left web edge to the range's horizontal trim. Right part
        ' runs from that trim to the right web edge. A single or other part uses both web
        ' edges.
        If Range.DwgPRange = DrawingPlanePart.绘左侧一半 Then
            LeftTrim = LeftEdge.Extend(100, 100)
            RightTrim = Range.HTrim.Extend(100, 100)
        ElseIf Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
            LeftTrim = Range.HTrim.Extend(100, 100)
            RightTrim = RightEdge.Extend(100, 100)
        ElseIf Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 Then
            LeftTrim = LeftEdge.Extend(100, 100)
            ' The assist part is bounded on the right by the lower top-web side line, not by
            ' the right web edge.
            RightTrim = DirectCast(Edge.RightSide, SideLeftLine).LowTopWebSide.Extend(100, 100)
        Else
            LeftTrim = LeftEdge.Extend(100, 100)
            RightTrim = RightEdge.Extend(100, 100)
        End If

    End Sub

    ''' <summary>
    ''' Builds a closed web outline from four trimmed pieces: the two skew end lines cut between
    ''' the web edges, and the two web edges cut between the skew end lines. AddHole is not read
    ''' here.
    ''' </summary>
    Public Overrides Sub DrawingOutLine(List As List, AddHole As Boolean)

        If FeatureRoot.FeatureFlags.GetFlag(228) = False Then
            Return
        End If


        ' GetDim and DimInner write into Output, so this method has to run before them for
        ' their entities to land in the same list.
        Output = List
        Dim LeftE As Pline, Right As Pline
        Dim HLTrim As New Line
        Dim HRTrim As New Line
        Dim StartH As Pline, EndH As Pline, LowH As New Line
        Dim LSide1 As Pline, LSide2 As Pline


        ' From here on, a failing step (for example a cast or a trim with no intersection) is
        ' skipped, and the next statement runs with the variable unchanged.
        On Error Resume Next

        StartH = New Pline

        ' Lengthening every boundary by 20 units makes sure each pair of lines actually
        ' intersects before the trims below.
        LeftE = LeftEdge.To2D().Extend(20, 20)
        Right = RightEdge.To2D().Extend(20, 20)

        Dim stincline = Edge.StartEndSide.StartZSide.To2D().Extend(20, 20)
        Dim endincline = Edge.StartEndSide.EndZSide.To2D().Extend(20, 20)

        ' Each skew end line is cut back to the stretch between the left and right web edges.
        LSide1 = Entity.GetTrim.Trim(stincline, LeftE, Right)
        LSide2 = Entity.GetTrim.Trim(endincline, LeftE, Right)

        ' Each web edge is cut back to the stretch between the start and end skew lines, which
        ' closes the outline.
        StartH = Entity.GetTrim.Trim(LeftE, stincline, endincline)
        EndH = Entity.GetTrim.Trim(Right, stincline, endincline)


        ' Each piece is clipped to the range's own left and right trims before it is added.
        ' This needs Range to be a DrawingRangeV; if the cast fails, the error handler skips
        ' the statement.
        Range.AddList(List, LSide1, OutLineLayer, DirectCast(Range, DrawingRangeV).LeftTrim, DirectCast(Range, DrawingRangeV).RightTrim)
        Range.AddList(List, LSide2, OutLineLayer, DirectCast(Range, DrawingRangeV).LeftTrim, DirectCast(Range, DrawingRangeV).RightTrim)
        Range.AddList(List, StartH, OutLineLayer, DirectCast(Range, DrawingRangeV).LeftTrim, DirectCast(Range, DrawingRangeV).RightTrim)
        Range.AddList(List, EndH, OutLineLayer, DirectCast(Range, DrawingRangeV).LeftTrim, DirectCast(Range, DrawingRangeV).RightTrim)

    End Sub

    ''' <summary>
    ''' The vertical dimension rows sit at TopOutDimHeight and one DimSpace below it. Side
    ''' dimensions then use the caller's LeftD and RightD offsets. Both write into Output.
    ''' </summary>
    Public Overrides Sub GetDim(LeftD As Double, RightD As Double, DrawingAll As Boolean)
        Dim V As New DimTopVertical(Edge, Range)
        V.GetDim(TopOutDimHeight, TopOutDimHeight - SystemSettings.DimSpace, Output, DrawingAll)
        Dim D As New DimTopSide(Range, Plane)
        D.GetDim(LeftD, RightD, Output)
    End Sub

    ''' <summary>
    ''' Inner dimensions are measured between the two web edges, so they follow the same
    ''' boundaries as the outline.
    ''' </summary>
    Public Overrides Sub DimInner()
        Dim D As New DimTopInner(Plane, Range, Output)
        D.GetDim(LeftEdge, RightEdge)
    End Sub

End Class

''' <summary>
''' Places drainage holes along a top web line for one drawing range. It draws a circle at each
''' web face a hole touches, a leader polyline from the hole or holes, and a diameter label. It
''' also converts every entity from beam coordinates to drawing coordinates.
''' </summary>
Public Class WaterHole

    Dim WebL As TopWebLine
    Dim Range As DrawingRangeP
    Dim Side As BeamData.PlaneSide
    Dim Datas As SystemData.Datas
    Dim XS As Double
    Dim XE As Double
    Dim WDia As Double

    ''' <summary>
    ''' Caches the side, its system data, the range's X limits and the hole diameter, so later
    ''' calls read them without going back to WebLine. Range must be a DrawingRangeV for the
    ''' StartX and EndX casts.
    ''' </summary>
    Public Sub New(ByVal WebLine As TopWebLine, Range As DrawingRangeP)

        WebL = WebLine
        Me.Range = Range
        Me.Side = WebLine.PlaneEdge
        Me.Datas = Side.Datas.MySys
        Me.XS = DirectCast(Range, DrawingRangeV).StartX
        Me.XE = DirectCast(Range, DrawingRangeV).EndX
        WDia = Side.Datas.Holes.WaterHoleDiameter
    End Sub

    ''' <summary>
    ''' Left holes are drawn for the Left and Sigle parts. Right holes are drawn for every part
    ''' except Left, so Sigle draws both sides.
    ''' </summary>
    Public ReadOnly Property DwgLeft As Boolean
        Get
            If Me.Range.DwgPRange = DrawingPlanePart.绘左侧一半 Or Me.Range.DwgPRange = DrawingPlanePart.全绘 Then
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property DwgRight As Boolean
        Get
            If Me.Range.DwgPRange <> DrawingPlanePart.绘左侧一半 Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A diameter of 0.001 or less means there are no drain holes, and nothing is added.
    ''' </summary>
    Public Sub AddList(List As List)

        Dim DIA As Double

        DIA = Side.Datas.Holes.WaterHoleDiameter
        If DIA > 0.001 Then
            Dim ls As New VXLines(Side.Datas, Nothing)

            ' Hole positions are taken along the lower reference line LowPLine0.
            DrawWaterHole(ls.LowPLine0, List)
        End If
    End Sub

    ''' <summary>
    ''' Runs only while the feature flag is false, which is the reverse of the checks in the
    ''' other methods.
    ''' </summary>
    Private Sub DrawWaterHole(ByVal Pl As Pline, ByVal List As List)

        If FeatureRoot.FeatureFlags.GetFlag(232) Then
            Return
        End If

        Dim Xi() As Double, i As Integer, R As Entity.Circle
        Dim Angle As Double
        Dim crossline As Pline

        ' Returns signed positions between XS and XE. The absolute value is the position along
        ' the beam, and the sign picks which way the label leader runs (inf).
        Xi = BeamVertical.WaterHole.GetHoleXi(XS, XE, Pl)

        If Xi Is Nothing OrElse Xi.Length = 0 Then
            Return
        End If

        R = New Entity.Circle

        Dim LeftTopH() As Double = Nothing
        Dim RightTopH() As Double = Nothing
        Dim isleft As Boolean
        Dim inf As Boolean
        Dim box As Integer

        On Error Resume Next

        ' For a position of -12.5, locate is 12.5 and inf is True, so the label is drawn to
        ' the left in DrawTopH.
        For i = 0 To Xi.Length - 1
            Dim locate As Double = Math.Abs(Xi(i))
            If Xi(i) > 0 Then
                inf = False
            Else
                inf = True
            End If
            ' The cross line follows the grid direction at this position. Its Pt1 and Pt2 ends
            ' are used below to push each hole inward by its radius.
            crossline = Me.Side.GetCrossLineAlignGrid(locate, 0)
            Dim xdatas As DataIO.DataOutSec = BeamData.OutSec.GetMidOutSecData(locate, Side)
            ' The sign of LeftLOWi decides which face gets the hole. Non-negative places it on
            ' the right face of the current web, non-positive on the left face of the next
            ' web, and a value near zero allows both.
            Angle = xdatas.LeftLOWi
            ' The loop stops one short of the last web because every pass also reads web box +
            ' 1.
            For box = 0 To UBound(WebL.WebCenterPline) - 1
                LeftTopH = Nothing
                ' Strict comparisons mean a position exactly at a web's StartX or EndX gets no
                ' hole on that web.
                If (locate > WebL.WebCenterPline(box).StartX) And (locate < WebL.WebCenterPline(box).EndX) And (Angle > -0.000001) Then
                    LeftTopH = Entity.Cross.GetIntersection(crossline, WebL.RightPLine1(box))
                    isleft = Entity.PointDir.AtLeft(LeftTopH, Side.CenterLine)

                    If isleft And Me.DwgLeft Or isleft = False And Me.DwgRight Then
                        ' The centre is moved half a diameter from the web face toward Pt1, so
                        ' the circle's edge touches the face rather than straddling it.
                        LeftTopH = Geometry.PointAtLine(Me.WDia / 2, LeftTopH, crossline.Pt1)
                        DrawWaterHoleCircle(LeftTopH, Me.WDia, List)
                    Else
                        LeftTopH = Nothing
                    End If
                End If
                ' When the position falls outside the next web's range and that web is not the
                ' last, box is moved one further, so the right-face check tests the web after
                ' it. This also shortens the remaining passes of the loop.
                If box + 1 < UBound(WebL.WebCenterPline) AndAlso ((locate < WebL.WebCenterPline(box + 1).StartX) Or (locate > WebL.WebCenterPline(box + 1).EndX)) Then
                    box = box + 1
                End If
                RightTopH = Nothing
                If (locate > WebL.WebCenterPline(box + 1).StartX) And (locate < WebL.WebCenterPline(box + 1).EndX) And (Angle < 0.000001) Then
                    RightTopH = Entity.Cross.GetIntersection(crossline, WebL.LeftPLine1(box + 1))
                    isleft = Entity.PointDir.AtLeft(RightTopH, Side.CenterLine)
                    If isleft And Me.DwgLeft Or isleft = False And Me.DwgRight Then
                        ' Mirrors the left case, pushing the centre half a diameter toward
                        ' Pt2.
                        RightTopH = Geometry.PointAtLine(Me.WDia / 2, RightTopH, crossline.Pt2)
                        DrawWaterHoleCircle(RightTopH, Me.WDia, List)
                    Else
                        RightTopH = Nothing
                    End If
                End If

                ' Called for every web pair. DrawTopH returns at once when neither side
                ' produced a point.
                DrawTopH(List, inf, crossline, LeftTopH, RightTopH)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Draws the leader and label for one hole pair. The anchor TopP is set beside a single
    ''' hole, or at the midpoint when both faces have a hole. The label line runs sideways from
    ''' TopP, and the leader polyline joins the hole point or points to the label's start.
    ''' </summary>
    Private Sub DrawTopH(ByVal List As List, inf As Boolean, TopHLine As Pline, LeftTopH As Double(), rightTopH As Double())


        If FeatureRoot.FeatureFlags.GetFlag(236) = False Then
            Return
        End If


        Dim LH As Double()
        Dim X As Double
        Dim TopP As Double()
        Dim CrossLine As Line
        Dim V1 As Double
        Dim XR As Double
        Dim A As Pline
        Dim TextString As String
        Dim PL As Pline

        TextString = FeatureRoot.FeatureFlags.IdFindNum(358)


        ' Paper sizes are divided by ScaleK to get model lengths, because the conversion to
        ' drawing coordinates later multiplies by ScaleK.
        V1 = Datas.SetDWG.HZHeight
        ' The label length is estimated as 0.9 text heights per character plus one height of
        ' margin. For a 4-character string at height 3.5 this gives 0.9 × 4 × 3.5 + 3.5 =
        ' 16.1.
        XR = 0.9 * Len(TextString) * Datas.SetDWG.HZHeight + Datas.SetDWG.HZHeight

        CrossLine = New Line

        TopP = Nothing

        If LeftTopH Is Nothing And rightTopH Is Nothing Then
            Return
        End If

        ' A lone left hole sets the anchor two text heights toward Pt1. A lone right hole sets
        ' it one height toward Pt2. Two holes put it at their midpoint, with only X and Y
        ' filled.
        If LeftTopH IsNot Nothing And rightTopH Is Nothing Then
            TopP = Geometry.PointAtLine(2 * V1 / Datas.ScaleK, LeftTopH, TopHLine.Pt1)
        ElseIf LeftTopH Is Nothing And rightTopH IsNot Nothing Then
            TopP = Geometry.PointAtLine(V1 / Datas.ScaleK, rightTopH, TopHLine.Pt2)
        ElseIf LeftTopH IsNot Nothing And rightTopH IsNot Nothing Then
            TopP = New Double(2) {}
            TopP(0) = (LeftTopH(0) + rightTopH(0)) / 2
            TopP(1) = (LeftTopH(1) + rightTopH(1)) / 2
        End If

        ' The anchor's mileage on the centre curve, minus the beam start, gives the beam-local
        ' X used to fetch the cross line through it.
        X = Side.PlaneCenter.CenterCurve.GetMileageFormPoint(TopP, True) - Side.Datas.BeamStartSideX
        A = Side.GetCrossLine(X, False)

        ' The label line starts one text height from TopP and ends V1 + XR from it. It lies
        ' right of the cross line for positive hole positions and left for negative ones.
        If inf = False Then
            CrossLine.Pt1 = Geometry.RightPoint(A.Pt1, TopP, V1 / Datas.ScaleK)
            CrossLine.Pt2 = Geometry.RightPoint(A.Pt1, TopP, (V1 + XR) / Datas.ScaleK)
        Else
            CrossLine.Pt1 = Geometry.LeftPoint(A.Pt1, TopP, V1 / Datas.ScaleK)
            CrossLine.Pt2 = Geometry.LeftPoint(A.Pt1, TopP, (V1 + XR) / Datas.ScaleK)
        End If
        ' The start of the label line is cloned before AddText converts that line to drawing
        ' coordinates, so the leader ends at the label in beam coordinates.
        LH = CrossLine.Pt1.Clone()

        AddText(CrossLine, List)

        PL = New Pline

        ' With one hole the leader is a two-point line from the hole to the label start.
        If LeftTopH IsNot Nothing And rightTopH Is Nothing Then
            Dim APT As New Entity.Point()
            APT.Pt = LeftTopH.Clone()
            PL.Pts.Add(APT)
            APT = New Entity.Point()
            APT.Pt = LH.Clone()
            PL.Pts.Add(APT)
        ElseIf LeftTopH Is Nothing And rightTopH IsNot Nothing Then
            Dim APT As New Entity.Point()
            APT.Pt = rightTopH.Clone()
            PL.Pts.Add(APT)
            APT = New Entity.Point()
            APT.Pt = LH.Clone()
            PL.Pts.Add(APT)
        ElseIf LeftTopH IsNot Nothing And rightTopH IsNot Nothing Then
            Dim APT As New Entity.Point()
            APT.Pt = LeftTopH.Clone()
            PL.Pts.Add(APT)
            APT = New Entity.Point()
            APT.Pt = LH.Clone()
            PL.Pts.Add(APT)
            APT = New Entity.Point()
            APT.Pt = rightTopH.Clone()
            PL.Pts.Add(APT)
        End If

        DrawWaterHolePline(PL, List)

    End Sub


    ''' <summary>
    ''' Center arrives in beam coordinates. It is first mapped through the range's exchange,
    ''' then scaled and offset by BasePt.
    ''' </summary>
    Private Sub DrawWaterHoleCircle(ByVal Center As Double(), ByVal dia As Double, ByVal List As List)

        Dim R As New Circle()

        Center = Range.Exchange.CoodinatesExchange(Center)
        R.Center() = Entity.Point.ChangeCoordinates(Center, Datas.ScaleK, Datas.BasePt)
        ' The radius is scaled by ScaleK, the same factor applied to the centre.
        R.Radius = dia / 2 * Datas.ScaleK
        R.Layer = FeatureRoot.FeatureFlags.IdFindNum(368)

        List.Circles.Add(R)

    End Sub


    ''' <summary>
    ''' Applies the same two-step conversion as the circles, so leaders and holes line up on the
    ''' drawing.
    ''' </summary>
    Private Sub DrawWaterHolePline(ByVal Pl As Pline, ByVal List As List)

        Pl = Range.Exchange.CoodinatesExchange(Pl)
        Pl = Entity.Pline.ChangeCoordinates(Pl, Datas.ScaleK, Datas.BasePt)
        Pl.Layer = FeatureRoot.FeatureFlags.IdFindNum(388)


        List.PLines.Add(Pl)

    End Sub

    ''' <summary>
    ''' The label text is a prefix from the string table followed by the hole diameter. The line
    ''' is converted to drawing coordinates here, so callers pass it in beam coordinates.
    ''' </summary>
    Public Sub AddText(Line As Line, List As List)

        If FeatureRoot.FeatureFlags.GetFlag(240) = False Then
            Return
        End If


        Dim LineStyle1 As String
        Dim TextHeight As Double
        Dim d2 As Double
        Dim TextString As String

        TextHeight = Datas.SetDWG.HZHeight
        ' DimTextReplace formats the diameter for display. CDbl then needs that result to be
        ' numeric.
        d2 = CDbl(Datas.DimTextReplace(Me.WDia))

        LineStyle1 = FeatureRoot.FeatureFlags.IdFindNum(410)

        TextString = FeatureRoot.FeatureFlags.IdFindNum(420) & CStr(d2)

        Line = Me.Range.Exchange.CoodinatesExchange(Line)
        Line = Entity.Line.ChangeCoordinates(Line, Datas.ScaleK, Datas.BasePt)

        Dim Text As New TextAtLine(Line, Line.Pt1, TextHeight, LineStyle1, TextString)
        Text.HanZi = True
        Text.AddLine = True
        Text.AddList(List)
    End Sub


End Class

''' <summary>
''' Works out, for one cross-beam grid, the web boundary lines on each face of the grid for
''' every box the face passes through. It then chains them into single trimmers on VGrid that
''' the grid drawing is cut against.
''' </summary>
Public Class GridLines

    Public X0 As Double
    Public Thickness As Double
    Public VGrid As VGridLinePlaneTop
    Friend _spanIndex As Integer
    Friend _spanCount As Integer

    Public CenterLine As Pline
    Public CenterPt As Double()
    ''' <summary>
    ''' Arrays are indexed by box from left to right. Each "1" entry stays Nothing when there is
    ''' no chamfer or when it falls on the "0" line.
    ''' </summary>
    Public LeftLine0() As Pline
    Public LeftLine1() As Pline
    Public RightLine0() As Pline
    Public RightLine1() As Pline
    Public LeftTopCorner() As Pline
    Public LeftLowCorner() As Pline
    Public RightTopCorner() As Pline
    Public RightLowCorner() As Pline
    Public LeftTopHatchLine() As Line
    Public RightTopHatchLine() As Line
    Public LeftLowHatchLine() As Line
    Public RightLowHatchLine() As Line

    Private Datas As BeamData.Datas
    Private Cures As DataIO.Datas
    Private L0 As Double
    Private VSect As BeamData.vSection
    Private Side As PlaneSide
    Private Grid As DataGrid
    Private m_GrideNum As String
    Private m_PlaneLayer As String

    ''' <summary>
    ''' Only stores references. No geometry exists until GetGridLine runs.
    ''' </summary>
    Public Sub New(Edge As PlaneSide, Grid As DataGrid)
        Side = Edge
        Me.Datas = Side.Datas
        Me.Grid = Grid
        VSect = Me.Datas.vSection
    End Sub

    Public Property GrideNum() As String
        Get
            Return m_GrideNum
        End Get
        Set(value As String)
            m_GrideNum = value
        End Set
    End Property
    Public Property PlaneLayer() As String
        Get
            Return m_PlaneLayer
        End Get
        Set(value As String)
            m_PlaneLayer = value
        End Set
    End Property


    ''' <summary>
    ''' VGrid is rebuilt on every call. Its trim lines, centre line and chamfer settings have to
    ''' be set before GetWebLine, which reads them through GetLeftLine and GetRightLine.
    ''' </summary>
    Public Sub GetGridLine(TopWeb As TopWebLine, TopDeck As Boolean)
        If FeatureRoot.FeatureFlags.GetFlag(244) = False Then
            Return
        End If
        VGrid = New VGridLinePlaneTop(Side, Grid)
        ' The top deck uses the grid's tDx as chamfer width, otherwise bDx. GetWebLine drops
        ' the chamfer lines when this width is 0.001 or less.
        If TopDeck = True Then
            VGrid.CharmferWidth = Grid.tDx
        Else
            VGrid.CharmferWidth = Grid.bDx
        End If
        VGrid.CharmferDX = Grid.wDx
        VGrid.CharmferDY = Grid.wDy


        VGrid.CharmferDX = Grid.wDx
        VGrid.CharmferDY = Grid.wDy

        ' The grid is trimmed between the outer side edges of the left and right sides.
        VGrid.GetTrimLine(Side.LeftSide.SideEdge, DirectCast(Side.RightSide, SideLeftLine).SideEdge)
        VGrid.GetXLine(VGrid.CenterLine)

        GetWebLine(TopWeb)

    End Sub

    ''' <summary>
    ''' Runs only while the flag is false. It handles the left face at X0 - Thickness/2 and the
    ''' right face at X0 + Thickness/2, each kept 0.01 inside the beam.
    ''' </summary>
    Private Sub GetWebLine(ByVal TopWeb As TopWebLine)

        If FeatureRoot.FeatureFlags.GetFlag(248) Then
            Return
        End If


        Dim BoxIndex As Integer


        Dim Xi As Double
        Dim LastBoxIndex As Integer

        Dim TopLine0 As Pline
        Dim TopLine1 As Pline
        Dim LowLine0 As Pline
        Dim LowLine1 As Pline

        ' For X0 = 0.2 and Thickness = 0.6, the face would be at -0.1, so 0.01 is used to stay
        ' within the beam's web groups.
        Xi = Math.Max(0.01, Grid.X0 - Grid.Thickness / 2)

        ' The box count at this face sizes every left array. A count of 0 gives empty arrays,
        ' and the trimmers are then left untouched.
        LastBoxIndex = BeamData.WebGroup.GetMidBoxNum(Xi, Datas.WebGroups)

        ReDim LeftLine0(LastBoxIndex - 1)
        ReDim LeftLine1(LastBoxIndex - 1)
        ReDim LeftTopCorner(LastBoxIndex - 1)
        ReDim LeftLowCorner(LastBoxIndex - 1)

        TopLine0 = Nothing
        TopLine1 = Nothing
        LowLine0 = Nothing
        LowLine1 = Nothing

        For BoxIndex = 0 To LastBoxIndex - 1

            ' The ByRef lines are reused across boxes. A box whose webs are not found keeps
            ' the previous box's lines.
            GetTopLowPLine(Xi, BoxIndex, TopWeb, TopLine0, TopLine1, LowLine0, LowLine1)
            VGrid.GetLeftLine(TopLine0, LowLine0, TopLine1, LowLine1)

            If VGrid.LeftLine0 IsNot Nothing Then
                LeftLine0(BoxIndex) = VGrid.LeftLine0.Copy(False)
            End If
            ' Chamfer lines are kept only when a chamfer width is set.
            If VGrid.LeftLine1 IsNot Nothing And VGrid.CharmferWidth > 0.001 Then
                LeftLine1(BoxIndex) = VGrid.LeftLine1.Copy(False)
            End If

            LeftTopCorner(BoxIndex) = VGrid.LeftTopCornerLine
            LeftLowCorner(BoxIndex) = VGrid.LeftLowCornerLine

            ' A chamfer line lying on the plain web line adds nothing, so it is cleared. Later
            ' steps then fall back to LeftLine0.
            If LeftLine1(BoxIndex) IsNot Nothing Then
                If Pline.CoinSide(LeftLine0(BoxIndex), LeftLine1(BoxIndex)) Then
                    LeftLine1(BoxIndex) = Nothing
                End If
            End If

        Next

        ' Both trimmers start from the first box's plain line. Trimmer 1 switches to the
        ' chamfer line when the arrays hold one.
        If LeftLine0 IsNot Nothing AndAlso LeftLine0.Length > 0 Then
            VGrid.LeftTrimer0 = LeftLine0(0)
            VGrid.LeftTrimer1 = LeftLine0(0)
        End If

        If LeftLine1 IsNot Nothing AndAlso LeftLine1.Length > 0 AndAlso LeftLine1(0) IsNot Nothing Then
            VGrid.LeftTrimer1 = LeftLine1(0)
        End If

        ' Box lines are joined in order into one polyline. For trimmer 1, each box adds its
        ' chamfer line if it has one, or its plain line if not.
        For BoxIndex = 1 To LastBoxIndex - 1

            VGrid.LeftTrimer0 = Pline.LinkTwoPlines(VGrid.LeftTrimer0, LeftLine0(BoxIndex), False)
            If LeftLine1(BoxIndex) Is Nothing Then
                VGrid.LeftTrimer1 = Pline.LinkTwoPlines(VGrid.LeftTrimer1, LeftLine0(BoxIndex), False)
            Else
                VGrid.LeftTrimer1 = Pline.LinkTwoPlines(VGrid.LeftTrimer1, LeftLine1(BoxIndex), False)
            End If

        Next

        Dim RightLastBoxIndex As Integer

        ' The right face mirrors the left, clamped to 0.01 short of the beam length SumL.
        Xi = Math.Min(Datas.SizeData.SumL - 0.01, Grid.X0 + Grid.Thickness / 2)
        RightLastBoxIndex = BeamData.WebGroup.GetMidBoxNum(Xi, Datas.WebGroups)
        ReDim RightLine0(RightLastBoxIndex - 1)
        ReDim RightLine1(RightLastBoxIndex - 1)
        ReDim RightTopCorner(RightLastBoxIndex - 1)
        ReDim RightLowCorner(RightLastBoxIndex - 1)


        For BoxIndex = 0 To RightLastBoxIndex - 1

            GetTopLowPLine(Xi, BoxIndex, TopWeb, TopLine0, TopLine1, LowLine0, LowLine1)
            VGrid.GetRightLine(TopLine0, LowLine0, TopLine1, LowLine1)
            If VGrid.RightLine0 IsNot Nothing Then
                RightLine0(BoxIndex) = VGrid.RightLine0.Copy(False)
            End If
            If VGrid.RightLine1 IsNot Nothing And VGrid.CharmferWidth > 0.001 Then
                RightLine1(BoxIndex) = VGrid.RightLine1.Copy(False)
            End If

            RightTopCorner(BoxIndex) = VGrid.RightTopCornerLine
            RightLowCorner(BoxIndex) = VGrid.RightLowCornerLine

            If RightLine1(BoxIndex) IsNot Nothing Then
                If Pline.CoinSide(RightLine0(BoxIndex), RightLine1(BoxIndex)) Then
                    RightLine1(BoxIndex) = Nothing
                End If
            End If

        Next
        If RightLine0 IsNot Nothing AndAlso RightLine0.Length > 0 Then
            VGrid.RightTrimer0 = RightLine0(0)
            VGrid.RightTrimer1 = RightLine0(0)
        End If
        If RightLine1 IsNot Nothing AndAlso RightLine1.Length > 0 AndAlso RightLine1(0) IsNot Nothing Then
            VGrid.RightTrimer1 = RightLine1(0)
        End If
        For BoxIndex = 1 To RightLastBoxIndex - 1

            VGrid.RightTrimer0 = Pline.LinkTwoPlines(VGrid.RightTrimer0, RightLine0(BoxIndex), False)

            If RightLine1(BoxIndex) Is Nothing Then
                VGrid.RightTrimer1 = Pline.LinkTwoPlines(VGrid.RightTrimer1, RightLine0(BoxIndex), False)
            Else
                VGrid.RightTrimer1 = Pline.LinkTwoPlines(VGrid.RightTrimer1, RightLine1(BoxIndex), False)
            End If

        Next

        ' Each trimmer has its points tidied by ClearPt and is lengthened 10 units at both
        ' ends so it cuts fully. With more than one box its direction is reversed, and a
        ' single box keeps the original direction.
        If VGrid.LeftTrimer0 IsNot Nothing Then
            VGrid.LeftTrimer0 = VGrid.LeftTrimer0.ClearPt()
            VGrid.LeftTrimer0 = VGrid.LeftTrimer0.Extend(10, 10)
            If LastBoxIndex > 1 Then
                VGrid.LeftTrimer0 = VGrid.LeftTrimer0.Opposite()
            End If
        End If
        If VGrid.LeftTrimer1 IsNot Nothing Then
            VGrid.LeftTrimer1 = VGrid.LeftTrimer1.ClearPt()
            VGrid.LeftTrimer1 = VGrid.LeftTrimer1.Extend(10, 10)
            If LastBoxIndex > 1 Then
                VGrid.LeftTrimer1 = VGrid.LeftTrimer1.Opposite()
            End If
        End If

        If VGrid.RightTrimer0 IsNot Nothing Then
            VGrid.RightTrimer0 = VGrid.RightTrimer0.ClearPt()
            VGrid.RightTrimer0 = VGrid.RightTrimer0.Extend(10, 10)
            If RightLastBoxIndex > 1 Then
                VGrid.RightTrimer0 = VGrid.RightTrimer0.Opposite()
            End If
        End If
        If VGrid.RightTrimer1 IsNot Nothing Then
            VGrid.RightTrimer1 = VGrid.RightTrimer1.ClearPt()
            VGrid.RightTrimer1 = VGrid.RightTrimer1.Extend(10, 10)
            If RightLastBoxIndex > 1 Then
                VGrid.RightTrimer1 = VGrid.RightTrimer1.Opposite()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the webs whose X range holds Xi, with a 0.01 margin, and counts them in order. Box
    ''' BoxIndex then lies between the right lines of web number BoxIndex and the left lines of
    ''' web number BoxIndex + 1.
    ''' </summary>
    Public Shared Sub GetTopLowPLine(Xi As Double, BoxIndex As Integer,
                                     TopWeb As TopWebLine,
                                     ByRef TopLine0 As Pline,
                                     ByRef TopLine1 As Pline,
                                     ByRef LowLine0 As Pline,
                                     ByRef LowLine1 As Pline)

        If FeatureRoot.FeatureFlags.GetFlag(252) = False Then
            Return
        End If


        Dim LastBoxIndex = BeamData.WebGroup.GetMidBoxNum(Xi, TopWeb.BeamDatas.WebGroups)
        Dim j As Integer
        Dim i As Integer = 0

        For j = 0 To UBound(TopWeb.WebCenterPline)
            ' Because of the 0.01 margin, a web ending within 0.01 of Xi is not counted. This
            ' shifts which webs the box indices refer to.
            If Xi >= TopWeb.WebCenterPline(j).StartX + 0.01 And Xi <= TopWeb.WebCenterPline(j).EndX - 0.01 Then
                If i = BoxIndex Then
                    If TopWeb.RightPLine0(j) IsNot Nothing Then
                        ' Each line is lengthened 100 units at both ends so VGrid can
                        ' intersect it with the grid lines.
                        TopLine0 = TopWeb.RightPLine0(j).Extend(100, 100)

                    End If
                    If TopWeb.RightPLine1(j) IsNot Nothing Then
                        TopLine1 = TopWeb.RightPLine1(j).Extend(100, 100)

                    End If
                End If

                ' The low lines come from the next web counted, which closes the box on its
                ' other side. When there is no such web, LowLine0 and LowLine1 keep their
                ' incoming values.
                If i = BoxIndex + 1 Then
                    If TopWeb.LeftPLine0(j) IsNot Nothing Then
                        LowLine0 = TopWeb.LeftPLine0(j).Extend(100, 100)

                    End If
                    If TopWeb.LeftPLine1(j) IsNot Nothing Then
                        LowLine1 = TopWeb.LeftPLine1(j).Extend(100, 100)

                    End If
                End If

                i = i + 1
            End If
        Next

    End Sub

End Class
