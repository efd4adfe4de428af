Imports Maths.Geometry
Imports CadDxf
Imports BeamData
Imports SystemData
Imports DataIO
Imports Entity

'对外主程序
Public Class MainPlane
    Private Datas As SystemData.Datas
    Private DrawingSetting As SetDwg
    ''' <summary>
    ''' Inverse of the system scale ratio; the plan drawings set that ratio to 1, so K is 1
    ''' there and margins such as 5 * K are 5 drawing units.
    ''' </summary>
    Private K As Double
    Private StandTextHeight As Double
    Private RouteMain As RouteMain

    Sub New(ByVal MySys As SystemData.Datas, ByVal DrawingSetting As SetDwg)
        Me.Datas = MySys
        Me.DrawingSetting = DrawingSetting
        ' The route is taken from the drawing settings, so MileK labels and route lines come
        ' from the same route.
        Me.RouteMain = DrawingSetting._routeSource
        K = 1 / MySys.ScaleK
        StandTextHeight = 2 * K
    End Sub

    Private mMinPt As Double()
    Private mMaxPt As Double()
    Public Property MinPt() As Double()
        Get
            Return mMinPt
        End Get
        Set(ByVal value() As Double)
            mMinPt = value
        End Set
    End Property
    Public Property MaxPt() As Double()
        Get
            Return mMaxPt
        End Get
        Set(ByVal value() As Double)
            mMaxPt = value
        End Set
    End Property
    ''' <summary>
    ''' Draws the pile plan: route first, then for each pier its label and pile layout, with
    ''' numbered piles.
    ''' </summary>
    Public Sub DrawingPile(ByVal CurveData As DataIO.Datas, ByVal Sites() As PierAltitude, ByVal List As List)
        '添加线路
        DrawingRoute(CurveData, List)
        '按照里程顺序画墩台
        DrawingPlaneSite(Sites, CurveData, List, False, True)
    End Sub
    ''' <summary>
    ''' Draws the pier-bottom plan: route first, then each pier's bottom outline and dimensions,
    ''' without pile numbers.
    ''' </summary>
    Public Sub DrawingPierBottom(ByVal CurveData As DataIO.Datas, ByVal Sites() As PierAltitude, ByVal List As List)
        '添加线路
        DrawingRoute(CurveData, List)
        '按照里程顺序画墩台
        DrawingPlaneSite(Sites, CurveData, List, True, False)
    End Sub

    Private Sub DrawingRoute(ByVal CurveData As DataIO.Datas, ByVal sList As List)
        Dim RouteDrawing0 As RouteDrawing
        Dim MinPt As Double() = Nothing
        Dim MaxPt As Double() = Nothing

        RouteDrawing0 = New RouteDrawing(RouteMain)
        RouteDrawing0.TextHeight = StandTextHeight
        ' The route drawing reports its own extents, and these become MinPt and MaxPt, later
        ' used as the DXF extents for the plan.
        RouteDrawing0.GetList(sList, MinPt, MaxPt)
        Me.MinPt = MinPt
        Me.MaxPt = MaxPt
    End Sub
    '画平面图
    '墩台
    Public Sub DrawingPlaneSite(ByVal PierSites() As PierAltitude, ByVal CurveData As DataIO.Datas, ByVal List As List, ByVal DrawingPierSec As Boolean, ByVal AddPileIndex As Boolean)
        Dim Cs As List(Of Circle)
        Dim Pls As List(Of Pline)
        Dim TempPls As List(Of Pline)
        Dim P0 As Double() = Nothing
        Dim J As Integer
        Dim PierPlaneSec As BasePlanePier
        Dim J0 As Integer
        Dim Line0 As List(Of Line)
        Dim Objects() As List(Of Circle)
        Dim PileAngle As Double
        ' Zvector is reset to zero at the start of each pier and passed to every plane drawing
        ' call for that pier.
        Dim ZPt(2), Zvector(2) As Double
        Dim KEndLine As Line
        Dim PileIndexTextHeight As Double
        Dim Pile2Text As Text
        Dim PierY As Double
        Dim PierSites0 As PierAltitude


        PileIndexTextHeight = StandTextHeight
        TempPls = Nothing
        Pls = Nothing
        Line0 = Nothing
        Pile2Text = New Text()
        KEndLine = New Line()
        Zvector = New Double(2) {}
        ReDim Objects(UBound(PierSites))
        For J0 = 0 To UBound(PierSites)
            PierSites0 = PierSites(J0)
            Zvector(0) = 0
            Zvector(1) = 0
            PierY = PierSites0.Site.CenterZ
            P0 = Nothing
            ' Fills P0 with the pier's plan position and PileAngle with its orientation, which
            ' the drawing, dimensioning and pile numbering steps below all depend on.
            GetPierSiteText(PierSites(J0), CurveData, List, P0, PileAngle)
            ' Abutments get the abutment plane drawer and every other support type gets the
            ' pier drawer; both are used through the same BasePlanePier calls.
            If PierSites0.PierSupportType <> PierSupportIndex.桥台 Then
                PierPlaneSec = New BasePlanePier(Datas, PierSites0.Site.PierHeight, PierSites(J0), List)
            Else
                PierPlaneSec = New BasePlaneAbutment(Datas, PierSites0.Site.PierHeight, PierSites(J0), List)
            End If
            PierPlaneSec.ScaleK = 1

            PierPlaneSec.DrawingPierSec = False
            PierPlaneSec.DrawingPilePLine = False
            PierPlaneSec.DimOffset0 = 2.5 * Datas.SetDWG.DimTextH
            PierPlaneSec.DimOffset1 = 4.5 * Datas.SetDWG.DimTextH
            ' In the bottom plan, bottom outlines are dimensioned at offsets of 2.5 and 4.5
            ' text heights; in the pile plan, pile layouts use a single 2-text-height offset
            ' for both dimension rows.
            If DrawingPierSec Then
                PierPlaneSec.DrawingPierBottom(Zvector, P0, PileAngle)
                PierPlaneSec.DimPierBottom(Zvector, P0, PileAngle)
            Else
                PierPlaneSec.DimOffset0 = 2 * Datas.SetDWG.DimTextH
                PierPlaneSec.DimOffset1 = PierPlaneSec.DimOffset0
                PierPlaneSec.DrawingBasePile(Zvector, P0, PileAngle)
                PierPlaneSec.DimBasePile(Zvector, P0, PileAngle)
            End If

            ' The pile circles are recomputed here from route data and added on the half-pile
            ' layer, regardless of which plan is being drawn.
            Cs = GetPileCircle(PierSites(J0), CurveData)
            For J = 0 To Cs.Count - 1
                Dim Circle0 As Circle
                Circle0 = Cs.Item(J)
                Circle0.Layer = GetSysSet.HalfPile
                List.Circles.Add(Circle0)
            Next
            If AddPileIndex Then
                DrawingPileIndex(Cs, P0, PileAngle, List)
            End If
            PierSites0 = Nothing
        Next
    End Sub
    Private Sub GetPierSiteText(ByVal PierSites As PierAltitude, ByVal CurveData As DataIO.Datas, ByVal List As List, ByRef Pt0 As Double(), ByRef Angle As Double)
        Dim PierY As Double
        Dim KLine As Line
        Dim Pline0 As Pline
        Dim PiernumIDLine As Line
        Dim PierNumIDCir As TextInCircle
        Dim Pt1 As Double()
        With PierSites
            PierY = .Site.CenterZ
            ' Ez picks the placement: zero puts the pier on the centerline, positive offsets
            ' it to the right of the route and negative to the left by |Ez|.
            If PierY = 0.0# Then
                Pt0 = CurveData.GetCenterPoint(.CenterX, 0)
            ElseIf PierY > 0.0# Then
                Pt0 = CurveData.GetRightPoint(.CenterX, Math.Abs(PierY), Nothing)
            ElseIf PierY < 0.0# Then
                Pt0 = CurveData.GetLeftPoint(.CenterX, Math.Abs(PierY), Nothing)
            End If

            KLine = CurveData.GetCrossLine(.CenterX)
            ' The cross line at the pier's mileage is trimmed to half the base's bottom width
            ' plus 5 * K measured from Pt0 on each side.
            KLine.Pt1 = PointAtLine(.BaseSize.BottomWidthY / 2.0# + 5 * K, Pt0, KLine.Pt1)
            KLine.Pt2 = PointAtLine(.BaseSize.BottomWidthY / 2.0# + 5 * K, Pt0, KLine.Pt2)
            ' Atan(1) is pi/4, so the label angle is the cross-line angle minus 90 degrees.
            Angle = KLine.Angle - 2 * Math.Atan(1)

            Dim Car As Double = 1 * StandTextHeight
            Dim LineLength As Double = GetPierStringMaxLength(PierSites, CurveData)
            PiernumIDLine = New Line()
            ' DimAtLeft chooses the end of the cross line that carries the label: the leader
            ' runs outward by LineLength from that end, the cross line is extended by the same
            ' amount, and the numbered circle is centered one radius inside the extended end.
            If Not DrawingSetting.DimAtLeft Then
                PiernumIDLine.Pt2 = KLine.Pt1.Clone()
                PiernumIDLine.Pt1 = PointAtLine(-LineLength, KLine.Pt1, KLine.Pt2)
                KLine = KLine.Extend(LineLength, 0)
                Pt1 = PointAtLine(-Car, KLine.Pt1, KLine.Pt2)
            Else
                PiernumIDLine.Pt2 = KLine.Pt2.Clone()
                PiernumIDLine.Pt1 = PointAtLine(-LineLength, KLine.Pt2, KLine.Pt1)
                KLine = KLine.Extend(0, LineLength)
                Pt1 = PointAtLine(-Car, KLine.Pt2, KLine.Pt1)
            End If
            PierNumIDCir = New TextInCircle()
            PierNumIDCir.Center = Pt1
            PierNumIDCir.Radius = Car
            PierNumIDCir.TextString = .Site.PiernumID
            PierNumIDCir.Angle = Angle
            PierNumIDCir.GetList(List)

            KLine.Layer = GetSysSet.LineDim
            KLine.LineTypeScale = 0.05
            List.Lines.Add(KLine)

            ' One open polyline joins the leader, the cross line and the closing leader point
            ' into a single guide on the dimension layer.
            Pline0 = New Pline()
            Pline0.Pts = New List(Of Entity.Point)
            Pline0.Pts.Add(New Entity.Point With {.Pt = PiernumIDLine.Pt1})
            Pline0.Pts.Add(New Entity.Point With {.Pt = KLine.Pt1})
            Pline0.Pts.Add(New Entity.Point With {.Pt = KLine.Pt2})
            Pline0.Pts.Add(New Entity.Point With {.Pt = PiernumIDLine.Pt2})
            Pline0.Closed = False
            Pline0.Layer = GetSysSet.LineDim
            Pline0.LineTypeScale = 0.05
            List.Plines.Add(Pline0)

            Dim MilText As Text
            MilText = New Text()
            MilText.TextString = RouteMain.GetMileK(.CenterX)
            MilText.Height = StandTextHeight
            MilText.Width = Datas.SetDWG.TextWidth
            ' The mileage text is centered on the leader line, whose length was sized from the
            ' label's character count.
            Text.GetTextCenterInsertPt(MilText, PiernumIDLine, False)
            List.Texts.Add(MilText)
        End With
    End Sub
    ''' <summary>
    ''' Each pile number is placed radially just outside its circle, one radius plus half a text
    ''' height from the pier center, and numbered from 1 in list order.
    ''' </summary>
    Private Sub DrawingPileIndex(ByVal Circles As List(Of Circle), ByVal CenterPt As Double(), ByVal Angle As Double, ByVal List As List)
        Dim TempD, TempR As Double
        Dim TempPt() As Double
        Dim Index As Integer
        Dim CIndex As Text
        For Index = 0 To Circles.Count - 1
            TempPt = Circles.Item(Index).Center.Clone()
            TempD = Distance(CenterPt, TempPt)
            TempR = Circles.Item(Index).Radius + 0.5 * StandTextHeight
            ' A pile at the pier center has no radial direction, so its number is shifted
            ' diagonally by the same distance, with 0.707 approximating cos 45 degrees.
            If TempD < 0.0001 Then
                TempPt(0) += TempR * 0.707
                TempPt(1) += TempR * 0.707
            Else
                TempPt = PointAtLine(TempD + TempR, CenterPt, TempPt)
            End If
            CIndex = New Text()
            CIndex.TextString = Index + 1
            CIndex.InsertPt = TempPt.Clone()
            CIndex.Angle = Angle
            CIndex.Height = StandTextHeight
            CIndex.Width = Datas.SetDWG.TextWidth
            CIndex.Alignment = Text.acAlignment.TopCenter
            List.Texts.Add(CIndex)
        Next
    End Sub

    ''' <summary>
    ''' Returns one list of pile circles per pier, in the same order as PierSites.
    ''' </summary>
    Public Function GetPileCircle(ByVal PierSites As PierAltitude(), ByVal CurveData As DataIO.Datas) As List(Of Circle)()
        Dim Cs As List(Of Circle)
        Dim LCs As List(Of Circle)()
        Dim Index, Index1 As Integer
        ReDim LCs(UBound(PierSites))
        For Index = 0 To UBound(PierSites)
            Dim Site As PierAltitude = PierSites(Index)
            Cs = GetPileCircle(PierSites(Index), CurveData)
            LCs(Index) = New List(Of Circle)
            For Index1 = 0 To Cs.Count - 1
                LCs(Index).Add(Cs.Item(Index1))
            Next
            Site = Nothing
        Next
        Return LCs
    End Function

    '绘制墩台桩位
    Private Function GetPileCircle(ByVal PierSite As PierAltitude, ByVal CurveData As DataIO.Datas) As List(Of Circle)
        Dim Angle As Double
        Dim PierY As Double  '直线上以里程增大方向为正 反之为负
        Dim CenterPt() As Double
        Dim Pt() As Double
        Dim KLine As Line
        Dim Cs As List(Of Circle)

        KLine = CurveData.GetCrossLine(PierSite.CenterX)
        ' Piles are rotated to the cross-line angle plus 90 degrees, the opposite quarter turn
        ' to the label angle in GetPierSiteText.
        Angle = KLine.Angle + 2 * Math.Atan(1)
        ' Unlike the label position, the pile group's lateral offset includes the base offset
        ' BaseEz.
        PierY = PierSite.Site.CenterZ + PierSite.BaseEz
        CenterPt = Nothing
        Pt = New Double(2) {}

        If PierY = 0.0# Then
            CenterPt = CurveData.GetCenterPoint(PierSite.CenterX, 0)
        ElseIf PierY > 0.0# Then
            CenterPt = CurveData.GetRightPoint(PierSite.CenterX, Math.Abs(PierY), Nothing)
        ElseIf PierY < 0.0# Then
            CenterPt = CurveData.GetLeftPoint(PierSite.CenterX, Math.Abs(PierY), Nothing)
        End If

        ' Local base point (PierEx + BaseEx, 0): the outline is moved so that this point lands
        ' on CenterPt, then rotated about CenterPt.
        Pt(0) = PierSite.PierEx + PierSite.BaseEx
        Pt(1) = 0

        Cs = PierSite.BaseSolid.Plane.GetPileOutLine()
        '终点桥台的时候  所有桩 镜向
        If PierSite.PierType = PierTypeID.终点桥台 Then
            '终点桥台镜向 
            MirrorPileOutLine(PierSite.PierEx + PierSite.BaseEx, Cs)
        End If
        ' Passing Nothing as the list only transforms the circles in Cs; the caller adds them
        ' to the drawing.
        MirrorAndMove(Cs, GetSysSet.LinePile, Pt, CenterPt, Angle, Nothing)

        GetPileCircle = Cs

    End Function

    '镜向桩基

    Private Sub MirrorPileOutLine(ByVal PierX As Double, ByRef Cs As List(Of Circle))
        Dim l As Line
        Dim Index As Integer
        l = New Line
        l.Pt1(0) = PierX
        l.Pt1(1) = -100
        l.Pt2(0) = PierX
        l.Pt2(1) = 100
        For Index = 0 To Cs.Count - 1
            Cs.Item(Index) = Cs.Item(Index).Mirror(l)
        Next

    End Sub

    ''' <summary>
    ''' Replaces each circle in Cirs with its moved and rotated copy on the given layer, and
    ''' also adds it to List when one is given.
    ''' </summary>
    Private Sub MirrorAndMove(ByVal Cirs As List(Of Circle), ByVal Layer As String,
                          ByVal Pt0() As Double, ByVal CenterPt As Double(), ByVal Angle As Double, ByVal List As List)
        Dim Cir As Circle
        Dim Index As Integer
        For Index = 0 To Cirs.Count - 1
            Cir = Cirs.Item(Index).Move(Pt0, CenterPt)
            Cir = Cir.Rotate(CenterPt, Angle)
            Cir.Layer = Layer
            Cirs.Item(Index) = Cir
            If List IsNot Nothing Then
                List.Circles.Add(Cir)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Estimates the label width from the character count of CenterK, e.g. 10 characters at
    ''' text height 2 and width factor 0.8 give 10 × 2 × 0.8 × 1.2 = 19.2.
    ''' </summary>
    Public Function GetPierStringMaxLength(ByVal PierSites As PierAltitude, ByVal CurveData As DataIO.Datas) As Double
        Dim ST As String
        Dim MaxLen As Integer
        Dim CharWidth, TotalWidth As Double
        ST = PierSites.Site.CenterK
        MaxLen = Math.Max(MaxLen, Len(ST))
        CharWidth = StandTextHeight * Datas.SetDWG.TextWidth * 1.2
        TotalWidth = MaxLen * CharWidth
        Return TotalWidth
    End Function
End Class
