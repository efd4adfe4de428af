''' <summary>
''' Holds the pier's top beam: the section data read from the pier, one solid unit per pair of
''' sections, and the combined solid. The constructor builds all three. The other methods derive
''' bounding boxes, outline polylines, and lateral and front edge lines from those members.
''' </summary>
Public Class TopBeamSolid
    Public Size As DataBeam
    ''' <summary>
    ''' One unit per plane-section pair from Size. It stays Nothing when there are no sections,
    ''' and most methods below exit early on that. Only Solids(0) is read by the bounding-box
    ''' and top-outline methods.
    ''' </summary>
    Public Solids As List(Of Shape.SolidUnit)
    Public Solid As Shape.Solid
    Dim PM As PierMain
    Public Sub New(DataM As PierMain)
        PM = DataM
        Size = New DataBeam(DataM)
        Size.Input()
        ' With no sections, Solids and Solid are left Nothing, which is what the Nothing
        ' checks in the other methods test for.
        If Size.SecCount = 0 Then Exit Sub
        Solids = Me.GetSolid
        Solid = New Shape.Solid(Solids)
    End Sub
    ''' <summary>
    ''' These five values are never set inside this class. A caller must set them before calling
    ''' GeFrontLines, because GetRoadSide and the top-line check read them.
    ''' </summary>
    Public Property TopCenterY As Double
    Public Property TopLeftY As Double
    Public Property TopRightY As Double
    Public Property LeftHalfGap As Double
    Public Property RightHalfGap As Double
    ''' <summary>
    ''' 获取顶面平行于X轴的外包和
    ''' </summary>
    Public Sub GetTopBoundBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        ' On early exit MinPt and MaxPt are left exactly as the caller passed them, possibly
        ' Nothing.
        If Solids Is Nothing Then Exit Sub
        Dim iStPt(), iEnPt(), jStPt(), jEnPt() As Double
        Dim iPl As Entity.Pline = Solids(0).PLineI
        Dim jPl As Entity.Pline = Solids(0).PLineJ
        iStPt = iPl.GetMinPt.Pt
        jStPt = jPl.GetMinPt.Pt
        iEnPt = iPl.GetMaxPt.Pt
        jEnPt = jPl.GetMaxPt.Pt

        ' ReDim hands the caller new three-element arrays rather than filling the ones passed
        ' in.
        ReDim MinPt(2)
        ReDim MaxPt(2)

        MinPt(0) = Math.Min(iStPt(0), jStPt(0))
        MinPt(1) = Math.Min(iStPt(1), jStPt(1))
        MinPt(2) = Math.Min(iStPt(2), jStPt(2))

        MaxPt(0) = Math.Max(iEnPt(0), jEnPt(0))
        MaxPt(1) = Math.Max(iEnPt(1), jEnPt(1))
        MaxPt(2) = Math.Max(iEnPt(2), jEnPt(2))

    End Sub
    ''' <summary>
    ''' 获取侧面中线到底面间的距离
    ''' </summary>
    Public Function GetLateralCenterHeight()
        Dim TopLine As Entity.Line = GetLateralTopLine()
        Dim BotLine As Entity.Line = GetLateralBottomLine()
        ' Both edge lines are sampled at x = 0, so the result is the vertical gap between them
        ' there.
        Dim TopY As Double = TopLine.GetMidYFromX(0)
        Dim BotY As Double = BotLine.GetMidYFromX(0)
        Return TopY - BotY
    End Function
    ''' <summary>
    ''' 获取侧面上边缘线
    ''' </summary>
    Public Function GetLateralTopLine() As Entity.Line
        If Solids Is Nothing Then Return Nothing
        Dim MinPt(), MaxPt() As Double
        MinPt = Nothing
        MaxPt = Nothing
        ' The box's Y range (index 1) becomes the horizontal extent of the lateral top line.
        GetTopBoundBox(MinPt, MaxPt)
        Dim tLine As New Entity.Line
        tLine.Pt1(0) = MinPt(1)
        ' The height is (coordinate + Z0) × Slope0 of the first input section. For example,
        ' MinPt(1) = -2, Z0 = 5 and Slope0 = 0.02 give 3 × 0.02 = 0.06.
        tLine.Pt1(1) = (MinPt(1) + Me.Size.InputSec(0).Z0) * Me.Size.InputSec(0).Slope0
        tLine.Pt2(0) = MaxPt(1)
        tLine.Pt2(1) = (MaxPt(1) + Me.Size.InputSec(0).Z0) * Me.Size.InputSec(0).Slope0
        Return tLine
    End Function
    ''' <summary>
    ''' 获取侧面下边缘线
    ''' </summary>
    Public Function GetLateralBottomLine() As Entity.Line
        If Solids Is Nothing Then Return Nothing
        Dim PLns As List(Of Entity.Line) = Nothing
        Dim PLs As List(Of Entity.Pline) = Nothing
        ' The lateral lines come from the combined solid, not from Solids. PLns stays Nothing
        ' if Solid is Nothing.
        Me.GeLateralLines(PLns, PLs)

        ' Picks the line whose lower endpoint is lowest. Only endpoints below the starting
        ' 1000 qualify, and because the comparison is strict, the first of tied lines is kept.
        Dim tY As Double = 1000
        Dim tL As Entity.Line = Nothing
        For i = 0 To PLns.Count - 1
            Dim tY0 As Double = Math.Min(PLns(i).Pt1(1), PLns(i).Pt2(1))
            If Not (tY0 < tY) Then Continue For
            tY = tY0
            tL = PLns(i)
        Next
        ' Both endpoints are cloned before the swap, so Pt1 and Pt2 never share one array.
        ' After the swap Pt1 holds the smaller x.
        Dim MinPt() As Double = tL.Pt1.Clone
        Dim MaxPt() As Double = tL.Pt2.Clone
        If MaxPt(0) < MinPt(0) Then
            tL.Pt1 = MaxPt.Clone
            tL.Pt2 = MinPt.Clone
        End If
        Return tL
    End Function
    Public Sub GetTopPline(ByRef PLs As List(Of Entity.Pline), ByRef Lis As List(Of Entity.Line), Optional ByRef MinPt() As Double = Nothing, Optional ByRef MaxPt() As Double = Nothing)
        If Solids Is Nothing Then Exit Sub
        Dim iStPt(), iEnPt(), jStPt(), jEnPt() As Double
        Dim iPl As Entity.Pline = Solids(0).PLineI
        Dim jPl As Entity.Pline = Solids(0).PLineJ
        iStPt = iPl.GetMinPt.Pt
        jStPt = jPl.GetMinPt.Pt
        iEnPt = iPl.GetMaxPt.Pt
        jEnPt = jPl.GetMaxPt.Pt

        ReDim MinPt(2)
        ReDim MaxPt(2)

        MinPt(0) = Math.Min(iStPt(0), jStPt(0))
        MinPt(1) = Math.Min(iStPt(1), jStPt(1))
        MinPt(2) = Math.Min(iStPt(2), jStPt(2))

        MaxPt(0) = Math.Max(iEnPt(0), jEnPt(0))
        MaxPt(1) = Math.Max(iEnPt(1), jEnPt(1))
        MaxPt(2) = Math.Max(iEnPt(2), jEnPt(2))

        ' Lis stays Nothing when the two outlines coincide, so callers must check it before
        ' use.
        Lis = Nothing

        PLs = New List(Of Entity.Pline)
        PLs.Add(iPl)
        ' Coinciding outlines yield a single polyline and no connecting edges.
        If Not Entity.Pline.CoinSide(iPl, jPl) Then
            PLs.Add(jPl)
            Lis = New List(Of Entity.Line)
            ' Vertices are paired by index up to the shorter outline. For example, 8 and 10
            ' vertices give 8 connecting lines, and the last two J vertices are left unjoined.
            Dim n As Integer = Math.Min(iPl.Pts.Count, jPl.Pts.Count)
            For i = 0 To n - 1
                Dim tL As New Entity.Line
                tL.Pt1 = iPl.Pts(i).Pt.Clone
                tL.Pt2 = jPl.Pts(i).Pt.Clone
                Lis.Add(tL)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Copies the solid's lateral arrays into new lists. If Solid is Nothing, the ByRef
    ''' arguments are left untouched.
    ''' </summary>
    Public Sub GeLateralLines(ByRef Lines As List(Of Entity.Line), ByRef PLines As List(Of Entity.Pline))
        If Me.Solid Is Nothing Then Exit Sub
        Lines = New List(Of Entity.Line)
        PLines = New List(Of Entity.Pline)
        ' GetLateralLine is called before LateralXLine and LateralVLine are read.
        Me.Solid.GetLateralLine(True)
        Dim tLines() As Entity.Line = Me.Solid.LateralXLine
        Dim tPLines() As Entity.Pline = Me.Solid.LateralVLine
        For i = 0 To UBound(tLines)
            Lines.Add(tLines(i))
        Next
        For i = 0 To UBound(tPLines)
            PLines.Add(tPLines(i))
        Next
    End Sub

    Public Sub GeFrontLines(ByRef Lines As List(Of Entity.Line), ByRef PLines As List(Of Entity.Pline))
        If Me.Solid Is Nothing Then Exit Sub
        Lines = New List(Of Entity.Line)
        PLines = New List(Of Entity.Pline)
        ' GetFrontLine is called before FrontXLine and FrontVLine are read.
        Me.Solid.GetFrontLine()
        Dim tLines() As Entity.Line = Me.Solid.FrontXLine
        Dim tPLines() As Entity.Pline = Me.Solid.FrontVLine

        Dim RoadSide As Entity.Pline = GetRoadSide()
        Dim tpl1 As Entity.Pline
        For i = 0 To UBound(tPLines)
            ' Each vertical polyline is trimmed against the road-side step line. Pieces that
            ' come back Nothing are dropped.
            tpl1 = Entity.GetTrim.TrimLeft(tPLines(i), RoadSide, False)
            If tpl1 IsNot Nothing Then
                PLines.Add(tpl1)
            End If
        Next
        ' When the left and right tops differ by more than 0.01, the first horizontal line is
        ' left out of the front view.
        If Math.Abs(TopLeftY - TopRightY) > 0.01 Then tLines(0) = Nothing

        Dim tl As Entity.Line
        For i = 0 To UBound(tLines)
            tl = Entity.GetTrim.TrimLeft(tLines(i), RoadSide, False)
            If tl IsNot Nothing Then
                tl.Layer = CadDxf.GVar.GetLayerName(116)
                Lines.Add(tl)
            End If
        Next

        ' The outermost vertical polylines are lengthened by 10 at both ends so they cross the
        ' road side and can bound it.
        Dim L1Extend As Entity.Pline = tPLines(0).Extend(10, 10)
        Dim L2Extend As Entity.Pline = tPLines(UBound(tPLines)).Extend(10, 10)
        ' The road side is cut between the first and last vertical lines, moved to layer 119,
        ' and returned with the other polylines.
        RoadSide = Entity.GetTrim.TrimRight(RoadSide, L1Extend, False)
        RoadSide = Entity.GetTrim.TrimLeft(RoadSide, L2Extend, False)
        RoadSide.Layer = CadDxf.GVar.GetLayerName(119)
        PLines.Add(RoadSide)
    End Sub
    ''' <summary>
    ''' Builds an open step polyline from x = -100 to x = 100, with a drop equal to |TopLeftY −
    ''' TopRightY|. For example, TopLeftY = 3, TopRightY = 2.5 and LeftHalfGap = 0.2 give
    ''' (-100,0), (-0.2,0), (-0.2,-0.5), (100,-0.5).
    ''' </summary>
    Private Function GetRoadSide()
        Dim PL As Entity.Pline
        PL = New Entity.Pline
        ' When the left top is higher, the step sits at -LeftHalfGap. Otherwise, including
        ' equal tops, it sits at +RightHalfGap.
        If TopLeftY > TopRightY Then
            Dim tPt As Entity.Point
            tPt = New Entity.Point
            tPt.Pt(0) = -100
            tPt.Pt(1) = 0
            PL.Pts.Add(tPt)

            tPt = New Entity.Point
            tPt.Pt(0) = -LeftHalfGap
            tPt.Pt(1) = 0
            PL.Pts.Add(tPt)

            tPt = New Entity.Point
            tPt.Pt(0) = -LeftHalfGap
            tPt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            PL.Pts.Add(tPt)

            tPt = New Entity.Point
            tPt.Pt(0) = 100
            tPt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            PL.Pts.Add(tPt)
        Else
            Dim tPt As Entity.Point
            tPt = New Entity.Point
            tPt.Pt(0) = -100
            tPt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            PL.Pts.Add(tPt)

            tPt = New Entity.Point
            tPt.Pt(0) = RightHalfGap
            tPt.Pt(1) = -Math.Abs(TopLeftY - TopRightY)
            PL.Pts.Add(tPt)

            tPt = New Entity.Point
            tPt.Pt(0) = RightHalfGap
            tPt.Pt(1) = 0
            PL.Pts.Add(tPt)

            tPt = New Entity.Point
            tPt.Pt(0) = 100
            tPt.Pt(1) = 0
            PL.Pts.Add(tPt)
        End If
        Return PL
    End Function
    ''' <summary>
    ''' For each plane section, the SecI and SecJ outlines are paired with their Y0 and Slope0
    ''' values to form one solid unit, in section order. Returns Nothing when there are no
    ''' sections.
    ''' </summary>
    Public Function GetSolid() As List(Of Shape.SolidUnit)
        Dim PlaneSecs As List(Of DataIO.PlaneSetion) = Size.GetPlaneSection
        If PlaneSecs Is Nothing OrElse PlaneSecs.Count = 0 Then Return Nothing

        Dim ShapeSolids As New List(Of Shape.SolidUnit)
        For i = 0 To PlaneSecs.Count - 1
            Dim iPl As Entity.Pline = GetSectionPline(PlaneSecs(i).SecI)
            Dim jPl As Entity.Pline = GetSectionPline(PlaneSecs(i).SecJ)
            Dim tSliUnit As New Shape.SolidUnit(iPl, jPl, PlaneSecs(i).SecI.Y0, PlaneSecs(i).SecJ.Y0, PlaneSecs(i).SecI.Slope0, PlaneSecs(i).SecJ.Slope0)
            ShapeSolids.Add(tSliUnit)
        Next
        Return ShapeSolids
    End Function
    ''' <summary>
    ''' Turns one section into a closed outline centred at (X0, Z0). A positive Dz0 gives an
    ''' eight-point chamfered shape; otherwise the result is a four-corner shape whose corners
    ''' carry radii.
    ''' </summary>
    Private Function GetSectionPline(Sec As DataIO.TopBeamSecton) As Entity.Pline
        Dim tCurve As Shape.Curve = New Shape.Curve
        tCurve.Corner = New List(Of Shape.CornerPt)
        ' Points run anticlockwise from the lower left side. For example, Width0 = 2, Height0
        ' = 1, X0 = Z0 = 0, Dx0 = 0.2 and Dz0 = 0.1 give (-1,-0.4), (-0.8,-0.5), (0.8,-0.5),
        ' (1,-0.4), (1,0.4), (0.8,0.5), (-0.8,0.5), (-1,0.4).
        If Sec.Dz0 > 0 Then
            Dim tPt As Shape.CornerPt

            tPt = New Shape.CornerPt
            tPt.Pt(0) = -Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = -Sec.Height0 / 2 + Sec.Z0 + Sec.Dz0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = -Sec.Width0 / 2 + Sec.X0 + Sec.Dx0
            tPt.Pt(1) = -Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = Sec.Width0 / 2 + Sec.X0 - Sec.Dx0
            tPt.Pt(1) = -Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = -Sec.Height0 / 2 + Sec.Z0 + Sec.Dz0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = Sec.Height0 / 2 + Sec.Z0 - Sec.Dz0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = Sec.Width0 / 2 + Sec.X0 - Sec.Dx0
            tPt.Pt(1) = Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = -Sec.Width0 / 2 + Sec.X0 + Sec.Dx0
            tPt.Pt(1) = Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = -Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = Sec.Height0 / 2 + Sec.Z0 - Sec.Dz0
            tPt.Radius = 0
            tCurve.Corner.Add(tPt)
            tCurve.Closed = True
        Else
            ' The four corners also run anticlockwise, from bottom-left, and each corner's
            ' radius is passed on to GetPLine.
            Dim tPt As Shape.CornerPt
            tPt = New Shape.CornerPt
            tPt.Pt(0) = -Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = -Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = Sec.Dz0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = -Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = Sec.Dz0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = Sec.Dz0
            tCurve.Corner.Add(tPt)

            tPt = New Shape.CornerPt
            tPt.Pt(0) = -Sec.Width0 / 2 + Sec.X0
            tPt.Pt(1) = Sec.Height0 / 2 + Sec.Z0
            tPt.Radius = Sec.Dz0
            tCurve.Corner.Add(tPt)
            tCurve.Closed = True
        End If

        ' 0.1 is the same argument the side-line properties below pass to GetPLine.
        Return tCurve.GetPLine(0.1)
    End Function
End Class
''' <summary>
''' Adds a second pair of elevation curves (L3 and L4) to the PierFront pair (L1 and L2). All
''' four are stored as files in the pier's data folder.
''' </summary>
Public Class AbutmentLateral
    Inherits PierFront
    Public LeftDataA As Shape.Curve
    Public RightDataA As Shape.Curve
    Public Sub New(PierMain As PierMain)
        MyBase.New(PierMain)
    End Sub

    ''' <summary>
    ''' Each path is the data path plus a backslash and a fixed file name.
    ''' </summary>
    Public Overrides ReadOnly Property LeftFileID As String
        Get
            Return Me.PierMain.GetDataPath & "\立面线L1.LY"
        End Get
    End Property

    Public Overrides ReadOnly Property RightFileID As String
        Get
            Return Me.PierMain.GetDataPath & "\立面线L2.LY"
        End Get
    End Property

    Public ReadOnly Property LeftFileIDa As String
        Get
            Return Me.PierMain.GetDataPath & "\立面线L3.LY"
        End Get
    End Property

    Public ReadOnly Property RightFileIDa As String
        Get
            Return Me.PierMain.GetDataPath & "\立面线L4.LY"
        End Get
    End Property

    ''' <summary>
    ''' Converts the curve anew on every access. GetGeometry must run first, or LeftDataA is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LeftSideLineA As Entity.Pline
        Get
            Return LeftDataA.GetPLine(0.1)
        End Get
    End Property

    Public ReadOnly Property RightSideLineA As Entity.Pline
        Get
            Return RightDataA.GetPLine(0.1)
        End Get
    End Property
    ''' <summary>
    ''' The left line is reversed, so the outline runs back along the left curve and then
    ''' forward along the right one. The result is not closed.
    ''' </summary>
    Public Function GetOutLineA() As Entity.Pline
        Dim tLeftLine As Entity.Pline = LeftSideLineA.Opposite
        Dim tRightLine As Entity.Pline = RightSideLineA

        Dim tLine As New Entity.Pline
        tLine.Pts = New List(Of Entity.Point)
        For i = 0 To tLeftLine.PtNum - 1
            tLine.Pts.Add(tLeftLine.Pts(i))
        Next
        For i = 0 To tRightLine.PtNum - 1
            tLine.Pts.Add(tRightLine.Pts(i))
        Next
        Return tLine
    End Function
    ''' <summary>
    ''' Loads all four curves. This must run before the side-line properties, GetOutLineA or
    ''' WriteGeometry use them.
    ''' </summary>
    Public Overrides Sub GetGeometry()
        LeftData = New Shape.Curve()
        LeftData.Input(LeftFileID)
        RightData = New Shape.Curve()
        RightData.Input(RightFileID)

        LeftDataA = New Shape.Curve()
        LeftDataA.Input(LeftFileIDa)
        RightDataA = New Shape.Curve()
        RightDataA.Input(RightFileIDa)
    End Sub
    ''' <summary>
    ''' Each curve is marked open before it is written, so all four files always store open
    ''' curves.
    ''' </summary>
    Public Overrides Sub WriteGeometry()
        LeftData.Closed = False
        LeftData.Write(LeftFileID)
        RightData.Closed = False
        RightData.Write(RightFileID)

        LeftDataA.Closed = False
        LeftDataA.Write(LeftFileIDa)
        RightDataA.Closed = False
        RightDataA.Write(RightFileIDa)
    End Sub
End Class
