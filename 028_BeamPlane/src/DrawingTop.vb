Imports BeamData
Imports Entity
Imports Block
Imports BeamVertical
Imports DataIO
Imports SystemData
Imports FormSet
Imports BeamVertical.VerticalShell
Imports Maths.Geometry

''' <summary>
''' Holds one drawing range of the beam's top plan and writes its CAD entities into the Output list.
''' The edge properties below are Overridable so a derived drawer can supply other edge lines to the
''' same drawing steps.
''' </summary>
Public Class DrawingTop
    Friend Edge As PlaneSide
    Friend Data As BeamData.Datas
    Friend Plane As PlaneTop
    Friend Range As DrawingRangeP

    ''' <summary>
    ''' The two optional cut-line sets that DrawingSawPLine adds on OutLineLayer, trimmed to the
    ''' range. A Nothing array is skipped.
    ''' </summary>
    Friend SawPLines0() As Pline
    Friend SawPLines1() As Pline
    Friend SystemSettings As SystemData.Datas

    ''' <summary>
    ''' Stores the plane, range and cut lines, and takes the settings, edge geometry and beam data
    ''' from the PlaneTop, so the plane must already have its Beam and Edge set.
    ''' </summary>
    Public Sub New(ByVal SawPLine0() As Pline, ByVal SawPLine1() As Pline, ByVal PlaneTop As PlaneTop, ByVal Range As DrawingRangeP)
        Me.SawPLines0 = SawPLine0
        Me.SawPLines1 = SawPLine1
        Me.Plane = PlaneTop
        Me.Range = Range
        Me.SystemSettings = PlaneTop.Beam.MySys
        Me.Output = Output
        Me.Edge = PlaneTop.Edge
        Me.Data = Edge.Datas
        ' Writes into the shared Range object, so every later AddList call on this range sees the
        ' trim side chosen by hTrimLeft.
        Me.Range.TrimLeft = Me.hTrimLeft
    End Sub
    ''' <summary>
    ''' False only when the range is the LeftSide or MidRight part and True for every other part.
    ''' For example, a RightSide range gets TrimLeft = True.
    ''' </summary>
    Overridable ReadOnly Property hTrimLeft() As Boolean
        Get
            If Range.DwgPRange = DrawingPlanePart.绘左侧一半 Or Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Property SymmetryY As Boolean '绘制Y对称线
    Public Property PlaneLayer As String '绘制围区图层
    Public Property VerticalTrim As Boolean '打断加劲杆与水平线交点是否需要打断
    Public Property OutLineLayer As String '绘制外边线图层
    Public Property InLineLayerA As String '绘制某一侧内边线图层
    Public Property InLineLayerB As String '绘制另一侧内边线图层
    ''' <summary>
    ''' The height used for the outer vertical dimensions. GetDim places its second dimension row
    ''' one DimSpace below it, and DrawingXLine extends the axis lines by this value plus 6.
    ''' </summary>
    Public Property TopOutDimHeight As Double

    ''' <summary>
    ''' The outermost left edge line. When it is Nothing, the extra edge lines and sloped end pieces
    ''' are not drawn.
    ''' </summary>
    Overridable ReadOnly Property LastLeftEdge() As Pline
        Get
            Return Plane.Edge.LeftSide.LastSideEdge
        End Get
    End Property
    ''' <summary>
    ''' DirectCast needs RightSide to be a SideLeftLine, or the cast throws an InvalidCastException.
    ''' The same holds for the other right-side properties.
    ''' </summary>
    Overridable ReadOnly Property LastRightEdge() As Pline
        Get
            Return DirectCast(Plane.Edge.RightSide, SideLeftLine).LastSideEdge
        End Get
    End Property
    Overridable ReadOnly Property LeftEdge() As Pline
        Get
            Return Plane.Edge.LeftSide.SideEdge0
        End Get
    End Property
    Overridable ReadOnly Property RightEdge() As Pline
        Get
            Return DirectCast(Plane.Edge.RightSide, SideLeftLine).SideEdge0
        End Get
    End Property
    Overridable ReadOnly Property LeftWebSide() As Pline
        Get
            Return Plane.Edge.LeftSide.TopWebSide0
        End Get
    End Property
    Overridable ReadOnly Property RightWebSide() As Pline
        Get
            Return DirectCast(Plane.Edge.RightSide, SideLeftLine).TopWebSide0
        End Get
    End Property
    ''' <summary>
    ''' The list every drawing step writes to. Drawing sets it, so GetDim and DimInner, which also
    ''' write to it, belong after a Drawing call.
    ''' </summary>
    Friend Output As List
    '此方法供总图围区使用
    Public Sub Drawing(ByVal List As List, ByVal DrawingAll As Boolean, ByVal AddHole As Boolean)
        ' Output is set first because every drawing step below adds to this field rather than to
        ' the parameter. The range's HTrim line is added as an entity of its own.
        Output = List
        List.PLines.Add(Range.HTrim)
        DrawingSawPLine()
        '绘制外边线
        DrawingXBLine()
        '绘制轴线块
        DrawingGrid()
        '绘制x轴
        DrawingXLine(Range.StartX - Data.SizeData.LeftGap, Range.EndX + Data.SizeData.RightGap)
        ' The end cut lines come from DrawingXBLine above, and this step adds the edge and web
        ' lines that run along the beam, followed by the deck level-change lines.
        DrawingOutLine(List, AddHole)
        '绘制内边线
        DrawingWebLine(DrawingAll)
        '绘制边横肋板内边线
        DrawingWebStLine(DrawingAll)
        '写围区及打标
        DrawSectionTitle()
    End Sub
    ''' <summary>
    ''' Adds the outer vertical dimensions in two rows, at TopOutDimHeight and one DimSpace lower,
    ''' and then the side dimensions from LeftD and RightD.
    ''' </summary>
    Overridable Sub GetDim(ByVal LeftD As Double, ByVal RightD As Double, ByVal DrawingAll As Boolean)
        Dim Tdim As DimTopVertical
        Tdim = New DimTopVertical(Edge, Me.Range)
        Dim TSide As New DimTopSide(Me.Range, Plane)
        Tdim.GetDim(Me.TopOutDimHeight, Me.TopOutDimHeight - SystemSettings.DimSpace, Output, DrawingAll)

        TSide.GetDim(LeftD, RightD, Output)
    End Sub
    ''' <summary>
    ''' Adds the inner dimensions measured between the two web side lines given by the Overridable
    ''' web properties.
    ''' </summary>
    Overridable Sub DimInner()
        Dim TD As New DimTopInner(Plane, Range, Output)
        TD.GetDim(LeftWebSide, RightWebSide)
    End Sub
    ''' <summary>
    ''' Both arrays are drawn the same way, with each line clipped between the range's left and
    ''' right trims.
    ''' </summary>
    Public Sub DrawingSawPLine()
        If Not SawPLines0 Is Nothing Then
            For I As Integer = 0 To UBound(SawPLines0)
                Range.AddList(Me.Output, SawPLines0(I), OutLineLayer, Range.LeftTrim, Range.RightTrim)
            Next
        End If
        If Not SawPLines1 Is Nothing Then
            For I As Integer = 0 To UBound(SawPLines1)
                Range.AddList(Me.Output, SawPLines1(I), OutLineLayer, Range.LeftTrim, Range.RightTrim)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Edge and web lines are clipped to the range's trims, except at a beam end. There the clip
    ''' line becomes the beam's own end cut line, so the line stops at the real end.
    ''' </summary>
    Public Overridable Sub DrawingOutLine(ByVal List As List, ByVal AddHole As Boolean)
        Dim HTrim As Pline = Me.Range.HTrim
        Dim LTrim As Pline = Range.LeftTrim
        Dim RTrim As Pline = Range.RightTrim
        ' The 0.1 tolerance treats a range that starts within 0.1 of zero as the beam start. With
        ' StartX = 0.05, the start cut line is used instead of Range.LeftTrim.
        If Range.StartX < 0.1 Then
            LTrim = Edge.StartEndSide.StartZSide.Extend(10, 10)
        End If
        ' This is the same test at the far end, against the total length SumL. For example, with
        ' SumL = 60000, an EndX of 59999.95 counts as the end.
        If Range.EndX > Edge.Datas.SizeData.SumL - 0.1 Then
            RTrim = Edge.StartEndSide.EndZSide.Extend(10, 10)
        End If
        ' The optional outermost edges go on a fixed layer name, not on OutLineLayer.
        If Not Me.LastLeftEdge Is Nothing Then Range.AddList(List, LastLeftEdge, "围区边线", LTrim, RTrim)
        If Not Me.LastRightEdge Is Nothing Then Range.AddList(List, LastRightEdge, "围区边线", LTrim, RTrim)
        Dim Pl As Pline = LeftEdge.To2D()
        Range.AddList(List, Pl, OutLineLayer, LTrim, RTrim)

        Pl = RightEdge.To2D
        Range.AddList(List, Pl, OutLineLayer, LTrim, RTrim)

        Pl = LeftWebSide.To2D
        Range.AddList(List, Pl, InLineLayerA, LTrim, RTrim)

        Pl = RightWebSide.To2D
        Range.AddList(List, Pl, InLineLayerA, LTrim, RTrim)
        '绘制甲板板单块
        DrawingDeckVLine(List)
    End Sub
    '打标围区名字
    Friend Overridable Sub DrawSectionTitle()
        ' The title is placed on the cross line at the middle of the range. Its X value is (StartX
        ' + EndX) / 2.
        Dim CrossLine As Pline = Edge.GetCrossLine((Range.StartX + Range.EndX) / 2, False)

        Dim TitlePt As Double()
        ' A RightSide range takes its title point from the centre line and every other part from
        ' the left edge. The upward shift, 5 or 24, is added after scaling, so it is in drawing
        ' units.
        If Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
            TitlePt = Cross.GetIntersection(CrossLine, Edge.CenterLine)
            TitlePt = Range.Exchange.CoodinatesExchange(TitlePt)
            TitlePt = Point.ChangeCoordinates(TitlePt, SystemSettings.ScaleK, SystemSettings.BasePt)
            TitlePt(1) = TitlePt(1) + 5
        Else
            TitlePt = Cross.GetIntersection(CrossLine, LeftEdge)
            TitlePt = Range.Exchange.CoodinatesExchange(TitlePt)
            TitlePt = Point.ChangeCoordinates(TitlePt, SystemSettings.ScaleK, SystemSettings.BasePt)
            TitlePt(1) = TitlePt(1) + 24
        End If
        ' The title is left aligned at the computed point, on PlaneLayer.
        Dim MTitle As New SectionTitle(TitlePt, PlaneLayer, SystemSettings.SetDWG.TitleHeight, SystemSettings.SetDWG.DimTextH, 1000 / SystemSettings.ScaleK, 0.6)
        MTitle.TextType = TitleTextType.全中文
        MTitle.AddList(Me.Output)
    End Sub
    '-------------------------------
    '绘制外边线两侧截面线`斜隔舱板
    '-------------------------------
    Private Sub DrawingXBLine()
        '绘制外边线及两侧截面线
        If Range.StartX < 0.01 Then
            Dim StartSideZLine As Pline = Edge.StartEndSide.StartZSide.Extend(10, 10)
            ' The end cut line is extended by 10 so it still meets both edges, and it is then
            ' trimmed to the part between them.
            Dim Hpl As Pline = GetTrim.Trim(StartSideZLine, LeftEdge.Extend(11, 11), RightEdge.Extend(11, 11))
            '切割HTrim
            Hpl = Me.Range.GetHTrim(Hpl)
            If Not Hpl Is Nothing Then
                Hpl = Me.Range.Exchange.CoodinatesExchange(Hpl)
                Hpl = Pline.ChangeCoordinates(Hpl, SystemSettings.ScaleK, SystemSettings.BasePt)
                Hpl.Layer = OutLineLayer
                Output.PLines.Add(Hpl)
            End If
            '左边的斜直线
            If Not Me.LastLeftEdge Is Nothing Then
                ' This draws the sloped piece of the end cut line between the outermost left edge
                ' and the left edge.
                Hpl = GetTrim.Trim(StartSideZLine, LastLeftEdge.Extend(1, 1), LeftEdge.Extend(1, 1))
                '切割HTrim
                Hpl = Me.Range.GetHTrim(Hpl)
                If Not Hpl Is Nothing Then
                    Hpl = Me.Range.Exchange.CoodinatesExchange(Hpl)
                    Hpl = Pline.ChangeCoordinates(Hpl, SystemSettings.ScaleK, SystemSettings.BasePt)
                    Hpl.Layer = "围区边线"
                    Output.PLines.Add(Hpl)
                End If
            End If
            If Not Me.LastRightEdge Is Nothing Then
                Hpl = GetTrim.Trim(StartSideZLine, Me.RightEdge.Extend(1, 1), Me.LastRightEdge.Extend(1, 1))
                '切割HTrim
                Hpl = Me.Range.GetHTrim(Hpl)
                If Not Hpl Is Nothing Then
                    Hpl = Me.Range.Exchange.CoodinatesExchange(Hpl)
                    Hpl = Pline.ChangeCoordinates(Hpl, SystemSettings.ScaleK, SystemSettings.BasePt)
                    Hpl.Layer = "围区边线"
                    Output.PLines.Add(Hpl)
                End If
            End If
        ElseIf IsPierCenterX(Range.StartX) = False Then
            ' Inside the beam, the range start is closed with the cross line at StartX, cut
            ' between the two edges' intersection points.
            Dim Ptrim As Pline = Edge.GetCrossLine(Range.StartX, False)

            Dim ZLine As New Line
            ZLine.Pt1 = Cross.GetIntersection(LeftEdge, Ptrim)
            ZLine.Pt2 = Cross.GetIntersection(RightEdge, Ptrim)
            ZLine = Me.Range.GetHTrim(ZLine)
            ZLine = Me.Range.Exchange.CoodinatesExchange(ZLine)
            ZLine = Line.ChangeCoordinates(ZLine, SystemSettings.ScaleK, SystemSettings.BasePt)
            ZLine.Layer = OutLineLayer
            Output.Lines.Add(ZLine)
        End If
        ' The beam end is matched against SumL with a tolerance of 0.01, so an EndX of SumL -
        ' 0.005 still gets the end cut line and not a plain cross line.
        If Math.Abs(Me.Range.EndX - Data.SizeData.SumL) < 0.01 Then
            Dim EndSideZLine As Pline = Edge.StartEndSide.EndZSide.Extend(10, 10)
            Dim Hpl As Pline = GetTrim.Trim(EndSideZLine, Me.LeftEdge.Extend(1, 1), RightEdge.Extend(1, 1))
            '切割HTrim
            Hpl = Me.Range.GetHTrim(Hpl)
            If Not Hpl Is Nothing Then
                Hpl = Me.Range.Exchange.CoodinatesExchange(Hpl)
                Hpl = Pline.ChangeCoordinates(Hpl, SystemSettings.ScaleK, SystemSettings.BasePt)
                Hpl.Layer = OutLineLayer
                Output.PLines.Add(Hpl)
            End If
            '左边的斜直线
            If Not Me.LastLeftEdge Is Nothing Then
                Hpl = GetTrim.Trim(EndSideZLine, LastLeftEdge.Extend(1, 1), LeftEdge.Extend(1, 1))
                '切割HTrim
                Hpl = Me.Range.GetHTrim(Hpl)
                If Not Hpl Is Nothing Then
                    Hpl = Me.Range.Exchange.CoodinatesExchange(Hpl)
                    Hpl = Pline.ChangeCoordinates(Hpl, SystemSettings.ScaleK, SystemSettings.BasePt)
                    Hpl.Layer = "围区边线"
                    Output.PLines.Add(Hpl)
                End If
            End If
            If Not Me.LastRightEdge Is Nothing Then
                Hpl = GetTrim.Trim(EndSideZLine, RightEdge.Extend(1, 1), LastRightEdge.Extend(1, 1))
                '切割HTrim
                Hpl = Me.Range.GetHTrim(Hpl)
                If Not Hpl Is Nothing Then
                    Hpl = Me.Range.Exchange.CoodinatesExchange(Hpl)
                    Hpl = Pline.ChangeCoordinates(Hpl, SystemSettings.ScaleK, SystemSettings.BasePt)
                    Hpl.Layer = "围区边线"
                    Output.PLines.Add(Hpl)
                End If
            End If
        ElseIf IsPierCenterX(Me.Range.EndX) = False Then
            Dim Ptrim As Pline = Edge.GetCrossLine(Me.Range.EndX, False)

            Dim ZLine As New Line
            ZLine.Pt1 = Cross.GetIntersection(Me.LeftEdge, Ptrim)
            ZLine.Pt2 = Cross.GetIntersection(Me.RightEdge, Ptrim)
            ZLine = Me.Range.GetHTrim(ZLine)
            ZLine = Me.Range.Exchange.CoodinatesExchange(ZLine)
            ZLine = Line.ChangeCoordinates(ZLine, SystemSettings.ScaleK, SystemSettings.BasePt)
            ZLine.Layer = OutLineLayer
            Output.Lines.Add(ZLine)
        End If

    End Sub
    '绘制轴线
    Private Sub DrawingGrid()
        ' Ms and Me1 are the extra lengths added past the two ends of the symmetry line. They are
        ' divided by ScaleK because they are applied before the ChangeCoordinates step that takes
        ' ScaleK. For example, with DimTextH = 3.5 and ScaleK = 50, Me1 = (8 + 2 * 6.5) / 50 =
        ' 0.42. A RightSide range uses the shorter value 8 / 50 = 0.16.
        Dim Ms As Double = 8 / SystemSettings.ScaleK
        Dim Me1 As Double = (8 + 2 * (SystemSettings.SetDWG.DimTextH + 3)) / SystemSettings.ScaleK
        If Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
            Me1 = 8 / SystemSettings.ScaleK
        End If

        Dim Lt As New Pline
        Dim HPline As New Pline
        Dim Rt As New Pline
        ' The centre line is trimmed between copies of the range's trims, moved 5 / ScaleK
        ' outward, so it runs a little past both borders.
        Lt = OffSet.OffsetAtLeft(Me.Range.LeftTrim, 5 / SystemSettings.ScaleK)
        Rt = OffSet.OffsetAtRight(Me.Range.RightTrim, 5 / SystemSettings.ScaleK)
        Dim tr As New Pline
        tr = GetTrim.Trim(Edge.PlaneCenter.CenterHLine, Lt, Rt)
        HPline = Me.Range.Exchange.CoodinatesExchange(tr)

        HPline = Pline.ChangeCoordinates(HPline, SystemSettings.ScaleK, SystemSettings.BasePt)
        HPline.Layer = "轴线"
        Output.PLines.Add(HPline)
        ' The symmetry line at mid-span is drawn only when SymmetryY is set. It is clipped by
        ' HTrim, extended at both ends and marked with the symmetry flag's two polylines.
        If SymmetryY Then
            Dim NewLine As New Line
            NewLine = GetSymmetryLine()
            NewLine = Me.Range.Exchange.CoodinatesExchange(NewLine)
            NewLine = GetTrim.Trim(NewLine, Range.HTrim, False)

            NewLine.Pt1 = PointAtLine(-Ms, NewLine.Pt1, NewLine.Pt2)
            NewLine.Pt2 = PointAtLine(-Me1, NewLine.Pt2, NewLine.Pt1)
            NewLine = Line.ChangeCoordinates(NewLine, SystemSettings.ScaleK, SystemSettings.BasePt)
            NewLine.Layer = "中心线"
            NewLine.LineTypeScale = SystemSettings.ScaleK / 50
            Output.Lines.Add(NewLine)
            Dim Fl As New SymmetryFlag(NewLine)
            Output.PLines.Add(Fl.LPline)
            Output.PLines.Add(Fl.RPline)
        End If
    End Sub
    ''' <summary>
    ''' Returns the cross line at half of SumL, cut between the bounds from GetPierCenterTrimLine.
    ''' Pt1 lies on the right bound and Pt2 on the left bound.
    ''' </summary>
    Public Function GetSymmetryLine() As Line
        Dim NewLine As New Line
        Dim pt As New Pline
        pt = Edge.GetCrossLine(Me.Data.SizeData.SumL / 2, True)
        Dim LeftTrim As Pline = Nothing
        Dim RightTrim As Pline = Nothing
        GetPierCenterTrimLine(LeftTrim, RightTrim)
        NewLine.Pt1 = Cross.GetIntersection(RightTrim, pt)
        NewLine.Pt2 = Cross.GetIntersection(LeftTrim, pt)
        Return NewLine
    End Function
    ''' <summary>
    ''' Picks the left and right lines that bound the axis lines for this range part. The outermost
    ''' edge, when present, is first trimmed between the two end cut lines. Every bound is extended
    ''' by 100 so that cross lines reaching past its ends still meet it.
    ''' </summary>
    Overridable Sub GetPierCenterTrimLine(ByRef LeftTrim As Pline, ByRef RightTrim As Pline)
        Dim lt As Pline
        If Me.Edge.LeftSide.LastSideEdge Is Nothing Then
            lt = Me.Edge.LeftSide.SideEdge0
        Else
            lt = GetTrim.Trim(Me.Edge.LeftSide.LastSideEdge, Me.Edge.StartEndSide.StartZSide.Extend(10, 10), Me.Edge.StartEndSide.EndZSide.Extend(10, 10))
        End If
        Dim Rt As Pline
        If DirectCast(Me.Edge.RightSide, SideLeftLine).LastSideEdge Is Nothing Then
            Rt = DirectCast(Me.Edge.RightSide, SideLeftLine).SideEdge0
        Else
            Rt = GetTrim.Trim(DirectCast(Me.Edge.RightSide, SideLeftLine).LastSideEdge, Me.Edge.StartEndSide.StartZSide.Extend(10, 10), Me.Edge.StartEndSide.EndZSide.Extend(10, 10))
        End If
        ' A LeftSide range is bounded on the right by HTrim, and a RightSide range on the left by
        ' HTrim. A MidRight range stops at the right LowTopWebSide. Any other part uses both outer
        ' edges.
        If Me.Range.DwgPRange = DrawingPlanePart.绘左侧一半 Then
            LeftTrim = lt.Extend(100, 100)
            RightTrim = Range.HTrim.Extend(100, 100)
        ElseIf Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
            LeftTrim = Range.HTrim.Extend(100, 100)
            RightTrim = Rt.Extend(100, 100)
        ElseIf Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 Then
            LeftTrim = lt.Extend(100, 100)
            RightTrim = DirectCast(Me.Edge.RightSide, SideLeftLine).LowTopWebSide.Extend(100, 100)
        Else
            LeftTrim = lt.Extend(100, 100)
            RightTrim = Rt.Extend(100, 100)
        End If
    End Sub
    '绘制中心线
    Private Sub DrawingXLine(ByVal DrawingLeft As Double, ByVal DrawingRight As Double)
        ' A MidRight range on either of the two named plane layers draws no pier axes.
        If Me.Range.DwgPRange = DrawingPlanePart.顶底板各绘一半 And (Me.PlaneLayer = "顶板" Or Me.PlaneLayer = "隔舱") Then
            Exit Sub
        End If
        ' The extension past the dimension rows is TopOutDimHeight + 6 on both ends. It shrinks to
        ' 3 on the left end for a LeftSide range and on the right end for a RightSide range. It is
        ' applied after ChangeCoordinates, so these are drawing units.
        Dim Ms As Double = TopOutDimHeight + 6
        If Range.DwgPRange = DrawingPlanePart.绘左侧一半 Then Ms = 3
        Dim Me1 As Double = TopOutDimHeight + 6
        If Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
            Me1 = 3
        End If
        Dim TextRadius As Double = 2
        Dim xname() As String
        ' The names in PierIndex label the axes, and their count sets how many axis lines are
        ' built. PierCenterX must therefore have at least as many entries.
        xname = Edge.PierIndex.Clone
        Dim pt(UBound(xname)) As Pline
        Dim Lt As Pline = Nothing, RT As Pline = Nothing
        GetPierCenterTrimLine(Lt, RT)
        Dim I As Integer
        Dim X As Double
        For I = 0 To UBound(pt)
            X = Data.SizeData.PierCenterX(I)
            ' The first and last axes use the beam's start and end pier-centre lines. The axes
            ' between them are cross lines at PierCenterX.
            If I = 0 Then
                pt(I) = Edge.StartEndSide.StartPierCenter
            ElseIf I = UBound(pt) Then
                pt(UBound(xname)) = Edge.StartEndSide.EndPierCenter
            Else
                pt(I) = Edge.GetCrossLineAlignGrid(X, 0)
            End If
            pt(I) = pt(I).Extend(100, 100)
            pt(I) = GetTrim.Trim(pt(I), Lt, RT)
            ' The 0.2 tolerance keeps an axis that sits exactly on a range border. Drawing passes
            ' borders already widened by LeftGap and RightGap.
            If X > DrawingLeft - 0.2 And X < DrawingRight + 0.2 Then
                If Not pt(I) Is Nothing Then
                    pt(I) = Me.Range.Exchange.CoodinatesExchange(pt(I))
                    pt(I) = Pline.ChangeCoordinates(pt(I), SystemSettings.ScaleK, SystemSettings.BasePt)
                    pt(I) = pt(I).Extend(Ms, Me1)
                    Dim Angle As Double
                    Dim SPt() As Double
                    ' The label circle sits at the line's start for a RightSide range and at its
                    ' end otherwise. The line is then shortened by TextRadius at that end, so it
                    ' stops at the circle's edge.
                    If Me.Range.DwgPRange = DrawingPlanePart.绘右侧一半 Then
                        SPt = pt(I).Pt1.Clone
                        pt(I) = pt(I).Extend(-TextRadius, 0)
                        Angle = pt(I).StartAngle
                    Else
                        SPt = pt(I).Pt2.Clone
                        pt(I) = pt(I).Extend(0, -TextRadius)
                        Angle = pt(I).EndAngle
                    End If
                    ' The text is turned a quarter turn, since 2 * Atan(1) is pi / 2, toward zero.
                    ' For example, an end angle of 1.2 rad gives 1.2 - 1.5708 = -0.3708 rad.
                    If Angle < 0 Then
                        Angle = Angle + 2 * Math.Atan(1)
                    Else
                        Angle = Angle - 2 * Math.Atan(1)
                    End If
                    Dim sIn As New TextInCircle
                    sIn.Center = SPt
                    sIn.Radius = TextRadius
                    sIn.TextString = xname(I)
                    sIn.Angle = Angle
                    sIn.GetList(Me.Output)
                    pt(I).Layer = "轴线"
                    pt(I).LineTypeScale = SystemSettings.ScaleK / 50
                    Output.PLines.Add(pt(I))
                End If
            End If
        Next
    End Sub
    '绘制所有肋板内边线
    Private Sub DrawingWebLine(ByVal DrawingAll As Boolean)
        ' The web side lines are extended by 100 and moved outward by 2 / ScaleK. The grid lines
        ' trimmed against them therefore reach just past the webs.
        Dim WSideL As Pline
        Dim WsideR As Pline
        WSideL = Edge.LeftSide.TopWebSide
        WSideL = WSideL.Extend(100, 100)
        WSideL = OffSet.OffsetAtLeft(WSideL, 2 / SystemSettings.ScaleK)
        WsideR = DirectCast(Edge.RightSide, SideLeftLine).TopWebSide
        WsideR = WsideR.Extend(100, 100)
        WsideR = OffSet.OffsetAtRight(WsideR, 2 / SystemSettings.ScaleK)
        '绘制除中心线外的所有的轴线
        Dim I As Integer
        Dim X As Double
        Dim VPl As Pline
        Dim VpL1 As Pline
        For I = 0 To Me.Data.Grids.Count - 1
            X = Data.Grids(I).X0
            ' Only grids strictly inside the range are drawn, and grids at a pier centre are left
            ' out. A grid exactly at StartX or EndX is skipped.
            If X > Me.Range.StartX And X < Me.Range.EndX Then
                If Not Me.Data.Grids(I).AtPierCenter Then
                    VPl = VGridLinePlaneTop.GetVLine(Edge, Data.Grids(I))
                    VPl = GetTrim.Trim(VPl, WSideL, WsideR)
                    VPl = Me.Range.GetHTrim(VPl)
                    If Not VPl Is Nothing Then
                        VpL1 = Me.Range.Exchange.CoodinatesExchange(VPl)
                        VpL1 = Pline.ChangeCoordinates(VpL1, SystemSettings.ScaleK, SystemSettings.BasePt)
                        VpL1.Layer = "排列方向线"
                        VpL1.LineTypeScale = Me.SystemSettings.ScaleK / 50
                        Output.PLines.Add(VpL1)
                    End If
                End If
            End If
        Next
        ' The Line0 sides of each grid are always drawn on InLineLayerA. The Line1 sides, the
        ' corners and the hole lines on InLineLayerB are added only when DrawingAll is set.
        Dim vg() As GridLines = Plane.GridSide
        For I = 0 To Me.Data.Grids.Count - 1
            Dim MGrid As GridLines = vg(I)
            Range.AddPLines(Output, vg(I).LeftLine0, Me.InLineLayerA, Range.LeftTrim, Range.RightTrim)
            Range.AddPLines(Output, vg(I).RightLine0, Me.InLineLayerA, Range.LeftTrim, Range.RightTrim)
            If DrawingAll Then
                Range.AddPLines(Output, vg(I).LeftLine1, Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                Range.AddPLines(Output, vg(I).RightLine1, Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                Range.AddPLines(Output, vg(I).LeftLowCorner, Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                Range.AddPLines(Output, vg(I).LeftTopCorner, Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                Range.AddPLines(Output, vg(I).RightLowCorner, Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                Range.AddPLines(Output, vg(I).RightTopCorner, Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                If Not Me.Data.Grids(I).Holes Is Nothing AndAlso Me.Data.Grids(I).Holes.Length > 0 Then
                    If Not MGrid.VGrid.TopXLine0 Is Nothing Then
                        ' Hole lines are read by hole index from the VGrid arrays, so TopXLine0,
                        ' LowXLine0 and their Line1 arrays need at least as many entries as Holes.
                        For II As Integer = 0 To UBound(Me.Data.Grids(I).Holes)
                            Range.AddList(Output, MGrid.VGrid.TopXLine0(II), Me.InLineLayerA, Range.LeftTrim, Range.RightTrim)
                            Range.AddList(Output, MGrid.VGrid.LowXLine0(II), Me.InLineLayerA, Range.LeftTrim, Range.RightTrim)
                            If DrawingAll Then
                                Range.AddList(Output, MGrid.VGrid.TopXLine1(II), Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                                Range.AddList(Output, MGrid.VGrid.LowXLine1(II), Me.InLineLayerB, Range.LeftTrim, Range.RightTrim)
                            End If
                        Next
                    End If
                End If
            End If
            MGrid = Nothing
        Next
    End Sub
    '绘制上边横肋板及它的点线
    Private Sub DrawingWebStLine(ByVal DrawingAll As Boolean)
        ' Works through each transverse web in WebCenterPline. The first web's left control line
        ' and the last web's right control line are left out on InLineLayerA. Only the inner webs
        ' get a centre line.
        Dim A As TopWebLine = Plane.WebLine
        For I As Integer = 0 To UBound(A.WebCenterPline)
            '根据左右两侧设置控制点
            '绘制非边横肋板上下两根控制点线
            If I > 0 Then
                Me.AddPline(A.LeftPLines0(I).PLine, Range, Me.InLineLayerA)
            End If
            If I < UBound(A.WebCenterPline) Then
                Me.AddPline(A.RightPLines0(I).PLine, Range, Me.InLineLayerA)
            End If
            If DrawingAll Then
                Me.AddPline(A.LeftPLines1(I).PLine, Range, Me.InLineLayerB)
                Me.AddPline(A.RightPLines1(I).PLine, Range, Me.InLineLayerB)
            End If
            '绘制非边横肋板中心线
            If I > 0 And I < UBound(A.WebCenterPline) Then
                Range.AddList(Output, A.WebCenterPline(I), "横肋板中线", Range.LeftTrim, Range.RightTrim)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds each polyline of the array, clipped to the range's trims. An empty layer falls back to
    ''' InLineLayerB, and a Nothing array adds nothing.
    ''' </summary>
    Private Sub AddPline(ByVal Pline() As Pline, ByVal Range As DrawingRangeP, Optional ByVal Layer As String = "")
        If Layer = "" Then Layer = Me.InLineLayerB
        If Not Pline Is Nothing Then
            For i As Integer = 0 To UBound(Pline)
                Range.AddList(Me.Output, Pline(i), Layer, Range.LeftTrim, Range.RightTrim)
            Next
        End If
    End Sub
    Private _DimDirection As Short
    Public Property DimDirection() As Short
        Get
            Return _DimDirection
        End Get
        Set(ByVal value As Short)
            _DimDirection = value
        End Set
    End Property
    ''' <summary>
    ''' True when X is within 0.001 of any of the SpanNum + 1 pier-centre positions.
    ''' </summary>
    Private Function IsPierCenterX(ByVal X As Double) As Boolean
        Dim SpanNum As Integer = Data.SizeData.SpanNum
        Dim I As Integer
        Dim bool As Boolean = False
        For I = 0 To SpanNum
            If Math.Abs(X - Data.SizeData.PierCenterX(I)) <= 0.001 Then
                bool = True
                Exit For
            End If
        Next
        Return bool
    End Function


    ''' <summary>
    ''' The loop runs from the second to the second-to-last deck entry so that both neighbours
    ''' exist. With fewer than three entries it draws nothing.
    ''' </summary>
    Public Overridable Sub DrawingDeckVLine(ByVal list As List)
        '绘制甲乙板突变点.dy
        For I As Integer = 1 To Data.TopDeck.Datas.Count - 2
            Dim dy0 As Double
            Dim dy1 As Double
            Dim X As Double
            Dim DLeft As Boolean
            Dim J As Integer
            Dim xl As Double
            Dim xr As Double
            X = (Data.TopDeck.Datas(I)).X0
            ' A point counts as a level change when either neighbour's height H differs by more
            ' than 0.01. For example, with heights 12, 10, 10, dy0 = 2, so a line is drawn at the
            ' middle X.
            dy0 = (Data.TopDeck.Datas(I - 1)).H - Data.TopDeck.Datas(I).H
            dy1 = Data.TopDeck.Datas(I + 1).H - Data.TopDeck.Datas(I).H
            If X > Me.Range.StartX And X < Me.Range.EndX Then
                If Math.Abs(dy0) > 0.01 Or Math.Abs(dy1) > 0.01 Then
                    DLeft = False
                    For J = 0 To Data.Grids.Count - 1
                        ' A level change that falls inside a grid plate's band is skipped. The
                        ' band is half the thickness plus tDx on each side. With X0 = 5000,
                        ' Thickness = 20 and tDx = 10, the band is 4979.999 to 5020.001, so a
                        ' change at 5010 is skipped.
                        xl = Data.Grids(J).X0 - Data.Grids(J).Thickness / 2 - Data.Grids(J).tDx - 0.001
                        xr = Data.Grids(J).X0 + Data.Grids(J).Thickness / 2 + Data.Grids(J).tDx + 0.001
                        If X > xl And X < xr Then
                            DLeft = True
                            Exit For
                        End If
                    Next
                    If DLeft = False Then _
                    Me.AddDeckVLine(X, list)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' GetMidBoxNum gives the number of boxes at Xi. For each box, the cross line at Xi is cut
    ''' between that box's LeftTrim and LeftTrimLine and added on InLineLayerA.
    ''' </summary>
    Public Overridable Sub AddDeckVLine(ByVal Xi As Double, ByVal list As List)
        Dim I As Integer = BeamData.WebGroup.GetMidBoxNum(Xi, Me.Data.WebGroups)
        Dim VLine As Pline = Me.Edge.GetCrossLineAlignGrid(Xi, 0)
        Dim LeftTrim As Pline = Nothing
        Dim RightTrim As Pline = Nothing
        Dim LeftTrimLine As Pline = Nothing
        Dim RightTrimLine As Pline = Nothing
        For J As Integer = 0 To I - 1
            GridLines.GetTopLowPLine(Xi, J, Plane.WebLine, LeftTrim, RightTrim, LeftTrimLine, RightTrimLine)
            Dim pln As Pline = GetTrim.Trim(VLine, LeftTrim, LeftTrimLine)
            Me.Range.AddList(list, pln, InLineLayerA, Range.LeftTrim, Range.RightTrim)
        Next
    End Sub
End Class
